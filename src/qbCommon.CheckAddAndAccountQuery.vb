' Builds and sends QuickBooks requests through the QBFC16 interop for three jobs: preparing a
' check-add request, querying accounts, and querying company details. The functions share
' module-level state rather than returning rich results: the request and response message sets,
' retB for the user's dialog answer, WhereAT as a progress marker for error text, and Ern, Erd and
' Msg for error details. CheckAddSub only fills the CheckAdd request in RequestMsgSetPurchase and
' never sends it. AccountQuerySub opens a session, sends its query and gathers matches into
' AccntCollection. CompanyQuerySub passes QBCountry to ParseCompanyQueryRs; CheckAddSub reads
' QBCountry when it works out the memo length limit.
Imports Interop.QBFC16

Partial Module qbCommon
    '=======================================================================[qbCommon]
    '

    'Common Globals

    '============================ QB Related Defs

    Public Function CheckAddSub(pName As String, ByRef pDate As String, Optional pRefNo As String = "", Optional pAddrAR() As String = Nothing, Optional pMemo As String = "", Optional pAccntFrom As String = "",
    Optional pToPrint As Boolean = True, Optional ByRef pOutReason As String = "") As Boolean
        ' Any error that is not a version-unsupported field ends at e1 through ErrorHandler, so
        ' the function returns False unless it reaches the assignment just before e1.
        On Error GoTo ErrorHandler
        '
        Dim i As Integer
        Dim QBEdition As ENQuickBooksEdition
        Dim s As String
        Dim t As String
        Dim z As MsgBoxStyle
        Dim w As Short
        Dim a As Boolean
        Dim b As Boolean
        Dim c As Boolean
        Dim d As Boolean
        '
        If pAccntFrom = "" Then
            ' The message is built from the globals TheName, TheRefNo and TheDate, not from this
            ' function's parameters.
            pOutReason = "From Account (i.e. Bank) is missing Name=" & TheName & " RefNo=" & TheRefNo & " Date=" & TheDate & " Record#=" & InCntWorkingOn
            s = "ERROR" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason
            t = "Hit yes to Enter Account Now, No to Skip, Cancel to abort import"
            z = MsgBoxStyle.YesNo
            w = 7
            a = False
            b = False
            c = True
            d = False
            CommonM.DoErrorsNoReturnCancelStop(pOutReason, s, t, z, w, a, b, c, d)
            ' retB holds the button the user chose in the dialog. Cancel and No both return False,
            ' and Yes asks for the account name.
            If retB = vbCancel Then
                GoTo e1
            ElseIf retB = vbYes Then
                ' InputBox returns an empty string on Cancel, so the loop keeps prompting until a
                ' non-empty name is typed.
                Do While pAccntFrom = ""
                    pAccntFrom = InputBox("Enter the transaction account for this check")
                Loop
                t = "INFO" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & "Now using account=" & pAccntFrom
                CommonM.WriteLog(t, False)
                SkipSPLs = False
            Else
                GoTo e1
            End If
        End If

        ' The purchase request set is cleared after opening, so it holds only this one CheckAdd
        ' request.
        QBOpen("", ENOpenMode.omDontCare, "", False, "")
        '
        RequestMsgSetPurchase.ClearRequests()
        ' CheckAdd is module state, so the filled request is still reachable after this function
        ' returns.
        CheckAdd = RequestMsgSetPurchase.AppendCheckAddRq()
        '
        If pDate <> "" Then
            If Not IsDate(pDate) Then
                Msg = "Invalid Check date " & pDate & ", row=" & InCntWorkingOn
                s = "ERROR" & vbTab & InCntWorkingOn & vbTab & vbTab & Msg
                t = "YES to continue, NO to terminate"
                z = MsgBoxStyle.YesNo
                w = 7
                a = False
                b = False
                c = True
                d = False
                '
                CommonM.DoErrorsNoReturn(Msg, s, t, z, w, a, b, c, d)
                SkipSPLs = True
            End If
        End If
        ' A failed date set aborts only when the user chose Cancel. Any other failure carries on
        ' with the remaining fields.
        If Not QBSetVal(CheckAdd.TxnDate, pDate, False, False, False, "", True, CurrencyPurchaseFormat, pOutReason) Then
            If retB = vbCancel Then GoTo e1
        End If
        '
        QBSetVal(CheckAdd.AccountRef.FullName, pAccntFrom)

        QBSetVal(CheckAdd.PayeeEntityRef.FullName, pName)
        ' pRefNo is ignored when pToPrint is True.
        If pToPrint = False Then
            QBSetVal(CheckAdd.RefNumber, pRefNo)
        End If
        '
        If IsArray(pAddrAR) Then
            i = 0
            With CheckAdd.Address
                QBSetVal(CheckAdd.Address.Addr1, pAddrAR(i))
                i = i + 1
                QBSetVal(CheckAdd.Address.Addr2, pAddrAR(i))
                i = i + 1
                QBSetVal(CheckAdd.Address.Addr3, pAddrAR(i))
                i = i + 1
                QBSetVal(CheckAdd.Address.Addr4, pAddrAR(i))
                i = i + 1
                QBSetVal(CheckAdd.Address.Addr5, pAddrAR(i))
                i = i + 1
                QBSetVal(CheckAdd.Address.City, pAddrAR(10))
                i = i + 1
                QBSetVal(CheckAdd.Address.State, pAddrAR(11))
                i = i + 1
                QBSetVal(CheckAdd.Address.PostalCode, pAddrAR(12))
                i = i + 1
                QBSetVal(CheckAdd.Address.Country, pAddrAR(13))
                i = i + 1
                QBSetVal(CheckAdd.Address.Note, pAddrAR(14))
                i = i + 1
            End With
        End If
        '
        On Error GoTo MEMOerror
        ' The memo is set under its own handler, so a rejected memo goes to MEMOerror instead of
        ' the general handler.
        QBSetVal(CheckAdd.Memo, pMemo)
        On Error GoTo ErrorHandler
        ' This line is reached only if the memo succeeded. Every MEMOerror path exits first,
        ' leaving IsToBePrinted unset and the result False.
        CheckAdd.IsToBePrinted.SetValue(pToPrint)
        '
        CheckAddSub = True
