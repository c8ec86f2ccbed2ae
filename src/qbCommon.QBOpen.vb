' Opens a QuickBooks session through the QBFC session manager and records, in module-level state,
' what the rest of the program needs before it sends any request. QBOpen connects, begins a
' session on the given or currently open company file, and runs a host query at a low version. It
' then settles the qbXML version, builds every shared request message set at that version, reads
' the company, data extensions and preferences, and probes which fields and name lengths this
' edition accepts. Failures go to one error handler, which closes the session, asks the user, and
' either resumes at OpenTryAgain to retry or leaves through ExitSub. QBOpened guards against
' opening twice, and ExitSub copies the return value back into it.
Imports Interop.QBFC16

Partial Module qbCommon

    Public Function QBOpen(Optional ByRef pOutCountry As String = "", Optional ByRef pHow As ENOpenMode = ENOpenMode.omDontCare,
                          Optional ByRef pCompFile As String = "",
                          Optional ByRef pQuick As Boolean = False, Optional ByRef pOutReason As String = "") As Boolean
        ' All ByRef parameters are optional. pOutCountry receives the country actually used,
        ' pOutReason receives the failure text, and pQuick stops right after BeginSession without
        ' any version negotiation.
        Dim i As Integer, N As Integer, s As String
        Dim t1 As String
        Dim t As String
        Dim qbMajVer As Short, qbMinVer As Short
        i = 0 : N = 0 : t1 = "" : s = "" : t = ""
        On Error GoTo AhError

        CommonM.fnDebug("QuickBooks Open Entry " & CommonM.Country & "/" & QBCountry & "/" & OSCommon.OSCountry & " file=" & pCompFile &
                  " qbCompfile=" & QBCompFile, 5, False, True, True, False, False, False, 2000000, 0, "")
        ' An empty country falls back to the operating system's country. The wrong-country and
        ' unknown-country branches of the handler can later change QBCountry and retry.
        If QBCountry = "" Then QBCountry = OSCommon.OSCountry
        ' The qbXML ceiling defaults to 13.0 only when nothing has set it. The negotiation below
        ' clamps to this value and then overwrites it with the version actually used.
        If QBXMLMaxVerMajor = 0 Then
            QBXMLMaxVerMajor = 13 : QBXMLMaxVerMinor = 0
        End If
        ' ReDim (5) gives six slots, 0 to 5, and the six item return types below fill them all.
        ' The list is rebuilt on every call, including the early return when a session is already
        ' open.
        ReDim SupQtyTypesAR(5)
        i = 0
        SupQtyTypesAR(i) = ENORItemRet.orirItemInventoryRet : i = i + 1
        SupQtyTypesAR(i) = ENORItemRet.orirItemNonInventoryRet : i = i + 1
        SupQtyTypesAR(i) = ENORItemRet.orirItemServiceRet : i = i + 1
        SupQtyTypesAR(i) = ENORItemRet.orirItemGroupRet : i = i + 1
        SupQtyTypesAR(i) = ENORItemRet.orirItemInventoryAssemblyRet : i = i + 1
        SupQtyTypesAR(i) = ENORItemRet.orirItemOtherChargeRet : i = i + 1

        ' A second call while a session is open returns True at once. It still passes through
        ' ExitSub, so the menu caption is set again.
        If QBOpened Then
            QBOpen = True
            GoTo ExitSub
        End If
        ' A named company file that is missing ends the call with False, and QBCompFile keeps its
        ' previous value. An empty name is allowed and is passed to BeginSession as is.
        If pCompFile <> "" Then
            If Not My.Computer.FileSystem.FileExists(pCompFile) Then
                CommonM.fnDebug("QuickBooks Open - File does not exist " & pCompFile, 5, False, True, True, False, False, False, 2000000, 0, "")
                GoTo ExitSub
            End If
        End If
        QBCompFile = pCompFile

        ' QBFileMode is preset here and is overwritten only by the host query at the negotiated
        ' version, which runs only when DoingQBOE is False.
        QBFileMode = -888
        ' The connection name shown to QuickBooks is a fixed string unless the assembly name
        ' starts with the matching six letters, compared case-insensitively.
        If UCase(Left(My.Application.Info.AssemblyName, 6)) <> "LORVETOR" Then
            cAppName = "LorveTor's TransImporter4"
        Else
            cAppName = My.Application.Info.AssemblyName
        End If

        CommonM.fnDebug("QuickBooks Open check OE " & CommonM.Country & "/" & QBCountry & "/" & OSCommon.OSCountry & " File=" & QBCompFile, 5, False, True, True, False, False, False, 2000000, 0, "")
        ENConnection = ENConnectionType.ctLocalQBD
