' A help form that shows guidance on tabs, removes tabs whose captions mark them as hidden, and
' opens web pages or the working folder when certain labels are double-clicked. Both
' Logical_Form_Load and the Load handler build the group-box and label control arrays while
' iniRead is False.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports VB = Microsoft.VisualBasic
Friend Class frmGettingHelp
    Inherits System.Windows.Forms.Form
	
    Private iniRead As Boolean
    Private fraBase As List(Of GroupBox)
    Private lblCond As List(Of Label)
    Private Sub DesignerExtensions()
        '###VB2008ConvertDeleteWhenConverted
        CommonM.MakeCtlArray(_fraBase_0, fraBase, 20, Me)
        CommonM.MakeCtlArray(_lblCond_0, lblCond, 20, Me)
        ' AddHandlers walks lblCond, so it must run after the arrays are filled, or no label would
        ' react to double-clicks.
        Call AddHandlers()
    End Sub
    '###VB2008Convert End
    Private Sub AddHandlers()
        '###VB2008Convert End
        For Each c As Label In lblCond
            AddHandler c.DoubleClick, AddressOf lblCond_DoubleClick
        Next c
    End Sub
	
    Private Sub cmdDoAbout_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDoAbout.Click
		Call frmAbout.Show()
	End Sub
	
	Private Sub cmdReturn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdReturn.Click
		Me.Close()
	End Sub
	
	Public Function Logical_Form_Load() As Boolean
        If Not iniRead Then
            Call DesignerExtensions()
        End If
		'Screen to teach users different ways of working.
		Logical_Form_Load = True
	End Function
	
	Private Sub frmGettingHelp_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        If Not iniRead Then
            Call DesignerExtensions()
        End If
        ' Each load opens on the first tab and clears any earlier message.
        SSTab1.SelectedIndex = 0
		lblMsg.Text = ""
        lblWorkingFolder.Text = "Double Click to explore Working Folder=" & ProdPath
        ' Stops at 1, so the first tab is never hidden. "TAB " is matched in any case, but
        ' "Internal" only in this exact case.
        For n As Short = SSTab1.TabPages.Count - 1 To 1 Step -1
            ' Counting down keeps the remaining indexes valid after RemoveAt. For example, "tab 3"
            ' is removed but "internal notes" stays.
            If UCase(VB.Left(SSTab1.TabPages(n).Text, 4)) = "TAB " Or VB.Left(SSTab1.TabPages(n).Text, 8) = "Internal" Then
                SSTab1.TabPages.RemoveAt(n)
            End If
        Next
        ' If lblCond is empty, Last throws, and the empty Catch lets Load finish anyway.
        Try
            lblCond.Last.Text &= "  This Program Files folder=" & AaaTeXEXEPath
        Catch ex As Exception
        End Try
    End Sub
	
    Private Sub lblCond_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' The sender's array index chooses a page: 1, 2, 8 and 20 open one in the default handler,
        ' with AaaTeXEXEPath as working folder, and any other index does nothing.
        Dim labIndex As Short = CommonM.GetCTLIndex(CType(eventSender, Control))
        Select Case labIndex
            Case 1
                CommonM.retB = CommonM.ShellExecute(0, vbNullString, "https://www.LorveTor.example/Support.htm", vbNullString, AaaTeXEXEPath, 1)
            Case 2
                CommonM.retB = CommonM.ShellExecute(0, vbNullString, "https://www.LorveTor.example", vbNullString, AaaTeXEXEPath, 1)
            Case 8
                CommonM.retB = CommonM.ShellExecute(0, vbNullString, "https://www.LorveTor.example", vbNullString, AaaTeXEXEPath, 1)
            Case 20
                CommonM.retB = CommonM.ShellExecute(0, vbNullString, "https://www.lorvetor.example/Support.htm#CopyToNew", vbNullString, AaaTeXEXEPath, 1)
        End Select
    End Sub

	Private Sub lblWorkingFolder_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblWorkingFolder.DoubleClick
        On Error Resume Next
        ' Quoting ProdPath keeps a path with spaces as one argument, and On Error Resume Next
        ' ignores a failed launch.
        Dim Exp As String = WinDir & "\Explorer.exe /e, """ & ProdPath & """"
        CommonM.retB = Shell(Exp, AppWinStyle.NormalFocus, False, -1)
    End Sub
	
	Public Sub mnuReturn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuReturn.Click
		' The menu item reuses the button handler, so both close the form the same way.
		Call cmdReturn_Click(cmdReturn, New System.EventArgs())
	End Sub
End Class
