' Queries QuickBooks entities by list ID or name, adds a payee of the kind picked in the settings
' form, tests whether an account refers to Accounts Receivable or Accounts Payable, and builds a
' transfer-inventory request. The work runs through module-level state that other code shares: the
' request and response sets, Response, OREntityRetList, AccntCollection, PreferencesRet, and the
' error globals Ern, Erd, Msg and retB. The account tests only read AccntCollection, so it must be
' filled before they are called. EntityQuerySub sends its own request, but TransferInventoryAddSub
' only builds one for the caller to send.
Option Strict Off
Option Explicit On

Partial Module qbCommon



    ''' <summary>
    ''' Returns True when the response detail holds at least one entity, even if none of the four
    ''' record kinds is present. The outputs come from the last entity in the list, because each
    ''' loop pass overwrites them. pOutIsOrigCustNm is a String, so with Option Strict Off it
    ''' receives the text "True" or "False".
    ''' </summary>
    Public Function EntityQuerySub(Optional ByRef pName As String = "", Optional ByRef pListID As String = "", Optional ByRef pMatchCriterion As String = "", Optional ByRef pOutObj As Object = Nothing, Optional ByRef pOutType As Interop.QBFC16.ENOREntityRet = -1, Optional ByRef pOutRetType As Object = Nothing, Optional ByRef pOutRetTypeStr As String = "", Optional ByRef pOutOrType As String = "", Optional ByRef pOutEditSequence As String = "", Optional ByRef pOutListID As String = "", Optional ByRef pDoReverseAlso As Boolean = False, Optional ByRef pOutIsOrigCustNm As String = "", Optional ByRef pOutName As String = "", Optional ByRef pOutReason As String = "") As Boolean
        'pDoReverseAlso = true signals 2 flips pName/'s input has been flipped.  We create reverse name here and if it works then we check to see what happens.
        'If the input is returned then they match
        'if the 'reverse name's input is reversed then they ment to be names
        'if neither is reversed then someone has, in the first name, a lastname, first name format BUT so does someone else and not the same person.
        'error condition.
        Dim B As Boolean

        Dim C As String
        C = ""
        On Error GoTo E_Handler

        pOutReason = ""
        fnDebug("entity Query Sub entered " & pName, 5, False, True, True, False, False, False, 2000000, 0, "")
        Dim O As Object = Nothing
        Dim R As String
        Dim L As Short

        ' Resetting every output first means a failed or empty query never leaves values from an
        ' earlier call in the caller's variables.
        pOutObj = Nothing
        pOutRetType = -1
        pOutType = -1
        pOutOrType = ""
        pOutRetTypeStr = ""
        pOutEditSequence = ""
        pOutListID = ""
        pOutIsOrigCustNm = False
        pOutName = ""

        QBOpen("", Interop.QBFC16.ENOpenMode.omDontCare, "", False, "")

        ' RequestMsgSetE is shared, so clearing it stops requests left over from an earlier call
        ' from being sent again with this one.
        RequestMsgSetE.ClearRequests()
        RequestMsgSetE.Attributes.OnError = Interop.QBFC16.ENRqOnError.roeContinue
        EntityQuery = RequestMsgSetE.AppendEntityQueryRq()
        R = ""
        ' R stays empty unless a reversed lookup was asked for and a name was given, and later
        ' steps use an empty R to skip the reverse check.
        If pDoReverseAlso And pName <> "" Then
            R = NameReverse(pName, "")
        End If

        ' A list ID takes precedence over a name. When both are empty, no filter is added to the
        ' request.
        If Len(pListID) > 0 Then
            EntityQuery.ORListQuery.ListIDList.Add(pListID)
        ElseIf Len(pName) > 0 Then
            If Len(pMatchCriterion) > 0 Then
                ' pMatchCriterion is text cast to the enum, so it must hold a numeric
                ' ENMatchCriterion value. On this path the reversed name R is not sent.
                EntityQuery.ORListQuery.ListFilter.ORNameFilter.NameFilter.MatchCriterion.SetValue(CType(pMatchCriterion, Interop.QBFC16.ENMatchCriterion))
                EntityQuery.ORListQuery.ListFilter.ORNameFilter.NameFilter.Name.SetValue(pName)
            Else
                EntityQuery.ORListQuery.FullNameList.Add(pName)
                ' R, empty unless reversal was requested, goes to QBAddVal for the same full-name
                ' list, so one request can look up both name orders.
                QBAddVal(EntityQuery.ORListQuery.FullNameList, R, False)
            End If
        End If

        ResponseMsgSetE = QBSessionManager.DoRequests(RequestMsgSetE)
        ' Only one request was appended, so the first response is the only one read.
        Response = ResponseMsgSetE.ResponseList.GetAt(0)
        StatusCode = Response.StatusCode
        StatusMessage = Response.StatusMessage
        StatusSeverity = Response.StatusSeverity
        Msg = "entity Query Status: Code = " & StatusCode & ", Message = " & StatusMessage & ", Severity = " & StatusSeverity & vbCrLf

        O = Nothing
        OREntityRetList = Response.Detail

        fnDebug("entity Query sub Status Code=" & StatusCode & "/" & StatusMessage, 5, False, True, True, False, False, False, 2000000, 0, "")
        ' Detail is Nothing when nothing matched. B then stays False and O stays Nothing.
        If Not OREntityRetList Is Nothing Then
            fnDebug("entity Query sub Returns=" & OREntityRetList.Count, 5, False, True, True, False, False, False, 2000000, 0, "")
            ' When several entities match, each pass replaces O and pOutObj, so the last match
            ' wins. B becomes True on any pass.
            For L = 0 To OREntityRetList.Count - 1
                OREntityRet = OREntityRetList.GetAt(L)
                V = OREntityRet.ortype
                pOutOrType = V
                C = OREntityRet.Type.GetAsString
                V1 = OREntityRet.Type.GetValue
                If Not OREntityRet.CustomerRet Is Nothing Then
                    O = OREntityRet.CustomerRet
                    pOutObj = OREntityRet.CustomerRet
                ElseIf Not OREntityRet.EmployeeRet Is Nothing Then
                    O = OREntityRet.EmployeeRet
                    pOutObj = OREntityRet.EmployeeRet
                ElseIf Not OREntityRet.OtherNameRet Is Nothing Then
                    O = OREntityRet.OtherNameRet
                    pOutObj = OREntityRet.OtherNameRet
                ElseIf Not OREntityRet.VendorRet Is Nothing Then
                    O = OREntityRet.VendorRet
                    pOutObj = OREntityRet.VendorRet
                End If
                B = True
            Next
        End If

        ' O is set only when one of the customer, employee, other-name or vendor records was
        ' present.
        If O Is Nothing = False Then
            pOutEditSequence = O.EditSequence.getValue
            pOutListID = O.ListID.getValue
            ' The reverse check runs only on a single match. A stored Name equal to R, ignoring
            ' case, sets "False". One equal to pName sets "True". Any other name keeps the "False"
            ' set at the start.
            If pDoReverseAlso And R <> "" And OREntityRetList.Count = 1 Then
                C = O.Name.getValue
                'We have a reverse, we have 1 entry
                'if it matches the original then we have a clear version
                If UCase(C) = UCase(R) Then
                    pOutIsOrigCustNm = False
                ElseIf UCase(C) = UCase(pName) Then
                    pOutIsOrigCustNm = True
                End If
            End If

            ' If FullName cannot be read, the error is skipped and pOutName keeps Name. Otherwise
            ' FullName replaces it.
            On Error Resume Next
            pOutName = O.Name.getValue
            pOutName = O.FullName.getValue
            On Error GoTo E_Handler
            ' OREntityRet still refers to the last entity from the loop.
            pOutType = OREntityRet.ortype
            pOutRetType = O.Type.getValue
            pOutRetTypeStr = O.Type.GetAsString
        End If
