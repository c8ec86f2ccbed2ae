' Looks up cached Bill and Vendor Credit transaction IDs by name and reference number, and queries
' QuickBooks through QBFC for Vendor Credits. The two lookups only read cache arrays that other
' code fills, and return matches through ByRef arrays plus the module-level answer-pointer arrays.
' The query builds one request in the shared RequestMsgSetI, sends it through QBSessionManager,
' and stores its results in module-level fields (EditSequence, TxnID, InvDate) and in optional
' caller collections. Callers that need EditSequence or TxnID must read them right after the
' query, because each record it walks overwrites them.
Imports System.Runtime.InteropServices.Marshal
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports Interop.QBFC16

Partial Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Methods Not in QBGlobals"


    ''' <summary>
    ''' Matching ignores case on both name and RefNo. After N matches (N &gt; 0) both output arrays
    ''' have upper bound N, so the last slot is left unfilled. For example, two matches fill slots 0
    ''' and 1 and leave slot 2 empty. With no matches the arrays keep the four slots made below and
    ''' the result is False.
    ''' </summary>
    Public Function GetBillTxnID(ByRef pFndNm As String, ByRef pFndRefNo As String, ByRef pOutTxnAR() As String,
           Optional ByRef pFndAmt As String = "", Optional ByRef pOutReason As String = "") As Boolean
        'there can be 0 to n returned.  0 if not in cache, and 1- n returned when in cache.
        Dim Cntr As Integer = 0
        Dim FndNM As String = ""
        Dim FndRn As String = ""
        Dim HasIt As Boolean

        On Error GoTo ERH
        ' The answer pointer is reset on every call, so results from an earlier lookup are never
        ' carried over.
        BillAnsPtr = 0
        ReDim pOutTxnAR(BillAnsPtr + 3)
        ReDim BillAnsPtrsAR(BillAnsPtr + 3)
        FndNM = UCase(pFndNm)
        FndRn = UCase(pFndRefNo)
        Dim FndTmAr(BillCachePtr) As Boolean

        ' Only cache rows 0 to BillCachePtr - 1 are searched, so a pointer of 0 means nothing is
        ' found.
        For Cntr = 0 To BillCachePtr - 1
            If FndRn = UCase(BillCacheRefNoAR(Cntr)) And FndNM = UCase(BillCacheNameAR(Cntr)) And Not FndTmAr(Cntr) Then
                HasIt = True
                If BillAnsPtr > UBound(BillAnsPtrsAR) Then
                    ReDim Preserve pOutTxnAR(BillAnsPtr + 3)
                    ReDim Preserve BillAnsPtrsAR(BillAnsPtr + 3)
                End If
                ' The cache row index is kept next to the TxnID, so callers can reach the other
                ' cached fields of each match.
                BillAnsPtrsAR(BillAnsPtr) = Cntr 'so only returns one if no amount is specified
                pOutTxnAR(BillAnsPtr) = BillCacheTxnNOAR(Cntr)
                BillAnsPtr += 1
                ' Shrinking the arrays to the current count keeps their upper bound equal to the
                ' number of matches plus one.
                ReDim Preserve pOutTxnAR(BillAnsPtr)
                ReDim Preserve BillAnsPtrsAR(BillAnsPtr) 'add one row
            End If
        Next
EXITFUN:
        GetBillTxnID = HasIt
        Exit Function
