' Works out which transaction type applies to the current input row, then sets the form's option
' controls, sales and purchase templates and class to match it. Each exit runs through GetOut,
' which rebuilds ChksARs from Chks and logs the outcome. In the normal path, each active
' transaction-type row of parallel controls found by GetIndex (combo, operator, column, value
' text, match-case, any) is tested against a field of the row, and the first match jumps to GotIt.
' When Chks(18) is checked, the type comes straight from the file instead. The last matched field
' values are kept in shared variables so later rows with an empty type field can reuse them.
Option Explicit On

Partial Friend Class frmMain
	Inherits System.Windows.Forms.Form
#Region "Dynamic Stuff"

	'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
	Public Function SetDynamicStuff(Optional ByVal pDoIgnore As Boolean = True, Optional ByVal pReportErr As Boolean = True, Optional ByRef pOutFound As Boolean = False, Optional ByRef pOutReason As String = "") As Boolean

	'This makes use of everything that has been set up. Each function performing the import
	'does its own check of the return value. It also sets variables that are used outside of this,
	'even if pOutFound = true
	'with multiple transtypes in the template the calling routines can
	'set to IGNORE depending on situation
	'pDoIgnore is a flag controlling the exit logic i.e. outfound=true & dosetdynamicstuff=ignore

        Dim bRet As Boolean
        Dim j As Short
        Dim lCol As String
        Dim DoingNum As Boolean = False
        Dim fldValData As String = "", fldData As String = ""
        Dim i As Integer = 0
        Dim ndx As Integer = 0
        Dim TransTypeLetter As String
        Dim LastDoingTrns As String = ""
        Dim CBOUCase As String = ""
        ' Per-row shared state is reset first so nothing from the previous row leaks into this
        ' one. retB is set to 6 on the skip exits and to 7 while scanning, and is later read
        ' against vbCancel.
        retB = 0
        DynaNotDoneThisRow = True
        pOutFound = False
        pOutReason = ""
        ThisTrnsNdx = -9192
        DynaSwitchSignBol = False
        ' Below this threshold no matching is attempted, and the call succeeds with pOutFound left
        ' False.
        If thisPV < 7 Then
            bRet = True
        Else
            Try

                'for this trnstype is nothing there
                Dim _
                    IfNotThere As Integer = 51, _
                    DoErrNoHalt As Boolean = False, pLst As List(Of ComboBox) = Nothing, _
                    pAryStringToCheck() As String = Nothing, DoCaseSens As Boolean = False, DoContains As Boolean = False, _
                    ExactList As String = "", StartAt As Integer = 0, JustThisColIfThereStartAt As Boolean = True, _
                    ReturnPart As Integer = -4, ReturnColStr As String = ""


                ' lCol receives the row's type value. It decides the empty-row exit and is
                ' persisted at GotIt as the last file transaction type.
                GetIfThereEither(lCol, IfNotThere, DoErrNoHalt, pLst, pAryStringToCheck, _
                                 DoCaseSens, DoContains, ExactList, StartAt, JustThisColIfThereStartAt, _
                                 ReturnPart, ReturnColStr, "")
                ' In this mode the file's own type value becomes the single item of cboSort and is
                ' held in CBO. Control then falls past the Else block straight into GotIt, where
                ' it is mapped like a configured type.
                If Chks(18).Checked Then
                    chkTempAR(5) = 0
                    chkTempAR(15) = 0
                    FormInternal.optTempPurchaseNeither.Checked = True
                    CBO = cboSort
                    CBO.Items.Clear()
                    GetFldIfThere(lCol, pgmFTrnsType, True, 0)
                    CBO.Items.Add(lCol)
                    CBO.SelectedIndex = 0
                Else
                    ' No default type column is configured, so there is nothing to match. The call
                    ' returns True with pOutFound False.
                    If cboCol(51).Text = "" Then
                        bRet = True
                        GoTo GetOut
                    End If

                    chkTempAR(5) = 0 : chkTempAR(15) = 0 : FormInternal.optTempPurchaseNeither.Checked = True
                    ' bRet is still False here, so a failed option setup makes the whole call
                    ' report failure.
                    If Not SetupOptTempFromOpts(pReportErr, pOutReason) Then GoTo GetOut

                    FormInternal.optTempListNone.Checked = True
                    ' An empty type field only proceeds when option 0 (carry forward the last
                    ' dynamic type) is on.
                    If lCol = "" AndAlso Not lstOptDyna.GetItemChecked(0) Then
                        bRet = True
                        GoTo GetOut
                    End If

                    retB = 7

                    Dim CntOfCBO As Short = 0 : fldValData = "" : fldData = ""
                    Dim values() As String, NumItemInValData As Short, iValData As Short = 0

                    ' CBO is a shared field, so after a jump to GotIt it still refers to the combo
                    ' that matched. j selects that combo's row in every parallel control array.
                    For Each CBO In Me.cboTrnsTypeListOf
                        fldValData = "" : fldData = ""
                        j = GetIndex(CBO)
                        i = i
                        Dim CboName As String = CBO.Name

                        If CntOfCBO <> j Then i = i
                        CntOfCBO += 1

                        If chkTrnsTypeActive(j).Checked Then
                            Dim cboIF As ComboBox = cboTrnsTypeIF(j), cboColTT As ComboBox = cboTrnsTypeCol(j)
                            txt = txtTrnsType(j)
                            CHK = chkTrnsTypeMatchCase(j)

                            Dim TrnsCol As String = cboColTT.Text
                            ' A row with no column of its own falls back to the default type
                            ' column.
                            If TrnsCol = "" Then TrnsCol = cboCol(51).Text

                            ' A row is tested only when its type, operator, column and value text
                            ' are all filled in. Otherwise it is silently skipped.
                            If CBO.Text <> "" AndAlso cboIF.Text <> "" AndAlso TrnsCol <> "" AndAlso txt.Text <> "" Then

                                ' In the value text "~" stands for a space and ";" separates
                                ' alternatives. For example, "Inv~A;INV" becomes the two
                                ' candidates "Inv A" and "INV".
                                fldData = Replace(Trim(txt.Text), "~", " ") : fldValData = ""

                                values = Split(fldData, ";")

                                Dim ubValData As Short = UBound(values) 'ubound(values) as 0 based how many entries in text box
                                Dim LtCol As Object = Nothing
                                ' Col2Int turns the column name into a field index. The index is
                                ' kept so GotIt can persist that field. An index of zero or less
                                ' leaves the compared value empty.
                                ndx = Col2Int(TrnsCol, LtCol, "")
                                SetDynamicStuff_FileTrnsFldNo = ndx
                                If ndx > 0 Then fldValData = Flds(ndx)
                                If Not CHK.Checked Then
                                    fldData = UCase(fldData)
                                    fldValData = UCase(fldValData)
                                End If
                                ThisTrnsField = fldValData
                                ' NxtTrnsField takes the same column from the next row when that
                                ' row exists and is long enough; otherwise it is blank.
                                If nxtFlds Is Nothing OrElse ndx >= nxtFlds.Length Then
                                    NxtTrnsField = ""
                                Else
                                    NxtTrnsField = nxtFlds(ndx)
                                End If

                                'if switch is on and nothing in this row use the last good dynamic one
                                If lstOptDyna.GetItemChecked(0) AndAlso ThisTrnsField = "" Then
                                    ' The carry-forward option replaces an empty field with the
                                    ' last matched values, so a type given only on a header row
                                    ' applies to the rows after it.
                                    ThisTrnsField = SetDynamicStuff_LastFileTransType
                                    NxtTrnsField = ThisTrnsField
                                    fldValData = SetDynamicStuff_LastFileTrns
                                End If
                                If Not CHK.Checked Then fldValData = UCase(fldValData)
                                ' Both numeric values are taken once: txtValDec comes from the
                                ' whole value text, not from each ";" alternative.
                                Dim FldValDataDec As Double = ValDecSymFun(fldValData, ""), txtValDec As Double = ValDecSymFun(fldData, "")

                                NumItemInValData = ubValData : iValData = 0
                                ' Each alternative is tried in turn. Empty alternatives, such as
                                ' those from a trailing ";", jump straight to GetNextValData.
                                Do While iValData <= NumItemInValData
                                    fldData = values(iValData)
                                    If fldData = "" Then GoTo GetNextValData
                                    If Not CHK.Checked Then fldData = UCase(fldData)
                                    ' With the "any" option, the alternative is passed through
                                    ' SlashAdd with "*" to feed the Like match below. Numeric
                                    ' comparison (option 2) with both sides numeric keeps the
                                    ' plain value.
                                    If chkTrnsTypeAny(j).Checked Then
                                        If Not lstOptDyna.GetItemChecked(2) OrElse Not _
                                           IsNumeric(fldData) OrElse Not IsNumeric(fldValData) Then _
                                         fldData = SlashAdd(fldData, "*")
                                    End If
                                    ' DoingNum is True only when numeric comparison is on and both
                                    ' sides are numeric. GotIt later uses it to decide the sign
                                    ' switch.
                                    DoingNum = IsNumeric(fldData) AndAlso IsNumeric(fldValData) AndAlso _
                                                lstOptDyna.GetItemChecked(2)
                                    'first the no numeric compare case
                                    If Not lstOptDyna.GetItemChecked(2) AndAlso fldValData Like UCase(fldData) Then

                                        ' Reached when numeric comparison is off and the field
                                        ' matches the pattern with Like, e.g. "INVOICE 12" against
                                        ' "INVOICE*". EQ takes the type. NE ends the call with
                                        ' True but pOutFound False. Any other operator leaves this
                                        ' combo's alternatives and moves to the next combo.
                                        Call fnDebug("SDS any text, txt=" & fldValData & "?=?" & fldData & " op=" & cboIF.Text & " Col=" & TrnsCol, _
                                                     5, False, True, True, False, False, False, 2000000, 0, "")

                                        Select Case cboIF.Text
                                            Case "EQ"
                                                GoTo GotIt
                                            Case "NE"
                                                pOutReason = "Found NE " : retB = 0 : bRet = True : GoTo GetOut
                                        End Select
                                        Exit Do

                                    ElseIf lstOptDyna.GetItemChecked(2) Then
                                        ' Operators containing "<" use the range logic at
                                        ' DoLTorGT. EQ and NE compare the decimal values. Anything
                                        ' else drops through jjj to the text comparison below.
                                        If cboIF.Text.Contains("<") OrElse cboIF.Text.Contains("<") Then _
                                           GoTo DoLTorGT

                                        Select Case cboIF.Text
                                            Case "EQ"
                                                If FldValDataDec = txtValDec Then
                                                    retB = 0 : bRet = True : pOutReason = " found = " : GoTo GotIt
                                                End If

                                            Case "NE"
                                                If FldValDataDec <> txtValDec Then
                                                    retB = 0 : bRet = True : pOutReason = " found NE " : GoTo GotIt
                                                End If
                                        End Select
                                        GoTo jjj
