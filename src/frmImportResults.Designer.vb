<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmImportResults
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public WithEvents SSTab1 As System.Windows.Forms.TabControl
    Public WithEvents _SSTab1_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents lstTrans As System.Windows.Forms.ListBox
    Public WithEvents _SSTab1_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents lstCustomers As System.Windows.Forms.ListBox
    Public WithEvents _SSTab1_TabPage2 As System.Windows.Forms.TabPage
    Public WithEvents lstItems As System.Windows.Forms.ListBox
    Public WithEvents _SSTab1_TabPage3 As System.Windows.Forms.TabPage
    Public WithEvents lstOther As System.Windows.Forms.ListBox
    Public WithEvents _SSTab1_TabPage4 As System.Windows.Forms.TabPage
    Public WithEvents lstVendors As System.Windows.Forms.ListBox
    Public WithEvents _SSTab1_TabPage5 As System.Windows.Forms.TabPage
    Public WithEvents lstOtherNames As System.Windows.Forms.ListBox
    Public WithEvents _SSTab1_TabPage6 As System.Windows.Forms.TabPage
    Public WithEvents lstEmployees As System.Windows.Forms.ListBox
    Public WithEvents _SSTab1_TabPage7 As System.Windows.Forms.TabPage
    Public WithEvents lstAccounts As System.Windows.Forms.ListBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.SSTab1 = New System.Windows.Forms.TabControl()
        Me._SSTab1_TabPage0 = New System.Windows.Forms.TabPage()
        Me.lstTrans = New System.Windows.Forms.ListBox()
        Me._SSTab1_TabPage1 = New System.Windows.Forms.TabPage()
        Me.lstCustomers = New System.Windows.Forms.ListBox()
        Me._SSTab1_TabPage2 = New System.Windows.Forms.TabPage()
        Me.lstItems = New System.Windows.Forms.ListBox()
        Me._SSTab1_TabPage3 = New System.Windows.Forms.TabPage()
        Me.lstOther = New System.Windows.Forms.ListBox()
        Me._SSTab1_TabPage4 = New System.Windows.Forms.TabPage()
        Me.lstVendors = New System.Windows.Forms.ListBox()
        Me._SSTab1_TabPage5 = New System.Windows.Forms.TabPage()
        Me.lstOtherNames = New System.Windows.Forms.ListBox()
        Me._SSTab1_TabPage6 = New System.Windows.Forms.TabPage()
        Me.lstEmployees = New System.Windows.Forms.ListBox()
        Me._SSTab1_TabPage7 = New System.Windows.Forms.TabPage()
        Me.lstAccounts = New System.Windows.Forms.ListBox()
        Me.SSTab1.SuspendLayout()
        Me._SSTab1_TabPage0.SuspendLayout()
        Me._SSTab1_TabPage1.SuspendLayout()
        Me._SSTab1_TabPage2.SuspendLayout()
        Me._SSTab1_TabPage3.SuspendLayout()
        Me._SSTab1_TabPage4.SuspendLayout()
        Me._SSTab1_TabPage5.SuspendLayout()
        Me._SSTab1_TabPage6.SuspendLayout()
        Me._SSTab1_TabPage7.SuspendLayout()
        Me.SuspendLayout()
        '
        'SSTab1
        '
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage0)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage1)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage2)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage3)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage4)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage5)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage6)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage7)
        Me.SSTab1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SSTab1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSTab1.ItemSize = New System.Drawing.Size(42, 18)
        Me.SSTab1.Location = New System.Drawing.Point(0, 0)
        Me.SSTab1.Name = "SSTab1"
        Me.SSTab1.SelectedIndex = 0
        Me.SSTab1.Size = New System.Drawing.Size(873, 489)
        Me.SSTab1.TabIndex = 0
        '
        '_SSTab1_TabPage0
        '
        Me._SSTab1_TabPage0.Controls.Add(Me.lstTrans)
        Me._SSTab1_TabPage0.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage0.Name = "_SSTab1_TabPage0"
        Me._SSTab1_TabPage0.Size = New System.Drawing.Size(865, 463)
        Me._SSTab1_TabPage0.TabIndex = 0
        Me._SSTab1_TabPage0.Text = "Transactions"
        '
        'lstTrans
        '
        Me.lstTrans.BackColor = System.Drawing.SystemColors.Window
        Me.lstTrans.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstTrans.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstTrans.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstTrans.HorizontalScrollbar = True
        Me.lstTrans.IntegralHeight = False
        Me.lstTrans.ItemHeight = 14
        Me.lstTrans.Items.AddRange(New Object() {"Type" & Global.Microsoft.VisualBasic.ChrW(9) & "Name" & Global.Microsoft.VisualBasic.ChrW(9) & "Ref No" & Global.Microsoft.VisualBasic.ChrW(9) & "Amount" & Global.Microsoft.VisualBasic.ChrW(9) & "Date" & Global.Microsoft.VisualBasic.ChrW(9) & "What"})
        Me.lstTrans.Location = New System.Drawing.Point(0, 0)
        Me.lstTrans.Name = "lstTrans"
        Me.lstTrans.Size = New System.Drawing.Size(865, 463)
        Me.lstTrans.TabIndex = 0
        '
        '_SSTab1_TabPage1
        '
        Me._SSTab1_TabPage1.Controls.Add(Me.lstCustomers)
        Me._SSTab1_TabPage1.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage1.Name = "_SSTab1_TabPage1"
        Me._SSTab1_TabPage1.Size = New System.Drawing.Size(865, 463)
        Me._SSTab1_TabPage1.TabIndex = 1
        Me._SSTab1_TabPage1.Text = "Customers"
        '
        'lstCustomers
        '
        Me.lstCustomers.BackColor = System.Drawing.SystemColors.Window
        Me.lstCustomers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstCustomers.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstCustomers.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstCustomers.HorizontalScrollbar = True
        Me.lstCustomers.IntegralHeight = False
        Me.lstCustomers.ItemHeight = 14
        Me.lstCustomers.Items.AddRange(New Object() {"Type" & Global.Microsoft.VisualBasic.ChrW(9) & "Name" & Global.Microsoft.VisualBasic.ChrW(9) & "Ref No" & Global.Microsoft.VisualBasic.ChrW(9) & "Amount" & Global.Microsoft.VisualBasic.ChrW(9) & "Date" & Global.Microsoft.VisualBasic.ChrW(9) & "What"})
        Me.lstCustomers.Location = New System.Drawing.Point(0, 0)
        Me.lstCustomers.Name = "lstCustomers"
        Me.lstCustomers.Size = New System.Drawing.Size(865, 463)
        Me.lstCustomers.TabIndex = 0
        '
        '_SSTab1_TabPage2
        '
        Me._SSTab1_TabPage2.Controls.Add(Me.lstItems)
        Me._SSTab1_TabPage2.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage2.Name = "_SSTab1_TabPage2"
        Me._SSTab1_TabPage2.Size = New System.Drawing.Size(865, 463)
        Me._SSTab1_TabPage2.TabIndex = 2
        Me._SSTab1_TabPage2.Text = "Items"
        '
        'lstItems
        '
        Me.lstItems.BackColor = System.Drawing.SystemColors.Window
        Me.lstItems.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstItems.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstItems.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstItems.HorizontalScrollbar = True
        Me.lstItems.IntegralHeight = False
        Me.lstItems.ItemHeight = 14
        Me.lstItems.Items.AddRange(New Object() {"Type" & Global.Microsoft.VisualBasic.ChrW(9) & "Name" & Global.Microsoft.VisualBasic.ChrW(9) & "Ref No" & Global.Microsoft.VisualBasic.ChrW(9) & "Amount" & Global.Microsoft.VisualBasic.ChrW(9) & "Date" & Global.Microsoft.VisualBasic.ChrW(9) & "What"})
        Me.lstItems.Location = New System.Drawing.Point(0, 0)
        Me.lstItems.Name = "lstItems"
        Me.lstItems.Size = New System.Drawing.Size(865, 463)
        Me.lstItems.TabIndex = 0
        '
        '_SSTab1_TabPage3
        '
        Me._SSTab1_TabPage3.Controls.Add(Me.lstOther)
        Me._SSTab1_TabPage3.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage3.Name = "_SSTab1_TabPage3"
        Me._SSTab1_TabPage3.Size = New System.Drawing.Size(865, 463)
        Me._SSTab1_TabPage3.TabIndex = 3
        Me._SSTab1_TabPage3.Text = "Other"
        '
        'lstOther
        '
        Me.lstOther.BackColor = System.Drawing.SystemColors.Window
        Me.lstOther.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstOther.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstOther.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstOther.HorizontalScrollbar = True
        Me.lstOther.IntegralHeight = False
        Me.lstOther.ItemHeight = 14
        Me.lstOther.Items.AddRange(New Object() {"Type" & Global.Microsoft.VisualBasic.ChrW(9) & "Name" & Global.Microsoft.VisualBasic.ChrW(9) & "Ref No" & Global.Microsoft.VisualBasic.ChrW(9) & "Amount" & Global.Microsoft.VisualBasic.ChrW(9) & "Date" & Global.Microsoft.VisualBasic.ChrW(9) & "What"})
        Me.lstOther.Location = New System.Drawing.Point(0, 0)
        Me.lstOther.Name = "lstOther"
        Me.lstOther.Size = New System.Drawing.Size(865, 463)
        Me.lstOther.TabIndex = 0
        '
        '_SSTab1_TabPage4
        '
        Me._SSTab1_TabPage4.Controls.Add(Me.lstVendors)
        Me._SSTab1_TabPage4.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage4.Name = "_SSTab1_TabPage4"
        Me._SSTab1_TabPage4.Size = New System.Drawing.Size(865, 463)
        Me._SSTab1_TabPage4.TabIndex = 4
        Me._SSTab1_TabPage4.Text = "Vendors"
        '
        'lstVendors
        '
        Me.lstVendors.BackColor = System.Drawing.SystemColors.Window
        Me.lstVendors.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstVendors.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstVendors.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstVendors.HorizontalScrollbar = True
        Me.lstVendors.IntegralHeight = False
        Me.lstVendors.ItemHeight = 14
        Me.lstVendors.Items.AddRange(New Object() {"Type" & Global.Microsoft.VisualBasic.ChrW(9) & "Name" & Global.Microsoft.VisualBasic.ChrW(9) & "Ref No" & Global.Microsoft.VisualBasic.ChrW(9) & "Amount" & Global.Microsoft.VisualBasic.ChrW(9) & "Date" & Global.Microsoft.VisualBasic.ChrW(9) & "What"})
        Me.lstVendors.Location = New System.Drawing.Point(0, 0)
        Me.lstVendors.Name = "lstVendors"
        Me.lstVendors.Size = New System.Drawing.Size(865, 463)
        Me.lstVendors.TabIndex = 0
        '
        '_SSTab1_TabPage5
        '
        Me._SSTab1_TabPage5.Controls.Add(Me.lstOtherNames)
        Me._SSTab1_TabPage5.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage5.Name = "_SSTab1_TabPage5"
        Me._SSTab1_TabPage5.Size = New System.Drawing.Size(865, 463)
        Me._SSTab1_TabPage5.TabIndex = 5
        Me._SSTab1_TabPage5.Text = "Other Names"
        '
        'lstOtherNames
        '
        Me.lstOtherNames.BackColor = System.Drawing.SystemColors.Window
        Me.lstOtherNames.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstOtherNames.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstOtherNames.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstOtherNames.HorizontalScrollbar = True
        Me.lstOtherNames.IntegralHeight = False
        Me.lstOtherNames.ItemHeight = 14
        Me.lstOtherNames.Items.AddRange(New Object() {"Type" & Global.Microsoft.VisualBasic.ChrW(9) & "Name" & Global.Microsoft.VisualBasic.ChrW(9) & "Ref No" & Global.Microsoft.VisualBasic.ChrW(9) & "Amount" & Global.Microsoft.VisualBasic.ChrW(9) & "Date" & Global.Microsoft.VisualBasic.ChrW(9) & "What"})
        Me.lstOtherNames.Location = New System.Drawing.Point(0, 0)
        Me.lstOtherNames.Name = "lstOtherNames"
        Me.lstOtherNames.Size = New System.Drawing.Size(865, 463)
        Me.lstOtherNames.TabIndex = 0
        '
        '_SSTab1_TabPage6
        '
        Me._SSTab1_TabPage6.Controls.Add(Me.lstEmployees)
        Me._SSTab1_TabPage6.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage6.Name = "_SSTab1_TabPage6"
        Me._SSTab1_TabPage6.Size = New System.Drawing.Size(865, 463)
        Me._SSTab1_TabPage6.TabIndex = 6
        Me._SSTab1_TabPage6.Text = "Employees"
        '
        'lstEmployees
        '
        Me.lstEmployees.BackColor = System.Drawing.SystemColors.Window
        Me.lstEmployees.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstEmployees.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstEmployees.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstEmployees.HorizontalScrollbar = True
        Me.lstEmployees.IntegralHeight = False
        Me.lstEmployees.ItemHeight = 14
        Me.lstEmployees.Items.AddRange(New Object() {"Type" & Global.Microsoft.VisualBasic.ChrW(9) & "Name" & Global.Microsoft.VisualBasic.ChrW(9) & "Ref No" & Global.Microsoft.VisualBasic.ChrW(9) & "Amount" & Global.Microsoft.VisualBasic.ChrW(9) & "Date" & Global.Microsoft.VisualBasic.ChrW(9) & "What"})
        Me.lstEmployees.Location = New System.Drawing.Point(0, 0)
        Me.lstEmployees.Name = "lstEmployees"
        Me.lstEmployees.Size = New System.Drawing.Size(865, 463)
        Me.lstEmployees.TabIndex = 0
        '
        '_SSTab1_TabPage7
        '
        Me._SSTab1_TabPage7.Controls.Add(Me.lstAccounts)
        Me._SSTab1_TabPage7.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage7.Name = "_SSTab1_TabPage7"
        Me._SSTab1_TabPage7.Size = New System.Drawing.Size(865, 463)
        Me._SSTab1_TabPage7.TabIndex = 7
        Me._SSTab1_TabPage7.Text = "Accounts"
        '
        'lstAccounts
        '
        Me.lstAccounts.BackColor = System.Drawing.SystemColors.Window
        Me.lstAccounts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstAccounts.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstAccounts.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstAccounts.HorizontalScrollbar = True
        Me.lstAccounts.IntegralHeight = False
        Me.lstAccounts.ItemHeight = 14
        Me.lstAccounts.Items.AddRange(New Object() {"Type" & Global.Microsoft.VisualBasic.ChrW(9) & "Name" & Global.Microsoft.VisualBasic.ChrW(9) & "Ref No" & Global.Microsoft.VisualBasic.ChrW(9) & "Amount" & Global.Microsoft.VisualBasic.ChrW(9) & "Date" & Global.Microsoft.VisualBasic.ChrW(9) & "What"})
        Me.lstAccounts.Location = New System.Drawing.Point(0, 0)
        Me.lstAccounts.Name = "lstAccounts"
        Me.lstAccounts.Size = New System.Drawing.Size(865, 463)
        Me.lstAccounts.TabIndex = 0
        '
        'frmImportResults
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(873, 489)
        Me.Controls.Add(Me.SSTab1)
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmImportResults"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Import Results"
        Me._SSTab1_TabPage0.ResumeLayout(False)
        Me._SSTab1_TabPage1.ResumeLayout(False)
        Me._SSTab1_TabPage2.ResumeLayout(False)
        Me._SSTab1_TabPage3.ResumeLayout(False)
        Me._SSTab1_TabPage4.ResumeLayout(False)
        Me._SSTab1_TabPage5.ResumeLayout(False)
        Me._SSTab1_TabPage6.ResumeLayout(False)
        Me._SSTab1_TabPage7.ResumeLayout(False)
        Me.SSTab1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
