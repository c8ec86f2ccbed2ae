' Sends a QBFC request message set, or a raw qbXML string, to QuickBooks through the shared
' session manager and turns the responses into a True/False result plus TxnID, ListID and
' EditSequence outputs. When a response reports an error, the status message is searched for a
' missing list entry: vendor, class, customer, other name, employee, item, terms, sales rep,
' payee, ship method, payment method, vendor type, customer type or account. Depending on the
' option settings, the entry is added or the user is asked, and control jumps back to the Again
' label to resend the whole request. The module-level retB carries each prompt's answer, and the
' code treats 2 as cancel and 6 as yes. ErrExit2 marks the row as skipped by setting SkipSPLs, and
' a call made while SkipSPLs is True sends nothing.
Imports TransImporter4.CommonM
Imports TransImporter4.aTransImporterM
Imports TransImporter4.ExcelStuffM
Imports TransImporter4.frmSettings
Imports TransImporter4.frmMain
Imports TransImporter4.ListOptions

Partial Module qbCommon


    'send the request to QuickBooks and handle the response
    Function qbDoRequest(Optional ByRef pID As String = "", Optional ByRef pGetLines As Boolean = False, Optional ByRef pRequestMsgSet As Interop.QBFC16.IMsgSetRequest = Nothing, Optional ByRef pResponseMsgSet As Interop.QBFC16.IMsgSetResponse = Nothing, Optional ByRef pClearDoing As Boolean = True, Optional ByRef pReportErr As Boolean = True, Optional ByRef pCollection As Collection = Nothing, Optional ByRef pRetry As Boolean = False, Optional ByRef pOutListID As String = Nothing, Optional ByRef pOutTxnID As String = Nothing, Optional ByRef pOutEditSequence As String = Nothing, Optional ByRef pIgnoreNotInList As Boolean = False, Optional ByVal pXML As String = "", Optional ByRef pOutReason As String = "") As Boolean
        Dim errIndx1 As Integer
        Dim tOrig_Payee, RestOfStatusMessage, SaveType As String
        Dim QBRespond As Boolean
        Dim vbErrDesc2 As String
        Dim DebugOnOBut As Boolean = False
        Dim errLen, jj, kkk As Integer
        Dim ApxLine, RestOfStatusMessage2, sTmp As String
        ' Counts error responses across resends. It is not reset when control jumps back to Again,
        ' so it bounds how many add-and-resend cycles one call can make.
        Dim iRetryCount As Integer = 0
        ' This value is used only as the upper bound compared with iRetryCount. No pause between
        ' resends happens in this function.
        Dim SleepTimeBetweenRetries As Integer = 3000
        Dim usVendorRet As Interop.QBFC16.IVendorRet = Nothing
        ' Holds the name of the last account added by this call. It is checked before adding an
        ' account, so the same name is not added twice when QuickBooks keeps rejecting it. Being
        ' local, it starts empty on every call.
        Dim lastAcctAdded As String = ""
        Dim aRequestMsgSet As Interop.QBFC16.IMsgSetRequest
        ' Declared as Object so the success path can read EditSequence late-bound from whatever
        ' Ret type the response carries.
        Dim detail As Object
        ' Captures what the caller passed before pResponseMsgSet is overwritten by each send. At
        ' ErrExit this decides whether the module-level ResponseMsgSet is refreshed.
        Dim aResponseMsgSet As Interop.QBFC16.IMsgSetResponse = pResponseMsgSet 'save off for later update
        Dim StartTimer As Double
        Dim vbErrDesc As String
        Dim RespTypeStr As String
        Dim RespNdx As Integer

        ' retB is module-level and is read after every prompt below. Clearing it here keeps a 2 or
        ' 6 left by an earlier call from being taken as this call's answer. pOutReason and Msg are
        ' cleared so that they only carry text produced by this call.
        retB = 0
        pOutReason = ""
        Msg = ""
        Try
            fnDebug("QuickBooks Do Request entered " & pID & " ReportErr=" & CStr(pReportErr), 5, False, True, True, False, False, False, 2000000, 0, "")
            If pClearDoing Then Doing = ""
            ' A stop requested elsewhere ends the call before anything is sent. retB is set to 2
            ' so callers see a cancel, and QBRespond is still False, so the function returns
            ' False.
            If bStop = True Then
                bStopIgnore = False
                retB = 2
                GoTo ErrExit
            End If

            ' The shared RequestMsgSet is the default, and a message set passed by the caller
            ' takes its place. The chosen set is also what the error paths log and what the
            ' item-not-found path turns into XML.
            aRequestMsgSet = RequestMsgSet
            If IsNothing(pRequestMsgSet) = False Then
                If pRequestMsgSet IsNot Nothing Then
                    aRequestMsgSet = pRequestMsgSet
                End If
            End If

            ' DoingTrns is upper-cased with spaces removed before the comparison, so both "Credit
            ' Memo" and "creditmemo" log the request XML here.
            If UCase$(Replace(DoingTrns, " ", "")) = "CREDITMEMO" Then
                If IsNothing(aRequestMsgSet) = False Then
                    fnDebug("Doing " & DoingTrns & " XML=" & aRequestMsgSet.ToXMLString, 5, False, True, True, False, False, False, 2000000, 0, "")
                End If
            End If

            detail = Nothing
            vbErrDesc = ""
            ' Inside this block, .lstOptSettings, .SetCtls and .lblMsg refer to FormMain. Every
            ' lstOptSettings index tested below allows an automatic add only while its box is
            ' unchecked.
            With FormMain
                If pGetLines Then
                    'clear the collection - if we retry and a part was filled yet it will do strange things
                    If pCollection IsNot Nothing Then
                        CollectionClear(pCollection, "")
                    Else
                        CollectionClear(InvoiceLineCollection, "")
                    End If
                End If

                ' StartTimer first holds the seconds-since-midnight value from Timer. After the
                ' send it is replaced with the elapsed seconds, formatted with four decimals into
                ' sTmp.
                StartTimer = DateAndTime.Timer

                ' When SkipSPLs is True on entry, the request is not sent at all: the outputs stay
                ' as they were and the function returns False. ErrExit2 and several skip answers
                ' below set this flag, and a successful item or account add clears it.
                If Not SkipSPLs Then
