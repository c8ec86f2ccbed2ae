' Builds and runs QBFC requests through the shared QBSessionManager and module-level request and
' response sets: a transaction query filtered by type, entity ListID, reference number,
' modified-date range and ship method; a prompt that helps install the QBFC runtime; and the
' addition of a customer message. Each request function clears its own request set, appends one
' request, calls DoRequests and then reads the responses, leaving status in module-level fields
' such as Response and Msg. TransactionQuerySub calls QBOpen before building its request, and as
' it walks the results it fills the caller's collection and the shared TxnID. Runtime errors jump
' to a handler in each function. Under MyTesting the handler stops and retries the failing line;
' otherwise it reports the error and hands back False or a reason in pOutReason.
Partial Module qbCommon


    Public Function TransactionQuerySub(Optional ByRef pName As String = "", Optional ByRef pRefNo As String = "", Optional ByRef pGetLines As Boolean = True,
                                       Optional ByRef pShipMeth As String = "", Optional ByRef pTxnID As String = "", Optional ByRef pGetLinked As Boolean = True,
                                       Optional ByRef pFromTxnTxnDate As String = "", Optional ByRef pToTxnDate As String = "",
                                       Optional ByRef pFromTxnModDate As String = "", Optional ByRef pFromTxnModTime As String = "",
                                       Optional ByRef pToModDate As String = "", Optional ByRef pToModTime As String = "",
                                       Optional ByRef pFromTxnRefNo As String = "", Optional ByRef pToRefNo As String = "",
                                       Optional ByRef pAccnt As String = "", Optional ByRef pPaidStatus As String = "",
                                       Optional ByRef pTypesAR() As Interop.QBFC16.ENTxnTypeFilter = Nothing,
                                       Optional ByRef pTrnsCol As Collection = Nothing, Optional ByRef pLinesCol As Object = Nothing,
                                       Optional ByRef pLinkedCol As Object = Nothing, Optional ByRef pDoCol As Boolean = False,
                                       Optional ByRef pListID As String = "", Optional ByRef pOutReason As String = "") As Boolean
        'no REQUEST  since more than 1 query may be used to read QBs
        Dim ndx As Integer
        Dim invNdx As Object
        Dim RetList As Interop.QBFC16.ITransactionRetList
        Dim bOK As Boolean
        Dim FromTxnModDate As String
        Dim IsOK As Boolean
        Dim ToTxnModDate As String
        Dim IDT As Object
        Dim ss As String
        Dim s As Object
        Dim xShipMeth As String

        On Error GoTo TransactionQuerySubError

        ss = "Transaction Query Sub " & pName & ", " & pRefNo & ", " & pFromTxnModDate & "-" & pToModDate & ", " & MyTesting
        fnDebug(ss)

        ' The collection is emptied only when pDoCol is set, so with pDoCol False a caller's
        ' pTrnsCol is neither cleared nor filled.
        If pDoCol Then CollectionClear(pTrnsCol)

        QBOpen()

        ' RequestMsgSetTQ is shared module state, so earlier requests must be cleared before
        ' exactly one TransactionQueryRq is appended; the response is later read from index 0.
        RequestMsgSetTQ.ClearRequests()
        RequestMsgSetTQ.Attributes.OnError = CType(1, Interop.QBFC16.ENRqOnError)
        TransactionQuery = RequestMsgSetTQ.AppendTransactionQueryRq()
        TransactionFilter = TransactionQuery.ORTransactionQuery.TransactionFilter
        ' Each supplied enum value is added to the type filter list; with no array, no type filter
        ' is added.
        If IsArray(pTypesAR) Then
            TransactionTypeFilter = TransactionQuery.ORTransactionQuery.TransactionFilter.TransactionTypeFilter
            If IsArray(pTypesAR) Then
                For ndx = 0 To UBound(pTypesAR)
                    QBAddVal(TransactionTypeFilter.TxnTypeFilterList, pTypesAR(ndx), False)
                Next
            End If
        End If
        ' The ListID and RefNo filters are both added whether or not they hold a value.
        QBAddVal(TransactionFilter.TransactionEntityFilter.ORTransactionEntityFilter.ListIDList, pListID, False)
        QBAddVal(TransactionFilter.ORTransactionRefNumberFilter.RefNumberList, pRefNo, False)
        ' Both dates must be present for this check. For example, a From of 3/10 and a To of 3/1
        ' ask the user, and choosing No calls CloseEnd.
        If Len(pFromTxnModDate) > 0 And Len(pToModDate) > 0 Then
            If CDate(pFromTxnModDate) > CDate(pToModDate) Then
                Msg = "From Date (" & pFromTxnModDate & ")> To Date (" & pToModDate & "), only From Date used. Click YES to Continue NO to terminate. "
                fnDebug(Msg)
                retB = MsgBox(Msg & "YES to continue, NO to terminate",
                             vbApplicationModal + vbYesNo, "TransImporter4")
                If retB = vbNo Then
                    CloseEnd()
                End If
                ' pToModDate is ByRef, so the caller's To date is overwritten too. The range then
                ' collapses to the From date, for example 3/10 to 3/10.
                pToModDate = pFromTxnModDate
            End If
        End If

        If pFromTxnModDate <> "" Or pToModDate <> "" Then
            If pFromTxnModDate <> "" Then
                ' B is True while only a date is given and becomes False once a time is merged in
                ' through GetDateTimeDBFormat. It is passed as the second SetValue argument for
                ' both ends of the range.
                B = True
                FromTxnModDate = pFromTxnModDate
                If pFromTxnModTime <> "" Then
                    B = False
                    FromTxnModDate = GetDateTimeDBFormat(pFromTxnModDate, pFromTxnModTime)
                End If
                TransactionQuery.ORTransactionQuery.TransactionFilter.TransactionModifiedDateRangeFilter.ORTransactionModifiedDateRangeFilter _
                                   .ModifiedDateRange.FromModifiedDate.SetValue(CDate(FromTxnModDate), B)
                ' A To date is applied only when a From date is present. A To date given alone
                ' adds no date filter.
                If pToModDate <> "" Then
                    If pToModDate <> "" Then
                        B = True
                        ToTxnModDate = pToModDate
                        If pToModTime <> "" Then
                            B = False
                            ToTxnModDate = GetDateTimeDBFormat(pToModDate, pToModTime)
                        End If
                        TransactionQuery.ORTransactionQuery.TransactionFilter.TransactionModifiedDateRangeFilter.ORTransactionModifiedDateRangeFilter _
                                          .ModifiedDateRange.ToModifiedDate.SetValue(CDate(ToTxnModDate), B)
                    End If
                End If
            End If
        End If
        fnDebug("Journal Entry Query sub Do Requenst " & vbCrLf & s)

        On Error GoTo TransactionQuerySubError
        ' A runtime error from DoRequests, such as a failed session, goes to the handler. Error
        ' statuses from the query come back in the response instead.
        ResponseMsgSetTQ = QBSessionManager.DoRequests(RequestMsgSetTQ)
        rsList = ResponseMsgSetTQ.ResponseList
        Response = rsList.GetAt(0)
        StatusCode = Response.StatusCode
        StatusMessage = Response.StatusMessage
        StatusSeverity = Response.StatusSeverity

        If (StatusCode <> 0) Then
            ' Codes 1 and 500 are logged as an empty result without a message box. Any other
            ' nonzero code shows a box unless its severity is warn.
            If Response.StatusCode = 1 Or Response.StatusCode = 500 Then
                Msg = "No Transactions were found within  range"
                fnDebug("Transaction Query Sub " & Msg)
            Else
                Msg = "Error occured.  Status Code = " & Response.StatusCode & ", Status Message = " & Response.StatusMessage & ", Status Severity = " & Response.StatusSeverity
                If LCase(Response.StatusSeverity) = "warn" Then GoTo AllDone
                MsgBox(Msg, vbExclamation, "Message from QuickBooks")
            End If
