<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGettingHelp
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
	Public WithEvents cmdReturn As System.Windows.Forms.Button
	Public WithEvents _lblCond_7 As System.Windows.Forms.Label
	Public WithEvents _lblCond_6 As System.Windows.Forms.Label
	Public WithEvents _lblCond_5 As System.Windows.Forms.Label
	Public WithEvents _lblCond_4 As System.Windows.Forms.Label
	Public WithEvents _lblCond_3 As System.Windows.Forms.Label
	Public WithEvents _lblCond_2 As System.Windows.Forms.Label
	Public WithEvents _lblCond_1 As System.Windows.Forms.Label
	Public WithEvents _lblCond_0 As System.Windows.Forms.Label
	Public WithEvents _fraBase_0 As System.Windows.Forms.GroupBox
	Public WithEvents _SSTab1_TabPage0 As System.Windows.Forms.TabPage
	Public WithEvents cmdDoAbout As System.Windows.Forms.Button
	Public WithEvents _lblCond_23 As System.Windows.Forms.Label
	Public WithEvents _lblCond_22 As System.Windows.Forms.Label
	Public WithEvents _lblCond_21 As System.Windows.Forms.Label
	Public WithEvents _lblCond_20 As System.Windows.Forms.Label
	Public WithEvents _fraBase_1 As System.Windows.Forms.GroupBox
	Public WithEvents _SSTab1_TabPage1 As System.Windows.Forms.TabPage
	Public WithEvents _lblCond_43 As System.Windows.Forms.Label
	Public WithEvents _lblCond_42 As System.Windows.Forms.Label
	Public WithEvents lbl As System.Windows.Forms.Label
	Public WithEvents _lblCond_41 As System.Windows.Forms.Label
	Public WithEvents _lblCond_40 As System.Windows.Forms.Label
	Public WithEvents _fraBase_2 As System.Windows.Forms.GroupBox
	Public WithEvents _SSTab1_TabPage2 As System.Windows.Forms.TabPage
	Public WithEvents SSTab1 As System.Windows.Forms.TabControl
	Public WithEvents lblMsg As System.Windows.Forms.Label
	Public WithEvents lblWorkingFolder As System.Windows.Forms.Label
	Public WithEvents lblCopyRight As System.Windows.Forms.Label
    Public WithEvents mnuReturn As ToolStripMenuItem
    Public WithEvents mnuFile As ToolStripMenuItem
    Public WithEvents MainMenu1 As MenuStrip
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGettingHelp))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblWorkingFolder = New System.Windows.Forms.Label()
        Me.cmdReturn = New System.Windows.Forms.Button()
        Me.SSTab1 = New System.Windows.Forms.TabControl()
        Me._SSTab1_TabPage0 = New System.Windows.Forms.TabPage()
        Me._fraBase_0 = New System.Windows.Forms.GroupBox()
        Me._lblCond_7 = New System.Windows.Forms.Label()
        Me._lblCond_6 = New System.Windows.Forms.Label()
        Me._lblCond_5 = New System.Windows.Forms.Label()
        Me._lblCond_4 = New System.Windows.Forms.Label()
        Me._lblCond_3 = New System.Windows.Forms.Label()
        Me._lblCond_2 = New System.Windows.Forms.Label()
        Me._lblCond_1 = New System.Windows.Forms.Label()
        Me._lblCond_0 = New System.Windows.Forms.Label()
        Me._SSTab1_TabPage1 = New System.Windows.Forms.TabPage()
        Me._fraBase_1 = New System.Windows.Forms.GroupBox()
        Me.cmdDoAbout = New System.Windows.Forms.Button()
        Me._lblCond_23 = New System.Windows.Forms.Label()
        Me._lblCond_22 = New System.Windows.Forms.Label()
        Me._lblCond_21 = New System.Windows.Forms.Label()
        Me._lblCond_20 = New System.Windows.Forms.Label()
        Me._SSTab1_TabPage2 = New System.Windows.Forms.TabPage()
        Me._fraBase_2 = New System.Windows.Forms.GroupBox()
        Me._lblCond_43 = New System.Windows.Forms.Label()
        Me._lblCond_42 = New System.Windows.Forms.Label()
        Me.lbl = New System.Windows.Forms.Label()
        Me._lblCond_41 = New System.Windows.Forms.Label()
        Me._lblCond_40 = New System.Windows.Forms.Label()
        Me.lblMsg = New System.Windows.Forms.Label()
        Me.lblCopyRight = New System.Windows.Forms.Label()
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReturn = New System.Windows.Forms.ToolStripMenuItem()
        Me.SSTab1.SuspendLayout()
        Me._SSTab1_TabPage0.SuspendLayout()
        Me._fraBase_0.SuspendLayout()
        Me._SSTab1_TabPage1.SuspendLayout()
        Me._fraBase_1.SuspendLayout()
        Me._SSTab1_TabPage2.SuspendLayout()
        Me._fraBase_2.SuspendLayout()
        Me.MainMenu1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblWorkingFolder
        '
        Me.lblWorkingFolder.BackColor = System.Drawing.SystemColors.Control
        Me.lblWorkingFolder.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblWorkingFolder.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWorkingFolder.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblWorkingFolder.Location = New System.Drawing.Point(8, 504)
        Me.lblWorkingFolder.Name = "lblWorkingFolder"
        Me.lblWorkingFolder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblWorkingFolder.Size = New System.Drawing.Size(1009, 17)
        Me.lblWorkingFolder.TabIndex = 12
        Me.lblWorkingFolder.Text = "Working Folder"
        Me.ToolTip1.SetToolTip(Me.lblWorkingFolder, "Working folder - where the settings and logs are kept. Double click on this to exp" &
        "lore.")
        '
        'cmdReturn
        '
        Me.cmdReturn.BackColor = System.Drawing.SystemColors.Control
        Me.cmdReturn.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdReturn.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdReturn.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdReturn.Location = New System.Drawing.Point(968, 8)
        Me.cmdReturn.Name = "cmdReturn"
        Me.cmdReturn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdReturn.Size = New System.Drawing.Size(73, 49)
        Me.cmdReturn.TabIndex = 1
        Me.cmdReturn.Text = "Return"
        Me.cmdReturn.UseVisualStyleBackColor = False
        '
        'SSTab1
        '
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage0)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage1)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage2)
        Me.SSTab1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSTab1.ItemSize = New System.Drawing.Size(42, 18)
        Me.SSTab1.Location = New System.Drawing.Point(8, 8)
        Me.SSTab1.Name = "SSTab1"
        Me.SSTab1.SelectedIndex = 2
        Me.SSTab1.Size = New System.Drawing.Size(953, 449)
        Me.SSTab1.TabIndex = 0
        '
        '_SSTab1_TabPage0
        '
        Me._SSTab1_TabPage0.Controls.Add(Me._fraBase_0)
        Me._SSTab1_TabPage0.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage0.Name = "_SSTab1_TabPage0"
        Me._SSTab1_TabPage0.Size = New System.Drawing.Size(945, 423)
        Me._SSTab1_TabPage0.TabIndex = 0
        Me._SSTab1_TabPage0.Text = "Getting Help"
        '
        '_fraBase_0
        '
        Me._fraBase_0.BackColor = System.Drawing.SystemColors.Control
        Me._fraBase_0.Controls.Add(Me._lblCond_7)
        Me._fraBase_0.Controls.Add(Me._lblCond_6)
        Me._fraBase_0.Controls.Add(Me._lblCond_5)
        Me._fraBase_0.Controls.Add(Me._lblCond_4)
        Me._fraBase_0.Controls.Add(Me._lblCond_3)
        Me._fraBase_0.Controls.Add(Me._lblCond_2)
        Me._fraBase_0.Controls.Add(Me._lblCond_1)
        Me._fraBase_0.Controls.Add(Me._lblCond_0)
        Me._fraBase_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._fraBase_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fraBase_0.Location = New System.Drawing.Point(16, 32)
        Me._fraBase_0.Name = "_fraBase_0"
        Me._fraBase_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraBase_0.Size = New System.Drawing.Size(905, 401)
        Me._fraBase_0.TabIndex = 3
        Me._fraBase_0.TabStop = False
        '
        '_lblCond_7
        '
        Me._lblCond_7.BackColor = System.Drawing.SystemColors.Control
        Me._lblCond_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCond_7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCond_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCond_7.Location = New System.Drawing.Point(40, 312)
        Me._lblCond_7.Name = "_lblCond_7"
        Me._lblCond_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCond_7.Size = New System.Drawing.Size(817, 25)
        Me._lblCond_7.TabIndex = 11
        Me._lblCond_7.Text = "4. Any other files (i.e files being imported, etc.)"
        '
        '_lblCond_6
        '
        Me._lblCond_6.BackColor = System.Drawing.SystemColors.Control
        Me._lblCond_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCond_6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCond_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCond_6.Location = New System.Drawing.Point(40, 272)
        Me._lblCond_6.Name = "_lblCond_6"
        Me._lblCond_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCond_6.Size = New System.Drawing.Size(817, 41)
        Me._lblCond_6.TabIndex = 10
        Me._lblCond_6.Text = "3. For an error mesage - The exact  message.  A screen image would be most helpfu" &
    "l. or a detailed explanation of what is happening or not happening as you expec" &
    "ted."
        '
        '_lblCond_5
        '
        Me._lblCond_5.BackColor = System.Drawing.SystemColors.Control
        Me._lblCond_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCond_5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCond_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCond_5.Location = New System.Drawing.Point(40, 232)
        Me._lblCond_5.Name = "_lblCond_5"
        Me._lblCond_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCond_5.Size = New System.Drawing.Size(817, 41)
        Me._lblCond_5.TabIndex = 9
        Me._lblCond_5.Text = "2. Err_date_time.log in our working folder (displayed on the bottom of this scree" &
    "n) where date=yyyymmdd, time=hhmmss when the program started)."
        '
        '_lblCond_4
        '
        Me._lblCond_4.BackColor = System.Drawing.SystemColors.Control
        Me._lblCond_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCond_4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCond_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCond_4.Location = New System.Drawing.Point(40, 192)
        Me._lblCond_4.Name = "_lblCond_4"
        Me._lblCond_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCond_4.Size = New System.Drawing.Size(817, 41)
        Me._lblCond_4.TabIndex = 8
        Me._lblCond_4.Text = "1. Debug_date_time.log in our working folder (displayed on the bottom of this scr" &
    "een) where date=yyyymmdd, time=hhmmss when the program started)."
        '
        '_lblCond_3
        '
        Me._lblCond_3.BackColor = System.Drawing.SystemColors.Control
        Me._lblCond_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCond_3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCond_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCond_3.Location = New System.Drawing.Point(16, 168)
        Me._lblCond_3.Name = "_lblCond_3"
        Me._lblCond_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCond_3.Size = New System.Drawing.Size(865, 25)
        Me._lblCond_3.TabIndex = 7
        Me._lblCond_3.Text = "Normal Documentation requested for problems:  Send to support@LorveTor.example"
        '
        '_lblCond_2
        '
        Me._lblCond_2.BackColor = System.Drawing.SystemColors.Control
        Me._lblCond_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCond_2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCond_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCond_2.Location = New System.Drawing.Point(16, 112)
        Me._lblCond_2.Name = "_lblCond_2"
        Me._lblCond_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCond_2.Size = New System.Drawing.Size(857, 41)
        Me._lblCond_2.TabIndex = 6
        Me._lblCond_2.Text = "For questions you may use our Free Forum.  This is in the nagivation title bar or" &
    " our main web page - look for Community Forum.  Double click here to get to our" &
    " main page."
        '
        '_lblCond_1
        '
        Me._lblCond_1.BackColor = System.Drawing.SystemColors.Control
        Me._lblCond_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCond_1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCond_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCond_1.Location = New System.Drawing.Point(16, 64)
        Me._lblCond_1.Name = "_lblCond_1"
        Me._lblCond_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCond_1.Size = New System.Drawing.Size(857, 41)
        Me._lblCond_1.TabIndex = 5
        Me._lblCond_1.Text = "For what apepars to be program defects please email support@lorvetor.example or call ou" &
    "r support number on our web page.  Double Clck here to go to our support page."
        '
        '_lblCond_0
        '
        Me._lblCond_0.BackColor = System.Drawing.SystemColors.Control
        Me._lblCond_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCond_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCond_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCond_0.Location = New System.Drawing.Point(16, 24)
        Me._lblCond_0.Name = "_lblCond_0"
        Me._lblCond_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCond_0.Size = New System.Drawing.Size(857, 25)
        Me._lblCond_0.TabIndex = 4
        Me._lblCond_0.Text = "There are several ways of getting help depending upon the nature of the issue."
        '
        '_SSTab1_TabPage1
        '
        Me._SSTab1_TabPage1.Controls.Add(Me._fraBase_1)
        Me._SSTab1_TabPage1.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage1.Name = "_SSTab1_TabPage1"
        Me._SSTab1_TabPage1.Size = New System.Drawing.Size(945, 423)
        Me._SSTab1_TabPage1.TabIndex = 1
        Me._SSTab1_TabPage1.Text = "Copying/Moving to another Machine"
        '
        '_fraBase_1
        '
        Me._fraBase_1.BackColor = System.Drawing.SystemColors.Control
        Me._fraBase_1.Controls.Add(Me.cmdDoAbout)
        Me._fraBase_1.Controls.Add(Me._lblCond_23)
        Me._fraBase_1.Controls.Add(Me._lblCond_22)
        Me._fraBase_1.Controls.Add(Me._lblCond_21)
        Me._fraBase_1.Controls.Add(Me._lblCond_20)
        Me._fraBase_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._fraBase_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fraBase_1.Location = New System.Drawing.Point(8, 32)
        Me._fraBase_1.Name = "_fraBase_1"
        Me._fraBase_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraBase_1.Size = New System.Drawing.Size(921, 393)
        Me._fraBase_1.TabIndex = 14
        Me._fraBase_1.TabStop = False
        '
        'cmdDoAbout
        '
        Me.cmdDoAbout.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDoAbout.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDoAbout.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDoAbout.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDoAbout.Location = New System.Drawing.Point(24, 344)
        Me.cmdDoAbout.Name = "cmdDoAbout"
        Me.cmdDoAbout.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDoAbout.Size = New System.Drawing.Size(817, 33)
        Me.cmdDoAbout.TabIndex = 19
        Me.cmdDoAbout.Text = "Click here to go to the Help, About screen to see the folders being used."
        Me.cmdDoAbout.UseVisualStyleBackColor = False
        '
        '_lblCond_23
        '
        Me._lblCond_23.BackColor = System.Drawing.SystemColors.Control
        Me._lblCond_23.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCond_23.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCond_23.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCond_23.Location = New System.Drawing.Point(32, 216)
        Me._lblCond_23.Name = "_lblCond_23"
        Me._lblCond_23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCond_23.Size = New System.Drawing.Size(873, 41)
        Me._lblCond_23.TabIndex = 18
        Me._lblCond_23.Text = "3. (optional) if you need the exact same version then you will also need to copy " &
    "the Program files.  64 bit Windows use Program Files (x86). "
        '
        '_lblCond_22
        '
        Me._lblCond_22.BackColor = System.Drawing.SystemColors.Control
        Me._lblCond_22.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCond_22.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCond_22.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCond_22.Location = New System.Drawing.Point(32, 144)
        Me._lblCond_22.Name = "_lblCond_22"
        Me._lblCond_22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCond_22.Size = New System.Drawing.Size(873, 57)
        Me._lblCond_22.TabIndex = 17
        Me._lblCond_22.Text = resources.GetString("_lblCond_22.Text")
        '
        '_lblCond_21
        '
        Me._lblCond_21.BackColor = System.Drawing.SystemColors.Control
        Me._lblCond_21.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCond_21.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCond_21.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCond_21.Location = New System.Drawing.Point(32, 88)
        Me._lblCond_21.Name = "_lblCond_21"
        Me._lblCond_21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCond_21.Size = New System.Drawing.Size(873, 57)
        Me._lblCond_21.TabIndex = 16
        Me._lblCond_21.Text = "1. Install the program package from instructions the ReadMe.pdf file (from the He" &
    "lp See Doc menu, or the file is in either of our folders or from the Product pag" &
    "e from our web site)"
        '
        '_lblCond_20
        '
        Me._lblCond_20.BackColor = System.Drawing.SystemColors.Control
        Me._lblCond_20.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCond_20.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCond_20.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCond_20.Location = New System.Drawing.Point(8, 24)
        Me._lblCond_20.Name = "_lblCond_20"
        Me._lblCond_20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCond_20.Size = New System.Drawing.Size(905, 49)
        Me._lblCond_20.TabIndex = 15
        Me._lblCond_20.Text = resources.GetString("_lblCond_20.Text")
        '
        '_SSTab1_TabPage2
        '
        Me._SSTab1_TabPage2.Controls.Add(Me._fraBase_2)
        Me._SSTab1_TabPage2.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage2.Name = "_SSTab1_TabPage2"
        Me._SSTab1_TabPage2.Size = New System.Drawing.Size(945, 423)
        Me._SSTab1_TabPage2.TabIndex = 2
        Me._SSTab1_TabPage2.Text = "Updates"
        '
        '_fraBase_2
        '
        Me._fraBase_2.BackColor = System.Drawing.SystemColors.Control
        Me._fraBase_2.Controls.Add(Me._lblCond_43)
        Me._fraBase_2.Controls.Add(Me._lblCond_42)
        Me._fraBase_2.Controls.Add(Me.lbl)
        Me._fraBase_2.Controls.Add(Me._lblCond_41)
        Me._fraBase_2.Controls.Add(Me._lblCond_40)
        Me._fraBase_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._fraBase_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fraBase_2.Location = New System.Drawing.Point(8, 32)
        Me._fraBase_2.Name = "_fraBase_2"
        Me._fraBase_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraBase_2.Size = New System.Drawing.Size(929, 409)
        Me._fraBase_2.TabIndex = 20
        Me._fraBase_2.TabStop = False
        '
        '_lblCond_43
        '
        Me._lblCond_43.BackColor = System.Drawing.SystemColors.Control
        Me._lblCond_43.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCond_43.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCond_43.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCond_43.Location = New System.Drawing.Point(16, 208)
        Me._lblCond_43.Name = "_lblCond_43"
        Me._lblCond_43.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCond_43.Size = New System.Drawing.Size(841, 57)
        Me._lblCond_43.TabIndex = 25
        Me._lblCond_43.Text = "You must see update successful in GREEN on the bottom of the update screen to know" &
    " it was successful.  If so the program will automatically close in 15 seconds un" &
    "less you click on Freeze."
        '
        '_lblCond_42
        '
        Me._lblCond_42.BackColor = System.Drawing.SystemColors.Control
        Me._lblCond_42.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCond_42.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCond_42.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCond_42.Location = New System.Drawing.Point(16, 128)
        Me._lblCond_42.Name = "_lblCond_42"
        Me._lblCond_42.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCond_42.Size = New System.Drawing.Size(841, 65)
        Me._lblCond_42.TabIndex = 24
        Me._lblCond_42.Text = resources.GetString("_lblCond_42.Text")
        '
        'lbl
        '
        Me.lbl.BackColor = System.Drawing.SystemColors.Control
        Me.lbl.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl.ForeColor = System.Drawing.Color.Red
        Me.lbl.Location = New System.Drawing.Point(16, 280)
        Me.lbl.Name = "lbl"
        Me.lbl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl.Size = New System.Drawing.Size(881, 121)
        Me.lbl.TabIndex = 23
        Me.lbl.Text = resources.GetString("lbl.Text")
        '
        '_lblCond_41
        '
        Me._lblCond_41.BackColor = System.Drawing.SystemColors.Control
        Me._lblCond_41.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCond_41.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCond_41.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCond_41.Location = New System.Drawing.Point(16, 88)
        Me._lblCond_41.Name = "_lblCond_41"
        Me._lblCond_41.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCond_41.Size = New System.Drawing.Size(841, 33)
        Me._lblCond_41.TabIndex = 22
        Me._lblCond_41.Text = "To install updates you must close down the program being updated.  The update will" &
    " run then the program must be re-started."
        '
        '_lblCond_40
        '
        Me._lblCond_40.BackColor = System.Drawing.SystemColors.Control
        Me._lblCond_40.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCond_40.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCond_40.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCond_40.Location = New System.Drawing.Point(16, 24)
        Me._lblCond_40.Name = "_lblCond_40"
        Me._lblCond_40.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCond_40.Size = New System.Drawing.Size(841, 33)
        Me._lblCond_40.TabIndex = 21
        Me._lblCond_40.Text = "If updates are available are usually indicated on the bottom of the screen.  You c" &
    "an also check the Check for Updates from the Help menu.  "
        '
        'lblMsg
        '
        Me.lblMsg.BackColor = System.Drawing.SystemColors.Control
        Me.lblMsg.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMsg.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMsg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMsg.Location = New System.Drawing.Point(8, 464)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMsg.Size = New System.Drawing.Size(1009, 25)
        Me.lblMsg.TabIndex = 13
        Me.lblMsg.Text = "lblMsg"
        '
        'lblCopyRight
        '
        Me.lblCopyRight.BackColor = System.Drawing.SystemColors.Control
        Me.lblCopyRight.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCopyRight.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCopyRight.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCopyRight.Location = New System.Drawing.Point(8, 536)
        Me.lblCopyRight.Name = "lblCopyRight"
        Me.lblCopyRight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCopyRight.Size = New System.Drawing.Size(561, 17)
        Me.lblCopyRight.TabIndex = 2
        Me.lblCopyRight.Text = "Copyright 2008-10 LorveTor Corp. Sampletown, USA. All Rights Reserved."
        '
        'MainMenu1
        '
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.Size = New System.Drawing.Size(1055, 24)
        Me.MainMenu1.TabIndex = 14
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuReturn})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(37, 20)
        Me.mnuFile.Text = "File"
        '
        'mnuReturn
        '
        Me.mnuReturn.Name = "mnuReturn"
        Me.mnuReturn.Size = New System.Drawing.Size(109, 22)
        Me.mnuReturn.Text = "Return"
        '
        'frmGettingHelp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1055, 559)
        Me.Controls.Add(Me.cmdReturn)
        Me.Controls.Add(Me.SSTab1)
        Me.Controls.Add(Me.lblMsg)
        Me.Controls.Add(Me.lblWorkingFolder)
        Me.Controls.Add(Me.lblCopyRight)
        Me.Controls.Add(Me.MainMenu1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(15, 57)
        Me.Name = "frmGettingHelp"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "Getting Help for LorveTor Products"
        Me.SSTab1.ResumeLayout(False)
        Me._SSTab1_TabPage0.ResumeLayout(False)
        Me._fraBase_0.ResumeLayout(False)
        Me._SSTab1_TabPage1.ResumeLayout(False)
        Me._fraBase_1.ResumeLayout(False)
        Me._SSTab1_TabPage2.ResumeLayout(False)
        Me._fraBase_2.ResumeLayout(False)
        Me.MainMenu1.ResumeLayout(False)
        Me.MainMenu1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout

End Sub
#End Region
End Class
