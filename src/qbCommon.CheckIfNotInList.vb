' Handles a failed QuickBooks (QBFC16) request by reading the shared Response, StatusCode and
' StatusMessage and deciding whether a missing list entry can be added so the request can be sent
' again. The function sets its Short result to 0 and returns right after installing its error
' handler. The rest of the body matches the status text against phrases for vendors, classes,
' customers, items, terms, sales reps, payees, ship methods, payment methods and accounts. Where
' the option settings allow it, it calls the matching add routine and counts the add in the
' by-reference RetryCnt, bounded by RetryMax. Otherwise it copies the missing name to the
' clipboard and shows a Yes/No/Cancel prompt, and control leaves through the TryRetry, CheckRet,
' NotInList, CustNotFix and fixAskRetry labels.
Imports System.IO
Imports System.Security.Cryptography
Imports System.IO.Ports
Imports System.Threading
Imports System.Exception
Imports System.Text.RegularExpressions

Partial Module qbCommon
#Region "Common_Routines"


    ''' <summary>
    ''' The request set is passed on to the item lookup, and myResponseTypeStr selects the
    ''' credit-card payee path. pRetry opens the retry block even when the status code is not 3140.
    ''' When pReportErr is False, messages go to the debug log instead of a prompt. RetryCnt is
    ''' incremented in place each time an entity is added, and pOutReason receives the message text
    ''' shown to the user.
    ''' </summary>
    Public Function CheckIfNotInList(ByVal pWhere As String, ByVal mRequestMsgSet As Interop.QBFC16.IMsgSetRequest,
            ByVal myResponseTypeStr As String,
            Optional ByVal pIgnoreNotInList As Boolean = False, Optional ByVal pRetry As Boolean = True,
            Optional ByVal pReportErr As Boolean = True, Optional ByRef RetryCnt As Integer = 0, Optional ByVal RetryMax As Integer = 20,
            Optional ByRef pOutReason As String = "") As Short

        ' tests if the Quickbooks responseCode = 3140 meaning Not in List - then will try to insert a new entity into QuickBooks (if enabled)
        '   and return a failed code if it is not able to fix the problem

        Dim A As Integer
        Dim B As Integer
        Dim C As Integer
        Dim LMsg As String
        Dim LRet As String
        Dim LMsgErrSev As String
        Dim LRetNot As String
        Dim LMatch As String
        Dim LAddMod As String
        Dim LListId As String
        Dim RetValue As String
        ' The starting result is -4; only the assignments at the early return and in the 3140
        ' branch change it.
        CheckIfNotInList = -4
        Dim myFullName As String
        Dim myEntity As String

        ' Any runtime error jumps to ErrHandler, which reports it, sets retB to 2 and leaves
        ' through fixAskRetry.
        On Error GoTo ErrHandler
        On Error GoTo ErrHandler

        ' The caller receives 0 here and the function returns at this point.
        CheckIfNotInList = 0
        Exit Function

        ' Filled by VendorAddSub when a vendor is created for a purchase order or a credit-card
        ' payee.
        Dim DoVendorRet As Interop.QBFC16.IVendorRet
        Dim AnyRetObj As Object
        Dim thisText As String

        thisText = "Check If Not In List "
        fnDebug(thisText, , False, True)

        ' A lowercased copy so the InStr checks below match regardless of the case QuickBooks used
        ' in its message.
        LMsg = LCase(StatusMessage)
        ' For status 3140, a customer reference with the does-not-exist text sets the result to -4
        ' when option 25 is unchecked, and an item reference sets it to 0 when Add Item is
        ' checked.
        If Response.StatusCode = 3140 Then
            If InStr(LMsg, "invalid reference to ") > 0 AndAlso InStr(LMsg, " customer") > 0 AndAlso InStr(LMsg, DoesNotExistsCon) > 0 Then
                If Not FormMain.lstOptSettings.GetItemChecked(25) Then         '  25 = 	Add Customer If not on QuickBooks File
                    CheckIfNotInList = -4
                End If
            ElseIf InStr(LMsg, "invalid reference to ") <> 0 AndAlso InStr(LMsg, " item") > 0 Then
                If FormSettings.chkAddItem.Checked Then         '  56 = 	Add Item If not on QuickBooks File
                    CheckIfNotInList = 0
                End If
            Else
                ' Any other 3140 message gets its request and response XML written to the debug
                ' log before the user is prompted with the record count.
                thisText = RequestMsgSet.ToXMLString
                fnDebug(thisText, , False, True)
                thisText = ResponseMsgSet.ToXMLString
                fnDebug(thisText, , False, True)
                ' InCnt is appended so the prompt identifies which input record failed.
                Msg = Response.StatusMessage & vbCrLf & "Rec#=" & InCnt
                DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7)
            End If
        Else
            ' Non-3140 statuses get the same XML dump and prompt as unrecognised 3140 messages.
            thisText = RequestMsgSet.ToXMLString
            fnDebug(thisText, , False, True)
            thisText = ResponseMsgSet.ToXMLString
            fnDebug(thisText, , False, True)
            Msg = Response.StatusMessage & vbCrLf & "Rec#=" & InCnt
            DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7)
        End If

        If StatusCode <> 3175 Then

        End If

        ' A status message containing "lock" gets an extra Yes/No/Cancel prompt offering a retry,
        ' prepended to the current Msg.
        If InStr(StatusMessage, "lock") > 0 Then
            Msg = "Looks like the transactions is held by another user. Retry?" & vbCrLf & vbCrLf & Msg
            DoErrorsNoReturn(Msg, "WARNING" & vbTab & InCnt & vbTab & vbTab & Msg, "Hit Yes to Retry, No to Skip Orelse Cancel to terminate", MsgBoxStyle.YesNoCancel, 99)
        End If

        ' The parsing and add logic runs when the caller asked for retries, or when the status is
        ' 3140 and the internal "don't retry" box is unchecked.
        If pRetry OrElse (Not frmInternal.chkDontDoQBRetry.Checked AndAlso StatusCode = 3140) Then   '  3140 - not in list

            ' The name is extracted only when the message contains the does-not-exist phrase and
            ' the invalid-reference phrase.
            A = InStr(LCase(StatusMessage), DoesNotExistsCon)
            LMsg = LCase(StatusMessage)
            LRet = ""
            LMatch = ""
            myFullName = ""

            If A > 0 Then
                ' For example, if the text after InvRefCon reads Vendor "Widget Co" ..., then B
                ' stops at the space after Vendor. myFullName becomes "Vendor" and LMatch becomes
                ' Widget Co, taken from between the next pair of quotes.
                A = InStr(LMsg, InvRefCon)
                If A > 0 Then
                    A += Len(InvRefCon)
                    B = InStr(A, LMsg, " ")
                    If B > 0 Then
                        ' Positions found in the lowercase copy are reused on StatusMessage, so
                        ' the extracted name keeps its original capitalisation.
                        myFullName = Trim(Mid(StatusMessage, A, B - A))
                        B = InStr(B, LMsg, """")
                        If B > 0 Then
                            B += 1
                            C = InStr(B, LMsg, """")
                            LMatch = Trim(Mid(StatusMessage, B, C - B))
                            ' LMatch is placed on the clipboard so the user can paste the exact
                            ' missing name into QuickBooks.
                            My.Computer.Clipboard.Clear()
                            My.Computer.Clipboard.SetText(LMatch)
                        End If
                    End If
                End If
            End If

            ' A second parse runs on CommonM.Msg, trying InvRefCon first and then QBInvRefCon.
            ' LenNot records the length of whichever phrase matched, so the field name starts
            ' right after it.
            Dim LenNot As Integer = 0
            myEntity = ""
            A = InStr(LCase(CommonM.Msg), InvRefCon)
            If A = 0 Then
                A = InStr(LCase(CommonM.Msg), QBInvRefCon)
                If A > 0 Then
                    LenNot = Len(QBInvRefCon)
                End If
            Else
                LenNot = Len(InvRefCon)
            End If

            If A > 0 AndAlso DoingQBOE AndAlso RetryCnt < RetryMax Then

            ElseIf A > 0 AndAlso Not DoingQBOE AndAlso RetryCnt < RetryMax Then
                '  if A <> 0 then it means the name of the line is in their problem list, fields are separated by quotes.
                '   I think that the NotFoundList is just 1 name.  So, position A (in Msg) to the quote (") at Position B
                '   will be the field name.  The Value will be between the next pair of quotes.  
                B = InStr(A + LenNot, CommonM.Msg, """")
                If B > 0 Then
                    ' The field name runs from the end of the matched phrase up to the first
                    ' quote. The entity value is the text between that quote and the next one.
                    myFullName = Trim(Mid(CommonM.Msg, A + LenNot, B - A - LenNot))     '  Name of field
                    ' Class references on transaction lines are reduced to "Class" so the class
                    ' handling after NotInList recognises them.
                    If InStr(myFullName, "LineItem Class") > 0 Then
                        myFullName = "Class"
                    End If
                    B = B + 1
                    C = InStr(B, CommonM.Msg, """")
                    myEntity = Trim(Mid(CommonM.Msg, B, C - B))    '  The value of The Name field 
                End If
                ' Vendor auto-add runs only when a vendor name was found and option 27 is
                ' unchecked. Bills and purchase orders use different add routines, and other
                ' response types fall through to AddModTheVendor.
                If myEntity <> "" AndAlso myFullName = "Vendor" AndAlso Not FormMain.lstOptSettings.GetItemChecked(27) Then     ' 27 = Add Vendor If not on QuickBooks
                    If Response.Type.GetAsString = "BillAddRs" Then         ' bill is using this and it works but others are different.
                        If Not FormMain.AddModTheVendor(False, "", "", myEntity, "", True, pOutReason) Then
                            GoTo fixAskRetry
                        End If
                        ' Each successful add counts against RetryMax. Once the limit is reached,
                        ' control drops to NotInList and the prompts instead of retrying again.
                        RetryCnt += 1
                        If RetryCnt < RetryMax Then
                            GoTo TryRetry
                        End If

                        GoTo NotInList
                    ElseIf Response.Type.GetAsString = "PurchaseOrderAddRs" Then
                        ' For purchase orders, VendorAddSub returns the new vendor in DoVendorRet.
                        ' Its ListID is copied through the shared VendorRet and written to the
                        ' log.
                        If Not VendorAddSub(myEntity, PurchaseOrderAdd, Nothing, "", "", "", "", "", "", "", "", "", "", "", "", "",
                                "", "", "", "", DoVendorRet, "", "", "", "", "", "", "", "", True, "") Then
                            GoTo fixAskRetry
                        End If

                        VendorRet = DoVendorRet
                        LListId = VendorRet.ListID.GetValue
                        FormMain.DoWriteLog(myEntity, , , , myFullName, LListId, , "Added")
                        RetryCnt += 1
                        If RetryCnt < RetryMax Then
                            GoTo TryRetry
                        End If

                        GoTo NotInList


                    End If
                    If Not FormMain.AddModTheVendor(False, "", "", myEntity, "", True, pOutReason) Then
                        GoTo fixAskRetry
                    End If
                    RetryCnt += 1
                    If RetryCnt < RetryMax Then
                        GoTo TryRetry
                    End If
                End If

            End If


' Reached by falling out of the vendor block or by a jump once retries are exhausted. From here
' the missing entity is handled by type, one at a time.
NotInList:

            ' No more retrys - add these one at a time with user intervention
            A = InStr(Msg, "QuickBooks Class """)
            ' A class is recognised either from the parsed field name or from a QuickBooks Class
            ' phrase in Msg.
            If myFullName = "Class" OrElse A > 0 Then
                If Not DoingQBOE Then
                    If Not FormMain.lstOptSettings.GetItemChecked(30) AndAlso myFullName = "Class" Then     ' 30 = Automatically Set Rows Without A  Class To the Class on Row 1
                        If Not Response.Type.GetAsString.StartsWith("Class") Then
                            ' The class add is skipped for QuickBooks Online, when option 30 is
                            ' checked, and when the failing response is itself a Class response. A
                            ' successful add jumps to TryRetry without checking RetryMax.
                            If ClassAddSub(myEntity, "", "", Nothing, Nothing, Nothing, Nothing, pOutReason) Then
                                RetryCnt += 1
                                GoTo TryRetry
                            End If
                        End If
                    End If
                End If
            End If

            '  No more retries - Class name was not found copy it to the Clipboard... we do this because we want to make the
            '      customer typed in match the class name spelled in QuickBooks customer list if possible

            A = InStr(Msg, "QuickBooks Customer """)
            ' Messages that say "QuickBooks entity" instead of naming a customer still take the
            ' customer path, but they keep the myEntity parsed earlier rather than re-reading Msg.
            If A = 0 Then
                A = InStr(Msg, "QuickBooks entity")
            End If
            If A > 0 AndAlso Not DoingQBOE AndAlso RetryCnt < RetryMax Then
                myFullName = "Customer"
                If InStr(Msg, "QuickBooks entity") = 0 Then
                    ' A+17 lands on the "er" of Customer. For example, QuickBooks Customer "North
                    ' Shop" ... gives er "North Shop" ..., and the two quote searches below reduce
                    ' that to North Shop.
                    myEntity = Trim(Mid(Msg, A + 17))
                End If
                A = InStr(2, myEntity, """")
                If A > 0 Then
                    myEntity = Trim(Mid(myEntity, A + 1))
                End If
                B = InStr(myEntity, """")
                If B > 0 Then
                    myEntity = Left(myEntity, B - 1)
                End If
                myEntity = Replace(myEntity, """", "")

                ' An empty name is shown as "-name is blank-" so the prompt and log never display
                ' an empty entity.
                If Len(Trim(myEntity)) = 0 OrElse myEntity = """""" Then
                    myEntity = "-name is blank-"
                End If

                ' With option 25 unchecked, the customer is added automatically. A failure asks
                ' the user to fix it in QuickBooks, and CommonM.retB decides between stopping,
                ' retrying or continuing at CheckRet.
                If Not FormMain.lstOptSettings.GetItemChecked(25) Then     ' 25 = Add Customer If not on QuickBooks File
                    If Not FormMain.AddModTheCustomer(False, "", "", myEntity, LAddMod, True, pOutReason) Then
                        ' A retB of 2 left by the failed add is treated as Cancel, and the
                        ' function exits before any prompt.
                        If CommonM.retB = 2 Then GoTo fixAskRetry

                        Msg = "Add Customer Function for " & myEntity & " did not work - Hit YES after it is fixed in QuickBooks Orelse " &
                            "NO to contintue, CANCEL to abort" & " Rec#=" & InCnt
                        DoErrorsNoReturn(Msg, "ERROR" & vbTab & InCnt & vbTab & vbTab & Msg,
                                "YES to Fix, NO to Skip, Cancel to STOP Import",
                                MsgBoxStyle.YesNoCancel, -4)

                        ' A retB of 2 is handled as Cancel, so the form controls are re-enabled
                        ' and the status label shows the abort. A value of 6 (Yes) continues at
                        ' CheckRet, and any other answer jumps to TryRetry.
                        If CommonM.retB = 2 Then
                            ' AddModTheCustomer calls setCtls false to unlock the forms
                            FormMain.SetCtls(True)
                            FormMain.lblMsg.Text = "Operation aborted (32123)"
                            GoTo fixAskRetry
                        ElseIf CommonM.retB <> 6 Then
                            GoTo TryRetry
                        Else
                            GoTo CheckRet
                        End If
                    Else



                        ' The label text is set from LAddMod ("M" gives Changed), but it is
                        ' replaced by the list ID a few lines below.
                        LListId = " Added"
                        If LAddMod = "M" Then LListId = " Changed"

                        ' The new CustomerRet is appended to the customer arrays. On success,
                        ' ThisCustomerNdx points at the new slot and CustomerNdx moves past it.
                        If AddCustomerToARFromRet(CustomerRet, CustomerNdx, True) Then
                            ThisCustomerNdx = CustomerNdx
                            CustomerNdx += 1
                        End If

                        LListId = ""
                        ' The ListID is only read when ThisCustomerNdx is a valid index; otherwise
                        ' the log entry has an empty ID.
                        If ThisCustomerNdx > -1 Then
                            LListId = CustomerListIDAR(ThisCustomerNdx)
                        End If


                        FormMain.DoWriteLog(myEntity, , , , myFullName, LListId, , "Added")

                        RetryCnt += 1
                        GoTo TryRetry

                    End If
                Else
                    ' With auto-add disabled, the user sees the customer name, the transaction
                    ' reference and the raw status message, and the name is copied to the
                    ' clipboard unless the clipboard is disabled.
                    Msg = "Customer (" & myEntity & ") in  transaction (" & TheRefNo & ")  not defined in QuickBooks. Enter YES after you Fix it in QuickBooks. Rec#=" & InCntWorkingOn & vbNewLine & Response.StatusMessage
                    If Not bClipBoardDisabled Then
                        My.Computer.Clipboard.Clear()
                        My.Computer.Clipboard.SetText(myEntity)
                    End If
                    DoErrorsNoReturnCancel(Msg, "ERROR" & vbTab & InCnt & vbTab & vbTab & Msg & vbTab & myEntity,
                            "YES to Fix, NO to Skip, Cancel to STOP Import", MsgBoxStyle.YesNoCancel, -22)
                    '   if they hit Cancel then (close the Form How?)
                    If CommonM.retB = 2 Then
                        FormMain.SetCtls(True)
                        FormMain.lblMsg.Text = "Operation Stopped (221)"
                        GoTo fixAskRetry
                    ElseIf CommonM.retB = 6 Then
                        ' Only a Yes answer counts as a retry. No also jumps to TryRetry, but
                        ' without incrementing RetryCnt.
                        RetryCnt += 1
                        GoTo TryRetry
                    Else
                        GoTo TryRetry

                    End If
                End If

            End If

' Reached after a Yes on a failed customer add, or by falling through when no customer phrase
' matched. It checks for a missing item on add requests.
CheckRet:


            If MyTesting Then
            End If
            If myEntity <> "" Then
                ' Items are handled only for responses whose type ends in AddRs, and only when one
                ' of the Add Item or Ask on Item Not Found options is checked.
                If Right(Response.Type.GetAsString, 5) = "AddRs" Then

                    If FormSettings.chkAddItem.Checked OrElse FormSettings.chkItemNotFoundAsk.Checked Then     ' 56 = Add Item IF not on	Quickbooks File
                        If Right(myFullName, 4) = "Item" Then
                            ' The item path is skipped when the failing request is itself an item
                            ' request, so an item add does not trigger another item add.
                            If InStr(UCase(Response.Type.GetAsString), "ITEM") = 0 Then
                                If Not GetItemData4Name(myEntity, mRequestMsgSet, Response) Then
                                    A = A
                                End If
                                ' With a not-found item chosen in settings and thisPV at least 7,
                                ' that item name is put into the shared Item and the function
                                ' exits rather than adding the missing item.
                                If FormSettings.cboItemIfNotFound.Text <> "" AndAlso (thisPV >= 7) Then
                                    Item = FormSettings.cboItemIfNotFound.Text        '    this itemNotFound is an option.
                                    thisText = "Check If Not In List - using Not Found " & FormSettings.cboItemIfNotFound.Text & " Ndx=" & ThisItemNdx
                                    fnDebug(thisText, , False, True)

                                    GoTo fixAskRetry
                                Else
                                    ' PreAddTheItem creates the item, and SkipSPLs is cleared so
                                    ' the retried request is not skipped. A Cancel (retB 2) from
                                    ' the add exits.
                                    If FormMain.PreAddTheItem(myEntity, "", "QuickBooks") Then
                                        SkipSPLs = False
                                        GoTo TryRetry

                                    Else
                                        If CommonM.retB = 2 Then
                                            GoTo fixAskRetry
                                        End If
                                    End If
                                End If
                            End If

                        End If
                    End If
                End If
            End If

            '  is it a Term
            A = InStr(Msg, "reference to QuickBooks Term")
            If A > 0 Then
                ' A+20 lands inside the word QuickBooks. The first quote found after position 2
                ' opens the term name, and the next quote closes it. For example, Term "Net 45"
                ' yields Net 45.
                myEntity = Trim(Mid(Msg, A + 20))
                A = InStr(2, myEntity, """")
                If A > 0 Then
                    myEntity = Trim(Mid(myEntity, A + 1))
                End If
                B = InStr(2, myEntity, """")
                If B > 0 Then
                    myEntity = Left(myEntity, B - 1)
                End If
                myEntity = Replace(myEntity, """", "")

                If Len(Trim(myEntity)) = 0 OrElse myEntity = """""" Then
                    myEntity = "-name is blank-"
                End If

                Msg = "Terms (" & myEntity & ") in  transaction (" & TheRefNo & ")  not defined in QuickBooks. Enter YES after you Fix it." & vbNewLine & Response.StatusMessage
                ' CommonM.B starts False so the prompt below runs unless the automatic terms add
                ' succeeds.
                CommonM.B = False

                If Not FormMain.lstOptSettings.GetItemChecked(38) Then    ' 38 = Add Standard Term If not on Quickbooks File
                    Dim DoTermsRet As Interop.QBFC16.IStandardTermsRet = Nothing
                    ' StandTermsAddSub returns the new ListID through LListId, and that ID is
                    ' written to the log before retrying.
                    CommonM.B = StandTermsAddSub(myEntity, "", "", "", DoTermsRet, LListId, pOutReason)
                    If CommonM.B Then
                        FormMain.DoWriteLog(myEntity, , , , "Terms", LListId, , "Added")
                        GoTo TryRetry
                    End If
                End If

                If Not CommonM.B Then
                    If Not bClipBoardDisabled Then
                        My.Computer.Clipboard.Clear()
                        My.Computer.Clipboard.SetText(myEntity)
                    End If
                    DoErrorsNoReturn(Msg, "ERROR" & vbTab & InCnt & vbTab & vbTab & Msg & vbTab & myEntity,
                            "YES to Fix, NO to Skip, Cancel to STOP Import",
                            MsgBoxStyle.YesNoCancel, 7)
                    '    if they hit Cancel then (close the Form How?)
                    If CommonM.retB = 2 Then
                        FormMain.SetCtls(True)
                        FormMain.lblMsg.Text = "Operation Stopped (221)"
                        GoTo fixAskRetry
                    ElseIf CommonM.retB = 6 Then
                        ' A Yes answer increments RetryCnt before retrying. No also retries, and
                        ' Cancel stops.
                        If CommonM.retB <> 6 Then GoTo TryRetry
                        RetryCnt += 1
                        GoTo TryRetry
                    Else
                        GoTo TryRetry
                    End If
                End If
            End If

            '  is it a SalesRep
            '  200504
            A = InStr(Msg, "invalid reference to QuickBooks Sales Rep")
            If A > 0 Then
                ' The sales rep name is cut out with the same quote scan as terms. There is no
                ' automatic add; the user must fix it in QuickBooks.
                myEntity = Trim(Mid(Msg, A + 20))
                A = InStr(2, myEntity, """")
                If A > 0 Then
                    myEntity = Trim(Mid(myEntity, A + 1))
                End If
                B = InStr(2, myEntity, """")
                If B > 0 Then
                    myEntity = Left(myEntity, B - 1)
                End If
                myEntity = Replace(myEntity, """", "")

                If Len(Trim(myEntity)) = 0 OrElse myEntity = """""" Then
                    myEntity = "-name is blank-"
                End If

                Msg = "SalesRep (" & myEntity & ") in  transaction (" & TheRefNo & ")  not defined in QuickBooks. Enter YES after you Fix it." & vbNewLine & Response.StatusMessage
                If Not bClipBoardDisabled Then
                    My.Computer.Clipboard.Clear()
                    My.Computer.Clipboard.SetText(myEntity)
                End If
                DoErrorsNoReturn(Msg, "ERROR" & vbTab & InCnt & vbTab & vbTab & Msg & vbTab & myEntity,
                        "YES to Fix, NO to Skip, Cancel to STOP Import", MsgBoxStyle.YesNoCancel, -4)
                '   if they hit Cancel then (close the Form How?)
                If CommonM.retB = 2 Then
                    FormMain.SetCtls(True)
                    FormMain.lblMsg.Text = "Operation Stopped (221)"
                    GoTo fixAskRetry
                ElseIf CommonM.retB = 6 Then
                    If CommonM.retB <> 6 Then GoTo TryRetry
                    RetryCnt += 1
                End If
                ' Every answer except Cancel jumps to TryRetry, and only Yes increments RetryCnt.
                GoTo TryRetry
            End If

            ' A payee is added automatically for QuickBooks Desktop unless the "add if error:
            ' none" option is selected and while RetryCnt is below RetryMax. A failed add is only
            ' written to the debug log.
            If myFullName = "Payee" AndAlso myEntity <> "" AndAlso Not DoingQBOE AndAlso Not FormSettings.optAddIfErrNone.Checked AndAlso RetryCnt < RetryMax Then
                ' Add if not the payee
                thisText = ""
                If AddThePayee(myEntity, thisText) Then
                    RetryCnt += 1
                    GoTo TryRetry
                Else
                    thisText = "QuickBooks DO, Add The Payee Failed"
                    fnDebug(thisText, , False, True)
                End If
            End If
            ' Credit-card charges and credits whose payee is missing get a new vendor instead,
            ' logged with the ListID read from the shared VendorRet.
            If Left(myFullName, 5) = "Payee" AndAlso (myResponseTypeStr = "CreditCardCreditAddRs" OrElse myResponseTypeStr = "CreditCardChargeAddRs") Then
                If Not VendorAddSub(myEntity, Nothing, Nothing, "", "", "", "", "", "", "", "", "", "", "", "", "",
                        "", "", "", "", DoVendorRet, "", "", "", "", "", "", "", "", True, "") Then
                    GoTo fixAskRetry
                End If

                LListId = VendorRet.ListID.GetValue
                FormMain.DoWriteLog(myEntity, , , , myFullName, LListId, , "Added")
                RetryCnt += 1
                GoTo TryRetry

            End If    '   end of the payee is not defined

            '  is it a Ship Method
            A = InStr(Msg, "reference to QuickBooks Ship")
            If A > 0 Then
                ' The ship method name is extracted the same way as terms: skip 20 characters,
                ' then take the text between the next two quotes.
                myEntity = Trim(Mid(Msg, A + 20))
                A = InStr(2, myEntity, """")
                If A > 0 Then
                    myEntity = Trim(Mid(myEntity, A + 1))
                End If
                B = InStr(2, myEntity, """")
                If B > 0 Then
                    myEntity = Left(myEntity, B - 1)
                End If
                myEntity = Replace(myEntity, """", "")

                If Len(Trim(myEntity)) = 0 OrElse myEntity = """""" Then
                    myEntity = "-name is blank-"
                End If

                Msg = "Ship Method (" & myEntity & ") in  transaction (" & TheRefNo & ")  not defined in QuickBooks. Enter YES to Fix / Add it." & vbNewLine & Response.StatusMessage
                ' Only CheckState.Checked selects the automatic add, so an Indeterminate box takes
                ' the prompt branch.
                If FormSettings.chkDynaAddShipMethod.CheckState <> CheckState.Checked Then

                    If Not bClipBoardDisabled Then
                        My.Computer.Clipboard.Clear()
                        My.Computer.Clipboard.SetText(myEntity)
                    End If
                    DoErrorsNoReturn(Msg, "ERROR" & vbTab & InCnt & vbTab & vbTab & Msg & vbTab & myEntity,
                        "YES to Fix, NO to Skip, Cancel to STOP Import", MsgBoxStyle.YesNoCancel, 7)
                    '    if they hit Cancel then (close the Form How?)
                    If CommonM.retB = 2 Then
                        ' After Cancel the controls are re-enabled, and control still reaches the
                        ' TryRetry jump below.
                        FormMain.SetCtls(True)
                        FormMain.lblMsg.Text = "Operation Stopped (221)"

                    Else
                        If CommonM.retB <> 6 Then GoTo TryRetry
                        If CommonM.retB = 6 Then
                            RetryCnt += 1
                        End If
                    End If
                    GoTo TryRetry
                ElseIf FormSettings.chkDynaAddShipMethod.Checked Then
                    ' ShipMethodAddSub creates the method; its ListID is read from the shared
                    ' ShipMethodRet and the add is logged.
                    If Not ShipMethodAddSub(myEntity) Then

                        Msg = "Add Function for ShipMetod of (" & myEntity & ") did not work - Hit YES after it is fixed in QuickBooks" &
                                "manually Orelse NO to contintue, CANCEL to abort "

                        DoErrorsNoReturn(Msg, "ERROR" & vbTab & InCnt & vbTab & vbTab & Msg & vbTab & myEntity, "", MsgBoxStyle.YesNoCancel, 7)
                        If CommonM.retB = 2 Then
                            FormMain.SetCtls(True)
                            FormMain.lblMsg.Text = "Operation aborted (32123)"
                            GoTo fixAskRetry
                        End If
                    Else

                        RetValue = ShipMethodRet.ListID.GetValue
                        FormMain.DoWriteLog(myEntity, , , , "ShipMethod", ListID, , "Added")

                        RetryCnt += 1
                        GoTo TryRetry
                    End If
                End If

            End If
            ' is it an Payment Method
            '   Check in the Printed text for PayMethod1Con = ". Payment Method """
            '      Also try PayMethod2Con - both are in English for the end Customer
            B = Len(PayMethod1Con)
            A = InStr(Msg, PayMethod1Con)
            If A = 0 Then
                A = InStr(Msg, PayMethod2Con)
                B = Len(PayMethod2Con)
            End If
            If A > 0 Then
                myEntity = Trim(Mid(Msg, A + B))    ' will go past the quote
                ' The name is the text between the first and second quotes of the remainder. If no
                ' second quote exists, the remainder is kept and only its quotes are stripped.
                A = InStr(myEntity, """")
                B = InStr(A + 1, myEntity, """")  '   locate 2nd matching quote (")
                If B > 0 Then
                    myEntity = Mid(myEntity, A + 1, B - A - 1)
                End If
                myEntity = Replace(myEntity, """", "")

                If Len(Trim(myEntity)) = 0 OrElse myEntity = """""" Then
                    myEntity = "-name is blank-"
                End If

                Msg = "Payment Method (" & myEntity & ") in  transaction (" & TheRefNo & ")  not defined in QuickBooks. Enter YES to Fix / Add it." & vbNewLine & Response.StatusMessage
                ' With dynamic add unchecked, the user is prompted. In this branch every answer,
                ' Cancel included, ends at TryRetry.
                If Not FormSettings.chkDynaAddPaymentMethod.Checked Then

                    If Not bClipBoardDisabled Then
                        My.Computer.Clipboard.Clear()
                        My.Computer.Clipboard.SetText(myEntity)
                    End If
                    DoErrorsNoReturn(Msg, "ERROR" & vbTab & InCnt & vbTab & vbTab & Msg & vbTab & myEntity,
                            "YES to Fix, NO to Skip, Cancel to STOP Import", MsgBoxStyle.YesNoCancel, 7)
                    '    if they hit Cancel then (close the Form How?)
                    If CommonM.retB = 2 Then
                        FormMain.SetCtls(True)
                        FormMain.lblMsg.Text = "Operation Stopped (221)"
                        GoTo TryRetry
                    ElseIf CommonM.retB <> 6 Then
                        GoTo TryRetry
                    Else
                        If CommonM.retB = 6 Then
                            RetryCnt += 1
                        End If
                    End If
                    GoTo TryRetry
                Else

                    ' PaymentMethodAddSub creates the method, and the ListID from the shared
                    ' PaymentMethodRet is logged before retrying.
                    If Not PaymentMethodAddSub(myEntity, True) Then

                        Msg = "Add Function for PaymentMetod of (" & myEntity & ") did not work - Hit YES after it is fixed in QuickBooks" &
                                "manually Orelse NO to contintue, CANCEL to abort "

                        DoErrorsNoReturn(Msg, "ERROR" & vbTab & InCnt & vbTab & vbTab & Msg & vbTab & myEntity,
                                 "", MsgBoxStyle.YesNoCancel, 7)
                        If CommonM.retB = 2 Then
                            FormMain.SetCtls(True)
                            FormMain.lblMsg.Text = "Operation aborted (32123)"
                            GoTo fixAskRetry
                        End If
                    Else

                        RetValue = PaymentMethodRet.ListID.GetValue
                        FormMain.DoWriteLog(myEntity, , , , "PaymentMethod", RetValue, , "Added")

                        RetryCnt += 1
                        GoTo TryRetry
                    End If
                End If

            End If

            If StatusCode <> 3175 Then

            End If
            ' The lock check repeats here for messages that reach this point after the
            ' entity-specific handlers.
            If InStr(StatusMessage, "lock") > 0 Then
                Msg = "Looks like the transactions is held by another user. Retry?" & vbCrLf & vbCrLf & Msg
                DoErrorsNoReturn(Msg, "WARNING" & vbTab & InCnt & vbTab & vbTab & Msg, "Hit Yes to Retry, No to Skip Orelse Cancel to terminate", MsgBoxStyle.YesNoCancel, 99)
            End If

            '  below will do the retries - looking for specific problems - the default is to fail all the rows to original
            '       Once a change is made we MAY allow resuming processing the rest of the rows or provide other options
            If pRetry OrElse (Not frmInternal.chkDontDoQBRetry.Checked AndAlso StatusCode = 3140) Then   '  3140 - not in list


                ' The status message is parsed again because the entity handlers above can change
                ' myFullName and LMatch, and the branches below compare myFullName with Vendor or
                ' Customer.
                A = InStr(LCase(StatusMessage), DoesNotExistsCon)
                LMsg = LCase(StatusMessage)
                LRet = ""
                LMatch = ""
                myFullName = ""

                If A > 0 Then
                    A = InStr(LMsg, InvRefCon)
                    If A > 0 Then
                        A += Len(InvRefCon)
                        B = InStr(A, LMsg, " ")
                        If B > 0 Then
                            myFullName = Trim(Mid(StatusMessage, A, B - A))
                            B = InStr(B, LMsg, """")
                            If B > 0 Then
                                B += 1
                                C = InStr(B, LMsg, """")
                                LMatch = Trim(Mid(StatusMessage, B, C - B))
                                My.Computer.Clipboard.Clear()
                                My.Computer.Clipboard.SetText(LMatch)
                            End If
                        End If
                    End If
                End If

                ' Status 3177 with this text means one invoice was referenced twice in a payment.
                ' The user is told to send one row per transaction, and every answer exits.
                If StatusCode = 3177 AndAlso InStr(StatusMessage, "only be provided once in this request") > 0 Then
                    Msg = "The same invoice may only be paid once in a single transaction - Try running it as 1 row 1 transaction" & vbNewLine & vbNewLine & Msg
                    pOutReason = Msg
                    DoErrorsNoReturnCancelStop(Msg, "ERROR" & vbTab & vbTab & Msg,
                        "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7)
                    If CommonM.retB = 2 Then
                        FormMain.lblMsg.Text = "Operation Terminated (QBD2101A)"
                        GoTo fixAskRetry
                    End If
                    GoTo fixAskRetry
                ElseIf StatusCode = 3270 AndAlso StatusMessage.Contains("Missing posting account") Then

                    ' Status 3270 for a missing posting account gets a prompt. Yes retries, Cancel
                    ' exits, and No sets SkipSPLs so the record is skipped.
                    Msg = "The QuickBooks function may not have been turned on " & vbNewLine & vbNewLine & Msg
                    pOutReason = Msg
                    If DoErrorsNoReturn(Msg, LRet & vbTab & vbTab & Msg,
                            "Hit YES, if you want to fix the problem in QuickBooks (if possible) AndAlso retry, NO to SKIP AndAlso continue, CANCEL to abort import",
                            MsgBoxStyle.YesNoCancel, -22) Then
                        '    if they hit Cancel then (close the Form How?)
                        If CommonM.retB = 6 Then GoTo TryRetry

                        If CommonM.retB = 2 Then
                            FormMain.lblMsg.Text = "Operation Terminated (QBD3930K)"
                            GoTo fixAskRetry
                        End If
                        SkipSPLs = True
                    End If

                ElseIf StatusCode = 3140 AndAlso StatusMessage.Contains("invalid reference to QuickBooks Vendor Type") AndAlso myFullName = "Vendor" Then   '  3140 - not in list
                    ' A missing vendor type is added automatically when option 32 is unchecked.
                    ' Otherwise the user gets the same fix/skip/cancel prompt as the
                    ' posting-account case.
                    Msg = "The QuickBooks function may not have been turned on " & vbNewLine & vbNewLine & Msg
                    pOutReason = Msg

                    If Not FormMain.lstOptSettings.GetItemChecked(32) Then   ' 32 = Add Vendor Type if not on QuickBooks
                        If Not VendorTypeAddSub(myEntity, True, pOutReason) Then
                            If CommonM.retB = 2 Then
                                GoTo fixAskRetry
                            Else
                                GoTo CustNotFix
                            End If
                        End If
                        ' The new type is read from Response.Detail, which at this point holds the
                        ' result of the vendor type add, and its ListID is logged.
                        Dim DoVendorTypeRet As Interop.QBFC16.IVendorTypeRet = CType(Response.Detail, Interop.QBFC16.IVendorTypeRet)
                        CreditMemoFromIIFI.DoWriteLog(myEntity, , , , "Vendor Type", DoVendorTypeRet.ListID.GetValue, DoVendorTypeRet, "Added")
                        GoTo TryRetry     '   the AddSub will output the table

                    Else
                        If DoErrorsNoReturn(Msg, LRet & vbTab & vbTab & Msg,
                            "Hit YES, if you want to fix the problem in QuickBooks (if possible) AndAlso retry, NO to SKIP AndAlso continue, CANCEL to abort import",
                            MsgBoxStyle.YesNoCancel, -22) Then
                            '    if they hit Cancel then (close the Form How?)
                            If CommonM.retB = 6 Then GoTo TryRetry

                            If CommonM.retB = 2 Then
                                FormMain.lblMsg.Text = "Operation Terminated (QBD3930K)"
                                GoTo fixAskRetry
                            End If
                            SkipSPLs = True
                        End If
                    End If

                ElseIf StatusCode = 3140 AndAlso StatusMessage.Contains("invalid reference to QuickBooks Customer Type") AndAlso myFullName = "Customer" Then   '  3140 - not in list
                    ' Missing customer types follow the vendor type pattern, controlled by option
                    ' 31. A failed add without Cancel continues at CustNotFix.
                    Msg = "The QuickBooks function may not have been turned on " & vbNewLine & vbNewLine & Msg
                    pOutReason = Msg

                    If Not FormMain.lstOptSettings.GetItemChecked(31) Then    ' 31 = Add Customer Type if not on QuickBooks
                        If Not CustomerTypeAddSub(myEntity, True, pOutReason) Then
                            If CommonM.retB = 2 Then
                                GoTo fixAskRetry
                            Else
                                GoTo CustNotFix
                            End If
                        End If

                    Else

                        If DoErrorsNoReturn(Msg, LRet & vbTab & vbTab & Msg,
                            "Hit YES, if you want to fix the problem in QuickBooks (if possible) AndAlso retry, NO to SKIP AndAlso continue, CANCEL to abort import",
                            MsgBoxStyle.YesNoCancel, -22) Then
                            '    if they hit Cancel then (close the Form How?)
                            If CommonM.retB = 6 Then GoTo TryRetry

                            If CommonM.retB = 2 Then
                                FormMain.lblMsg.Text = "Operation Terminated (QBD3930K)"
                                GoTo fixAskRetry
                            End If
                            SkipSPLs = True
                        End If
                    End If

                ElseIf StatusCode = 3140 AndAlso StatusMessage.Contains("invalid reference to QuickBooks") AndAlso StatusMessage.Contains("Account """) AndAlso Not FormMain.lstOptSettings.GetItemChecked(34) Then   ' 34 = Add Account If not on QuickBooks File

                    ' The account type defaults to bank and is refined from phrases in the
                    ' message. For example, a message containing " AP Account" selects accounts
                    ' payable, and " cogs " selects cost of goods sold.
                    Dim myAccntType As Interop.QBFC16.ENAccountType = Interop.QBFC16.ENAccountType.atBank
                    Dim T As String = ""
                    If StatusMessage.Contains(" AR Account") Then
                        myAccntType = Interop.QBFC16.ENAccountType.atAccountsReceivable
                    ElseIf StatusMessage.Contains(" AP Account") Then
                        myAccntType = Interop.QBFC16.ENAccountType.atAccountsPayable
                    ElseIf StatusMessage.ToLower.Contains(" expense ") Then
                        myAccntType = Interop.QBFC16.ENAccountType.atExpense
                    ElseIf StatusMessage.ToLower.Contains(" cogs ") OrElse StatusMessage.ToLower.Contains(" cost of good ") Then
                        myAccntType = Interop.QBFC16.ENAccountType.atCostOfGoodsSold
                    End If
                    ' When thisPV is at least 8 and a type is picked on the main form, that type's
                    ' name, with spaces removed, is passed as text in T along with a numeric enum
                    ' value.
                    If thisPV >= 8 Then
                        If FormMain.cboAccntType.Text <> "" Then
                            T = Replace(FormMain.cboAccntType.Text, " ", "")
                            myAccntType = CType(-23, Interop.QBFC16.ENAccountType)
                        End If
                    End If

                    ' A successful account add clears SkipSPLs and retries; a failure continues at
                    ' CustNotFix.
                    If AccountAddSub(myEntity, myAccntType, , , , , , T, pOutReason) Then
                        SkipSPLs = False
                        GoTo TryRetry
                    Else
                        GoTo CustNotFix
                    End If

                ElseIf InStr(StatusMessage, "Transaction not in balance") = 0 Then
                    ' This is the general case for every message without "Transaction not in
                    ' balance". The prompt text names the list the value was missing from, and a
                    ' VOID transaction is reported as INFO instead of ERROR.
                    LRetNot = vbNewLine & "Fix QuickBooks then Retry. Yes to Retry, No to Skip, Cancel to end TheProgram" & vbNewLine & vbNewLine & TheName
                    If Len(LMatch) > 0 Then
                        Msg = Msg & vbNewLine & LMatch & " was not found in the " & myFullName & " list but you can just paste it into QuickBooks" & vbNewLine & vbNewLine & TheName
                    End If
                    LRetNot = "YES to continue, NO to terminate, Cancel to cancel operation"
                    Msg = Msg & vbNewLine & vbNewLine & TheName
                    LMsgErrSev = "ERROR"
                    If UCase(TheName) = "VOID" Then LMsgErrSev = "INFO"
                    pOutReason = Msg
                    ' For QuickBooks Online, a 530 unsupported-field error skips the prompt and
                    ' goes straight to CustNotFix.
                    If DoingQBOE AndAlso StatusCode = 530 AndAlso InStr(StatusMessage, "A field that is not supported was included") > 0 Then
                        GoTo CustNotFix
                    End If
                    If DoErrorsNoReturn(Msg, LMsgErrSev & vbTab & vbTab & Msg,
                            "Hit YES, if you want to fix the problem in QuickBooks (if possible) AndAlso retry, NO to SKIP AndAlso continue, CANCEL to abort import",
                            MsgBoxStyle.YesNoCancel, -22) Then
                        If CommonM.retB = 6 Then GoTo TryRetry

                        If CommonM.retB = 2 Then
                            FormMain.lblMsg.Text = "Operation Terminated (QBD3930K)"
                            GoTo fixAskRetry
                        End If
                        SkipSPLs = True
                    End If

                Else        '  set the default
                    ' Unbalanced transactions are only logged when pReportErr is False; otherwise
                    ' they are prompted with Yes retrying and Cancel exiting.
                    LRetNot = "YES to continue, NO to terminate"
                    LMatch = ""
                    pOutReason = Msg
                    If Not pReportErr Then
                        fnDebug(Msg, , , True)
                    Else
                        If DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & Msg,
                            "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel, 7) Then
                            If CommonM.retB = 6 Then GoTo TryRetry
                            '    if they hit Cancel then (close the Form How?)
                            If CommonM.retB = 2 Then
                                FormMain.lblMsg.Text = "Operation Terminated (QBD393IK)"
                                GoTo fixAskRetry
                            End If
                        End If
                    End If

                End If

' Shared exit for entities that could not be added. It logs the current result and retB, then
' leaves through fixAskRetry.
CustNotFix:        '   customer still not added to QuickBooks
                thisText = "Check If Not In list here " & CheckIfNotInList & " " & retB
                fnDebug(thisText, , False, True)

                GoTo fixAskRetry
            Else
                ' When the retry block is not entered, the message is reported with QuickBooks'
                ' own severity as the prefix, or only logged when pReportErr is False.
                pOutReason = Msg
                If Not pReportErr Then
                    fnDebug(Msg, , , True)
                Else
                    DoErrorsNoReturn(Msg, UCase(Response.StatusSeverity) & vbTab & vbTab & Msg,
                            "YES to continue, NO to terminate, Cancel to cancel operation",
                            MsgBoxStyle.YesNoCancel, 7)
                    If CommonM.retB = 2 Then
                        FormMain.lblMsg.Text = "Operation Terminated (QBD9393)"
                        GoTo fixAskRetry
                    End If
                    If MyTesting Then
                        Stop
                    End If
                End If
                ' In testing mode, the response detail's EditSequence is read into LRet before
                ' exiting.
                If MyTesting Then
                    AnyRetObj = Response.Detail
                    If AnyRetObj Is Nothing Then
                        LRet = "Edit Seq blank, AnyRetObj is nothing " & StatusMessage
                        GoTo fixAskRetry
                    End If
                    QBGetVal(AnyRetObj.EditSequence, LRet)
                    GoTo fixAskRetry
                End If
                GoTo fixAskRetry
            End If

' Every retry path lands here and shows a message box before falling through to fixAskRetry.
TryRetry:
            MsgBox("Not defined Ckeck If Not in List")
        End If

' Common exit; the function returns whatever result was last assigned.
fixAskRetry:

        Exit Function

ErrHandler:
        ' The error number and description are kept in the shared Ern and Erd before being
        ' reported.
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Check If Not In List err=" & Ern & " " & Erd
        ' In testing mode, execution stops in the debugger and Resume re-runs the failing
        ' statement.
        If MyTesting Then Stop : Resume
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7)
        ' retB is set to 2 so callers see the same value that a Cancel answer leaves, and Resume
        ' fixAskRetry exits the function.
        retB = 2
        Resume fixAskRetry

    End Function

#End Region      '   end of Common Routines

End Module
