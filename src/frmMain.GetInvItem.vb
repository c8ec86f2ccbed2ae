' Works out which inventory item the current import row refers to. It returns the item's full name
' and leaves ThisItemNdx on the matching entry in ItemXFNAR and its parallel cache arrays, or at
' -1. The name comes from a custom-field match, an MPN or description lookup, or the mapped
' column, and is then cleaned, replaced and possibly split. Matching tries the cache,
' GetThisItemNdx, ItemLookupBy and finally an ItemQuerySub query, whose result is added to the
' cache. A miss can use a default item, add the item or prompt the user, and a Yes answer reruns
' the whole Do loop.
Option Strict Off
Option Explicit On

Partial Friend Class frmMain
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the resolved item name, or an empty string when the row is skipped, cancelled or
    ''' unresolved. Explanations are appended to pOutReason, and pOffSet shifts the field index used
    ''' to read Flds. The shared retB holds the last dialog answer and is what callers and later
    ''' steps test.
    ''' </summary>
    Public Function GetInvItem(Optional ByVal pItem As String = "", Optional ByVal pOffSet As Short = 0,
     Optional ByVal pNdx As Short = 0, Optional ByRef pOutReason As String = "") As String
        ' s is the working item name throughout, and the function returns whatever it holds when
        ' InsideIf3 is reached.
        Dim s As String = ""
        ' n receives error text from GetDesc in the not-found branch, and a non-empty value stops
        ' processing.
        Dim n As String
        ' o first holds the field 61 value for the MPN or description lookups, then is reused for
        ' the type text in the exit log.
        Dim o As String
        On Error GoTo PROC_ERR

        pOutReason = ""
        Dim ItemToTest As String
        Dim TestItemName As String
        Dim FullNameToTest As String
        Dim NameToTest As String
        Dim i As Integer
        Dim NameR As Interop.QBFC16.ENORItemRet
        Dim MSgA() As String
        Dim p3 As Short
        Dim FoundFromCustomField As Boolean
        Dim chg As String
        Dim ii As Short
        Dim jj As Short
        Dim ir As Interop.QBFC16.IORItemRet
        Dim Found As Boolean
        Dim bQuery As Boolean
        Dim iTmp4 As Object
        ' The loop repeats only when the user answers Yes to the fix-and-retry prompt, and then
        ' starts again from the column read. Every other outcome leaves by GoTo or Exit Do.
        Do
            ' retB follows MsgBoxResult codes: 2 is Cancel, 6 is Yes and 7 is No. It is cleared on
            ' each pass so an answer from an earlier dialog is not misread.
            retB = 0

            ' In header mode the item comes from the header fields, and all lookup, cleaning and
            ' matching is bypassed. ThisItemNdx is left as the caller set it.
            If chkItemNamesInHeader.Checked = True Then
                GetIfThereEither(s, 1, False, Nothing, HdrFlds, False, False, "", pOffSet, True, -4, "", pOutReason)
                GoTo InsideIf3
            End If

            If aTransImporterM.FormCustomFlds.cboCFItemLookUp.Text <> "" AndAlso thisPV >= 5 Then
                ItemToTest = pItem
                ' With no item passed in, the value to match is read from the item column.
                If ItemToTest = "" Then
                    GetIfThereEither(ItemToTest, 1, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
                End If
                If ItemToTest <> "" Then
                    chg = UCase(aTransImporterM.FormCustomFlds.cboCFItemLookUp.Text)

                    fnDebug("Get Inv Item Doing Lookup by CF " & chg, 5, False, True, True, False, False, False, 2000000, 0, "")

                    ' ItemXCustomFldNamesAR and ItemXCustomFldValuesAR are indexed by slot and
                    ' then by item. Items are scanned in cache order, so the first item whose
                    ' value matches wins.
                    For ii = 0 To ItemXndx - 1
                        For jj = 0 To UBound(ItemXCustomFldNamesAR) - 1
                            If ItemXCustomFldNamesAR(jj, ii) <> "" Then
                                If chg = UCase(ItemXCustomFldNamesAR(jj, ii)) Then
                                    If UCase(ItemToTest) = UCase(ItemXCustomFldValuesAR(jj, ii)) Then
                                        ' First one.
                                        FoundFromCustomField = True

                                        s = ItemXFNAR(ii)
                                        pItem = ItemXFNAR(ii)
                                        ThisItemNdx = ii

                                        fnDebug("Get Inv Item Doing Lookup by CF Found " & chg & " ndx=" & ThisItemNdx, 5, False, True, True, False, False, False, 2000000, 0, "")

                                        GoTo InsideIfJJDone
                                    Else
                                        ' Only the first slot carrying the chosen field name is
                                        ' compared. A mismatch there abandons that item and moves
                                        ' on to the next one.
                                        Exit For
                                    End If
                                End If
                            End If
                        Next jj
                    Next ii
                End If

            ElseIf lstOptSettingsPremier.GetItemChecked(1) = True AndAlso thisPV >= 7 Then
                ' Field 61 holds the value used for the MPN lookup. It only applies when the
                ' caller passed no item.
                GetIfThereEither(o, 61, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")

                If o <> "" AndAlso pItem = "" Then
                    s = aTransImporterM.ItemLookupByMPN(o, ThisItemNdx, pOutReason)
                    If s = "" Then
                        pOutReason = "Item MPN return failed MPN=" & o & " " & pOutReason & " row=" & Row
                        DoErrorsNoReturnCancelStop(pOutReason, "WARNING" & vbTab & Row & vbTab & aTransImporterM.TheName & vbTab & pOutReason, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                        ' Cancel leaves with an empty name. Otherwise pItem stays empty, so the
                        ' mapped item column is read below.
                        If retB = 2 Then GoTo InsideIf3
                        ThisItemNdx = GetThisItemNdx(s, "", True, True, Nothing, lstOptSettings.GetItemChecked(16), "", True, Nothing, pOutReason)
                    End If
                    pItem = s
                End If

            ElseIf lstOptSettingsPremier.GetItemChecked(2) = True AndAlso thisPV >= 7 Then
                ' Same pattern as the MPN branch, but field 61 is matched against item
                ' descriptions.
                GetIfThereEither(o, 61, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")

                If o <> "" AndAlso pItem = "" Then
                    s = aTransImporterM.ItemLookupByDesc(o, ThisItemNdx, pOutReason)

                    If s = "" Then
                        pOutReason = "Item Desc return failed Desc=" & o & " " & pOutReason & " row=" & Row
                        DoErrorsNoReturnCancelStop(pOutReason, "WARNING" & vbTab & Row & vbTab & aTransImporterM.TheName & vbTab & pOutReason, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                        If retB = 2 Then GoTo InsideIf3
                        ThisItemNdx = GetThisItemNdx(s, "", True, True, Nothing, lstOptSettings.GetItemChecked(16), "", True, Nothing, pOutReason)
                    End If
                    pItem = s
                End If
            End If
InsideIfJJDone:

            If pItem = "" Then
                ' Text longer than two characters, or text starting with a quote or pipe, is a
                ' literal item name rather than a column reference. Its first and last characters
                ' are stripped, so |Freight| becomes Freight.
                If Len(cboCol(1).Text) > 2 OrElse cboCol(1).Text.StartsWith("""") OrElse cboCol(1).Text.StartsWith("|") Then
                    s = cboCol(1).Text
                    If cboCol(1).Text.StartsWith("""") OrElse cboCol(1).Text.StartsWith("|") Then
                        s = Mid(s, 2, s.Length - 2)
                    End If
                Else
                    i = Col2IntANew(cboCol(1).Text, Nothing, "", "")
                    If i > -1 Then
                        s = Flds(i + pOffSet)
                    End If
                    GetIfThereEither(s, 1, False, Nothing, Nothing, False, False, "", pOffSet, True, -4, "", "")
                    ' When the column gives nothing, the configured default item is used.
                    If s = "" AndAlso thisPV >= 7 AndAlso aTransImporterM.FormSettings.cboItemIfBlank.Text <> "" Then
                        s = aTransImporterM.FormSettings.cboItemIfBlank.Text
                    End If
                End If
                If s <> "" Then
                    ' A trailing " - Other" is cut off, so "Parts - Other" becomes "Parts".
                    If s.EndsWith(" - Other") Then
                        s = Trim(Strings.Left(s, Len(s) - 8))
                    End If
                End If
                If s <> "" Then
                    ' Subtotal rows are skipped: retB is set to 7 and the name is emptied.
                    If s.StartsWith("Total ") OrElse s.Contains(":Total ") Then
                        fnDebug("Get Inv Item Total line - skipping " & Item & " row=" & Row, 5, False, True, True, False, False, False, 2000000, 0, "")
                        s = ""
                        retB = 7

                        GoTo InsideIf3
                    End If
                End If
                ' Joining with four empty elements appends "::::". Three passes collapse that
                ' ("::::" to "::" to ":"), spaces around colons are removed, then the trailing
                ' colon goes. For example "Parts : Bolt" becomes "Parts : Bolt:", then
                ' "Parts:Bolt:", then "Parts:Bolt".
                ReDim sAR(4)
                sAR(0) = s
                s = Join(sAR, ":")
                s = Replace(Replace(Replace(Replace(Replace(Replace(s, "::", ":"), "::", ":"), "::", ":"), " : ", ":"), " :", ":"), ": ", ":")
                If Strings.Right(s, 1) = ":" Then
                    s = Strings.Left(s, Len(s) - 1)
                End If
            Else
                ' A name supplied by the caller or found by the lookups above is used unchanged,
                ' without the cleaning steps.
                s = pItem
            End If

            ' When option 14 is set and no name was found, the row's description is used as the
            ' item name.
            If s = "" AndAlso lstOptSettings.GetItemChecked(14) Then
                s = GetDesc(pOffSet, True, False, "")
            End If

            If Trim(aTransImporterM.FormSettings.cboItemRemoveAfter.Text) <> "" AndAlso thisPV >= 7 Then
                s = RemoveFrom4ItemName(s)
            End If

            ' Applies the item replacement table, which may rename s.
            If aTransImporterM.FormSettings.lstOptLookupRep.GetItemChecked(2) = True Then
                s = aTransImporterM.MakeReplace(s, aTransImporterM.RepItemFndAR, aTransImporterM.RepItemAR, aTransImporterM.RepItemNdx, Nothing,
                 "You can add a replace item on a email basis by clicking on the email in the list then going to the vendor replacement tab", False, aTransImporterM.RepItemListIDAR,
                 False, "Item", -4, False, "")
            End If

            ' ItemSplitAR is reset to the single name whenever s is non-empty. With a per-store
            ' delimiter ("~" in the setting stands for a space), "A/B" split on "/" gives
            ' ItemSplitNdx 1. The delimiter is cached in ItemSplitDLM after first use.
            If s <> "" Then
                ReDim aTransImporterM.ItemSplitAR(0)
                aTransImporterM.ItemSplitAR(0) = s
                If aTransImporterM.FormSettings.txtItemsSplit(aTransImporterM.ThisStoreNdx).Text <> "" Then
                    If aTransImporterM.ItemSplitDLM = "" Then
                        aTransImporterM.ItemSplitDLM = Replace(aTransImporterM.FormSettings.txtItemsSplit(aTransImporterM.ThisStoreNdx).Text, "~", " ")
                    End If
                    aTransImporterM.ItemSplitAR = Split(s, aTransImporterM.ItemSplitDLM)
                    aTransImporterM.ItemSplitNdx = UBound(aTransImporterM.ItemSplitAR)
                    fnDebug("Get Inv Item - Split ndx=" & CStr(aTransImporterM.ItemSplitNdx) & " Item=" & s, 5, False, True, True, False, False, False, 2000000, 0, "")
                End If
            End If

            'Get and/or Add Item.

            aTransImporterM.SizesAR = New Object(8) {}
            WhereAT = "GI, Entry "
            ' WhereAT records progress so the error handler can report where the failure happened.
            WhereAT = "GI, ThisItemNdx=" & CStr(ThisItemNdx) & " " & s
            ' Items already resolved by custom field, MPN or description skip the matching below.
            If ThisItemNdx >= 0 Then GoTo InsideIf7
            ' Split items also skip matching and go straight to the description step.
            If aTransImporterM.ItemSplitNdx > 0 Then GoTo InsideIf7

            ThisItemNdx = -1
            TestItemName = UCase(s)

            ' Array.IndexOf needs an exact, case-sensitive match on pItem. On a miss,
            ' GetThisItemNdx supplies a starting index, and it may query only when optItemQuery(1)
            ' is unchecked.
            i = Array.IndexOf(ItemXFNAR, pItem)
            If i < 0 Then
                bQuery = True
                If aTransImporterM.FormSettingsBase.optItemQuery(1).Checked = True Then bQuery = False

                i = GetThisItemNdx(s, "", False, bQuery, Nothing, lstOptSettings.GetItemChecked(16), Item, True, Nothing, pOutReason)
            End If
            If i < 0 Then i = 0

            ' Linear, case-insensitive scan starting at i. It compares the full name, or the short
            ' name when option 16 is set. Entries before the starting index are not revisited.
            For i = i To ItemXndx - 1
                FullNameToTest = UCase(ItemXFNAR(i))
                NameToTest = ""

                If lstOptSettings.GetItemChecked(16) = True Then
                    NameToTest = UCase(ItemXNameAR(i))
                End If

                If TestItemName = FullNameToTest OrElse (TestItemName = NameToTest AndAlso NameToTest <> "") Then
                    ThisItemNdx = i
                    s = ItemXFNAR(i)
                    Exit For
                End If
            Next i

            ' ItemLookupBy may rewrite the name, but ThisItemNdx stays -1 here.
            If s <> "" AndAlso ThisItemNdx < 0 Then
                s = ItemLookupBy(s, -4)
            End If

            WhereAT = "GI, B4  SettingsDontCheckItemInQBEn " & CStr(ThisItemNdx)
            ' Option 39 accepts the name without checking it any further.
            If lstOptSettings.GetItemChecked(39) = True OrElse ThisItemNdx >= 0 Then GoTo InsideIf7
            WhereAT = "GI, lst Opt Settings DontCheckItemInQBE  " & s
            If ThisItemNdx < 0 AndAlso s <> "" Then
                ThisItemNdx = GetThisItemNdx(s, "", False, False, Nothing, lstOptSettings.GetItemChecked(16), "",
                 True, Nothing, pOutReason)
            End If
            ' A direct query is made only when optItemQuery(1) is unchecked. Otherwise, or once
            ' the item has been found, control goes to InsideIf7.
            If ThisItemNdx < 0 AndAlso s <> "" AndAlso Not aTransImporterM.FormSettingsBase.optItemQuery(1).Checked Then
                ' A False result goes to the bad-query handling, where the failure status is
                ' recorded.
                If Not ItemQuerySub(s, "", "", "", "", "", Nothing, iTmp4, Nothing, ir, "",
                 False, "", "", "", "", True, 100, Nothing, True,
                 False, True, False, "", pOutReason) Then GoTo InsideIfBadItemQuery

                WhereAT = "GI, after ItemQuerySub"
                If iTmp4 Is Nothing Then
                    pOutReason = pOutReason & "My ItemRet is noting "
                    GoTo InsideIf3
                End If

                NameR = ir.ortype
                ' The returned item is kept in ItemCollection. If the slot at ItemXndx is empty,
                ' AddItemToAR fills the cache; otherwise that slot becomes ThisItemNdx.
                ItemCollection.Add(ir, Nothing, Nothing, Nothing)
                If ItemXFNAR(ItemXndx) = "" Then
                    Found = False
                    aTransImporterM.AddItemToAR(s, ir, iTmp4, NameR, Found, -99999, Nothing, pOutReason)
                Else
                    ThisItemNdx = ItemXndx
                End If
                GoTo InsideIf7
' Reached only through the GoTo on a failed ItemQuerySub.
InsideIfBadItemQuery:
                WhereAT = "GI, after ItemQuerySub bad " & StatusCode & " " & StatusMessage

                If retB = 2 Then
                    s = ""
                    GoTo InsideIf3
                End If

                ' The configured not-found item replaces the name. With premier option 7 the
                ' description is rebuilt from the row, and the exit skips InsideIf7, so no cached
                ' description overrides it.
                If aTransImporterM.FormSettings.cboItemIfNotFound.Text <> "" AndAlso thisPV >= 7 Then
                    Item = aTransImporterM.FormSettings.cboItemIfNotFound.Text

                    fnDebug("Get Inv Item - using Not Found " & aTransImporterM.FormSettings.cboItemIfNotFound.Text & " Ndx=" & ThisItemNdx & " was item=" & pItem, 5, False, True, True, False, False, False, 2000000, 0, "")
                    s = Item

                    If lstOptSettingsPremier.GetItemChecked(7) = True AndAlso thisPV >= 7 Then
                        Desc = GetDesc(pOffSet, True, True, n)
                        If n <> "" Then
                            pOutReason = pOutReason & n
                            GoTo InsideIf3
                        End If
                    End If

                    GoTo InsideIf3
                End If

                ' When adding or asking is enabled, the blank-item default may replace the name
                ' before PreAddTheItem runs. Success continues to the description step, and a
                ' cancel empties the name.
                If aTransImporterM.FormSettings.chkAddItem.Checked OrElse aTransImporterM.FormSettings.chkItemNotFoundAsk.Checked Then
                    If ThisItemNdx < 0 Then
                        If aTransImporterM.FormSettings.cboItemIfBlank.Text <> "" Then
                            fnDebug("Get Inv Item Replace item not found with " & aTransImporterM.FormSettings.cboItemIfBlank.Text, 5, False, True, True, False, False, False, 2000000, 0, "")
                            Item = aTransImporterM.FormSettings.cboItemIfBlank.Text
                            s = Item
                        End If

                        If Not (PreAddTheItem(s, "", "", "", "", "")) Then
                            If retB = 2 Then
                                s = ""
                            End If
                            GoTo InsideIf3
                        End If
                        GoTo InsideIf7
                    End If
                End If

                Msg = "Item (" & s & ") was not found in QuickBooks. Fix in QuickBooks and retry this item or Skip it?  Enter Yes to fix in QuickBooks and retry, no to skip transaction, cancel to cancel import"
                WhereAT = "GI, B4 Clipbard "
                ' Copies the name to the clipboard so the user can paste it into QuickBooks.
                ' bClipBoardDisabled is set by the error handler after a clipboard failure.
                If Not (bClipBoardDisabled) Then
                    My.Computer.Clipboard.Clear()
                    My.Computer.Clipboard.SetText(s)
                End If
                DoErrorsNoReturnStdCancel(Msg, "ERROR", "", MsgBoxStyle.YesNoCancel, -33, False, False,
                 True, 1, False, Nothing)
                s = ""

                If retB = 2 Then
                    lblMsg.Text = "Canceled (GI0003081)"
                    s = ""
                    GoTo InsideIf3
                End If
                ' Yes (6) retries the whole loop, and No leaves the loop with an empty name.
                If retB = 6 Then
                    retB = 0
                Else
                    Exit Do
                End If
            Else
                GoTo InsideIf7
            End If
        Loop
        ' Reached after Exit Do: the user chose to skip the item.
        s = ""
        GoTo InsideIf3

InsideIf7:  'Found it then get the description and type just in case

        WhereAT = "GI, Done " & s

        ' An empty name falls back to the text in cboItem.
        If s = "" Then s = cboItem.Text
        ' With premier option 7, the cached description for the matched item replaces Desc. An
        ' unresolved item is looked up first, and a cancel ends processing.
        If lstOptSettingsPremier.GetItemChecked(7) = True AndAlso thisPV >= 7 Then
            If ThisItemNdx < 0 Then
                ThisItemNdx = GetThisItemNdx(s, "", True, True, Nothing, lstOptSettings.GetItemChecked(16), "",
                 True, Nothing, pOutReason)
                If ThisItemNdx < 0 AndAlso retB = 2 Then
                    GoTo InsideIf3
                End If
            End If
            If ThisItemNdx > -1 Then
                fnDebug("Get Inv Item - using QuickBooks item desc for item=" & Item & " desc=" &
                 ItemXDescAR(ThisItemNdx) & " Ndx=" & ThisItemNdx, 5, False, True, True, False, False, False, 2000000, 0, "")
                Desc = ItemXDescAR(ThisItemNdx)
            End If
        End If

InsideIf3:

        o = ""
        ' o is reused here for the item type text written to the exit log.
        If ThisItemNdx > -1 Then
            o = " Type=" & ItemXTypeStrAR(ThisItemNdx) & " " & ItemXTypeAR(ThisItemNdx)
        End If

        fnDebug("Get Inv Item Exit " & s & " " & pOutReason & o & " ndx=" & ThisItemNdx & " CF Fnd=" &
         FoundFromCustomField, 5, False, True, True, False, False, False, 2000000, 0, "")

PROC_EXIT:
        GetInvItem = s
        Exit Function

' Any runtime error jumps here, and each branch below decides whether to resume, skip or report.
PROC_ERR:
        Ern = Err.Number
        Erd = Err.Description

        Msg = "Get Item Err=" & Ern & " " & Erd & " " & WhereAT

        ' A WhereAT ending in "Ignore" plus a number, such as "... Ignore 5", makes error 5 resume
        ' at the next statement.
        MSgA = Split(WhereAT, " ")
        p3 = UBound(MSgA)
        If p3 > 0 Then
            If MSgA(p3 - 1) = "Ignore" And ValDecSymFun(MSgA(p3), "") = Ern Then
                Resume Next
            End If
        End If

        ' In testing mode the debugger breaks, and Resume re-runs the failing statement.
        If MyTesting Then
            Stop
            Resume
        End If

        ' A clipboard error turns clipboard use off for later prompts and resumes after the
        ' failing call.
        If Ern = 5 AndAlso InStr(UCase(Erd), "CLIPBOARD") <> 0 Then
            fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
            bClipBoardDisabled = True
            Resume Next
        End If

        retB = 0
        Msg = "the program had an error trying to do get the item " & vbCrLf & Msg
        Msg = Msg & vbCrLf & "row=" & InCntWorkingOn

        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo,
         7, False, False, True, False, Nothing)

        ' After reporting, processing continues at the exit log and returns whatever s currently
        ' holds.
        Resume InsideIf3
    End Function

End Class