E_Exit:
        fnDebug("Entity Query Sub Exit " & B & " " & pOutReason & " Name=" & pName & " Type=" & pOutRetTypeStr, 5, False, True, True, False, False, False, 2000000, 0, "")
        EntityQuerySub = B
        Exit Function
E_Handler:
        ' A not-in-version error resumes at the next statement. In testing, the code stops and
        ' retries the failing line. Otherwise it shows a dialog and returns B with whatever value
        ' it held.
        Ern = Err.Number
        Erd = Err.Description
        pOutReason = "Entity Query Sub Err=" & Ern & " " & Erd
        fnDebug(pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
        If Ern = qbErrNotInVer Then
            Resume Next
        ElseIf MyTesting Then
            Stop
            Resume
        Else
            pOutReason = "Unable to complete Entity Query " & vbCrLf & pOutReason
            DoErrorsNoReturnStd(pOutReason, "ERROR", "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel, 7, False, False, True, 1, False, Nothing)
            ' When retB is 2 after the dialog, the main form's label reports the abort. Either
            ' way, the code then leaves through E_Exit.
            If retB = 2 Then
                FormMain.lblMsg.Text = "Operation aborted (EQ123)"
            End If
        End If
        Resume E_Exit
    End Function


    ''' <summary>
    ''' The settings option buttons decide which kind of entity is added, checked in the order none,
    ''' other name, vendor, employee, customer. With "none", or no option checked, nothing is added
    ''' and the result is False.
    ''' </summary>
    Function AddThePayee(ByRef pName As String, Optional ByRef pOutReason As String = "") As Boolean
        Dim myb As Boolean
        On Error GoTo E_Handler
        Dim OutListId As String

        Dim O As String = ""
        Dim S As frmSettings

        ' S is the shared settings form instance, so the choice reflects whatever the user last
        ' set there.
        S = FormSettings

        ' retB is reset so an older dialog answer cannot leak into this call's error handling.
        retB = 0
        fnDebug("Add The Payee Entered " & pName, 5, False, True, True, False, False, False, 2000000, 0, "")
        If S.optAddIfErrNone.Checked Then
        ElseIf S.optAddIfErrOther.Checked Then
            O = "OtherName"
            myb = OtherNameAddFromCheckSub(pName, Nothing)
            If myb Then
                ' Only other-name additions increment counter slot 13.
                TheCountsAR(13) = TheCountsAR(13) + 1
                ' The add routines leave their result in module-level records such as
                ' OtherNameRet, and the new list ID is read from there for the log.
                OutListId = OtherNameRet.ListID.GetValue
                FormMain.DoWriteLog(pName, "", "", "", "OtherName", OutListId, OtherNameRet, "Added", "")
            End If
        ElseIf S.optAddIfErrVendor.Checked Then
            O = "Vendor"
            myb = VendorAddFromCheckSub(pName, Nothing, "", "", "")
            If myb Then
                OutListId = VendorRet.ListID.GetValue
                FormMain.DoWriteLog(pName, "", "", "", "VENDOR", OutListId, VendorRet, "Added", "")
            End If
        ElseIf S.optAddIfErrEmployee.Checked Then
            O = "Employee"
            myb = EmployeeAddFromCheckSub(pName, "", "", "", Nothing, "")
            If myb Then
                OutListId = EmployeeRet.ListID.GetValue
                FormMain.DoWriteLog(pName, "", "", "", "Employee", OutListId, EmployeeRet, "Added", "")
            End If
        ElseIf S.optAddIfErrCustomer.Checked Then
            O = "Customer"
            myb = CustomerAddFromCheckSub(pName, "", Nothing, Nothing, "")
            If myb Then
                OutListId = CustomerRet.ListID.GetValue
                FormMain.DoWriteLog(pName, "", "", "", "Customer", OutListId, CustomerRet, "Added", "")
            End If
        Else
            fnDebug("Add The payee unknown type " & pName, 5, False, True, True, False, False, False, 2000000, 0, "")
        End If
E_Exit:
        fnDebug("Add The payee exit " & myb & " " & pOutReason & " name=" & pName & " type=" & O, 5, False, True, True, False, False, False, 2000000, 0, "")
        AddThePayee = myb
        Exit Function
' Any error, in testing after retry or otherwise after the dialog, ends at E_Exit and returns myb
' as it stood.
E_Handler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Add The Payee Err=" & Ern & " " & Erd
        If MyTesting Then
            Stop
            Resume
        Else
            Msg = "An internal problem as occurred " & vbCrLf & Msg
            pOutReason = Msg
            DoErrorsNoReturnCancel(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, Nothing)
        End If
        'errors already done with:
        Resume E_Exit
    End Function






    ''' <summary>
    ''' The account matches when the upper-cased input equals either its account number or its full
    ''' name. The search stops at the first match whose type is AR or AP. A matching account of
    ''' another type still writes its type to pOutWhich as numeric text, and the search continues.
    ''' </summary>
    Public Function IsARorAP(ByVal pAccnt As String, ByRef pOutWhichAbv As String, Optional ByRef pOutWhich As String = "", Optional ByVal pUseNoOnly As Boolean = False) As Boolean
        Dim B As Boolean
        Dim t As String
        Dim s As String
        Dim n As Boolean
        Dim FullNme As String

        s = UCase(pAccnt)
        ' With no cached accounts, the function returns False.
        If AccntCollection Is Nothing Then
            Exit Function
        ElseIf AccntCollection.Count = 0 Then
            Exit Function
        End If

        If Not (PreferencesRet Is Nothing) Then
            If Not (PreferencesRet.AccountingPreferences Is Nothing) Then
                ' Account numbers are compared only when the company preferences report that
                ' numbers are in use.
                n = PreferencesRet.AccountingPreferences.IsUsingAccountNumbers.GetValue
            End If
        End If

        L4 = 0
        For Each AccountRet In AccntCollection
            If n Then
                QBGetVal(AccountRet.AccountNumber, t, False, False, False)
                ' A run of dashes replaces a missing or unused number, so in practice only the
                ' full name can match.
                If t = "" Then t = "----------------------------------------------------------------------"

            Else
                t = "----------------------------------------------------------------------"
            End If
            FullNme = UCase(AccountRet.FullName.GetValue)
            If s = t OrElse s = FullNme Then
                pOutWhich = AccountRet.AccountType.GetValue
                If AccountRet.AccountType.GetValue = Interop.QBFC16.ENAccountType.atAccountsReceivable Then
                    B = True
                    pOutWhichAbv = "AR"
                    Exit For
                ElseIf AccountRet.AccountType.GetValue = Interop.QBFC16.ENAccountType.atAccountsPayable Then
                    B = True
                    pOutWhichAbv = "AP"
                    Exit For
                End If
            End If

            ' L4 is module-level. On an AR or AP match it holds that account's position in the
            ' collection, otherwise the number of accounts scanned.
            L4 = L4 + 1
        Next
        IsARorAP = B
    End Function

    ''' <summary>
    ''' Unlike IsARorAP, this compares the short Name rather than FullName. It only reports True for
    ''' an Accounts Receivable match.
    ''' </summary>
    Public Function ISAR(ByVal pAccnt As String) As Boolean
        Dim B As Boolean
        Dim t As String
        Dim s As String
        Dim n As Boolean

        s = UCase(pAccnt)
        If AccntCollection Is Nothing Then
            Exit Function
        ElseIf AccntCollection.Count = 0 Then
            Exit Function
        End If

        ' For QBOE, preferences are not read, so n stays False and only names are compared.
        If Not DoingQBOE Then
            If Not (PreferencesRet Is Nothing) Then
                If Not (PreferencesRet.AccountingPreferences Is Nothing) Then
                    n = PreferencesRet.AccountingPreferences.IsUsingAccountNumbers.GetValue
                End If
            End If
        End If
        s = UCase(pAccnt)
        For Each AccountRet In AccntCollection
            If n Then
                QBGetVal(AccountRet.AccountNumber, t, False, False, False)
                If t = "" Then t = "----------------------------------------------------------------------"
            Else
                t = "----------------------------------------------------------------------"
            End If
            ' Or evaluates both sides, so Name is read even when the number already matched.
            If s = t Or s = UCase(AccountRet.Name.GetValue) Then
                If AccountRet.AccountType.GetValue = Interop.QBFC16.ENAccountType.atAccountsReceivable Then
                    B = True
                    Exit For
                End If
            End If
        Next
        ISAR = B
    End Function


    ''' <summary>
    ''' This mirrors ISAR, using the short Name, but reports True only for an Accounts Payable
    ''' account.
    ''' </summary>
    Public Function ISAP(ByVal pAccnt As String) As Boolean
        Dim B As Boolean
        Dim t As String
        Dim s As String
        Dim n As Boolean
        s = UCase(pAccnt)
        If AccntCollection Is Nothing Then
            Exit Function
        ElseIf AccntCollection.Count = 0 Then
            Exit Function
        End If
        If Not DoingQBOE Then
            If Not (PreferencesRet Is Nothing) Then
                If Not (PreferencesRet.AccountingPreferences Is Nothing) Then
                    n = PreferencesRet.AccountingPreferences.IsUsingAccountNumbers.GetValue
                End If
            End If
        End If
        s = UCase(pAccnt)
        For Each AccountRet In AccntCollection
            If n Then
                QBGetVal(AccountRet.AccountNumber, t, False, False, False)
                If t = "" Then t = "----------------------------------------------------------------------"
            Else
                t = "----------------------------------------------------------------------"
            End If

            ' A name or number match on an account that is not payable does not stop the loop, so
            ' a later account with the same key can still match.
            If s = t Or s = UCase(AccountRet.Name.GetValue) Then
                If AccountRet.AccountType.GetValue = Interop.QBFC16.ENAccountType.atAccountsPayable Then
                    B = True
                    Exit For
                End If
            End If
        Next
        ISAP = B
    End Function

    Public Function IsItAR(ByVal pAccnt As String, ByVal pWhich As Interop.QBFC16.ENAccountType, Optional ByRef pOutWhichStr As String = "", Optional ByRef pOutWhichType As Interop.QBFC16.ENAccountType = -1, Optional ByRef pOutAccountRet As Interop.QBFC16.IAccountRet = Nothing) As Boolean
        ' The pWhich argument is ignored here, and Accounts Receivable is always the type tested.
        IsItAR = IsItARorAP(pAccnt, Interop.QBFC16.ENAccountType.atAccountsReceivable, pOutWhichStr, pOutWhichType, pOutAccountRet)
    End Function
    Public Function IsItAP(ByVal pAccnt As String, ByVal pWhich As Interop.QBFC16.ENAccountType, Optional ByRef pOutWhichStr As String = "", Optional ByRef pOutWhichType As Interop.QBFC16.ENAccountType = -1, Optional ByRef pOutAccountRet As Interop.QBFC16.IAccountRet = Nothing) As Boolean
        ' The pWhich argument is ignored here, and Accounts Payable is always the type tested.
        IsItAP = IsItARorAP(pAccnt, Interop.QBFC16.ENAccountType.atAccountsPayable, pOutWhichStr, pOutWhichType, pOutAccountRet)
    End Function

    Public Function IsItARorAP(ByVal pAccnt As String, ByVal pWhich As Interop.QBFC16.ENAccountType, Optional ByRef pOutWhichStr As String = "", Optional ByRef pOutWhichType As Interop.QBFC16.ENAccountType = -1, Optional ByRef pOutAccountRet As Interop.QBFC16.IAccountRet = Nothing) As Boolean
        'When you call this, set pWhich=-1 to NOT restrict it.  In that case, the AR might be ttype AP, and the AP could be type AR, 
        'it is up to the caller to verify these.
        Dim B As Boolean
        Dim n As Integer
        Dim T As String
        T = ""
        n = 0
        ' Only full names are compared, and the search stops at the first full-name match,
        ' whatever its type.
        For Each pOutAccountRet In AccntCollection
            T = pOutAccountRet.FullName.GetValue.ToUpper
            If UCase(pAccnt) = T Then
                pOutWhichStr = pOutAccountRet.AccountType.GetAsString
                pOutWhichType = pOutAccountRet.AccountType.GetValue

                ' With pWhich set to a real type, the result is True only when the first full-name
                ' match has that type. For example, asking for receivable but matching a payable
                ' account gives False.
                If pWhich = pOutWhichType Then
                    B = True
                End If
                ' With a negative pWhich, the first full-name match gives True when it is AR or
                ' AP, and False for any other type.
                If pWhich < 0 Then
                    If pOutWhichType = Interop.QBFC16.ENAccountType.atAccountsPayable Or pOutWhichType = Interop.QBFC16.ENAccountType.atAccountsReceivable Then
                    Else
                        GoTo GoodBye
                    End If
                Else
                    GoTo GoodBye
                End If
                B = True
                GoTo GoodBye

            End If
            n = n + 1
        Next
GoodBye:

        IsItARorAP = B
    End Function

    ''' <summary>
    ''' Builds the transfer request in RequestMsgSetIA without sending it, and returns True once it
    ''' is built; the caller must run DoRequests.
    ''' </summary>
    Public Function TransferInventoryAddSub(ByVal pFrom As String, ByVal pTo As String, Optional ByVal pDate As String = "", Optional ByVal pRefNo As String = "", Optional ByVal pClass As String = "", Optional ByRef pOutReason As String = "") As Boolean
        Dim C As String

        On Error GoTo E_Handler
        C = "Transfer Inventory Add Sub Entry " & pFrom & "///" & pTo

        fnDebug(C, 5, False, True, True, False, False, False, 2000000, 0, "")

        Doing = "L"
        ' RequestMsgSetIA is shared and cleared here, so an earlier unsent request is discarded.
        RequestMsgSetIA.ClearRequests()
        TransferInventoryAdd = RequestMsgSetIA.AppendTransferInventoryAddRq
        ' The sites are set by full name, so pFrom and pTo must be the site names as QuickBooks
        ' holds them.
        TransferInventoryAdd.FromInventorySiteRef.FullName.SetValue(pFrom)
        TransferInventoryAdd.ToInventorySiteRef.FullName.SetValue(pTo)

        QBSetVal(TransferInventoryAdd.RefNumber, pRefNo, False, False, False, "", True, CurrencyPurchaseFormat, "")

        QBSetVal(TransferInventoryAdd.TxnDate, pDate, False, False, False, "", True, CurrencyPurchaseFormat, "")


        ' True is set only after every field is filled. An error before this point jumps to the
        ' handler and the function returns False.
        TransferInventoryAddSub = True
E_Exit:
        C = "Transfer Inventory Add Sub Exit " & TransferInventoryAddSub & " " & pOutReason
        fnDebug(C, 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function
E_Handler:
        ' In testing, the code stops and retries the failing line. Otherwise the message goes into
        ' pOutReason, a dialog is shown, and the function returns False.
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Transfer Inventory Add Sub Err=" & Ern & " " & Erd
        If MyTesting Then
            Stop
            Resume
        Else
            pOutReason = Msg
            DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        End If
        'errors already done with:
        Resume E_Exit
    End Function

End Module
