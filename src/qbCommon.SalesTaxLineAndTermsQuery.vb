Imports Interop.QBFC16

Partial Module qbCommon

    Public Function TrnsSalesTaxLineAddSub(
    ByVal pObj As Object,
    ByRef pCust As Object,
    Optional ByRef pDate As Object = "",
    Optional ByRef pItem As Object = "",
    Optional ByRef pQty As Object = "",
    Optional ByRef pPrice As Object = "",
    Optional ByRef pAmt As Object = "",
    Optional ByRef pDesc As Object = "",
    Optional ByRef pDoTax As Object = True,
    Optional ByRef pPending As Object = "",
    Optional ByRef pShipMethod As Object = "",
    Optional ByRef pTemplate As Object = "",
    Optional ByRef pRep As Object = "",
    Optional ByRef pClass As Object = "",
    Optional ByRef pClassListID As Object = "",
    Optional ByRef pLineClass As Object = "",
    Optional ByRef pLineClassListID As Object = "",
    Optional ByRef pServiceDate As Object = "",
    Optional ByRef pGroup As Object = False,
    Optional ByRef pAccnt As Object = ""
) As Boolean

        ' Create a SalesTaxLint with its properties. Does remove % sign from end of rate
        ' First, add this group to the List of Trns being created
        ' Use ReportIncrBatch to count them all

        Dim pAmtS As String = ""

        ' Any failure jumps to the handler, so the function returns False and True only when every
        ' QBSetVal call succeeds.
        On Error GoTo trnstaxlinex
        fnDebug("Trns Sales Tax Line Add Sub entered," & pCust & "," & pDate)

        ' Caller has added the group to the collection if needed

        ' ======== SalesTaxLineAdd from QB Developers Guide pg 117

        ' Must do Rate(%) before Amount or price, as Amount over-writes the Price
        If Len(pAmt) > 0 And ValDecSymFun(pAmt) <> 0 Then
            ' Amount and rate are alternatives, so only one is set. A non-zero amount wins, and
            ' Format rounds it to two places: 12.345 becomes "12.35". Otherwise pPrice "8.25%" is
            ' sent as rate "8.25".
            pAmtS = Format(ValDecSymFun(pAmt), CurrencyPurchaseFormat)
            QBSetVal(pObj.SalesTaxLineAdd.ORSalesTaxLineAdd.Amount, pAmtS, False)
        Else
            'Pct is a string with % at the end - the % is removed here before QBSetVal
            QBSetVal(pObj.SalesTaxLineAdd.ORSalesTaxLineAdd.RatePercent, Replace(pPrice, "%", ""), False)
        End If

        'Accounting spreadsheet does not have item, only taxable account
        ' same as #5674 modify 12/17/14 case Changed OK to YES/NO
        ' JIRA 2022.2-9225. Add [Expense Account] column to [Account Mapping] worksheet, so that it could be set into [Account] in SalesTaxLineRet.
        QBSetVal(pObj.SalesTaxLineAdd.AccountRef, pAccnt)

        TrnsSalesTaxLineAddSub = True
        Exit Function