' In testing mode, execution stops and then re-runs the failing line. Otherwise the reason is
' reported, and the cache pointer is set to zero so later lookups treat the cache as empty. The
' function then returns whatever HasIt held when the error happened.
ERH:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Get Bill TxnID Err=" & (Ern & " " & Erd)

        If MyTesting Then Stop : Resume 'this  line
        Msg = "Unable to process Bill Cache " & vbCrLf & Msg
        pOutReason = Msg
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        BillCachePtr = 0 'reset
        Resume EXITFUN
    End Function

    ''' <summary>
    ''' This has the same matching and output shape as GetBillTxnID, over the Vendor Credit cache
    ''' arrays. It has no error handler, so a failure goes up to the caller.
    ''' </summary>
    Public Function GetVendorCreditTxnID(ByRef pFndNm As Object, ByRef pFndRefNo As Object,
        ByRef pOutTxnAR As Object, Optional ByRef pFndAmt As Object = Nothing) As Boolean
        Dim Cntr As Integer = 0
        Dim FndNM As String = ""
        Dim FndRn As String = ""
        Dim HasIt As Boolean

        VendorCreditAnsPtr = 0
        ReDim pOutTxnAR(VendorCreditAnsPtr + 3)
        ReDim VendorCreditAnsPtrsAR(VendorCreditAnsPtr + 3)

        FndNM = UCase(pFndNm)
        FndRn = UCase(pFndRefNo)
        Dim FndTmAr(VendorCreditCachePtr) As Boolean

        For Cntr = 0 To VendorCreditCachePtr - 1
            If FndRn = UCase(VendorCreditCacheRefNoAR(Cntr)) And FndNM = UCase(VendorCreditCacheNameAR(Cntr)) And Not FndTmAr(Cntr) Then
                HasIt = True
                If VendorCreditAnsPtr > UBound(VendorCreditAnsPtrsAR) Then
                    ReDim Preserve pOutTxnAR(VendorCreditAnsPtr + 3)
                End If
                ' The pointer array is first grown three past the current count, then trimmed
                ' right after the store, so its upper bound ends at the match count.
                ReDim Preserve VendorCreditAnsPtrsAR(VendorCreditAnsPtr + 3)
                VendorCreditAnsPtrsAR(VendorCreditAnsPtr) = Cntr 'just in case multiples 
                pOutTxnAR(VendorCreditAnsPtr) = VendorCreditCacheTxnNOAR(Cntr)
                VendorCreditAnsPtr += 1
                ReDim Preserve pOutTxnAR(VendorCreditAnsPtr)
                ReDim Preserve VendorCreditAnsPtrsAR(VendorCreditAnsPtr) 'add one row
            End If
        Next
        GetVendorCreditTxnID = HasIt

    End Function

    ''' <summary>
    ''' The filter is chosen in this order: TxnIDs when the first array entry is non-empty,
    ''' otherwise RefNo, otherwise name and date range. It returns True once the response has been
    ''' walked, even if no record was kept. It returns False when QuickBooks reports a non-zero
    ''' status other than 530.
    ''' </summary>
    Public Function VendorCreditQuerySub(ByRef pName As String, Optional ByRef pRefNo As String = "",
      Optional ByRef pFromDate As String = "", Optional ByRef pToDate As String = "",
       Optional ByRef pGetLines As Boolean = False, Optional ByRef pMaxNum As String = "",
      Optional ByRef pColTrns As Object = Nothing, Optional ByRef pColLines As Object = Nothing, Optional ByRef pPaidStatus As String = "",
      Optional ByRef pTxnIDAR As Object = Nothing, Optional ByRef pDoCollection As Object = True,
      Optional ByRef pUseIteration As Boolean = True, Optional ByRef pIterationMax As Short = 500) As Boolean

        Dim Index As Object
        Dim ORItemLineRet As IORItemLineRet
        Dim ISequence As Short
        Dim drow As Integer = 0
        Dim TmpStr As String = ""

        On Error GoTo ERH
        fnDebug("Vendor Credit Qquery sub extered " & pName & " " & pRefNo & " " & pFromDate & " " & pToDate, 5, False, True, True, False, False, False, 2000000, 0, "")
        VendorCreditQuerySub = False
        ' The collections are emptied only when the caller asks for collection output, so with
        ' pDoCollection False any existing contents are kept.
        If pDoCollection Then
            If Not IsNothing(pColTrns) Then CollectionClear(pColTrns, "")
            If Not IsNothing(pColLines) Then CollectionClear(pColLines, "")
        End If

        QBOpen("", ENOpenMode.omDontCare, "", False, "")
        Dim TmpRefNo As Object
        Dim HasTxnIDS As Boolean

        TmpRefNo = pRefNo

        RequestMsgSetI.ClearRequests()
        RequestMsgSetI.Attributes.OnError = ENRqOnError.roeStop

        VendorCreditQuery = RequestMsgSetI.AppendVendorCreditQueryRq
        ' Only the first element decides whether the TxnID list is used. If it is empty, the whole
        ' array is ignored, even when later entries are filled.
        If Not IsNothing(pTxnIDAR) Then
            If pTxnIDAR(0) <> "" Then
                HasTxnIDS = True
            End If
        End If
        If HasTxnIDS Then
            ' Blank entries are skipped, so a TxnID array with gaps still forms a valid list.
            For drow = 0 To UBound(pTxnIDAR)
                TmpStr = pTxnIDAR(drow)
                If TmpStr <> "" Then
                    VendorCreditQuery.ORTxnQuery.TxnIDList.Add(TmpStr)
                End If
            Next
        Else

            ' A RefNo replaces the name and date filters completely. They are applied only when no
            ' RefNo is given.
            If Len(TmpRefNo) = 0 Then
                If Len(pName) > 0 Then VendorCreditQuery.ORTxnQuery.TxnFilter.EntityFilter.OREntityFilter.FullNameList.Add(pName)
                If pFromDate <> "" Or pToDate <> "" Then
                    If pFromDate <> "" Then VendorCreditQuery.ORTxnQuery.TxnFilter.ORDateRangeFilter.TxnDateRangeFilter.ORTxnDateRangeFilter.TxnDateFilter.FromTxnDate.SetValue(pFromDate)
                    If pToDate <> "" Then VendorCreditQuery.ORTxnQuery.TxnFilter.ORDateRangeFilter.TxnDateRangeFilter.ORTxnDateRangeFilter.TxnDateFilter.ToTxnDate.SetValue(pToDate)
                End If
            Else
                VendorCreditQuery.ORTxnQuery.RefNumberList.Add(TmpRefNo)
            End If
        End If
        If pGetLines Then
            VendorCreditQuery.IncludeLineItems.SetValue(True)
        End If

        ' MaxReturned is set only for a numeric value above zero; an empty or zero value returns
        ' every match.
        If Len(pMaxNum) > 0 And ValDecSymFun(pMaxNum, "") > 0 Then
            VendorCreditQuery.ORVendorCreditQuery.VendorCreditFilter.MaxReturned.setValue(pMaxNum)
        End If
        Dim test As String
        test = RequestMsgSetI.ToXMLString

        ' Asks for data extensions with owner ID 0, except in QBOE mode.
        If Not DoingQBOE Then
            VendorCreditQuery.OwnerIDList.Add("0")
        End If

        ResponseMsgSetI = QBSessionManager.DoRequests(RequestMsgSetI)
        ResponseList = ResponseMsgSetI.ResponseList
        Response = ResponseList.GetAt(0)
        StatusCode = Response.StatusCode
        StatusMessage = Response.StatusMessage
        ' Status 1 means no matching records and returns False without a message. Other failures
        ' show a message unless their severity is a warning.
        If Response.StatusCode <> 0 And StatusCode <> 530 Then 'this is just warn of old sp3 .0003
            If Response.StatusCode = 1 Then
                On Error GoTo 0 'no records returned
            Else
                Msg = "Error occured.  Status Code = " & Response.StatusCode & ", Status Message = " & Response.StatusMessage & ", Status Severity = " & Response.StatusSeverity
                If LCase(Response.StatusSeverity) <> "warn" Then
                    MsgBox(Msg, MsgBoxStyle.Exclamation, "Message from QuickBooks")
                End If
            End If
            VendorCreditQuerySub = False
            Exit Function
        End If
        VendorCreditQuerySub = False
        VendorCreditRetList = CType(Response.Detail, IVendorCreditRetList)
        InvDate = ""

        For Index = 0 To VendorCreditRetList.Count - 1
            ClassName = ""
            PoNum = ""
            Template = ""
            Amt = 0
            Item = ""
            Desc = ""
            VendorCreditRet = VendorCreditRetList.GetAt(Index)
            ' Every record returned is added before the paid-status filter runs, so pColTrns also
            ' holds records that the filter skips.
            If pDoCollection And Not IsNothing(pColTrns) Then
                pColTrns.Add(VendorCreditRet)
            End If
            If Len(pPaidStatus) > 0 Then
                ' pPaidStatus is compared against the enum values: one setting keeps only paid
                ' credits, the other keeps only unpaid ones, and any other value keeps all.
                If pPaidStatus = xcEnumVendorCreditPaidStatus.enPaidRoOnlyPaids Then
                    If Not VendorCreditRet.IsPaid.getValue Then GoTo Skip 'only paids
                ElseIf pPaidStatus = xcEnumVendorCreditPaidStatus.enUnPaidStr Then
                    If VendorCreditRet.IsPaid.getValue Then GoTo Skip 'only unpaids
                End If
            End If
            ' These module-level fields are overwritten for each kept record, so after the loop
            ' they hold the last kept credit's values.
            QBGetVal(VendorCreditRet.EditSequence, EditSequence, False, False, False)
            QBGetVal(VendorCreditRet.TxnID, TxnID, False, False, False)

            VendorCreditQuerySub = True
            RequestMsgSetI.ClearRequests()
            InvDate = VendorCreditRet.TxnDate.GetValue

            If Not (VendorCreditRet.ORItemLineRetList Is Nothing) Then
                'hdr doesnt have memo only detail .0021
                For ISequence = 0 To VendorCreditRet.ORItemLineRetList.Count - 1
                    ORItemLineRet = VendorCreditRet.ORItemLineRetList.GetAt(ISequence)
                    ' TmpStr is overwritten at once by the line description, so only the
                    ' description survives each pass.
                    QBGetVal(ORItemLineRet.VendorCreditLineRet.ItemRef.FullName, TmpStr, False, False, False)
                    'below write over memo
                    QBGetVal(ORItemLineRet.VendorCreditLineRet.Desc, TmpStr, False, False, False)
                    If pDoCollection And Not IsNothing(pColLines) Then
                        pColLines.Add(ORItemLineRet) 'need this for shipto and acctipm vends
                    End If
                Next
            End If
Skip:
        Next
        VendorCreditQuerySub = True
        Exit Function
ERH:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Vendor Credit Query Sub Err= " & (Ern & " " & Erd)

        ' In testing mode, execution stops and re-runs the failing line. Otherwise the error is
        ' reported and the function returns its last assigned value.
        If MyTesting Then Stop : Resume 'this  line

        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)

    End Function

#End Region

End Class
