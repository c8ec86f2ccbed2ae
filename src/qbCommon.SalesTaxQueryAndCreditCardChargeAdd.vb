' Builds QuickBooks requests through QBFC on message sets shared across the module, sends the
' query requests through QBSessionManager, and hands results back in the collections, arrays or
' ByRef strings the caller passes. The two query functions clear their request set, append exactly
' one query, send it, read status from element 0 of the response list, and then copy each returned
' list entry out. CreditCardChargeAddSub only appends and fills a charge request in RequestMsgSet;
' it does not send it. Response, StatusCode, Msg, Ern and the other status fields are shared
' module state, overwritten by each call.
Option Strict Off
Option Explicit On

Imports Interop.QBFC16

Partial Module qbCommon

    ''' <summary>
    ''' Returns True only when the response was read to the end. A non-US QBCountry, an early exit
    ''' on status, or a reported error all leave it False.
    ''' </summary>
    Function ItemSalesTaxGroupQuerySub(ByRef pCol As Collection) As Boolean

        On Error GoTo L0

        Dim RequestItemSalesTaxGroupQuery As IItemSalesTaxGroupQuery

        fnDebug("Item Sales Tax Group Query Sub Entered ", 5, False, True, True)

        Dim AR(4) As Object, TaxableAR(4) As Object
        Dim I As Object, I1 As Integer, S As String

        ' Runs before the country check, so a caller outside the US still gets an emptied
        ' collection back.
        If Not IsNothing(pCol) Then
            CollectionClear(pCol)
        End If

        If QBCountry <> "US" Then Exit Function

        QBOpen()

        RequestMsgSet.ClearRequests()

        RequestMsgSet.Attributes.OnError = ENRqOnError.roeContinue  'roeStop
        RequestItemSalesTaxGroupQuery = RequestMsgSet.AppendItemSalesTaxGroupQueryRq

        ' Only active groups are asked for, so inactive ones never reach pCol.
        RequestItemSalesTaxGroupQuery.ORListQuery.ListFilter.ActiveStatus.SetValue(ENActiveStatus.asActiveOnly)

        ResponseMsgSet = QBSessionManager.DoRequests(RequestMsgSet)
        Response = ResponseMsgSet.ResponseList.GetAt(0)
        StatusCode = Response.StatusCode
        StatusMessage = Response.StatusMessage
        StatusSeverity = Response.StatusSeverity

        Msg =
            "Item Sales Tax Group Query Status: Code = " & StatusCode & ", Message = " & StatusMessage & ", Severity = " &
            StatusSeverity & vbCrLf

        ItemSalesTaxGroupRetList = Response.Detail
        ResponseType = Response.Type.GetValue

        ' Codes 1 and 500, and 1030 under DoingQBOE, exit quietly with False. Other failures whose
        ' severity does not start with "warn" log both request and response XML, report, and exit.
        ' A warning falls through, and its Detail is still read.
        If StatusCode > 0 Then
            'panic
            If StatusCode = 1 Or StatusCode = 500 Or (DoingQBOE And StatusCode = 1030) Then
                'nothing
                Exit Function
            ElseIf LCase(Left(StatusSeverity, 4)) <> "warn" Then
                S = "Item Sales Tax Group Query Sub Error " & vbCrLf & RequestMsgSet.ToXMLString()
                fnDebug(S, 5, False, True, True)
                S = "Item Sales Tax Group Query Sub Error " & vbCrLf & ResponseMsgSet.ToXMLString()
                fnDebug(S, 5, False, True, True)
                DoErrorsNoReturn(Msg, "INFO" & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7)
                Exit Function
            End If
        End If

        If ResponseType = ENResponseType.rtItemSalesTaxGroupQueryRs Then
            If Not IsNothing(ItemSalesTaxGroupRetList) Then
                Dim numItemSalesTaxGroups As Short = ItemSalesTaxGroupRetList.Count
                For I = 0 To ItemSalesTaxGroupRetList.Count - 1
                    ItemSalesTaxGroupRet = ItemSalesTaxGroupRetList.GetAt(I)
                    If Not IsNothing(pCol) Then
                        pCol.Add(ItemSalesTaxGroupRet)
                    End If
                Next I
            End If

        End If

        ItemSalesTaxGroupQuerySub = True
        Exit Function

