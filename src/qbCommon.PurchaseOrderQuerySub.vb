' Builds one QBFC purchase order query from the optional arguments, sends it, and then filters the
' returned orders in code by closed state, reference number, received state and, per line item,
' job and line-closed state. Each order that passes is added to the shared PurchaseOrderCollection
' and to the caller's pOutCol. The function returns True once any order has passed the header
' filters. Errors go to one handler, which either skips the failing statement or reports the error
' and returns through the exit log.
Option Strict Off
Option Explicit On
Imports Interop
Partial Module qbCommon
    Public Quantity As Object
    ''' <summary>
    ''' PurchaseOrderQuerySub writes each line item's rate here, so afterwards it holds the rate of
    ''' the last line read.
    ''' </summary>
    Public Rate_Renamed As Object
    Public Function PurchaseOrderQuerySub(
            Optional pName As String = "",
            Optional pRefNo As String = "",
            Optional pFromDate As String = "",
            Optional pToDate As String = "",
            Optional pMaxNum As String = "",
            Optional pJob As String = "",
            Optional pGetLineItems As Boolean = False,
            Optional pGetLinkedTxns As Boolean = True,
            Optional pClosed As String = "",
            Optional pReceived As String = "",
            Optional pLineClosed As String = "",
            Optional pOwner As String = "0",
            Optional ByRef pOutPurchaseOrderRet As QBFC16.IPurchaseOrderRet = Nothing,
            Optional ByRef pOutCol As Collection = Nothing,
            Optional pClearCol As Boolean = True,
            Optional ByRef pOutReason As String = ""
                                        ) As Boolean

        Dim Cnt111 As Integer
        Dim PurchaseOrderRetCnt As Integer
        Dim PurchaseOrderLineRetI As String
        Dim HasReturnedRowS As Boolean
        Dim ManuallyClosed99 As Boolean
        Dim FullyReceived99 As Boolean
        Dim Amount As String
        Dim LineManuallyClosed99 As Boolean
        Dim I As Integer
        Dim XJx29 As Object
        Dim TxnFilter As QBFC16.ITxnFilter
        Dim ORTxnDateRangeFilter As QBFC16.IORTxnDateRangeFilter
        fnDebug("Purchase Order Query Sub Entered ", 5, False, True, True, False, False, False, 2000000, 0, "")
        On Error GoTo L4
        pOutReason = ""
        pOutPurchaseOrderRet = Nothing
        ' With pClearCol False, both collections keep earlier contents, so several calls can
        ' gather results into one list.
        If pClearCol Then CollectionClear(PurchaseOrderCollection, "") : pOutCol = Nothing
        QBOpen("", QBFC16.ENOpenMode.omDontCare, "", False, "")
        RequestMsgSet.ClearRequests()
        RequestMsgSet.Attributes.OnError = QBFC16.ENRqOnError.roeStop
        PurchaseOrderQuery = RequestMsgSet.AppendPurchaseOrderQueryRq
        QBAddVal(PurchaseOrderQuery.ORTxnQuery.RefNumberList, pRefNo, False)
        ' MaxReturned is set only for a positive number, so an empty or zero pMaxNum leaves the
        ' count unlimited.
        If ValDecSymFun(pMaxNum, "") > 0 Then PurchaseOrderQuery.ORPurchaseOrderQuery.PurchaseOrderFilter.MaxReturned.setValue(pMaxNum)
        TxnFilter = PurchaseOrderQuery.ORTxnQuery.TxnFilter
        ORTxnDateRangeFilter = TxnFilter.ORDateRangeFilter.TxnDateRangeFilter.ORTxnDateRangeFilter
        QBAddVal(PurchaseOrderQuery.OwnerIDList, pOwner, False)
        QBSetVal(ORTxnDateRangeFilter.TxnDateFilter.FromTxnDate, pFromDate, False, False, False, "", True, CurrencyPurchaseFormat, "")
        QBSetVal(ORTxnDateRangeFilter.TxnDateFilter.ToTxnDate, pToDate, False, False, False, "", True, CurrencyPurchaseFormat, "")
        PurchaseOrderQuery.IncludeLineItems.SetValue(pGetLineItems)
        PurchaseOrderQuery.IncludeLinkedTxns.SetValue(pGetLinkedTxns)
        ' Owner ID 0 is appended after pOwner, whatever pOwner holds.
        PurchaseOrderQuery.OwnerIDList.Add(0)
        ResponseMsgSet = QBSessionManager.DoRequests(RequestMsgSet)
        XJx29 = ResponseMsgSet.ResponseList.Count
        Response = ResponseMsgSet.ResponseList.GetAt(0)
        StatusCode = Response.StatusCode
        StatusMessage = Response.StatusMessage
        StatusSeverity = Response.StatusSeverity
        PurchaseOrderRetList = Response.Detail
        ' Only status 0 is processed. Status 1, 500 or any other code leaves HasReturnedRowS False
        ' with no reason text.
        If StatusCode = 1 OrElse StatusCode = 500 Then
        ElseIf StatusCode = 0 Then
            If PurchaseOrderRetList Is Nothing Then
                pOutReason = "PurchaseOrderRetList is nothing"
            Else
                For PurchaseOrderRetCnt = 0 To PurchaseOrderRetList.Count - 1
                    ' After the loop this ByRef output holds the last order examined, whether or
                    ' not it passed the filters.
                    pOutPurchaseOrderRet = PurchaseOrderRetList.GetAt(PurchaseOrderRetCnt)
                    TxnID = ""
                    PurchaseOrderLineRetI = ""
                    Cname = ""
                    XJx29 = pOutPurchaseOrderRet.TxnDate.GetValue
                    TxnID = pOutPurchaseOrderRet.TxnID.GetValue
                    PurchaseOrderLineRetI = "***None***"
                    ' RefNumber can be absent. Resuming past a failed read keeps "***None***"
                    ' instead of entering the error handler, and the handler is restored right
                    ' after.
                    On Error Resume Next
                    PurchaseOrderLineRetI = pOutPurchaseOrderRet.RefNumber.GetValue
                    If FormMain.Chks(7).Checked Then
                        PurchaseOrderLineRetI = Replace(PurchaseOrderLineRetI, ",", "")
                    End If
                    On Error GoTo L4
                    QBGetVal(pOutPurchaseOrderRet.IsManuallyClosed, ManuallyClosed99, False, False, False)
                    QBGetVal(pOutPurchaseOrderRet.IsFullyReceived, FullyReceived99, False, False, False)
                    If Len(pClosed) > 0 Then
                        ' pClosed must be text CBool accepts, such as "True" or "False". With
                        ' "False", manually closed orders are skipped. Other text raises an error
                        ' that goes to L4.
                        If CBool(pClosed) <> ManuallyClosed99 Then GoTo PurchaseOrderQuerySub1
                    End If
                    If pRefNo <> "" Then
                        ' The reference is read again without comma stripping and compared
                        ' case-insensitively, so "po-12" matches "PO-12".
                        QBGetVal(pOutPurchaseOrderRet.RefNumber, PurchaseOrderLineRetI, False, False, False)
                        If UCase(PurchaseOrderLineRetI) <> UCase(pRefNo) Then GoTo PurchaseOrderQuerySub1
                    End If
                    If Len(pReceived) > 0 Then
                        If CBool(pReceived) <> FullyReceived99 Then GoTo PurchaseOrderQuerySub1
                    End If
                    ' This is set before the job filter, so the result can be True even when the
                    ' job filter later skips the order. Cnt111 counts orders that passed the
                    ' header filters.
                    HasReturnedRowS = True
                    Cnt111 = Cnt111 + 1
                    ' Without line items (pGetLineItems False) the list is Nothing, and the order
                    ' is added without checking job or line state.
                    If Not pOutPurchaseOrderRet.ORPurchaseOrderLineRetList Is Nothing Then
                        For I = 0 To pOutPurchaseOrderRet.ORPurchaseOrderLineRetList.Count - 1
                            ORPurchaseOrderLineRet = pOutPurchaseOrderRet.ORPurchaseOrderLineRetList.GetAt(I)
                            QBGetValFN(ORPurchaseOrderLineRet.PurchaseOrderLineRet.ItemRef, PurchaseOrderLineRetI, False)
                            QBGetVal(ORPurchaseOrderLineRet.PurchaseOrderLineRet.Amount, Amount, False, False, False)
                            QBGetVal(ORPurchaseOrderLineRet.PurchaseOrderLineRet.Quantity, QtyStr, False, False, False)
                            QBGetVal(ORPurchaseOrderLineRet.PurchaseOrderLineRet.Rate, Rate_Renamed, False, False, False)
                            QBGetValFN(ORPurchaseOrderLineRet.PurchaseOrderLineRet.CustomerRef, Cname, False)
                            ' With no job filter, reaching the first line adds the order at once.
                            If Len(pJob) = 0 Then GoTo PurchaseOrderQuerySub0
                            ' A line with no customer, or with a different one (compared
                            ' case-insensitively), skips the whole order, including its remaining
                            ' lines.
                            If Len(Cname) = 0 Then GoTo PurchaseOrderQuerySub1
                            If Len(Cname) > 0 Then If UCase(Cname) <> UCase(pJob) Then GoTo PurchaseOrderQuerySub1
                            ' Line-closed state is checked only for lines whose customer matches
                            ' pJob.
                            QBGetVal(ORPurchaseOrderLineRet.PurchaseOrderLineRet.IsManuallyClosed, LineManuallyClosed99, False, False, False)
                            If Len(pLineClosed) > 0 Then
                                If CBool(pLineClosed) <> LineManuallyClosed99 Then GoTo PurchaseOrderQuerySub1
                            End If
                        Next
                        GoTo PurchaseOrderQuerySub1
                    End If
