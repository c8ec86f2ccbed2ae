' Stands in for Windows' Notepad, the text viewer the program starts by name ("Notepad <file>", as
' Help > See Log does with the log viewer set to NotePad), which this machine lacks. It shows the
' text file it is given, read-only, in a window of its own until that window is closed. As Notepad
' does, it takes the rest of its command line as the one file name, written as Windows writes it
' (MONO_IOMAP=all, which .ci/start sets, lets the backslashes stand).
Imports System.Windows.Forms

Module Notepad
    Sub Main()
        Dim Fn As String = Microsoft.VisualBasic.Interaction.Command().Trim().Trim(""""c)
        Dim Viewer As New Form With {.Text = Path.GetFileName(Fn.Replace("\", "/")) & " - Notepad", .Width = 900, .Height = 600}
        Viewer.Controls.Add(New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both, .WordWrap = False,
                                              .Dock = DockStyle.Fill, .Text = File.ReadAllText(Fn)})
        Application.Run(Viewer)
    End Sub
End Module