AllDone:
            ' Every nonzero status ends here with bOK still False and the code and message in
            ' pOutReason.
            pOutReason = "Bad Status " & StatusCode & " " & StatusMessage
            GoTo EarlyExit
        End If

        RetList = Response.Detail
        fnDebug("Transaction Query Sub count=" & RetList.Count)
        For invNdx = 0 To RetList.Count - 1
            ' bOK becomes True as soon as any transaction is returned, even if the ship-method
            ' filter then skips every one. An empty list leaves the result False.
            bOK = True
            fnDebug("invndx=" & invNdx)

            TransactionRet = RetList.GetAt(invNdx)
            ' Transactions whose ship method differs from pShipMeth, compared case-insensitively,
            ' are skipped and never collected.
            If Len(pShipMeth) > 0 Then
                QBGetValFN(CObj(TransactionRet).ShipMethodRef, xShipMeth, False)
                If UCase(xShipMeth) <> UCase(pShipMeth) Then
                    GoTo NextInvLoop
                End If
            End If
            ' When neither a RefNo nor a TxnID was given, the shared TxnID is overwritten on each
            ' pass, so it ends up holding the last transaction's ID.
            If Len(pRefNo) = 0 And Len(pTxnID) = 0 Then
                TxnID = TransactionRet.TxnID.GetValue
            End If

            If pDoCol Then
                pTrnsCol.Add(TransactionRet)
            End If

