' Handles the tax and lookup-replacement parts of the settings form. PopulateTaxCBOs fills the tax
' and non-tax combo boxes from QuickBooks sales tax items, and optionally from other-charge items,
' then picks default selections. Checking an entry in lstOptLookupRep fires its selection handler,
' which clears TabName and TabRecords, calls the Rep loader chosen by list index, and reports the
' result in lblMsg. Each loader either fills its replacement arrays through GetReplFile or resets
' them. State is shared through module-level variables such as MainComplete, retB, TabName and the
' Rep arrays, and MainComplete is set to False around programmatic list changes so the selection
' handler exits early.
Option Strict Off
Option Explicit On
Imports System.ComponentModel
Imports System.Data.OleDb
Imports System.IO
Imports System.Threading.Thread
Imports Microsoft.VisualBasic.Compatibility
Imports System
Imports Renci.SshNet
Imports Renci.SshNet.Sftp
Imports Renci.SshNet.Common
Imports System.Security.Permissions
Imports System.Runtime.InteropServices.Marshal
Imports Microsoft.VisualBasic

Partial Friend Class frmSettings
    Inherits System.Windows.Forms.Form
    Public Function PopulateTaxCBOs() As Boolean
        ' Starts as False; the result becomes True only at the two successful exits, so a closed
        ' company file or the error path returns False.
        PopulateTaxCBOs = Nothing
        On Error GoTo Err_
        If Not QBOpened Then Exit Function
        cboTaxItem.Items.Clear()
        ' A blank first entry lets the user choose no item; the selection rules below count this
        ' entry.
        cboTaxItem.Items.Add("")
        cboNonTaxItem.Items.Clear()
        cboNonTaxItem.Items.Add("")
        Dim ENI As Short, I As String, nonTaxNdx As Short
        ' -2 means no "OUT OF STATE" entry has been found yet.
        nonTaxNdx = -2
        If ItemSalesTaxCollection Is Nothing Then
            PopulateTaxCBOs = True
            Exit Function
        End If
        ' For QuickBooks Online no sales tax items are listed, but other-charge items can still be
        ' added below.
        If Not DoingQBOE Then
            ENI = CType(ItemSalesTaxCollection.Count, Short)
            'Populate with Tax Codes
            For Each ItemSalesTaxRet In ItemSalesTaxCollection
                Item = ""
                ItemFN = ""
                Item = ItemSalesTaxRet.Name.GetValue
                ' Both values come from Name, so the FullName fallback on the next line never
                ' changes anything here.
                ItemFN = ItemSalesTaxRet.Name.GetValue
                If ItemFN = "" Then ItemFN = Item
                I = ""
                D = 0
                If ItemFN <> "" Then
                    'Populate with non Tax Items
                    QBGetVal(ItemSalesTaxRet.TaxRate, I)
                    On Error GoTo Err_
                    ' The percent sign is removed before conversion. For example, "8.25%" becomes
                    ' 8.25 and the item is listed only as taxable, while "0%" becomes 0 and the
                    ' item is also offered as non-taxable.
                    D = ValDecSymFun(Replace(I, "%", ""))
                    If D = 0 Then
                        cboNonTaxItem.Items.Add(ItemFN)
                        ' The match ignores case. The remembered position is used as the non-tax
                        ' default when there is more than one choice.
                        If UCase(ItemFN) = "OUT OF STATE" Then
                            nonTaxNdx = cboNonTaxItem.Items.Count - 1
                        End If
                    End If
                    ' Every named sales tax item goes into the tax list, including zero-rate
                    ' items.
                    cboTaxItem.Items.Add(ItemFN)
                End If
            Next
        End If
        'Set Non Tax cbo index if have only one.
        CBO = cboNonTaxItem
        ' A count of 1 means only the blank entry exists, so the blank is selected.
        If CBO.Items.Count = 1 Then
            CBO.SelectedIndex = 0
        ElseIf CBO.Items.Count > 1 Then
            If nonTaxNdx > -1 Then
                CBO.SelectedIndex = nonTaxNdx
            End If
        End If
        'Set Tax cbo index if have only one.
        CBO = cboTaxItem
        If CBO.Items.Count = 1 Then
            CBO.SelectedIndex = 0
        End If
        ' With no other-charge items, the loop is skipped but the final defaults are still
        ' applied.
        If ItemOtherChargeCollection Is Nothing Then GoTo getm
        ENI = CType(ItemOtherChargeCollection.Count, Short)
        'Populate with Tax Codes
        If chkCanUseOtherChargesForTaxItems.Checked Then
            For Each ItemOtherChargeRet In ItemOtherChargeCollection
                Item = ""
                ItemFN = ""
                Item = ItemOtherChargeRet.Name.GetValue
                ' Unlike the sales tax loop, this one prefers FullName and falls back to Name when
                ' FullName is empty.
                ItemFN = ItemOtherChargeRet.FullName.GetValue
                If ItemFN = "" Then ItemFN = Item
                I = ""
                D = 0
                If ItemFN <> "" Then cboTaxItem.Items.Add(ItemFN)
            Next
        End If
