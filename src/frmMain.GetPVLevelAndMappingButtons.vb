' These are handlers and helpers behind the main form's Advanced Settings controls. They gate
' features by the level named in a control's tool tip, default and validate the transaction-type
' rows, hide empty column combos, colour the column labels usually needed for the chosen
' transaction types, and open helper forms. GetPVLevel feeds the gating handlers, which compare
' its result with thisPV and undo the user's change when it is higher. The shared MainComplete
' flag controls reentry: handlers act only while it is True, and code that changes controls clears
' it around the change so the events it raises are ignored.
Option Strict Off
Option Explicit On
Imports System.Math
Imports System.IO
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form
#Region "Advanced Settings form"

    ''' <summary>
    ''' Returns the index in pvLevelsAR of the level named inside the first parentheses of the
    ''' control's tool tip, and that level's stored spelling in pOutLevelString. No usable tip or no
    ''' match gives -1 and "Invalid"; an unexpected error gives -33. pCtl is late bound, so any
    ''' object with a ToolTipText property can be passed.
    ''' </summary>
    Public Function GetPVLevel(ByRef pCtl As Object, ByRef pOutLevelString As String) As Short
        Dim i As Short, SPos As Short, StartPos As Short
        Dim pvnL As Short = -3
        Dim Temp As String, TempL As String

        ' Errors after this point go to the handler, which reports them and returns -33.
        On Error GoTo ErrorHandler

        pvnL = -1
        pOutLevelString = "Invalid"
        ' A control without a ToolTipText property raises an error here. Resume Next records the
        ' error so the function can return -1 instead of showing a message.
        On Error Resume Next
        Temp = pCtl.ToolTipText ' So that you can see this in Tool tip only ***************************
        Ern = Err.Number : Erd = Err.Description
        On Error GoTo ErrorHandler
        If Ern Then
            i = i
            GoTo ExitFunction
        End If

        ' The text inside the first "(...)" holds the level. The search for ")" starts at the "(",
        ' so a ")" earlier in the tip is ignored.
        i = InStr(UCase(Temp), "(")
        If i = 0 Then GoTo ExitFunction
        StartPos = 0
        If StartPos = 0 Then StartPos = i
        SPos = InStr(StartPos, Temp, ")")
        If SPos = 0 Then GoTo ExitFunction
        TempL = Trim(Mid(Temp, StartPos + 1, SPos - StartPos - 1))
        ' Longer phrases are tried first so the level word is cut off cleanly. For "(Gold Version
        ' Only)", the inner text is "Gold Version Only" and "VERSION ONLY" is found at position 6,
        ' so Left(...,5) trimmed gives "GOLD". Trying "ONLY" first would leave "GOLD VERSION",
        ' which matches no level.
        i = InStr(UCase(TempL), "VERSION ONLY")
        If i = 0 Then i = InStr(UCase(TempL), "VERSION OR BETTER")
        If i = 0 Then i = InStr(UCase(TempL), "EDITION ONLY")
        If i = 0 Then i = InStr(UCase(TempL), "EDITION OR BETTER")
        If i = 0 Then i = InStr(UCase(TempL), "ONLY")
        If i = 0 Then i = InStr(UCase(TempL), "OR BETTER")
        ' With no known phrase, the first word is used. "(Gold extras)" finds the space at 5 and
        ' yields "GOLD". A single word with no space leaves i at 0 and returns -1.
        If i = 0 Then i = InStr(TempL, " ")
        If i = 0 Then GoTo ExitFunction
        TempL = UCase(Trim(Strings.Left(TempL, i - 1)))
        If i = 0 Then Exit Function
        ' The comparison ignores case. The first matching entry wins, and pOutLevelString gets the
        ' array's own spelling for the user message.
        For i = 0 To UBound(pvLevelsAR)
            If UCase(pvLevelsAR(i)) = TempL Then
                pvnL = i
                pOutLevelString = pvLevelsAR(i)
                Exit For
            End If
        Next

ExitFunction:
        GetPVLevel = pvnL
        Exit Function

