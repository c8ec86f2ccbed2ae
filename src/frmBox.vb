' Shows a message box built at run time from shared module values: the text in gLbl, a title, a
' position, and either a caller-supplied array of button captions in gBoxAR or a standard
' MsgBoxStyle in gBtn. On first load the designer's numbered controls are gathered into lists and
' the button click handler is attached. DoIt then sizes the label and the form and lays the
' buttons out from left to right. A click stores the button's Tag in retB, restores the cursor
' saved by DoIt, records the don't-ask-again choice and then hides or closes the form.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports System.Data.Odbc
Imports TransImporter4.CommonM
Imports TransImporter4.BoxM
Imports TransImporter4.frmBoxM
Partial Friend Class frmBox
	Inherits System.Windows.Forms.Form
	
	Dim Imax As Integer
	Dim UboundBoxAR As Integer
	Dim i As Integer
	''' <summary>
	''' Index of the last button made visible; DoVBNo and DoVBCancel place their button right after
	''' the one at this index.
	''' </summary>
	Dim caNdx As Integer

	''' <summary>
	''' Cursor in use when DoIt ran, put back by cmds_Click.
	''' </summary>
	Dim Mousey As Object
	
	''' <summary>
	''' Set once the control lists are built, so later loads do not attach a second click handler to
	''' each button, which would run cmds_Click twice per click.
	''' </summary>
	Dim iniRead As Boolean
	
Private Const CapLenC As Short = 200

	Private Const LblLenC As Short = 200
	
	Public Check1 As List(Of CheckBox)
	Public Combo1 As List(Of ComboBox)
	Public Option1 As List(Of RadioButton)
	Public cmds As List(Of Button)
	Public lbl As List(Of Label)
	
    Private Sub AddHandlers()
        For Each CMD In cmds
            AddHandler CMD.Click, AddressOf cmds_Click
        Next
    End Sub
	
    Private Sub PopulateListOFs()
        On Error GoTo PopErr

        MakeCtlArray(_Check1_0, Check1, 10, Me)

        MakeCtlArray(_Combo1_0, Combo1, 10, Me)
        MakeCtlArray(_Option1_0, Option1, 10, Me)
        MakeCtlArray(_cmds_0, cmds, 10, Me)
        MakeCtlArray(_lbl_0, lbl, 10, Me)

        AddHandlers()

        Exit Sub
PopErr:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Polulate List OFs Err=" & Ern & " " & Erd
        ' When testing, Stop breaks into the debugger and Resume retries the line that failed.
        If MyTesting Then
            Stop
            Resume
        End If
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate", vbYesNo, 7, False, False, True, False, Nothing)
    End Sub
	
    Private Sub DesignerExtension()

        PopulateListOFs()

    End Sub
	
	Private Sub cmds_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		Dim Index As Short = GetIndex(eventSender)
		' For buttons from gBoxAR the Tag is the caption's index; for standard buttons it is a
		' MsgBoxResult value.
		retB = cmds(Index).Tag
		
		System.Windows.Forms.Cursor.Current = Mousey
        ' The checkbox's state is read only when DoIt has shown it.
        If bolDoDontAskAgain Then
            bolDontAskAgain = (chkDontAskAgain.CheckState = CheckState.Checked)
        End If
        If chkHide.CheckState = CheckState.Checked Then
            ' Ends a modal box as Hide does on Windows; Mono's Hide leaves the other forms disabled.
            Me.DialogResult = DialogResult.Cancel
            Me.Hide()
        Else
            Me.Close()
        End If
	End Sub
	
	Public Function CapLen(ByRef Str_Renamed As Object) As Object
		Dim J As Object
		J = Len(Str_Renamed)
		' The result is the pixel width of the argument's text in the form's font.
		CapLen = TextRenderer.MeasureText(CStr(Str_Renamed), Me.Font).Width
	End Function
	
	Private Sub frmBox_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		'added windows forms fuctions
		If Not iniRead Then
			DesignerExtension()
            iniRead = True
		End If
		
		DoIt()
	End Sub
	
    ''' <summary>
    ''' Builds the control lists without laying out the form, so they can be used before the form
    ''' loads.
    ''' </summary>
    Public Function Logical_Form_Load() As Boolean
        If Not iniRead Then
            DesignerExtension()
            iniRead = True
        End If
        Return True
    End Function
	
	Private Function DoIt() As Boolean
		
		Dim i, CurLB, LineLen As Object
		
		i = 1
		Imax = 80
		
		Mousey = System.Windows.Forms.Cursor.Current
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		
		CurLB = 0
		If frmInternal.txtDebugLevel.Text <> "" Then
            DebugLevel = CShort(ValDecSymFun(frmInternal.txtDebugLevel.Text, ""))
        End If
		' Walks gLbl one line break at a time, counting breaks in CurLB and keeping the longest
		' line in Imax. For "ab" & vbCrLf & "cd" it finds the break at 3, moves i to 5 and counts
		' 1; InStr then returns 0, which ends the loop.
		Do Until i = 0
			LineLen = i
			i = InStr(i, gLbl, vbCrLf, CompareMethod.Binary)
			If i > 0 Then i = i + Len(vbCrLf) : CurLB = CurLB + 1
			LineLen = i - LineLen
			If LineLen > Imax Then Imax = LineLen
		Loop 
		' With one line break, an undersized form becomes (1 + 3) * 40 = 160 high.
		If Me.Height < 50 Then
			Me.Height = (CurLB + 3) * 40
		End If
		If Me.Height > 1000 Then
			Me.Height = 200
		End If
		lbl(0).Height = Me.Height - 110
		
		Me.Left = (BoxM.gLft)
		Me.Top = (BoxM.gTp)
		
		'find out how many boxes are needed
		'and set the buttons
		
		UboundBoxAR = 0
		lbl(0).Width = CapLen(BoxM.gLbl)
		' A label wider than 500 is cut to 500, so the buttons placed after it stay on the form.
		If lbl(0).Width > 500 Then
			lbl(0).Width = 500
		End If
		
		UboundBoxAR = -1
		caNdx = 0
		' UBound raises an error when gBoxAR is not an array, which leaves UboundBoxAR at -1 and
		' selects the standard button style.
		On Error Resume Next
		UboundBoxAR = UBound(gBoxAR)
		On Error GoTo 0
		If UboundBoxAR < 0 Then GoTo SkipUbox
		
		'Set All the buttons
		cmds(caNdx).Visible = True
		cmds(caNdx).Text = gBoxAR(caNdx)
		cmds(caNdx).Tag = caNdx
		cmds(caNdx).Width = CapLen(cmds(caNdx).Text)
        cmds(caNdx).Left = lbl(0).Width
        ' Captions fill the buttons from left to right, each starting where the previous one ends;
        ' the first empty caption stops the loop.
        For caNdx = 1 To UBound(gBoxAR)
            If Len(gBoxAR(caNdx)) = 0 Then Exit For
            cmds(caNdx).Left = cmds(caNdx - 1).Left + cmds(caNdx - 1).Width
            cmds(caNdx).Visible = True
            cmds(caNdx).Text = gBoxAR(caNdx)
            cmds(caNdx).Tag = caNdx
            cmds(caNdx).Width = CapLen(cmds(caNdx).Text)
        Next
        ' Leaves caNdx on the last visible button: for {"A","B",""} the loop exits at 2, which
        ' gives 1.
        caNdx = caNdx - 1
		
		GoTo EndOK
SkipUbox: 
		
		' caNdx is 0 here, so the first standard button sits 200 past the label.
		cmds(caNdx).Left = lbl(0).Width + 200
		
		Select Case gBtn
			
			' DoVBYes resets caNdx to 0 and each later call appends to its right, so Yes must be
			' set up first.
			Case MsgBoxStyle.YesNo
				DoVBYes()
				DoVBNo()
				
			Case MsgBoxStyle.YesNoCancel
				
				DoVBYes()
				DoVBNo()
				DoVBCancel()
				
			Case MsgBoxStyle.Critical
				
				DoVBOK()
				
			Case Else
				DoVBOK()
				
				
		End Select

EndOK: 
		
		If bolDoDontAskAgain Then
			bolDontAskAgain = False
			chkDontAskAgain.Visible = True
			' The checkbox goes below the current bottom edge, and the form grows to show it.
			chkDontAskAgain.Top = Me.Height
			chkDontAskAgain.CheckState = CheckState.Unchecked
			Me.Height = (Me.Height + chkDontAskAgain.Height + 40)
		End If
		
		SetWindowAlwaysOnTop(Me)

        L = (cmds(0).Width * (caNdx + 1)) + lbl(0).Width + 200 + 200
		
		If Len(BoxM.gTtle) > 0 Then Me.Text = BoxM.gTtle
		
		lbl(0).Text = BoxM.gLbl
		
        Me.Text = Me.Text & " V" & AppVer
		
		DoIt = True
		
	End Function
	
	Sub DoVBOK()
		
		cmds(caNdx).Visible = True
		cmds(caNdx).Text = "OK"
		cmds(caNdx).Tag = MsgBoxResult.Ok 'yes enum
	End Sub
	
	Sub DoVBYes()
		caNdx = 0
		
        cmds(caNdx).Visible = True
		cmds(caNdx).Text = "Yes"
		cmds(caNdx).Tag = MsgBoxResult.Yes 'yes enum
	End Sub
	
	Sub DoVBNo()
        caNdx = caNdx + 1
		
		cmds(caNdx).Left = cmds(caNdx - 1).Left + cmds(caNdx - 1).Width
		cmds(caNdx).Visible = True
		cmds(caNdx).Tag = MsgBoxResult.No 'no enum
		cmds(caNdx).Text = "No"

    End Sub
	
	Sub DoVBCancel()

        caNdx = caNdx + 1
        cmds(caNdx).Left = cmds(caNdx - 1).Left + cmds(caNdx - 1).Width
        cmds(caNdx).Visible = True
        cmds(caNdx).Tag = MsgBoxResult.Cancel 'Cancel enum
		cmds(caNdx).Text = "Cancel"

    End Sub
	
End Class
