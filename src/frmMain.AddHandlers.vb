' Sizes the main form to fit the primary screen and attaches shared event handlers to each array
' of repeated controls, so one handler method serves every control in a group. The loops reuse
' loop variables held in CommonM (CHK, CBO, txt, CMD), so those members are left pointing at the
' last control of the last array walked. AddHandler adds a delegate on each call, so AddHandlers
' should run only once per form instance or events fire more than once. Any exception stops the
' wiring part-way, goes to DoErrorsNoReturn, and the outcome is always logged through fnDebug.
Imports System.Threading
Imports System.Runtime.InteropServices


Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Class Level Declarations"

#Region "local vars"

#End Region
#Region "Handle"

#Region "Object Arrays"

#Region "Handles"
#Region "Main level controls"

    ''' <summary>
    ''' Declared WithEvents so handler methods in the partial class can bind to these controls with
    ''' Handles clauses.
    ''' </summary>
    Public WithEvents tmrStatus As System.Windows.Forms.Timer
    Public WithEvents cboAccntDiscount As System.Windows.Forms.ComboBox
    Public WithEvents cboCFCustDiscountPC As System.Windows.Forms.ComboBox
    Public WithEvents cmdProfileRename As Button
    Public WithEvents _lblCboCols_146 As Label
    Public WithEvents _cboCol_146 As ComboBox
    Public WithEvents Label118 As Label

#End Region
#Region "IO Form Prepare"

#End Region
#Region "IO Form Payments"


#End Region

#End Region

#End Region


#End Region

#End Region

    ''' <summary>
    ''' Clamps each dimension to the primary screen separately; a 2000x900 form on a 1920x1080
    ''' screen becomes 1920x900.
    ''' </summary>
    Private Sub DesignerExtensions()
        If Me.Width > Screen.PrimaryScreen.Bounds.Width Then Me.Width = Screen.PrimaryScreen.Bounds.Width
        If Me.Height > Screen.PrimaryScreen.Bounds.Height Then Me.Height = Screen.PrimaryScreen.Bounds.Height

        ' LastSize is taken after clamping, so it holds the size the form actually opens at.
        LastSize = Me.Size
        Call PopulateListOFs("")
    End Sub

    ''' <summary>
    ''' pOutReason is ByRef, so a caller that passes a variable gets the error text back; it stays
    ''' empty on success.
    ''' </summary>
    Private Sub AddHandlers(Optional ByRef pOutReason As String = "")
        Dim blnRet As Boolean
        Try
            '** to acclerate the dev process, using Chks 
            For Each CommonM.CHK In Chks
                AddHandler CommonM.CHK.CheckStateChanged, AddressOf chks_CheckStateChanged
            Next

            For Each CommonM.CHK In chkSpecPerRow
                AddHandler CommonM.CHK.CheckStateChanged, AddressOf chkSpecPerRow_CheckStateChanged
            Next

            For Each CommonM.CHK In chkSpecPerRowCombine
                AddHandler CommonM.CHK.CheckStateChanged, AddressOf chkSpecPerRowCombine_CheckStateChanged
            Next

            For Each CommonM.CBO In cboCol
                AddHandler CommonM.CBO.TextChanged, AddressOf cboCol_TextChanged
            Next

            '** To handle DoubleClick Function
            For Each CommonM.txt In txtItemExtra
                AddHandler CommonM.txt.DoubleClick, AddressOf txtItemExtra_DoubleClick
            Next

            For Each CommonM.CBO In cboVendors
                AddHandler CommonM.CBO.DropDown, AddressOf cboVendors_DropDown
            Next
            For Each CommonM.CBO In cboCustomer
                AddHandler CommonM.CBO.DropDown, AddressOf cboCustomer_DropDown
            Next

            For Each CommonM.CBO In cboSpecAccnt1
                AddHandler CommonM.CBO.TextChanged, AddressOf cboSpecAccnt1_TextChanged
                AddHandler CommonM.CBO.Validating, AddressOf cboSpecAccnt1_Validating
            Next

            For Each CommonM.CBO In cboSpecAccnt2
                ' The second spec account array reuses the first array's TextChanged handler but
                ' keeps its own Validating handler.
                AddHandler CommonM.CBO.TextChanged, AddressOf cboSpecAccnt1_TextChanged
                AddHandler CommonM.CBO.Validating, AddressOf cboSpecAccnt2_Validating
            Next


            For Each CommonM.CBO In cboTrnsType
                AddHandler CommonM.CBO.SelectedIndexChanged, AddressOf cboTrnsType_SelectedIndexChanged
            Next


            For Each CommonM.CBO In cboSpecTrnsType
                AddHandler CommonM.CBO.SelectedIndexChanged, AddressOf cboSpecTrnsType_SelectedIndexChanged
            Next

            For Each CommonM.CHK In chkDupOrdIgnoreIfSame
                AddHandler CommonM.CHK.CheckStateChanged, AddressOf chkDupOrdIgnoreIfSame_CheckStateChanged
            Next

            For Each CommonM.CHK In chkSpecActive
                AddHandler CommonM.CHK.CheckStateChanged, AddressOf chkSpecActive_CheckStateChanged
            Next

            For Each CommonM.CHK In chkPaymentARAccnt
                AddHandler CommonM.CHK.CheckStateChanged, AddressOf chkPaymentARAccnt_CheckStateChanged
            Next

            '* validation, to make sure user enter number
            For Each CommonM.txt In txtExtraSpaceLines
                AddHandler CommonM.txt.Validating, AddressOf txtExtraSpaceLines_Validating
            Next


            For Each CommonM.CMD In cmdMapping
                AddHandler CommonM.CMD.Click, AddressOf cmdMapping_Click
            Next

            For Each CommonM.CHK In chkTrnsTypeActive
                AddHandler CommonM.CHK.CheckStateChanged, AddressOf chkTrnsTypeActive_CheckStateChanged

            Next

            ' Reached only when every array has been wired; if any AddHandler throws, blnRet stays
            ' False and later arrays are left unwired.
            blnRet = True

        Catch ex As Exception
            ' The reason joins the error number, the message, any inner exception message and the
            ' stack trace, so one string carries the whole failure.
            pOutReason = "Add Handlers Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then pOutReason &= " " & ex.InnerException.Message
            If ex.StackTrace IsNot Nothing Then pOutReason &= " " & ex.StackTrace.ToString
            If MyTesting Then Stop
            Call DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate",
                                MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        End Try
        ' Runs after both success and failure, logging blnRet together with any reason text.
        Call fnDebug("Add List Of Handlers Exit " & blnRet & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
    End Sub

End Class