ErrorHandler:
        Ern = Err.Number : Erd = Err.Description
        Msg = "Get Pv Level err=" & Ern & " " & Erd
        If MyTesting Then
            Stop
            Resume
        End If
        ' MsgBox result 7 is No; answering No ends the program through CloseEnd. Any other answer
        ' continues with -33 as the result.
        retB = MyMsgBox(Msg, MsgBoxStyle.YesNo, "", Nothing, Nothing)
        If retB = 7 Then CloseEnd()
        pvnL = -33
        Resume ExitFunction
    End Function

    Public Function GetPVLevelOld(ByRef pCtl As System.Windows.Forms.Control, ByRef pOutLevelString As String) As Short
        GetPVLevelOld = GetPVLevelOld
    End Function

#Region "Advanced Setting Items - Trans Types tab"
    'Trans Types ********************************************************************************************************************************************************
    Private Sub chkTrnsTypeActive_Change(ByRef Index As Short)
        ' The row is filled only when it has just been activated, has no column chosen yet, and
        ' cboCol(51) has a column to copy as the default.
        If MainComplete Then
            If chkTrnsTypeActive(Index).Checked = True And cboTrnsTypeCol(Index).Text = "" And cboCol(51).Text <> "" Then
                TrnsTypesFill(Index)
            End If
        End If
    End Sub
    Private Sub cboTrnsType_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Short = GetIndex(eventSender)
        Dim ls As String

        If MainComplete Then
            ' A type whose tool-tip level is above thisPV is refused. The combo goes back to item
            ' 0 and the row is not filled.
            If GetPVLevel(cboTrnsType(Index), ls) > thisPV Then
                Msg = "This feature is available at the " & ls & " edition or better"
                MsgBox(Msg)
                cboTrnsType(Index).SelectedIndex = 0
                Exit Sub
            End If
            TrnsTypesFill(Index)
        End If
    End Sub
    ''' <summary>
    ''' Fills in defaults only for fields that are still empty, so values the user entered stay. The
    ''' defaults are the description from the type text, the column from cboCol(51), the test "EQ",
    ''' and the row marked active. MainComplete is cleared first so the control changes below do not
    ''' run the row handlers again.
    ''' </summary>
    Private Function TrnsTypesFill(ByRef Index As Short)
        If MainComplete Then
            If cboTrnsType(Index).Text <> "" Then
                MainComplete = False

                If txtTrnsType(Index).Text = "" Then txtTrnsType(Index).Text = cboTrnsType(Index).Text
                If cboTrnsTypeCol(Index).Text = "" Then cboTrnsTypeCol(Index).SelectedIndex = cboCol(51).SelectedIndex
                If cboTrnsTypeIF(Index).Text = "" Then cboTrnsTypeIF(Index).Text = "EQ"
                chkTrnsTypeActive(Index).Checked = True
                MainComplete = True
            End If
        End If
    End Function

    ''' <summary>
    ''' Keeps the rule that Combine can be checked only when the per-row box is. Unchecking the
    ''' per-row box clears Combine.
    ''' </summary>
    Private Sub chkSpecPerRow_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Short = GetIndex(eventSender)
        If chkSpecPerRowCombine(Index).Checked = True And chkSpecPerRow(Index).CheckState <> CheckState.Checked Then chkSpecPerRowCombine(Index).Checked = False
    End Sub

    ''' <summary>
    ''' Enforces the same rule from the other side. Checking Combine also checks the per-row box.
    ''' </summary>
    Private Sub chkSpecPerRowCombine_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Short = GetIndex(eventSender)
        If chkSpecPerRowCombine(Index).Checked = True And chkSpecPerRow(Index).CheckState <> CheckState.Checked Then chkSpecPerRow(Index).Checked = True
    End Sub
    Private Sub chkTrnsTypeActive_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Short = GetIndex(eventSender)
        Dim ls As String
        If MainComplete Then
            ' Unchecking here raises this event again, but the Checked = True test then fails, so
            ' the message appears once.
            If GetPVLevel(chkTrnsTypeActive(Index), ls) > thisPV And chkTrnsTypeActive(Index).Checked = True Then
                Msg = "This feature is available at the " & ls & " edition or better"
                MsgBox(Msg)
                chkTrnsTypeActive(Index).Checked = False
            End If
        End If
    End Sub
#End Region

    Private Sub cmdDeleteCompany_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDeleteCompany.Click
        If cboCompanyCurr.Text = "" Then
            MsgBox("Company not selected ")
            Exit Sub
        Else
            retB = MsgBox("Delete Company from list?" & vbCrLf & cboCompanyCurr.Text, MsgBoxStyle.YesNo)
            ' 7 is the No answer. Yes removes the company from this list only, with MainComplete
            ' cleared so that the selection change it makes offers no company switch.
            If retB = 7 Then
                Exit Sub
            Else
                MainComplete = False
                cboCompanyCurr.Items.RemoveAt(cboCompanyCurr.SelectedIndex)
                MainComplete = True
            End If
        End If
    End Sub
    Private Sub cmdDetails_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDetails.Click
        ShowImportResults()
    End Sub
    Private Sub mnuSeeResults_Click()
        ShowImportResults()
    End Sub
    ''' <summary>
    ''' Shows the import results only when the form reports it loaded. A form that is already open
    ''' is brought forward instead of opening a second copy.
    ''' </summary>
    Private Sub ShowImportResults()
        If frmImportResults.Logical_Form_Load("") = True Then
            If frmImportResults.Visible Then
                ' Once show at start up, close it, the clicking it will not show
                frmImportResults.BringToFront()
            Else
                frmImportResults.Show()
            End If
        End If
    End Sub

    Private Sub cmdHideShowUnusedCBOCol_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdHideShowUnusedCBOCol.Click
        ' The button caption holds the current state. While it reads "Hide Unused Columns", a
        ' click gives B = False: the caption becomes "Show All Columns" and empty combos are
        ' hidden. The next click gives B = True and shows them all again.
        B = If(Strings.Left(cmdHideShowUnusedCBOCol.Text, 4) = "Hide", False, True)
        If B Then
            cmdHideShowUnusedCBOCol.Text = "Hide Unused Columns"
        Else
            cmdHideShowUnusedCBOCol.Text = "Show All Columns"
        End If
        HideShowUnusedCols(B)
    End Sub
    ''' <summary>
    ''' pTF True shows every eligible combo. pTF False hides the eligible combos whose text is
    ''' empty. Only combos that were originally enabled and are still enabled are touched; all
    ''' others keep their visibility. Each combo's label in lblCboCols follows it, found by the same
    ''' index.
    ''' </summary>
    Public Sub HideShowUnusedCols(ByRef pTF As Boolean)
        Dim i As Short
        Dim DontHide As Boolean

        On Error GoTo ErrorHandler

        DontHide = True
        For Each CBO In cboCol
            i = GetIndex(CBO)
            DontHide = True
            ' DontHide is reset for every combo, so one hidden combo does not carry over to the
            ' next.
            If CBOColOrigEnabledAR(i) = True And CBO.Enabled = True Then
                If CBO.Text = "" And pTF = False Then DontHide = False
                If CBO.Visible = True Then
                    i = i
                End If
                CBO.Visible = DontHide
                ' A failure to set the matching label is ignored, so the loop continues to the
                ' remaining combos.
                On Error Resume Next
                lblCboCols(GetIndex(CBO)).Visible = DontHide
                On Error GoTo ErrorHandler
            End If
        Next

        Exit Sub

' An error stops the loop. Combos already handled keep their new visibility, and the message goes
' to lblMsg.
ErrorHandler:
        Ern = Err.Number : Erd = Err.Description
        Msg = "Hide Sho wUnused Cols Err=" & Ern & " " & Erd
        If MyTesting Then
            Stop
            Resume
        End If
        Me.lblMsg.Text = Msg
    End Sub

    ''' <summary>
    ''' Resets all column labels to their normal colour, then turns red the labels of the columns
    ''' typically used for each checked transaction type. The independent If blocks add up, so
    ''' several checked types combine their highlights. A summary of the types goes to lblMsg.
    ''' </summary>
    Private Sub cmdHiLite_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdHiLite.Click
        Dim CalledBy As Boolean = True
        Dim i As Short = 0
        Dim TransTypeS As String

        On Error GoTo ErrorHandler

        ' Static variables are set only on the first call. This captures the frame's original
        ' colour once, and each click restores it before highlighting again.
        Static ForeColorOld As System.Drawing.Color = fraInputLineItemsDesc.ForeColor
        DoShowMappings(False)
        fraInputLineItemsDesc.ForeColor = ForeColorOld

        If MyTesting = False Then retB = MsgBox("This will highlight the transactions fields typically used based on the transactions type selected on the Advanced Settings - Trans Type tab")

        ' DarkKhaki marks "not yet captured". On the first click, the normal label colour is
        ' copied from label 0; later clicks reuse it to clear the previous red highlights.
        Static BackColorOld As System.Drawing.Color = System.Drawing.Color.DarkKhaki
        If BackColorOld = System.Drawing.Color.DarkKhaki Then BackColorOld = lblCboCols(0).ForeColor
        For Each lblCtl In lblCboCols
            lblCtl.ForeColor = BackColorOld
        Next

        If CalledBy And MyTesting Then
            i = i ' Put breakpoint here to see code selecting columns when you are trying to do it here *********************************************************************
        End If

        TransTypeS = ""
        ' Covers the sales-side types. Estimates highlight estimate and reference numbers instead
        ' of the invoice number. Sales receipts highlight the payment method instead of the AR
        ' account.
        If optInvoice.Checked OrElse optInvoicePayment.Checked OrElse optSalesReceipt.Checked OrElse optSalesOrder.Checked OrElse optEstimate.Checked OrElse optCreditMemo.Checked Then
            TransTypeS = "Sales Trans"
            fraInputLineItemsDesc.ForeColor = Color.Red
            lblCboCols(17).ForeColor = Color.Red '      Invoice Disc
            lblCboCols(1).ForeColor = Color.Red '       Cust ID 
            lblCboCols(4).ForeColor = Color.Red '       Class
            lblCboCols(18).ForeColor = Color.Red '      Ship Date
            lblCboCols(42).ForeColor = Color.Red '      MISC Amt
            lblCboCols(7).ForeColor = Color.Red '       Due Rep Date
            If optEstimate.Checked = False Then
                lblCboCols(2).ForeColor = Color.Red '       Invoice Num
                If optSalesReceipt.Checked = True Then
                    lblCboCols(144).ForeColor = Color.Red 'Sales Receipt Payment method
                Else
                    lblCboCols(41).ForeColor = Color.Red 'AR Acct Code
                End If
            Else
                lblCboCols(6).ForeColor = Color.Red '   Estimate Num
                lblCboCols(3).ForeColor = Color.Red '   Ref Num
            End If
            lblCboCols(40).ForeColor = Color.Red '      TIPS
            lblCboCols(37).ForeColor = Color.Red '      Tax Code Sales
            lblCboCols(38).ForeColor = Color.Red '      Tax Code Purchases
            lblCboCols(72).ForeColor = Color.Red '      Tax Amt
            lblCboCols(73).ForeColor = Color.Red '      Tax Rate
            lblCboCols(47).ForeColor = Color.Red '      Item Cost
            lblCboCols(43).ForeColor = Color.Red '      Item 
            lblCboCols(46).ForeColor = Color.Red '      Qty
            lblCboCols(44).ForeColor = Color.Red '      UM
            lblCboCols(45).ForeColor = Color.Red '      Item Desc
            ' Invoice payments add the payment fields. The other sales types add shipping and
            ' custom fields 19 to 26.
            If optInvoicePayment.Checked Then
                lblCboCols(17).ForeColor = Color.Red '      Invoice Disc
                lblCboCols(52).ForeColor = Color.Red '      Trans Desc
                lblCboCols(54).ForeColor = Color.Red '      Payable/Receivable Acct
                lblCboCols(71).ForeColor = Color.Red '      Pmt Method
                lblCboCols(69).ForeColor = Color.Red '      WH Amt
                lblCboCols(52).ForeColor = Color.Red '      Trans Desc
            Else
                lblCboCols(39).ForeColor = Color.Red '      Shipping Amt
                For i = 19 To 26
                    lblCboCols(i).ForeColor = Color.Red '   Custom Fields
                Next
            End If
        ElseIf optStatementCharges.Checked = True Then
            lblCboCols(17).ForeColor = Color.Red '      Invoice Disc
            lblCboCols(1).ForeColor = Color.Red '       Cust Jb ID
            lblCboCols(4).ForeColor = Color.Red '       Class
            lblCboCols(18).ForeColor = Color.Red '      Ship Date
            lblCboCols(2).ForeColor = Color.Red '       Invoice Num
            lblCboCols(46).ForeColor = Color.Red '      Qty
            fraInputLineItemsDesc.ForeColor = Color.Red
        ElseIf optReceivePayment.Checked Then
            TransTypeS &= " Cust Payment "
            lblCboCols(17).ForeColor = Color.Red '      Invoice Disc
            lblCboCols(52).ForeColor = Color.Red '      Trans Desc
            lblCboCols(54).ForeColor = Color.Red '      Payable/Receivable Acct
            lblCboCols(71).ForeColor = Color.Red '      Pmt Method
            lblCboCols(69).ForeColor = Color.Red '      WH Amt
            lblCboCols(52).ForeColor = Color.Red '      Trans Desc
        End If
        ' Payables are checked separately from the sales chain, so a payables type can be
        ' highlighted together with a sales type. Chks(1) adds item descriptions for purchase
        ' orders.
        If OptBill.Checked OrElse optCheck.Checked OrElse optBillPaymentCheck.Checked OrElse Chks(1).Checked OrElse optItemReceipt.Checked Then
            TransTypeS &= " Payables "
            lblCboCols(17).ForeColor = Color.Red '      Invoice Disc
            lblCboCols(1).ForeColor = Color.Red '       Cust Job ID
            lblCboCols(44).ForeColor = Color.Red '      UM
            lblCboCols(52).ForeColor = Color.Red '      Trans Desc
            lblCboCols(3).ForeColor = Color.Red '       Ref num
            fraInputLineItemsDesc.ForeColor = Color.Red
            If Chks(1).Checked = True Then
                TransTypeS &= " PO "
                lblCboCols(45).ForeColor = Color.Red '     item Desc Only on PO
                fraInputLineItemsDesc.ForeColor = Color.Red
            End If
            ' Custom fields are highlighted for payables except bills and item receipts.
            If optItemReceipt.Checked = False And OptBill.Checked = False Then
                For i = 19 To 26
                    lblCboCols(i).ForeColor = Color.Red '   Custom Fields
                Next
                lblCboCols(41).ForeColor = Color.Red '   Cust Fields

            End If
            ' Checks and bill payment checks highlight account column 56; the other payables
            ' highlight class and quantity.
            If optCheck.Checked OrElse optBillPaymentCheck.Checked Then
                lblCboCols(56).ForeColor = Color.Red '      Acct
                If optBillPaymentCheck.Checked Then
                    lblCboCols(71).ForeColor = Color.Red '      Pmt Method
                End If
            Else
                lblCboCols(4).ForeColor = Color.Red '       Class
                lblCboCols(46).ForeColor = Color.Red '      Qty
            End If
        End If
        If Chks(12).Checked = True Then
            TransTypeS &= " JE "
            lblCboCols(52).ForeColor = Color.Red 'Trans Desc
            lblCboCols(49).ForeColor = Color.Red 'accounr
            lblCboCols(50).ForeColor = Color.Red 'class
            lblCboCols(48).ForeColor = Color.Red 'amount
            lblCboCols(98).ForeColor = Color.Red 'Tax Code
        End If
        ' Employee and pay item columns get the fallback highlight whenever none of inventory
        ' adjustment, inventory transfer or deposit is checked.
        If chkInventoryAdjustments.Checked Then
            lblCboCols(49).ForeColor = Color.Red '      Acct
            lblCboCols(17).ForeColor = Color.Red '      Invoice Disc
            lblCboCols(1).ForeColor = Color.Red '       Cust Job ID
            lblCboCols(4).ForeColor = Color.Red '       Class
        ElseIf chkInventoryTransfer.Checked Then
            lblCboCols(49).ForeColor = Color.Red '      Acct
            lblCboCols(50).ForeColor = Color.Red '      Class
            lblCboCols(17).ForeColor = Color.Red '      Invoice Disc
            lblCboCols(1).ForeColor = Color.Red '       Cust Job ID
            lblCboCols(4).ForeColor = Color.Red '       Class
        ElseIf optDeposit.Checked Then
            lblCboCols(56).ForeColor = Color.Red
            lblCboCols(49).ForeColor = Color.Red
            lblMsgCurr.Text = "Deposit funds can NOT come from Undeposited Funds "
        Else
            lblCboCols(35).ForeColor = Color.Red '      employee
            lblCboCols(36).ForeColor = Color.Red '      pay item
        End If

        ' Time tracking replaces the summary text instead of adding to it. It also sets label 36
        ' to the frame's colour, undoing the red that the fallback branch above may have given it.
        If optTimeTracking.Checked Then
            lblCboCols(36).ForeColor = fraInputLineItemsDesc.ForeColor 'Album Track title so it will not change text color
            lblCboCols(17).ForeColor = Color.Red '      Invoice Disc
            lblCboCols(35).ForeColor = Color.Red '      Employee
            lblCboCols(4).ForeColor = Color.Red '       Class
            lblCboCols(1).ForeColor = Color.Red '       Cust Job ID
            lblCboCols(86).ForeColor = Color.Red '      Payroll Item
            lblCboCols(59).ForeColor = Color.Red '      Service
            lblCboCols(7).ForeColor = Color.Red '       billabe
            lblCboCols(2).ForeColor = Color.Red '       Hours
            lblCboCols(98).ForeColor = Color.Red '      Note
            lblCboCols(70).ForeColor = Color.Red '      Date
            TransTypeS = "Time Tracking "
        End If
        If chkCreditCard.Checked OrElse optCreditCardChg.Checked OrElse optCreditCardBySignNegIsCharge.Checked OrElse optCreditCardBySignNegIsCredit.Checked Then
            lblCboCols(56).ForeColor = Color.Red '      Acct
            lblCboCols(49).ForeColor = Color.Red '      Acct
            lblCboCols(52).ForeColor = Color.Red '      Desc
        End If
        If chkInventoryTransfer.Checked Then
            lblCboCols(1).ForeColor = Color.Red '       Cust Job ID
            lblCboCols(4).ForeColor = Color.Red '       Class
            lblCboCols(49).ForeColor = Color.Red '      acct
            lblCboCols(50).ForeColor = Color.Red 'class
        End If

        lblMsg.Text = "Typical fields used for " & TransTypeS & " you might need more or less. These are just typical fields."