' Every retry in AhError resumes here. Because QBOpened is still False at that point, the SDK
' mode, connection and session steps are all repeated.
OpenTryAgain:

        If Not QBOpened Then
            On Error GoTo AhError
            SetQBSDKMode()
            CommonM.fnDebug("QuickBooks Open Opening " & QBCountry & " File=" & QBCompFile, 5, False, True, True, False, False, False, 2000000, 0, "")

            ' Only in testing mode, the session manager's type name is split on dots, and when it
            ' has exactly three parts a value is parsed from the second part into i.
            If CommonM.MyTesting Then
                t1 = QBSessionManager.ToString()
                CommonM.sAR = Split(t1, ".")
                If CommonM.sAR.Length = 3 Then
                    s = CommonM.sAR(1)
                    i = CommonM.ValDecSymFun(Mid(s, 5), "")
                End If
            End If
            CommonM.fnDebug("QuickBooks Open issuing Open Connection2 " & cAppName & "," & CStr(ENConnection) & " File=" & QBCompFile, 5, False, True, True, False, False, False, 2000000, 0, "")
            QBSessionManager.OpenConnection2("", cAppName, ENConnection)

            CommonM.fnDebug("QuickBooks Open Back from Open Connection2 " & cAppName & "," & CStr(ENConnection) & " File=" & QBCompFile, 5, False, True, True, False, False, False, 2000000, 0, "")
            With FormMain
                CommonM.LabelUpdate(.lblMsg, "Opening QuickBooks", True, False, 5)
            End With
            ' pHow carries the open mode, which defaults to omDontCare. Errors from
            ' OpenConnection2 or BeginSession jump to AhError, where most of the retry decisions
            ' are made.
            QBSessionManager.BeginSession(QBCompFile, pHow)

            ' The current company file name is read with errors ignored, so a failure leaves both
            ' names as they were. The TLG name is always the company name with ".TLG" appended.
            On Error Resume Next
            QBCompanyFileNameCurr = QBSessionManager.GetCurrentCompanyFileName
            QBCompanyFileNameCurrTLG = QBCompanyFileNameCurr & ".TLG"

            On Error GoTo AhError
            If QBXMLMaxVerMajor = 0 Then QBXMLMaxVerMajor = 13 : QBXMLMaxVerMinor = 0 : CommonM.fnDebug("QuickBooks Open forcing QBver", 5, False, True, True, False, False, False, 2000000, 0, "")
            CommonM.fnDebug("QuickBooks Open, QuickBooks FileName=" & QBCompanyFileNameCurr, 5, False, True, True, False, False, False, 2000000, 0, "")
            ' The first message set uses a deliberately low version: 2.0 for US, 6.0 elsewhere,
            ' and 6.1 for AU, since qbMinVer otherwise stays at its default of 0. It is used only
            ' for the host query that reports which versions are supported.
            qbMajVer = 2
            If QBCountry <> "US" Then qbMajVer = 6
            If QBCountry = "AU" Then qbMinVer = 1
            CommonM.fnDebug("QuickBooks Open Doing Create Msg Set Request (QBCountry, " & CStr(qbMajVer) & CStr(qbMinVer), 5, False, True, True, False, False, False, 2000000, 0, "")
            ' In quick mode the session counts as open without reading versions, company or
            ' preferences. ExitSub then sets MinReqSize to its fallback because nothing measured
            ' it.
            If pQuick Then
                QBOpened = True
                QBOpen = True
                GoTo ExitSub
            Else
                MsgSet = QBSessionManager.CreateMsgSetRequest(QBCountry, qbMajVer, qbMinVer)
                MsgSet.AppendHostQueryRq()
                QueryResponse = QBSessionManager.DoRequests(MsgSet)

                CommonM.fnDebug("QuickBooks Open It Desktop ", 5, False, True, True, False, False, False, 2000000, 0, "")
                ' The response and host fields are read with errors ignored, so a missing detail
                ' leaves the product and version fields unchanged rather than aborting the open.
                On Error Resume Next
                i = QueryResponse.ResponseList.Count
                Response = QueryResponse.ResponseList.GetAt(0)
                HostResponseRet = Response.Detail
                On Error Resume Next
                QBProductName = HostResponseRet.ProductName.GetValue
                QBVerMaj = HostResponseRet.MajorVersion.GetValue
                QBVerMin = HostResponseRet.MinorVersion.GetValue
                ' The flag is True when the reported major version, passed through ValDecSymFun,
                ' is below 23.
                IsDeliveryMethodNOTSupported = CommonM.ValDecSymFun(QBVerMaj, "") < 23
                CommonM.fnDebug("QuickBooks Open QuickBooks Product=" & QBProductName & " " & QBVerMaj & " " & QBVerMin & " Delv Method Supported=" & CStr(IsDeliveryMethodNOTSupported), 5, False, True, True, False, False, False, 2000000, 0, "")

                ' Double spaces become single, and the third space-separated word (index 2)
                ' becomes QBEditionStr. For example, "A B Premier 2020" gives "Premier"; a name of
                ' fewer than three words leaves QBEditionStr unchanged.
                t1 = Replace(QBProductName, "  ", " ")
                CommonM.sAR = Split(t1, " ")
                CommonM.sarCnt = UBound(CommonM.sAR)
                If CommonM.sarCnt > 1 Then
                    QBEditionStr = CommonM.sAR(2)
                End If

                supportedVersions = HostResponseRet.SupportedQBXMLVersionList
                ' Any error while reading the version lists jumps to qbEmailTrackingM, which
                ' resumes at qbVersionsDone. A failure there shows up only as a blank QBMaxVer.
                On Error GoTo qbEmailTrackingM
                ' Keeps the highest supported version. An entry whose first two characters are not
                ' numeric is cut to what follows them, so "XY3.0" is compared as 3.0.
                ' QBFCLatestVersion keeps the entry's original text.
                For i = 0 To supportedVersions.Count - 1
                    Vers = supportedVersions.GetAt(i)
                    If Not IsNumeric(Left(Vers, 2)) Then
                        Vers = CommonM.ValDecSymFun(Mid(Vers, 3), "")
                    End If
                    If CommonM.ValDecSymFun(Vers, "") > CommonM.ValDecSymFun(QBMaxVer, "") Then
                        QBMaxVer = Vers
                        QBFCLatestVersion = supportedVersions.GetAt(i)
                    End If
                Next
                VersionSupportedAR = QBSessionManager.QBXMLVersionsForSession
                N = UBound(VersionSupportedAR)
                For i = 0 To UBound(VersionSupportedAR)
                    CommonM.fnDebug("QuickBooks Open Vers=" & VersionSupportedAR(i), 5, False, True, True, False, False, False, 2000000, 0, "")
                Next
                ' For US the highest listed entry stands. For every other country, QBMaxVer
                ' becomes the last element of QBXMLVersionsForSession instead.
                If QBCountry = "US" Then

                Else
                    QBMaxVer = VersionSupportedAR(N)
                End If
                GoTo qbVersionsDone
qbEmailTrackingM:
                Resume qbVersionsDone