NextInvLoop:
        Next

EarlyExit:
        fnDebug("Transaction Query Sub Exit " & bOK & " " & pOutReason)
        TransactionQuerySub = bOK
        Exit Function

TransactionQuerySubError:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Transaction Query Sub err=" & Ern & " " & Erd & ", rec#=" & InCnt
        ' Under MyTesting, Stop breaks into the debugger and Resume re-runs the failing statement.
        If MyTesting Then Stop : Resume
        fnDebug(Msg)
        ' The request XML is logged so the exact filters that failed can be inspected.
        ss = RequestMsgSetTQ.ToXMLString
        fnDebug(ss)

        pOutReason = Msg
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & InCntWorkingOn & vbTab & vbTab & Msg, "YES to continue, NO to terminate", vbYesNo, 7, False, False, True, False, Nothing)
        ' The function leaves through EarlyExit, so it returns whatever bOK held when the error
        ' occurred.
        Resume EarlyExit

    End Function

    ''' <summary>
    ''' Prompts the user to download the QBFC installer, waits, then asks for confirmation. It
    ''' returns True only when the user accepted the download.
    ''' </summary>
    Public Function GetQBFC(Optional ByVal pTimeSecs As Integer = 5, Optional ByVal pEndIt As Boolean = True,
                            Optional ByRef pOutReason As String = "") As Boolean
        Dim FnameEXE As String = ""
        Dim ShellPath As String = ""

        On Error GoTo GetQBFCErr
        ' Builds the installer name qbFC13_0Installer.exe from literal pieces. The same name is
        ' rebuilt before the download.
        FnameEXE = "qbFC" & 13 & "_" & 0 & "Installer" & ".exe"
        Msg = "Error " & Erd & vbCrLf & "It looks like qbFC" & 13 & " was not installed." & vbCrLf & "Install it now?" & vbCrLf & vbCrLf
        Msg += "You can download manually from www.LorveTor.example/downloads/" & FnameEXE & vbCrLf & vbCrLf
        Msg += "Please run and intall it"
        retB = MsgBox(Msg, vbYesNo, "TransImporter4")
        If retB = vbYes Then
            FnameEXE = "qbFC" & 13 & "_" & 0 & "Installer" & ".exe"
            ShellPath = AaaTeXEXEPath & FnameEXE
            retB = ShellExecute(0, vbNullString, "https://www.LorveTor.example/downloads/" & FnameEXE, vbNullString, AaaTeXEXEPath, 1)
            L = pTimeSecs
            ' The wait is capped oddly: 120 seconds waits 120, but 200 falls back to 60.
            If L > 180 Then L = 60
            Sleep(L * 1000)
            retB = MsgBox("Hit Yes AFTER qbFC has been installed or No to terminate. You may have to restart This program.", MsgBoxStyle.YesNo, "TransImporter4")
            pOutReason = Msg
            If retB = vbNo Then
                ' Answering No at the confirmation ends the program through CloseEnd. Otherwise
                ' the result becomes True.
                CloseEnd()
            End If
            GetQBFC = True
        Else
            Msg = "Error " & Erd & vbCrLf & "It looks like qbFC" & 13 & " was not installed and download/install was refused."
            pOutReason = Msg
        End If