DoLTorGT:
                                        ' A value on the wrong side ends the whole call with False
                                        ' instead of trying the next combo. For example, with
                                        ' operator "<=", text 100 and field 150, the call exits
                                        ' with " And Is >". With field 80 it is taken as " found <
                                        ' ".
                                        If cboIF.Text.Contains("<") AndAlso FldValDataDec > txtValDec Then
                                            retB = 0 : bRet = False : pOutReason = " And Is >" : GoTo GetOut
                                        ElseIf cboIF.Text.Contains(">") AndAlso FldValDataDec < txtValDec Then
                                            retB = 0 : bRet = False : pOutReason = " < " : GoTo GetOut
                                        ElseIf FldValDataDec = txtValDec Then
                                            retB = 0 : bRet = True : pOutReason = " found = " : GoTo GotIt
                                        ElseIf cboIF.Text.Contains("<") AndAlso FldValDataDec < txtValDec Then
                                            retB = 0 : bRet = True : pOutReason = " found < " : GoTo GotIt
                                        ElseIf cboIF.Text.Contains(">") AndAlso FldValDataDec > txtValDec Then
                                            retB = 0 : bRet = True : pOutReason = " found > " : GoTo GotIt
                                        Else
                                            i = i
                                        End If
jjj:
                                    Else 'no numeric compare
                                        ' Numeric comparison is off and Like did not match. For
                                        ' "<" operators the strings are compared, and every
                                        ' outcome exits without reaching GotIt. Even equality only
                                        ' sets bRet True, with pOutFound left False.
                                        If cboIF.Text.Contains("<") OrElse cboIF.Text.Contains("<") Then
                                            If cboIF.Text.Contains("<") AndAlso fldValData > fldData Then
                                                retB = 0 : bRet = False : pOutReason = "< And Is >" : GoTo GetOut
                                            ElseIf cboIF.Text.Contains(">") AndAlso fldValData < fldData Then
                                                retB = 0 : bRet = False : pOutReason = "> And Is <" : GoTo GetOut
                                            ElseIf fldValData = fldData Then
                                                retB = 0 : bRet = True : pOutReason = " found = "
                                            End If
                                            GoTo GetOut
                                        End If
                                    End If

                                    Call fnDebug("SDS, txt=" & fldValData & "?=?" & fldData & " op=" & cboIF.Text, _
                                                 5, False, True, True, False, False, False, 2000000, 0, "")

                                    ' The text operators compare the field against the current
                                    ' alternative. EQ uses Like, so wildcards in the configured
                                    ' text work. The others are plain string comparisons, e.g. ">"
                                    ' with field "B" and text "A" is taken.
                                    Select Case cboIF.Text 'now do all the cases default=EQ
                                        Case "EQ" ' fldvaldata has the values we are looking for
                                            If fldValData Like fldData Then

                                                ' A --IGNORE-- match while ignoring is not wanted
                                                ' stops this combo's alternatives, and scanning goes
                                                ' on with the next combo.
                                                If UCase(CBO.Text) = UCase("--IGNORE--") AndAlso Not pDoIgnore Then Exit Do 'special case of ignore then no reason to say we got it
                                                pOutReason = "Ignore It"
                                                Call fnDebug("SDS, Going To GotIt txt=" & fldValData & "?=?" & fldData & " op=" & cboIF.Text, _
                                                             5, False, True, True, False, False, False, 2000000, 0, "")

                                                GoTo GotIt
                                            Else
                                                i = i
                                            End If
                                        Case "NE"
                                            If fldValData <> fldData Then
                                                GoTo GotIt
                                            End If
                                        Case ">"
                                            If fldValData > fldData Then
                                                GoTo GotIt
                                            End If
                                        Case "<"
                                            If fldValData < fldData Then
                                                GoTo GotIt
                                            End If
                                        Case ">="
                                            If fldValData >= fldData Then
                                                GoTo GotIt
                                            End If
                                        Case "<="
                                            If fldValData <= fldData Then
                                                GoTo GotIt
                                            End If
                                        Case Else
                                            ' An operator outside the known set is reported
                                            ' through the error dialog and ends the call with bRet
                                            ' False.
                                            pOutReason = "Do Dynamic Invalid Case " & cboIF.Text
                                            Call DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & vbTab & vbTab & vbTab & vbTab & pOutReason, _
                                                                  "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                                            GoTo GetOut
                                    End Select
