' Builds one QuickBooks estimate query through the QBFC request set held on qbcommon, sends it,
' and walks the estimates that come back. The filter is chosen by priority: a TxnID first, then a
' date range when no ref number is given, and otherwise the ref number. Estimates are then
' filtered locally by the pending value and ship method. TxnIDs are gathered into pCol and line
' objects into pColLines. qbcommon fields such as TxnID, EditSequence, Item and TxnLineID are left
' holding values from the last estimate and line processed.
Imports Interop.QBFC16
Imports System.Runtime.InteropServices
Imports System.Security.Permissions
Imports System.Management
Imports Renci

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form
#Region " Member variables "

#End Region

#Region " Methods "


    ''' <summary>
    ''' All arguments are ByRef: pToDate can be rewritten by the date check and pOutReason is
    ''' cleared, then set on failure. The result is True only when at least one returned estimate
    ''' passes the local filters.
    ''' </summary>
    Public Function EstimateQuerySub(Optional ByRef pCust As String = "", Optional ByRef pRefNo As String = "", Optional ByRef pGetLines As Boolean = True, Optional ByRef pShipMeth As String = "", Optional ByRef pTxnID As String = "", Optional ByRef pGetLinked As Boolean = True, Optional ByRef pFromDate As String = "", Optional ByRef pToDate As String = "", Optional ByRef pPending As String = "", Optional ByRef pCol As Object = Nothing, Optional ByRef pColLines As Collection = Nothing, Optional ByRef pOutReason As String = "") As Boolean
        EstimateQuerySub = False
        Dim tmp = ""
        pOutReason = ""
        On Error GoTo ERH

        Dim lp As Integer
        Dim lpCount As Integer
        Dim lpLine As Integer
        Dim lp2 As Short
        Dim lpExt As Short

        Dim debugstr = "Estimate Query Sub " & pCust & ", " & pRefNo & ", " & pFromDate & "-" & pToDate & ", " & MyTesting
        fnDebug(debugstr, 5, False, True, True, False, False, False, 2000000, 0, "")
        ' Clearing the caller's collections first means they hold only this call's results, even
        ' when the query fails or finds nothing.
        If IsNothing(pCol) = False Then CollectionClear(pCol, "")
        If IsNothing(pColLines) = False Then CollectionClear(pColLines, "")

        ' The QuickBooks session must be open before the shared request set is used below.
        qbcommon.QBOpen("", ENOpenMode.omDontCare, "", False, "")
        ' qbcommon is a module, so its members are named in full below
            ' The request set lives on qbcommon and is reused, so earlier requests must be removed
            ' before appending this one.
            qbcommon.RequestMsgSetQ.ClearRequests()
            ' roeContinue lets QuickBooks keep processing the set after a request error, and the
            ' status is checked on the response below.
            qbcommon.RequestMsgSetQ.Attributes.OnError = ENRqOnError.roeContinue
            qbcommon.EstimateQuery = qbcommon.RequestMsgSetQ.AppendEstimateQueryRq()

            ' Asks for data extensions owned by ID 0 to be returned, and the loop at the end reads
            ' them.
            qbcommon.EstimateQuery.OwnerIDList.Add(0)

            ' A TxnID wins over every other filter. When both TxnID and ref number are empty, the
            ' date range is used, and otherwise the ref number is used.
            If Len(pTxnID) > 0 Then
                qbcommon.EstimateQuery.OREstimateQuery.TxnIDList.Add(pTxnID)
            ElseIf Len(pRefNo) = 0 And Len(pTxnID) = 0 Then
                If Len(pFromDate) > 0 And Len(pToDate) > 0 Then
                    ' With from 3/10 and to 3/1, answering Yes sets pToDate to 3/10, so the query
                    ' covers that single day; answering No ends the program.
                    If CDate(pFromDate) > CDate(pToDate) Then
                        Msg = "From Date (" & pFromDate & ")> To Date (" & pToDate & "), only From Date used. Click YES to Continue NO to terminate. "
                        fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
                        retB = MyMsgBox(Msg & "YES to continue, NO to terminate", vbYesNo, "TransImporter4", Nothing, Nothing)
                        If retB = vbNo Then CloseEnd()
                        pToDate = pFromDate
                    End If
                End If
                ' Either date bound may be given alone, which leaves that side of the range open.
                If pFromDate <> "" Or pToDate <> "" Then
                    If pFromDate <> "" Then qbcommon.EstimateQuery.ORTxnQuery.TxnFilter.ORDateRangeFilter.TxnDateFilter.FromTxnDate.setValue(CDate(pFromDate))
                    If pToDate <> "" Then qbcommon.EstimateQuery.ORTxnQuery.TxnFilter.ORDateRangeFilter.TxnDateFilter.ToTxnDate.setValue(CDate(pToDate))
                End If
            Else
                ' do it by refno
                qbcommon.QBAddVal(qbcommon.EstimateQuery.ORTxnQuery.RefNumberList, pRefNo, False)
            End If


            ' Line items are returned only when requested, and without them the line loop below
            ' has nothing to read.
            If pGetLines Then qbcommon.EstimateQuery.IncludeLineItems.SetValue(True)

            If Len(pCust) > 0 Then qbcommon.EstimateQuery.OREstimateQuery.EstimateFilter.EntityFilter.OREntityFilter.FullNameList.Add(pCust)
            qbcommon.RequestMsgSetQ.ToXMLString()

            qbcommon.ResponseMsgSetQ = qbcommon.QBSessionManager.DoRequests(qbcommon.RequestMsgSetQ)
            qbcommon.rsList = qbcommon.ResponseMsgSetQ.ResponseList
            ' Only one request was appended, so only the first response is read.
            qbcommon.Response = qbcommon.rsList.GetAt(0)
            ' Any nonzero status returns False. Status 1 is logged as nothing found, 530 is passed
            ' over silently, and other statuses show a message box unless the severity starts with
            ' "warn".
            If qbcommon.Response.StatusCode <> 0 Then
                Msg = "Error occured.  Status Code = " & qbcommon.Response.StatusCode & ", Status Message = " & qbcommon.Response.StatusMessage & ", Status Severity = " & qbcommon.Response.StatusSeverity
                If qbcommon.Response.StatusCode = 1 Then
                    On Error GoTo 0
                    Msg = "No Estimates were found within  range"
                    fnDebug("Estimate Query Sub " & Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
                ElseIf qbcommon.Response.StatusCode = 530 Then
                    'ignore
                Else
                    If LCase(Strings.Left(qbcommon.Response.StatusSeverity, 4)) <> "warn" Then MyMsgBox(Msg, MsgBoxStyle.Exclamation, "Message from QuickBooks", Nothing, Nothing)
                End If
                EstimateQuerySub = False
                GoTo EXITH
            End If
            qbcommon.EstimateRetList = qbcommon.Response.Detail
            fnDebug("Estimate Query Sub count=" & qbcommon.EstimateRetList.Count, 5, False, True, True, False, False, False, 2000000, 0, "")
            lpCount = 0
            For lp = 0 To qbcommon.EstimateRetList.Count - 1
                fnDebug("Estimatendx=" & lp, 5, False, True, True, False, False, False, 2000000, 0, "")
                qbcommon.EstimateRet = qbcommon.EstimateRetList.GetAt(lp)
                ' This compares qbcommon.pEnding, not a field of the returned estimate, so the
                ' test gives the same result for every estimate in the list.
                If Len(pPending) > 0 And qbcommon.pEnding <> pPending Then Continue For
                ' The ship method comparison ignores case, so "ups" matches "UPS".
                If Len(pShipMeth) > 0 Then
                    qbcommon.QBGetValFN(qbcommon.EstimateRet.ShipMethodRef, tmp, False)
                    If UCase(tmp) <> UCase(pShipMeth) Then Continue For
                End If
                ' TxnID and EditSequence are stored only for date or customer queries, and each
                ' kept estimate adds a pCol entry keyed by its TxnID.
                If Len(pRefNo) = 0 And Len(pTxnID) = 0 Then

                    qbcommon.TxnID = qbcommon.EstimateRet.TxnID.GetValue
                    qbcommon.EditSequence = qbcommon.EstimateRet.EditSequence.GetValue
                    If IsNothing(pCol) = False Then pCol.Add(, qbcommon.TxnID)
                End If
                ' The result becomes True as soon as one estimate passes the filters.
                EstimateQuerySub = True
                ' Re-arming the handler keeps ERH active for the linked transaction and line loops
                ' of each estimate.
                On Error GoTo ERH
                Dim PaymentRet As ILinkedTxn

                If qbcommon.EstimateRet.LinkedTxnList IsNot Nothing Then
                    For lp2 = 0 To qbcommon.EstimateRet.LinkedTxnList.Count - 1
                        PaymentRet = qbcommon.EstimateRet.LinkedTxnList.GetAt(lp2)
                        Dim ttype = PaymentRet.TxnType.GetValue
                    Next
                End If

                If qbcommon.EstimateRet.OREstimateLineRetList IsNot Nothing Then
                    For lpLine = 0 To qbcommon.EstimateRet.OREstimateLineRetList.Count - 1
                        If qbcommon.EstimateRet.OREstimateLineRetList.Count <= 0 Or lpLine < 0 Then
                            Msg = "Estimate Query Sub Line Count <=0"
                            fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
                            retB = MyMsgBox(Msg, MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, "TransImporter4", Nothing, Nothing)
                            End
                        End If
                        ' Item is reset for each line, so a line without an ItemRef leaves it
                        ' empty and not holding the previous line's item.
                        qbcommon.Item = ""

                        qbcommon.orEstimateLineRet = qbcommon.EstimateRet.OREstimateLineRetList.GetAt(lpLine)
                        qbcommon.EstimateLineRet = qbcommon.orEstimateLineRet.EstimateLineRet
                        ' TxnLineID is set only while it is empty, so it keeps the first line ID
                        ' seen until something else clears it.
                        If Len(qbcommon.TxnLineID) = 0 Then qbcommon.TxnLineID = qbcommon.EstimateLineRet.TxnLineID.GetValue
                        If qbcommon.EstimateLineRet Is Nothing Then
                        Else

                            If qbcommon.orEstimateLineRet.EstimateLineRet.ItemRef IsNot Nothing Then qbcommon.Item = qbcommon.orEstimateLineRet.EstimateLineRet.ItemRef.FullName.GetValue

                            If IsNothing(pColLines) = False Then
                                ' The whole OR line object is stored, not only its inner
                                ' EstimateLineRet.
                                pColLines.Add(qbcommon.orEstimateLineRet)
                            End If
                        End If
                        lpCount = lpCount + 1
                        ' lpCount is never reset per estimate. More than 30000 lines in total
                        ' across all estimates shows the message and returns False.
                        If lpCount > 30000 Then
                            Msg = "Estimate Query Sub Next Line Loop encountered"
                            fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
                            retB = MyMsgBox(Msg, MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, "TransImporter4", Nothing, Nothing)
                            pOutReason = Msg
                            EstimateQuerySub = False
                            GoTo EXITH
                        End If
                    Next
                End If
                ' Data extensions are read from qbcommon.EstimateLineRet, which still holds the
                ' last line handled by the loop above.
                If qbcommon.EstimateRet.OREstimateLineRetList Is Nothing Then
                Else
                    If qbcommon.EstimateLineRet.DataExtRetList IsNot Nothing Then
                        For lpExt = 0 To qbcommon.orEstimateLineRet.EstimateLineRet.DataExtRetList.Count - 1
                            qbcommon.DataExtRet = qbcommon.EstimateLineRet.DataExtRetList.GetAt(lpExt)
                            Dim ownerid = ""
                            ' ownerid stays empty when the extension carries no owner ID.
                            If qbcommon.DataExtRet.OwnerID Is Nothing = False Then ownerid = qbcommon.DataExtRet.OwnerID.GetValue
                            Dim DataExtName = qbcommon.DataExtRet.DataExtName.GetValue
                            Dim DataExtType = qbcommon.DataExtRet.DataExtType.GetValue
                            Dim DataExtValue = qbcommon.DataExtRet.DataExtValue.GetValue

                            Select Case UCase(DataExtName)
                                Case "DOMAINE"
                                Case "VINTAGE"
                                Case "SIZE"
                            End Select
                        Next
                    End If
                End If
            Next
            fnDebug("Estimate Query Sub Exit OK", 5, False, True, True, False, False, False, 2000000, 0, "")
EXITH:
        ' Both the normal path and every early exit log the final result and reason here.
        fnDebug("Estimate Query Sub Exit " & EstimateQuerySub & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function

ERH:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Estimate Query Sub Err=" & Ern & " " & Erd
        ' In testing mode the debugger stops, and Resume then retries the failing statement.
        If MyTesting Then
            Stop
            Resume
        End If
        ' Error 438, where an object does not support a property or method, is skipped and
        ' execution continues at the following statement.
        If Ern = 438 Then Resume Next
        Msg = "Unable to complete Estimate Query " & vbCrLf & Msg
        DoErrorsNoReturnStd(Msg, "ERROR", "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel, 7, False, False, True, 1, False, Nothing)
        ' When retB holds Cancel after the error prompt, the status label records the abort.
        If retB = vbCancel Then lblMsg.Text = "Operation aborted (EEQ38)"
        ' Resuming at EXITH leaves error mode and returns whatever result had been set so far.
        Resume EXITH
    End Function
#End Region

End Class
