' Stands in for the VB6 compatibility library (Microsoft.VisualBasic.Compatibility.VB6: FileListBox,
' DirListBox, ToolStripMenuItemArray, FixedLengthString, FormShowConstants and the Support functions),
' which can't be had here. Only the members the program calls, over Windows Forms and System.IO.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Text.RegularExpressions
Imports System.Windows.Forms

Namespace Microsoft.VisualBasic.Compatibility.VB6

    ''' <summary>A list box of the files in Path that match Pattern ("*.csv", or several as "*.csv;*.txt").</summary>
    Public Class FileListBox
        Inherits ListBox

        Private mPath As String = System.IO.Directory.GetCurrentDirectory()
        Private mPattern As String = "*.*"

        ''' <summary>The folder listed, without a trailing separator except at a root. A folder that
        ''' does not exist raises error 76 (Path not found). Like Pattern, set to the value it has
        ''' (the same folder), it leaves the list as it is: only Refresh reads the folder again.</summary>
        Public Property Path As String
            Get
                Return mPath
            End Get
            Set(value As String)
                value = FolderName(value)
                If Not System.IO.Directory.Exists(value) Then Throw New System.IO.DirectoryNotFoundException("Path not found: " & value)
                If String.Equals(value, mPath, StringComparison.OrdinalIgnoreCase) Then Return
                mPath = value
                FillList()
            End Set
        End Property

        Public Property Pattern As String
            Get
                Return mPattern
            End Get
            Set(value As String)
                If value = mPattern Then Return
                mPattern = value
                FillList()
            End Set
        End Property

        ''' <summary>The selected file's name. Set to a folder, it sets Path; to a name with wildcards
        ''' (after an optional folder), Pattern; to a file name, it selects that file.</summary>
        Public Property FileName As String
            Get
                If SelectedIndex < 0 Then Return ""
                Return GetItemText(Items(SelectedIndex))
            End Get
            Set(value As String)
                If System.IO.Directory.Exists(value) Then Path = value : Return
                Dim Cut As Integer = Math.Max(value.LastIndexOf("\"c), value.LastIndexOf("/"c))
                If Cut >= 0 Then Path = value.Substring(0, Cut + 1)
                Dim Name As String = value.Substring(Cut + 1)
                If Name.IndexOfAny({"*"c, "?"c}) >= 0 Then
                    Pattern = Name
                ElseIf Name <> "" Then
                    Dim i As Integer = FindStringExact(Name)
                    If i >= 0 Then ClearSelected() : SetSelected(i, True)
                End If
            End Set
        End Property

        ''' <summary>Reads the folder again when the program calls it; Mono's own calls of Control.Refresh
        ''' (enabling the control, RefreshItems), which Windows Forms does not make, leave the list as it is.</summary>
        Public Shadows Sub Refresh()
            FillList()
            MyBase.Refresh()
        End Sub

        ' The list is rebuilt only when the files differ; files still there stay selected.
        Private Sub FillList()
            Dim Names As New List(Of String)
            Dim Patterns As New List(Of Regex)
            For Each P As String In mPattern.Split(";"c)
                P = P.Trim()
                If P = "*" OrElse P = "*.*" Then P = "*"
                If P <> "" Then Patterns.Add(New Regex("^" & Regex.Escape(P).Replace("\*", ".*").Replace("\?", ".") & "$", RegexOptions.IgnoreCase))
            Next
            For Each F As System.IO.FileInfo In New System.IO.DirectoryInfo(mPath).GetFiles()
                If (F.Attributes And (System.IO.FileAttributes.Hidden Or System.IO.FileAttributes.System)) <> 0 Then Continue For
                If Patterns.Exists(Function(R) R.IsMatch(F.Name)) Then Names.Add(F.Name)
            Next
            Names.Sort(StringComparer.OrdinalIgnoreCase)
            If Names.SequenceEqual(Items.Cast(Of Object).Select(Function(o) GetItemText(o))) Then Return
            Dim Selected As New List(Of String)(SelectedItems.Cast(Of Object).Select(Function(o) GetItemText(o)))
            BeginUpdate()
            Items.Clear()
            Items.AddRange(Names.ToArray())
            For Each S As String In Selected
                Dim i As Integer = Names.IndexOf(S)
                If i >= 0 AndAlso SelectionMode <> SelectionMode.None Then SetSelected(i, True)
            Next
            EndUpdate()
        End Sub
    End Class

    ''' <summary>A list box of the folders inside Path.</summary>
    Public Class DirListBox
        Inherits ListBox

        Private mPath As String = System.IO.Directory.GetCurrentDirectory()

        Public Property Path As String
            Get
                Return mPath
            End Get
            Set(value As String)
                value = FolderName(value)
                If Not System.IO.Directory.Exists(value) Then Throw New System.IO.DirectoryNotFoundException("Path not found: " & value)
                mPath = value
                Dim Names As New List(Of String)(New System.IO.DirectoryInfo(value).GetDirectories().Select(Function(D) D.Name))
                Names.Sort(StringComparer.OrdinalIgnoreCase)
                Items.Clear()
                Items.AddRange(Names.ToArray())
            End Set
        End Property
    End Class

    ''' <summary>Menu items used as one control array: Click is raised with the clicked item as sender.</summary>
    Public Class ToolStripMenuItemArray
        Inherits Component
        Implements ISupportInitialize, IEnumerable

        Private ReadOnly Items As New SortedDictionary(Of Short, ToolStripMenuItem)

        Public Event Click As EventHandler

        Public Sub New()
        End Sub

        Public Sub New(Container As IContainer)
            Container.Add(Me)
        End Sub

        Public Sub SetIndex(Item As ToolStripMenuItem, Index As Short)
            Items(Index) = Item
            RemoveHandler Item.Click, AddressOf ItemClick
            AddHandler Item.Click, AddressOf ItemClick
        End Sub

        Public Function GetIndex(Item As ToolStripMenuItem) As Short
            For Each Pair As KeyValuePair(Of Short, ToolStripMenuItem) In Items
                If Pair.Value Is Item Then Return Pair.Key
            Next
            Throw New ArgumentException("The item is not part of this control array.")
        End Function

        Default Public ReadOnly Property Item(Index As Short) As ToolStripMenuItem
            Get
                Return Items(Index)
            End Get
        End Property

        Public ReadOnly Property Count As Short
            Get
                Return CShort(Items.Count)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Items.Values.GetEnumerator()
        End Function

        Private Sub ItemClick(sender As Object, e As EventArgs)
            RaiseEvent Click(sender, e)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>A string that always holds exactly MaxChars characters: padded with spaces, or cut.</summary>
    Public Class FixedLengthString
        Private ReadOnly MaxChars As Integer
        Private mValue As String

        Public Sub New(MaxChars As Integer)
            Me.MaxChars = MaxChars
            mValue = New String(" "c, MaxChars)
        End Sub

        Public Property Value As String
            Get
                Return mValue
            End Get
            Set(value As String)
                If value Is Nothing Then value = ""
                mValue = If(value.Length >= MaxChars, value.Substring(0, MaxChars), value.PadRight(MaxChars))
            End Set
        End Property

        Public Overrides Function ToString() As String
            Return mValue
        End Function
    End Class

    Public Enum FormShowConstants
        Modeless = 0
        Modal = 1
    End Enum

    Public Module Support
        Private ReadOnly ItemDataTable As New System.Runtime.CompilerServices.ConditionalWeakTable(Of Control, Dictionary(Of Integer, Integer))

        ''' <summary>VB's Format; text that reads as a number (also "&amp;h1F") is formatted as that number.</summary>
        Public Function Format(Expression As Object, Optional Style As String = "") As String
            If TypeOf Expression Is String AndAlso Information.IsNumeric(Expression) Then Expression = CDbl(Expression)
            Return Strings.Format(Expression, Style)
        End Function

        Public Function GetItemData(LB As ListBox, Index As Integer) As Integer
            Return ItemDataOf(LB, LB.Items.Count, Index)
        End Function

        Public Function GetItemData(CB As ComboBox, Index As Integer) As Integer
            Return ItemDataOf(CB, CB.Items.Count, Index)
        End Function

        Public Sub SetItemData(LB As ListBox, Index As Integer, ItemData As Integer)
            ItemDataOf(LB, LB.Items.Count, Index) = ItemData
        End Sub

        Public Sub SetItemData(CB As ComboBox, Index As Integer, ItemData As Integer)
            ItemDataOf(CB, CB.Items.Count, Index) = ItemData
        End Sub

        ' The number kept with item Index of a list; 0 until set. An index outside the list raises an error.
        Private Property ItemDataOf(Ctl As Control, Count As Integer, Index As Integer) As Integer
            Get
                If Index < 0 OrElse Index >= Count Then Throw New ArgumentOutOfRangeException("Index")
                Dim Value As Integer
                ItemDataTable.GetOrCreateValue(Ctl).TryGetValue(Index, Value)
                Return Value
            End Get
            Set(value As Integer)
                If Index < 0 OrElse Index >= Count Then Throw New ArgumentOutOfRangeException("Index")
                ItemDataTable.GetOrCreateValue(Ctl)(Index) = value
            End Set
        End Property

        Public Function GetItemString(LB As ListBox, Index As Integer) As String
            Return LB.GetItemText(LB.Items(Index))
        End Function

        Public Function GetItemString(CB As ComboBox, Index As Integer) As String
            Return CB.GetItemText(CB.Items(Index))
        End Function

        Public Function FontChangeBold(CurrentFont As Font, Bold As Boolean) As Font
            Return New Font(CurrentFont, If(Bold, CurrentFont.Style Or FontStyle.Bold, CurrentFont.Style And Not FontStyle.Bold))
        End Function

        Public Sub SendKeys(Keys As String, Optional Wait As Boolean = False)
            If Wait Then
                System.Windows.Forms.SendKeys.SendWait(Keys)
            Else
                System.Windows.Forms.SendKeys.Send(Keys)
            End If
        End Sub
    End Module

    Friend Module PathNames
        ' "C:\Data\" gives "C:\Data"; a root ("C:\", "/") keeps its separator.
        Friend Function FolderName(Folder As String) As String
            Do While Folder.Length > 1 AndAlso (Folder.EndsWith("\") OrElse Folder.EndsWith("/")) AndAlso Not (Folder.Length = 3 AndAlso Folder(1) = ":"c)
                Folder = Folder.Substring(0, Folder.Length - 1)
            Loop
            Return Folder
        End Function
    End Module

End Namespace