PurchaseOrderQuerySub0:
                    HasReturnedRowS = True
                    ' Both collections are created only when first needed. The same order object
                    ' goes into each.
                    If PurchaseOrderCollection Is Nothing Then PurchaseOrderCollection = New Collection
                    If pOutCol Is Nothing Then pOutCol = New Collection
                    PurchaseOrderCollection.Add(pOutPurchaseOrderRet)
                    pOutCol.Add(pOutPurchaseOrderRet)
PurchaseOrderQuerySub1:
                Next
            End If
        End If
L3:
        ' Logs the result and the count of orders that passed the header filters. Normal exits and
        ' handled errors both come here.
        fnDebug("Purchase Order Query Sub Exit " & CStr(HasReturnedRowS) & " " & pOutReason & " cnt=" & CStr(Cnt111), 5, False, True, True, False, False, False, 2000000, 0, "")
        Return HasReturnedRowS
L4:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Purchase Order Query Sub err=" & Err.Number & " " & Erd
        ' In testing mode, execution stops in the debugger and then retries the failing statement.
        If MyTesting Then Stop : Resume
        ' Errors for fields not supported by the SDK version skip the failing statement and
        ' continue.
        If Ern = qbErrNotInVer Then Resume Next
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate", vbYesNo, 7, False, False, True, False, Nothing)
        ' After the report, the function returns whatever HasReturnedRowS held when the error
        ' happened.
        Resume L3
    End Function

End Module