GetQBFCExit:
        ' With the default pEndIt, an accepted install ends the whole process here, so the caller
        ' never sees the True result.
        If GetQBFC And pEndIt Then End

        Exit Function

GetQBFCErr:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Get QBFC err=" & Ern & " " & Erd & ", rec#=" & InCnt
        ' A retry under MyTesting repeats the statement that raised the error, which may be the
        ' download launch or the message box.
        If MyTesting Then Stop : Resume
        pOutReason = Msg
        MsgBox(Msg)
        Resume GetQBFCExit

    End Function

    ''' <summary>
    ''' Adds one customer message named after pName. On success it records the name in pAR and the
    ''' response detail in pCol.
    ''' </summary>
    Public Function CustomerMsgAddSub(ByVal pName As String, Optional ByRef pAR() As String = Nothing, Optional ByRef pCol As Collection = Nothing) As Boolean
        Dim i As Integer

        On Error GoTo CustomerMsgAddErr

        RequestMsgSetC.ClearRequests()
        With RequestMsgSetC.AppendCustomerMsgAddRq
            ' Colons are replaced by hyphens before sending, so "Net:30" is sent as "Net-30".
            Dim xx As String = Replace(pName, ":", "-")
            QBSetVal(.Name, xx)
        End With

        ResponseMsgSetC = QBSessionManager.DoRequests(RequestMsgSetC)

        WhereAT = "CMAS, Do QuickBooks return"
        For i = 0 To ResponseMsgSetC.ResponseList.Count - 1
            Response = ResponseMsgSetC.ResponseList.GetAt(i)
            Msg = "Customer Msg Add  Status: Code = " & Response.StatusCode & ", Message = " & Response.StatusMessage & ", Severity = " & Response.StatusSeverity &
                vbCrLf & "Rec#=" & InCnt
            WhereAT = "CMAS, responses=" & ResponseMsgSetC.ResponseList.Count
            ' A response counts as success when its code is 0 or 530 or its severity is Info. Any
            ' other response is reported and skips setting True.
            If Response.StatusCode <> 0 And
            Response.StatusCode <> 530 And
            Response.StatusSeverity <> "Info" Then
                DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", vbYesNo, 7, False, False, True, False, Nothing)
                GoTo CustomerMsgAddErrOK
            Else
                ' The original, unhyphenated name fills the last slot, and the array then grows by
                ' one, keeping an empty slot at the end. For example, {""} becomes {"Net:30", ""}.
                pAR(UBound(pAR)) = pName
                ReDim Preserve pAR(UBound(pAR) + 1)
                pCol.Add(Response.Detail)
            End If
        Next

        ' True is reached only when every response passed the status check.
        CustomerMsgAddSub = True

CustomerMsgAddErrOK:

CustomerMsgAddExit:
        Exit Function

CustomerMsgAddErr:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Customer Msg Add Err=" & Ern & " " & Erd
        If MyTesting Then Stop : Resume
        ' After reporting, execution falls off the end of the handler, so the function returns
        ' False.
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", vbYesNo, 7, False, False, True, False, Nothing)

    End Function


End Module
