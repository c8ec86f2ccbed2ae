' Looks up QuickBooks classes and customers through QBFC requests and keeps customer lookups in
' step with a module-wide customer cache. The cache is a set of parallel arrays (full name, short
' name, ListID, account number, edit sequence) filled up to CustomerNdx. ClassQuerySub sends one
' class query, filtered by ListID or full name and by active status, and for an unnamed query
' fills the caller's collection and name arrays. CustomerQueryFromTabOrQB and GetCustomerNdx first
' scan the cache, optionally normalizing or reversing names, and only then fall back to
' CustomerQuerySub, appending a newly fetched customer or refreshing its edit sequence. Results
' come back through ByRef outputs and shared module variables such as CustomerRet and
' ThisCustomerNdx, so callers read those after a call.
Imports Interop.QBFC16
Imports VB = Microsoft.VisualBasic

Partial Module qbCommon


    ''' <summary>
    ''' Holds the type of the last response examined by ClassQuerySub; being module-level, it stays
    ''' readable after the call.
    ''' </summary>
    Public ResponseType As Object

    ''' <summary>
    ''' Returns True once at least one class comes back. A non-empty pListID takes precedence over
    ''' pName, and pActive feeds the active-status filter. Only when pName is blank are pCol,
    ''' pNameAR and pFNAR reset and filled, so a named lookup leaves the caller's lists untouched.
    ''' Its other result is the module variable ClassName, holding the last class's name prefixed
    ''' with its parent's full name.
    ''' </summary>
    Public Function ClassQuerySub(Optional ByRef pName As String = "",
                                    Optional ByRef pListID As String = "",
                                    Optional ByRef pCol As Collection = Nothing,
                                    Optional ByRef pFNAR() As String = Nothing,
                                    Optional ByRef pActive As String = "",
                                    Optional ByRef pNameAR As String() = Nothing,
                                    Optional ByRef pOutReason As String = "") As Boolean

        On Error GoTo ClassQErr
        Dim I As Integer, J As Integer
        Dim Temp As String

        fnDebug("Class Query Sub Entered " & pName & "/" & pListID, 5, False, True, True, False, False, False, 2000000, 0, "")

        ' A blank name means a full list query, so the outputs are emptied first; ReDim also gives
        ' Nothing arrays a slot, which lets the filling branch below run for them.
        If pName = "" Then
            CollectionClear(pCol, "")
            ReDim pNameAR(0)
            ReDim pFNAR(0)
        End If

        QBOpen("", ENOpenMode.omDontCare, "", False, "")
        ' The request set is shared, so earlier requests are cleared before the class query is
        ' appended; with roeContinue QuickBooks keeps processing after a failing request instead
        ' of stopping the set.
        RequestMsgSetQ.ClearRequests()

        ClassQuery = RequestMsgSetQ.AppendClassQueryRq
        RequestMsgSetQ.Attributes.OnError = ENRqOnError.roeContinue


        QBSetVal(ClassQuery.ORListQuery.ListFilter.ActiveStatus, pActive, False, False, False, "", True, CurrencyPurchaseFormat, "")


        ' Only one filter is added: a non-empty ListID wins, and pName is then ignored.
        If Len(pListID) > 0 Then
            ClassQuery.ORListQuery.ListIDList.Add(pListID)
        Else
            QBAddVal(ClassQuery.ORListQuery.FullNameList, pName, False)
        End If


        'Perform the request and obtain a response from QuickBooks.
        ResponseMsgSetQ = QBSessionManager.DoRequests(RequestMsgSetQ)
        ResponseList = ResponseMsgSetQ.ResponseList

        'Interpret the response list.
        For I = 0 To ResponseList.Count - 1
            ' Responses with a nonzero status or no detail are skipped silently, so a failed query
            ' just leaves the function returning False.
            Response = ResponseList.GetAt(I)
            'Check if the message is returned successfully.
            If Response.StatusCode = 0 Then
                'the qbxml document is valid.
                If Not Response.Detail Is Nothing Then 'it has a document node
                    ResponseType = Response.Type.GetValue()
                    If ResponseType = ENResponseType.rtClassQueryRs Then
                        'Upcast to the corresponding response type.
                        ClassRetList = Response.Detail

                        If Not IsNothing(pNameAR) Then
                            ' Arrays are sized to Count, giving indexes 0 to Count, one slot more
                            ' than the classes returned; for example, 3 classes give 4 elements
                            ' with the last left empty.
                            ReDim pNameAR(ClassRetList.Count)
                        End If

                        If Not IsNothing(pFNAR) Then
                            ReDim pFNAR(ClassRetList.Count)
                        End If

                        'Interpret the response.
                        For J = 0 To ClassRetList.Count - 1
                            ClassRet = ClassRetList.GetAt(J)
                            ClassQuerySub = True

                            ClassName = ClassRet.Name.GetValue

                            Temp = ClassRet.FullName.GetValue()
                            If Not ClassRet.IsActive Is Nothing Then
                                Temp = ClassRet.IsActive.GetValue()
                            End If
                            ' A class under a parent gets a qualified name; for example, parent
                            ' "Region" and name "East" give ClassName "Region:East".
                            If Not ClassRet.ParentRef Is Nothing Then
                                Temp = ClassRet.ParentRef.FullName.GetValue()
                                If Len(Temp) > 0 Then
                                    ClassName = Temp & ":" & ClassName
                                End If
                            End If
                            Temp = ClassRet.Sublevel.GetValue()
                            ' Outputs are filled only for the unnamed list query, and entry J of
                            ' both arrays comes from the same class, so the arrays stay parallel.
                            If Len(pName) = 0 Then
                                If Not IsNothing(pCol) Then
                                    pCol.Add(Item:=ClassRet)
                                End If
                                If Not IsNothing(pNameAR) Then
                                    pNameAR(J) = ClassRet.Name.GetValue()
                                End If
                                If Not IsNothing(pFNAR) Then
                                    pFNAR(J) = ClassRet.FullName.GetValue()
                                End If
                            End If
                        Next
                    End If
                End If
            End If
        Next
GetOut:
        fnDebug("Class Query Sub Exit " & ClassQuerySub & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")

        Exit Function
' Under MyTesting the handler breaks and retries the failing statement. Otherwise it reports the
' error, puts the message in pOutReason and resumes at the normal exit, leaving the return value
' as it stood.
ClassQErr:
        Ern = VB.Err.Number
        Erd = Err.Description
        Msg = "Get Lists " & Ern & " " & Erd & " " & WhereAT
        If MyTesting Then
            Stop
            Resume
        End If
        retB = 0
        Msg = "the program had an error get the lists from QuickBooks " & vbCrLf & Msg

        pOutReason = Msg
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        Resume GetOut

    End Function


    ''' <summary>
    ''' Resolves a customer, optionally a job under it, first against the cache and then against
    ''' QuickBooks. On a cache hit ThisCustomerNdx and pListID are set and the function returns
    ''' True. With pDoQueryForce the customer is then re-queried to refresh CustomerRet,
    ''' pOutCustomerRet and the cached edit sequence; otherwise the function returns straight away.
    ''' A miss with querying enabled looks up pName in QuickBooks and appends the result to the
    ''' cache.
    ''' </summary>
    Public Function CustomerQueryFromTabOrQB(ByRef pName As String,
                                             Optional ByRef pJob As String = "",
                                             Optional ByRef pDoJob As Boolean = True,
                                             Optional ByRef pDoQuery As Boolean = True,
                                             Optional ByRef pOutCustomerRet As ICustomerRet = Nothing,
                                             Optional ByVal pDoQueryForce As Boolean = True,
                                             Optional ByVal pDoReverse As Boolean = False,
                                             Optional ByVal pRemoveCommas As Boolean = False,
                                             Optional ByRef pOutReason As String = "") As Boolean

        Dim I As Integer, pListID As String = ""
        Dim FoundFromBol As Boolean
        Dim xName As String = pName
        On Error GoTo CustomerQTabOrQBErr

        ' From this program version on, the form's checkboxes override the comma-removal and
        ' reverse arguments.
        If thisPV >= 7 Then
            pRemoveCommas = aTransImporterM.FormMain.chkRemoveCommasSpaces.Checked
            pDoReverse = aTransImporterM.FormMain.chkCustomerNameReverse.Checked
        End If

        ' A single word cannot be reversed, so reversing is turned off when the name has neither a
        ' space nor a comma.
        If Not pName.Contains(" ") AndAlso Not pName.Contains(",") Then
            pDoReverse = False
        End If
        ' Negative marker meaning no cache entry has been matched yet.
        ThisCustomerNdx = -494

        If pName = "" AndAlso pJob = "" Then
            pOutReason = "Customer query name is blank"
            GoTo AllOut
        End If

        If pJob <> "" Then
            I = I
        End If
        CheckCustomerBounds(False, 500, 100, -9)

        Dim NameUC As String = UCase(pName)
        Dim JobUC As String = UCase(pJob)


        Dim FullNameUC As String = pName.ToUpper

        If pJob <> "" Then
            If NameUC.Contains(":") Then
                sAR = NameUC.Split(CChar(":"))

                If sAR.Last = pJob.ToUpper Then
                    ReDim Preserve sAR(sAR.Length - 2)
                End If
                Join(sAR, ":")
            End If
        End If
        If pDoJob AndAlso pJob = "" Then
            I = I
        End If
        If NameUC = "" AndAlso (pDoJob = False Or pJob = "") Then
            pOutReason = "Names Blank"
            GoTo AllOut
        End If

        Dim NameChkUC = NameUC & ":" & JobUC

        If NameChkUC.EndsWith(":") Then
            NameChkUC = Left(NameChkUC, Len(NameChkUC) - 1)
        End If
        Dim Temp As String = ""
        Dim TempName2 As String = ""
        ' Commas are stripped and runs of two to four spaces collapsed into one; for example,
        ' "SMITH,  JOHN" becomes "SMITH JOHN".
        If pDoReverse OrElse pRemoveCommas Then
            NameUC = Replace(Replace(Replace(Replace(NameUC, ",", ""), "    ", " "), "   ", " "), "  ", " ")
            JobUC = Replace(Replace(Replace(Replace(JobUC, ",", ""), "    ", " "), "   ", " "), "  ", " ")
        End If


        Dim NewName As String = NameUC
        Dim NewJob As String = JobUC
        ' Reversing flips the word order so a name given last-first can match a cached first-last
        ' name; for example, "SMITH JOHN" gives NewName "JOHN SMITH".
        If pDoReverse Then
            Dim sNameAR() As String = Split(NameUC, " ")
            Dim sJobAR() As String = Split(JobUC, " ")
            NewName = ""
            For I = sNameAR.Length - 1 To 0 Step -1
                NewName = NewName & sNameAR(I) & " "
            Next
            NewJob = ""
            For I = sJobAR.Length - 1 To 0 Step -1
                NewJob = NewJob & sJobAR(I) & " "
            Next
            NewName = Trim(NewName)
            NewJob = Trim(NewJob)
        End If


        ' An exact, case-sensitive hit in the full-name array lets the scan start there; otherwise
        ' the whole filled part of the cache, up to CustomerNdx, is scanned.
        I = Array.IndexOf(CustomerFNAR, pName)
        If I < 0 Then I = 0
        For I = I To CustomerNdx - 1
            Temp = UCase(CustomerFNAR(I))
            TempName2 = UCase(CustomerNameAR(I))
            ' Cached names get the same comma and space cleanup as the input, so both sides can
            ' compare equal.
            If pDoReverse OrElse pRemoveCommas Then
                Temp = Replace(Replace(Replace(Temp, "    ", " "), "   ", " "), "  ", " ")
                TempName2 = Replace(Replace(Replace(TempName2, "    ", " "), "   ", " "), "  ", " ")

                Temp = Replace(Temp, ",", "")
                TempName2 = Replace(TempName2, ",", "")
            End If
            ' A match occurs when the job equals the cached short name of a job under the given
            ' name (of any customer when only the job is given), or the name equals the cached
            ' full name; with reversing on, the reversed name and job match the same way.
            Dim Case10Bool = pDoJob AndAlso NameUC <> "" AndAlso ((JobUC = TempName2 AndAlso (NameUC = JobUC OrElse Temp = NameUC & ":" & JobUC)) OrElse (pDoReverse AndAlso NewJob = TempName2 AndAlso (NewName = NewJob OrElse Temp = NewName & ":" & NewJob)))
            ' Case20 matches the name, or its reversed form, against the cached full name.
            Dim Case20Bool = NameUC = Temp OrElse (pDoReverse AndAlso NewName = Temp)
            Dim TestBool21 = Case10Bool Or Case20Bool

            ' The second set of conditions is only compared with the first to stop at a breakpoint
            ' when they disagree; only TestBool21 decides the match.
            Dim Case11Bool = Not pDoJob AndAlso NameUC <> "" AndAlso NameUC = Temp
            Dim Case30Bool = ((pDoJob AndAlso NameUC <> "") AndAlso JobUC = TempName2) OrElse (pDoReverse AndAlso NewJob = TempName2 AndAlso TempName2 <> "")
            Dim TestBoolx2 = Case11Bool OrElse Case30Bool

            If TestBool21 <> TestBoolx2 Then
                I = I
            End If

            ' The first matching entry wins.
            If TestBool21 Then
                ThisCustomerNdx = I
                xName = CustomerFNAR(ThisCustomerNdx)
                pListID = CustomerListIDAR(ThisCustomerNdx)
                CustomerQueryFromTabOrQB = True
                FoundFromBol = True
                ' With pDoQueryForce the loop exits so the customer is re-read from QuickBooks
                ' under its cached full name and ListID; otherwise the cached data is used as it
                ' is.
                If pDoQueryForce Then
                    Exit For
                Else
                    GoTo AllOut
                End If
            End If

        Next

        Dim TempCust As ICustomerRet = Nothing
        If pDoQuery OrElse pDoQueryForce Then
            ' xName starts as pName and becomes the cached full name on a hit, so a miss queries
            ' QuickBooks by the name as given, with an empty ListID.
            If xName = "" Then
                pOutReason = "My Name is blank " & pName & "/" & pListID
                GoTo AllOut
            End If
            Dim ThisName As String = xName
            CustomerQueryFromTabOrQB = CustomerQuerySub(TempCust, ThisName, "", Nothing, Nothing, Nothing, Nothing, "", pListID, "", "", "", "", True, 500, 0, False, False, "", "", "")
            If CustomerQueryFromTabOrQB Then
                CustomerRet = TempCust
                pOutCustomerRet = TempCust

                ' A new customer is appended at CustomerNdx and the count is bumped. A cached one
                ' only gets its edit sequence refreshed, which QuickBooks checks when the record
                ' is later modified.
                If Not FoundFromBol Then
                    AddCustomerToARFromRet(TempCust, CustomerNdx, True, Nothing, "")
                    ThisCustomerNdx = CustomerNdx
                    CustomerNdx += 1

                Else
                    CustomerEditSequenceAR(ThisCustomerNdx) = TempCust.EditSequence.GetValue
                End If
            End If
        Else
            I = I
        End If
AllOut:
        ' A pending stop request overrides any result: the function returns False and retB is set
        ' to 2.
        If bStop Then
            bStopIgnore = False
            CustomerQueryFromTabOrQB = False
            retB = 2
        End If

        fnDebug("Customer Query from Tab or QuickBooks Exit " & CustomerQueryFromTabOrQB & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function
' Reports errors the same way as ClassQuerySub's handler, resuming at AllOut so the stop check and
' debug output still run.
CustomerQTabOrQBErr:
        Ern = VB.Err.Number
        Erd = Err.Description
        Msg = "Customer Query From Tab or QuickBooks " & Ern & " " & Erd & " " & WhereAT
        If MyTesting Then
            Stop
            Resume
        End If
        retB = 0
        Msg = "the program had an error get the lists from QuickBooks " & vbCrLf & Msg
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate",
                         MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        Resume AllOut
    End Function


    ''' <summary>
    ''' Returns the cache index of a customer found by ListID, account number or name, in that order
    ''' of preference. When the flags allow, it queries QuickBooks and appends the customer to the
    ''' cache; a negative value means not found. pOutName receives the cached full name and
    ''' pOutRetObj the queried customer, if any.
    ''' </summary>
    Public Function GetCustomerNdx(ByVal pName As String,
                                       Optional ByVal pDoQuery As Boolean = False,
                                       Optional pDoQueryIfNotInList As Boolean = False,
                                       Optional ByVal pThisCust As Boolean = False,
                                       Optional ByVal pListID As String = "",
                                       Optional pIgnoreSettings As Boolean = False,
                                       Optional ByRef pOutRetObj As ICustomerRet = Nothing,
                                       Optional ByRef pOutName As String = "",
                                       Optional ByVal pAccntNo As String = "",
                                       Optional ByRef pOutReason As String = "") As Integer


        Dim NewStr As String = ""
        Dim UcNewName As String = ""
        Dim UCName As String = Trim(UCase(pName))


        Dim CustomerFound As Boolean
        Dim I As Integer, J As Integer
        Dim TempCustomerNdx As Integer = -1
        pOutReason = ""
        pOutRetObj = Nothing
        pOutName = ""
        WhereAT = "GTCN, Enter "
        ' Sentinel returned when nothing is found, including the all-blank early exit.
        TempCustomerNdx = -2929
        Try
            pName = Trim(pName)

            pListID = Trim(pListID)
            UcNewName = UCase(pName)
            If pName = "" And pListID = "" AndAlso pAccntNo = "" Then
                pOutReason = "Name, listid and acctno are blank "
                GoTo NoName
            End If

            ' CheckCustomerBounds sets up the cache arrays when they have not been created yet,
            ' before IndexOf searches them.
            If IsNothing(CustomerFNAR) Then CheckCustomerBounds(True, 50, 100, -9)

            I = 0
            ' The lookup key only chooses where the scan starts. With a ListID the scan also
            ' compares ListIDs, while an account number falls back to comparing the upper-cased
            ' name against full names.
            If pListID <> "" Then
                I = Array.IndexOf(CustomerListIDAR, pListID)

                UcNewName = pListID
            ElseIf pAccntNo <> "" Then
                I = Array.IndexOf(CustomerAccntNoUCAR, UCase(pAccntNo).ToUpper())

            Else
                ' Names longer than the cache limit are cut to it and logged. A name with a colon
                ' is a parent-qualified full name and is allowed 205 characters; for example, a
                ' 250-character job path is cut to its first 205.
                Dim MaxLen2 As Integer = CustomerMaxLen
                If pName.Contains(":") Then MaxLen2 = 205
                If pName.Length > MaxLen2 Then
                    pOutReason = "Name length > max=" & MaxLen2 & " name length=" & pName.Length & vbCrLf & "name=" & pName & vbCrLf & "  to=" & Left(pName, MaxLen2) & vbCrLf
                    pName = Left(pName, MaxLen2)
                    UcNewName = UCase(pName)
                    UCName = UcNewName

                    Dim MesgStr As String = "INFO" + vbTab & InCntWorkingOn & vbTab & pName & vbTab & pOutReason
                    WriteLog(MesgStr, False, False, "", "", "", "", "", "", "added", "")

                End If
                I = Array.IndexOf(CustomerFNAR, pName)

            End If
            If I < 0 Then I = 0


            For J = I To CustomerNdx - 1
                NewStr = UCase(CustomerFNAR(J))

                If pListID <> "" Then
                    NewStr = CustomerListIDAR(J)
                End If

                ' The key matched, but the entry is taken only if the ListID, full name or short
                ' name also equals the request; ThisCustomerNdx is set before that check.
                If UcNewName = NewStr Then
                    ThisCustomerNdx = J
                    WhereAT = "GTCN, opt Name " & J
                    If pListID = CustomerListIDAR(J) AndAlso pListID <> "" _
                       OrElse (UCName = UCase(CustomerFNAR(J)) AndAlso UCName <> "" OrElse
                         UCName = UCase(CustomerNameAR(J)) AndAlso UCName <> "") Then
                        TempCustomerNdx = J
                        GoTo GotIt
                    End If

                End If
            Next
            WhereAT = "GTCN, Not found " & J
            ' On a cache miss without pThisCust or pIgnoreSettings, nothing is queried here. A
            ' query for the current customer happens only once unless settings are ignored.
            If Not pThisCust AndAlso Not pIgnoreSettings Then
                J = J
                WhereAT = "GTCN, This Cust "

            ElseIf Not ThisCustomerQueriedBol OrElse pIgnoreSettings Then
                WhereAT = "GTCN, This Cust not Qed "
                If pDoQuery Then
                    ThisCustomerQueriedBol = pThisCust
                    ' Setting CustomerFound before the query keeps the pDoQuery branch after GotIt
                    ' from querying again, even if this query fails.
                    CustomerFound = True
                    Dim Customerx As ICustomerRet = Nothing
                    If CustomerQuerySub(Customerx, pName, "", Nothing, Nothing, Nothing, Nothing, "", "", "", "", "", "", True, 500, 0, False, False, "", "", pOutReason) Then
                        ' The module variable CustomerRet is read after the call, not Customerx.
                        ThisCustomerListID = CustomerRet.ListID.GetValue
                        ThisCustomerEditSequence = CustomerRet.EditSequence.GetValue


                        If Not AddCustomerToARFromRet(CustomerRet, CustomerNdx, True, Nothing, "") Then
                            J = J
                            pOutReason = "Add Customer To AR From Ret failed "
                        Else
                            ' The new entry's index is taken as one below CustomerNdx after the
                            ' add.
                            TempCustomerNdx = CustomerNdx - 1
                        End If
                    End If

                Else
                    J = J
                End If
            End If
GotIt:
            ' A query happens here only on a miss: with pDoQuery when no query ran above, or with
            ' pDoQueryIfNotInList regardless. The ListID sent is ThisCustomerListID, which is set
            ' to pListID on a miss.
            If (TempCustomerNdx <= -1 AndAlso pDoQuery AndAlso Not CustomerFound) OrElse (TempCustomerNdx < 0 AndAlso pDoQueryIfNotInList) Then
                If TempCustomerNdx < 0 Then
                    ThisCustomerListID = pListID
                End If
                CustomerFound = True
                Dim TempCustomerx As ICustomerRet = Nothing
                If CustomerQuerySub(TempCustomerx, pName, "", Nothing, Nothing, Nothing, Nothing, "", ThisCustomerListID, "", "", "", "", True, 500, 0, False, False, "", "", pOutReason) Then
                    pOutRetObj = CustomerRet
                    ThisCustomerEditSequence = CustomerRet.EditSequence.GetValue

                    If TempCustomerNdx < 0 Then
                        ' The cache is checked for room before the customer is appended at
                        ' CustomerNdx, and that slot then gets the edit sequence.
                        CheckCustomerBounds(False, 500, 100, -9)
                        If Not AddCustomerToARFromRet(CustomerRet, CustomerNdx, True, Nothing, pOutReason) Then
                            J = J
                        End If
                        TempCustomerNdx = CustomerNdx
                    End If
                    CustomerEditSequenceAR(TempCustomerNdx) = ThisCustomerEditSequence
                End If

            End If

            WhereAT = "GTCN, Exit "


            ' Only a real index yields an output name; the negative sentinels leave pOutName
            ' blank.
            If TempCustomerNdx >= 0 Then
                pOutName = CustomerFNAR(TempCustomerNdx)
            End If
        Catch ex As Exception
            ' The reason collects the message, any inner message and the stack trace. After
            ' reporting, flow continues to the exit with whatever index was found so far.
            pOutReason = "Get This Customer Ndx Err=" & Err.Number & " " & ex.Message

            If ex.InnerException IsNot Nothing Then
                pOutReason &= " " & ex.InnerException.Message
            End If
            If ex.StackTrace IsNot Nothing Then
                pOutReason &= " " & ex.StackTrace.ToString
            End If
            If MyTesting Then Stop
            DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate",
                             MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        End Try
NoName:
        fnDebug("Get This Customer Ndx Exit " & TempCustomerNdx & " " & pOutReason & " Name=" & pName & " do Q=" & pDoQuery & " this cust=" & pThisCust, 5, False, True, True, False, False, False, 2000000, 0, "")

        Return TempCustomerNdx

    End Function


End Module