trnstaxlinex:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Trans Sales Tax Line Add Sub Err=" & Ern & " " & Erd
        ' In testing, this breaks into the debugger and then retries the failing line.
        If MyTesting Then Stop : Resume
        Msg = "Unable to complete " & "TrnsSales Line Add " & vbCrLf & Msg
        DoErrorsNoReturnStd(Msg, "ERROR", "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel, 7, False, False, True, 1, False, Nothing)
        ' Cancel (2) only updates the label. The function returns False whichever button is
        ' chosen.
        If retB = 2 Then FormMain.lblMsg.Text = "Operation aborted (TST38)" : Exit Function '7011 Oct 10, 2024

    End Function

    ' Removed 7011 Jan 27, 2023 Local Function TermsRetGet

    Public Function TermsQuerySub( _
         Optional ByRef pName As Object = "", _
         Optional ByRef pListID As Object = "", _
         Optional ByRef pActive As Object = "" _
         ) As Boolean
        Dim RequestCount As Short
        Dim RequestMsgSet As IMsgSetRequest
        Dim ResponseMsgSet As IMsgSetResponse
        Dim TermsResponseList As IResponseList
        Dim i As Short
        Dim j As Short
        On Error GoTo wagerr
        fnDebug("Ship Method Query Sub Entered " & pName & ", " & pListID)
        If DoingQBOE Then Exit Function
        TermsQuerySub = False
        QBOpen()
        If DoingQBOE Then Exit Function
        RequestMsgSet = QBSessionManager.CreateMsgSetRequest(QBCountry, CShort(sQBMaj), CShort(sQBMin))
        RequestMsgSet.ClearRequests()
        ' Processing stops at the first request that fails.
        RequestMsgSet.Attributes.OnError = ENRqOnError.roeStop

        TermsQuery = RequestMsgSet.AppendTermsQueryRq
        ' A ListID lookup leaves TermsCollection untouched. A name or active-status query clears
        ' it first.
        If Len(pListID) = 0 Then
            CollectionClear(TermsCollection)
            ' A name takes precedence, and ActiveStatus is applied only when no name is given.
            If Len(pName) > 0 Then Call QBAddVal(TermsQuery.ORListQuery.FullNameList, pName, False) Else Call QBSetVal(TermsQuery.ORListQuery.ListFilter.ActiveStatus, pActive)
        Else
            Call QBAddVal(TermsQuery.ORListQuery.ListIDList, pListID, False)
        End If
        ResponseMsgSet = QBSessionManager.DoRequests(RequestMsgSet)
        ' Status is taken from the first response only. The loop below reuses StatusCode from it.
        Response = ResponseMsgSet.ResponseList.GetAt(0)
        Msg = "Status: Code = " & Response.StatusCode & ", Message = " & Response.StatusMessage & ", Severity = " & Response.StatusSeverity & vbCrLf
        StatusCode = Response.StatusCode : StatusMessage = Response.StatusMessage
        If DoingQBOE And StatusCode = 1030 Then Exit Function ' Ignore not logged into QBOE
        'Terms Query Sub Err=-2147220473 FFFFFFFF80040407 Status: Code = 3170, Message = 
        'FullName does not exist (UtilEntityQuery), Severity = Error
        If Response.StatusCode > 1 And StatusCode <> 530 Then
            fnDebug(Msg)
            If StatusCode = 1030 Then ' Ignore not logged into QBOE
            Else
                fnDebug("ResponseXML " & ResponseMsgSet.ToXMLString)
                fnDebug("RequestXML " & RequestMsgSet.ToXMLString)
                DoErrorsNoReturn(Msg & vbCrLf & "YES to continue, NO to terminate", "ERROR" & vbTab & pName & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                ' Answering No (7) closes the program. Yes carries on to the loop.
                If retB = 7 Then Call CloseEnd()
            End If
        End If

        TermsResponseList = ResponseMsgSet.ResponseList
        For i = 0 To TermsResponseList.Count - 1
            Response = TermsResponseList.GetAt(i)
            ' Terms are read only when the first response reported status 0.
            If StatusCode = 0 Then
                If Not Response.Detail Is Nothing Then
                    RequestCount = Response.Type.GetValue
                    ' Types.cTermsQueryRq = 1119
                    If RequestCount = 1119 Then
                        ORTermsRetList = Response.Detail
                        For j = 0 To ORTermsRetList.Count - 1
                            ORTermsRet = ORTermsRetList.GetAt(j)
                            ' Only an unfiltered or active-status query fills TermsCollection. A
                            ' name query empties it without refilling.
                            If Len(pName) = 0 And Len(pListID) = 0 Then TermsCollection.Add(ORTermsRet)
                        Next j
                    End If
                End If
            End If ' Status = 0
        Next
        ' True is also returned after a non-zero status the user chose to continue past.
        TermsQuerySub = True
        Exit Function
wagerr:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Terms Query Sub Err=" & Ern & " Hex(" & Hex(Ern) & ") " & Erd
        If MyTesting Then Stop : Resume
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
    End Function

End Module