getm:
        ' A count of 2 means a blank plus exactly one real entry, so the real entry is selected.
        ' This overrides any earlier default.
        If cboNonTaxItem.Items.Count = 2 Then cboNonTaxItem.SelectedIndex = 1
        If cboTaxItem.Items.Count = 2 Then cboTaxItem.SelectedIndex = 1
        PopulateTaxCBOs = True
        Exit Function
Err_:
        Ern = Err.Number : Erd = Err.Description
        Msg = "Populate Tax CBOs Err=" & Ern & " " & Erd
        ' In testing mode, execution breaks into the debugger and the function exits; otherwise
        ' the user sees an error dialog.
        If MyTesting Then Stop : Exit Function : Resume
        DoErrorsNoReturn(Msg, "INFO" & vbTab & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", vbYesNo, 7, False, False, True, False, Nothing)
    End Function
    Private Sub SSTab1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ssTab1.SelectedIndexChanged
        ' A Static local is initialised once, on the first tab change, and keeps its value between
        ' events.
        Static TabNow As Short = ssTab1.SelectedIndex
        cboReset()
        TabNow = ssTab1.SelectedIndex
    End Sub
    Private Sub SSTab1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ssTab1.DoubleClick
        cboReset()
    End Sub
    Private Sub chkHeaderDetailFillIgnore_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' Unchecking the partner box raises this same event again, so the Static flag blocks that
        ' nested call.
        Static InChange As Boolean
        Dim Index As Short = GetIndex(eventSender)
        If InChange Then Exit Sub
        InChange = True
        'Account Detail
        If chkHeaderDetailFillIgnore(Index).Checked Then
            ' The two boxes at index 0 and 1 are exclusive. Checking box 0 clears box 1, and
            ' checking box 1 clears box 0.
            B = (Index = 0)
            chkHeaderDetailFillIgnore(If(B, 1, 0)).CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
        InChange = False
    End Sub
    Private Sub Form_Terminate_Renamed()
        Me.Hide()
    End Sub
    Private Sub frmSettings_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
        ' FormQueryUnload may change Cancel, and writing it back lets that decision stop the form
        ' from closing.
        FormQueryUnload(Me, UnloadMode, Cancel)
        eventArgs.Cancel = Cancel
    End Sub
    Private Sub frmSettings_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        On Error Resume Next : Me.Hide()
    End Sub
    Private Sub txtPriceDecimals_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtPriceDecimals.Validating
        txtPriceDecimals.Text = Trim(txtPriceDecimals.Text)
        If txtPriceDecimals.Text = "" Then Exit Sub
        ' A blank value is always accepted, and no check is made while MainComplete is False.
        If Not MainComplete Then Exit Sub
        ' Any numeric value from 2 to 9 inclusive passes. "1" or "9.5" sets Cancel, which keeps
        ' focus in the box.
        Dim Cancel As Boolean = Not IsNumeric(txtPriceDecimals.Text) Or ValDecSymFun(txtPriceDecimals.Text) > 9.0 Or ValDecSymFun(txtPriceDecimals.Text) < 2.0
        If Cancel Then
            MsgBox("Invalid must be numeric and between 2 and 9 ")
            e.Cancel = True
        End If
    End Sub
    Private Sub cmdTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTest.Click
        Stop
    End Sub
    ''' <summary>
    ''' Returns True only under the "Lowest By Vendor:Cost" rule (or list index 1), when the input
    ''' splits into a known vendor and a numeric cost. A failure may set pOutReason. As a side
    ''' effect it sets ThisVendorNdx, CostStr and CostDbl.
    ''' </summary>
    Public Function CustomCostRule(ByRef pOutInCostStr As String, ByRef pOutVendor As String, Optional ByRef pOutReason As String = "") As Boolean
        retB = 0
        pOutReason = "" : pOutVendor = ""
        If cboCustomizationCostRule.Text = "" Then Exit Function
        If cboCustomizationCostRule.Text = "Lowest By Vendor:Cost" OrElse cboCustomizationCostRule.SelectedIndex = 1 Then
            'Split vendor:cost
            If pOutInCostStr = "" Then Exit Function
            ' For example, "Acme:12.50" gives vendor "Acme" and cost "12.50". With "A:B:3" the
            ' second part is "B", so the numeric check fails.
            Dim sAR() As String = Split(pOutInCostStr, ":")
            If UBound(sAR) < 1 Then Exit Function
            VendorName = sAR(0)
            If Not IsNumeric(sAR(1)) Then pOutReason = "Price Not Numeric " & sAR(1) : Exit Function
            'Sar(1) = price
            qbCommon.ThisVendorNdx = GetVendorNdx(VendorName, False, True, "", "", Nothing, "", -3, "")
            CostStr = sAR(1)
            CostDbl = ValDecSymFun(CostStr)
            ' A negative index from the lookup means the vendor was not found, and its reason is
            ' appended to the message.
            If GetVendorNdx(VendorName, True, True, "", "", Nothing, "", -3, pOutReason) < 0 Then
                pOutReason = "Vendor Name (" & VendorName & " ) not found " & pOutReason
                Exit Function
            End If
            pOutVendor = VendorName
            CustomCostRule = True
        End If
        Exit Function
    End Function
    Private Sub lstOptLookupRep_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstOptLookupRep.SelectedIndexChanged
        Dim I As Short, ItemStr As String
        ' retB is cleared because a loader can set it to 2, which skips the status message below.
        On Error GoTo Err_ : retB = 0
        If Not MainComplete Then Exit Sub
        ' Controls are disabled while the table loads and re-enabled at getm, which every exit
        ' except the error path passes through.
        SetCtls(False, Nothing)
        ' Cleared so that the loader's GetReplFile call can report the loaded file name and record
        ' count.
        TabName = ""
        TabRecords = 0
        I = lstOptLookupRep.SelectedIndex
        If lstOptLookupRep.SelectedIndex <> 2 AndAlso lstOptLookupRep.SelectedIndex <> 30 Then I = I
        Select Case lstOptLookupRep.SelectedIndex
            Case 0
                RepClasses()
            Case 1
                RepLineClasses()
            Case 4
                RepCustomerNames()
            Case 2
                RepItems()
            Case 3
                RepExpenseAccount()
            Case 5
                RepVendors()
            Case 33
                ' Company replacement is only offered when thisPV is at least 9.
                If thisPV >= 9 Then RepQBCompany()
            Case Else
                I = I : ItemStr = lstOptLookupRep.SelectedItem.ToString
                lblMsg.Text = "Replacement Unknown / Not yet supported " & ItemStr
                MsgBox(lblMsg.Text)
                ' MainComplete is False while the entry is unchecked, so any event raised by that
                ' change makes this handler exit early.
                MainComplete = False
                lstOptLookupRep.SetItemChecked(lstOptLookupRep.SelectedIndex, False)
                MainComplete = True
                GoTo getm
        End Select
        If retB = 2 Then GoTo getm
        If lstOptLookupRep.GetItemChecked(lstOptLookupRep.SelectedIndex) Then
            If TabName <> "" Then
                lblMsg.Text = "Table Loaded Records=" & VB6.Format(TabRecords, FormatLarge) & " File=" & TabName
            Else
                I = lstOptLookupRep.SelectedIndex
                lblMsg.Text = "Table for file not found "
            End If
        Else
            lblMsg.Text = "Table Cleared"
        End If
getm:
        SetCtls(True, Nothing)
        Exit Sub
Err_:
        Ern = Err.Number : Erd = Err.Description
        Msg = "Lst Opt Adcvanced Click Err=" & Ern & " " & Erd
        ' In testing mode the debugger stops and the failing line is retried.
        If MyTesting Then Stop : Resume
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate", vbYesNo, 7, False, False, True, False, Nothing)
        If MyTesting Then Stop : Resume
    End Sub
    Private Sub RepCustTypeFromItem()
        'Replacement file for the CustomerType found in items
        Static Do_Recursive As Boolean
        ' The Static flag stops a nested call while this routine is re-selecting list entries.
        If Do_Recursive Then Exit Sub
        Dim IsLoading As Boolean = MainComplete
        ' Entry 30 depends on the Items table at entry 2 being loaded.
        If lstOptLookupRep.GetItemChecked(30) Then
            L = L
            'Check for Items replacement file incase you may need it.
            If Not lstOptLookupRep.GetItemChecked(2) Then
                retB = MsgBox("Items not set and required for Customer type by items. Set it now? ", vbYesNoCancel)
                If retB = vbYes Then
                    lstOptLookupRep.SetItemChecked(2, True)
                ElseIf retB = vbCancel Then
                    ' Cancel unchecks entry 30 with MainComplete off, so the change is not treated
                    ' as a user action.
                    IsLoading = MainComplete
                    MainComplete = False
                    lstOptLookupRep.SetItemChecked(30, False)
                    MainComplete = IsLoading
                Else
                    L = L
                    TabName = "Not set " : TabRecords = 0
                End If
                Exit Sub
            End If
            retB = MsgBox("Must reload item table to get customer types. Do it now?", vbYesNoCancel)
            If retB = vbCancel Then
                MainComplete = False
                lstOptLookupRep.SetItemChecked(30, False)
                MainComplete = IsLoading
            ElseIf retB = vbYes Then
                Do_Recursive = True
                MainComplete = False
                ' Selecting entry 2 with MainComplete off means the selection handler exits
                ' instead of running.
                lstOptLookupRep.SelectedIndex = 2 'So the other chkbx and cbo index ring will not
                MainComplete = IsLoading
                ' Items is unchecked and then rechecked while MainComplete is back to its earlier
                ' value.
                lstOptLookupRep.SetItemChecked(2, False)
                L = L
                lstOptLookupRep.SetItemChecked(2, True)
                'Now run this replacement file
                L = L
                MainComplete = False
                ' Selecting entry 30 again with MainComplete off returns the list to the
                ' customer-type entry without starting another load.
                lstOptLookupRep.SelectedIndex = 30
                MainComplete = IsLoading
                Do_Recursive = False
            Else
                L = L
            End If
        Else
            ' When unchecked, both arrays shrink to one element at index 0.
            RepCustTypeNdx = 0
            ReDim RepCustTypeAR(RepCustTypeNdx)
            ReDim RepCustTypeFndAR(RepCustTypeNdx)
        End If
    End Sub
    Private Sub RepQBCompany()
        Dim Lim As Integer = -1
        If thisPV < 9 Then Exit Sub
        ' This uses the list on FormSettings rather than Me.
        If FormSettings.lstOptLookupRep.GetItemChecked(33) Then
            GetReplFile("QBCompany", RepQBCompanyFndAR, RepQBCompanyAR, RepQBCompanyNdx, 0, Nothing, Nothing, TabName, Nothing, "", Nothing, Nothing, "")
        Else
            ' An upper bound of -1 leaves these arrays empty, unlike the other loaders, which keep
            ' one element.
            ReDim RepQBCompanyFndAR(Lim)
            ReDim RepQBCompanyFndAR(Lim)
            ReDim RepQBCompanyAR(Lim)
            RepQBCompanyNdx = 0
        End If
    End Sub
    Private Sub RepExpenseAccount()
        '3
        If lstOptLookupRep.GetItemChecked(3) Then
            GetReplFile("ExpenseAccount", RepExpenseAccountFndAR,
                        RepExpenseAccountAR, RepExpenseAccountNdx, 0, RepExpenseAccountAR,
                        Nothing, TabName, Nothing, "", Nothing, Nothing, "")
        Else
            If lstOptLookupRep.GetItemChecked(3) = False Then
                ' Comparing with Nothing compares with zero, so the arrays are reset only when the
                ' count is positive.
                If RepExpenseAccountNdx > Nothing Then
                    RepExpenseAccountNdx = 0
                    ReDim RepExpenseAccountFndAR(RepExpenseAccountNdx)
                    ReDim RepExpenseAccountAR(RepExpenseAccountNdx)
                End If
            End If
        End If
    End Sub
    Private Sub RepSalesTaxAccnt()
        '23
        If lstOptLookupRep.GetItemChecked(23) Then
            GetReplFile("SalesTaxAccnt", RepSalesTaxAccntFndAR, RepSalesTaxAccntAR, RepSalesTaxAccntNdx, 0, RepSalesTaxAccntAR, Nothing, TabName, Nothing, "", Nothing, Nothing, "")
        Else
            If lstOptLookupRep.GetItemChecked(23) = False Then
                If RepSalesTaxAccntNdx > Nothing Then
                    RepSalesTaxAccntNdx = 0
                    ReDim RepSalesTaxAccntFndAR(RepSalesTaxAccntNdx)
                    ReDim RepSalesTaxAccntAR(RepSalesTaxAccntNdx)
                End If
            End If
        End If
    End Sub
    Private Sub RepPaymentItem(Optional ByRef pForce As Boolean = False)
        '31
        If lstOptLookupRep.GetItemChecked(31) Or pForce Then
            ' pForce loads the file even when entry 31 is unchecked. This loader passes a separate
            ' third array, where some others pass the main array twice.
            GetReplFile("PaymentItem", RepPaymentItemFndAR, RepPaymentItemAR, RepPaymentItemNdx, 0, RepPaymentItem3AR, Nothing, TabName, Nothing, "", Nothing, Nothing, "")
        Else
            If lstOptLookupRep.GetItemChecked(31) = False Then
                If RepPaymentItemNdx > Nothing Then
                    RepPaymentItemNdx = 0
                    ReDim RepPaymentItemFndAR(RepPaymentItemNdx)
                    ReDim RepPaymentItemAR(RepPaymentItemNdx)
                End If
            End If
        End If
    End Sub
    Private Sub RepInventorySite(Optional ByRef pForce As Boolean = False)
        '32
        If lstOptLookupRep.GetItemChecked(32) Or pForce Then
            GetReplFile("InventorySite", RepInventorySiteFndAR, RepInventorySiteAR, RepInventorySiteNdx, 0, RepInventorySite3AR, Nothing, TabName, Nothing, "", Nothing, Nothing, "")
        Else
            If lstOptLookupRep.GetItemChecked(32) = False Then
                If RepInventorySiteNdx > Nothing Then
                    RepInventorySiteNdx = 0
                    ReDim RepInventorySiteFndAR(RepInventorySiteNdx)
                    ReDim RepInventorySiteAR(RepInventorySiteNdx)
                    ' The third array is reset along with the other two, so all three stay the
                    ' same size.
                    ReDim RepInventorySite3AR(RepInventorySiteNdx)
                End If
            End If
        End If
    End Sub
    Private Sub RepCompany(Optional ByRef pForce As Boolean = False)
        '33
        If lstOptLookupRep.GetItemChecked(33) Or pForce Then
            GetReplFile("Company", RepCompanyFndAR, RepCompanyAR, RepCompanyNdx, 0, RepCompany3AR, Nothing, TabName, Nothing, "", Nothing, Nothing, "")
        Else
            If lstOptLookupRep.GetItemChecked(33) = False Then
                If RepCompanyNdx > Nothing Then
                    RepCompanyNdx = 0
                    ReDim RepCompanyFndAR(RepCompanyNdx)
                    ReDim RepCompanyAR(RepCompanyNdx)
                    ReDim RepCompany3AR(RepCompanyNdx)
                End If
            End If
        End If
    End Sub
    Private Sub RepTrnsType(Optional ByRef pForce As Boolean = False)
        '34
        If lstOptLookupRep.GetItemChecked(34) OrElse pForce Then
            GetReplFile("TrnsType", RepTrnsTypeFndAR, RepTrnsTypeAR, RepTrnsTypeNdx, 0, Nothing, Nothing, TabName, Nothing, "", Nothing, Nothing, "")
        Else
            If lstOptLookupRep.GetItemChecked(34) = False Then
                If RepTrnsTypeNdx > Nothing Then
                    RepTrnsTypeNdx = 0
                    ReDim RepTrnsTypeFndAR(RepTrnsTypeNdx)
                    ReDim RepTrnsTypeAR(RepTrnsTypeNdx)
                End If
            End If
        End If
    End Sub
    Private Sub RepCurrencyName()
        '22
        If lstOptLookupRep.GetItemChecked(22) Then
            ' The main array is passed twice here, as both the second array argument and the sixth
            ' argument.
            GetReplFile("CurrencyName", RepCurrencyNameFndAR, RepCurrencyNameAR, RepCurrencyNameNdx, 0, RepCurrencyNameAR, Nothing, TabName, Nothing, "", Nothing, Nothing, "")
        Else
            If lstOptLookupRep.GetItemChecked(22) = False Then
                If RepCurrencyNameNdx > Nothing Then
                    RepCurrencyNameNdx = 0
                    ReDim RepCurrencyNameFndAR(RepCurrencyNameNdx)
                    ReDim RepCurrencyNameAR(RepCurrencyNameNdx)
                End If
            End If
        End If
    End Sub
    Private Sub RepCurrencyCode()
        '21
        If lstOptLookupRep.GetItemChecked(21) Then
            GetReplFile("CurrencyCode", RepCurrencyCodeFndAR, RepCurrencyCodeAR, RepCurrencyCodeNdx, 0, RepCurrencyCodeAR, Nothing, TabName, Nothing, "", Nothing, Nothing, "")
        Else
            If lstOptLookupRep.GetItemChecked(21) = False Then
                If RepCurrencyCodeNdx > Nothing Then
                    RepCurrencyCodeNdx = 0
                    ReDim RepCurrencyCodeFndAR(RepCurrencyCodeNdx)
                    ReDim RepCurrencyCodeAR(RepCurrencyCodeNdx)
                End If
            End If
        End If
    End Sub
End Class
