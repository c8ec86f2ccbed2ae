' Loads QuickBooks unit-of-measure sets through QBFC into eleven module-level parallel arrays
' indexed by UOMNdx, then answers lookups against them. UnitOfMeasureQuerySub builds one set query
' on the shared request set and sends it. It writes one row per kept related unit, or one row for
' a set with none, and calls CheckUOMBounds before writes to grow the arrays and at the end to
' trim them. UOMFind scans rows 0 to UOMNdx-1 with Like patterns on names and abbreviations, and
' UOMGetConvByRelName returns the conversion ratio of the row it finds. Lookups see only rows
' loaded by earlier queries: a query for all sets resets the arrays and UOMNdx, while one by
' ListID or name appends to them.
Imports Interop.QBFC16

Partial Module qbCommon
    ''' <summary>
    ''' Returns True only if at least one set was read from a response. pListID takes priority over
    ''' pName, and with both empty all sets are fetched using the pActive filter. pOutReason is
    ''' ByRef and receives the error text when the handler runs. Every exit passes through GetOut
    ''' except the NoMoreQueries exit.
    ''' </summary>
    Function UnitOfMeasureQuerySub(Optional ByRef pName As String = "", Optional ByRef pListID As String = "", Optional ByRef pActive As ENActiveStatus = ENActiveStatus.asAll, Optional ByRef pOutReason As String = "") As Boolean
        Dim i, iClose As Integer
        Dim sx, sy, sTypeStr, sRelName, sRelAbv, sRelConv, sRelType As String
        Dim RespNdx, j, k, r As Short
        Dim OK As Boolean
        ' Static, so it survives between calls. Once error 91 has been hit, every later call stops
        ' right before DoRequests and returns False without sending any request.
        Static NoMoreQueries As Boolean

        On Error GoTo ErrHandler
        CommonM.fnDebug("Unit Of Messagure Query Sub Entry " & pName & " Id=" & pListID & " Active=" & pActive & " QuickBooks TheProgram=" & QBProductName, 5, False, True, True, False, False, False, 2000000, 0, "")
        ' WhereAT is updated before each risky step so the error handler can report which step
        ' failed.
        CommonM.WhereAT = "UOM Entry "
        ' The request set is shared module state. It is created once with stop-on-error, and on
        ' later calls it is only cleared, so an earlier query is not sent again.
        If RequestMsgSetQ Is Nothing Then
            CommonM.WhereAT = "UOM Entry Msg Set nothing 111 "
            RequestMsgSetQ = QBSessionManager.CreateMsgSetRequest(QBCountry, sQBMaj, sQBMin)
            CommonM.WhereAT = "UOM Entry Msg Set nothing 222 "
            RequestMsgSetQ.Attributes.OnError = ENRqOnError.roeStop
        Else
            CommonM.WhereAT = "UOM Entry Msg Set clearing "
            RequestMsgSetQ.ClearRequests()
        End If
        CommonM.WhereAT = "UOM Entry Msg Set the Query "
        UnitOfMeasureQuery = RequestMsgSetQ.AppendUnitOfMeasureSetQueryRq()
        ' A ListID or name query resets neither the arrays nor UOMNdx, so its rows are appended
        ' after the rows already loaded.
        If pListID <> "" Then
            CommonM.WhereAT = "UOM by listid "
            UnitOfMeasureQuery.ORListQuery.ListIDList.Add(pListID) 'Add list ID to it
        ElseIf pName <> "" Then
            CommonM.WhereAT = "UOM by name "
            UnitOfMeasureQuery.ORListQuery.FullNameList.Add(pName) 'Add name to it
        Else 'All
            CommonM.WhereAT = "UOM else "
            CommonM.CollectionClear(UnitOfMeasureSetCollection, "")
            CommonM.CollectionClear(UnitOfMeasureCollection, "")
            CommonM.WhereAT = "UOM else  Check BOunds "
            ' CheckUOMBounds(True) reallocates all eleven arrays at upper bound 20 and sets UOMNdx
            ' to 0, so the full load starts on an empty table.
            CheckUOMBounds(True)
            CommonM.WhereAT = "UOM eelse add name if there "
            QBAddVal(UnitOfMeasureQuery.ORListQuery.FullNameList, pName, False)
            UnitOfMeasureQuery.ORListQuery.ListFilter.ActiveStatus.SetValue(pActive)
            UOMNdx = 0
        End If

        CommonM.WhereAT = "UOM Do Request "
        ' This exit skips GetOut, so the query just appended stays in the request set until the
        ' next call clears it at entry.
        If NoMoreQueries Then Exit Function
        ResponseMsgSetQ = QBSessionManager.DoRequests(RequestMsgSetQ)
        rsList = ResponseMsgSetQ.ResponseList
        CommonM.WhereAT = "UOM start  "
        With aTransImporterM.FormMain
            For RespNdx = 0 To rsList.Count - 1
                CommonM.WhereAT = "UOM RespPtr=" & RespNdx
                Response = rsList.GetAt(RespNdx)
                StatusCode = Response.StatusCode
                StatusMessage = Response.StatusMessage
                StatusSeverity = Response.StatusSeverity
                ' Status 1 and 500 end the call quietly, as do warnings and 3250. Any other
                ' nonzero status asks the user and then leaves too. All of these leave the whole
                ' loop, so responses after a failing one are not read.
                If StatusCode <> 0 Then
                    CommonM.WhereAT = "UOM status=" & StatusCode & " " & StatusMessage & " " & RespNdx
                    If StatusCode = 1 OrElse StatusCode = 500 Then 'No Items
                        CommonM.Msg = "No invoices were found within  range"
                        CommonM.fnDebug("UOM Query Sub " & CommonM.Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
                        GoTo GetOut 'exit this get it all
                    Else
                        CommonM.WhereAT = "UOM else status=" & StatusCode & " " & StatusMessage & " " & RespNdx
                        CommonM.Msg = "Units of Measure Quick, Message from QuickBooks. Status Code = " & Response.StatusCode & ", Status Message = " & Response.StatusMessage & ", Status Severity = " & Response.StatusSeverity
                        CommonM.fnDebug("UOM Query Sub error " & CommonM.Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
                        If LCase(Response.StatusSeverity) = "warn" Then
                            GoTo GetOut
                        End If
                        If StatusCode = 3250 Then ' and name exists
                            CommonM.fnDebug(CommonM.Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
                            GoTo GetOut
                        End If
                        CommonM.DoErrorsNoReturnCancel(CommonM.Msg, "INFO" & vbTab & CommonM.Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, Nothing)
                        If CommonM.retB = vbCancel Then
                            aTransImporterM.FormMain.lblMsg.Text = "User Cancelled (UOMQS004780) " & CommonM.Msg
                        End If
                        GoTo GetOut 'return ok
                    End If
                End If
                CommonM.WhereAT = "UOM get detailstatus=" & StatusCode & " " & StatusMessage & " " & RespNdx
                UnitOfMeasureSetRetList = Response.Detail
                CommonM.fnDebug("UOM Query Sub count=" & UnitOfMeasureSetRetList.Count, 5, False, True, True, False, False, False, 2000000, 0, "")
                For j = 0 To UnitOfMeasureSetRetList.Count - 1
                    CommonM.WhereAT = "UOM get Set Ptr=" & j
                    ' With no arguments this grows the arrays by 10 once UOMNdx reaches the upper
                    ' bound, so the set fields written next have room; with upper bound 20 and
                    ' UOMNdx 20 the arrays grow to upper bound 30.
                    CheckUOMBounds()
                    ' Setting OK here is what makes the function return True; a response whose
                    ' detail holds no sets leaves it False.
                    OK = True
                    UnitOfMeasureSetRet = UnitOfMeasureSetRetList.GetAt(j)
                    ' Only the full load keeps the raw set objects in UnitOfMeasureCollection.
                    If pName = "" AndAlso pListID = "" Then 'all
                        UnitOfMeasureCollection.Add(UnitOfMeasureSetRet)
                    End If
                    CommonM.WhereAT = "UOM  active " & j
                    If UnitOfMeasureSetRet.IsActive.GetValue = False Then
                        'inactive sets are kept as well
                    End If

                    CommonM.WhereAT = "UOM  get name " & j
                    ' The set's own fields go into row UOMNdx before any related unit is read. The
                    ' first related-unit row reuses them, and later rows copy them from the row
                    ' above.
                    UOMSetNameAR(UOMNdx) = UnitOfMeasureSetRet.Name.GetValue
                    CommonM.WhereAT = "UOM  get base " & j & " Name=" & UOMSetNameAR(UOMNdx)
                    QBGetVal(UnitOfMeasureSetRet.BaseUnit.Name, sx, False, False, False)
                    QBGetVal(UnitOfMeasureSetRet.BaseUnit.Abbreviation, sy, False, False, False)
                    sTypeStr = UnitOfMeasureSetRet.UnitOfMeasureType.GetAsString 'no null
                    CommonM.WhereAT = "UOM  get type " & j & " Name=" & UOMSetNameAR(UOMNdx)

                    UnitOfMeasureType = UnitOfMeasureSetRet.UnitOfMeasureType.GetValue
                    CommonM.WhereAT = "UOM  get other " & j & " Name=" & UOMSetNameAR(UOMNdx)

                    UOMTypeStrAR(UOMNdx) = sTypeStr
                    UOMTypeCodeAR(UOMNdx) = UnitOfMeasureType

                    UOMListIDAR(UOMNdx) = UnitOfMeasureSetRet.ListID.GetValue 'ok
                    UOMBaseNameAR(UOMNdx) = sx
                    UOMListIDAR(UOMNdx) = UnitOfMeasureSetRet.ListID.GetValue 'ok
                    UOMBaseNameAR(UOMNdx) = sx
                    UOMBaseAbvAR(UOMNdx) = sy 'sets up OK

                    DefaultUnitList = UnitOfMeasureSetRet.DefaultUnitList
                    If DefaultUnitList IsNot Nothing Then
                        CommonM.WhereAT = "UOM  get default " & j & " Name=" & UOMSetNameAR(UOMNdx)

                        For k = 0 To DefaultUnitList.Count - 1
                            CommonM.WhereAT = "UOM  get default " & j & " Name=" & UOMSetNameAR(UOMNdx) & " d ndx=" & k
                            DefaultUnitRet = DefaultUnitList.GetAt(k)
                            DefaultUnitRet.Unit.GetValue() 'QB ENCodes

                            DefaultUnitRet.UnitUsedFor.GetAsString()
                            CommonM.V = DefaultUnitRet.UnitUsedFor.GetValue()
                            CommonM.V1 = DefaultUnitRet.UnitUsedFor.GetAsString()
                            CommonM.V2 = DefaultUnitRet.Type.GetAsString()
                            CommonM.V3 = DefaultUnitRet.Type.GetValue()

                            ' Each default unit appends its Type and UnitUsedFor strings, each
                            ' ending in a tab. For two default units both fields hold two entries,
                            ' and the nth entries pair up.
                            UOMDefaultStrAR(UOMNdx) = UOMDefaultStrAR(UOMNdx) & CommonM.V2 & vbTab
                            UOMUsedForStrAR(UOMNdx) = UOMUsedForStrAR(UOMNdx) & CommonM.V1 & vbTab
                        Next k
                    End If
                    CommonM.WhereAT = "UOM  get default done " & j & " Name=" & UOMSetNameAR(UOMNdx) & " d ndx=" & k


                    CommonM.WhereAT = "UOM  Related " & j & " Name=" & UOMSetNameAR(UOMNdx) & " d ndx=" & k
                    ' This flag is overwritten for every set, so after the loop it reflects only
                    ' the last set read. UOMFind uses it only to choose how the set name limits a
                    ' match; each row is matched on its own related-unit or base-unit columns.
                    If UnitOfMeasureSetRet.RelatedUnitList IsNot Nothing Then
                        UOMIsUsingItemSets = True
                        For r = 0 To UnitOfMeasureSetRet.RelatedUnitList.Count - 1
                            CommonM.WhereAT = "UOM  Related  loop " & j & " Name=" & UOMSetNameAR(UOMNdx) & " d ndx=" & k & " rndx=" & r
                            RelatedUnit = UnitOfMeasureSetRet.RelatedUnitList.GetAt(r)
                            QBGetVal(RelatedUnit.Abbreviation, sRelAbv, False, False, False)
                            QBGetVal(RelatedUnit.ConversionRatio, sRelConv, False, False, False)
                            QBGetVal(RelatedUnit.Name, sRelName, False, False, False)
                            QBGetVal(RelatedUnit.Type, sRelType, False, False, False)
                            ' Related units whose name has a '[' followed later by a ']' get no
                            ' row. InStr is 1-based and returns 0 when the character is absent:
                            ' 'Case [12]' gives i=6 and iClose=9 and is skipped, while 'Case [12'
                            ' is kept.
                            i = InStr(sRelName, "[")
                            If i > 0 Then
                                iClose = InStr(i + 1, sRelName, "]") 'do I allow this 
                                If iClose > 0 Then
                                    Continue For
                                End If
                            End If
                            CommonM.V = RelatedUnit.Type.GetValue
                            RelatedUnit.Type.GetAsString()
                            ' Called before each related row so that index UOMNdx exists when the
                            ' row is written.
                            CheckUOMBounds(False)
                            ' A blank set name means this is the second or later related unit of
                            ' the set, since UOMNdx has moved past the row that got the set
                            ' fields. Those fields are copied from the row above so every row
                            ' carries its set.
                            If UOMSetNameAR(UOMNdx) = "" Then
                                UOMDefaultStrAR(UOMNdx) = UOMDefaultStrAR(UOMNdx - 1)
                                UOMListIDAR(UOMNdx) = UOMListIDAR(UOMNdx - 1)
                                UOMBaseAbvAR(UOMNdx) = UOMBaseAbvAR(UOMNdx - 1)
                                UOMBaseNameAR(UOMNdx) = UOMBaseNameAR(UOMNdx - 1)
                                UOMTypeStrAR(UOMNdx) = UOMTypeStrAR(UOMNdx - 1)
                                UOMTypeCodeAR(UOMNdx) = UOMTypeCodeAR(UOMNdx - 1)
                                UOMUsedForStrAR(UOMNdx) = UOMUsedForStrAR(UOMNdx - 1)
                                UOMSetNameAR(UOMNdx) = UOMSetNameAR(UOMNdx - 1)
                            End If
                            UOMRelNameAR(UOMNdx) = sRelName
                            UOMRelAbvAR(UOMNdx) = sRelAbv
                            ' The ratio is read as text and turned into a number by
                            ' CommonM.ValDecSymFun. UOMGetConvByRelName returns this stored value.
                            UOMConversionAR(UOMNdx) = CommonM.ValDecSymFun(sRelConv, "")
                            CommonM.WhereAT = "UOM  Related  bext " & j & " Name=" & UOMSetNameAR(UOMNdx) & " d ndx=" & k & " rndx=" & r & " UOMNdx=" & UOMNdx
                            ' UOMNdx advances only for kept related units, so if all of a set's
                            ' related units are skipped, the next set overwrites this row.
                            UOMNdx += 1
                        Next r
                    Else
                        UOMIsUsingItemSets = False
                    End If
                    ' A set without related units takes exactly one row, for its base unit. Blank
                    ' fields are filled from the previous row when that row holds the same set.
                    If Not UOMIsUsingItemSets Then
                        If UOMNdx > 0 AndAlso UOMListIDAR(UOMNdx) = UOMListIDAR(UOMNdx - 1) Then
                            If UOMDefaultStrAR(UOMNdx) = "" Then
                                UOMDefaultStrAR(UOMNdx) = UOMDefaultStrAR(UOMNdx - 1)
                            End If
                            If UOMListIDAR(UOMNdx) = "" Then
                                UOMListIDAR(UOMNdx) = UOMListIDAR(UOMNdx - 1)
                            End If
                            If UOMBaseAbvAR(UOMNdx) = "" Then
                                UOMBaseAbvAR(UOMNdx) = UOMBaseAbvAR(UOMNdx - 1)
                            End If
                            If UOMBaseNameAR(UOMNdx) = "" Then
                                UOMBaseNameAR(UOMNdx) = UOMBaseNameAR(UOMNdx - 1)
                            End If
                            If UOMSetNameAR(UOMNdx) = "" Then
                                UOMSetNameAR(UOMNdx) = UOMSetNameAR(UOMNdx - 1)
                            End If
                        End If
                        UOMNdx += 1
                    End If
                Next j
            Next RespNdx
            ' Sets all arrays to upper bound UOMNdx, leaving one spare slot: with 5 rows they end
            ' at upper bound 5. With no rows the upper bound becomes 0, which makes the next
            ' CheckUOMBounds call reallocate and reset UOMNdx.
            CheckUOMBounds(False, , , UOMNdx, True)
        End With
        CommonM.WhereAT = "UOM   done "

GetOut:
        Dim sab As String = " none"
        If UnitOfMeasureSetCollection IsNot Nothing Then
            sab = UnitOfMeasureSetCollection.Count
        End If
        CommonM.fnDebug("Unit Of Measure Query Sub Exit " & OK & " " & pOutReason & " sets=" & sab & " UOMs=" & UOMNdx, 5, False, True, True, False, False, False, 2000000, 0, "")
        ' Clearing here leaves no query in the shared request set for the next caller.
        If RequestMsgSetQ IsNot Nothing Then RequestMsgSetQ.ClearRequests()
        Return OK

ErrHandler:
        ' Catches runtime errors from any step above, and the message names the failing step
        ' through WhereAT.
        CommonM.Ern = Err.Number
        CommonM.Erd = Err.Description
        CommonM.Msg = "Unit Of Measure Query Sub Err=" & CommonM.Ern & " hex(" & Hex(CommonM.Ern) & ") " & CommonM.Erd & " where=" & CommonM.WhereAT
        If CommonM.MyTesting Then
            ' In testing mode only 1030 and qbErrNotInVer leave at once. Otherwise Stop breaks
            ' into the debugger and Resume retries the failing line.
            If CommonM.Ern = 1030 OrElse CommonM.Ern = qbErrNotInVer Then Resume GetOut
            Stop : Resume
        End If
        pOutReason = CommonM.Msg
        ' The flag is reassigned on every error that reaches this handler, so an error other than
        ' 91 raised before the DoRequests check sets it back to False.
        NoMoreQueries = CommonM.Ern = 91
        If NoMoreQueries Then CommonM.Msg = CommonM.Msg & vbCrLf & "No more UOM queries will be done "
        ' These numbers are logged without asking the user. OK keeps the value it had, so sets
        ' read before the error still yield True.
        If CommonM.Ern = 1030 OrElse CommonM.Ern = qbErrNotInVer OrElse CommonM.Ern = 438 Then
            CommonM.fnDebug(CommonM.Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
            Resume GetOut
        End If
        ' Any other error asks the user, and Cancel also copies the label text into pOutReason.
        ' Every path then resumes at GetOut.
        CommonM.DoErrorsNoReturnCancel(CommonM.Msg, "ERROR" & vbTab & vbTab & vbTab & CommonM.Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, Nothing)
        If CommonM.retB = vbCancel Then
            aTransImporterM.FormMain.lblMsg.Text = "Canceled (UOMQ004693) " & CommonM.Msg
            pOutReason = aTransImporterM.FormMain.lblMsg.Text
        End If
        Resume GetOut
    End Function
    ''' <summary>
    ''' Returns the stored ratio of the row UOMFind picks, or -98 when it finds none.
    ''' UOMConversionAR is written only for related-unit rows.
    ''' </summary>
    Public Function UOMGetConvByRelName(ByRef pRevName As String, ByRef pSetName As String) As Double
        Dim Ndx As Integer
        UOMGetConvByRelName = -98
        Ndx = UOMFind(pRevName, pSetName)
        If Ndx > -1 Then
            UOMGetConvByRelName = UOMConversionAR(Ndx)
        End If
    End Function
    ''' <summary>
    ''' Returns the index of the first row below UOMNdx that matches, or -99 when none does or
    ''' pRelAbv is empty. Both inputs are uppercased and used as Like patterns, so they may carry *,
    ''' ? and # wildcards and matching ignores case, while an empty set name becomes '*' and matches
    ''' any set. For example, pRelAbv 'cs' and pSetName '' give 'CS' and '*'.
    ''' </summary>
    Public Function UOMFind(ByRef pRelAbv As String, ByRef pSetName As String) As Integer
        Dim i As Integer
        Dim fOk As Boolean
        Dim s1, s2 As String
        fOk = True
        UOMFind = -99
        s1 = UCase(pRelAbv)
        If s1 <> "" Then
            s2 = UCase(pSetName)
            If s2 = "" Then s2 = "*"
            If UOMIsUsingItemSets Then
                For i = 0 To UOMNdx - 1
                    If UCase(UOMSetNameAR(i)) Like s2 Then
                        ' A row with a related unit is matched on its related name or
                        ' abbreviation, and a row without one on its base name or abbreviation.
                        ' Duplicate rows from repeated queries resolve to the earliest.
                        If If(UOMRelNameAR(i) <> "", UCase(UOMRelNameAR(i)) Like s1 OrElse UCase(UOMRelAbvAR(i)) Like s1, UCase(UOMBaseNameAR(i)) Like s1 OrElse UCase(UOMBaseAbvAR(i)) Like s1) Then
                            UOMFind = i
                            Exit For
                        End If
                    End If
                Next i
            Else

                For i = 0 To UOMNdx - 1
                    ' fOk stays True, so in this branch the set name does not restrict a base-unit
                    ' match. A related unit matches only within its own set, as in the branch above.
                    If (fOk Or UCase(UOMSetNameAR(i)) Like s2) And If(UOMRelNameAR(i) <> "", UCase(UOMSetNameAR(i)) Like s2 And (UCase(UOMRelNameAR(i)) Like s1 Or UCase(UOMRelAbvAR(i)) Like s1), UCase(UOMBaseNameAR(i)) Like s1 Or UCase(UOMBaseAbvAR(i)) Like s1) Then
                        UOMFind = i
                        Exit For
                    End If
                Next

            End If
            ' Logged only when a search ran.
            CommonM.fnDebug("UOM Find Exit " & UOMFind & " Abv=" & pRelAbv & " set=" & pSetName, 5, False, True, True, False, False, False, 2000000, 0, "")
        End If
    End Function
    ''' <summary>
    ''' Keeps the eleven parallel UOM arrays at one shared upper bound, so any index is valid in all
    ''' of them. pNew forces a fresh allocation at pInitVal. Otherwise the arrays grow by pIncrVal
    ''' once the target index S2 (UOMNdx, or pVal when above 0) reaches the upper bound, and
    ''' pForceReDim sets the upper bound to exactly S2. Returns True unless the handler ran.
    ''' </summary>
    Function CheckUOMBounds(Optional ByRef pNew As Boolean = False, Optional ByRef pInitVal As Integer = 20, Optional ByRef pIncrVal As Integer = 10, Optional ByRef pVal As Integer = -4, Optional ByRef pForceReDim As Boolean = False) As Boolean

        ' UBound fails when the array has never been allocated. Resume Next lets that error number
        ' land in the shared CommonM.Ern, which then selects a fresh allocation below.
        On Error Resume Next
        Dim S1, S2 As Integer
        S1 = UBound(UOMSetNameAR)

        CommonM.Ern = Err.Number
        CommonM.Erd = Err.Description
        On Error GoTo ErrHandler


        S2 = UOMNdx
        If pVal > 0 Then S2 = pVal
        If UOMSetNameAR IsNot Nothing Then
            If CommonM.Ern = 0 Then S1 = UBound(UOMSetNameAR)
        End If

        ' An upper bound of 0 also counts as unallocated, which catches arrays cut to 0 after a
        ' query that found no rows. This branch resets UOMNdx to 0, discarding any rows held.
        If pNew OrElse UOMSetNameAR Is Nothing OrElse CommonM.Ern <> 0 OrElse UBound(UOMSetNameAR) = 0 Then
            UOMNdx = 0
            S1 = pInitVal
            ReDim UOMSetNameAR(S1)
            ReDim UOMListIDAR(S1)
            ReDim UOMBaseNameAR(S1)
            ReDim UOMBaseAbvAR(S1)
            ReDim UOMConversionAR(S1)
            ReDim UOMRelNameAR(S1)
            ReDim UOMRelAbvAR(S1)
            ReDim UOMUsedForStrAR(S1)
            ReDim UOMDefaultStrAR(S1)
            ReDim UOMTypeStrAR(S1)
            ReDim UOMTypeCodeAR(S1)

        ElseIf S2 >= UBound(UOMSetNameAR) OrElse pForceReDim Then
            ' With upper bound 20 and UOMNdx 20, S1 becomes 30. S2 > S1 holds only for a negative
            ' pIncrVal. With pForceReDim the arrays are cut or grown to exactly S2, and Preserve
            ' keeps the values that still fit.
            S1 = S2 + pIncrVal
            If pForceReDim Or S2 > S1 Then S1 = S2
            ReDim Preserve UOMSetNameAR(S1)
            ReDim Preserve UOMListIDAR(S1)
            ReDim Preserve UOMBaseNameAR(S1)
            ReDim Preserve UOMBaseAbvAR(S1)
            ReDim Preserve UOMConversionAR(S1)
            ReDim Preserve UOMRelNameAR(S1)
            ReDim Preserve UOMRelAbvAR(S1)
            ReDim Preserve UOMUsedForStrAR(S1)
            ReDim Preserve UOMDefaultStrAR(S1)
            ReDim Preserve UOMTypeStrAR(S1)
            ReDim Preserve UOMTypeCodeAR(S1)

        End If


        CheckUOMBounds = True
GetOut:
        Exit Function

ErrHandler:

        ' In testing mode this breaks and retries the failing line. Otherwise the error is shown
        ' and the function returns False.
        CommonM.Ern = Err.Number
        CommonM.Erd = Err.Description
        CommonM.Msg = "Check Item X Bounds Err=" & CommonM.Ern & " " & CommonM.Erd
        If CommonM.MyTesting Then Stop : Resume
        CommonM.DoErrorsNoReturn(CommonM.Msg, "CRITICAL" & vbTab & vbTab & vbTab & CommonM.Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        Resume GetOut
    End Function
End Module