' Every resend jumps back to this label. The Do loop never repeats through its own Loop statement.
' It is left by Exit Do once all responses succeed, or by a GoTo to Again, ErrExit or ErrExit2.
Again:
                    Do While True

                        ' The retry banner appears only from the second counted error on. It shows
                        ' vbErrDesc2, the name that the last parse, add or prompt dealt with.
                        If iRetryCount > 1 Then
                            FormMain.lblMsg.Text = "Retrying " & pID & " " & vbErrDesc2 & " Retry Cnt=" & CStr(iRetryCount)
                            FormMain.lblMsg.Refresh()
                            fnDebug("QB Do Request " & FormMain.lblMsg.Text, 5, False, True, True, False, False, False, 2000000, 0, "")
                        End If

                        ' Cleared before each send so that, if DoRequests throws, the caller's
                        ' ByRef argument does not keep a response from an earlier pass.
                        pResponseMsgSet = Nothing
                        If IsNothing(aRequestMsgSet) = False Then
                            fnDebug("QuickBooks Do Request XML " & vbCrLf & aRequestMsgSet.ToXMLString, 7, False, True, True, False, False, False, 2000000, 0, "")
                            fnDebug("QuickBooks Do Request XML " & vbCrLf & aRequestMsgSet.ToXMLString, 5, False, True, True, False, False, False, 2000000, 0, "")
                        End If
                        ' An empty pXML sends the message set object; otherwise the XML text is
                        ' sent as it is. The item-not-found path below fills pXML, so every later
                        ' resend in this call uses the rewritten XML instead of aRequestMsgSet.
                        If pXML = "" Then
                            pResponseMsgSet = QBSessionManager.DoRequests(aRequestMsgSet)
                        Else
                            fnDebug("QuickBooks DO Request via XML " & vbCrLf & pXML, 5, False, True, True, False, False, False, 2000000, 0, "")
                            pResponseMsgSet = QBSessionManager.DoRequestsFromXMLString(pXML)
                        End If

                        StartTimer = DateAndTime.Timer - StartTimer
                        sTmp = Format(StartTimer, "000.0000")

                        ' A missing response set or response list ends the call with False and a
                        ' short reason in pOutReason. No prompt is shown.
                        If IsNothing(pResponseMsgSet) Then
                            pOutReason = "response is nothing "
                            GoTo ErrExit
                        End If
                        If pResponseMsgSet.ResponseList Is Nothing Then
                            pOutReason = "response list is nothing "
                            GoTo ErrExit
                        End If


                        ' Responses are handled in order, and each one overwrites the module-level
                        ' StatusCode, StatusMessage, StatusSeverity and Response. The first
                        ' failing response decides the outcome, because every error path leaves
                        ' this loop by a GoTo. When all responses succeed, the returned IDs come
                        ' from the last one.
                        For RespNdx = 0 To pResponseMsgSet.ResponseList.Count - 1
                            StatusMessage = ""
                            Ern = 0
                            StatusSeverity = ""
                            Response = pResponseMsgSet.ResponseList.GetAt(RespNdx)
                            StatusCode = Response.StatusCode
                            ' Reading StatusMessage can throw. The exception is swallowed and the
                            ' message stays empty, which the checks just below then handle.
                            Try
                                StatusMessage = Response.StatusMessage
                            Catch ex As Exception
                            End Try
                            'If the error message has no creator information then get a more basic error message
                            If StatusCode = 3310 AndAlso StatusMessage = "" AndAlso pID.ToUpper.Contains("TIME TRACKING ADD") Then
                                pOutReason = "Check that employees have the checkbox 'Use time data to create paychecks' checked" & " QuickBooks StatusCode =" & StatusCode
                                Msg = pOutReason
                                StatusMessage = "Check that employees have the checkbox 'Use time data to create paychecks' checked" & " QuickBooks StatusCode =" & StatusCode
                            Else
                                ' A message that could not be read gets this prefix. Ern is 0 at this point,
                                ' and the later checks use Contains or InStr, so the prefix does
                                ' not stop them matching.
                                If StatusMessage = "" Then StatusMessage = "Status Message unavailable Error=" & Ern & " " & StatusMessage
                            End If

                            ' Severity is read as defensively as the message. On an exception the
                            ' text names the error, so it cannot equal Info, and a nonzero code is
                            ' then treated as a failure.
                            Try
                                If IsNothing(Response.StatusSeverity) = False Then
                                    StatusSeverity = Response.StatusSeverity
                                End If
                            Catch ex As Exception
                                StatusSeverity = "Status Severity unavailable Error=" & Ern & " " & ex.Message
                            End Try
                            ' The response type as text, for example BillAddRs or
                            ' CreditCardChargeAddRs. The vendor, payee, time tracking, item and
                            ' not-in-list branches test this value.
                            RespTypeStr = Response.Type.GetAsString

                            ' Msg is built for every response, successful ones included. Only the
                            ' 3120 form carries the "Message from QuickBooks" heading, and each
                            ' form ends with the record number InCntWorkingOn.
                            If StatusCode = 3310 Then
                                Msg = pID & " Status: Code = " & StatusCode & ", Message = " & StatusMessage & _
                                 ", Severity = " & StatusSeverity & vbCrLf & "Rec#=" & InCntWorkingOn
                            ElseIf StatusCode = 3120 Then 'validation errors
                                Msg = pID & " Message from QuickBooks" & vbCrLf & "Status: Code = " & StatusCode & ", Message = " & StatusMessage & _
                             ", Severity = " & StatusSeverity & vbCrLf & "Rec#=" & InCntWorkingOn
                                ' For 3120 with thisPV above 7, the code tries to point the user
                                ' at the payment line that failed. It takes the ID quoted after
                                ' Object " in the status message and finds that ID in the response
                                ' XML. It then reads the PaymentAmount value that follows and
                                ' numbers the line by splitting the XML on <AppliedToTxnAdd>. Any
                                ' exception is only logged, and Msg then keeps its plain form.
                                If thisPV > 7 Then
                                    Dim BiUID As String = ""
                                    Dim sB As String = ""
                                    Dim ResponseMsgSetXML As String
                                    Dim aRecs() As String
                                    ' IndexOf is zero-based and Mid is one-based. For x Object
                                    ' "AB" ..., errIndx1 is 2, the ID begins at zero-based 10 and
                                    ' the closing quote gives jj = 12, so Mid takes 2 characters
                                    ' from position 11, giving AB. errIndx1 must be above 0, so a
                                    ' message that begins with the phrase is not parsed.
                                    errIndx1 = StatusMessage.IndexOf("Object """)
                                    Try
                                        If errIndx1 > 0 Then
                                            jj = StatusMessage.IndexOf("""", errIndx1 + 8)
                                            If jj > 0 Then
                                                BiUID = Mid$(StatusMessage, errIndx1 + 1 + 8, jj - errIndx1 - 8)
                                                ResponseMsgSetXML = pResponseMsgSet.ToXMLString
                                                errIndx1 = ResponseMsgSetXML.IndexOf(BiUID)
                                                If errIndx1 > 0 Then
                                                    aRecs = Split(ResponseMsgSetXML, "<AppliedToTxnAdd>")
                                                    jj = ResponseMsgSetXML.IndexOf("<PaymentAmount>", errIndx1)
                                                    ApxLine = ""
                                                    If jj > 0 Then
                                                        ' jj moves from the zero-based index of
                                                        ' <PaymentAmount>, which is 15 characters long, to
                                                        ' the one-based position of its value. If the tag
                                                        ' sits at 100 and the value 12.50 at 115 to 119, the
                                                        ' closing tag is found at 120, jj becomes 116,
                                                        ' errLen is 5 and Mid returns 12.50. Values of 20
                                                        ' characters or more are ignored.
                                                        jj = jj + ("PaymentAmount>".Length + 2)
                                                        kkk = ResponseMsgSetXML.IndexOf("</PaymentAmount>", jj)
                                                        If kkk > 0 Then
                                                            errLen = kkk - jj + 1
                                                            If errLen > 0 AndAlso errLen < 20 Then
                                                                sB = Mid$(ResponseMsgSetXML, jj, errLen)
                                                                ' ApxLine ends up naming the last split segment that
                                                                ' contains the ID past its first character. Segment
                                                                ' 0 is the text before the first <AppliedToTxnAdd>.
                                                                For errIndx1 = 0 To aRecs.Length - 1
                                                                    If aRecs(errIndx1).IndexOf(BiUID) > 0 Then
                                                                        ApxLine = "Apx Payment Line=" & errIndx1
                                                                    End If
                                                                Next
                                                                Msg = pID & " Message from QuickBooks" & vbCrLf & "Status: Code = " & StatusCode & ", Message = " & StatusMessage & _
                                                                       ", Severity = " & StatusSeverity & vbCrLf & "Payment Amnt=" & sB & ApxLine & " Rec#=" & InCntWorkingOn
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    Catch ex As Exception
                                        Ern = Err.Number
                                        Erd = ex.Message
                                        Dim dbErr2 As String
                                        dbErr2 = Microsoft.VisualBasic.Right$(ex.StackTrace, 20)
                                        fnDebug("qb Dorequest Object lookup err=" & Ern & " " & Erd & " Line=" & dbErr2, 5, False, True, True, False, False, False, 2000000, 0, "")

                                    End Try
                                End If
                            Else
                                Msg = pID & " Status: Code= " & StatusCode & ", Message = " & StatusMessage & _
                                 ", Severity = " & StatusSeverity & vbCrLf & "Rec#=" & InCntWorkingOn
                            End If
                            detail = Response.Detail

                            ' Code 0, code 530 and any nonzero code whose severity is exactly Info
                            ' all fall through to the success handling below. Every other code is
                            ' handled as an error.
                            If StatusCode = 530 Then ' General Detail Error
                            ElseIf StatusCode <> 0 Then
                                If StatusSeverity <> "Info" Then
                                    If Msg = "" Then
                                        Msg = "Error " & pID & " Status: Code= " & StatusCode & ", Message = " & StatusMessage & _
                                     ", Severity = " & StatusSeverity & vbCrLf & "Rec#=" & InCntWorkingOn
                                    End If
                                    ' The failure is logged with both the response XML and the
                                    ' request XML before anything is tried. The log therefore
                                    ' shows what was sent, even when a later add changes the
                                    ' request.
                                    pOutReason = Msg
                                    QBRespond = False
                                    fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
                                    fnDebug("ResponseXML " & pResponseMsgSet.ToXMLString, 5, False, True, True, False, False, False, 2000000, 0, "")
                                    fnDebug("RequestXML " & aRequestMsgSet.ToXMLString, 5, False, True, True, False, False, False, 2000000, 0, "")
                                    ' With pReportErr False, no list entry is added and no prompt
                                    ' is shown. The call returns False at once, with Msg in
                                    ' pOutReason.
                                    If pReportErr = False Then
                                        GoTo ErrExit
                                    End If
                                    ' InvRefCon is searched for first in the lower-cased Msg, then
                                    ' QBInvRefCon. REOffset becomes the length of whichever
                                    ' matched, so the parse below starts just after it. errIndx1
                                    ' is a one-based InStr position, and 0 means neither constant
                                    ' was found.
                                    Dim REOffset As Int16 = 0
                                    vbErrDesc2 = ""
                                    errIndx1 = InStr(LCase(Msg), InvRefCon)
                                    If errIndx1 = 0 Then
                                        errIndx1 = InStr(LCase(Msg), QBInvRefCon)
                                        If errIndx1 > 0 Then REOffset = Len(QBInvRefCon)
                                    Else
                                        REOffset = Len(InvRefCon)
                                    End If
                                    ' Each error response adds one to the count, including those
                                    ' that are resent after an add. The branches that resend
                                    ' compare the count with SleepTimeBetweenRetries, which is
                                    ' 3000.
                                    iRetryCount += 1
                                    If errIndx1 > 0 AndAlso iRetryCount < SleepTimeBetweenRetries Then
                                        ' This status message ends the call. The user is told the
                                        ' account may be set up wrongly and the function returns
                                        ' False without trying to add anything.
                                        If StatusMessage.Contains("Target is not reimbursable") = True Then
                                            pOutReason = "The account may not be defined correctly" & " Name=" & TheName & " Record#=" & InCntWorkingOn & " QuickBooks Msg=" & StatusCode & " " & StatusMessage
                                            If pReportErr = True Then
                                                DoErrorsNoReturnCancel(pOutReason, "ERROR" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, Nothing)
                                            Else
                                                fnDebug(pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
                                            End If
                                            GoTo ErrExit
                                        End If
                                        ' vbErrDesc takes the text between the matched constant
                                        ' and the next double quote, and vbErrDesc2 takes the text
                                        ' inside the following pair of quotes. If the text after
                                        ' the constant reads Vendor "Acme Co" does not exist,
                                        ' vbErrDesc is Vendor and vbErrDesc2 is Acme Co.
                                        jj = InStr(errIndx1 + REOffset, Msg, Chr(34))
                                        If jj > 0 Then
                                            vbErrDesc = Trim$(Mid$(Msg, errIndx1 + REOffset, jj - errIndx1 - REOffset))
                                            ' A message that names a LineItem Class is folded into
                                            ' Class, so the class branch below handles it.
                                            If InStr(vbErrDesc, "LineItem Class") > 0 Then vbErrDesc = "Class"

                                            jj = jj + 1
                                            kkk = InStr(jj, Msg, Chr(34))
                                            vbErrDesc2 = Trim$(Mid$(Msg, jj, kkk - jj))
                                        End If
                                        If vbErrDesc2 <> "" Then
                                            ' A missing vendor is added only while option 27 is
                                            ' unchecked. Bills and most other types go through
                                            ' AddModTheVendor, while purchase orders go through
                                            ' VendorAddSub and the new ListID is logged. A failed
                                            ' add ends the call with False. A successful one
                                            ' resends while the count is under the cap; otherwise
                                            ' control falls through to the checks below.
                                            If vbErrDesc = "Vendor" Then
                                                If Not .lstOptSettings.GetItemChecked(27) Then
                                                    If Response.Type.GetAsString = "BillAddRs" Then
                                                        If Not FormMain.AddModTheVendor(False, "", "", vbErrDesc2, "", True, pOutReason) Then
                                                            GoTo ErrExit
                                                        End If
                                                        If iRetryCount < SleepTimeBetweenRetries Then GoTo Again
                                                    ElseIf Response.Type.GetAsString = "PurchaseOrderAddRs" Then
                                                        If Not VendorAddSub(vbErrDesc2, PurchaseOrderAdd, Nothing, "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", usVendorRet, "", "", "", "", "", "", "", "", True, "") Then
                                                            GoTo ErrExit
                                                        End If
                                                        ' The shared VendorRet is set from the ret that
                                                        ' VendorAddSub filled, so it holds the vendor just
                                                        ' added.
                                                        VendorRet = usVendorRet
                                                        RestOfStatusMessage = VendorRet.ListID.GetValue
                                                        FormMain.DoWriteLog(vbErrDesc2, "", "", "", vbErrDesc, RestOfStatusMessage, Nothing, "Added", "")

                                                        If iRetryCount < SleepTimeBetweenRetries Then GoTo Again
                                                    Else
                                                        If Not FormMain.AddModTheVendor(False, "", "", vbErrDesc2, "", True, pOutReason) Then
                                                            GoTo ErrExit
                                                        End If
                                                        If iRetryCount < SleepTimeBetweenRetries Then GoTo Again
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If

                                    ' The class branch adds a class only when vbErrDesc is Class;
                                    ' a Msg that merely contains QuickBooks Class " enters the
                                    ' branch but adds nothing. The branch also adds nothing for
                                    ' QBOE, when option 30 is checked, or when the response type
                                    ' itself starts with Class. A failed ClassAddSub falls through
                                    ' to the later checks.
                                    errIndx1 = InStr(Msg, "QuickBooks Class " & Chr(34))
                                    If vbErrDesc = "Class" OrElse errIndx1 > 0 Then
                                        If Not DoingQBOE Then
                                            If FormMain.lstOptSettings.GetItemChecked(30) = False Then 'no add so skip
                                                If vbErrDesc = "Class" Then
                                                    If Not Response.Type.GetAsString.StartsWith("Class") Then
                                                        If ClassAddSub(vbErrDesc2, "", "", Nothing, Nothing, Nothing, Nothing, pOutReason) Then
                                                            GoTo Again
                                                        End If
                                                    End If
                                                End If

                                            End If
                                        End If
                                    End If

                                    ' The name check runs on the customer phrase or on "QuickBooks
                                    ' entity", while under the retry cap. For time tracking
                                    ' responses, the kind of name to add comes from the settings
                                    ' radio buttons, and it defaults to OtherName when none of the
                                    ' three is set.
                                    errIndx1 = InStr(Msg, "QuickBooks Customer " & Chr(34))
                                    If errIndx1 = 0 Then errIndx1 = InStr(Msg, "QuickBooks entity")
                                    If errIndx1 > 0 AndAlso iRetryCount < SleepTimeBetweenRetries Then
                                        If RespTypeStr.Contains("TimeTracking") Then
                                            vbErrDesc = "OtherName"
                                            If FormSettings.optAddIfErrEmployee.Checked Then
                                                vbErrDesc = "Employee"
                                            ElseIf FormSettings.optAddIfErrVendor.Checked Then
                                                vbErrDesc = "Vendor"
                                            ElseIf FormSettings.optAddIfErrOther.Checked Then
                                                vbErrDesc = "OtherName"
                                            End If
                                        End If
                                        ' Only the first letter is tested. A failed OtherName,
                                        ' Employee or Vendor add is not resent: unless the user
                                        ' cancelled, it falls through to the checks below, which
                                        ' report the error.
                                        If vbErrDesc.StartsWith("O") Then
                                            If OtherNameAddSub(vbErrDesc2, Nothing, Nothing, "", "", "", "", "", "", "", "", "", "", "", "", pOutReason) Then
                                                GoTo Again
                                            Else
                                                If retB = 2 Then
                                                    GoTo ErrExit
                                                End If
                                            End If
                                        ElseIf vbErrDesc.StartsWith("E") Then
                                            If EmployeeAddSub(vbErrDesc2, Nothing, Nothing, "", "", "", "", "", "", "", "", pOutReason) Then
                                                GoTo Again
                                            Else
                                                If retB = 2 Then
                                                    GoTo ErrExit
                                                End If
                                            End If
                                        ElseIf vbErrDesc.StartsWith("V") Then
                                            If VendorAddSub(vbErrDesc2, Nothing, Nothing, "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", Nothing, "", "", "", "", "", "", "", "", True, pOutReason) Then
                                                GoTo Again
                                            Else
                                                If retB = 2 Then
                                                    GoTo ErrExit
                                                End If
                                            End If
                                        Else
                                            ' Any other vbErrDesc, including an empty one, is
                                            ' handled as a customer. With the customer phrase,
                                            ' starting 17 characters into QuickBooks Customer "
                                            ' lands on er ". For QuickBooks Customer "Jo Ann" ...,
                                            ' the first quote from position 2 is at 4, the text
                                            ' after it is Jo Ann" ..., and cutting before the next
                                            ' quote leaves Jo Ann. With "QuickBooks entity", the
                                            ' name parsed earlier is reused.
                                            vbErrDesc = "Customer"
                                            If InStr(Msg, "QuickBooks entity") = 0 Then
                                                vbErrDesc2 = Trim(Mid$(Msg, errIndx1 + 17))
                                            End If
                                            errIndx1 = InStr(2, vbErrDesc2, Chr(34))
                                            If errIndx1 > 0 Then
                                                vbErrDesc2 = Trim$(Mid$(vbErrDesc2, errIndx1 + 1))
                                            End If
                                            jj = InStr(vbErrDesc2, Chr(34))
                                            If jj > 0 Then vbErrDesc2 = Microsoft.VisualBasic.Left$(vbErrDesc2, jj - 1)
                                            vbErrDesc2 = Replace$(vbErrDesc2, Chr(34), "")
                                            ' An empty name, or one of only spaces, is replaced by
                                            ' -name is blank-. That text appears in the prompts
                                            ' and is passed to the add.
                                            If Len(Trim(vbErrDesc2)) = 0 Or vbErrDesc2 = Chr(34) & Chr(34) Then vbErrDesc2 = "-name is blank-"
                                            If Not .lstOptSettings.GetItemChecked(25) Then 'automatically add customer
                                                ' A failed customer add asks the user. Cancel
                                                ' returns False. Yes resends the request. Any
                                                ' other answer goes to ErrExit2.
                                                If Not .AddModTheCustomer(False, "", "", vbErrDesc2, tOrig_Payee, True, pOutReason) Then
                                                    If retB = 2 Then GoTo ErrExit
                                                    Msg = "Add Customer Function for " & vbErrDesc2 & " did not work - Hit YES after it is fixed in QuickBooks or NO to contintue, CANCEL to abort Rec#=" & InCnt
                                                    DoErrorsNoReturn(Msg, "ERROR" & vbTab & InCntWorkingOn & vbTab & vbTab & Msg, "YES to Fix, NO to Skip, Cancel to STOP Import", MsgBoxStyle.YesNoCancel, -4, False, False, True, False, Nothing)
                                                    If retB = 2 Then
                                                        .SetCtls(True, "")
                                                        .lblMsg.Text = "Operation aborted (32123)"
                                                        GoTo ErrExit
                                                    ElseIf retB = 6 Then
                                                        GoTo Again
                                                    Else
                                                        GoTo ErrExit2
                                                    End If
                                                Else
                                                    ' After a successful add, the new CustomerRet is
                                                    ' appended to the in-memory customer list at
                                                    ' CustomerNdx, and the index moves on before the
                                                    ' resend. RestOfStatusMessage reads Changed when
                                                    ' tOrig_Payee is M after the call.
                                                    RestOfStatusMessage = " Added"
                                                    If tOrig_Payee = "M" Then RestOfStatusMessage = " Changed"
                                                    If AddCustomerToARFromRet(CustomerRet, CustomerNdx, True, Nothing, "") Then
                                                        ThisCustomerNdx = CustomerNdx
                                                        CustomerNdx = CustomerNdx + 1
                                                    End If
                                                    GoTo Again
                                                End If
                                            Else
                                                ' With automatic customer adds turned off, the user
                                                ' is asked to fix the name in QuickBooks, and the
                                                ' name is put on the clipboard unless
                                                ' bClipBoardDisabled is set. Cancel ends the call
                                                ' with False, Yes resends, and No goes to ErrExit2,
                                                ' which sets SkipSPLs.
                                                Msg = "Name (" & vbErrDesc2 & ") in  transaction (" & TheRefNo & ")  not defined in QuickBooks. Enter YES after you Fix it in QuickBooks. Rec#=" & InCntWorkingOn & vbCrLf & vbCrLf & Response.StatusMessage
                                                If bClipBoardDisabled = False Then
                                                    My.Computer.Clipboard.Clear()
                                                    My.Computer.Clipboard.SetText(vbErrDesc2)
                                                End If
                                                DoErrorsNoReturnCancel(Msg, "ERROR" & vbTab & InCnt & vbTab & vbTab & Msg & vbTab & vbErrDesc2, _
                                                                                 "YES to Fix, NO to Skip, Cancel to STOP Import", MsgBoxStyle.YesNoCancel, -22, False, False, True, Nothing)
                                                If retB = 2 Then
                                                    .SetCtls(True, "")
                                                    .lblMsg.Text = "Operation Stopped (221)"
                                                    GoTo ErrExit
                                                ElseIf retB = 6 Then
                                                    GoTo Again
                                                Else
                                                    GoTo ErrExit2 'to tough to fix here - no such account so we are done
                                                End If
                                            End If
                                        End If
                                    End If

                                    'now see if the Item is not there and we should add it - assumes the error is generated when an item is added to a transaction ie: salesreceiptaddrq
                                    If vbErrDesc2 <> "" Then
                                        If Microsoft.VisualBasic.Right$(Response.Type.GetAsString, 5) = "AddRs" Then
                                            If FormSettings.chkAddItem.Checked = True OrElse FormSettings.chkItemNotFoundAsk.Checked = True Then
                                                If Microsoft.VisualBasic.Right$(vbErrDesc, 4) = "Item" AndAlso InStr(UCase$(Response.Type.GetAsString), "ITEM") = 0 Then
                                                    GetItemData4Name(vbErrDesc2, aRequestMsgSet, Response)
                                                    ' This status message cannot be cured by adding an
                                                    ' item. The user is told, and the call returns
                                                    ' False.
                                                    If StatusMessage.Contains("You cannot use the same tax item") Then
                                                        pOutReason = "Unable to process transaction - " & StatusCode & " " & StatusMessage & " Item=" & vbErrDesc2 & " Row#=" & InCntWorkingOn
                                                        DoErrorsNoReturnCancelStop(pOutReason, "ERROR" & vbTab & InCntWorkingOn & vbTab & vbErrDesc2 & vbTab & pOutReason, _
                                                                   "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                                                        GoTo ErrExit
                                                    End If
                                                    'see if there is a if Not found item specified
                                                    If FormSettings.cboItemIfNotFound.Text <> "" AndAlso thisPV >= 7 Then
                                                        Item = FormSettings.cboItemIfNotFound.Text
                                                        fnDebug("QuickBooks Do Request - using Not Found " & FormSettings.cboItemIfNotFound.Text & " Ndx=" & ThisItemNdx, 5, False, True, True, False, False, False, 2000000, 0, "")
                                                        iRetryCount += 1
                                                        If vbErrDesc2 <> FormSettings.cboItemIfNotFound.Text AndAlso iRetryCount < 50 Then 'in case it is set to the not found item one more time we do not get into an infinite loop
                                                            If pXML = "" Then
                                                                pXML = aRequestMsgSet.ToXMLString.Replace("FullName>" & vbErrDesc2 & "<", "FullName>" & FormSettings.cboItemIfNotFound.Text & "<")
                                                            Else
                                                                pXML = pXML.Replace("FullName>" & vbErrDesc2 & "<", "FullName>" & FormSettings.cboItemIfNotFound.Text & "<")
                                                            End If
                                                            GoTo Again
                                                        Else
                                                            fnDebug("QuickBooks Do Request failed to use If not found item " & FormSettings.cboItemIfNotFound.Text, 5, False, True, True, False, False, False, 2000000, 0, "")
                                                        End If
                                                    End If

                                                    ' Inventory adjustments are not given an item add in
                                                    ' two cases: past the retry cap when the
                                                    ' duplicate-item message is absent, and whenever
                                                    ' that message is present. Both cases report Msg and
                                                    ' return False, and a Cancel answer also updates the
                                                    ' label.
                                                    If Response.Type.GetAsString = "InventoryAdjustmentAddRs" AndAlso iRetryCount > SleepTimeBetweenRetries AndAlso StatusMessage.Contains("You cannot use the same item in two different line items in this transaction") = False Then

                                                        DoErrorsNoReturn(Msg, UCase(Response.StatusSeverity) & vbTab & vbTab & Msg, _
                                                                    "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel, 7, False, False, True, False, Nothing)
                                                        If retB = 2 Then
                                                            FormMain.lblMsg.Text = "Operation Terminated (QBD9393X)"
                                                        End If
                                                        GoTo ErrExit
                                                    ElseIf Response.Type.GetAsString = "InventoryAdjustmentAddRs" AndAlso StatusMessage.Contains("You cannot use the same item in two different line items in this transaction") Then

                                                        DoErrorsNoReturn(Msg, UCase(Response.StatusSeverity) & vbTab & vbTab & Msg, _
                                                                   "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel, 7, False, False, True, False, Nothing)

                                                        If retB = 2 Then
                                                            FormMain.lblMsg.Text = "Operation Terminated (QBD9393fX)"
                                                        End If
                                                        GoTo ErrExit
                                                    End If

                                                    ' PreAddTheItem adds the missing item. On success
                                                    ' SkipSPLs is cleared and the request is resent. A
                                                    ' failure ends the call on Cancel; any other failure
                                                    ' falls through to the later checks.
                                                    If FormMain.PreAddTheItem(vbErrDesc2, "", "QuickBooks", "", "", pOutReason) Then
                                                        SkipSPLs = False
                                                        GoTo Again 'we got an item added - so try again
                                                    Else
                                                        If retB = 2 Then
                                                            GoTo ErrExit
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If

                                    'see if theres a problem with terms and if they can be added
                                    errIndx1 = InStr(Msg, "reference to QuickBooks Term")
                                    If errIndx1 > 0 Then
                                        vbErrDesc2 = Trim(Mid(Msg, errIndx1 + 20))
                                        errIndx1 = InStr(2, vbErrDesc2, Chr(34))
                                        If errIndx1 > 0 Then
                                            vbErrDesc2 = Trim$(Mid$(vbErrDesc2, errIndx1 + 1))
                                        End If

                                        jj = InStr(2, vbErrDesc2, Chr(34))
                                        If jj > 0 Then vbErrDesc2 = Microsoft.VisualBasic.Left$(vbErrDesc2, jj - 1)
                                        vbErrDesc2 = Replace$(vbErrDesc2, Chr(34), "")
                                        If Len(Trim(vbErrDesc2)) = 0 Or vbErrDesc2 = Chr(34) & Chr(34) Then vbErrDesc2 = "-name is blank-"

                                        Msg = "Terms (" & vbErrDesc2 & ") in  transaction (" & TheRefNo & ")  not defined in QuickBooks. Enter YES after you Fix it." & vbCrLf & Response.StatusMessage
                                        ' B stays False when option 38 is checked, so no automatic
                                        ' add is tried and the user is asked instead.
                                        B = False
                                        ' With option 38 unchecked, the terms are added
                                        ' automatically. A successful StandTermsAddSub is logged
                                        ' with its ListID text and the request is resent.
                                        If Not FormMain.lstOptSettings.GetItemChecked(38) Then
                                            Dim tTermsRet As Interop.QBFC16.IStandardTermsRet = Nothing
                                            B = StandTermsAddSub(vbErrDesc2, "", "", "", tTermsRet, RestOfStatusMessage, pOutReason)
                                            If B Then
                                                FormMain.DoWriteLog(vbErrDesc2, "", "", "", "Terms", RestOfStatusMessage, Nothing, "Added", "")
                                                GoTo Again
                                            End If
                                        End If
                                        If Not B Then
                                            If bClipBoardDisabled = False Then
                                                My.Computer.Clipboard.Clear()
                                                My.Computer.Clipboard.SetText(vbErrDesc2)
                                            End If
                                            ' The answer is read from retB. Cancel ends the call
                                            ' with False, Yes resends after the user fixes
                                            ' QuickBooks, and No goes to ErrExit2 so the row is
                                            ' skipped.
                                            DoErrorsNoReturn(Msg, "ERROR" & vbTab & InCnt & vbTab & vbTab & Msg & vbTab & vbErrDesc2, "YES to Fix, NO to Skip, Cancel to STOP Import", MsgBoxStyle.YesNoCancel, 7, False, False, True, False, Nothing)
                                            If retB = 2 Then
                                                .SetCtls(True, "")
                                                .lblMsg.Text = "Operation Stopped (221)"
                                                GoTo ErrExit
                                            ElseIf retB = 6 Then
                                                GoTo Again
                                            Else
                                                GoTo ErrExit2
                                            End If
                                        End If
                                    End If

                                    'see if theres a problem with a sales rep
                                    errIndx1 = InStr(Msg, "invalid reference to QuickBooks Sales Rep")
                                    ' Sales reps are never added automatically. The name is parsed
                                    ' as for terms and copied to the clipboard, and the prompt
                                    ' answers are handled the same way as for terms.
                                    If errIndx1 > 0 Then
                                        vbErrDesc2 = Trim(Mid(Msg, errIndx1 + 20))
                                        errIndx1 = InStr(2, vbErrDesc2, Chr(34))
                                        If errIndx1 > 0 Then
                                            vbErrDesc2 = Trim$(Mid$(vbErrDesc2, errIndx1 + 1))
                                        End If

                                        jj = InStr(2, vbErrDesc2, Chr(34))
                                        If jj > 0 Then vbErrDesc2 = Microsoft.VisualBasic.Left$(vbErrDesc2, jj - 1)
                                        vbErrDesc2 = Replace$(vbErrDesc2, Chr(34), "")
                                        If Len(Trim(vbErrDesc2)) = 0 Or vbErrDesc2 = Chr(34) & Chr(34) Then vbErrDesc2 = "-name is blank-"

                                        Msg = "SalesRep (" & vbErrDesc2 & ") in  transaction (" & TheRefNo & ")  not defined in QuickBooks. Enter YES after you Fix it." & vbCrLf & Response.StatusMessage
                                        If bClipBoardDisabled = False Then
                                            My.Computer.Clipboard.Clear()
                                            My.Computer.Clipboard.SetText(vbErrDesc2)
                                        End If
                                        DoErrorsNoReturn(Msg, "ERROR" & vbTab & InCnt & vbTab & vbTab & Msg & vbTab & vbErrDesc2, "YES to Fix, NO to Skip, Cancel to STOP Import", MsgBoxStyle.YesNoCancel, -4, False, False, True, False, Nothing)
                                        If retB = 2 Then
                                            .SetCtls(True, "")
                                            .lblMsg.Text = "Operation Stopped (221)"
                                            GoTo ErrExit
                                        ElseIf retB = 6 Then
                                            GoTo Again
                                        Else
                                            GoTo ErrExit2
                                        End If
                                    End If

                                    ' A missing payee is added through AddThePayee when the
                                    ' add-if-error setting is not None, a name was parsed and the
                                    ' cap has not been reached. A failed add is logged and falls
                                    ' through.
                                    If vbErrDesc = "Payee" And vbErrDesc2 <> "" AndAlso Not FormSettings.optAddIfErrNone.Checked AndAlso iRetryCount < SleepTimeBetweenRetries Then
                                        If AddThePayee(vbErrDesc2, "") Then
                                            GoTo Again
                                        End If
                                        fnDebug("QuickBooks DO, Add The Payee Failed", 5, False, True, True, False, False, False, 2000000, 0, "")
                                    End If

                                    ' For credit card credits and charges, a Payee is then added
                                    ' as a vendor, and this also runs when AddThePayee has just
                                    ' failed. A failed vendor add ends the call with False. A
                                    ' successful one is logged with its ListID and the request is
                                    ' resent.
                                    If Microsoft.VisualBasic.Left$(vbErrDesc, 5) = "Payee" Then
                                        If RespTypeStr = "CreditCardCreditAddRs" OrElse RespTypeStr = "CreditCardChargeAddRs" Then
                                            If VendorAddSub(vbErrDesc2, Nothing, Nothing, "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", usVendorRet, "", "", "", "", "", "", "", "", True, pOutReason) = False Then
                                                GoTo ErrExit
                                            Else
                                                RestOfStatusMessage = usVendorRet.ListID.GetValue
                                                FormMain.DoWriteLog(vbErrDesc2, "", "", "", "VENDOR", RestOfStatusMessage, Nothing, "Added", "")
                                                GoTo Again
                                            End If
                                        End If
                                    End If

                                    'see if theres a problem with a ship method and if it can be added
                                    errIndx1 = InStr(Msg, "reference to QuickBooks Ship")
                                    ' Without the dynamic ship method setting, the user is asked.
                                    ' Cancel and No both go to ErrExit2, so the row is skipped and
                                    ' the call returns False, and only Yes resends.
                                    If errIndx1 > 0 Then
                                        vbErrDesc2 = Trim(Mid(Msg, errIndx1 + 20))
                                        errIndx1 = InStr(2, vbErrDesc2, Chr(34))
                                        If errIndx1 > 0 Then
                                            vbErrDesc2 = Trim$(Mid$(vbErrDesc2, errIndx1 + 1))
                                        End If

                                        jj = InStr(2, vbErrDesc2, Chr(34))
                                        If jj > 0 Then vbErrDesc2 = Microsoft.VisualBasic.Left$(vbErrDesc2, jj - 1)
                                        vbErrDesc2 = Replace$(vbErrDesc2, Chr(34), "")
                                        If Len(Trim(vbErrDesc2)) = 0 Or vbErrDesc2 = Chr(34) & Chr(34) Then vbErrDesc2 = "-name is blank-"

                                        Msg = "Ship Method (" & vbErrDesc2 & ") in  transaction (" & TheRefNo & ")  not defined in QuickBooks. Enter YES to Fix / Add it." & vbCrLf & Response.StatusMessage

                                        If FormSettings.chkDynaAddShipMethod.CheckState <> System.Windows.Forms.CheckState.Checked Then
                                            If bClipBoardDisabled = False Then
                                                My.Computer.Clipboard.Clear()
                                                My.Computer.Clipboard.SetText(vbErrDesc2)
                                            End If
                                            DoErrorsNoReturn(Msg, "ERROR" & vbTab & InCnt & vbTab & vbTab & Msg & vbTab & vbErrDesc2, "YES to Fix, NO to Skip, Cancel to STOP Import", MsgBoxStyle.YesNoCancel, 7, False, False, True, False, Nothing)
                                            If retB = 2 Then
                                                .SetCtls(True, "")
                                                .lblMsg.Text = "Operation Stopped (221)"
                                                GoTo ErrExit2
                                            ElseIf retB <> 6 Then 'we wont go after this one it is more likely a mistake than we actually want to add a ship method
                                                GoTo ErrExit2 'to tough to fix here - no such account so we are done
                                            ElseIf retB = 6 Then
                                                GoTo Again
                                            Else
                                                GoTo ErrExit2
                                            End If
                                        ElseIf FormSettings.chkDynaAddShipMethod.Checked = True Then
                                            ' When the add fails, Yes resends, Cancel ends the call
                                            ' and No falls through to the checks below.
                                            If ShipMethodAddSub(vbErrDesc2) = False Then
                                                Msg = "Add Function for ShipMetod of (" & vbErrDesc2 & ") did not work - Hit YES after it is fixed in QuickBooksmanually or NO to contintue, CANCEL to abort "
                                                DoErrorsNoReturn(Msg, "ERROR" & vbTab & InCnt & vbTab & vbTab & Msg & vbTab & vbErrDesc2, "", MsgBoxStyle.YesNoCancel, 7, False, False, True, False, Nothing)
                                                If retB = 2 Then
                                                    .SetCtls(True, "")
                                                    .lblMsg.Text = "Operation aborted (32123)"
                                                    GoTo ErrExit
                                                ElseIf retB = 6 Then
                                                    GoTo Again
                                                End If
                                            Else
                                                ' ShipMethodRet is read after a successful
                                                ' ShipMethodAddSub so the new ListID can be logged.
                                                sTmp = ShipMethodRet.ListID.GetValue
                                                FormMain.DoWriteLog(vbErrDesc2, "", "", "", "ShipMethod", sTmp, Nothing, "Added", "")
                                                GoTo Again
                                            End If

                                        End If
                                    End If

                                    'see if theres a problem with a payment method
                                    jj = Len(PayMethod1Con)
                                    errIndx1 = InStr(Msg, PayMethod1Con)
                                    If errIndx1 = 0 Then
                                        errIndx1 = InStr(Msg, PayMethod2Con)
                                        jj = Len(PayMethod2Con)
                                    End If
                                    If errIndx1 > 0 Then 'reference to QuickBooks Payment Method 
                                        vbErrDesc2 = Trim$(Mid$(Msg, errIndx1 + jj))
                                        errIndx1 = InStr(vbErrDesc2, Chr(34))
                                        jj = InStr(errIndx1 + 1, vbErrDesc2, Chr(34))
                                        If jj > 0 Then vbErrDesc2 = Mid$(vbErrDesc2, errIndx1 + 1, jj - errIndx1 - 1)
                                        vbErrDesc2 = Replace$(vbErrDesc2, Chr(34), "")
                                        If Len(Trim$(vbErrDesc2)) = 0 Or vbErrDesc2 = Chr(34) & Chr(34) Then vbErrDesc2 = "-name is blank-"

                                        Msg = "Payment Method (" & vbErrDesc2 & ") in  transaction (" & TheRefNo & ")  not defined in QuickBooks. Enter YES to Fix / Add it." & vbCrLf & Response.StatusMessage

                                        ' Payment methods follow the ship method rules. Without
                                        ' automatic adds, Cancel and No skip the row and Yes
                                        ' resends. With automatic adds, PaymentMethodAddSub is
                                        ' tried and its new ListID is logged before the resend.
                                        If FormSettings.chkDynaAddPaymentMethod.Checked = False Then
                                            If bClipBoardDisabled = False Then
                                                My.Computer.Clipboard.Clear()
                                                My.Computer.Clipboard.SetText(vbErrDesc2)
                                            End If
                                            DoErrorsNoReturn(Msg, "ERROR" & vbTab & InCnt & vbTab & vbTab & Msg & vbTab & vbErrDesc2, "YES to Fix, NO to Skip, Cancel to STOP Import", MsgBoxStyle.YesNoCancel, 7, False, False, True, False, Nothing)
                                            If retB = 2 Then
                                                .SetCtls(True, "")
                                                .lblMsg.Text = "Operation Stopped (221)"
                                                GoTo ErrExit2
                                            ElseIf retB <> 6 Then 'more likely a mistake than we actually want to add a payment method
                                                GoTo ErrExit2
                                            ElseIf retB = 6 Then
                                                GoTo Again
                                            Else
                                                GoTo ErrExit2
                                            End If
                                        Else
                                            ' When the add fails, Yes resends, Cancel ends the call
                                            ' and No falls through to the checks below.
                                            If PaymentMethodAddSub(vbErrDesc2, True) = False Then
                                                Msg = "Add Function for PaymentMetod of (" & vbErrDesc2 & ") did not work - Hit YES after it is fixed in QuickBooksmanually or NO to contintue, CANCEL to abort "
                                                DoErrorsNoReturn(Msg, "ERROR" & vbTab & InCnt & vbTab & vbTab & Msg & vbTab & vbErrDesc2, "", MsgBoxStyle.YesNoCancel, 7, False, False, True, False, Nothing)
                                                If retB = 2 Then
                                                    .SetCtls(True, "")
                                                    .lblMsg.Text = "Operation aborted (32123)"
                                                    GoTo ErrExit
                                                ElseIf retB = 6 Then
                                                    GoTo Again
                                                End If
                                            Else
                                                sTmp = PaymentMethodRet.ListID.GetValue
                                                FormMain.DoWriteLog(vbErrDesc2, "", "", "", "PaymentMethod", sTmp, Nothing, "Added", "")
                                                GoTo Again
                                            End If

                                        End If
                                    End If


                                    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                                    ''   NOT IN LIST handling to see if we missed it on the add     ''
                                    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                                    If pIgnoreNotInList = False Then
                                        If StatusCode = 3140 Then
                                            errIndx1 = CheckIfNotInList("", aRequestMsgSet, RespTypeStr, False, pRetry, True, iRetryCount, SleepTimeBetweenRetries, pOutReason)
                                            If errIndx1 = 0 AndAlso InStr(LCase(StatusMessage), "customer") > 0 Then
                                                fnDebug("QuickBooks DO Request Check Not In list ", 5, False, True, True, False, False, False, 2000000, 0, "")
                                            End If
                                        End If
                                    End If

                                    ' The hint is appended to StatusMessage only. Msg has already
                                    ' been built, so the hint is seen only where StatusMessage is
                                    ' read later.
                                    If StatusCode = 3120 AndAlso StatusMessage.Contains("cannot be found") Then
                                        StatusMessage = StatusMessage & "  (LorveTor) Possible payment to a paid invoice/bill"
                                    End If

                                    ' Codes 3175, 3176 and 3180 with lock in the message are taken
                                    ' as a record held by another user. Yes resends; any other
                                    ' answer falls through to the later checks.
                                    If StatusCode = 3175 OrElse StatusCode = 3180 OrElse StatusCode = 3176 Then
                                        If InStr(StatusMessage, "lock") > 0 Then
                                            Msg = "Looks like the transactions is held by another user. Retry?" & vbCrLf & vbCrLf & Msg
                                            DoErrorsNoReturn(Msg, "WARNING" & vbTab & InCnt & vbTab & vbTab & Msg, "Hit Yes to Retry, No to Skip or Cancel to terminate", MsgBoxStyle.YesNoCancel, 99, False, False, True, False, Nothing)
                                            If retB = 6 Then GoTo Again
                                        End If
                                    End If

                                    ' The detailed recovery block runs when the caller asked for
                                    ' it with pRetry, or for 3140 when the internal setting does
                                    ' not turn retries off. Every path through the block ends at
                                    ' ExitHere or leaves by GoTo, so the generic report after it
                                    ' is reached only when the block is skipped.
                                    If pRetry OrElse (FormInternal.chkDontDoQBRetry.Checked = False AndAlso StatusCode = 3140) Then
                                        ' When the message holds DoesNotExistsCon, the positions
                                        ' after InvRefCon are found in the lower-cased copy and
                                        ' the text is cut from StatusMessage. Both strings have
                                        ' the same length, so the positions match. vbErrDesc is
                                        ' filled only if nothing set it earlier.
                                        errIndx1 = InStr(LCase(StatusMessage), DoesNotExistsCon)
                                        sTmp = LCase(StatusMessage)
                                        RestOfStatusMessage = ""
                                        RestOfStatusMessage2 = ""
                                        If errIndx1 > 0 Then
                                            errIndx1 = InStr(sTmp, InvRefCon)
                                            If errIndx1 > 0 Then
                                                errIndx1 = errIndx1 + Len(InvRefCon)
                                                jj = InStr(errIndx1, sTmp, " ")
                                                If jj > 0 Then
                                                    If vbErrDesc = "" Then 'true if this is called from positive adjust which has no payee
                                                        vbErrDesc = Trim(Mid$(StatusMessage, errIndx1, jj - errIndx1))
                                                    End If
                                                    jj = InStr(jj, sTmp, Chr(34))
                                                    If jj > 0 Then
                                                        jj = jj + 1
                                                        kkk = InStr(jj, sTmp, Chr(34))
                                                        ' RestOfStatusMessage2 holds the quoted name. It is
                                                        ' copied to the clipboard and later added to the
                                                        ' prompt so the user can paste it into QuickBooks.
                                                        RestOfStatusMessage2 = Trim(Mid$(StatusMessage, jj, kkk - jj))
                                                        If bClipBoardDisabled = False Then
                                                            My.Computer.Clipboard.Clear()
                                                            My.Computer.Clipboard.SetText(RestOfStatusMessage2)
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                        ' Code 3177 reaches this point only when pRetry is True,
                                        ' because the block admits codes other than 3140 only
                                        ' through pRetry. When the same invoice is paid twice in
                                        ' one request, the user is told and the call returns
                                        ' False.
                                        If StatusCode = 3177 AndAlso InStr(StatusMessage, "only be provided once in this request") > 0 Then
                                            Msg = "The same invoice may only be paid once in a single transaction - Try running it as 1 row 1 transaction" & vbCrLf & vbCrLf & Msg
                                            pOutReason = Msg
                                            DoErrorsNoReturnCancelStop(Msg, "ERROR" & vbTab & vbTab & Msg, _
                                                       "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                                            If retB = 2 Then
                                                FormMain.lblMsg.Text = "Operation Terminated (QBD2101A)"
                                            End If
                                            GoTo ErrExit
                                        End If
                                        ' DoErrorsNoReturn returns True when the user may fix the
                                        ' problem. Then Yes resends, Cancel ends the call, and any
                                        ' other answer sets SkipSPLs. A call that does not resend
                                        ' reaches ExitHere and returns False.
                                        If StatusCode = 3270 AndAlso StatusMessage.Contains("Missing posting account") Then
                                            Msg = "The QuickBooks function may not have been turned on " & vbCrLf & vbCrLf & Msg
                                            pOutReason = Msg
                                            If DoErrorsNoReturn(Msg, SaveType & vbTab & vbTab & Msg, "Hit YES, if you want to fix the problem in QuickBooks (if possible) and retry, NO to SKIP and continue, CANCEL to abort import", MsgBoxStyle.YesNoCancel, -22, False, False, True, False, Nothing) Then 'ok to fix it in QuickBooks
                                                If retB = 6 Then GoTo Again
                                                If retB = 2 Then
                                                    FormMain.lblMsg.Text = "Operation Terminated (QBD3930K)"
                                                    GoTo ErrExit
                                                End If
                                                SkipSPLs = True
                                            End If
                                        ElseIf StatusCode = 3140 AndAlso StatusMessage.Contains("invalid reference to QuickBooks Vendor Type") AndAlso vbErrDesc = "Vendor" Then
                                            Msg = "The QuickBooks function may not have been turned on " & vbCrLf & vbCrLf & Msg
                                            pOutReason = Msg
                                            If FormMain.lstOptSettings.GetItemChecked(32) = False Then 'ok to auto add the vendor type
                                                If VendorTypeAddSub(vbErrDesc2, True, pOutReason) = False Then
                                                    If retB = 2 Then
                                                        GoTo ErrExit
                                                    End If
                                                    GoTo ExitHere
                                                End If
                                                Dim tVendorTypeRet As Interop.QBFC16.IVendorTypeRet = Response.Detail
                                                CreditMemoFromIIFI.DoWriteLog(vbErrDesc2, "", "", "", "Vendor Type", tVendorTypeRet.ListID.GetValue, tVendorTypeRet, "Added")
                                                GoTo Again
                                            End If
                                            If DoErrorsNoReturn(Msg, SaveType & vbTab & vbTab & Msg, "Hit YES, if you want to fix the problem in QuickBooks (if possible) and retry, NO to SKIP and continue, CANCEL to abort import", MsgBoxStyle.YesNoCancel, -22, False, False, True, False, Nothing) Then 'ok to fix the vendor type in QuickBooks
                                                If retB = 6 Then GoTo Again
                                                If retB = 2 Then
                                                    FormMain.lblMsg.Text = "Operation Terminated (QBD3930K)"
                                                    GoTo ErrExit
                                                End If
                                                SkipSPLs = True
                                            End If

                                        ElseIf StatusCode = 3140 AndAlso StatusMessage.Contains("invalid reference to QuickBooks Customer Type") AndAlso vbErrDesc = "Customer" Then
                                            Msg = "The QuickBooks function may not have been turned on " & vbCrLf & vbCrLf & Msg
                                            pOutReason = Msg
                                            If FormMain.lstOptSettings.GetItemChecked(31) = False Then 'ok to auto add
                                                If CustomerTypeAddSub(vbErrDesc2, True, pOutReason) = False Then
                                                    If retB = 2 Then
                                                        GoTo ErrExit
                                                    End If
                                                End If
                                                GoTo ExitHere
                                            End If
                                            If DoErrorsNoReturn(Msg, SaveType & vbTab & vbTab & Msg, "Hit YES, if you want to fix the problem in QuickBooks (if possible) and retry, NO to SKIP and continue, CANCEL to abort import", MsgBoxStyle.YesNoCancel, -22, False, False, True, False, Nothing) Then 'ok to fix the customer type in QuickBooks
                                                If retB = 6 Then GoTo Again
                                                If retB = 2 Then
                                                    FormMain.lblMsg.Text = "Operation Terminated (QBD3930K)"
                                                    GoTo ErrExit
                                                End If
                                                SkipSPLs = True
                                            End If
                                        ElseIf StatusCode = 3140 AndAlso StatusMessage.Contains("invalid reference to QuickBooks") _
                                                AndAlso StatusMessage.Contains("Account " & Chr(34)) AndAlso .lstOptSettings.GetItemChecked(34) = False _
                                                    AndAlso StatusMessage.Contains("does not exist") Then

                                            ' The account type is guessed from the message: bank
                                            ' by default, AR or AP when those words appear,
                                            ' expense for an expense mention or a BILL, and cost
                                            ' of goods sold for cogs wording. The tests run in
                                            ' that order, so a message naming both an AR Account
                                            ' and an expense gets AR.
                                            Dim GuessedAcctType As Interop.QBFC16.ENAccountType = Interop.QBFC16.ENAccountType.atBank 'this is the default
                                            Dim GuessedAcctTypeStr As String = ""
                                            If StatusMessage.Contains(" AR Account") Then
                                                GuessedAcctType = Interop.QBFC16.ENAccountType.atAccountsReceivable
                                            ElseIf StatusMessage.Contains(" AP Account") Then
                                                GuessedAcctType = Interop.QBFC16.ENAccountType.atAccountsPayable
                                            ElseIf StatusMessage.ToLower().Contains(" expense ") OrElse DoingTrns = "BILL" Then
                                                GuessedAcctType = Interop.QBFC16.ENAccountType.atExpense
                                            ElseIf StatusMessage.ToLower().Contains(" cogs ") OrElse StatusMessage.ToLower().Contains(" cost of good ") Then
                                                GuessedAcctType = Interop.QBFC16.ENAccountType.atCostOfGoodsSold
                                            End If

                                            ' With thisPV of 8 or more and a type chosen in
                                            ' cboAccntType, that choice is passed as text with its
                                            ' spaces removed, and the enum is set to -23. A pID
                                            ' containing CreditCard still overrides both and asks
                                            ' for a credit card account.
                                            If thisPV >= 8 AndAlso Not FormMain.cboAccntType.Text = "" Then
                                                GuessedAcctTypeStr = Replace(FormMain.cboAccntType.Text, Space(1), "")
                                                GuessedAcctType = CType(-23, Interop.QBFC16.ENAccountType)
                                            End If
                                            ' Meeting the same account name again in this call, or
                                            ' passing the cap, ends the attempt with False. An add
                                            ' that does not cure the rejection therefore cannot
                                            ' loop.
                                            If lastAcctAdded = vbErrDesc2 OrElse iRetryCount >= SleepTimeBetweenRetries Then
                                                GoTo ExitHere
                                            End If
                                            If pID <> "" AndAlso pID.Contains("CreditCard") Then
                                                GuessedAcctType = Interop.QBFC16.ENAccountType.atCreditCard
                                            End If

                                            ' A successful add clears SkipSPLs, records the name
                                            ' in lastAcctAdded, logs the new AccountRet ListID and
                                            ' resends the request.
                                            If AccountAddSub(vbErrDesc2, GuessedAcctType, "", "", "", "", "", GuessedAcctTypeStr, pOutReason) Then
                                                SkipSPLs = False
                                                lastAcctAdded = vbErrDesc2
                                                RestOfStatusMessage = AccountRet.ListID.GetValue
                                                FormMain.DoWriteLog(vbErrDesc2, "", "", "", "Account", RestOfStatusMessage, Nothing, "Added", "")

                                                GoTo Again
                                            End If
                                            Msg = "Failed to add account " & vbErrDesc2 & vbCrLf & Msg
                                            ' When the add fails, the user is asked. Cancel ends
                                            ' the call, Yes resends while under the cap, and any
                                            ' other answer reaches ExitHere.
                                            DoErrorsNoReturnCancelStop(Msg, "ERROR" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & vbTab & Msg, _
                                                      "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                                            If retB = 2 Then
                                                GoTo ErrExit
                                            End If
                                            If retB = 6 AndAlso iRetryCount < SleepTimeBetweenRetries Then GoTo Again
                                            GoTo ExitHere
                                        Else
                                            ' All remaining errors in this block get a
                                            ' fix-and-retry prompt. When a name was parsed above,
                                            ' Msg gains that name and a note that it can be pasted
                                            ' into QuickBooks. A TheName of VOID is logged as INFO
                                            ' rather than ERROR.
                                            If InStr(StatusMessage, "Transaction not in balance") = 0 Then
                                                sTmp = vbCrLf & "Fix QuickBooks then Retry. Yes to Retry, No to Skip, Cancel to end TransImporter4" & vbCrLf & vbCrLf & "Name" & vbCrLf & TheName & vbCrLf
                                                If Len(RestOfStatusMessage2) > 0 Then Msg = Msg & vbCrLf & RestOfStatusMessage2 & vbCrLf & " was not found in the " & vbErrDesc & " list but you can just paste it into QuickBooks" & vbCrLf & vbCrLf & "Name=" & TheName
                                                sTmp = "YES to continue, NO to terminate, Cancel to cancel operation"
                                                SaveType = "ERROR"
                                                If UCase(TheName) = "VOID" Then SaveType = "INFO"
                                                pOutReason = Msg
                                                LabelUpdate(FormMain.lblMsg, "Error on " & vbErrDesc2 & " for " & TheName & " row=" & Row, True, False, 5)
                                                If DoErrorsNoReturn(Msg, SaveType & vbTab & vbTab & Msg, "Hit YES, if you want to fix the problem in QuickBooks (if possible) and retry, NO to SKIP and continue, CANCEL to abort import", MsgBoxStyle.YesNoCancel, -22, False, False, True, False, Nothing) Then 'ok to fix it in QuickBooks
                                                    If retB = 6 Then GoTo Again
                                                    If retB = 2 Then
                                                        FormMain.lblMsg.Text = "Operation Terminated (QBD3930K)"
                                                        GoTo ErrExit
                                                    End If
                                                    SkipSPLs = True
                                                End If
                                            Else
                                                ' A transaction that is out of balance gets its own
                                                ' prompt. Yes resends, Cancel ends the call, and
                                                ' other answers return False through ExitHere.
                                                sTmp = "YES to continue, NO to terminate"
                                                RestOfStatusMessage2 = ""
                                                pOutReason = Msg
                                                'QuickBooks is unable to save a transaction that is not in balance
                                                If pReportErr = False Then
                                                    fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
                                                Else
                                                    If DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & Msg, _
                                                                "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel, 7, False, False, True, False, Nothing) Then
                                                        If retB = 6 Then GoTo Again
                                                        If retB = 2 Then
                                                            FormMain.lblMsg.Text = "Operation Terminated (QBD393IK)"
                                                            GoTo ErrExit
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
' Every path into ExitHere follows an error that set QBRespond to False, so the call returns
' False. The log records retB from the last prompt.
ExitHere:
                                        fnDebug("QuickBooks Do Request Exiting here " & CStr(QBRespond) & " " & CStr(retB), 5, False, True, True, False, False, False, 2000000, 0, "")
                                        GoTo ErrExit
                                    End If

                                    ' This is the generic report for errors the recovery block did
                                    ' not take. The user sees Msg, logged with the severity in
                                    ' upper case. Cancel also changes the label, and every answer
                                    ' returns False.
                                    pOutReason = Msg
                                    If pReportErr = False Then
                                        fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
                                    Else
                                        DoErrorsNoReturn(Msg, UCase(Response.StatusSeverity) & vbTab & vbTab & Msg, _
                                                    "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel, 7, False, False, True, False, Nothing)
                                        If retB = 2 Then
                                            FormMain.lblMsg.Text = "Operation Terminated (QBD9393)"
                                            GoTo ErrExit
                                        End If
                                        If MyTesting AndAlso Not Msg.Contains("cannot be found") Then System.Diagnostics.Debugger.Break()
                                    End If
                                    fnDebug("QuickBooks Do Request Exiting with err reported " & CStr(QBRespond), 5, False, True, True, False, False, False, 2000000, 0, "")
                                    GoTo ErrExit
                                End If
                            End If

                            ' This is the success path for the current response. The shared TxnID,
                            ' ListID and EditSequence are cleared first so values from an earlier
                            ' response do not carry over. The late-bound reads in the Try throw
                            ' when detail is Nothing or lacks EditSequence; that error is ignored,
                            ' and the typed branches below may still fill the fields.
                            QBRespond = True
                            TxnID = ""
                            ListID = ""
                            EditSequence = ""
                            Try
                                EditSequence = detail.EditSequence.getValue
                                QBGetValListID(detail, ListID)
                            Catch ex As Exception
                            End Try
                            If Not detail Is Nothing Then
                                If MyTesting = True And DebugOnOBut = True Then
                                    If iDebNdx >= UBound(DebESAr) Then
                                        ReDim Preserve DebESAr(iDebNdx + 1)
                                    End If
                                    ReDim Preserve DebListIDAr(iDebNdx + 1)
                                    DebESAr(iDebNdx) = EditSequence & " QuickBooks DO Req " & pID
                                    iDebNdx = iDebNdx + 1
                                End If
                            End If
                            ' The numeric type code decides which Ret object is read. The lines of
                            ' the first branch go into pCollection, or into InvoiceLineCollection when
                            ' none is passed; the other branches fill pCollection only.
                            If Response.Type.GetValue = 1088 Then
                                ' InvoiceRet and the other Ret variables set below are shared, so
                                ' after the call they still hold the last returned transaction for
                                ' any code that reads them.
                                InvoiceRet = Response.Detail
                                TxnID = InvoiceRet.TxnID.GetValue
                                ListID = InvoiceRet.CustomerRef.ListID.GetValue
                                EditSequence = InvoiceRet.EditSequence.GetValue
                                If pGetLines Then
                                    For jj = 0 To InvoiceRet.ORInvoiceLineRetList.Count - 1
                                        orInvoiceLineRet = InvoiceRet.ORInvoiceLineRetList.GetAt(jj)
                                        If pCollection IsNot Nothing Then
                                            pCollection.Add(orInvoiceLineRet.InvoiceLineRet)
                                        Else
                                            InvoiceLineCollection.Add(orInvoiceLineRet.InvoiceLineRet)
                                        End If
                                    Next
                                End If
                            ElseIf Response.Type.GetValue = 1155 Then
                                SalesOrderRet = Response.Detail
                                TxnID = SalesOrderRet.TxnID.GetValue
                                ListID = SalesOrderRet.CustomerRef.ListID.GetValue
                                EditSequence = SalesOrderRet.EditSequence.GetValue
                                If pGetLines Then
                                    For jj = 0 To SalesOrderRet.ORSalesOrderLineRetList.Count - 1
                                        OrSalesOrderLineRet = SalesOrderRet.ORSalesOrderLineRetList.GetAt(jj)
                                        If pCollection Is Nothing = False Then
                                            pCollection.Add(OrSalesOrderLineRet.SalesOrderLineRet)
                                        End If
                                    Next
                                End If
                            ElseIf Response.Type.GetValue = 1043 Then
                                SalesReceiptRet = Response.Detail
                                TxnID = SalesReceiptRet.TxnID.GetValue
                                QBGetValListID(SalesReceiptRet.CustomerRef, ListID)
                                EditSequence = SalesReceiptRet.EditSequence.GetValue
                                If pGetLines Then
                                    For jj = 0 To SalesReceiptRet.ORSalesReceiptLineRetList.Count - 1
                                        OrSalesReceiptLineRet = SalesReceiptRet.ORSalesReceiptLineRetList.GetAt(jj)
                                        If pCollection Is Nothing = False Then
                                            pCollection.Add(OrSalesReceiptLineRet.SalesReceiptLineRet)
                                        End If
                                    Next
                                End If
                            ElseIf Response.Type.GetValue = 1104 Then
                                EstimateRet = Response.Detail
                                TxnID = EstimateRet.TxnID.GetValue
                                ListID = EstimateRet.CustomerRef.ListID.GetValue
                                EditSequence = EstimateRet.EditSequence.GetValue
                                If pGetLines Then
                                    For jj = 0 To EstimateRet.OREstimateLineRetList.Count - 1
                                        orEstimateLineRet = EstimateRet.OREstimateLineRetList.GetAt(jj)
                                        If pCollection Is Nothing = False Then
                                            pCollection.Add(orEstimateLineRet.EstimateLineRet)
                                        End If
                                    Next
                                End If
                            ElseIf Response.Type.GetValue = 1072 Then
                                CreditMemoRet = Response.Detail
                                TxnID = CreditMemoRet.TxnID.GetValue
                                ListID = CreditMemoRet.CustomerRef.ListID.GetValue
                                EditSequence = CreditMemoRet.EditSequence.GetValue
                                If pGetLines Then
                                    For jj = 0 To CreditMemoRet.ORCreditMemoLineRetList.Count - 1
                                    Next
                                End If
                            End If
                        Next
                        ' All responses were handled without taking an error path, so the loop is
                        ' left here. Resends happen only through GoTo Again.
                        Exit Do
                    Loop
                    ' The ByRef outputs are set only here, after a successful pass. Every error
                    ' exit leaves them as the caller passed them.
                    pOutTxnID = TxnID
                    pOutListID = ListID
                    pOutEditSequence = EditSequence
                End If

            End With

        Catch ex As Exception
            ' Any exception during the send or the handling, including one thrown by DoRequests,
            ' is shown to the user with its inner message. Control then falls through to ErrExit,
            ' and QBRespond keeps whatever value it held at that point.
            Ern = Err.Number
            Erd = ex.Message
            pOutReason = "QB Do Request Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then
                pOutReason = pOutReason & " " & ex.InnerException.Message
            End If
            If MyTesting Then System.Diagnostics.Debugger.Break()
            DoErrorsNoReturn(pOutReason, "ERROR" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        End Try

ErrExit:
        ' The full response XML is logged only when the call succeeded.
        If QBRespond AndAlso pResponseMsgSet IsNot Nothing Then
            fnDebug("Response XML=" & vbCrLf & pResponseMsgSet.ToXMLString, 5, True, True, True, False, False, False, 2000000, 0, "")
        End If

        'return response message set to static variable for later use
        If aResponseMsgSet Is Nothing Then ResponseMsgSet = pResponseMsgSet

        ' The exit log shows the result, the reason, SkipSPLs and the shared IDs. On failure those
        ' IDs may still hold values from an earlier call, because they are cleared only on the
        ' success path.
        fnDebug("QuickBooks Do Request Exit " & CStr(QBRespond) & " " & pOutReason & ", SkipSPls=" & CStr(SkipSPLs) _
                & " TxnID=" & TxnID & " ES=" & EditSequence, 5, False, True, True, False, False, False, 2000000, 0, "")
        Return QBRespond
ErrExit2:
        ' ErrExit2 is reached where the row is to be skipped. SkipSPLs is set, so a following call
        ' made before it is cleared sends nothing, and this call returns False through ErrExit.
        SkipSPLs = True
        GoTo ErrExit
    End Function


End Module 'qbCommon