L0:
        Ern = Err.Number 'Catch it in Cookbook!!!
        Erd = Err.Description
        Msg = "Item Sales Tax Group err=" & Ern & " " & Erd
        ' For qbErrNotInVer, Resume Next skips the failing statement and carries on with the next
        ' one.
        If Err.Number = qbErrNotInVer Then
            Resume Next
        End If

        ' While testing, Stop breaks into the debugger and Resume retries the statement that
        ' failed.
        If MyTesting Then
            Stop
            Resume
        End If

        Msg = "Error occurred " & vbCrLf & Msg
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7)
        Exit Function

    End Function

    ''' <summary>
    ''' Every argument is optional and ByRef. The three arrays are resized and filled only when
    ''' passed non-Nothing. Name, IsTaxable and IsActive land at the same index for each code.
    ''' </summary>
    Function SalesTaxCodeQuerySub(Optional ByRef pName As Object = "", Optional ByRef pListID As Object = "", _
                                Optional ByRef pAR As Object = Nothing, _
                                Optional ByRef pCol As Object = Nothing, Optional ByRef pTaxableAR As Object = Nothing, _
                                Optional ByRef pActiveAR As Object = Nothing, Optional ByRef pActive As Object = "",
                                Optional ByRef pActiveStr As Object = "") As Boolean

        On Error GoTo L0

        Dim I As Short
        Dim S As String

        If Not IsNothing(pCol) Then CollectionClear(pCol)
        I = 0
        ' ReDim with upper bound 0 leaves a one-slot array, so callers never get Nothing back,
        ' even on an early exit.
        If Not IsNothing(pAR) Then ReDim pAR(I)
        If Not IsNothing(pTaxableAR) Then ReDim pTaxableAR(I)
        If Not IsNothing(pActiveAR) Then ReDim pActiveAR(I)

        ' If the connection cannot be opened, the function returns False with the outputs already
        ' cleared.
        If Not QBOpen() Then Exit Function
        ' This query uses the separate C request/response pair, not RequestMsgSet.
        RequestMsgSetC.ClearRequests()

        RequestMsgSet.Attributes.OnError = ENRqOnError.roeContinue  'roeStop
        SalesTaxCodeQuery = RequestMsgSetC.AppendSalesTaxCodeQueryRq()
        ' Both active arguments feed the same ActiveStatus filter, and pActiveStr is applied after
        ' pActive.
        QBSetVal(SalesTaxCodeQuery.ORListQuery.ListFilter.ActiveStatus, pActive)
        QBSetVal(SalesTaxCodeQuery.ORListQuery.ListFilter.ActiveStatus, pActiveStr)
        QBAddVal(SalesTaxCodeQuery.ORListQuery.FullNameList, pName)
        QBAddVal(SalesTaxCodeQuery.ORListQuery.ListIDList, pListID)

        ResponseMsgSetC = QBSessionManager.DoRequests(RequestMsgSetC)
        ResponseMsgSetC = QBSessionManager.DoRequests(RequestMsgSetC)
        Response = ResponseMsgSetC.ResponseList.GetAt(0)
        StatusCode = Response.StatusCode
        StatusMessage = Response.StatusMessage
        StatusSeverity = Response.StatusSeverity

        Msg =
            "Status: Code = " & StatusCode & ", Message = " & StatusMessage & ", Severity = " & StatusSeverity & vbCrLf

        ResponseType = Response.Type.GetValue
        ' Any nonzero status, warnings included, exits with False before the list is read.
        If StatusCode > 0 Then
            If StatusCode <> 1 And StatusCode <> 500 Then
            Else
                'nothing
                Exit Function
            End If
            Exit Function
        End If

        SalesTaxCodeRetList = Response.Detail
        ' ReDim's bound is inclusive, so the arrays hold Count+1 slots. For example, 3 codes give
        ' indexes 0 to 3, with index 3 left empty.
        I = SalesTaxCodeRetList.Count
        If Not IsNothing(pAR) Then ReDim pAR(I)
        If Not IsNothing(pTaxableAR) Then ReDim pTaxableAR(I)
        If Not IsNothing(pActiveAR) Then ReDim pActiveAR(I)

        If Not IsNothing(SalesTaxCodeRetList) Then
            For I = 0 To SalesTaxCodeRetList.Count - 1
                SalesTaxCodeRet = SalesTaxCodeRetList.GetAt(I)
                ' B and B1 are not declared here. They carry the active and taxable flags from
                ' QBGetVal into the arrays.
                QBGetVal(SalesTaxCodeRet.Name, S)
                QBGetVal(SalesTaxCodeRet.IsActive, B)
                QBGetVal(SalesTaxCodeRet.IsTaxable, B1)
                ' Set inside the loop, so an empty list leaves the result False.
                SalesTaxCodeQuerySub = True
                If Not IsNothing(pCol) Then pCol.Add(SalesTaxCodeRet)
                If Not IsNothing(pAR) Then pAR(I) = S
                If Not IsNothing(pTaxableAR) Then pTaxableAR(I) = B1
                If Not IsNothing(pActiveAR) Then pActiveAR(I) = B

            Next I
        End If

        Exit Function

