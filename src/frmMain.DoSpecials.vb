' Applies user-defined special rules to the current transaction. Each active rule compares one
' field of the row against a value, and the Reverse action adds a balancing pair of journal entry
' lines between two chosen accounts. DoSpecials runs both per row and per order. At row level it
' can total amounts into the be array by rule index; order-level calls post those totals and then
' reallocate be. The bf flag carries across calls to force a fresh journal entry, and
' SetDynameSetAllOff puts a group of temporary options on the internal form into their off or none
' states.
Partial Friend Class frmMain
    Inherits Form

    ''' <summary>
    ''' Set when an order-level Reverse match is left to later processing or after a combined entry
    ''' is posted; while set, the next posting starts a new journal entry and clears it.
    ''' </summary>
    Private bf As Boolean

    ''' <summary>
    ''' Turns the temporary item option and the add-row flag off, and moves each temporary purchase,
    ''' sales, other and credit card choice to its none or neither setting.
    ''' </summary>
    Private Sub SetDynameSetAllOff()
        FormInternal.optTempItems.Checked = False
        chkTempAR(5) = 0
        chkTempAR(15) = 0
        ChksARs(5).Checked = False ' shut off add row
        Chks(5).Checked = False
        FormInternal.optTempPurchaseNeither.Checked = True
        FormInternal.optTempSalesNone.Checked = True
        FormInternal.optTempSalesNone.Checked = True
        FormInternal.optTempOtherNone.Checked = True
        FormInternal.optTempCreditCardNone.Checked = True
    End Sub

    Private Function DoSpecials(ByRef pFromRowLevelBol As Boolean) As Boolean
        Dim Ai As Integer = 0
        Dim AOr As Integer = 0 ' was Short - overflow on line 157097
        ' The bound of be is probed with errors suppressed; error 9 means the array was never
        ' allocated, so it is sized with Count + 1 slots, since ReDim takes the upper bound.
        On Error Resume Next
        Ai = UBound(be, 1)
        Ern = Err.Number : Erd = Err.Description
        On Error GoTo Oops
        If Ern = 9 Then ' subscript out of range
            ReDim be(cboSpecTrnsType.Count)
        Else ' just leave
        End If
        retB = 0
        ' Rules apply only when thisPV is at least 7; retB stays 0 on this exit and on the
        ' no-field exit, and becomes 7 once rules are evaluated.
        If thisPV < 7 Then Return True
        Dim ii As Short
        Dim TimeToDO As String
        Dim FromDynameFld, FromDynameVal As String, FromDynamePos As Integer = 99
        ' Position 99 supplies the default field to test when a rule leaves its column blank;
        ' without it no rule runs.
        GetIfThereEither(FromDynameFld, FromDynamePos, False, Nothing, Nothing, False, False,
            "", 0, True, -4, "", "")
        If FromDynameFld = "" Then Return True
        retB = 7
        ' Rules are checked in order, and the first match jumps to SpecialFnd with ii still
        ' holding that rule's index, so later rules are not tested.
        For Each CBO In cboSpecTrnsType
            ii = GetIndex(CBO)
            If chkSpecActive(ii).Checked Then
                Dim CBO2, Cbo1 As ComboBox
                Dim ChkA As CheckBox
                CBO2 = cboSpecIf(ii)
                Cbo1 = cboSpecCol(ii)
                txt = txtSpec(ii)
                CHK = chkSpecMatchCase(ii)
                ChkA = chkSpecAny(ii)

                ' are we using the changed based on the ACTION, default IF
                FromDynameVal = Cbo1.Text
                Select Case FromDynameVal
                    Case ""
                        FromDynameVal = FromDynameFld
                End Select

                ' A rule needs a transaction type, an operator, a column and a value; if any is
                ' empty the rule is skipped.
                If Not (CBO.Text = "" Or CBO2.Text = "" Or FromDynameVal = "" Or txt.Text = "") Then
                    If cboSpecTrnsType(ii).Text = "" Or cboSpecTrnsType(ii).Text = ThisTrnsType Then
                        Dim ParmStr, fld1 As String
                        ParmStr = txt.Text
                        ' Unless match case is checked, both sides are uppercased, so the value
                        ' abc matches the field ABC.
                        If CHK.CheckState <> CheckState.Checked Then ParmStr = UCase(ParmStr)
                        fld1 = ""
                        ' When Col2Int gives no positive index, fld1 stays empty, so only
                        ' comparisons that an empty string satisfies can match.
                        AOr = Col2Int(FromDynameVal, Nothing, "")
                        If AOr > 0 Then
                            fld1 = Flds(AOr)
                            ThisTrnsField = fld1
                            NxtTrnsField = nxtFlds(AOr)
                        End If
                        If CHK.Checked = False Then fld1 = UCase(fld1)
                        If chkSpecActive(ii).Checked Then
                            ' With any checked, EQ means substring, so the value 12 matches the
                            ' field A123. Otherwise EQ uses Like, so patterns such as INV* work,
                            ' and the other operators compare strings, so 9 sorts after 10.
                            If ChkA.Checked And CBO2.Text = "EQ" Then
                                If CBO2.Text = "EQ" And InStr(fld1, ParmStr) > 0 Then GoTo SpecialFnd
                            Else ' any is not selected
                                Select Case CBO2.Text
                                    Case "EQ" : If fld1 Like ParmStr Then GoTo SpecialFnd ' broke out from above 6/18/20
                                    Case "NE" : If fld1 <> ParmStr Then GoTo SpecialFnd
                                    Case ">" : If fld1 > ParmStr Then GoTo SpecialFnd
                                    Case "<" : If fld1 < ParmStr Then GoTo SpecialFnd
                                    Case ">=" : If fld1 >= ParmStr Then GoTo SpecialFnd
                                    Case "<=" : If fld1 <= ParmStr Then GoTo SpecialFnd
                                    Case Else
                                        CloseWmsg("Do Dynamic Invalid Case " & CBO2.Text)
                                End Select
                            End If
                        End If
                    End If
                End If
            End If
        Next
