Partial Public Class frmFTPSettings
    Inherits System.Windows.Forms.Form

    Public WithEvents optFTPDispRenameFileWithPrefix As RadioButton
    Public WithEvents txtFTPDispRenameFileWithPrefix As TextBox
    Public WithEvents optFTPDispRenameFileWithPrefixDT As RadioButton
    Public WithEvents optFTPDispRenameFileDont As RadioButton
    Public WithEvents optFTPDispRenameFile As RadioButton
    Public WithEvents optFTPDispDeleteFile As RadioButton
    Public WithEvents optFTPDispMoveToFolder As RadioButton
    Public WithEvents optFTPDispRenameFileDone As RadioButton
    Public WithEvents txtDispRenameFileWithExtension As TextBox
    Public WithEvents optFTPDispRenameFileTo As RadioButton
    Public WithEvents txtFTPSourceSelectionExtension As TextBox
    Public WithEvents cmdReturn As Button
    Public WithEvents cmdSaveSettings As Button
    Public WithEvents cmdClose As Button
    Public WithEvents cmdTest As Button
    Public WithEvents Label118 As Label

    ''' <summary>
    ''' routine added to read and load form
    ''' this makes this routine more reusable
    ''' </summary>
    ''' <param name="pOutReason"></param>
    ''' <returns>TRUE is successful</returns>
    ''' <remarks>called by vb load and from other procedures</remarks>
    Public Function Logical_Form_Load(Optional ByRef pOutReason As String = Nothing) As Boolean
        Dim Junk As Integer = 0
        Dim TagIR As String = 0

        ' pOutReason is cleared first, so a caller reusing its variable sees Nothing unless the
        ' Catch block fills it.
        pOutReason = Nothing

        Try
            ' The pattern label is refreshed on every call, outside the iniRead guard, so it
            ' follows the main form's current pattern even after the ini has been read.
            lblFTPPattern.Text = FormMain.txtPattern.Text

            ' The file list is emptied on every call, including repeat loads.
            lstFTPFileIn.Items.Clear()

            ' The control collection, rule list and ini values are loaded only on the first
            ' successful pass; later calls skip this block.
            If Not iniRead Then
                CommonM.CreateCtlCollection(Me, -3)

                ' Clearing first keeps the list at exactly two entries, a blank and FTPRuleMWFcon,
                ' before ReadIni runs.
                cboFTPSelectRule.Items.Clear()
                cboFTPSelectRule.Items.Add("")
                cboFTPSelectRule.Items.Add(FTPRuleMWFcon)

                CommonM.ReadIni(Me, True, True, Nothing, False)
                ' iniRead is set only after ReadIni returns without an exception, so a failed read
                ' is tried again on the next call.
                iniRead = True

                'add any Controls I want saved that are not in the "standard" collection
                ControlCollection2Write = New Collection

                ' If the control cannot be added to the collection, an error is raised. The error code return by froperty is err.number. 
                ' The operation fails if a collection item with the given index already exists, if the object is a container and OLE DragDrop 
                ' processing interferes with the add operation, or if the system is out of memory.
                ' can pass in Null for key if don't want to use it
                ControlCollection2Write.Add(dtpFTPSourceSelectionFromDateLast, dtpFTPSourceSelectionFromDateLast.Name)
                ' Collection keys must be unique, and each control's Name is used as its key.
                ControlCollection2Write.Add(dtpFTPLastFile, dtpFTPLastFile.Name)
                ControlCollection2Write.Add(txtFTPLastFn, txtFTPLastFn.Name)
                If ReadCtlCollectionSub(Nothing) = False Then
                    Junk = Junk
                End If
            End If

        Catch ex As Exception
            ' Inside a VB.NET Catch block the Err object holds the caught exception, so Err.Number
            ' matches ex.
            CommonM.Ern = Err.Number
            CommonM.Erd = ex.Message

            pOutReason = "Frm FTP Settings LFL Err=" & Err.Number & " " & ex.Message
            ' Only one level of InnerException is added to the reason.
            If ex.InnerException IsNot Nothing Then
                pOutReason = pOutReason & " " & ex.InnerException.Message
            End If
            Dim StackEnd As String = Strings.Right(ex.StackTrace, 10)

            If CommonM.MyTesting Then
                Stop
            End If

            CommonM.DoErrorsNoReturn(pOutReason, "ERROR" & vbTab & CommonM.InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
            Return False
        End Try

        Return True
    End Function

    Private Sub cmdTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTest.Click
        Dim Junk As Integer = 0

        If CommonM.MyTesting Then
            Stop
        End If

        Dim paths(0) As String
        ' The test download uses a single path, the server root "/".
        paths(0) = "/"

        ' On a False return the routine exits and lblMsg keeps whatever text it holds; "Worked" is
        ' shown only on success.
        If Not DoFTPFileDownloadAndDispostion(paths, lblMsg.Text) Then
            Junk = Junk
            Exit Sub
        End If

        lblMsg.Text = "Worked"
    End Sub

End Class