GetNextValData:
                                    ' Moves on to the next ";" alternative of the same combo.
                                    iValData += 1
                                Loop
                            End If
                        End If
                    Next
                    ' No combo matched. With option 1 on, the row is reported and the call returns
                    ' False. Cancel in the dialog is seen through retB and shown on lblMsg.
                    If lstOptDyna.GetItemChecked(1) Then

                        Msg = "Multi-Transtype type Not found - Ignore record Rec#=" & InCntWorkingOn
                        Call DoErrorsNoReturnCancelStop(Msg, "ERROR" & vbTab & Row & vbTab & TheName & vbTab & Msg, _
                                                        "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                        If retB = vbCancel Then _
                         lblMsg.Text = "Operation canceled (SDS4620)"
                        GoTo GetOut
                    End If
                    ' Without option 1 an unmatched row is still a success, only with pOutFound
                    ' False.
                    retB = 0
                    pOutReason = pOutReason & " Not Got It through Exit "
                    bRet = True
                    GoTo GetOut
                End If

' Reached from a match in the loop or directly in file-type mode. All option groups are cleared
' before one is selected for the new type.
GotIt:
                Call fnDebug("SDS, GotIt " & CBO.Text & " ThisTrnsType=" & ThisTrnsType & " " & fldValData & " == " & fldData, _
                             5, False, True, True, False, False, False, 2000000, 0, "")

                pOutFound = True

                FormInternal.optTempSalesNone.Checked = True
                FormInternal.optTempPurchaseNeither.Checked = True
                FormInternal.optTempOtherNone.Checked = True

                retB = 0
                ' The first letter of the type decides the class below: "P" goes to purchases, any
                ' other letter to sales.
                ThisTrnsType = CBO.Text : DoingTrns = ThisTrnsType : TransTypeLetter = Strings.Left(CBO.Text, 1)

                Dim cboNdx As Short = -2847
                ' cboNdx stays negative when no label matches the type, and then no class is
                ' assigned.
                For i = 0 To cboDynaTemplate.Count - 1
                    If CBO.Text = lblTrnsType(i).Text Then
                        cboNdx = i : GoTo havecboNdx
                    End If
                Next
havecboNdx:
                'sort out the class for sales or purchases
                If cboNdx > -1 AndAlso cboDynaTrnsClass(j).Text <> "" Then
                    If TransTypeLetter <> "P" Then
                        ClassSales = cboDynaTrnsClass(j).Text
                    Else
                        ClassPurchase = cboDynaTrnsClass(j).Text
                    End If
                End If

                CBOUCase = UCase(CBO.Text)

                ' In file-type mode, chkDoTrns(101) and (15) filter types and return with retB = 6
                ' and bRet False. With 101 on, the type named by chkDoTrns(15) is skipped. With
                ' 101 off, every type except that one is skipped.
                If Chks(18).Checked Then
                    If FormSettings.chkDoTrns(101).Checked Then
                        If FormSettings.chkDoTrns(15).Checked Then
                            If CBOUCase <> UCase(FormSettings.chkDoTrns(15).Text) Then
                                i = i
                            Else
                                retB = 6 : GoTo GetOut
                            End If
                        End If
                    ElseIf FormSettings.chkDoTrns(15).Checked Then
                        If CBOUCase = UCase(FormSettings.chkDoTrns(15).Text) Then
                            i = i
                        Else
                            retB = 6 : GoTo GetOut
                        End If
                    End If
                End If

                'we have got the pOutFound ... just now need to do the template stuff
                If Strings.Left(CBOUCase, 4) <> UCase("Cust") Then
                    ' The type name is mapped by exact names and prefixes, so order matters. A
                    ' name starting with "E" that did not match earlier becomes an estimate. Names
                    ' starting with "Cust" skip the mapping altogether. Sales templates come from
                    ' cboDynaTemplate 0 to 4 and the purchase template from 5.
                    If CBOUCase = UCase("Invoice") Then
                        FormInternal.optTempInvoice.Checked = True
                        UseTemplateSales = cboDynaTemplate(0).Text
                    ElseIf CBOUCase = UCase("Invoice+Payment") Then
                        FormInternal.optTempInvoicePayment.Checked = True
                        UseTemplateSales = cboDynaTemplate(0).Text
                    ElseIf Strings.Left(CBOUCase, 8) = UCase("Credit M") Then
                        FormInternal.optTempCreditMemo.Checked = True
                        UseTemplateSales = cboDynaTemplate(4).Text
                    ElseIf Strings.Left(CBOUCase, 1) = UCase("E") Then
                        FormInternal.optTempEstimate.Checked = True
                        UseTemplateSales = cboDynaTemplate(3).Text
                    ElseIf Strings.Left(CBOUCase, 7) = UCase("Sales R") Then
                        FormInternal.optTempSalesReceipt.Checked = True
                        UseTemplateSales = cboDynaTemplate(1).Text
                    ElseIf Strings.Left(CBOUCase, 7) = UCase("Sales O") Then
                        FormInternal.optTempSalesOrder.Checked = True
                        UseTemplateSales = cboDynaTemplate(2).Text
                    ElseIf Strings.Left(CBOUCase, 8) = UCase("Purchase") Then
                        Chks(5).Checked = True
                        FormInternal.Chks(5).Checked = True
                        UseTemplatePurchase = cboDynaTemplate(5).Text
                        ' An empty purchase template falls back first to a field of the row, then
                        ' to the main purchase template combo.
                        If UseTemplatePurchase = "" Then
                            GetFldIfThere(UseTemplatePurchase, 45, False, 0)
                            If UseTemplatePurchase = "" Then _
                             UseTemplatePurchase = B4DLM(cboTemplatePurchase.Text, "", "", Nothing)
                        End If
                    ElseIf CBOUCase = UCase("Check") Then
                        FormInternal.optTempCheck.Checked = True
                    ElseIf CBOUCase = UCase("Deposit") Then
                        FormInternal.optTempDeposit.Checked = True
                    ElseIf CBOUCase = UCase("Transfer") Then
                        FormInternal.optTempTransfer.Checked = True
                    ElseIf CBOUCase = UCase("Receive Payment") OrElse CBOUCase = UCase("PAYMENT") Then
                        FormInternal.optTempReceivePayment.Checked = True
                    ElseIf CBOUCase = UCase("Bill") Then
                        FormInternal.optTempBill.Checked = True
                    ElseIf CBOUCase = UCase("Bill Credit") OrElse CBOUCase = UCase("Vendor Credit") OrElse CBOUCase = UCase("Credit") Then
                        FormInternal.optTempVendorCredit.Checked = True
                    ElseIf Strings.Left(CBOUCase, 4) = UCase("Vend") Then
                        FormInternal.optTempSalesNone.Checked = True
                    ElseIf Strings.Left(CBOUCase, 6) = UCase("Bill P") OrElse Strings.Left(CBOUCase, 5) = UCase("BillP") Then
                        FormInternal.optTempBillPaymentCheck.Checked = True
                    ElseIf UCase(Strings.Left(CBOUCase.Replace(" ", ""), 6)) = UCase("ItemR") Then
                        FormInternal.optTempItemReceipt.Checked = True
                    ElseIf UCase(CBOUCase) = UCase("Credit Card Charge") Then
                        FormInternal.optTempCreditCardChg.Checked = True
                    ElseIf UCase(CBOUCase) = UCase("Credit Card Credit") Then
                        FormInternal.optTempCreditCardCredit.Checked = True
                    ElseIf UCase(CBOUCase) = UCase("Credit Card") Then
                        FormInternal.chkTempCreditCard.Checked = True
                    ElseIf UCase(CBOUCase) = "GENERAL JOURNAL" OrElse UCase(CBOUCase) = "GENERALJOURNAL" OrElse UCase(CBOUCase) = "JE" Then
                        'should not be an option by selecting from the taskbar
                    Else
                        ' When ignoring is wanted, a --IGNORE-- type returns False with pOutFound
                        ' True, so the caller can drop the row.
                        If UCase(CBOUCase) = UCase("--IGNORE--") Then
                            If pDoIgnore Then
                                pOutReason = "Ignore It" : retB = 6 : GoTo GetOut 'just set it to ignore
                            End If
                        End If
                        If UCase(CBOUCase) = UCase("--IGNORE--") AndAlso Not pDoIgnore Then
                            i = i
                            Call fnDebug("Set Dynamic Stuff - Ignore but Not Do Ignore " & fldValData, _
                                         5, False, True, True, False, False, False, 2000000, 0, "")
                        ElseIf UCase(CBOUCase) = "ITEM" Then
                            ' An item row turns off every transaction group so only the item
                            ' import is active.
                            pOutReason = pOutReason & " Doing Item "
                            FormInternal.optTempItems.Checked = True
                            chkTempAR(5) = 0
                            chkTempAR(15) = 0
                            ChksARs(5).Checked = False
                            Chks(5).Checked = False
                            FormInternal.optTempPurchaseNeither.Checked = True
                            FormInternal.optTempSalesNone.Checked = True
                            FormInternal.optTempSalesNone.Checked = True
                            FormInternal.optTempOtherNone.Checked = True
                            FormInternal.optTempCreditCardNone.Checked = True
                        ElseIf UCase(CBOUCase) = "TIME" Then
                            pOutReason = pOutReason & " Doing Time "
                            SetDynameSetAllOff()
                            FormInternal.optTempTimeTracking.Checked = True
                        Else
                            ' An unrecognised type name is reported and returns False even though
                            ' pOutFound is already True.
                            Msg = "Invalid cbo Trns Type " & CBO.Text
                            Call DoErrorsNoReturnStd(Msg, "ERROR", "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, 1, False, Nothing)
                            pOutReason = Msg
                            GoTo GetOut
                        End If
                    End If
                End If

                'persist transtype in a var so it can handle the following rows
                If lCol <> "" Then SetDynamicStuff_LastFileTransType = lCol
                ' These persisted values feed the carry-forward step for following rows whose type
                ' field is empty.
                If SetDynamicStuff_FileTrnsFldNo > -1 AndAlso Flds(SetDynamicStuff_FileTrnsFldNo) <> "" Then SetDynamicStuff_LastFileTrns = Flds(SetDynamicStuff_FileTrnsFldNo)

                ' The chosen templates are published only on a completed match. Earlier exits
                ' leave TemplateSales and TemplatePurchase as they were.
                TemplateSales = UseTemplateSales : TemplatePurchase = UseTemplatePurchase

                bRet = True
                If LastDoingTrns <> DoingTrns Then
                    Dim DoSwitch As Boolean = (LastDoingTrns = "INVOICE" OrElse LastDoingTrns = "SALESORDER" OrElse LastDoingTrns = "CASH SALE" OrElse LastDoingTrns = "ESTIMATE") AndAlso DoingTrns = "CREDIT MEMO"
                    DoSwitch = (DoingTrns = "INVOICE" OrElse DoingTrns = "SALESORDER" OrElse DoingTrns = "CASH SALE" OrElse DoingTrns = "ESTIMATE") AndAlso LastDoingTrns = "CREDIT MEMO"
                    DoSwitch = DoSwitch OrElse (LastDoingTrns = "BILL" AndAlso DoingTrns = "Vendor Credit")
                    DoSwitch = DoSwitch OrElse (LastDoingTrns = "Vendor Credit" AndAlso DoingTrns = "BILL")
                    ' The sign switch flag is set only when the matched text starts with "-" or a
                    ' numeric comparison was used. Otherwise it keeps the False set at entry.
                    If fldData.StartsWith("-") OrElse DoingNum Then
                        DynaSwitchSignBol = DoSwitch
                    End If
                End If

            Catch ex As Exception
                ' Any exception is recorded in Ern and Erd and shown in the error dialog. bRet
                ' stays False, and execution still reaches GetOut.
                Ern = Err.Number : Erd = ex.Message
                pOutReason = "Set Dynamic Stuff  Err=" & Err.Number & " " & ex.Message : If ex.InnerException IsNot Nothing Then pOutReason &= " " & ex.InnerException.Message
                Dim MyStack As String = Strings.Right(ex.StackTrace, 20) 'crude
                If MyTesting Then Stop 'for testing
                Call DoErrorsNoReturn(pOutReason, "ERROR" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, _
                                      "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
            End Try
        End If
GetOut:

        'all the transactions no matter the class
        ReDim ChksARs(Chks.Count + 10)
        ' ChksARs is rebuilt on every exit so each checkbox sits at its own index. The extra room
        ' covers indexes beyond the count.
        For Each CHK In Chks
            ndx = GetIndex(CHK)
            ChksARs(ndx) = CHK
        Next
        Dim dt As String = "Set Dynamic Stuff Exit " & bRet & " " & pOutReason & " outFound=" & pOutFound _
         & " Doing Trns=" & DoingTrns & " This Trns Type=" & ThisTrnsType & " ucbo=" & CBOUCase
        Call fnDebug(dt, 5, False, True, True, False, False, False, 2000000, 0, "")

        ' bRet tells the caller whether processing may continue, and pOutFound whether a type
        ' actually matched. For example, an unmatched row without option 1 returns True with
        ' pOutFound False.
        Return bRet
    End Function

#End Region
End Class
