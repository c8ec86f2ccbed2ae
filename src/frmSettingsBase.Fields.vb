Option Strict Off
Option Explicit On

Partial Class frmSettingsBase

    ' Set by the first Load of this form instance.
    Private cc As Boolean

    ' Delimiter of delimited input files. Blank lets GetDLM find a tab or a comma in the line;
    ' [TAB] stands for a tab.
    Public WithEvents cboDLM As System.Windows.Forms.ComboBox
    Public WithEvents lblDLM As System.Windows.Forms.Label

    ''' <summary>
    ''' Puts the delimiter choice beside the other file reading options on the first page.
    ''' </summary>
    Private Sub AddDLMCtls()
        cboDLM = New System.Windows.Forms.ComboBox With {.Name = "cboDLM", .Tag = "cboDLM", .Font = chkUseExcelForCSV.Font,
            .Location = New System.Drawing.Point(212, 344), .Size = New System.Drawing.Size(60, 22)}
        cboDLM.Items.AddRange(New Object() {"", ",", "[TAB]", ";", "|"})
        lblDLM = New System.Windows.Forms.Label With {.Name = "lblDLM", .Text = "Delimiter", .Font = chkUseExcelForCSV.Font,
            .Location = New System.Drawing.Point(155, 347), .Size = New System.Drawing.Size(55, 17), .TextAlign = System.Drawing.ContentAlignment.TopRight}
        ToolTip1.SetToolTip(cboDLM, "Delimiter of the input file; blank finds a tab or a comma in each line, [TAB] is a tab")
        _fraBase_1.Controls.Add(lblDLM)
        _fraBase_1.Controls.Add(cboDLM)
    End Sub

End Class
