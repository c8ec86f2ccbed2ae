<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLoadSamples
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
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents cmdLoadAndReturn As System.Windows.Forms.Button
    Public WithEvents cmdClose As System.Windows.Forms.Button
    Public WithEvents _OptsTrans_39 As System.Windows.Forms.RadioButton
    Public WithEvents _OptsTrans_100 As System.Windows.Forms.RadioButton
    Public WithEvents _OptsTrans_38 As System.Windows.Forms.RadioButton
    Public WithEvents _OptsTrans_37 As System.Windows.Forms.RadioButton
    Public WithEvents _OptsTrans_36 As System.Windows.Forms.RadioButton
    Public WithEvents _OptsTrans_35 As System.Windows.Forms.RadioButton
    Public WithEvents _OptsTrans_34 As System.Windows.Forms.RadioButton
    Public WithEvents _OptsTrans_33 As System.Windows.Forms.RadioButton
    Public WithEvents _OptsTrans_32 As System.Windows.Forms.RadioButton
    Public WithEvents _OptsTrans_31 As System.Windows.Forms.RadioButton
    Public WithEvents _OptsTrans_29 As System.Windows.Forms.RadioButton
    Public WithEvents _OptsTrans_28 As System.Windows.Forms.RadioButton
    Public WithEvents _OptsTrans_27 As System.Windows.Forms.RadioButton
    Public WithEvents _OptsTrans_26 As System.Windows.Forms.RadioButton
    Public WithEvents _OptsTrans_25 As System.Windows.Forms.RadioButton
    Public WithEvents _OptsTrans_24 As System.Windows.Forms.RadioButton
    Public WithEvents _OptsTrans_23 As System.Windows.Forms.RadioButton
    Public WithEvents _OptsTrans_22 As System.Windows.Forms.RadioButton
    Public WithEvents _OptsTrans_21 As System.Windows.Forms.RadioButton
    Public WithEvents _OptsTrans_20 As System.Windows.Forms.RadioButton
    Public WithEvents _OptsTrans_19 As System.Windows.Forms.RadioButton
    Public WithEvents _OptsTrans_14 As System.Windows.Forms.RadioButton
    Public WithEvents _OptsTrans_13 As System.Windows.Forms.RadioButton
    Public WithEvents _OptsTrans_12 As System.Windows.Forms.RadioButton
    Public WithEvents _OptsTrans_11 As System.Windows.Forms.RadioButton
    Public WithEvents _OptsTrans_10 As System.Windows.Forms.RadioButton
    Public WithEvents _OptsTrans_9 As System.Windows.Forms.RadioButton
    Public WithEvents _OptsTrans_8 As System.Windows.Forms.RadioButton
    Public WithEvents _OptsTrans_7 As System.Windows.Forms.RadioButton
    Public WithEvents _OptsTrans_6 As System.Windows.Forms.RadioButton
    Public WithEvents _OptsTrans_5 As System.Windows.Forms.RadioButton
    Public WithEvents _OptsTrans_4 As System.Windows.Forms.RadioButton
    Public WithEvents _OptsTrans_30 As System.Windows.Forms.RadioButton
    Public WithEvents _OptsTrans_18 As System.Windows.Forms.RadioButton
    Public WithEvents _OptsTrans_17 As System.Windows.Forms.RadioButton
    Public WithEvents _OptsTrans_16 As System.Windows.Forms.RadioButton
    Public WithEvents _OptsTrans_15 As System.Windows.Forms.RadioButton
    Public WithEvents _OptsTrans_3 As System.Windows.Forms.RadioButton
    Public WithEvents _OptsTrans_2 As System.Windows.Forms.RadioButton
    Public WithEvents _OptsTrans_1 As System.Windows.Forms.RadioButton
    Public WithEvents _OptsTrans_0 As System.Windows.Forms.RadioButton
    Public WithEvents lbl As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents lblCopyRight As System.Windows.Forms.Label
    Public WithEvents lblMsg As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLoadSamples))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdLoadAndReturn = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me._OptsTrans_39 = New System.Windows.Forms.RadioButton()
        Me._OptsTrans_100 = New System.Windows.Forms.RadioButton()
        Me._OptsTrans_38 = New System.Windows.Forms.RadioButton()
        Me._OptsTrans_37 = New System.Windows.Forms.RadioButton()
        Me._OptsTrans_36 = New System.Windows.Forms.RadioButton()
        Me._OptsTrans_35 = New System.Windows.Forms.RadioButton()
        Me._OptsTrans_34 = New System.Windows.Forms.RadioButton()
        Me._OptsTrans_33 = New System.Windows.Forms.RadioButton()
        Me._OptsTrans_32 = New System.Windows.Forms.RadioButton()
        Me._OptsTrans_31 = New System.Windows.Forms.RadioButton()
        Me._OptsTrans_29 = New System.Windows.Forms.RadioButton()
        Me._OptsTrans_28 = New System.Windows.Forms.RadioButton()
        Me._OptsTrans_27 = New System.Windows.Forms.RadioButton()
        Me._OptsTrans_26 = New System.Windows.Forms.RadioButton()
        Me._OptsTrans_25 = New System.Windows.Forms.RadioButton()
        Me._OptsTrans_24 = New System.Windows.Forms.RadioButton()
        Me._OptsTrans_23 = New System.Windows.Forms.RadioButton()
        Me._OptsTrans_22 = New System.Windows.Forms.RadioButton()
        Me._OptsTrans_21 = New System.Windows.Forms.RadioButton()
        Me._OptsTrans_20 = New System.Windows.Forms.RadioButton()
        Me._OptsTrans_19 = New System.Windows.Forms.RadioButton()
        Me._OptsTrans_14 = New System.Windows.Forms.RadioButton()
        Me._OptsTrans_13 = New System.Windows.Forms.RadioButton()
        Me._OptsTrans_12 = New System.Windows.Forms.RadioButton()
        Me._OptsTrans_11 = New System.Windows.Forms.RadioButton()
        Me._OptsTrans_10 = New System.Windows.Forms.RadioButton()
        Me._OptsTrans_9 = New System.Windows.Forms.RadioButton()
        Me._OptsTrans_8 = New System.Windows.Forms.RadioButton()
        Me._OptsTrans_7 = New System.Windows.Forms.RadioButton()
        Me._OptsTrans_6 = New System.Windows.Forms.RadioButton()
        Me._OptsTrans_5 = New System.Windows.Forms.RadioButton()
        Me._OptsTrans_4 = New System.Windows.Forms.RadioButton()
        Me._OptsTrans_30 = New System.Windows.Forms.RadioButton()
        Me._OptsTrans_18 = New System.Windows.Forms.RadioButton()
        Me._OptsTrans_17 = New System.Windows.Forms.RadioButton()
        Me._OptsTrans_16 = New System.Windows.Forms.RadioButton()
        Me._OptsTrans_15 = New System.Windows.Forms.RadioButton()
        Me._OptsTrans_3 = New System.Windows.Forms.RadioButton()
        Me._OptsTrans_2 = New System.Windows.Forms.RadioButton()
        Me._OptsTrans_1 = New System.Windows.Forms.RadioButton()
        Me._OptsTrans_0 = New System.Windows.Forms.RadioButton()
        Me.lbl = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblCopyRight = New System.Windows.Forms.Label()
        Me.lblMsg = New System.Windows.Forms.Label()
        Me.Frame1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdLoadAndReturn
        '
        Me.cmdLoadAndReturn.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.cmdLoadAndReturn.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdLoadAndReturn.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLoadAndReturn.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdLoadAndReturn.Location = New System.Drawing.Point(792, 24)
        Me.cmdLoadAndReturn.Name = "cmdLoadAndReturn"
        Me.cmdLoadAndReturn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdLoadAndReturn.Size = New System.Drawing.Size(97, 41)
        Me.cmdLoadAndReturn.TabIndex = 44
        Me.cmdLoadAndReturn.Text = "Load and Return"
        Me.cmdLoadAndReturn.UseVisualStyleBackColor = False
        '
        'cmdClose
        '
        Me.cmdClose.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.cmdClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdClose.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdClose.Location = New System.Drawing.Point(792, 80)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdClose.Size = New System.Drawing.Size(97, 49)
        Me.cmdClose.TabIndex = 43
        Me.cmdClose.Text = "Just Return"
        Me.cmdClose.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me._OptsTrans_39)
        Me.Frame1.Controls.Add(Me._OptsTrans_100)
        Me.Frame1.Controls.Add(Me._OptsTrans_38)
        Me.Frame1.Controls.Add(Me._OptsTrans_37)
        Me.Frame1.Controls.Add(Me._OptsTrans_36)
        Me.Frame1.Controls.Add(Me._OptsTrans_35)
        Me.Frame1.Controls.Add(Me._OptsTrans_34)
        Me.Frame1.Controls.Add(Me._OptsTrans_33)
        Me.Frame1.Controls.Add(Me._OptsTrans_32)
        Me.Frame1.Controls.Add(Me._OptsTrans_31)
        Me.Frame1.Controls.Add(Me._OptsTrans_29)
        Me.Frame1.Controls.Add(Me._OptsTrans_28)
        Me.Frame1.Controls.Add(Me._OptsTrans_27)
        Me.Frame1.Controls.Add(Me._OptsTrans_26)
        Me.Frame1.Controls.Add(Me._OptsTrans_25)
        Me.Frame1.Controls.Add(Me._OptsTrans_24)
        Me.Frame1.Controls.Add(Me._OptsTrans_23)
        Me.Frame1.Controls.Add(Me._OptsTrans_22)
        Me.Frame1.Controls.Add(Me._OptsTrans_21)
        Me.Frame1.Controls.Add(Me._OptsTrans_20)
        Me.Frame1.Controls.Add(Me._OptsTrans_19)
        Me.Frame1.Controls.Add(Me._OptsTrans_14)
        Me.Frame1.Controls.Add(Me._OptsTrans_13)
        Me.Frame1.Controls.Add(Me._OptsTrans_12)
        Me.Frame1.Controls.Add(Me._OptsTrans_11)
        Me.Frame1.Controls.Add(Me._OptsTrans_10)
        Me.Frame1.Controls.Add(Me._OptsTrans_9)
        Me.Frame1.Controls.Add(Me._OptsTrans_8)
        Me.Frame1.Controls.Add(Me._OptsTrans_7)
        Me.Frame1.Controls.Add(Me._OptsTrans_6)
        Me.Frame1.Controls.Add(Me._OptsTrans_5)
        Me.Frame1.Controls.Add(Me._OptsTrans_4)
        Me.Frame1.Controls.Add(Me._OptsTrans_30)
        Me.Frame1.Controls.Add(Me._OptsTrans_18)
        Me.Frame1.Controls.Add(Me._OptsTrans_17)
        Me.Frame1.Controls.Add(Me._OptsTrans_16)
        Me.Frame1.Controls.Add(Me._OptsTrans_15)
        Me.Frame1.Controls.Add(Me._OptsTrans_3)
        Me.Frame1.Controls.Add(Me._OptsTrans_2)
        Me.Frame1.Controls.Add(Me._OptsTrans_1)
        Me.Frame1.Controls.Add(Me._OptsTrans_0)
        Me.Frame1.Controls.Add(Me.lbl)
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(16, 24)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(761, 337)
        Me.Frame1.TabIndex = 3
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "What sample would you like To load?"
        '
        '_OptsTrans_39
        '
        Me._OptsTrans_39.AutoSize = True
        Me._OptsTrans_39.BackColor = System.Drawing.SystemColors.Control
        Me._OptsTrans_39.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptsTrans_39.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptsTrans_39.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptsTrans_39.Location = New System.Drawing.Point(544, 72)
        Me._OptsTrans_39.Name = "_OptsTrans_39"
        Me._OptsTrans_39.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptsTrans_39.Size = New System.Drawing.Size(107, 20)
        Me._OptsTrans_39.TabIndex = 47
        Me._OptsTrans_39.TabStop = True
        Me._OptsTrans_39.Text = "Time Tracking"
        Me._OptsTrans_39.UseVisualStyleBackColor = False
        '
        '_OptsTrans_100
        '
        Me._OptsTrans_100.BackColor = System.Drawing.SystemColors.Control
        Me._OptsTrans_100.Checked = True
        Me._OptsTrans_100.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptsTrans_100.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptsTrans_100.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptsTrans_100.Location = New System.Drawing.Point(520, 176)
        Me._OptsTrans_100.Name = "_OptsTrans_100"
        Me._OptsTrans_100.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptsTrans_100.Size = New System.Drawing.Size(65, 17)
        Me._OptsTrans_100.TabIndex = 45
        Me._OptsTrans_100.TabStop = True
        Me._OptsTrans_100.Text = "Not Set"
        Me._OptsTrans_100.UseVisualStyleBackColor = False
        Me._OptsTrans_100.Visible = False
        '
        '_OptsTrans_38
        '
        Me._OptsTrans_38.BackColor = System.Drawing.SystemColors.Control
        Me._OptsTrans_38.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptsTrans_38.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptsTrans_38.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptsTrans_38.Location = New System.Drawing.Point(136, 256)
        Me._OptsTrans_38.Name = "_OptsTrans_38"
        Me._OptsTrans_38.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptsTrans_38.Size = New System.Drawing.Size(49, 17)
        Me._OptsTrans_38.TabIndex = 42
        Me._OptsTrans_38.TabStop = True
        Me._OptsTrans_38.Text = "Free"
        Me._OptsTrans_38.UseVisualStyleBackColor = False
        Me._OptsTrans_38.Visible = False
        '
        '_OptsTrans_37
        '
        Me._OptsTrans_37.BackColor = System.Drawing.SystemColors.Control
        Me._OptsTrans_37.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptsTrans_37.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptsTrans_37.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptsTrans_37.Location = New System.Drawing.Point(160, 184)
        Me._OptsTrans_37.Name = "_OptsTrans_37"
        Me._OptsTrans_37.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptsTrans_37.Size = New System.Drawing.Size(49, 17)
        Me._OptsTrans_37.TabIndex = 41
        Me._OptsTrans_37.TabStop = True
        Me._OptsTrans_37.Text = "Free"
        Me._OptsTrans_37.UseVisualStyleBackColor = False
        Me._OptsTrans_37.Visible = False
        '
        '_OptsTrans_36
        '
        Me._OptsTrans_36.BackColor = System.Drawing.SystemColors.Control
        Me._OptsTrans_36.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptsTrans_36.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptsTrans_36.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptsTrans_36.Location = New System.Drawing.Point(216, 192)
        Me._OptsTrans_36.Name = "_OptsTrans_36"
        Me._OptsTrans_36.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptsTrans_36.Size = New System.Drawing.Size(49, 17)
        Me._OptsTrans_36.TabIndex = 40
        Me._OptsTrans_36.TabStop = True
        Me._OptsTrans_36.Text = "Free"
        Me._OptsTrans_36.UseVisualStyleBackColor = False
        Me._OptsTrans_36.Visible = False
        '
        '_OptsTrans_35
        '
        Me._OptsTrans_35.AutoSize = True
        Me._OptsTrans_35.BackColor = System.Drawing.SystemColors.Control
        Me._OptsTrans_35.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptsTrans_35.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptsTrans_35.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptsTrans_35.Location = New System.Drawing.Point(544, 131)
        Me._OptsTrans_35.Name = "_OptsTrans_35"
        Me._OptsTrans_35.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptsTrans_35.Size = New System.Drawing.Size(73, 20)
        Me._OptsTrans_35.TabIndex = 39
        Me._OptsTrans_35.TabStop = True
        Me._OptsTrans_35.Text = "Vendors"
        Me._OptsTrans_35.UseVisualStyleBackColor = False
        '
        '_OptsTrans_34
        '
        Me._OptsTrans_34.AutoSize = True
        Me._OptsTrans_34.BackColor = System.Drawing.SystemColors.Control
        Me._OptsTrans_34.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptsTrans_34.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptsTrans_34.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptsTrans_34.Location = New System.Drawing.Point(544, 96)
        Me._OptsTrans_34.Name = "_OptsTrans_34"
        Me._OptsTrans_34.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptsTrans_34.Size = New System.Drawing.Size(127, 20)
        Me._OptsTrans_34.TabIndex = 38
        Me._OptsTrans_34.TabStop = True
        Me._OptsTrans_34.Text = "Transfer Inventory"
        Me._OptsTrans_34.UseVisualStyleBackColor = False
        '
        '_OptsTrans_33
        '
        Me._OptsTrans_33.BackColor = System.Drawing.SystemColors.Control
        Me._OptsTrans_33.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptsTrans_33.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptsTrans_33.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptsTrans_33.Location = New System.Drawing.Point(64, 216)
        Me._OptsTrans_33.Name = "_OptsTrans_33"
        Me._OptsTrans_33.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptsTrans_33.Size = New System.Drawing.Size(49, 17)
        Me._OptsTrans_33.TabIndex = 37
        Me._OptsTrans_33.TabStop = True
        Me._OptsTrans_33.Text = "Free"
        Me._OptsTrans_33.UseVisualStyleBackColor = False
        Me._OptsTrans_33.Visible = False
        '
        '_OptsTrans_32
        '
        Me._OptsTrans_32.BackColor = System.Drawing.SystemColors.Control
        Me._OptsTrans_32.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptsTrans_32.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptsTrans_32.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptsTrans_32.Location = New System.Drawing.Point(40, 232)
        Me._OptsTrans_32.Name = "_OptsTrans_32"
        Me._OptsTrans_32.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptsTrans_32.Size = New System.Drawing.Size(49, 17)
        Me._OptsTrans_32.TabIndex = 36
        Me._OptsTrans_32.TabStop = True
        Me._OptsTrans_32.Text = "Free"
        Me._OptsTrans_32.UseVisualStyleBackColor = False
        Me._OptsTrans_32.Visible = False
        '
        '_OptsTrans_31
        '
        Me._OptsTrans_31.BackColor = System.Drawing.SystemColors.Control
        Me._OptsTrans_31.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptsTrans_31.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptsTrans_31.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptsTrans_31.Location = New System.Drawing.Point(24, 224)
        Me._OptsTrans_31.Name = "_OptsTrans_31"
        Me._OptsTrans_31.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptsTrans_31.Size = New System.Drawing.Size(49, 17)
        Me._OptsTrans_31.TabIndex = 35
        Me._OptsTrans_31.TabStop = True
        Me._OptsTrans_31.Text = "Free"
        Me._OptsTrans_31.UseVisualStyleBackColor = False
        Me._OptsTrans_31.Visible = False
        '
        '_OptsTrans_29
        '
        Me._OptsTrans_29.BackColor = System.Drawing.SystemColors.Control
        Me._OptsTrans_29.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptsTrans_29.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptsTrans_29.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptsTrans_29.Location = New System.Drawing.Point(200, 208)
        Me._OptsTrans_29.Name = "_OptsTrans_29"
        Me._OptsTrans_29.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptsTrans_29.Size = New System.Drawing.Size(49, 17)
        Me._OptsTrans_29.TabIndex = 34
        Me._OptsTrans_29.TabStop = True
        Me._OptsTrans_29.Text = "Free"
        Me._OptsTrans_29.UseVisualStyleBackColor = False
        Me._OptsTrans_29.Visible = False
        '
        '_OptsTrans_28
        '
        Me._OptsTrans_28.BackColor = System.Drawing.SystemColors.Control
        Me._OptsTrans_28.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptsTrans_28.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptsTrans_28.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptsTrans_28.Location = New System.Drawing.Point(152, 192)
        Me._OptsTrans_28.Name = "_OptsTrans_28"
        Me._OptsTrans_28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptsTrans_28.Size = New System.Drawing.Size(49, 17)
        Me._OptsTrans_28.TabIndex = 33
        Me._OptsTrans_28.TabStop = True
        Me._OptsTrans_28.Text = "Free"
        Me._OptsTrans_28.UseVisualStyleBackColor = False
        Me._OptsTrans_28.Visible = False
        '
        '_OptsTrans_27
        '
        Me._OptsTrans_27.BackColor = System.Drawing.SystemColors.Control
        Me._OptsTrans_27.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptsTrans_27.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptsTrans_27.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptsTrans_27.Location = New System.Drawing.Point(272, 224)
        Me._OptsTrans_27.Name = "_OptsTrans_27"
        Me._OptsTrans_27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptsTrans_27.Size = New System.Drawing.Size(49, 17)
        Me._OptsTrans_27.TabIndex = 32
        Me._OptsTrans_27.TabStop = True
        Me._OptsTrans_27.Text = "Free"
        Me._OptsTrans_27.UseVisualStyleBackColor = False
        Me._OptsTrans_27.Visible = False
        '
        '_OptsTrans_26
        '
        Me._OptsTrans_26.BackColor = System.Drawing.SystemColors.Control
        Me._OptsTrans_26.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptsTrans_26.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptsTrans_26.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptsTrans_26.Location = New System.Drawing.Point(376, 232)
        Me._OptsTrans_26.Name = "_OptsTrans_26"
        Me._OptsTrans_26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptsTrans_26.Size = New System.Drawing.Size(49, 17)
        Me._OptsTrans_26.TabIndex = 31
        Me._OptsTrans_26.TabStop = True
        Me._OptsTrans_26.Text = "Free"
        Me._OptsTrans_26.UseVisualStyleBackColor = False
        Me._OptsTrans_26.Visible = False
        '
        '_OptsTrans_25
        '
        Me._OptsTrans_25.BackColor = System.Drawing.SystemColors.Control
        Me._OptsTrans_25.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptsTrans_25.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptsTrans_25.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptsTrans_25.Location = New System.Drawing.Point(376, 200)
        Me._OptsTrans_25.Name = "_OptsTrans_25"
        Me._OptsTrans_25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptsTrans_25.Size = New System.Drawing.Size(49, 17)
        Me._OptsTrans_25.TabIndex = 30
        Me._OptsTrans_25.TabStop = True
        Me._OptsTrans_25.Text = "Free"
        Me._OptsTrans_25.UseVisualStyleBackColor = False
        Me._OptsTrans_25.Visible = False
        '
        '_OptsTrans_24
        '
        Me._OptsTrans_24.BackColor = System.Drawing.SystemColors.Control
        Me._OptsTrans_24.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptsTrans_24.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptsTrans_24.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptsTrans_24.Location = New System.Drawing.Point(544, 152)
        Me._OptsTrans_24.Name = "_OptsTrans_24"
        Me._OptsTrans_24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptsTrans_24.Size = New System.Drawing.Size(49, 17)
        Me._OptsTrans_24.TabIndex = 29
        Me._OptsTrans_24.TabStop = True
        Me._OptsTrans_24.Text = "Free"
        Me._OptsTrans_24.UseVisualStyleBackColor = False
        Me._OptsTrans_24.Visible = False
        '
        '_OptsTrans_23
        '
        Me._OptsTrans_23.BackColor = System.Drawing.SystemColors.Control
        Me._OptsTrans_23.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptsTrans_23.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptsTrans_23.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptsTrans_23.Location = New System.Drawing.Point(240, 184)
        Me._OptsTrans_23.Name = "_OptsTrans_23"
        Me._OptsTrans_23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptsTrans_23.Size = New System.Drawing.Size(49, 17)
        Me._OptsTrans_23.TabIndex = 28
        Me._OptsTrans_23.TabStop = True
        Me._OptsTrans_23.Text = "Free"
        Me._OptsTrans_23.UseVisualStyleBackColor = False
        Me._OptsTrans_23.Visible = False
        '
        '_OptsTrans_22
        '
        Me._OptsTrans_22.BackColor = System.Drawing.SystemColors.Control
        Me._OptsTrans_22.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptsTrans_22.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptsTrans_22.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptsTrans_22.Location = New System.Drawing.Point(168, 168)
        Me._OptsTrans_22.Name = "_OptsTrans_22"
        Me._OptsTrans_22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptsTrans_22.Size = New System.Drawing.Size(49, 17)
        Me._OptsTrans_22.TabIndex = 27
        Me._OptsTrans_22.TabStop = True
        Me._OptsTrans_22.Text = "Free"
        Me._OptsTrans_22.UseVisualStyleBackColor = False
        Me._OptsTrans_22.Visible = False
        '
        '_OptsTrans_21
        '
        Me._OptsTrans_21.AutoSize = True
        Me._OptsTrans_21.BackColor = System.Drawing.SystemColors.Control
        Me._OptsTrans_21.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptsTrans_21.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptsTrans_21.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptsTrans_21.Location = New System.Drawing.Point(384, 72)
        Me._OptsTrans_21.Name = "_OptsTrans_21"
        Me._OptsTrans_21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptsTrans_21.Size = New System.Drawing.Size(141, 20)
        Me._OptsTrans_21.TabIndex = 26
        Me._OptsTrans_21.TabStop = True
        Me._OptsTrans_21.Text = "Bill Payment Check"
        Me._OptsTrans_21.UseVisualStyleBackColor = False
        '
        '_OptsTrans_20
        '
        Me._OptsTrans_20.AutoSize = True
        Me._OptsTrans_20.BackColor = System.Drawing.SystemColors.Control
        Me._OptsTrans_20.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptsTrans_20.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptsTrans_20.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptsTrans_20.Location = New System.Drawing.Point(384, 48)
        Me._OptsTrans_20.Name = "_OptsTrans_20"
        Me._OptsTrans_20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptsTrans_20.Size = New System.Drawing.Size(63, 20)
        Me._OptsTrans_20.TabIndex = 25
        Me._OptsTrans_20.TabStop = True
        Me._OptsTrans_20.Text = "Check"
        Me._OptsTrans_20.UseVisualStyleBackColor = False
        '
        '_OptsTrans_19
        '
        Me._OptsTrans_19.BackColor = System.Drawing.SystemColors.Control
        Me._OptsTrans_19.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptsTrans_19.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptsTrans_19.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptsTrans_19.Location = New System.Drawing.Point(80, 248)
        Me._OptsTrans_19.Name = "_OptsTrans_19"
        Me._OptsTrans_19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptsTrans_19.Size = New System.Drawing.Size(49, 17)
        Me._OptsTrans_19.TabIndex = 24
        Me._OptsTrans_19.TabStop = True
        Me._OptsTrans_19.Text = "Free"
        Me._OptsTrans_19.UseVisualStyleBackColor = False
        Me._OptsTrans_19.Visible = False
        '
        '_OptsTrans_14
        '
        Me._OptsTrans_14.BackColor = System.Drawing.SystemColors.Control
        Me._OptsTrans_14.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptsTrans_14.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptsTrans_14.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptsTrans_14.Location = New System.Drawing.Point(128, 184)
        Me._OptsTrans_14.Name = "_OptsTrans_14"
        Me._OptsTrans_14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptsTrans_14.Size = New System.Drawing.Size(49, 17)
        Me._OptsTrans_14.TabIndex = 23
        Me._OptsTrans_14.TabStop = True
        Me._OptsTrans_14.Text = "Free"
        Me._OptsTrans_14.UseVisualStyleBackColor = False
        Me._OptsTrans_14.Visible = False
        '
        '_OptsTrans_13
        '
        Me._OptsTrans_13.BackColor = System.Drawing.SystemColors.Control
        Me._OptsTrans_13.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptsTrans_13.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptsTrans_13.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptsTrans_13.Location = New System.Drawing.Point(216, 224)
        Me._OptsTrans_13.Name = "_OptsTrans_13"
        Me._OptsTrans_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptsTrans_13.Size = New System.Drawing.Size(49, 17)
        Me._OptsTrans_13.TabIndex = 22
        Me._OptsTrans_13.TabStop = True
        Me._OptsTrans_13.Text = "Free"
        Me._OptsTrans_13.UseVisualStyleBackColor = False
        Me._OptsTrans_13.Visible = False
        '
        '_OptsTrans_12
        '
        Me._OptsTrans_12.BackColor = System.Drawing.SystemColors.Control
        Me._OptsTrans_12.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptsTrans_12.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptsTrans_12.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptsTrans_12.Location = New System.Drawing.Point(456, 200)
        Me._OptsTrans_12.Name = "_OptsTrans_12"
        Me._OptsTrans_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptsTrans_12.Size = New System.Drawing.Size(49, 17)
        Me._OptsTrans_12.TabIndex = 21
        Me._OptsTrans_12.TabStop = True
        Me._OptsTrans_12.Text = "Free"
        Me._OptsTrans_12.UseVisualStyleBackColor = False
        Me._OptsTrans_12.Visible = False
        '
        '_OptsTrans_11
        '
        Me._OptsTrans_11.BackColor = System.Drawing.SystemColors.Control
        Me._OptsTrans_11.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptsTrans_11.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptsTrans_11.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptsTrans_11.Location = New System.Drawing.Point(456, 216)
        Me._OptsTrans_11.Name = "_OptsTrans_11"
        Me._OptsTrans_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptsTrans_11.Size = New System.Drawing.Size(49, 17)
        Me._OptsTrans_11.TabIndex = 20
        Me._OptsTrans_11.TabStop = True
        Me._OptsTrans_11.Text = "Free"
        Me._OptsTrans_11.UseVisualStyleBackColor = False
        Me._OptsTrans_11.Visible = False
        '
        '_OptsTrans_10
        '
        Me._OptsTrans_10.BackColor = System.Drawing.SystemColors.Control
        Me._OptsTrans_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptsTrans_10.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptsTrans_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptsTrans_10.Location = New System.Drawing.Point(536, 200)
        Me._OptsTrans_10.Name = "_OptsTrans_10"
        Me._OptsTrans_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptsTrans_10.Size = New System.Drawing.Size(49, 17)
        Me._OptsTrans_10.TabIndex = 19
        Me._OptsTrans_10.TabStop = True
        Me._OptsTrans_10.Text = "Free"
        Me._OptsTrans_10.UseVisualStyleBackColor = False
        Me._OptsTrans_10.Visible = False
        '
        '_OptsTrans_9
        '
        Me._OptsTrans_9.BackColor = System.Drawing.SystemColors.Control
        Me._OptsTrans_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptsTrans_9.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptsTrans_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptsTrans_9.Location = New System.Drawing.Point(512, 216)
        Me._OptsTrans_9.Name = "_OptsTrans_9"
        Me._OptsTrans_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptsTrans_9.Size = New System.Drawing.Size(49, 17)
        Me._OptsTrans_9.TabIndex = 18
        Me._OptsTrans_9.TabStop = True
        Me._OptsTrans_9.Text = "Free"
        Me._OptsTrans_9.UseVisualStyleBackColor = False
        Me._OptsTrans_9.Visible = False
        '
        '_OptsTrans_8
        '
        Me._OptsTrans_8.BackColor = System.Drawing.SystemColors.Control
        Me._OptsTrans_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptsTrans_8.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptsTrans_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptsTrans_8.Location = New System.Drawing.Point(600, 208)
        Me._OptsTrans_8.Name = "_OptsTrans_8"
        Me._OptsTrans_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptsTrans_8.Size = New System.Drawing.Size(49, 17)
        Me._OptsTrans_8.TabIndex = 17
        Me._OptsTrans_8.TabStop = True
        Me._OptsTrans_8.Text = "Free"
        Me._OptsTrans_8.UseVisualStyleBackColor = False
        Me._OptsTrans_8.Visible = False
        '
        '_OptsTrans_7
        '
        Me._OptsTrans_7.BackColor = System.Drawing.SystemColors.Control
        Me._OptsTrans_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptsTrans_7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptsTrans_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptsTrans_7.Location = New System.Drawing.Point(552, 224)
        Me._OptsTrans_7.Name = "_OptsTrans_7"
        Me._OptsTrans_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptsTrans_7.Size = New System.Drawing.Size(49, 17)
        Me._OptsTrans_7.TabIndex = 16
        Me._OptsTrans_7.TabStop = True
        Me._OptsTrans_7.Text = "Free"
        Me._OptsTrans_7.UseVisualStyleBackColor = False
        Me._OptsTrans_7.Visible = False
        '
        '_OptsTrans_6
        '
        Me._OptsTrans_6.AutoSize = True
        Me._OptsTrans_6.BackColor = System.Drawing.SystemColors.Control
        Me._OptsTrans_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptsTrans_6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptsTrans_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptsTrans_6.Location = New System.Drawing.Point(24, 200)
        Me._OptsTrans_6.Name = "_OptsTrans_6"
        Me._OptsTrans_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptsTrans_6.Size = New System.Drawing.Size(138, 20)
        Me._OptsTrans_6.TabIndex = 15
        Me._OptsTrans_6.TabStop = True
        Me._OptsTrans_6.Text = "Statement Charges"
        Me._OptsTrans_6.UseVisualStyleBackColor = False
        '
        '_OptsTrans_5
        '
        Me._OptsTrans_5.AutoSize = True
        Me._OptsTrans_5.BackColor = System.Drawing.SystemColors.Control
        Me._OptsTrans_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptsTrans_5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptsTrans_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptsTrans_5.Location = New System.Drawing.Point(24, 176)
        Me._OptsTrans_5.Name = "_OptsTrans_5"
        Me._OptsTrans_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptsTrans_5.Size = New System.Drawing.Size(100, 20)
        Me._OptsTrans_5.TabIndex = 14
        Me._OptsTrans_5.TabStop = True
        Me._OptsTrans_5.Text = "Credit Memo"
        Me._OptsTrans_5.UseVisualStyleBackColor = False
        '
        '_OptsTrans_4
        '
        Me._OptsTrans_4.AutoSize = True
        Me._OptsTrans_4.BackColor = System.Drawing.SystemColors.Control
        Me._OptsTrans_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptsTrans_4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptsTrans_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptsTrans_4.Location = New System.Drawing.Point(24, 126)
        Me._OptsTrans_4.Name = "_OptsTrans_4"
        Me._OptsTrans_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptsTrans_4.Size = New System.Drawing.Size(78, 20)
        Me._OptsTrans_4.TabIndex = 13
        Me._OptsTrans_4.TabStop = True
        Me._OptsTrans_4.Text = "Estimate"
        Me._OptsTrans_4.UseVisualStyleBackColor = False
        '
        '_OptsTrans_30
        '
        Me._OptsTrans_30.AutoSize = True
        Me._OptsTrans_30.BackColor = System.Drawing.SystemColors.Control
        Me._OptsTrans_30.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptsTrans_30.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptsTrans_30.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptsTrans_30.Location = New System.Drawing.Point(544, 48)
        Me._OptsTrans_30.Name = "_OptsTrans_30"
        Me._OptsTrans_30.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptsTrans_30.Size = New System.Drawing.Size(102, 20)
        Me._OptsTrans_30.TabIndex = 12
        Me._OptsTrans_30.TabStop = True
        Me._OptsTrans_30.Text = "Journal Entry"
        Me._OptsTrans_30.UseVisualStyleBackColor = False
        '
        '_OptsTrans_18
        '
        Me._OptsTrans_18.AutoSize = True
        Me._OptsTrans_18.BackColor = System.Drawing.SystemColors.Control
        Me._OptsTrans_18.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptsTrans_18.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptsTrans_18.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptsTrans_18.Location = New System.Drawing.Point(216, 120)
        Me._OptsTrans_18.Name = "_OptsTrans_18"
        Me._OptsTrans_18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptsTrans_18.Size = New System.Drawing.Size(136, 20)
        Me._OptsTrans_18.TabIndex = 11
        Me._OptsTrans_18.TabStop = True
        Me._OptsTrans_18.Text = "Credit Card Charge"
        Me._OptsTrans_18.UseVisualStyleBackColor = False
        '
        '_OptsTrans_17
        '
        Me._OptsTrans_17.AutoSize = True
        Me._OptsTrans_17.BackColor = System.Drawing.SystemColors.Control
        Me._OptsTrans_17.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptsTrans_17.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptsTrans_17.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptsTrans_17.Location = New System.Drawing.Point(216, 96)
        Me._OptsTrans_17.Name = "_OptsTrans_17"
        Me._OptsTrans_17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptsTrans_17.Size = New System.Drawing.Size(104, 20)
        Me._OptsTrans_17.TabIndex = 10
        Me._OptsTrans_17.TabStop = True
        Me._OptsTrans_17.Text = "Vendor Credit"
        Me._OptsTrans_17.UseVisualStyleBackColor = False
        '
        '_OptsTrans_16
        '
        Me._OptsTrans_16.AutoSize = True
        Me._OptsTrans_16.BackColor = System.Drawing.SystemColors.Control
        Me._OptsTrans_16.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptsTrans_16.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptsTrans_16.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptsTrans_16.Location = New System.Drawing.Point(216, 72)
        Me._OptsTrans_16.Name = "_OptsTrans_16"
        Me._OptsTrans_16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptsTrans_16.Size = New System.Drawing.Size(117, 20)
        Me._OptsTrans_16.TabIndex = 8
        Me._OptsTrans_16.TabStop = True
        Me._OptsTrans_16.Text = "Purchase Order"
        Me._OptsTrans_16.UseVisualStyleBackColor = False
        '
        '_OptsTrans_15
        '
        Me._OptsTrans_15.AutoSize = True
        Me._OptsTrans_15.BackColor = System.Drawing.SystemColors.Control
        Me._OptsTrans_15.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptsTrans_15.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptsTrans_15.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptsTrans_15.Location = New System.Drawing.Point(216, 48)
        Me._OptsTrans_15.Name = "_OptsTrans_15"
        Me._OptsTrans_15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptsTrans_15.Size = New System.Drawing.Size(44, 20)
        Me._OptsTrans_15.TabIndex = 7
        Me._OptsTrans_15.TabStop = True
        Me._OptsTrans_15.Text = "Bill"
        Me._OptsTrans_15.UseVisualStyleBackColor = False
        '
        '_OptsTrans_3
        '
        Me._OptsTrans_3.AutoSize = True
        Me._OptsTrans_3.BackColor = System.Drawing.SystemColors.Control
        Me._OptsTrans_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptsTrans_3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptsTrans_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptsTrans_3.Location = New System.Drawing.Point(24, 152)
        Me._OptsTrans_3.Name = "_OptsTrans_3"
        Me._OptsTrans_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptsTrans_3.Size = New System.Drawing.Size(127, 20)
        Me._OptsTrans_3.TabIndex = 6
        Me._OptsTrans_3.TabStop = True
        Me._OptsTrans_3.Text = "Receive Payment"
        Me._OptsTrans_3.UseVisualStyleBackColor = False
        '
        '_OptsTrans_2
        '
        Me._OptsTrans_2.AutoSize = True
        Me._OptsTrans_2.BackColor = System.Drawing.SystemColors.Control
        Me._OptsTrans_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptsTrans_2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptsTrans_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptsTrans_2.Location = New System.Drawing.Point(24, 104)
        Me._OptsTrans_2.Name = "_OptsTrans_2"
        Me._OptsTrans_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptsTrans_2.Size = New System.Drawing.Size(95, 20)
        Me._OptsTrans_2.TabIndex = 5
        Me._OptsTrans_2.TabStop = True
        Me._OptsTrans_2.Text = "Sales Order"
        Me._OptsTrans_2.UseVisualStyleBackColor = False
        '
        '_OptsTrans_1
        '
        Me._OptsTrans_1.AutoSize = True
        Me._OptsTrans_1.BackColor = System.Drawing.SystemColors.Control
        Me._OptsTrans_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptsTrans_1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptsTrans_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptsTrans_1.Location = New System.Drawing.Point(24, 80)
        Me._OptsTrans_1.Name = "_OptsTrans_1"
        Me._OptsTrans_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptsTrans_1.Size = New System.Drawing.Size(107, 20)
        Me._OptsTrans_1.TabIndex = 4
        Me._OptsTrans_1.TabStop = True
        Me._OptsTrans_1.Text = "Sales Receipt"
        Me._OptsTrans_1.UseVisualStyleBackColor = False
        '
        '_OptsTrans_0
        '
        Me._OptsTrans_0.AutoSize = True
        Me._OptsTrans_0.BackColor = System.Drawing.SystemColors.Control
        Me._OptsTrans_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptsTrans_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptsTrans_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptsTrans_0.Location = New System.Drawing.Point(24, 56)
        Me._OptsTrans_0.Name = "_OptsTrans_0"
        Me._OptsTrans_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptsTrans_0.Size = New System.Drawing.Size(65, 20)
        Me._OptsTrans_0.TabIndex = 0
        Me._OptsTrans_0.TabStop = True
        Me._OptsTrans_0.Text = "Invoice"
        Me._OptsTrans_0.UseVisualStyleBackColor = False
        '
        'lbl
        '
        Me.lbl.AutoSize = True
        Me.lbl.BackColor = System.Drawing.SystemColors.Control
        Me.lbl.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl.Location = New System.Drawing.Point(16, 280)
        Me.lbl.Name = "lbl"
        Me.lbl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl.Size = New System.Drawing.Size(703, 32)
        Me.lbl.TabIndex = 46
        Me.lbl.Text = resources.GetString("lbl.Text")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(24, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(532, 16)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Accounts Receivables          Accounts Payables         Bank                               Other"
        '
        'lblCopyRight
        '
        Me.lblCopyRight.BackColor = System.Drawing.SystemColors.Control
        Me.lblCopyRight.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCopyRight.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCopyRight.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCopyRight.Location = New System.Drawing.Point(8, 440)
        Me.lblCopyRight.Name = "lblCopyRight"
        Me.lblCopyRight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCopyRight.Size = New System.Drawing.Size(617, 17)
        Me.lblCopyRight.TabIndex = 2
        Me.lblCopyRight.Text = "CopyRight 2010 LorveTor Corp. Anytown, USA. All Rights Reserved."
        '
        'lblMsg
        '
        Me.lblMsg.BackColor = System.Drawing.SystemColors.Control
        Me.lblMsg.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMsg.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMsg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMsg.Location = New System.Drawing.Point(8, 392)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMsg.Size = New System.Drawing.Size(737, 25)
        Me.lblMsg.TabIndex = 1
        '
        'frmLoadSamples
        '
        Me.AcceptButton = Me.cmdLoadAndReturn
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(901, 472)
        Me.Controls.Add(Me.cmdLoadAndReturn)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.lblCopyRight)
        Me.Controls.Add(Me.lblMsg)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 30)
        Me.Name = "frmLoadSamples"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "TransImporter Load Samples"
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
