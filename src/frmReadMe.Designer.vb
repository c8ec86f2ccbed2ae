<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReadMe
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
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
    Public WithEvents lstReadMe As System.Windows.Forms.ListBox
    Public WithEvents cmdDeclined As System.Windows.Forms.Button
    Public WithEvents cmdAccept As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReadMe))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.lstReadMe = New System.Windows.Forms.ListBox()
        Me.cmdDeclined = New System.Windows.Forms.Button()
        Me.cmdAccept = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lstReadMe
        '
        Me.lstReadMe.BackColor = System.Drawing.SystemColors.Window
        Me.lstReadMe.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstReadMe.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstReadMe.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstReadMe.ItemHeight = 14
        Me.lstReadMe.Location = New System.Drawing.Point(8, 24)
        Me.lstReadMe.Name = "lstReadMe"
        Me.lstReadMe.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstReadMe.Size = New System.Drawing.Size(593, 326)
        Me.lstReadMe.TabIndex = 2
        '
        'cmdDeclined
        '
        Me.cmdDeclined.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDeclined.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDeclined.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDeclined.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDeclined.Location = New System.Drawing.Point(616, 136)
        Me.cmdDeclined.Name = "cmdDeclined"
        Me.cmdDeclined.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDeclined.Size = New System.Drawing.Size(57, 41)
        Me.cmdDeclined.TabIndex = 1
        Me.cmdDeclined.Text = "Declined"
        Me.cmdDeclined.UseVisualStyleBackColor = False
        '
        'cmdAccept
        '
        Me.cmdAccept.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAccept.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAccept.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAccept.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAccept.Location = New System.Drawing.Point(616, 72)
        Me.cmdAccept.Name = "cmdAccept"
        Me.cmdAccept.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAccept.Size = New System.Drawing.Size(57, 41)
        Me.cmdAccept.TabIndex = 0
        Me.cmdAccept.Text = "Accept"
        Me.cmdAccept.UseVisualStyleBackColor = False
        '
        'frmReadMe
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(685, 363)
        Me.Controls.Add(Me.lstReadMe)
        Me.Controls.Add(Me.cmdDeclined)
        Me.Controls.Add(Me.cmdAccept)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Name = "frmReadMe"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "Form1"
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
