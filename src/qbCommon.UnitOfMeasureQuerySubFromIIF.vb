' Queries QuickBooks for unit-of-measure sets and loads them into module-level arrays, collections
' and dictionaries shared with the rest of qbCommon. The query asks for one set by ListID, one set
' by full name, or all sets filtered by active status. The shared request set is cleared and
' filled, then sent through QBSessionManager.DoRequests. Each response's set list is then walked,
' recording each set's base unit, its default units, and its related units with their conversion
' ratios. UOMNdx is a running row index across all sets, and CheckUOMBounds is called before rows
' are written at it. Errors go to L2, which logs and exits through L1 or asks the user; L1 logs
' the exit and clears the request set again.
Option Strict Off
Option Explicit On
Imports Interop.QBFC16
Partial Module qbCommon
    ''' <summary>
    ''' ListID takes priority over name when both are given, and pActive is used only when both are
    ''' empty. Returns True once any set entry is read. pOutReason receives the status code and
    ''' message on a non-zero status, or the error text on a runtime error.
    ''' </summary>
    Public Function UnitOfMeasureQuerySubFromIIF(Optional ByRef pName As String = "", Optional ByRef pListID As String = "",
                                                 Optional ByRef pActive As ENActiveStatus = ENActiveStatus.asAll,
                                                 Optional ByRef pOutReason As String = "") As Boolean
        Dim j, sx As Short
        Dim n As Integer
        ' Any runtime error from here on jumps to L2.
        On Error GoTo L2
        Dim Ero As String = "Unit of Measure Query Sub Enter name=" & pName & " ListID=" & pListID & " Active=" & pActive
        fnDebug(Ero, 5, False, True, True, False, False, False, 2000000, 0, "")
        ' Removes requests left in the shared request set so that only this query is sent.
        RequestMsgSetQ.ClearRequests()

        ' Recreated on every call, so no entry of an earlier call stays.
        UOMNameDict = New Dictionary(Of String, String()) ' clear dictionary NOTES names may contain comma, so can't stringbuilder
        UOMAbvDict = New Dictionary(Of String, String())
        UOMConversionDict = New Dictionary(Of String, Decimal)

        ' The query is appended to the shared request set and also kept in the module-level
        ' UnitOfMeasureQuery.
        UnitOfMeasureQuery = RequestMsgSetQ.AppendUnitOfMeasureSetQueryRq
        If pListID <> "" Then
            '2.8.5  Renamed ListList to ORListQuery
            UnitOfMeasureQuery.ORListQuery.ListIDList.Add(pListID)
        ElseIf pName <> "" Then
            UnitOfMeasureQuery.ORListQuery.FullNameList.Add(pName)
        Else
            ' Only the full-list query empties both collections, and only that query adds sets to
            ' UnitOfMeasureCollection below, so the collection then holds just this result.
            CollectionClear(UnitOfMeasureSetCollection, "")
            CollectionClear(UnitOfMeasureCollection, "")
            CheckUOMBounds(True, 20, 10, -4, False)
            ' The active-status filter applies only to the full list; a ListID or name lookup is
            ' not filtered by it.
            UnitOfMeasureQuery.ORListQuery.ListFilter.ActiveStatus.SetValue(pActive)
        End If
        ' All appended requests go out in one call, and one response comes back per request.
        ResponseMsgSetQ = QBSessionManager.DoRequests(RequestMsgSetQ)
        rsList = ResponseMsgSetQ.ResponseList
        Dim RowCnt As Short
        Dim R(), R2() As String
        ' RowCnt is still 0 here, so R and R2 start with one slot; they are resized for each set
        ' below.
        ReDim R(RowCnt), R2(RowCnt)
        For j = 0 To rsList.Count - 1
            Response = rsList.GetAt(j)
            StatusCode = Response.StatusCode
            StatusMessage = Response.StatusMessage
            StatusSeverity = Response.StatusSeverity
            ' Any non-zero status sets pOutReason and jumps to L1, so later responses are not read
            ' and the result stays False unless an earlier response already set it.
            If StatusCode <> 0 Then
                If StatusCode = 1 OrElse StatusCode = 500 Then
                    Msg = "No invoices were found within  range"
                    Ero = "UOM Query Sub " & Msg
                    fnDebug(Ero, 5, False, True, True, False, False, False, 2000000, 0, "")
                Else
                    If pName = "" AndAlso pListID = "" Then
                        CheckUOMBounds(True, 0, 10, -4, False)
                    End If
                    Msg = "Units of Measure Quick, Message from QuickBooks. Status Code = " & Response.StatusCode & ", Status Message = " & Response.StatusMessage & ", Status Severity = " & Response.StatusSeverity
                    Ero = "UOM Query Sub error " & Msg
                    fnDebug(Ero, 5, False, True, True, False, False, False, 2000000, 0, "")
                    ' A "warn" severity and code 3250 are only logged. Any other code asks the
                    ' user, and retB is read afterwards for the answer; Cancel writes a note to
                    ' FormMain's label.
                    If LCase(Response.StatusSeverity) = "warn" Then
                        n = n
                    ElseIf StatusCode = 3250 Then
                        fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
                    Else
                        DoErrorsNoReturnCancel(Msg, "INFO" & vbTab & Msg, "YES to continue, NO to terminate, Cancel to cancel operation",
                                               MsgBoxStyle.YesNo, 7, False, False, True, Nothing)
                        If retB = MsgBoxResult.Cancel Then
                            FormMain.lblMsg.Text = "User Cancelled (UOMQS004780) " & Msg
                        End If
                    End If
                End If
                pOutReason = StatusCode & " " & StatusMessage
                GoTo L1
            End If
            UnitOfMeasureSetRetList = Response.Detail
            Ero = "UOM Query Sub count=" & UnitOfMeasureSetRetList.Count
            fnDebug(Ero, 5, False, True, True, False, False, False, 2000000, 0, "")
            Dim I As Short = UnitOfMeasureSetRetList.Count
            ' Keeps the largest count seen, though at the first set below it is reset to this
            ' response's count.
            If UnitOfMeasureSetRetList.Count > UOMSetNamesMaxCnt Then
                UOMSetNamesMaxCnt = UnitOfMeasureSetRetList.Count
            End If
            For I = 0 To UnitOfMeasureSetRetList.Count - 1
                ' Set inside the loop, so an empty set list leaves the result False.
                UnitOfMeasureQuerySubFromIIF = True
                UnitOfMeasureSetRet = UnitOfMeasureSetRetList.GetAt(I)
                RowCnt = If(UnitOfMeasureSetRet.RelatedUnitList Is Nothing, 0, UnitOfMeasureSetRet.RelatedUnitList.Count)
                ' ReDim without Preserve clears the per-set arrays on the first set. Their row
                ' count comes from this response's count. The conversion array's second dimension
                ' comes from UOMSetNameAR's length at this moment and grows with it below.
                If I = 0 Then
                    UOMSetNamesMaxCnt = UnitOfMeasureSetRetList.Count
                    ReDim UOMConversionRatioAR(UOMSetNamesMaxCnt - 1, UOMSetNameAR.Length - 1)
                    ReDim UOMPerSetNdxAR(UOMSetNamesMaxCnt - 1), UOMSetNamesUniqueAR(UOMSetNamesMaxCnt - 1)
                    UOMSetNameUniqueNdx = 0
                    ReDim UOMNamePerSetAR(UOMSetNamesMaxCnt - 1, 20), UOMAbvPerSetAR(UOMSetNamesMaxCnt - 1, 20)
                End If
                ' R and R2 get RowCnt+1 slots: slot 0 for the base unit and 1..RowCnt for related
                ' units, so a set with 3 related units gets 4 slots.
                ReDim R(RowCnt), R2(RowCnt)
                If UnitOfMeasureSetRet.IsActive.GetValue = False Then
                    n = n
                End If
                Dim Tname As String = UnitOfMeasureSetRet.Name.GetValue
                ' A name is stored only if it is not already in the array. At most one name per
                ' set is added, so the slots sized above are enough.
                If Array.IndexOf(UOMSetNamesUniqueAR, Tname) < 0 Then
                    UOMSetNamesUniqueAR(UOMSetNameUniqueNdx) = Tname
                    UOMSetNameUniqueNdx += 1
                End If
                'just in case it's same Set name with different list id
                UOMSetNameAR(UOMNdx) = Tname
                ' Only a full-list query fills the collection, matching the clearing done before
                ' the request.
                If pName = "" AndAlso pListID = "" Then
                    UnitOfMeasureCollection.Add(UnitOfMeasureSetRet)
                End If
                'Order is important because each of following get the .Value and hence can't check for none in same statemeng
                Dim BsnameA, BsabvA As String
                QBGetVal(UnitOfMeasureSetRet.BaseUnit.Name, BsnameA, False, False, False)
                QBGetVal(UnitOfMeasureSetRet.BaseUnit.Abbreviation, BsabvA, False, False, False)
                Dim StType As String = UnitOfMeasureSetRet.UnitOfMeasureType.GetAsString
                UnitOfMeasureType = UnitOfMeasureSetRet.UnitOfMeasureType.GetValue '2.5.6e
                ' Runs before the writes at UOMNdx below, as it does before each related-unit row.
                CheckUOMBounds(False, 20, 10, -4, False)
                UOMTypeStrAR(UOMNdx) = StType
                UOMTypeCodeAR(UOMNdx) = UnitOfMeasureType
                UOMListIDAR(UOMNdx) = UnitOfMeasureSetRet.ListID.GetValue
                UOMBaseNameAR(UOMNdx) = BsnameA
                UOMBaseAbvAR(UOMNdx) = BsabvA
                R(0) = BsnameA
                R2(0) = BsabvA
                ' Column 0 of the per-set tables holds the upper-cased base unit; related units
                ' fill columns 1 onward.
                UOMNamePerSetAR(I, 0) = UCase(BsnameA)
                UOMAbvPerSetAR(I, 0) = UCase(BsabvA)
                'Checking default unit
                WhereAT = "UOMQS, DEFAULT"
                DefaultUnitList = UnitOfMeasureSetRet.DefaultUnitList
                ' Cleared so that values from an earlier set do not carry over when this set has
                ' no default list.
                V = Nothing
                V2 = Nothing
                V3 = Nothing
                If Not DefaultUnitList Is Nothing Then
                    sx = DefaultUnitList.Count
                    Ero = "UOMQS, default count=" & sx
                    fnDebug(Ero, 5, False, True, True, False, False, False, 2000000, 0, "")
                    For sx = 0 To DefaultUnitList.Count - 1
                        WhereAT = "UOMQS, default ndx=" & sx & " UOMNdx=" & UOMNdx
                        V = Nothing
                        V2 = Nothing
                        V3 = Nothing
                        DefaultUnitRet = DefaultUnitList.GetAt(sx)
                        DefaultUnitRet.Unit.GetValue()
                        DefaultUnitRet.UnitUsedFor.GetAsString()
                        V = DefaultUnitRet.UnitUsedFor.GetValue()
                        V1 = DefaultUnitRet.UnitUsedFor.GetAsString()
                        V2 = DefaultUnitRet.Type.GetAsString()
                        V3 = DefaultUnitRet.Type.GetValue()
                        ' Each default unit's type and used-for text is appended to the current
                        ' row with a trailing tab, so two defaults give two tab-ended fields in
                        ' one string.
                        UOMDefaultStrAR(UOMNdx) = UOMDefaultStrAR(UOMNdx) & V2 & vbTab
                        UOMUsedForStrAR(UOMNdx) = UOMUsedForStrAR(UOMNdx) & V1 & vbTab
                        n = n
                    Next
                End If
                'Related
                WhereAT = "UOMQS, Related"
                ' A set with related units advances UOMNdx once per kept unit. A set without them
                ' advances it once in the block further below.
                If Not UnitOfMeasureSetRet.RelatedUnitList Is Nothing Then
                    UOMIsUsingItemSets = True
                    RowCnt = UnitOfMeasureSetRet.RelatedUnitList.Count
                    Ero = "UOMQS, related count=" & RowCnt
                    fnDebug(Ero, 5, False, True, True, False, False, False, 2000000, 0, "")
                    For RowCnt = 0 To UnitOfMeasureSetRet.RelatedUnitList.Count - 1
                        WhereAT = "UOMQS, Related ndx=" & RowCnt & " UOMNdx=" & UOMNdx
                        CheckUOMBounds(False, 20, 10, -4, False)
                        RelatedUnit = UnitOfMeasureSetRet.RelatedUnitList.GetAt(RowCnt)
                        Dim T, Tabv, TCnvRto As String
                        QBGetVal(RelatedUnit.Abbreviation, Tabv, False, False, False)
                        QBGetVal(RelatedUnit.ConversionRatio, TCnvRto, False, False, False)
                        QBGetVal(RelatedUnit.Name, T, False, False, False)
                        Dim Ttype As String
                        QBGetVal(RelatedUnit.Type, Ttype, False, False, False)
                        ' Offset by one because slot 0 holds the base unit.
                        R(RowCnt + 1) = T
                        R2(RowCnt + 1) = Tabv
                        ' A name with "[" followed later by "]" stays in R and R2 but skips the
                        ' rest of the loop: it gets no row, no ratio, no per-set column, and
                        ' UOMNdx does not advance.
                        n = InStr(T, "[")
                        If n > 0 Then
                            Dim n2 As Integer = InStr(n + 1, T, "]")
                            If n2 > 0 Then Continue For
                            n = n
                        End If
                        'Item sets:  note conversion=0 means conv by formula 
                        V = Nothing
                        V = RelatedUnit.Type.GetValue
                        RelatedUnit.Type.GetAsString()
                        ' After the first related unit, UOMNdx has moved past the row filled
                        ' before this loop. Each later row therefore copies the set name, ListID,
                        ' base unit and default text from the row above it.
                        If UOMSetNameAR(UOMNdx) = "" Then
                            UOMDefaultStrAR(UOMNdx) = UOMDefaultStrAR(UOMNdx - 1)
                            UOMListIDAR(UOMNdx) = UOMListIDAR(UOMNdx - 1)
                            UOMBaseAbvAR(UOMNdx) = UOMBaseAbvAR(UOMNdx - 1)
                            UOMBaseNameAR(UOMNdx) = UOMBaseNameAR(UOMNdx - 1)
                            UOMSetNameAR(UOMNdx) = UOMSetNameAR(UOMNdx - 1)
                        End If
                        UOMRelNameAR(UOMNdx) = T
                        UOMRelAbvAR(UOMNdx) = Tabv
                        ' The row dimension follows UOMSetNameAR as CheckUOMBounds grows it.
                        If UOMNdx >= UOMConversionRatioAR.GetLength(1) Then
                            ReDim Preserve UOMConversionRatioAR(UOMSetNamesMaxCnt - 1, UBound(UOMSetNameAR))
                        End If
                        If Not UOMConversionRatioAR(I, UOMNdx) = 0 Then
                            n = n
                        End If
                        UOMConversionRatioAR(I, UOMNdx) = ValDecSymFun(TCnvRto, "")
                        ' The key is SET:UNIT in upper case; "Weight" and "Pound" give
                        ' "WEIGHT:POUND". This dictionary is recreated on every call. A repeated
                        ' key keeps the first ratio.
                        If Not UOMConversionDict.ContainsKey(Tname.ToUpper & ":" & T.ToUpper) Then UOMConversionDict.Add(Tname.ToUpper & ":" & T.ToUpper, Convert.ToDecimal(TCnvRto))
                        ' Adds 20 columns when the next column would pass the end. For example,
                        ' with 21 columns (0..20) and UOMPerSetNdxAR(I) = 20, the check 21 >= 21
                        ' is true and the upper bound becomes 40.
                        If UOMPerSetNdxAR(I) + 1 >= UOMNamePerSetAR.GetLength(1) Then
                            ReDim Preserve UOMNamePerSetAR(UOMSetNamesMaxCnt - 1, UOMPerSetNdxAR(I) + 20),
                            UOMAbvPerSetAR(UOMSetNamesMaxCnt - 1, UOMPerSetNdxAR(I) + 20)
                        End If
                        UOMNamePerSetAR(I, UOMPerSetNdxAR(I) + 1) = UCase(T)
                        UOMAbvPerSetAR(I, UOMPerSetNdxAR(I) + 1) = UCase(Tabv)
                        ' UOMPerSetNdxAR(I) counts the related units stored for set I, which is
                        ' also the last filled column.
                        UOMPerSetNdxAR(I) += 1
                        UOMNdx += 1
                    Next
                Else
                    UOMIsUsingItemSets = False
                End If
                'Sets WITHOUT children or DEFAULTS
                WhereAT = "UOMQS, Sets"
                If Not UOMIsUsingItemSets Then
                    'Note that if no default and not item set then there no setnames
                    If UOMNdx > 0 Then
                        ' A set without related units takes any empty field from the previous row,
                        ' then uses one row of its own.
                        If UOMDefaultStrAR(UOMNdx) = "" Then UOMDefaultStrAR(UOMNdx) = UOMDefaultStrAR(UOMNdx - 1)
                        If UOMListIDAR(UOMNdx) = "" Then UOMListIDAR(UOMNdx) = UOMListIDAR(UOMNdx - 1)
                        If UOMBaseAbvAR(UOMNdx) = "" Then UOMBaseAbvAR(UOMNdx) = UOMBaseAbvAR(UOMNdx - 1)
                        If UOMBaseNameAR(UOMNdx) = "" Then UOMBaseNameAR(UOMNdx) = UOMBaseNameAR(UOMNdx - 1)
                        If UOMSetNameAR(UOMNdx) = "" Then UOMSetNameAR(UOMNdx) = UOMSetNameAR(UOMNdx - 1)
                    End If
                    UOMNdx += 1
                End If
                ' Keys are upper-cased set names. Lookups must upper-case too. A second set with
                ' the same name is not stored; the first one's units stay.
                If Not UOMNameDict.ContainsKey(Tname.ToUpper) Then UOMNameDict.Add(Tname.ToUpper, R)
                If Not UOMAbvDict.ContainsKey(Tname.ToUpper) Then UOMAbvDict.Add(Tname.ToUpper, R2)
            Next
        Next
        WhereAT = "UOMQS, Almost Done"
        ' The final call passes the running row count UOMNdx and True, after every response has
        ' been walked.
        CheckUOMBounds(False, 20, 10, UOMNdx, True)
        WhereAT = "UOMQS, Exit"
' Common exit for success, a non-zero status and handled errors: it logs the result and reason,
' then empties the shared request set.
L1:
        Ero = "Unit Of Measure Query Sub Exit " & CStr(UnitOfMeasureQuerySubFromIIF) & " " & pOutReason
        fnDebug(Ero, 5, False, True, True, False, False, False, 2000000, 0, "")
        RequestMsgSetQ.ClearRequests()
        Exit Function
L2:
        ' The error number and description are copied first, so they are still available when the
        ' message is built.
        Ern = Err.Number
        Erd = Err.Description
        pOutReason = "Unit Of Measure Query Sub Err=" & Ern & " hex(" & Hex(Ern) & ") " & Erd
        ' When MyTesting is set, Stop breaks into the debugger and Resume retries the line that
        ' failed.
        If MyTesting Then
            If Ern <> 1030 AndAlso Ern <> qbErrNotInVer Then
                n = n
            End If
            Stop
            Resume
        End If
        ' Errors 1030, qbErrNotInVer and 438 are only logged, and the function leaves through L1
        ' with the result it had reached.
        If (Ern = 1030 OrElse Ern = qbErrNotInVer) Or Ern = 438 Then  'wrong version sax
            fnDebug(pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
            Resume L1
        End If
        ' Other errors are shown to the user. On Cancel, pOutReason is replaced by the label text.
        DoErrorsNoReturnCancel(pOutReason, "ERROR" & vbTab & vbTab & vbTab & pOutReason, "YES to continue, NO to terminate, Cancel to cancel operation",
                               MsgBoxStyle.YesNo, 7, False, False, True, Nothing)
        If retB = MsgBoxResult.Cancel Then
            FormMain.lblMsg.Text = "Canceled (UOMQ004693) " & Msg
            pOutReason = FormMain.lblMsg.Text
        End If
        Resume L1
    End Function

End Module
