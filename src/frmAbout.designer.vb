<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmAbout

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
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents txtRegisteredOwner As System.Windows.Forms.TextBox
    Public WithEvents txtRegisteredOrg As System.Windows.Forms.TextBox
    Public WithEvents lblOrgWarning As System.Windows.Forms.Label
    Public WithEvents lblOSCountry As System.Windows.Forms.Label
    Public WithEvents _lbl_6 As System.Windows.Forms.Label
    Public WithEvents _lbl_0 As System.Windows.Forms.Label
    Public WithEvents _lbl_1 As System.Windows.Forms.Label
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents lblQBCountry As System.Windows.Forms.Label
    Public WithEvents _lbl_5 As System.Windows.Forms.Label
    Public WithEvents lblQBIsUnattended As System.Windows.Forms.Label
    Public WithEvents _lbl_2 As System.Windows.Forms.Label
    Public WithEvents _lbl_4 As System.Windows.Forms.Label
    Public WithEvents lblQBVer As System.Windows.Forms.Label
    Public WithEvents lblQBProductName As System.Windows.Forms.Label
    Public WithEvents lblQBCompName As System.Windows.Forms.Label
    Public WithEvents lblQBFileName As System.Windows.Forms.Label
    Public WithEvents lblQBWSize As System.Windows.Forms.Label
    Public WithEvents lblQBTlgSize As System.Windows.Forms.Label
    Public WithEvents _lbl_3 As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents cmdHelpSupport As System.Windows.Forms.Button
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents cmdSysInfo As System.Windows.Forms.Button
    Public WithEvents lblMsg As System.Windows.Forms.Label
    Public WithEvents lblExeFolder As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents lblWorkingFolder As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents lblCompany As System.Windows.Forms.Label
    Public WithEvents LblCopyright As System.Windows.Forms.Label
    Public WithEvents _Line1_1 As System.Windows.Forms.Label
    Public WithEvents lblDescription As System.Windows.Forms.Label
    Public WithEvents lblTitle As System.Windows.Forms.Label
    Public WithEvents _Line1_0 As System.Windows.Forms.Label
    Public WithEvents lblVersion As System.Windows.Forms.Label
    Public WithEvents lblDisclaimer As System.Windows.Forms.Label
    ' NOTE: The following procedure is required by the Windows Form Designer
    ' It can be modified using the Windows Form Designer.
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAbout))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.txtRegisteredOwner = New System.Windows.Forms.TextBox()
        Me.txtRegisteredOrg = New System.Windows.Forms.TextBox()
        Me.lblOrgWarning = New System.Windows.Forms.Label()
        Me.lblOSCountry = New System.Windows.Forms.Label()
        Me._lbl_6 = New System.Windows.Forms.Label()
        Me._lbl_0 = New System.Windows.Forms.Label()
        Me._lbl_1 = New System.Windows.Forms.Label()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.lblQBCountry = New System.Windows.Forms.Label()
        Me._lbl_5 = New System.Windows.Forms.Label()
        Me.lblQBIsUnattended = New System.Windows.Forms.Label()
        Me._lbl_2 = New System.Windows.Forms.Label()
        Me._lbl_4 = New System.Windows.Forms.Label()
        Me.lblQBVer = New System.Windows.Forms.Label()
        Me.lblQBProductName = New System.Windows.Forms.Label()
        Me.lblQBCompName = New System.Windows.Forms.Label()
        Me.lblQBFileName = New System.Windows.Forms.Label()
        Me.lblQBWSize = New System.Windows.Forms.Label()
        Me.lblQBTlgSize = New System.Windows.Forms.Label()
        Me._lbl_3 = New System.Windows.Forms.Label()
        Me.cmdHelpSupport = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdSysInfo = New System.Windows.Forms.Button()
        Me.lblMsg = New System.Windows.Forms.Label()
        Me.lblExeFolder = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblWorkingFolder = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblCompany = New System.Windows.Forms.Label()
        Me.LblCopyright = New System.Windows.Forms.Label()
        Me._Line1_1 = New System.Windows.Forms.Label()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me._Line1_0 = New System.Windows.Forms.Label()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.lblDisclaimer = New System.Windows.Forms.Label()
        Me.Frame2.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.txtRegisteredOwner)
        Me.Frame2.Controls.Add(Me.txtRegisteredOrg)
        Me.Frame2.Controls.Add(Me.lblOrgWarning)
        Me.Frame2.Controls.Add(Me.lblOSCountry)
        Me.Frame2.Controls.Add(Me._lbl_6)
        Me.Frame2.Controls.Add(Me._lbl_0)
        Me.Frame2.Controls.Add(Me._lbl_1)
        Me.Frame2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(736, 240)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(249, 161)
        Me.Frame2.TabIndex = 23
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Your Windows Registered Info"
        '
        'txtRegisteredOwner
        '
        Me.txtRegisteredOwner.AcceptsReturn = True
        Me.txtRegisteredOwner.BackColor = System.Drawing.SystemColors.Window
        Me.txtRegisteredOwner.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtRegisteredOwner.Enabled = False
        Me.txtRegisteredOwner.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRegisteredOwner.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtRegisteredOwner.Location = New System.Drawing.Point(8, 32)
        Me.txtRegisteredOwner.MaxLength = 0
        Me.txtRegisteredOwner.Name = "txtRegisteredOwner"
        Me.txtRegisteredOwner.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtRegisteredOwner.Size = New System.Drawing.Size(161, 20)
        Me.txtRegisteredOwner.TabIndex = 25
        '
        'txtRegisteredOrg
        '
        Me.txtRegisteredOrg.AcceptsReturn = True
        Me.txtRegisteredOrg.BackColor = System.Drawing.SystemColors.Window
        Me.txtRegisteredOrg.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtRegisteredOrg.Enabled = False
        Me.txtRegisteredOrg.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRegisteredOrg.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtRegisteredOrg.Location = New System.Drawing.Point(8, 72)
        Me.txtRegisteredOrg.MaxLength = 0
        Me.txtRegisteredOrg.Name = "txtRegisteredOrg"
        Me.txtRegisteredOrg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtRegisteredOrg.Size = New System.Drawing.Size(161, 20)
        Me.txtRegisteredOrg.TabIndex = 24
        '
        'lblOrgWarning
        '
        Me.lblOrgWarning.BackColor = System.Drawing.SystemColors.Control
        Me.lblOrgWarning.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblOrgWarning.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOrgWarning.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblOrgWarning.Location = New System.Drawing.Point(16, 96)
        Me.lblOrgWarning.Name = "lblOrgWarning"
        Me.lblOrgWarning.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblOrgWarning.Size = New System.Drawing.Size(217, 25)
        Me.lblOrgWarning.TabIndex = 35
        '
        'lblOSCountry
        '
        Me.lblOSCountry.AutoSize = True
        Me.lblOSCountry.BackColor = System.Drawing.SystemColors.Control
        Me.lblOSCountry.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblOSCountry.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOSCountry.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOSCountry.Location = New System.Drawing.Point(64, 136)
        Me.lblOSCountry.Name = "lblOSCountry"
        Me.lblOSCountry.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblOSCountry.Size = New System.Drawing.Size(70, 14)
        Me.lblOSCountry.TabIndex = 34
        Me.lblOSCountry.Text = "lblOSCountry"
        '
        '_lbl_6
        '
        Me._lbl_6.AutoSize = True
        Me._lbl_6.BackColor = System.Drawing.SystemColors.Control
        Me._lbl_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._lbl_6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lbl_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lbl_6.Location = New System.Drawing.Point(8, 136)
        Me._lbl_6.Name = "_lbl_6"
        Me._lbl_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lbl_6.Size = New System.Drawing.Size(45, 14)
        Me._lbl_6.TabIndex = 33
        Me._lbl_6.Text = "Country"
        '
        '_lbl_0
        '
        Me._lbl_0.BackColor = System.Drawing.SystemColors.Control
        Me._lbl_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lbl_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lbl_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lbl_0.Location = New System.Drawing.Point(8, 16)
        Me._lbl_0.Name = "_lbl_0"
        Me._lbl_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lbl_0.Size = New System.Drawing.Size(153, 17)
        Me._lbl_0.TabIndex = 27
        Me._lbl_0.Text = "Owner / Name"
        '
        '_lbl_1
        '
        Me._lbl_1.BackColor = System.Drawing.SystemColors.Control
        Me._lbl_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lbl_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lbl_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lbl_1.Location = New System.Drawing.Point(8, 56)
        Me._lbl_1.Name = "_lbl_1"
        Me._lbl_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lbl_1.Size = New System.Drawing.Size(153, 17)
        Me._lbl_1.TabIndex = 26
        Me._lbl_1.Text = "Organization"
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.lblQBCountry)
        Me.Frame1.Controls.Add(Me._lbl_5)
        Me.Frame1.Controls.Add(Me.lblQBIsUnattended)
        Me.Frame1.Controls.Add(Me._lbl_2)
        Me.Frame1.Controls.Add(Me._lbl_4)
        Me.Frame1.Controls.Add(Me.lblQBVer)
        Me.Frame1.Controls.Add(Me.lblQBProductName)
        Me.Frame1.Controls.Add(Me.lblQBCompName)
        Me.Frame1.Controls.Add(Me.lblQBFileName)
        Me.Frame1.Controls.Add(Me.lblQBWSize)
        Me.Frame1.Controls.Add(Me.lblQBTlgSize)
        Me.Frame1.Controls.Add(Me._lbl_3)
        Me.Frame1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(504, 32)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(481, 209)
        Me.Frame1.TabIndex = 14
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "QuickBooks Info"
        '
        'lblQBCountry
        '
        Me.lblQBCountry.AutoSize = True
        Me.lblQBCountry.BackColor = System.Drawing.SystemColors.Control
        Me.lblQBCountry.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblQBCountry.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQBCountry.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblQBCountry.Location = New System.Drawing.Point(64, 184)
        Me.lblQBCountry.Name = "lblQBCountry"
        Me.lblQBCountry.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblQBCountry.Size = New System.Drawing.Size(70, 14)
        Me.lblQBCountry.TabIndex = 32
        Me.lblQBCountry.Text = "lblQBCountry"
        '
        '_lbl_5
        '
        Me._lbl_5.AutoSize = True
        Me._lbl_5.BackColor = System.Drawing.SystemColors.Control
        Me._lbl_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._lbl_5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lbl_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lbl_5.Location = New System.Drawing.Point(16, 184)
        Me._lbl_5.Name = "_lbl_5"
        Me._lbl_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lbl_5.Size = New System.Drawing.Size(51, 14)
        Me._lbl_5.TabIndex = 31
        Me._lbl_5.Text = "Country="
        Me._lbl_5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblQBIsUnattended
        '
        Me.lblQBIsUnattended.AutoSize = True
        Me.lblQBIsUnattended.BackColor = System.Drawing.SystemColors.Control
        Me.lblQBIsUnattended.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblQBIsUnattended.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQBIsUnattended.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblQBIsUnattended.Location = New System.Drawing.Point(104, 168)
        Me.lblQBIsUnattended.Name = "lblQBIsUnattended"
        Me.lblQBIsUnattended.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblQBIsUnattended.Size = New System.Drawing.Size(85, 14)
        Me.lblQBIsUnattended.TabIndex = 30
        Me.lblQBIsUnattended.Text = "QBIsUnattended"
        '
        '_lbl_2
        '
        Me._lbl_2.AutoSize = True
        Me._lbl_2.BackColor = System.Drawing.SystemColors.Control
        Me._lbl_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lbl_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lbl_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lbl_2.Location = New System.Drawing.Point(16, 168)
        Me._lbl_2.Name = "_lbl_2"
        Me._lbl_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lbl_2.Size = New System.Drawing.Size(79, 14)
        Me._lbl_2.TabIndex = 29
        Me._lbl_2.Text = "Is Unattended="
        '
        '_lbl_4
        '
        Me._lbl_4.BackColor = System.Drawing.SystemColors.Control
        Me._lbl_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._lbl_4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lbl_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lbl_4.Location = New System.Drawing.Point(16, 104)
        Me._lbl_4.Name = "_lbl_4"
        Me._lbl_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lbl_4.Size = New System.Drawing.Size(217, 17)
        Me._lbl_4.TabIndex = 22
        Me._lbl_4.Text = "Ver#       Product Name"
        '
        'lblQBVer
        '
        Me.lblQBVer.AutoSize = True
        Me.lblQBVer.BackColor = System.Drawing.SystemColors.Control
        Me.lblQBVer.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblQBVer.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQBVer.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblQBVer.Location = New System.Drawing.Point(16, 120)
        Me.lblQBVer.Name = "lblQBVer"
        Me.lblQBVer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblQBVer.Size = New System.Drawing.Size(49, 14)
        Me.lblQBVer.TabIndex = 21
        Me.lblQBVer.Text = "lblQBVer"
        '
        'lblQBProductName
        '
        Me.lblQBProductName.AutoSize = True
        Me.lblQBProductName.BackColor = System.Drawing.SystemColors.Control
        Me.lblQBProductName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblQBProductName.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQBProductName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblQBProductName.Location = New System.Drawing.Point(72, 120)
        Me.lblQBProductName.Name = "lblQBProductName"
        Me.lblQBProductName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblQBProductName.Size = New System.Drawing.Size(96, 14)
        Me.lblQBProductName.TabIndex = 20
        Me.lblQBProductName.Text = "lblQBProductName"
        '
        'lblQBCompName
        '
        Me.lblQBCompName.AutoSize = True
        Me.lblQBCompName.BackColor = System.Drawing.SystemColors.Control
        Me.lblQBCompName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblQBCompName.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQBCompName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblQBCompName.Location = New System.Drawing.Point(16, 40)
        Me.lblQBCompName.Name = "lblQBCompName"
        Me.lblQBCompName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblQBCompName.Size = New System.Drawing.Size(100, 14)
        Me.lblQBCompName.TabIndex = 19
        Me.lblQBCompName.Text = "QuickBooks Company Name"
        '
        'lblQBFileName
        '
        Me.lblQBFileName.BackColor = System.Drawing.SystemColors.Control
        Me.lblQBFileName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblQBFileName.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQBFileName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblQBFileName.Location = New System.Drawing.Point(8, 56)
        Me.lblQBFileName.Name = "lblQBFileName"
        Me.lblQBFileName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblQBFileName.Size = New System.Drawing.Size(417, 41)
        Me.lblQBFileName.TabIndex = 18
        Me.lblQBFileName.Text = "QuickBooks File Name"
        '
        'lblQBWSize
        '
        Me.lblQBWSize.AutoSize = True
        Me.lblQBWSize.BackColor = System.Drawing.SystemColors.Control
        Me.lblQBWSize.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblQBWSize.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQBWSize.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblQBWSize.Location = New System.Drawing.Point(264, 40)
        Me.lblQBWSize.Name = "lblQBWSize"
        Me.lblQBWSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblQBWSize.Size = New System.Drawing.Size(71, 14)
        Me.lblQBWSize.TabIndex = 17
        Me.lblQBWSize.Text = "lblQBFFnSize"
        '
        'lblQBTlgSize
        '
        Me.lblQBTlgSize.AutoSize = True
        Me.lblQBTlgSize.BackColor = System.Drawing.SystemColors.Control
        Me.lblQBTlgSize.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblQBTlgSize.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQBTlgSize.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblQBTlgSize.Location = New System.Drawing.Point(344, 40)
        Me.lblQBTlgSize.Name = "lblQBTlgSize"
        Me.lblQBTlgSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblQBTlgSize.Size = New System.Drawing.Size(67, 14)
        Me.lblQBTlgSize.TabIndex = 16
        Me.lblQBTlgSize.Text = "lblQBTlgSize"
        '
        '_lbl_3
        '
        Me._lbl_3.AutoSize = True
        Me._lbl_3.BackColor = System.Drawing.SystemColors.Control
        Me._lbl_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lbl_3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lbl_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lbl_3.Location = New System.Drawing.Point(16, 24)
        Me._lbl_3.Name = "_lbl_3"
        Me._lbl_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lbl_3.Size = New System.Drawing.Size(322, 14)
        Me._lbl_3.TabIndex = 15
        Me._lbl_3.Text = "QuickBooks Name / File Name                             QBW Size      TLG Size"
        '
        'cmdHelpSupport
        '
        Me.cmdHelpSupport.BackColor = System.Drawing.SystemColors.Control
        Me.cmdHelpSupport.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdHelpSupport.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdHelpSupport.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdHelpSupport.Location = New System.Drawing.Point(16, 216)
        Me.cmdHelpSupport.Name = "cmdHelpSupport"
        Me.cmdHelpSupport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdHelpSupport.Size = New System.Drawing.Size(457, 25)
        Me.cmdHelpSupport.TabIndex = 9
        Me.cmdHelpSupport.Text = "Click Here to go to Support Site - www.vendor.example/Support.htm"
        Me.cmdHelpSupport.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.Green
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdOK.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Image = CType(resources.GetObject("cmdOK.Image"), System.Drawing.Image)
        Me.cmdOK.Location = New System.Drawing.Point(880, 8)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(44, 23)
        Me.cmdOK.TabIndex = 0
        Me.cmdOK.Text = "OK"
        Me.cmdOK.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'cmdSysInfo
        '
        Me.cmdSysInfo.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSysInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSysInfo.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSysInfo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSysInfo.Location = New System.Drawing.Point(640, 272)
        Me.cmdSysInfo.Name = "cmdSysInfo"
        Me.cmdSysInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSysInfo.Size = New System.Drawing.Size(83, 23)
        Me.cmdSysInfo.TabIndex = 1
        Me.cmdSysInfo.Text = "&System Info..."
        Me.cmdSysInfo.UseVisualStyleBackColor = False
        Me.cmdSysInfo.Visible = False
        '
        'lblMsg
        '
        Me.lblMsg.BackColor = System.Drawing.SystemColors.Control
        Me.lblMsg.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMsg.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMsg.ForeColor = System.Drawing.Color.Red
        Me.lblMsg.Location = New System.Drawing.Point(8, 496)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMsg.Size = New System.Drawing.Size(929, 25)
        Me.lblMsg.TabIndex = 28
        Me.lblMsg.Text = "lblMsg"
        '
        'lblExeFolder
        '
        Me.lblExeFolder.BackColor = System.Drawing.SystemColors.Control
        Me.lblExeFolder.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblExeFolder.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExeFolder.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblExeFolder.Location = New System.Drawing.Point(8, 472)
        Me.lblExeFolder.Name = "lblExeFolder"
        Me.lblExeFolder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblExeFolder.Size = New System.Drawing.Size(913, 25)
        Me.lblExeFolder.TabIndex = 13
        Me.lblExeFolder.Text = "lblExeFolder"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(8, 456)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(449, 17)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "Execute Folder (Double Click below to explore)"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(8, 392)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(449, 17)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "Working Folder (Double Click below to explore)"
        '
        'lblWorkingFolder
        '
        Me.lblWorkingFolder.BackColor = System.Drawing.SystemColors.Control
        Me.lblWorkingFolder.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblWorkingFolder.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWorkingFolder.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblWorkingFolder.Location = New System.Drawing.Point(8, 408)
        Me.lblWorkingFolder.Name = "lblWorkingFolder"
        Me.lblWorkingFolder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblWorkingFolder.Size = New System.Drawing.Size(913, 25)
        Me.lblWorkingFolder.TabIndex = 10
        Me.lblWorkingFolder.Text = "lblWorkingFolder"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(8, 144)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(17, 25)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "by"
        '
        'lblCompany
        '
        Me.lblCompany.BackColor = System.Drawing.SystemColors.Control
        Me.lblCompany.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCompany.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompany.ForeColor = System.Drawing.Color.Red
        Me.lblCompany.Location = New System.Drawing.Point(40, 144)
        Me.lblCompany.Name = "lblCompany"
        Me.lblCompany.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCompany.Size = New System.Drawing.Size(417, 57)
        Me.lblCompany.TabIndex = 7
        '
        'LblCopyright
        '
        Me.LblCopyright.BackColor = System.Drawing.SystemColors.Control
        Me.LblCopyright.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblCopyright.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblCopyright.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblCopyright.Location = New System.Drawing.Point(8, 552)
        Me.LblCopyright.Name = "LblCopyright"
        Me.LblCopyright.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblCopyright.Size = New System.Drawing.Size(689, 17)
        Me.LblCopyright.TabIndex = 6
        Me.LblCopyright.Text = "LblCopyright"
        '
        '_Line1_1
        '
        Me._Line1_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me._Line1_1.Location = New System.Drawing.Point(0, 50)
        Me._Line1_1.Name = "_Line1_1"
        Me._Line1_1.Size = New System.Drawing.Size(147, 1)
        Me._Line1_1.TabIndex = 29
        '
        'lblDescription
        '
        Me.lblDescription.BackColor = System.Drawing.SystemColors.Control
        Me.lblDescription.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDescription.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescription.ForeColor = System.Drawing.Color.Black
        Me.lblDescription.Location = New System.Drawing.Point(16, 75)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDescription.Size = New System.Drawing.Size(483, 38)
        Me.lblDescription.TabIndex = 2
        Me.lblDescription.Text = "App Description"
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.SystemColors.Control
        Me.lblTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTitle.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.Color.Black
        Me.lblTitle.Location = New System.Drawing.Point(8, 16)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTitle.Size = New System.Drawing.Size(475, 32)
        Me.lblTitle.TabIndex = 4
        Me.lblTitle.Text = "Application Title"
        '
        '_Line1_0
        '
        Me._Line1_0.BackColor = System.Drawing.Color.White
        Me._Line1_0.Location = New System.Drawing.Point(0, 50)
        Me._Line1_0.Name = "_Line1_0"
        Me._Line1_0.Size = New System.Drawing.Size(115, 1)
        Me._Line1_0.TabIndex = 30
        '
        'lblVersion
        '
        Me.lblVersion.BackColor = System.Drawing.SystemColors.Control
        Me.lblVersion.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblVersion.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersion.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVersion.Location = New System.Drawing.Point(72, 52)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblVersion.Size = New System.Drawing.Size(397, 15)
        Me.lblVersion.TabIndex = 5
        Me.lblVersion.Text = "Build"
        '
        'lblDisclaimer
        '
        Me.lblDisclaimer.BackColor = System.Drawing.SystemColors.Control
        Me.lblDisclaimer.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDisclaimer.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDisclaimer.ForeColor = System.Drawing.Color.Red
        Me.lblDisclaimer.Location = New System.Drawing.Point(8, 272)
        Me.lblDisclaimer.Name = "lblDisclaimer"
        Me.lblDisclaimer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDisclaimer.Size = New System.Drawing.Size(593, 31)
        Me.lblDisclaimer.TabIndex = 3
        Me.lblDisclaimer.Text = "Warning: ... This is NOT free sofware and is protected by international Copyright" &
    " laws."
        Me.lblDisclaimer.Visible = False
        '
        'frmAbout
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.cmdOK
        Me.ClientSize = New System.Drawing.Size(1006, 587)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.cmdHelpSupport)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdSysInfo)
        Me.Controls.Add(Me.lblMsg)
        Me.Controls.Add(Me.lblExeFolder)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblWorkingFolder)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblCompany)
        Me.Controls.Add(Me.LblCopyright)
        Me.Controls.Add(Me._Line1_1)
        Me.Controls.Add(Me.lblDescription)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me._Line1_0)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.lblDisclaimer)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(156, 129)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAbout"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "About MyApp"
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
