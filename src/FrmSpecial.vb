' Settings form for special functions. The first Load or Logical_Form_Load call runs the setup
' once per instance, guarded by iniRead: it builds the control lists, runs ReadIni, and sets
' enables and tooltips. Close marks settings changed and saves before hiding; Return only hides.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class frmSpecial
	Inherits System.Windows.Forms.Form
	
	Public chks As List(Of CheckBox)
	Public chkDBLimitAtEnd As List(Of CheckBox)
	Public chkListQueryDO As List(Of CheckBox)
	Public fraBase As List(Of GroupBox)
	Public lbl As List(Of Label)
	Public txtDBID As List(Of TextBox)
	Public txtDBLimit1 As List(Of TextBox)
	
	''' <summary>
	''' Once-only flag shared by Load and Logical_Form_Load; nothing here resets it.
	''' </summary>
	Dim iniRead As Boolean
	''' <summary>
	''' Builds the public lists from the numbered designer controls; both setup paths run this
	''' before ReadIni.
	''' </summary>
	Private Sub DesignerExtensions()
		CommonM.MakeCtlArray(_chkDBLimitAtEnd_0, chkDBLimitAtEnd, 20, Me)
		CommonM.MakeCtlArray(_chkListQueryDO_0, chkListQueryDO, 20, Me)
		CommonM.MakeCtlArray(_chks_0, chks, 120, Me)
		CommonM.MakeCtlArray(_fraBase_0, fraBase, 20, Me)
		CommonM.MakeCtlArray(_lbl_0, lbl, 500, Me)
		CommonM.MakeCtlArray(_txtDBLimit1_0, txtDBLimit1, 20, Me)
		CommonM.MakeCtlArray(_chkDBLimitAtEnd_0, chkDBLimitAtEnd, 20, Me)
		CommonM.MakeCtlArray(_txtDBLimit1_0, txtDBLimit1, 20, Me)
	End Sub
	Private Sub cmdClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCLose.Click
		iniChanged = True 'Special Functions need to be saved
		CommonM.SaveSettings(Nothing, False, "", "", True, True, 5, "")
		Me.Hide()
	End Sub
	
	
	''' <summary>
	''' Hides without saving, so edits remain unsaved on this instance.
	''' </summary>
	Private Sub cmdReturn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdReturn.Click
		Me.Hide()
	End Sub
	
	Private Sub frmSpecial_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		If Not iniRead Then
			DesignerExtensions()
			CommonM.ReadIni(Me, True, True, Nothing, False)
			CommonM.SetPVEnables(Me, "for testing", True, False, False, "internal use", Me.ToolTip1)
			iniRead = True
		End If
	End Sub
	
	''' <summary>
	''' Runs the same setup without showing the form; returns True only when setup ran in this call,
	''' otherwise the default False.
	''' </summary>
	Public Function Logical_Form_Load() As Boolean
		If Not iniRead Then
			DesignerExtensions()
			CommonM.ReadIni(Me, True, True, Nothing, False)
			CommonM.SetPVEnables(Me, "for testing", True, False, False, "internal use", Me.ToolTip1)
			iniRead = True
			Logical_Form_Load = True
		End If
	End Function
End Class