SpecialNxt:
        ' Order-level calls reallocate be, discarding the per-rule totals collected by row-level
        ' calls; row-level calls keep them.
        If pFromRowLevelBol = False Then
            ReDim be(cboSpecTrnsType.Count) ' do per order basis
        Else ' row level
        End If
        ThisTrnsField = ""
        Return True

SpecialFnd:
        ' Only the Reverse action does anything; any other action text leaves without posting.
        Select Case cboSpecAction(ii).Text
            Case "Reverse"
                ' At order level, a combined rule posts the accumulated total now; an uncombined
                ' rule only sets bf.
                If pFromRowLevelBol = False Then
                    If chkSpecPerRowCombine(ii).Checked = True Then
                        TimeToDO = "1" ' do here
                    Else
SpecialInvert:
                        bf = True ' doing in cvrt
                        GoTo SpecialNxt
                    End If
                Else ' row level
                    ' At row level, a per-row rule adds this row's amount to be(ii), so rows of 40
                    ' and 60 leave 100. A combined rule waits for the order-level call; otherwise
                    ' the row posts now.
                    If chkSpecPerRow(ii).Checked = True Then
                        be(ii) += ValDecSymFun(TheAmt, "")
                        If chkSpecPerRowCombine(ii).CheckState = CheckState.Checked Then GoTo SpecialNxt
                        TimeToDO = "2" ' do in cvrt
                    Else
                        GoTo SpecialNxt
                    End If
                End If

                ' Posting happens only when the order has lines and the request exceeds
                ' MinReqSize.
                If iLineCntThisOrder > 0 And Len(RequestMsgSet.ToXMLString) > MinReqSize Then ' TR 18609 TR PAYMENT TO INVOICE WAS NOT RECONCILING
                    If pFromRowLevelBol = False And chkSpecPerRowCombine(ii).Checked = True Then TheAmt = Format(be(ii), "0.00")

                    ' A new journal entry is started when bf asks for one, when none exists, or
                    ' for uncombined rules; otherwise a combined rule appends to the open entry.
                    If bf OrElse JournalEntryAdd Is Nothing OrElse chkSpecPerRowCombine(ii).Checked = False Then
                        bf = False
                        If Not JournalEntryAddSub(TheDate, "", TheRefNo, False, Nothing, "") Then GoTo SpecialNxt
                    End If

                    ' add the line
                    Dim Ak1 As String = cboSpecAccnt1(ii).Text
                    ' B4DLM is applied to each account combo text with the padded tilde delimiter
                    ' to get the account passed to the line.
                    Dim FirstAcct As String = B4DLM(Ak1, "       ~", "", Nothing)
                    Dim Ak2 As String = cboSpecAccnt2(ii).Text

                    Dim SecondAcct As String = B4DLM(Ak2, "       ~", "", Nothing)

                    Dim JETaxItem As String
                    ' Positions 65 and 62 supply the tax item and tax amount, which are copied
                    ' onto both lines.
                    GetIfThereEither(JETaxItem, 65, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
                    Dim JETaxAmt As String
                    GetIfThereEither(JETaxAmt, 62, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")

                    Dim JEAcctName As String = TheName
                    ' The first account gets the negated amount and the second gets the positive
                    ' amount, so an amount of 100 posts -100 and +100 and the entry balances; the
                    ' name goes on the first line only.
                    If JournalEntryLineAddSub(FirstAcct, -TheAmt, TheDate, "", JEAcctName, TheRefNo, "", "", JETaxItem, JETaxAmt, "", "") = False Then ' only gets here if no more memory, oops
                    Else
                        JEAcctName = "" ' v23 5/17/20 acct1 already has name
                        JournalEntryLineAddSub(SecondAcct, TheAmt, TheDate, "", JEAcctName, TheRefNo, "", "", JETaxItem, JETaxAmt, "", "")
                    End If
                End If
                ' After a combined order-level posting, SpecialInvert sets bf so the next posting
                ' opens a new entry.
                If TimeToDO = "1" Then ' do the addcollection in the cvrt sr
                    GoTo SpecialInvert
                ElseIf TimeToDO = "2" Then
                    GoTo SpecialNxt
                Else
                    Msg = "Do Specials - Invalid Create JE Return " & TimeToDO
                    DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                End If
        End Select
        GoTo SpecialNxt

Oops:
        Ern = Err.Number : Erd = Err.Description
        Msg = "Do Dynamic Stuff Err=" & Ern & " " & Erd
        ' While testing, execution breaks and retries the failing statement. Otherwise retB is
        ' cleared, the error is reported with the row number, and the function falls through to
        ' return False.
        If MyTesting Then Stop : Resume
        retB = 0 : Msg = "the program had an Error trying To process " & vbCrLf & Msg
        Msg = Msg & vbCrLf & "row=" & InCntWorkingOn
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
    End Function

End Class
