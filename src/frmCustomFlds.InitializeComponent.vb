Option Strict Off
Option Explicit On

Partial Friend Class frmCustomFlds

    ' Layout of the custom fields screen. The control arrays are gathered by name
    ' ("_cboCFCust_0" ...) in PopulateListOFs, and settings are saved under each control's Tag.
    ' The column and field boxes get their lists in Logical_Form_Load and FillControls.

    Private Function NewCBO(ByVal pParent As Control, ByVal pBase As String, ByVal pNdx As Integer, ByVal pX As Integer, ByVal pY As Integer, ByVal pWidth As Integer) As ComboBox
        ' Every member of one array gets the same Tag, pBase, and the Name adds the index; for
        ' example, base "cboCFVend" with index 3 gives "_cboCFVend_3".
        Dim CBO As New ComboBox With {.Name = "_" & pBase & "_" & pNdx, .Tag = pBase, .Location = New Point(pX, pY), .Size = New Size(pWidth, 21)}
        ' The blank first item lets SelectedIndex = 0 work even before the lists are filled. Later
        ' fills clear the items and add the blank again.
        CBO.Items.Add("")
        pParent.Controls.Add(CBO)
        Return CBO
    End Function

    Private Function NewOpt(ByVal pParent As Control, ByVal pBase As String, ByVal pNdx As Integer, ByVal pText As String) As RadioButton
        ' Options stack 21 pixels apart from y = 18, so index 3 sits at y = 81 and ends at 99,
        ' inside the 104-high frame. The width is read from pParent.Width, so the parent must
        ' already be sized.
        Dim Opt As New RadioButton With {.Name = "_" & pBase & "_" & pNdx, .Tag = pBase, .Text = pText, .Location = New Point(8, 18 + pNdx * 21), .Size = New Size(pParent.Width - 16, 18)}
        pParent.Controls.Add(Opt)
        Return Opt
    End Function

    Private Function NewLbl(ByVal pParent As Control, ByVal pName As String, ByVal pText As String, ByVal pX As Integer, ByVal pY As Integer, ByVal pWidth As Integer) As Label
        Dim Lbl As New Label With {.Name = pName, .Text = pText, .Location = New Point(pX, pY), .Size = New Size(pWidth, 17)}
        pParent.Controls.Add(Lbl)
        Return Lbl
    End Function

    Private Function NewFra(ByVal pParent As Control, ByVal pName As String, ByVal pText As String, ByVal pX As Integer, ByVal pY As Integer, ByVal pWidth As Integer, ByVal pHeight As Integer) As GroupBox
        Dim Fra As New GroupBox With {.Name = pName, .Text = pText, .Location = New Point(pX, pY), .Size = New Size(pWidth, pHeight)}
        pParent.Controls.Add(Fra)
        Return Fra
    End Function

    Private Function NewCmd(ByVal pName As String, ByVal pText As String, ByVal pX As Integer) As Button
        ' All buttons share y = 508, just below the tab control, which ends at 28 + 474 = 502.
        Dim Cmd As New Button With {.Name = pName, .Text = pText, .Location = New Point(pX, 508), .Size = New Size(110, 25)}
        Me.Controls.Add(Cmd)
        Return Cmd
    End Function

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim UpdateOpts() As String = {"None", "Transactions", "Transactions and new records", "Transactions and all records"}

        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New ToolTip(Me.components)
        Me.SuspendLayout()
        Me.Name = "frmCustomFlds"
        Me.Text = "Custom Fields"
        Me.Font = New Font("Arial", 8.0!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.ClientSize = New Size(900, 560)
        Me.StartPosition = FormStartPosition.CenterScreen

        Me.MenuStrip2 = New MenuStrip With {.Name = "MenuStrip2"}
        Me.FileToolStripMenuItem = New ToolStripMenuItem("&File") With {.Name = "FileToolStripMenuItem"}
        Me.CloseToolStripMenuItem = New ToolStripMenuItem("&Close") With {.Name = "CloseToolStripMenuItem"}
        Me.ReturnToolStripMenuItem = New ToolStripMenuItem("&Return") With {.Name = "ReturnToolStripMenuItem"}
        Me.SaveSettingsToolStripMenuItem = New ToolStripMenuItem("&Save Settings") With {.Name = "SaveSettingsToolStripMenuItem"}
        Me.ViewToolStripMenuItem = New ToolStripMenuItem("&View") With {.Name = "ViewToolStripMenuItem"}
        Me.IncreaseFontToolStripMenuItem = New ToolStripMenuItem("&Increase Font") With {.Name = "IncreaseFontToolStripMenuItem"}
        Me.DecreaseFontToolStripMenuItem = New ToolStripMenuItem("&Decrease Font") With {.Name = "DecreaseFontToolStripMenuItem"}
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me.CloseToolStripMenuItem, Me.ReturnToolStripMenuItem, Me.SaveSettingsToolStripMenuItem})
        Me.ViewToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me.IncreaseFontToolStripMenuItem, Me.DecreaseFontToolStripMenuItem})
        Me.MenuStrip2.Items.AddRange(New ToolStripItem() {Me.FileToolStripMenuItem, Me.ViewToolStripMenuItem})

        Me.ssTab1 = New TabControl With {.Name = "ssTab1", .Location = New Point(4, 28), .Size = New Size(892, 474)}
        Me._SSTab1_TabPage0 = New TabPage("Customers and Items") With {.Name = "_SSTab1_TabPage0"}
        Me._SSTab1_TabPage1 = New TabPage("Lookups") With {.Name = "_SSTab1_TabPage1"}
        Me._SSTab1_TabPage2 = New TabPage("Vendors") With {.Name = "_SSTab1_TabPage2"}
        Me.TabPage1 = New TabPage("Send Method") With {.Name = "TabPage1"}
        Me.ssTab1.TabPages.AddRange(New TabPage() {Me._SSTab1_TabPage0, Me._SSTab1_TabPage1, Me._SSTab1_TabPage2, Me.TabPage1})

        ' Customers and items: an input column (left box) for each custom field (right box).
        Me._fraBase_0 = NewFra(Me._SSTab1_TabPage0, "_fraBase_0", "", 3, 0, 878, 446)
        Me._fraCustomFlds_0 = NewFra(Me._fraBase_0, "_fraCustomFlds_0", "", 4, 2, 870, 442)
        Me.Label1 = NewLbl(Me._fraCustomFlds_0, "Label1", "Pick the input column for each custom field.", 8, 12, 420)
        Me.fraCFCust = NewFra(Me._fraCustomFlds_0, "fraCFCust", "Customer Custom Fields", 6, 30, 428, 408)
        Me._Line1_0 = NewLbl(Me.fraCFCust, "_Line1_0", "Column         Custom Field", 8, 16, 240)
        Me._cboColCFCust_0 = NewCBO(Me.fraCFCust, "cboColCFCust", 0, 8, 34, 60)
        Me._cboColCFCust_1 = NewCBO(Me.fraCFCust, "cboColCFCust", 1, 8, 57, 60)
        Me._cboColCFCust_2 = NewCBO(Me.fraCFCust, "cboColCFCust", 2, 8, 80, 60)
        Me._cboColCFCust_3 = NewCBO(Me.fraCFCust, "cboColCFCust", 3, 8, 103, 60)
        Me._cboColCFCust_4 = NewCBO(Me.fraCFCust, "cboColCFCust", 4, 8, 126, 60)
        Me._cboColCFCust_5 = NewCBO(Me.fraCFCust, "cboColCFCust", 5, 8, 149, 60)
        Me._cboColCFCust_6 = NewCBO(Me.fraCFCust, "cboColCFCust", 6, 8, 172, 60)
        Me._cboColCFCust_7 = NewCBO(Me.fraCFCust, "cboColCFCust", 7, 8, 195, 60)
        Me._cboColCFCust_8 = NewCBO(Me.fraCFCust, "cboColCFCust", 8, 8, 218, 60)
        Me._cboColCFCust_9 = NewCBO(Me.fraCFCust, "cboColCFCust", 9, 8, 241, 60)
        Me._cboColCFCust_10 = NewCBO(Me.fraCFCust, "cboColCFCust", 10, 8, 264, 60)
        Me._cboColCFCust_11 = NewCBO(Me.fraCFCust, "cboColCFCust", 11, 8, 287, 60)
        Me._cboColCFCust_12 = NewCBO(Me.fraCFCust, "cboColCFCust", 12, 8, 310, 60)
        Me._cboColCFCust_13 = NewCBO(Me.fraCFCust, "cboColCFCust", 13, 8, 333, 60)
        Me._cboColCFCust_14 = NewCBO(Me.fraCFCust, "cboColCFCust", 14, 8, 356, 60)
        Me._cboColCFCust_15 = NewCBO(Me.fraCFCust, "cboColCFCust", 15, 8, 379, 60)
        Me._cboCFCust_0 = NewCBO(Me.fraCFCust, "cboCFCust", 0, 74, 34, 150)
        Me._cboCFCust_1 = NewCBO(Me.fraCFCust, "cboCFCust", 1, 74, 57, 150)
        Me._cboCFCust_2 = NewCBO(Me.fraCFCust, "cboCFCust", 2, 74, 80, 150)
        Me._cboCFCust_3 = NewCBO(Me.fraCFCust, "cboCFCust", 3, 74, 103, 150)
        Me._cboCFCust_4 = NewCBO(Me.fraCFCust, "cboCFCust", 4, 74, 126, 150)
        Me._cboCFCust_5 = NewCBO(Me.fraCFCust, "cboCFCust", 5, 74, 149, 150)
        Me._cboCFCust_6 = NewCBO(Me.fraCFCust, "cboCFCust", 6, 74, 172, 150)
        Me._cboCFCust_7 = NewCBO(Me.fraCFCust, "cboCFCust", 7, 74, 195, 150)
        Me._cboCFCust_8 = NewCBO(Me.fraCFCust, "cboCFCust", 8, 74, 218, 150)
        Me._cboCFCust_9 = NewCBO(Me.fraCFCust, "cboCFCust", 9, 74, 241, 150)
        Me._cboCFCust_10 = NewCBO(Me.fraCFCust, "cboCFCust", 10, 74, 264, 150)
        Me._cboCFCust_11 = NewCBO(Me.fraCFCust, "cboCFCust", 11, 74, 287, 150)
        Me._cboCFCust_12 = NewCBO(Me.fraCFCust, "cboCFCust", 12, 74, 310, 150)
        Me._cboCFCust_13 = NewCBO(Me.fraCFCust, "cboCFCust", 13, 74, 333, 150)
        Me._cboCFCust_14 = NewCBO(Me.fraCFCust, "cboCFCust", 14, 74, 356, 150)
        Me._cboCFCust_15 = NewCBO(Me.fraCFCust, "cboCFCust", 15, 74, 379, 150)
        Me._Frame2_0 = NewFra(Me.fraCFCust, "_Frame2_0", "Update Customers", 230, 30, 190, 104)
        Me._optCFCustomerUpdate_0 = NewOpt(Me._Frame2_0, "optCFCustomerUpdate", 0, UpdateOpts(0))
        Me._optCFCustomerUpdate_1 = NewOpt(Me._Frame2_0, "optCFCustomerUpdate", 1, UpdateOpts(1))
        Me._optCFCustomerUpdate_2 = NewOpt(Me._Frame2_0, "optCFCustomerUpdate", 2, UpdateOpts(2))
        Me._optCFCustomerUpdate_3 = NewOpt(Me._Frame2_0, "optCFCustomerUpdate", 3, UpdateOpts(3))
        Me._optCFCustomerUpdate_0.Checked = True

        Me.fraCFItem = NewFra(Me._fraCustomFlds_0, "fraCFItem", "Item Custom Fields", 438, 30, 428, 408)
        Me._Line1_1 = NewLbl(Me.fraCFItem, "_Line1_1", "Column         Custom Field", 8, 16, 240)
        Me._cboColCFItem_0 = NewCBO(Me.fraCFItem, "cboColCFItem", 0, 8, 34, 60)
        Me._cboColCFItem_1 = NewCBO(Me.fraCFItem, "cboColCFItem", 1, 8, 57, 60)
        Me._cboColCFItem_2 = NewCBO(Me.fraCFItem, "cboColCFItem", 2, 8, 80, 60)
        Me._cboColCFItem_3 = NewCBO(Me.fraCFItem, "cboColCFItem", 3, 8, 103, 60)
        Me._cboColCFItem_4 = NewCBO(Me.fraCFItem, "cboColCFItem", 4, 8, 126, 60)
        Me._cboColCFItem_5 = NewCBO(Me.fraCFItem, "cboColCFItem", 5, 8, 149, 60)
        Me._cboColCFItem_6 = NewCBO(Me.fraCFItem, "cboColCFItem", 6, 8, 172, 60)
        Me._cboColCFItem_7 = NewCBO(Me.fraCFItem, "cboColCFItem", 7, 8, 195, 60)
        Me._cboColCFItem_8 = NewCBO(Me.fraCFItem, "cboColCFItem", 8, 8, 218, 60)
        Me._cboColCFItem_9 = NewCBO(Me.fraCFItem, "cboColCFItem", 9, 8, 241, 60)
        Me._cboColCFItem_10 = NewCBO(Me.fraCFItem, "cboColCFItem", 10, 8, 264, 60)
        Me._cboColCFItem_11 = NewCBO(Me.fraCFItem, "cboColCFItem", 11, 8, 287, 60)
        Me._cboColCFItem_12 = NewCBO(Me.fraCFItem, "cboColCFItem", 12, 8, 310, 60)
        Me._cboColCFItem_13 = NewCBO(Me.fraCFItem, "cboColCFItem", 13, 8, 333, 60)
        Me._cboColCFItem_14 = NewCBO(Me.fraCFItem, "cboColCFItem", 14, 8, 356, 60)
        Me._cboColCFItem_15 = NewCBO(Me.fraCFItem, "cboColCFItem", 15, 8, 379, 60)
        Me._cboCFItem_0 = NewCBO(Me.fraCFItem, "cboCFItem", 0, 74, 34, 150)
        Me._cboCFItem_1 = NewCBO(Me.fraCFItem, "cboCFItem", 1, 74, 57, 150)
        Me._cboCFItem_2 = NewCBO(Me.fraCFItem, "cboCFItem", 2, 74, 80, 150)
        Me._cboCFItem_3 = NewCBO(Me.fraCFItem, "cboCFItem", 3, 74, 103, 150)
        Me._cboCFItem_4 = NewCBO(Me.fraCFItem, "cboCFItem", 4, 74, 126, 150)
        Me._cboCFItem_5 = NewCBO(Me.fraCFItem, "cboCFItem", 5, 74, 149, 150)
        Me._cboCFItem_6 = NewCBO(Me.fraCFItem, "cboCFItem", 6, 74, 172, 150)
        Me._cboCFItem_7 = NewCBO(Me.fraCFItem, "cboCFItem", 7, 74, 195, 150)
        Me._cboCFItem_8 = NewCBO(Me.fraCFItem, "cboCFItem", 8, 74, 218, 150)
        Me._cboCFItem_9 = NewCBO(Me.fraCFItem, "cboCFItem", 9, 74, 241, 150)
        Me._cboCFItem_10 = NewCBO(Me.fraCFItem, "cboCFItem", 10, 74, 264, 150)
        Me._cboCFItem_11 = NewCBO(Me.fraCFItem, "cboCFItem", 11, 74, 287, 150)
        Me._cboCFItem_12 = NewCBO(Me.fraCFItem, "cboCFItem", 12, 74, 310, 150)
        Me._cboCFItem_13 = NewCBO(Me.fraCFItem, "cboCFItem", 13, 74, 333, 150)
        Me._cboCFItem_14 = NewCBO(Me.fraCFItem, "cboCFItem", 14, 74, 356, 150)
        Me._cboCFItem_15 = NewCBO(Me.fraCFItem, "cboCFItem", 15, 74, 379, 150)
        Me._Frame2_1 = NewFra(Me.fraCFItem, "_Frame2_1", "Update Items", 230, 30, 190, 104)
        Me._optCFItemUpdate_0 = NewOpt(Me._Frame2_1, "optCFItemUpdate", 0, UpdateOpts(0))
        Me._optCFItemUpdate_1 = NewOpt(Me._Frame2_1, "optCFItemUpdate", 1, UpdateOpts(1))
        Me._optCFItemUpdate_2 = NewOpt(Me._Frame2_1, "optCFItemUpdate", 2, UpdateOpts(2))
        Me._optCFItemUpdate_3 = NewOpt(Me._Frame2_1, "optCFItemUpdate", 3, UpdateOpts(3))
        Me._optCFItemUpdate_0.Checked = True

        ' Lookups: names found through a custom field of the record.
        Me._fraBase_1 = NewFra(Me._SSTab1_TabPage1, "_fraBase_1", "", 3, 0, 878, 446)
        Me._lbl_16 = NewLbl(Me._fraBase_1, "_lbl_16", "Look up customers by the custom field", 12, 24, 220)
        Me.cboCFCustomerLookUp = New ComboBox With {.Name = "cboCFCustomerLookUp", .Tag = "cboCFCustomerLookUp", .Location = New Point(236, 20), .Size = New Size(200, 21)}
        Me._lbl_20 = NewLbl(Me._fraBase_1, "_lbl_20", "Look up items by the custom field", 12, 54, 220)
        Me.cboCFItemLookUp = New ComboBox With {.Name = "cboCFItemLookUp", .Tag = "cboCFItemLookUp", .Location = New Point(236, 50), .Size = New Size(200, 21)}
        Me._fraBase_1.Controls.Add(Me.cboCFCustomerLookUp)
        Me._fraBase_1.Controls.Add(Me.cboCFItemLookUp)

        ' Vendors.
        Me.fraCFVend = NewFra(Me._SSTab1_TabPage2, "fraCFVend", "Vendor Custom Fields", 9, 8, 428, 330)
        Me.Label10 = NewLbl(Me.fraCFVend, "Label10", "Column         Custom Field", 8, 16, 240)
        Me._cboColCFVend_0 = NewCBO(Me.fraCFVend, "cboColCFVend", 0, 8, 34, 60)
        Me._cboColCFVend_1 = NewCBO(Me.fraCFVend, "cboColCFVend", 1, 8, 57, 60)
        Me._cboColCFVend_2 = NewCBO(Me.fraCFVend, "cboColCFVend", 2, 8, 80, 60)
        Me._cboColCFVend_3 = NewCBO(Me.fraCFVend, "cboColCFVend", 3, 8, 103, 60)
        Me._cboColCFVend_4 = NewCBO(Me.fraCFVend, "cboColCFVend", 4, 8, 126, 60)
        Me._cboColCFVend_5 = NewCBO(Me.fraCFVend, "cboColCFVend", 5, 8, 149, 60)
        Me._cboColCFVend_6 = NewCBO(Me.fraCFVend, "cboColCFVend", 6, 8, 172, 60)
        Me._cboColCFVend_7 = NewCBO(Me.fraCFVend, "cboColCFVend", 7, 8, 195, 60)
        Me._cboColCFVend_8 = NewCBO(Me.fraCFVend, "cboColCFVend", 8, 8, 218, 60)
        Me._cboColCFVend_9 = NewCBO(Me.fraCFVend, "cboColCFVend", 9, 8, 241, 60)
        Me._cboColCFVend_10 = NewCBO(Me.fraCFVend, "cboColCFVend", 10, 8, 264, 60)
        Me._cboColCFVend_11 = NewCBO(Me.fraCFVend, "cboColCFVend", 11, 8, 287, 60)
        Me._cboCFVend_0 = NewCBO(Me.fraCFVend, "cboCFVend", 0, 74, 34, 150)
        Me._cboCFVend_1 = NewCBO(Me.fraCFVend, "cboCFVend", 1, 74, 57, 150)
        Me._cboCFVend_2 = NewCBO(Me.fraCFVend, "cboCFVend", 2, 74, 80, 150)
        Me._cboCFVend_3 = NewCBO(Me.fraCFVend, "cboCFVend", 3, 74, 103, 150)
        Me._cboCFVend_4 = NewCBO(Me.fraCFVend, "cboCFVend", 4, 74, 126, 150)
        Me._cboCFVend_5 = NewCBO(Me.fraCFVend, "cboCFVend", 5, 74, 149, 150)
        Me._cboCFVend_6 = NewCBO(Me.fraCFVend, "cboCFVend", 6, 74, 172, 150)
        Me._cboCFVend_7 = NewCBO(Me.fraCFVend, "cboCFVend", 7, 74, 195, 150)
        Me._cboCFVend_8 = NewCBO(Me.fraCFVend, "cboCFVend", 8, 74, 218, 150)
        Me._cboCFVend_9 = NewCBO(Me.fraCFVend, "cboCFVend", 9, 74, 241, 150)
        Me._cboCFVend_10 = NewCBO(Me.fraCFVend, "cboCFVend", 10, 74, 264, 150)
        Me._cboCFVend_11 = NewCBO(Me.fraCFVend, "cboCFVend", 11, 74, 287, 150)
        Me.GroupBox13 = NewFra(Me.fraCFVend, "GroupBox13", "Update Vendors", 230, 30, 190, 104)
        Me._optCFVendorUpdate_0 = NewOpt(Me.GroupBox13, "optCFVendorUpdate", 0, UpdateOpts(0))
        Me._optCFVendorUpdate_1 = NewOpt(Me.GroupBox13, "optCFVendorUpdate", 1, UpdateOpts(1))
        Me._optCFVendorUpdate_2 = NewOpt(Me.GroupBox13, "optCFVendorUpdate", 2, UpdateOpts(2))
        Me._optCFVendorUpdate_3 = NewOpt(Me.GroupBox13, "optCFVendorUpdate", 3, UpdateOpts(3))
        Me._optCFVendorUpdate_0.Checked = True

        ' Send method: the customer custom field that says how to send, and its two values.
        Me.GroupBox1 = NewFra(Me.TabPage1, "GroupBox1", "Preferred Send Method", 9, 8, 428, 110)
        Me.Label2 = NewLbl(Me.GroupBox1, "Label2", "Customer custom field", 8, 24, 150)
        Me.cboCFCustSendMethod = New ComboBox With {.Name = "cboCFCustSendMethod", .Tag = "cboCFCustSendMethod", .Location = New Point(162, 20), .Size = New Size(200, 21)}
        Me.Label3 = NewLbl(Me.GroupBox1, "Label3", "Value meaning Print", 8, 52, 150)
        Me.txtSendMethodPrint = New TextBox With {.Name = "txtSendMethodPrint", .Tag = "txtSendMethodPrint", .Location = New Point(162, 48), .Size = New Size(200, 20)}
        Me.Label4 = NewLbl(Me.GroupBox1, "Label4", "Value meaning E-mail", 8, 80, 150)
        Me.txtSendMethodEMail = New TextBox With {.Name = "txtSendMethodEMail", .Tag = "txtSendMethodEMail", .Location = New Point(162, 76), .Size = New Size(200, 20)}
        Me.GroupBox1.Controls.AddRange(New Control() {Me.cboCFCustSendMethod, Me.txtSendMethodPrint, Me.txtSendMethodEMail})

        Me.cmdSaveSettings = NewCmd("cmdSaveSettings", "Save Settings", 8)
        Me.cmdClear = NewCmd("cmdClear", "Clear", 126)
        Me.cmdReturn = NewCmd("cmdReturn", "Return", 244)
        Me.cmdClose = NewCmd("cmdClose", "Save and Close", 362)
        Me.cmdTest = NewCmd("cmdTest", "Test", 480)
        Me.cmdTest.Visible = False
        Me.ToolTip1.SetToolTip(Me.cmdReturn, "Close without saving")
        Me.lblMsg = NewLbl(Me, "lblMsg", "", 8, 538, 560)
        Me.lblCopyRight = NewLbl(Me, "lblCopyRight", "", 570, 538, 320)

        Me.Controls.Add(Me.ssTab1)
        Me.Controls.Add(Me.MenuStrip2)
        Me.MainMenuStrip = Me.MenuStrip2
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class