e1:
        Exit Function
        '
MEMOerror:
        'Find max length of memo field
        If Err.Number = &H80040304 Then
            ' The edition defaults to Pro. Online wins when DoingQBOE is set; otherwise CA maps to
            ' Canada, UK to UK, US keeps Pro, and any other country gets Custom.
            QBEdition = ENQuickBooksEdition.qbProEdition
            If DoingQBOE Then
                QBEdition = ENQuickBooksEdition.qbOnlineEdition
            ElseIf QBCountry = "US" Then
                'ok stick with qbProEdition
            ElseIf QBCountry = "CA" Then
                QBEdition = ENQuickBooksEdition.qbCanadaEdition
            ElseIf QBCountry = "UK" Then
                QBEdition = ENQuickBooksEdition.qbUKEdition
            Else
                QBEdition = ENQuickBooksEdition.qbCustomEdition
            End If
            '
            On Error Resume Next
            ' The limit is tried per edition first, then without an edition. If both calls fail, i
            ' becomes -3.
            i = CheckAdd.Memo.GetMaxLengthByEdition(QBEdition)
            Ern = Err.Number
            Erd = Err.Description
            If Ern Then
                Err.Clear()
                i = CheckAdd.Memo.GetMaxLength()
                Ern = Err.Number
                Erd = Err.Description
                If Ern Then
                    i = -3
                End If
            End If
            On Error GoTo ErrorHandler
            '
        Else
            ' After the user answers the dialog, the function exits and returns False.
            Msg = "Program error in Check Add Sub MEMO, err=" & Err.Number & " " & Err.Description & " row=" & InCntWorkingOn
            s = "CRITICAL" & vbTab & InCntWorkingOn & vbTab & Msg
            t = "YES to continue, NO to terminate"
            z = MsgBoxStyle.YesNo
            w = 7
            a = False
            b = False
            c = True
            d = False
            CommonM.DoErrorsNoReturn(Msg, s, t, z, w, a, b, c, d)
        End If
        ' This exit keeps the memo path from falling through into ErrorHandler.
        Exit Function

ErrorHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Check Add Sub Err=" & Ern & " " & Erd & " " & WhereAT
        ' A field this QuickBooks version lacks is skipped: Resume Next continues after the
        ' failing statement and leaves that field unset.
        If Ern = qbErrNotInVer Then Resume Next
        ' In testing, the debugger breaks and Resume retries the same statement.
        If MyTesting Then
            Debugger.Break()
            Resume
        End If
        '
        Msg = "An internal errors has prevented this check from being imported " & vbCrLf & vbCrLf & Msg
        s = "ERROR" & vbTab & vbTab & vbTab & Msg
        t = "YES to continue, NO to terminate, Cancel to cancel operation"
        z = MsgBoxStyle.YesNo
        w = 7
        c = False
        a = False
        b = True
        CommonM.DoErrorsNoReturnCancel(Msg, s, t, z, w, c, a, b)
        ' On Cancel, the main form's status label shows the message. In every case execution
        ' resumes at e1 and returns False.
        If retB = vbCancel Then
            FormMain.lblMsg.Text = "Canceled (CAS008421) " & Msg
        End If
        Resume e1

    End Function
    ''' <summary>
    ''' Looks up accounts by ListID, by full name, or lists all active accounts when neither is
    ''' given. It returns True once any account passes the type filter. pOutRet and pOutType end up
    ''' describing the last account added.
    ''' </summary>
    Public Function AccountQuerySub(Optional ByRef pName As String = "", Optional ByRef pType As String = "",
    Optional ByRef pIncludedElements As String = "FullName,Name,Desc,AccountType,IsActive,ParentRef,ListID,EditSequence,AccountNumber,",
    Optional ByRef pUseIncludedElements As Boolean = True, Optional pReportErr As Boolean = True, Optional pListID As String = "", Optional pGetThisAccntNdx As Boolean = False,
    Optional ByRef pOutType As ENAccountType = Nothing, Optional ByRef pOutRet As IAccountRet = Nothing, Optional ByRef pOutReason As String = "") As Boolean

        On Error GoTo ErrorHandler
        ' retB is reset so an earlier dialog answer does not linger.
        retB = 0
        pOutReason = ""
        '
        Dim i As Integer
        Dim j As Integer
        '
        Dim s As String
        Dim AccntName As String
        Dim t As Long

        Dim AddElements() As String
        '
        Dim QueryReq As IAccountQuery
        Dim ResponseList As IResponseList
        Dim z As Short
        Dim y As Short
        Dim AccountRets As IAccountRetList
        Dim xyz As String
        '
        Dim AccntType As String
        '
        fnDebug("Account Query Sub Entered ", 5)
        '
        WhereAT = "AQD, Entry"
        ' pOutType stays -3 and pOutRet stays Nothing when nothing matches.
        pOutType = -3
        pOutRet = Nothing
        '
        s = pIncludedElements
        '
        QBOpen("", ENOpenMode.omDontCare, "", False, "")
        '
        WhereAT = "AQD, AFTER OPEN "
        '
        If pName = "" And pListID = "" Then
            ' A full listing starts AccntCollection afresh. Lookups by name or ListID append to
            ' whatever the collection already holds.
            WhereAT = "AQD, Col clear "
            CollectionClear(AccntCollection)
            GoTo ColClrDone
            On Error GoTo ErrorHandler
            Resume ColClrDone
ColClrDone:
            AccntCollection = New Collection
        End If
        '
        RequestMsgSetQ.ClearRequests()
        ' roeContinue lets later requests in the set run even if one fails.
        RequestMsgSetQ.Attributes.OnError = ENRqOnError.roeContinue
        '
        QueryReq = RequestMsgSetQ.AppendAccountQueryRq
        '
        WhereAT = "AQD, 11111 "
        '
        If pIncludedElements <> "" Then
            ' The element list is split on commas, and the loop stops at the first empty entry.
            ' The default string ends in a comma, so "FullName,Name," splits into "FullName",
            ' "Name" and "", and only two elements are added.
            If pUseIncludedElements Then
                If Not IncludeRetElNOTSupported Then
                    AddElements = Split(s, ",")
                    j = UBound(AddElements)
                    Ern = 0
                    For i = 0 To j
                        If AddElements(i) = "" Then Exit For
                        QueryReq.IncludeRetElementList.Add(AddElements(i))
                        ' Ern was zeroed before the loop. If Add raises qbErrNotInVer,
                        ' ErrorHandler sets Ern and resumes here, so the loop stops adding
                        ' elements.
                        If Ern Then
                            Exit For
                        End If
                    Next i
                End If
            End If
        End If
        '
        'ex: <ns0:ORAccountListQuery><ns0:AccountListFilter><ns0:ActiveStatus>ActiveOnly</ns0:ActiveStatus></ns0:AccountListFilter></ns0:ORAccountListQuery>
        '
        If pListID <> "" Then
            ' ListID takes precedence over name. With neither set, the filter asks for active
            ' accounts only.
            QueryReq.ORAccountListQuery.ListIDList.Add(pListID)

        ElseIf pName <> "" Then
            QueryReq.ORAccountListQuery.FullNameList.Add(pName)
        Else
            QueryReq.ORAccountListQuery.AccountListFilter.ActiveStatus.SetValue(ENActiveStatus.asActiveOnly)
        End If

        WhereAT = "AQD, Do it "
        '
        ResponseMsgSetQ = QBSessionManager.DoRequests(RequestMsgSetQ)
        ' Only the first response's status is checked here and copied into StatusCode and
        ' StatusMessage.
        Response = ResponseMsgSetQ.ResponseList.GetAt(0)
        StatusCode = Response.StatusCode
        StatusMessage = Response.StatusMessage
        Msg = Response.Type.GetAsString & " Status: Code = " & Response.StatusCode & ", Message = " & Response.StatusMessage _
                & ", Severity = " & Response.StatusSeverity & vbCrLf
        '
        WhereAT = "AQD, Done  " & StatusCode & " " & StatusMessage
        '
        If Response.StatusCode <> 0 AndAlso DoingQBOE = False AndAlso StatusCode <> 530 Then
            ' The permission wording is prefixed only for status 3260 with that message text.
            If StatusCode = 3260 And InStr(LCase(StatusMessage), "insufficient permission") Then
                Msg = "You do not have permission to access to the accounts, the accounts settings cannot be checked" & vbCrLf & vbCrLf & Msg
            End If
            fnDebug(Msg)
            fnDebug("ResponseXML " & ResponseMsgSetQ.ToXMLString())
            fnDebug("RequestXML " & RequestMsgSetQ.ToXMLString())
            bAccountPermissionsErr = True
            If frmInternal.chkDontAskAgainAccountQueryWarning.Checked Then
                FormMain.lblMsg.Text = "Insufficient permissions to access accounts"
            Else
                GoTo e1
            End If
        End If
        '
        ResponseList = ResponseMsgSetQ.ResponseList
        '
        WhereAT = "AQD, Good Processing "
        '
        For i = 0 To ResponseList.Count - 1
            Response = ResponseList.GetAt(i)
            ' Status 530 counts as success only under the online edition.
            If Response.StatusCode = 0 OrElse (Response.StatusCode = 530 And DoingQBOE) Then
                If Not Response.Detail Is Nothing Then
                    z = CShort(Response.Type.GetValue())
                    If z = ENResponseType.rtAccountQueryRs Then
                        AccountRets = Response.Detail
                        For y = 0 To AccountRets.Count - 1
                            WhereAT = "AQD, Doing  " & y
                            ' t counts every returned account, including ones the type filter
                            ' later drops, and is reported in the exit log.
                            t = t + 1
                            AccountRet = AccountRets.GetAt(y)
                            AccntName = AccountRet.Name.GetValue
                            xyz = AccountRet.FullName.GetValue
                            If xyz <> "" Then
                                If pGetThisAccntNdx Then
                                    ' ThisAccntNdx is overwritten for each account with a full
                                    ' name, so it ends holding the index of the last one.
                                    ThisAccntNdx = GetThisAccntNdx(xyz, "", False, False, Nothing, "")
                                End If
                            End If
                            '
                            If Len(pType) > 0 Then
                                ' If reading the type raises an error, AccntType stays empty,
                                ' which never equals a non-empty pType, so that account is
                                ' skipped.
                                AccntType = ""
                                On Error Resume Next
                                AccntType = AccountRet.AccountType.GetAsString
                                On Error GoTo ErrorHandler
                                If AccntType <> pType Then Continue For
                            End If
                            ' The result is set before the type is read. If the read fails, the
                            ' function still returns True, but this account is neither collected
                            ' nor returned in pOutRet.
                            AccountQuerySub = True
                            WhereAT = "AQD, looking good  " & y & " " & AccntName
                            On Error Resume Next
                            pOutType = AccountRet.AccountType.GetValue
                            Ern = Err.Number
                            Erd = Err.Description
                            On Error GoTo ErrorHandler
                            If Ern Then
                                s = "QuickBooks Common Getting error on account type for account=" & AccntName & " err=" & Ern & " " & Erd
                                fnDebug(s)
                            Else
                                If AccntCollection Is Nothing Then AccntCollection = New Collection
                                ' Repeated name or ListID lookups can add the same account to the
                                ' collection more than once.
                                AccntCollection.Add(Item:=AccountRet)
                                pOutRet = AccountRet
                                WhereAT = "AQD, looking good  and done " & y & " " & AccntName
                                Continue For
                            End If

                        Next y
                    End If
                End If
            End If
        Next i
e1:
        ' The exit log records the result, the reason and the number of accounts seen.
        s = "Account Query Sub Exit " & AccountQuerySub & " " & pOutReason & " cnt=" & t
        fnDebug(s)
        Exit Function
        '
ErrorHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Account Query Sub Err=" & Ern & " " & Erd & " Where=" & WhereAT
        ' In testing, a qbErrNotInVer error resumes with the next statement, while any other error
        ' breaks into the debugger and retries.
        If MyTesting Then
            If Ern Then
                If Ern = qbErrNotInVer Then Resume Next
            End If
            Debugger.Break()
            Resume
        End If
        If Ern = qbErrNotInVer Then Resume Next
        '
        s = "ERROR" & vbTab & vbTab & vbTab & vbTab & Msg
        ' After reporting, the function returns whatever result was already set, so an error
        ' raised after a match still returns True, with pOutReason holding the message.
        DoErrorsNoReturn(Msg, s, "YES to continue, NO to terminate")
        pOutReason = Msg
        Resume e1
    End Function
    ''' <summary>
    ''' Sends a company query on the shared query request set and hands the response to
    ''' ParseCompanyQueryRs. It does not call QBOpen or check the status, and it returns True
    ''' whenever no error is raised.
    ''' </summary>
    Public Function CompanyQuerySub() As Boolean
        '
        RequestMsgSetQ.ClearRequests()
        CompanyQuery = RequestMsgSetQ.AppendCompanyQueryRq()
        RequestMsgSetQ.Attributes.OnError = ENRqOnError.roeContinue
        '
        ResponseMsgSetQ = QBSessionManager.DoRequests(RequestMsgSetQ)
        '
        ParseCompanyQueryRs(ResponseMsgSetQ, QBCountry, "")
        '
        CompanyQuerySub = True
    End Function

End Module