ExitSub:
        Exit Sub

ErrorHandler:
        Ern = Err.Number : Erd = Err.Description
        Msg = "Cmd Hi Lite Err=" & Ern & " " & Erd
        If MyTesting Then
            Stop
            Resume
        End If
        lblMsg.Text = Msg
        Resume ExitSub
    End Sub

    Private Sub cmdItems_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdItems.Click
        DoItemsCols()
    End Sub
    ''' <summary>
    ''' Opens the settings form modally on its first tab, only when the form reports it loaded.
    ''' </summary>
    Private Sub DoItemsCols()

        With FormSettings
            If .Logical_Form_Load(Nothing, "") Then
                .ssTab1.SelectedIndex = 0
                .ShowDialog()
            End If
        End With

    End Sub

    ''' <summary>
    ''' Replaces the cboSort list with the text of every column label. It then writes each entry as
    ''' a Visual Basic assignment line, in list order, to an output text file.
    ''' </summary>
    Private Sub cmdMakePgmNames_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdMakePgmNames.Click
        Dim i As Integer = 0
        Dim wrtFN As Integer = 0
        Dim ls As String

        cboSort.Items.Clear()
        wrtFN = FreeFile()
        FileOpen(wrtFN, "Z:\PGMNames.txt", OpenMode.Output)
        For Each lblCtl In lblCboCols
            cboSort.Items.Add(lblCtl.Text)
        Next
        For i = 0 To cboSort.Items.Count - 1
            ls = "PgmNamesAR(i)=" & ControlChars.Quote & VB6.GetItemString(cboSort, i) & ControlChars.Quote & " : i = i + 1 "
            PrintLine(wrtFN, ls)
        Next
        If wrtFN > 0 Then FileClose(wrtFN)
    End Sub
    Private Sub cmdMapping_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim i As Short
        Dim Index As Short = GetIndex(eventSender)

        ' Finds the first selected file. When nothing is selected, the loop ends with i equal to
        ' the item count. For example, with three files none selected, i ends at 3, which is
        ' greater than 2, so the message is shown.
        For i = 0 To filInput.Items.Count - 1
            If filInput.GetSelected(i) Then
                Exit For
            End If
        Next
        If i > filInput.Items.Count - 1 Then
            lblMsg.Text = "Please Selected a file to map "
            MsgBox(lblMsg.Text)
            Exit Sub
        End If
        lblMsg.Text = "File Selected " & filInput.Path & "\" & filInput.Items(i)
        frmMapping.Show()
    End Sub
    Private Sub lstOptSettingsPremier_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstOptSettingsPremier.SelectedIndexChanged
        Dim i As Short
        If MainComplete Then
            ' Nothing happens when thisPV is below 7.
            If thisPV >= 7 Then
                ' MainComplete is cleared so the SetItemChecked calls below do not run this
                ' handler again.
                MainComplete = False
                i = lstOptSettingsPremier.SelectedIndex

                'http://www.freevbcode.com/ShowCode.Asp?ID=38
                If i = 1 Then
                    If lstOptSettingsPremier.GetItemChecked(i) Then
                        lstOptSettingsPremier.SetItemChecked(2, False)
                    End If
                ElseIf i = 2 Then
                    If lstOptSettingsPremier.GetItemChecked(i) Then
                        lstOptSettingsPremier.SetItemChecked(1, False)
                    End If
                End If
                ' Item 1 warns when it is checked while the initial item query is bypassed and
                ' either cache box on the base settings form is off.
                If lstOptSettingsPremier.GetItemChecked(i) Then
                    If i = 1 Then
                        If chkBypassItemQueryLogical Then
                            If FormSettingsBase.chkCacheEnabled.Checked = False Or FormSettingsBase.chkCacheItems.Checked = False Then
                                lblMsg.Text = "Item MPN lookup requires getting the items. Bypass Initial Item Query must not be checked on the Settings Base form"
                                MsgBox(lblMsg.Text)
                            End If
                        End If
                    End If
                End If
                ' Item 2 gets the same warning, but it is tested whenever item 2 is selected, even
                ' while unchecked.
                If i = 2 Then
                    If chkBypassItemQueryLogical And (FormSettingsBase.chkCacheEnabled.Checked = False Or FormSettingsBase.chkCacheItems.Checked = False) Then
                        lblMsg.Text = "Item Desc lookup requires getting the items. Bypass Initial Item Query must not be checked on the Settings Base form"
                        MsgBox(lblMsg.Text)
                    End If
                End If

                ' Item 8 controls whether the discounts group is visible.
                grpDiscounts.Visible = lstOptSettingsPremier.GetItemChecked(8)

                MainComplete = True
            End If
        End If
    End Sub
    Public Sub mnuGettingHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuGettingHelp.Click
        DoShowForm(frmGettingHelp)
    End Sub

    ''' <summary>
    ''' Shows the form, or brings it forward if it is already open, so no second copy appears.
    ''' </summary>
    Private Sub DoShowForm(ByVal pForm As System.Windows.Forms.Form)
        If pForm.Visible Then
            pForm.BringToFront()
        Else
            pForm.Show()
        End If
    End Sub
#End Region
End Class