L0:
        Ern = Err.Number 'Catch it in Cookbook!!!
        Erd = Err.Description
        Msg = "Sales Tax Code Query Sub err=" & Ern & " " & Erd

        If MyTesting Then
            Stop
            Exit Function
            Resume
        End If

        DoErrorsNoReturn(Msg, "INFO" & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7)
        Exit Function

    End Function

    ''' <summary>
    ''' Fills one CreditCardChargeAdd request from the arguments. It returns True once every field
    ''' is set without error, and pOutReason explains a False result.
    ''' </summary>
    Function CreditCardChargeAddSub(ByRef pAccnt As String, ByRef pName As String, _
                        ByRef pDocNum As String, ByRef pDate As String, _
                        Optional ByRef pMemo As String = "", _
                        Optional ByRef pClass As String = "", Optional ByRef pOutReason As String = "") As Boolean

        On Error GoTo L1

        retB = 0
        pOutReason = ""

        QBOpen()
        ' A blank account is reported with the current Row and TheName, then jumps to the common
        ' exit with the result still False.
        If pAccnt = "" Then
            pOutReason = "Trans Account is blank"
            DoErrorsNoReturnCancelStop(pOutReason & " Row=" & Row & " Name=" & TheName, "ERROR" & vbTab & InCntWorkingOn & vbTab _
            & TheName & vbTab & pOutReason, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7)
            GoTo L0   'dont want to continue w/ out account
        End If

        Doing = "L"
        RequestMsgSet.ClearRequests()

        RequestMsgSet.Attributes.OnError = ENRqOnError.roeContinue  'roeStop

        CreditCardChargeAdd = RequestMsgSet.AppendCreditCardChargeAddRq()

        QBSetVal(CreditCardChargeAdd.AccountRef.FullName, pAccnt)
        QBSetVal(CreditCardChargeAdd.PayeeEntityRef.FullName, pName)
        QBSetVal(CreditCardChargeAdd.RefNumber, pDocNum)
        QBSetVal(CreditCardChargeAdd.TxnDate, pDate)
        QBSetVal(CreditCardChargeAdd.Memo, pMemo)

        CreditCardChargeAddSub = True

L0:

        ' This is the common exit for success, a blank account, and errors resumed from L1. It
        ' logs the result and reason without showing them on screen.
        fnDebug("Credit card charge add sub exit " & CreditCardChargeAddSub & " " & pOutReason, 5, False, True, True)      'not to screen
        Exit Function

L1:
        Ern = Err.Number 'Catch it in Cookbook!!!
        Erd = Err.Description
        If MyTesting Then
            Stop
            Resume
        End If
        Msg = "Credit Card Add Sub Err=" & Ern & " " & Erd
        ' The error text goes back to the caller through pOutReason.
        pOutReason = Msg

        DoErrorsNoReturn(Msg, "ERROR" & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7)
        ' Resume L0 clears the error state and leaves through the logging exit, returning False.
        Resume L0

    End Function

End Module