qbVersionsDone:
                On Error GoTo AhError
                ' A blank maximum means neither list produced a version. The user is told, the
                ' reason is returned, and the call ends with False.
                If QBMaxVer = "" Then
                    CommonM.Msg = "QuickBooks Open was not able to get the versions (Max Ver is blank). Possible old QBFC "
                    CommonM.fnDebug(CommonM.Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
                    pOutReason = CommonM.Msg
                    CommonM.DoErrorsNoReturn(CommonM.Msg, "CRITICAL" & vbTab & CommonM.Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, True, False, True, False, Nothing)
                    GoTo ExitSub
                End If
                CommonM.fnDebug("QuickBooks Open maxver=" & QBMaxVer, 5, False, True, True, False, False, False, 2000000, 0, "")
                On Error GoTo AhError
                ' Splits "major.minor" at the first dot, so "13.0" gives sQBMaj "13" and sQBMin
                ' "0". Without a dot, sQBMaj and sQBMin keep whatever values they already held.
                i = InStr(QBMaxVer, ".")
                s = 0
                t1 = QBMaxVer
                If i > 0 Then
                    t1 = Left(QBMaxVer, i - 1)
                    s = Mid(QBMaxVer, i + 1)
                    sQBMaj = t1
                    sQBMin = s
                End If
                ' The US rules pull the version back to the ceiling. For example, with a 13.0
                ' ceiling, 16.0 fails the first test and 13.1 fails the fourth, and both become
                ' 13.0, while 12.0 is left as it is.
                If (QBCountry = "US") Then
                    If CommonM.ValDecSymFun(sQBMaj, "") > QBXMLMaxVerMajor Then
                        sQBMaj = CStr(QBXMLMaxVerMajor)
                        sQBMin = CStr(QBXMLMaxVerMinor)
                    ElseIf CommonM.ValDecSymFun(sQBMin, "") < QBXMLMaxVerMinor Then
                        sQBMaj = CStr(QBXMLMaxVerMajor)
                        sQBMin = CStr(QBXMLMaxVerMinor)
                    ElseIf CommonM.ValDecSymFun(sQBMin, "") > QBXMLMaxVerMinor And CommonM.ValDecSymFun(sQBMaj, "") > QBXMLMaxVerMajor Then
                        sQBMaj = CStr(QBXMLMaxVerMajor)
                        sQBMin = CStr(QBXMLMaxVerMinor)
                    ElseIf CommonM.ValDecSymFun(sQBMin, "") > QBXMLMaxVerMinor And CommonM.ValDecSymFun(sQBMaj, "") = QBXMLMaxVerMajor Then
                        sQBMaj = CStr(QBXMLMaxVerMajor)
                        sQBMin = CStr(QBXMLMaxVerMinor)
                    End If

                    ' A negotiated 4.1 is lowered to 4.0.
                    If sQBMaj = 4 And sQBMin = 1 Then
                        sQBMin = 0
                    End If
                ElseIf (QBCountry = "CA") Then
                End If

                ' Applies to every country: a major above the ceiling takes the whole ceiling, and
                ' an equal major with a higher minor takes only the ceiling's minor.
                If CommonM.ValDecSymFun(sQBMaj, "") > QBXMLMaxVerMajor Then
                    sQBMaj = CStr(QBXMLMaxVerMajor)
                    sQBMin = CStr(QBXMLMaxVerMinor)
                ElseIf CommonM.ValDecSymFun(sQBMaj, "") = QBXMLMaxVerMajor And CommonM.ValDecSymFun(sQBMin, "") > QBXMLMaxVerMinor Then
                    sQBMin = CStr(QBXMLMaxVerMinor)
                End If
                CommonM.fnDebug("QuickBooks Opening as " & sQBMaj & "." & sQBMin & "OE=" & CStr(DoingQBOE), 5, False, True, True, False, False, False, 2000000, 0, "")
                ' The flag is only ever set here, never cleared, so it stays True for the rest of
                ' the run once online mode or a major below 4 has been seen.
                If DoingQBOE Or CommonM.ValDecSymFun(sQBMaj, "") < 4 Then
                    IncludeRetElNOTSupported = True
                End If
                ' The ceiling is overwritten with the version actually chosen, so a later open
                ' starts its clamping from this value.
                QBXMLMaxVerMajor = CommonM.ValDecSymFun(sQBMaj, "")
                QBXMLMaxVerMinor = CommonM.ValDecSymFun(sQBMin, "")
                ' Each shared request message set is created once at the negotiated country and
                ' version. Code elsewhere reuses these objects, clearing them between uses.
                RequestMsgSet = QBSessionManager.CreateMsgSetRequest(QBCountry, sQBMaj, sQBMin)
                RequestMsgSetPurchase = QBSessionManager.CreateMsgSetRequest(QBCountry, sQBMaj, sQBMin)
                RequestMsgSetA = QBSessionManager.CreateMsgSetRequest(QBCountry, sQBMaj, sQBMin)
                RequestMsgSetB = QBSessionManager.CreateMsgSetRequest(QBCountry, sQBMaj, sQBMin)
                RequestMsgSetC = QBSessionManager.CreateMsgSetRequest(QBCountry, sQBMaj, sQBMin)
                RequestMsgSetCM = QBSessionManager.CreateMsgSetRequest(QBCountry, sQBMaj, sQBMin)
                RequestMsgSetD = QBSessionManager.CreateMsgSetRequest(QBCountry, sQBMaj, sQBMin)
                RequestMsgSetDE = QBSessionManager.CreateMsgSetRequest(QBCountry, sQBMaj, sQBMin)
                RequestMsgSetI = QBSessionManager.CreateMsgSetRequest(QBCountry, sQBMaj, sQBMin)
                RequestMsgSetIA = QBSessionManager.CreateMsgSetRequest(QBCountry, sQBMaj, sQBMin)
                RequestMsgSetQ = QBSessionManager.CreateMsgSetRequest(QBCountry, sQBMaj, sQBMin)
                RequestMsgSetJE = QBSessionManager.CreateMsgSetRequest(QBCountry, sQBMaj, sQBMin)
                RequestMsgSetTQ = QBSessionManager.CreateMsgSetRequest(QBCountry, sQBMaj, sQBMin)
                RequestMsgSetTT = QBSessionManager.CreateMsgSetRequest(QBCountry, sQBMaj, sQBMin)
                RequestMsgSetVM = QBSessionManager.CreateMsgSetRequest(QBCountry, sQBMaj, sQBMin)
                RequestMsgSetV = QBSessionManager.CreateMsgSetRequest(QBCountry, sQBMaj, sQBMin)
                RequestMsgSetX = QBSessionManager.CreateMsgSetRequest(QBCountry, sQBMaj, sQBMin)
                RequestMsgSetP = QBSessionManager.CreateMsgSetRequest(QBCountry, sQBMaj, sQBMin)
                RequestMsgSetPayments = QBSessionManager.CreateMsgSetRequest(QBCountry, sQBMaj, sQBMin)
                RequestMsgSetReports = QBSessionManager.CreateMsgSetRequest(QBCountry, sQBMaj, sQBMin)
                RequestMsgSetRpt = QBSessionManager.CreateMsgSetRequest(QBCountry, sQBMaj, sQBMin)
                RequestMsgSetSpecial = QBSessionManager.CreateMsgSetRequest(QBCountry, sQBMaj, sQBMin)
                RequestMsgSet.Attributes.OnError = ENRqOnError.roeStop
                ' MinReqSize is the XML length of the still-empty RequestMsgSet plus 20.
                ' ClearMsgLen gets the same value.
                MinReqSize = Len(RequestMsgSet.ToXMLString) + 20

                ClearMsgLen = MinReqSize
                RequestMsgSetPurchase.Attributes.OnError = ENRqOnError.roeStop
                RequestMsgSetB.Attributes.OnError = ENRqOnError.roeStop
                RequestMsgSetC.Attributes.OnError = ENRqOnError.roeStop
                RequestMsgSetCM.Attributes.OnError = ENRqOnError.roeStop
                RequestMsgSetD.Attributes.OnError = ENRqOnError.roeStop
                RequestMsgSetI.Attributes.OnError = ENRqOnError.roeStop
                RequestMsgSetIA.Attributes.OnError = ENRqOnError.roeStop
                RequestMsgSetQ.Attributes.OnError = ENRqOnError.roeStop
                RequestMsgSetV.Attributes.OnError = ENRqOnError.roeStop
                RequestMsgSetP.Attributes.OnError = ENRqOnError.roeStop
                RequestMsgSetTQ.Attributes.OnError = ENRqOnError.roeStop
                RequestMsgSetTT.Attributes.OnError = ENRqOnError.roeStop
                RequestMsgSetVM.Attributes.OnError = ENRqOnError.roeStop
                RequestMsgSetReports.Attributes.OnError = ENRqOnError.roeStop
                RequestMsgSetRpt.Attributes.OnError = ENRqOnError.roeStop
                RequestMsgSetSpecial.Attributes.OnError = ENRqOnError.roeStop
                ' For desktop files, the host query is repeated at the negotiated version to read
                ' QBFileMode as a number and as text. The count in i is not checked, and GetAt(0)
                ' is read directly.
                If Not DoingQBOE Then
                    RequestMsgSet.ClearRequests()
                    RequestMsgSet.Attributes.OnError = ENRqOnError.roeStop
                    RequestMsgSet.AppendHostQueryRq()
                    ResponseMsgSet = QBSessionManager.DoRequests(RequestMsgSet)
                    i = ResponseMsgSet.ResponseList.Count
                    Response = ResponseMsgSet.ResponseList.GetAt(0)
                    HostResponseRet = Response.Detail
                    QBGetVal(HostResponseRet.QBFileMode, QBFileMode, False, False, False)
                    QBGetVal(HostResponseRet.QBFileMode, QBFileModeStr, True, False, False)
                End If
                RequestMsgSet.ClearRequests()
                ' The company query must succeed before the session counts as open.
                ' ParseCompanyQueryRs decides this and fills pOutReason when it fails.
                CompanyQuery = RequestMsgSet.AppendCompanyQueryRq

                RequestMsgSet.Attributes.OnError = ENRqOnError.roeStop
                ResponseMsgSet = QBSessionManager.DoRequests(RequestMsgSet)
                If Not ParseCompanyQueryRs(ResponseMsgSet, QBCountry, pOutReason) Then
                    i = i
                    pOutReason = "QuickBooks Open Parse Company Failed " & pOutReason
                    GoTo ExitSub
                End If

                ' QBOpened is set before the optional probes that follow. If a later error ends in
                ' ExitSub, it is reset there from the function's return value.
                QBOpened = True
                RequestMsgSet.ClearRequests()
                ' Errors in the data extension query skip to qbEmailTrackingMS, so a failure here
                ' leaves the extension definitions unread but does not stop the open.
                On Error GoTo qbEmailTrackingMS

                Dim DataExtDefQueryRq As IDataExtDefQuery
                DataExtDefQueryRq = RequestMsgSet.AppendDataExtDefQueryRq
                RequestMsgSet.Attributes.OnError = ENRqOnError.roeStop

                '11136
                DataExtDefQueryRq.ORDataExtDefQuery.OwnerIDList.Add("0")
                ResponseMsgSet = QBSessionManager.DoRequests(RequestMsgSet)
                GetDataExtentions(ResponseMsgSet)
qbEmailTrackingMS:
                ' On Error GoTo -1 clears any exception still active from the jump here, so the
                ' next On Error GoTo AhError can trap new errors. Without it, a further error
                ' would not be handled. The line is also reached when no error occurred.
                On Error GoTo -1
                On Error GoTo AhError
                ' An invoice add request is built only to probe capabilities and is never sent. If
                ' Other cannot be set, bQBOthersNotSupported is set to True.
                InvoiceAdd = RequestMsgSet.AppendInvoiceAddRq

                bQBOthersNotSupported = False
                On Error Resume Next
                InvoiceAdd.Other.SetValue("tst")
                CommonM.Ern = Err.Number : CommonM.Erd = Err.Description
                On Error GoTo AhError
                If CommonM.Ern <> 0 Then
                    bQBOthersNotSupported = True
                End If

                orInvoiceLineAdd = InvoiceAdd.ORInvoiceLineAddList.Append
                InvoiceLineAdd = orInvoiceLineAdd.InvoiceLineAdd

                ' Appending a line DataExt is the probe for line custom fields. qbErrNotInVer
                ' marks them unsupported without logging, any other error code is logged, and
                ' success clears bQBLineDEsNotSupported.
                On Error Resume Next

                DataExt = InvoiceLineAdd.DataExtList.Append
                CommonM.Ern = Err.Number : CommonM.Erd = Err.Description

                On Error GoTo AhError
                bQBLineDEsNotSupported = True
                CommonM.fnDebug("QuickBooks Open Line Data Extent test  " & CStr(CommonM.Ern) & " " & CommonM.Erd, 5, False, True, True, False, False, False, 2000000, 0, "")
                If CommonM.Ern <> 0 Then
                    bQBLineDEsNotSupported = True
                    If CommonM.Ern = qbErrNotInVer Then
                    Else
                        CommonM.Msg = "Line Custom Fields not supported " & CStr(CommonM.Ern) & " " & CommonM.Erd
                        CommonM.fnDebug(CommonM.Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
                    End If
                Else
                    bQBLineDEsNotSupported = False
                End If
                ' The probe requests are cleared here so they are never sent. From now on, errors
                ' inside a batch continue instead of stopping it.
                RequestMsgSet.ClearRequests()
                RequestMsgSet.ClearRequests()
                RequestMsgSet.Attributes.OnError = ENRqOnError.roeContinue
                ' PaySalesTax is raised in stages (-33, then -11, then -22, then the value read).
                ' The exit log therefore shows how far preference reading got.
                PaySalesTax = -33
                CommonM.WhereAT = "QBO, Getting Prefs "
                If Not DoingQBOE Then
                    ' The result of GetQBPreferences does not change the flow; the preferences
                    ' query below runs either way.
                    If Not GetQBPreferences(pOutReason) Then
                        i = i
                    End If
                    RequestMsgSet.AppendPreferencesQueryRq()
                    CommonM.fnDebug("QuickBooks Open doing Preferences ", 5, False, True, True, False, False, False, 2000000, 0, "")
                    ResponseMsgSet = QBSessionManager.DoRequests(RequestMsgSet)
                    Dim qbPLResponseList As IResponseList
                    qbPLResponseList = ResponseMsgSet.ResponseList
                    Response = qbPLResponseList.GetAt(0)
                    bEstimatesSupported = False
                    AdvancedInventorySupported = False

                    CommonM.WhereAT = "QBO, Getting Prefs " & CStr(Response.StatusCode)
                    ' Preferences are read only when the status is 0, the detail is present, and
                    ' the response Type equals 1106. Otherwise every default sales tax name stays
                    ' empty or unchanged and both inventory flags stay False.
                    If Response.StatusCode = 0 Then
                        If Not (Response.Detail Is Nothing) Then
                            Dim qbRCode As Short
                            qbRCode = Response.Type.GetValue
                            PaySalesTax = -11
                            DefaultCustomerTaxCodeRef = ""
                            DefaultTaxableSalesTaxCode = ""
                            DefaultItemSalesTax = ""
                            DefaultNonTaxableSalesTaxCode = ""
                            DefaultNonTaxableSalesTaxCodeRef = ""
                            If qbRCode = 1106 Then
                                PreferencesRet = Response.Detail
                                QBGetVal(PreferencesRet.JobsAndEstimatesPreferences.IsUsingEstimates, t1, False, False, False)
                                bEstimatesSupported = t1
                                On Error Resume Next
                                ' Access to the multi-location preferences is guarded because it
                                ' can raise on some versions. The error text is kept and logged in
                                ' the Else branch.
                                CommonM.B = Not (PreferencesRet.MultiLocationInventoryPreferences Is Nothing)
                                CommonM.Ern = Err.Number : CommonM.Erd = Err.Description
                                On Error GoTo AhError
                                If CommonM.B Then
                                    QBGetVal(PreferencesRet.MultiLocationInventoryPreferences.IsMultiLocationInventoryAvailable, t1, False, False, False)
                                    QBGetVal(PreferencesRet.MultiLocationInventoryPreferences.IsMultiLocationInventoryEnabled, s, False, False, False)
                                    CommonM.fnDebug("QuickBooks Open Multi Location Inventory Preferences Available=" & t1 & " Enabled=" & s, 5, False, True, True, False, False, False, 2000000, 0, "")
                                    ' AdvancedInventorySupported becomes True only when both flags
                                    ' were read as non-empty text and both convert to True.
                                    If t1 <> "" And s <> "" Then
                                        AdvancedInventorySupported = CBool(t1) AndAlso CBool(s)
                                    End If
                                Else
                                    CommonM.fnDebug("QuickBooks Open Multi Location Inventory Preferences not supported (is nothing) Error code=" & CStr(CommonM.Ern) & " " & CommonM.Erd, 5, False, True, True, False, False, False, 2000000, 0, "")
                                End If
                                If PreferencesRet.SalesTaxPreferences IsNot Nothing Then
                                    PaySalesTax = -22
                                    ' Each sales tax field is read with errors ignored, so a
                                    ' missing reference skips only that field and the remaining
                                    ' ones are still read.
                                    On Error Resume Next
                                    PaySalesTax = PreferencesRet.SalesTaxPreferences.PaySalesTax.GetValue
                                    DefaultItemSalesTax = PreferencesRet.SalesTaxPreferences.DefaultItemSalesTaxRef.FullName.GetValue
                                    DefaultNonTaxableSalesTaxCode = PreferencesRet.SalesTaxPreferences.DefaultNonTaxableSalesTaxCodeRef.FullName.GetValue
                                    DefaultNonTaxableSalesTaxCodeRef = DefaultNonTaxableSalesTaxCode
                                    DefaultTaxableSalesTaxCode = PreferencesRet.SalesTaxPreferences.DefaultTaxableSalesTaxCodeRef.FullName.GetValue
                                    HowPaySalesTax = PreferencesRet.SalesTaxPreferences.Type.GetValue

                                    On Error GoTo AhError
                                End If
                            End If
                        End If
                    End If
                End If
                CommonM.fnDebug("QuickBooks Open Exit PaySalesTax=" & CStr(PaySalesTax) & " " & QBCountry & " " & QBCountry, 5, False, True, True, False, False, False, 2000000, 0, "")
                ' PreferencesRet is tested again outside the country and status checks, so
                ' IsInventorySitesSupported is taken from whatever preferences object it currently
                ' holds.
                If PreferencesRet IsNot Nothing Then
                    On Error Resume Next
                    If PreferencesRet.MultiLocationInventoryPreferences IsNot Nothing Then
                        IsInventorySitesSupported = PreferencesRet.MultiLocationInventoryPreferences.IsMultiLocationInventoryEnabled.GetValue
                    End If
                    On Error GoTo AhError
                End If
            End If
        End If

        ' Item sites follow inventory sites on every path through here, including the quick path.
        IsItemSitesSupported = IsInventorySitesSupported
        ' The edition starts as US and is overridden by online mode first and then by country. AU,
        ' NZ and SN all map to the Australian edition, and any other country stays US.
        QBEdition = ENQuickBooksEdition.qbeUS
        If DoingQBOE Then
            QBEdition = ENQuickBooksEdition.qbeOnline
        ElseIf QBCountry = "US" Then
            QBEdition = ENQuickBooksEdition.qbeUS
        ElseIf QBCountry = "CA" Then
            QBEdition = ENQuickBooksEdition.qbeCanada
        ElseIf QBCountry = "UK" Then
            QBEdition = ENQuickBooksEdition.qbeUK
        ElseIf QBCountry = "AU" Or QBCountry = "NZ" Or QBCountry = "SN" Then
            QBEdition = ENQuickBooksEdition.qbeAustralia
        End If
        CommonM.L = 0
        ' Errors are ignored from here to ExitOpen. Each name length is first asked by edition,
        ' then without an edition, and the item and customer checks use -3 when both calls fail.
        On Error Resume Next
        RequestMsgSet.ClearRequests()
        Dim ItemServiceAddReqGm As IItemServiceAdd
        ItemServiceAddReqGm = RequestMsgSet.AppendItemServiceAddRq
        CommonM.L = CommonM.ValDecSymFun(ItemServiceAddReqGm.Name.GetMaxLengthByEdition(QBEdition), "")
        If Err.Number <> 0 Then
            Err.Clear()
            CommonM.L = CommonM.ValDecSymFun(ItemServiceAddReqGm.Name.GetMaxLength(), "")
            CommonM.Ern = Err.Number : CommonM.Erd = Err.Description
            If CommonM.Ern <> 0 Then
                CommonM.L = -3
                Err.Clear()
            End If
        End If
        ItemMaxLen = CommonM.L

        ' A zero item length becomes 31, and in online mode 31 becomes 100. A -3 from a double
        ' failure is left as it is.
        If ItemMaxLen = 0 Then ItemMaxLen = 31
        If DoingQBOE And ItemMaxLen = 31 Then ItemMaxLen = 100

        RequestMsgSet.ClearRequests()
        CommonM.L = 0

        CustomerAdd = RequestMsgSet.AppendCustomerAddRq
        CommonM.L = CommonM.ValDecSymFun(CustomerAdd.Name.GetMaxLengthByEdition(QBEdition), "")
        If Err.Number <> 0 Then
            Err.Clear()
            CommonM.L = CommonM.ValDecSymFun(CustomerAdd.Name.GetMaxLength(), "")
            CommonM.Ern = Err.Number : CommonM.Erd = Err.Description
            If CommonM.Ern <> 0 Then
                CommonM.L = -3
                Err.Clear()
            End If
        End If

        ' Customer and vendor name lengths fall back to 41 when nothing was read. The vendor check
        ' has no -3 case.
        If CommonM.L = 0 Then CommonM.L = 41
        CustomerMaxLen = CommonM.L

        RequestMsgSet.ClearRequests()
        CommonM.L = 0

        VendorAdd = RequestMsgSet.AppendVendorAddRq
        CommonM.L = CommonM.ValDecSymFun(VendorAdd.Name.GetMaxLengthByEdition(QBEdition), "")
        If Err.Number <> 0 Then
            CommonM.L = CommonM.ValDecSymFun(VendorAdd.Name.GetMaxLength(), "")
        End If

        If CommonM.L = 0 Then CommonM.L = 41
        VendorMaxLen = CommonM.L
        RequestMsgSet.ClearRequests()
ExitOpen:
        On Error GoTo AhError
        ' pOutCountry reports the country actually used, which AhError may have changed during
        ' retries.
        If Not IsNothing(pOutCountry) Then pOutCountry = QBCountry
        QBOpen = QBOpened
ExitSub:
        ' The fallback of 141 applies only when the open succeeded without MinReqSize ever being
        ' measured, for example on the quick path.
        If QBOpen = True Then
            If MinReqSize = 0 Then MinReqSize = 141
        End If

        CommonM.fnDebug("QuickBooks Open Exit " & CStr(QBOpen) & " " & pOutReason &
                  " Is Inventory Sites Supported=" & CStr(IsInventorySitesSupported) & " Is Item Sites Supported=" & CStr(IsItemSitesSupported), 5, False, True, True, False, False, False, 2000000, 0, "")
        ' QBOpened is reset from the return value, so every failure path that reaches here leaves
        ' the module marked as not open.
        QBOpened = QBOpen
        If QBOpened Then
            FormMain.mnuCloseOpenQB.Text = "Close QuickBooks"
        End If
        Exit Function  'extra exit to make it easier to step through code with step over for debugging
AhError:
        ' online error 1001 and  might have to do with the web page page is not prompting
        CommonM.Ern = Err.Number : CommonM.Erd = Err.Description
        CommonM.Msg = "QuickBooks Open err=" & CStr(CommonM.Ern) & " (" & Hex(CommonM.Ern) & ") " & CommonM.Erd
        pOutReason = CommonM.Msg
        CommonM.fnDebug("QuickBooks Open No QuickBooks Init Err " & CommonM.Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
        If CommonM.MyTesting Then
            ' In testing mode, execution halts in the debugger, and Resume then re-runs the
            ' failing statement.
            Stop : Resume
        End If
        If CommonM.Ern = qbErrNotUp OrElse CommonM.Ern = qbErrNotUp2 Then ' QBOE error -2147221005 &H80040013 Class does not support Automation '-2147221021 is QBFC
            ' Retrying closes the session before asking and again afterwards. Yes resumes at
            ' OpenTryAgain, No ends the program through CloseEnd, and Cancel returns False.
            QBClose("")

            s = ""
            ' The extra security hint is added to the prompt only when OsIsVista is set.
            If OSCommon.OsIsVista Then
                s = "In Windows UAC (User Account Controls May / User Access Control) may be turned off, Windows security settings may not be correct. QuickBooks does not let us run that way and must be turned ON" & vbCrLf
            End If

            t = "A QuickBooks company must be opened and user with the proper authority must be logged onto QuickBooks." & vbCrLf & vbCrLf
            CommonM.fnDebug(t & vbCrLf & vbCrLf & s & vbCrLf & "Hit YES to retry, NO to terminate, Cancel to return" & vbCrLf & vbCrLf & vbCrLf & "err=" & CStr(CommonM.Ern) & " " & CommonM.Erd, 5, False, True, True, False, False, False, 2000000, 0, "")

            CommonM.retB = MsgBox(t & vbCrLf & vbCrLf & s & vbCrLf & "Hit YES to retry, NO to terminate, Cancel to return" & vbCrLf & vbCrLf & vbCrLf & "err=" & CStr(CommonM.Ern) & " " & CommonM.Erd,
                                 MsgBoxStyle.YesNoCancel, "TransImporter4")
            If CommonM.retB = MsgBoxResult.No Then CommonM.CloseEnd()
            If CommonM.retB = MsgBoxResult.Cancel Then GoTo ExitSub
            QBClose("")
            Resume OpenTryAgain

        ElseIf CommonM.Ern = QBErrWrongCompany Then
            QBClose("")
            CommonM.Msg = "It looks like you have QuickBooks opened to a different company file then what was used for the Unattended mode on the Settings Base screen " &
                          "Continue using the current company (Yes), or Continue without QuickBooks (Cancel)" & vbCrLf & vbCrLf & vbCrLf & "Error Msg from QuickBooks" & vbCrLf &
                          QBCompFile & vbCrLf & CommonM.Msg
            CommonM.DoErrorsNoReturn(CommonM.Msg, "ERROR" & vbTab & vbTab & vbTab & CommonM.Msg, "Reply Yes to use the current company, Cancel to not open QuickBooks, No to terminate", MsgBoxStyle.YesNoCancel, 7, True, False, True, False, Nothing)
            ' A reply of 0, 1 or 2 in CommonM.retB means carry on without QuickBooks, and the call
            ' returns False. Any other reply is logged as a warning, and the open is retried.
            If CommonM.retB = 2 OrElse CommonM.retB = 1 OrElse CommonM.retB = 0 Then
                aTransImporterM.lblMsgCurr.Text = "Wrong Company - run without QuickBooks"
                CommonM.retB = 2
                GoTo ExitSub
            End If
            aTransImporterM.lblMsgCurr.Text = "Continuing with currently connected company file code(" & CStr(CommonM.retB) & ")"
            CommonM.WriteLog("WARNING" & vbTab & vbTab & vbTab & aTransImporterM.lblMsgCurr.Text, False, False, "", "", "", "", "", "", "added", "")

            ' Clearing QBCompFile makes the retry call BeginSession with an empty path instead of
            ' the configured file.
            QBCompFile = "" : Resume OpenTryAgain

        ElseIf CommonM.Ern = qbErrWrongCountry Then
            ' A country mismatch swaps US and CA and retries. Any other country ends through
            ' CloseWmsg.
            If QBCountry = "US" Then
                QBCountry = "CA"
            ElseIf QBCountry = "CA" Then
                QBCountry = "US"
            Else
                CommonM.CloseWmsg("Unknown country code")
            End If
            QBClose("") : Resume OpenTryAgain

        ElseIf CommonM.Ern = qbErrCountryNotKnown Then
            ' An empty country is defaulted to US and retried. Otherwise a message is shown, and
            ' control falls past the If to the shared retry prompt at the end.
            If Len(QBCountry) = 0 Then
                CommonM.Msg = "No country code seleted"
                CommonM.fnDebug(CommonM.Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
                QBCountry = "US"
                QBClose("") : Resume OpenTryAgain
            End If
            CommonM.Msg = "This version does not support country code of " & QBCountry
            CommonM.DoErrorsNoReturn(CommonM.Msg, "ERROR" & vbTab & CommonM.Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        ElseIf CommonM.Ern = -2147220456 Then '&H80040718 '"Target QuickBooks company file needs to be upgraded to a newer version." " (Type: 6268)."
            ' In online mode the QuickBooks message is shown unchanged; otherwise the admin
            ' authorization hint is prefixed. Either way, control then reaches the shared retry
            ' prompt.
            If DoingQBOE Then 'should not occur
            Else
                CommonM.Msg = "The Admin user must first logon and access the program to grant authorization" & vbCrLf & vbCrLf & CommonM.Msg
            End If
            CommonM.DoErrorsNoReturn(CommonM.Msg, "ERROR" & vbTab & CommonM.Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        ElseIf CommonM.Ern = qbErrOENoConn Then
            QBClose("")

            CommonM.Msg = "It looks like the connection was not established or the login failed to get the connection" & vbCrLf & CommonM.Msg
            CommonM.DoErrorsNoReturn(CommonM.Msg, "CRITICAL" & vbTab & vbTab & vbTab & CommonM.Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        ElseIf CommonM.Ern = qbErrNeedsConnector OrElse CommonM.Ern = qbErrQBOEConnNotInstalled Then

            QBClose("")
            CommonM.fnDebug("QuickBooks Open Install Connector ", 5, False, True, True, False, False, False, 2000000, 0, "")
            ' Declining the installer returns False. Accepting runs the local installer if it
            ' exists, or opens the download page otherwise. After 5 seconds the user is asked to
            ' let the program close, and anything but Yes returns False.
            CommonM.Msg = "Error " & CommonM.Erd & vbCrLf & "It looks like the QBOE Connector was not installed." & vbCrLf & "Install it now?"
            CommonM.retB = MsgBox(CommonM.Msg, MsgBoxStyle.YesNo, "TransImporter4")
            If CommonM.retB <> MsgBoxResult.Yes Then
                GoTo ExitSub
            End If
            s = "QBOEConnectorInstaller.exe"
            t = OSCommon.AaaTeXEXEPath + s
            If My.Computer.FileSystem.FileExists(t) Then  'should be downloaded by main program
                CommonM.fnDebug("QuickBooks Open Shelling QBFC " & t, 5, False, True, True, False, False, False, 2000000, 0, "")
                Shell(t, AppWinStyle.MinimizedFocus, False, -1)
            Else
                CommonM.Msg = t & " was not found in " & OSCommon.AaaTeXEXEPath & ". Do you want to download it from our web site?"
                CommonM.DoErrorsNoReturn(CommonM.Msg, "INFO" & vbTab & vbTab & CommonM.Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, True, False, True, False, Nothing)
                CommonM.retB = CommonM.ShellExecute(0, Nothing, "https://www.LorveTor.example/downloads/" & s, Nothing, OSCommon.AaaTeXEXEPath, 1)
            End If
            CommonM.Sleep(5000)
            CommonM.retB = MsgBox("Complete the installation of the QBOEConnector then restart the program. It must close now to allow the install.  Close now?", MsgBoxStyle.YesNoCancel, "TransImporter4")
            If CommonM.retB <> MsgBoxResult.Yes Then
                GoTo ExitSub
            End If
            CommonM.CloseEnd() : GoTo ExitSub
        ElseIf CommonM.Ern = qbErrCommErr Then
            ' The existing message is kept if one is set. Answering No ends the program; otherwise
            ' the session is closed and the open is retried.
            If Len(CommonM.Msg) = 0 Then
                CommonM.Msg = "QuickBooks Err=" & CStr(CommonM.Ern) & " " & CommonM.Erd
            End If
            CommonM.retB = MsgBox(CommonM.Msg & vbCrLf & "Retry?", MsgBoxStyle.YesNo, "TransImporter4")
            If CommonM.retB = MsgBoxResult.No Then
                CommonM.CloseEnd()
            End If
            QBClose("") : Resume OpenTryAgain
        ElseIf CommonM.Ern = ErrActiveXNotInstalled Or CommonM.Ern = 5 And InStr(CommonM.Erd, "type initi") > 0 Then ' -2146827311 type initialize HR = 0x80070005, E_ACCESSDENIED during install
            CommonM.fnDebug("QuickBooks Open Err 429 ", 5, False, True, True, False, False, False, 2000000, 0, "")
            QBClose("")
            CommonM.fnDebug("QuickBooks Open Install QBFC ", 5, False, True, True, False, False, False, 2000000, 0, "")
            CommonM.Msg = "Error " & CommonM.Erd & vbCrLf & "It looks like qbFC" & CStr(13) & " was not installed." & vbCrLf & "Install it now?"
            CommonM.retB = MsgBox(CommonM.Msg, MsgBoxStyle.YesNo, "TransImporter4")
            ' On Yes the installer is started or its download opened. After a 30-second wait the
            ' open is retried unless the user answers No. A refused install shows a critical
            ' message and returns False.
            If CommonM.retB = MsgBoxResult.Yes Then

                s = "qbFC" & CStr(13) & "_" & CStr(0) & "Installer.exe"
                t = OSCommon.AaaTeXEXEPath + s
                If My.Computer.FileSystem.FileExists(t) Then  'should be downloaded by main program
                    CommonM.fnDebug("QuickBooks Open Shelling QBFC " & t, 5, False, True, True, False, False, False, 2000000, 0, "")
                    Shell(t, AppWinStyle.MinimizedFocus, False, -1)
                Else
                    CommonM.Msg = t & " was not found in " & OSCommon.AaaTeXEXEPath & ". Do you want to download it from our web site?"
                    CommonM.DoErrorsNoReturn(CommonM.Msg, "INFO" & vbTab & vbTab & CommonM.Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, True, False, True, False, Nothing)
                    CommonM.retB = CommonM.ShellExecute(0, Nothing, "https://www.LorveTor.example/downloads/" & s, Nothing, OSCommon.AaaTeXEXEPath, 1)
                End If
                CommonM.Sleep(30000)
                CommonM.retB = MsgBox("Hit Yes AFTER qbFC has been installed or No to terminate. You may have to restart This program.", MsgBoxStyle.YesNo, "TransImporter4")
                If CommonM.retB = MsgBoxResult.No Then
                    CommonM.CloseEnd()
                End If
                Resume OpenTryAgain
            End If
            CommonM.Msg = "Error " & CommonM.Erd & vbCrLf & "It looks like qbFC" & CStr(13) & " was not installed and download/install was refused."

            CommonM.DoErrorsNoReturn(CommonM.Msg, "CRITICAL" & vbTab & CommonM.Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
            Resume ExitSub
        ElseIf CommonM.Ern = qbErrNotAuth OrElse CommonM.Ern = qbErrNotAuth2 Then 'this program doesn't have authorization to use QBFC  '-2147220756 This app is denied access
            ' A modal dialog in QuickBooks is handled by a retry loop. Any other authorization
            ' failure shows pOutReason and ends the program through CloseEnd.
            If CommonM.Erd.Contains("A modal dialog box is showing") Then
                CommonM.Msg = " Please close the QuickBooks screens - one or more is a must complete (Modal) screen " & vbCrLf & vbCrLf & CommonM.Msg & vbCrLf & vbCrLf & "Yes to retry after you close the modal screen, No to terminate, Cancel to continue without QuickBooks"
                CommonM.DoErrorsNoReturn(CommonM.Msg, "ERROR" & vbTab & vbTab & vbTab & CommonM.Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNoCancel, 7, False, False, True, False, Nothing)
                If CommonM.retB = MsgBoxResult.Cancel Then
                    GoTo ExitSub
                End If
                If CommonM.retB = MsgBoxResult.No Then
                    CommonM.CloseEnd()
                End If
                QBClose("") : Resume OpenTryAgain
            End If
            CommonM.DoErrorsNoReturn(pOutReason, "ERROR" & vbTab & vbTab & vbTab & pOutReason, "", MsgBoxStyle.Critical, 7, False, False, True, False, Nothing)

            CommonM.CloseEnd()
        ElseIf CommonM.Ern = qbErrNotOpen Then ' No App exists -10000 Try again
            ' The message asks the user to open a company and log on. No ends the program; any
            ' other reply closes the session and retries.
            pOutReason = "A QuickBooks company must be opened and user with the proper authority must be logged onto QuickBooks." & vbCrLf &
        "Hit YES to retry, NO to terminate." & vbCrLf & vbCrLf & "err=" & CStr(CommonM.Ern) & " " & CommonM.Erd
            CommonM.DoErrorsNoReturn(pOutReason, "ERROR" & vbTab & vbTab & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
            If CommonM.retB = MsgBoxResult.No Then
                CommonM.CloseEnd()
            End If
            If CommonM.retB = MsgBoxResult.Cancel Then
                Stop
            End If
            QBClose("") : Resume OpenTryAgain
        ElseIf CommonM.Ern = -2147220735 Then ' -2147220735 &HFFFFFFFF80040401 User aborted and can not be opened
            ' Only online mode prompts here. In desktop mode this error falls through to the
            ' shared retry prompt below.
            If DoingQBOE Then
                pOutReason = "Possible QBO Login failure, Retry? " & CStr(CommonM.Ern) & " " & CommonM.Erd
                FormMain.lblMsg.Text = pOutReason : FormMain.lblMsg.Refresh()
                CommonM.fnDebug(pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
                CommonM.retB = MsgBox(pOutReason, MsgBoxStyle.YesNoCancel, "TransImporter4")
                If CommonM.retB = MsgBoxResult.No Then
                    CommonM.CloseEnd()
                End If
                If CommonM.retB = MsgBoxResult.Cancel Then
                    GoTo ExitSub
                End If
                QBClose("") : Resume OpenTryAgain
            End If
        Else

            ' Unrecognised errors show a critical message and return False without retrying.
            CommonM.Msg = "QuickBooks Open No QuickBooks Err occured " & CStr(CommonM.Ern) & " " & CommonM.Erd
            CommonM.DoErrorsNoReturn(CommonM.Msg, "CRITICAL" & vbTab & CommonM.Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
            i = i
            Resume ExitSub
        End If
        ' Reached only by branches that neither Resume nor GoTo: the unknown-country message, the
        ' upgrade and authorization message, the lost connection, and this error code in desktop
        ' mode. No terminates the program at once; otherwise the session is closed and the open is
        ' retried.
        CommonM.fnDebug("QuickBooks Open No QuickBooks fall thru " & CStr(CommonM.Ern) & " " & CommonM.Erd, 5, False, True, True, False, False, False, 2000000, 0, "")
        CommonM.retB = MsgBox("QuickBooks must be running." & vbCrLf & "Hit YES to retry, NO to terminate." & vbCrLf & vbCrLf & "err=" & CStr(CommonM.Ern), MsgBoxStyle.YesNo, "TransImporter4")
        If CommonM.retB = MsgBoxResult.No Then
            End
        End If
        If CommonM.retB = MsgBoxResult.Cancel Then
            Stop
        End If
        QBClose("") : Resume OpenTryAgain

    End Function

End Module
