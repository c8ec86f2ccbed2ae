' Handles three user actions on the main form: deleting a saved profile, adding a new one, and
' sorting an Excel worksheet by up to three key columns. Deleting removes the profile's .Apf file
' and combo entry, and can also delete the matching .ini. Adding asks for a cleaned name, has
' SaveSettings write the current settings to "<name>.ini", and writes a one-line .Apf that points
' to it. Profile switching is held off while the combo changes by clearing MainComplete, the flag
' the add handler checks on entry. Failures are reported through DoErrorsNoReturn, and progress
' goes to WriteLog and fnDebug.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports System.Reflection
Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    Private Sub cmdProfileDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdProfileDelete.Click
        Dim B As Boolean
        Dim pn As String = ""
        Dim myProfile, myProfileFN, ars() As String
        Dim ei As Short, sMsg As String
        Dim pLogFile As String
        Dim lblMsgSave As String
        Dim isLogging As Boolean, logMessage As String
        Dim pPN As String
        Dim pFn As String

        Try
            myProfile = cboProfiles.Text
            If filProfiles.Items.Count = 0 Then
                MsgBox("There are no profiles to delete ")
                Exit Sub
            End If
            If myProfile = "" Then
                MsgBox("You must specify a profile above ")
                Exit Sub
            End If

            ' Only the part before the first dot names the ini file. For example, "Payroll.old"
            ' leads to ProdPath & "Payroll.ini", while the .Apf path below uses the full text
            ' "Payroll.old".
            ars = Split(myProfile, ".")
            ei = UBound(ars)
            myProfileFN = filProfiles.Path
            If VB.Right(myProfileFN, 1) <> "\" Then myProfileFN = myProfileFN & "\"

            myProfileFN = myProfileFN & myProfile

            ' Answering No jumps to ExitP, so nothing is deleted and the exit debug line reports B
            ' as False.
            retB = MsgBox("Confirm deletion of profile " & myProfile, MsgBoxStyle.YesNo)
            If retB = MsgBoxResult.No Then GoTo ExitP
            lblMsg.Text = "Deleting Profile " & myProfileFN
            lblMsgSave = lblMsg.Text
            isLogging = False : logMessage = ""
            pLogFile = ""
            pPN = ""
            pFn = ""
            WriteLog(lblMsgSave, False, False, "", "", "", pPN, pPN, pLogFile, "added", pFn)
            lblMsg.Text = lblMsgSave

            ' Ern and Erd are reset so the check below reflects only this Kill. A missing .Apf is
            ' not an error, and the combo entry is still removed.
            Ern = 0 : Erd = ""
            Try
                If My.Computer.FileSystem.FileExists(myProfileFN & ".Apf") Then Kill(myProfileFN & ".Apf")
            Catch exKill As Exception
                Ern = Err.Number : Erd = exKill.Message
            End Try
            If Ern <> 0 Then
                lblMsg.Text = "Could not delete profile " & myProfileFN & " " & Ern & " " & Erd
                MsgBox(lblMsg.Text)
            Else
                ' MainComplete is cleared meanwhile, as Profile Add does, so the selection change
                ' offers no profile switch.
                MainComplete = False
                cboProfiles.Items.RemoveAt(cboProfiles.SelectedIndex)
                MainComplete = True
                filProfiles.Refresh() : cboProfiles.Refresh()

                ' myProfile is known to be non-empty here, so Split returns at least one element
                ' and ars(0) exists.
                If ei >= 0 Then
                    myProfileFN = ProdPath & ars(0) & ".ini"
                    If My.Computer.FileSystem.FileExists(myProfileFN) Then
                        retB = MsgBox("Delete ini file also?", MsgBoxStyle.YesNo)
                        If retB = MsgBoxResult.Yes Then
                            Ern = 0 : Erd = ""
                            Try
                                Kill(myProfileFN)
                            Catch exIni As Exception
                                Ern = Err.Number : Erd = exIni.Message
                            End Try
                            If Ern <> 0 Then lblMsg.Text = lblMsg.Text & " ini not deleted " & Ern & " " & Erd Else lblMsg.Text = lblMsg.Text & " ini deleted"
                            lblMsgSave = lblMsg.Text : isLogging = False : logMessage = "" : sMsg = ""
                            WriteLog(lblMsgSave, False, False, "", "", "", logMessage, sMsg, sMsg, "added", logMessage)
                            lblMsg.Text = lblMsgSave
                        End If
                    End If
                End If
            End If
            ' After either outcome, iniFn is reset to the default TransImporter4.ini under
            ' ProdPath.
            iniFn = "TransImporter4.ini" : iniFn = ProdPath & iniFn
            ' B records success only for the exit debug line at ExitP.
            B = True
        Catch ex As Exception
            pn = "cmd Profile delete Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then
                pn = pn & " " & ex.InnerException.Message
            End If
            If ex.StackTrace IsNot Nothing Then
                pn = pn & " " & ex.StackTrace.ToString()
            End If
            ' When MyTesting is set, Stop breaks into an attached debugger before the error dialog
            ' appears.
            If MyTesting Then Stop

            lblMsgSave = "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pn
            DoErrorsNoReturn(pn, lblMsgSave, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, MsgBoxResult.No, False, False, True, False, Nothing)
        End Try
ExitP:
        ' ExitP is reached on normal completion, after a No confirmation, and after a handled
        ' exception. B stays False except on normal completion.
        fnDebug("cmd profile delete Exit " & B & " " & pn & " iniFn=" & iniFn & " Profile=" & ProfileName, 5, False, True, True, False, False, False, 2000000, 0, "")
    End Sub
    Private Sub cmdProfileAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdProfileAdd.Click
        Dim Pf As Integer = 0, pr As String = ""
        Dim prDef As String = "", prFN As String = ""
        Dim pn As String = ""
        Dim myReLoad As String
        Dim ei As Integer
        Dim ww, results As String
        Dim logMessage As String, cff As Form
        Dim lblMsgSave As String
        Dim shPN As String, sMsg As String, isLogging As Boolean
        Dim wFN As String

        Try
            logMessage = "cmd Profile add entry " : fnDebug(logMessage, 5, False, True, True, False, False, False, 2000000, 0, "")

            ' Returns silently while MainComplete is False, which is the case whenever another
            ' handler is changing the profile combo.
            If Not MainComplete Then Exit Sub
            ww = ""
            ' Editions below level 7 are refused, and the message names the level-7 edition from
            ' pvLevelsAR.
            If thisPV < 7 Then
                MsgBox("This feature is only available on production versions " & pvLevelsAR(7) & " Edition")
                GoTo exitp
            End If
retryPR:
            ' ww stays empty until a non-empty cleaned name is entered. An empty result, whether
            ' from Cancel or from a name made only of removed characters, leaves the handler.
            Do While ww = ""
                prDef = ""
                If thisPV >= 9 Then
                    ' At edition level 9 or above, with per-company profiles checked, the cleaned
                    ' company name is offered as the default.
                    If chkProfilePerCompany.Checked Then prDef = CleanFileName(QBCompanyName)
                End If

                pr = InputBox("Enter Profile Name.  Do not use special characters i.e. \ / : * ?  < > | """, , prDef)
                pr = CleanFileName(pr)
                If pr = "" Then Exit Sub
                ww = pr
            Loop

            ' Each listed profile is upper-cased and compared with the entered name. On a match,
            ' GoTo retryPR clears ww and prompts again, or No abandons the add.
            For Pf = 0 To filProfiles.Items.Count - 1
                If pr = UCase(filProfiles.Items(Pf)) Then
                    retB = MsgBox(ww & " already exists, enter new name?", MsgBoxStyle.YesNo)
                    If retB = MsgBoxResult.No Then
                        Exit Sub
                    Else
                        ww = ""
                        GoTo retryPR
                    End If
                End If
            Next

            pn = ProdPath & ww & ".Apf"
            ' The existence check on disk under ProdPath turns the prompt into a replace
            ' confirmation.
            If My.Computer.FileSystem.FileExists(pn) Then
                retB = MsgBox("Profile " & ww & " already exist. Replace it?", MsgBoxStyle.YesNo)
            Else
                retB = MsgBox("Add a new profile with name = " & ww & "?", MsgBoxStyle.YesNo)
            End If

            If retB = MsgBoxResult.No Then Exit Sub
            prFN = ProdPath & ww & ".ini"
            If My.Computer.FileSystem.FileExists(prFN) Then
                Msg = "ini file already exists for " & ww
                ' Only Yes proceeds to overwrite the existing ini. Both No and Cancel abandon the
                ' add.
                retB = MsgBox("ini file already exists for " & ww & " Overwrite it?", MsgBoxStyle.YesNoCancel)
                If retB = MsgBoxResult.Cancel Then Exit Sub
                If retB = MsgBoxResult.No Then Exit Sub
            End If
            'Now create the ini file for next time
            iniFn = ww & ".ini"
            ' Pointing iniFFn at the new ini and raising iniChanged makes SaveSettings write the
            ' current settings into "<name>.ini".
            iniFFn = ProdPath & iniFn
            iniChanged = True
            SaveSettings(Nothing, False, "", "", True, True, 5, "")
            pn = ProdPath & ww & ".Apf"
            ' The .Apf holds a single line, "INI=<name>", which links the profile to its ini file.
            Pf = FreeFile()
            FileOpen(Pf, pn, OpenMode.Output)
            PrintLine(Pf, "INI=" & ww)
            FileClose(Pf)

            lblMsg.Text = "Profle " & ww & " created"

            cboProfiles.Items.Add((Trim(ww)))
            ' The same MainComplete guard as in the delete handler applies while the new name
            ' becomes the combo's text.
            MainComplete = False
            cboProfiles.Text = ww
            MainComplete = True
            ' Settings are saved a second time, after the new profile has been selected.
            iniChanged = True
            SaveSettings(Nothing, False, "", "", True, True, 5, "")
            lblMsgSave = lblMsg.Text : isLogging = False : sMsg = "" : shPN = "" : wFN = "" : results = ""
            WriteLog(lblMsgSave, False, False, sMsg, shPN, wFN, shPN, shPN, shPN, "added", results)
            lblMsg.Text = lblMsgSave
            fnDebug(lblMsg.Text, 5, False, True, True, False, False, False, 2000000, 0, "")

            filProfiles.Refresh()
        Catch ex As Exception
            pn = "Cmd Profile Ad Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then
                pn = pn & " " & ex.InnerException.Message
            End If
            If ex.StackTrace IsNot Nothing Then
                pn = pn & " " & ex.StackTrace.ToString()
            End If
            If MyTesting Then Stop

            results = "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pn
            DoErrorsNoReturn(pn, results, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, MsgBoxResult.No, False, False, True, False, Nothing)

        End Try
' Only the edition check jumps here. Every other path ends by leaving the Try block.
exitp:

    End Sub

    ''' <summary>
    ''' Sorts the worksheet's used rows from row 2 down by the keys in pCols, or by the settings
    ''' form's sort combos when pCols is empty. Returns True once a sort has run and sets
    ''' pOutRowStart. It returns False when the edition is below 7, when no keys are found, or when
    ''' an exception occurs, with the reason in pOutReason.
    ''' </summary>
    Private Function DoSortXLS(ByRef pCols As String, ByRef pWS As Excel.Worksheet, Optional ByRef pOutRowStart As Integer = -3, Optional ByRef pOutReason As String = "") As Boolean
        Dim r As Integer = 0
        Dim myRange As String, myCN As String, mySplit As String
        Dim s() As String, UB As Short
        Dim headerRow As Boolean, sortDone As Boolean, Myorder1(3) As Excel.XlSortOrder, wSortRow2 As Excel.Range
        Dim Msg As String
        Dim dStr As String
        Try
            retB = 0
            If thisPV < 7 Then GoTo ExitF

            Msg = "Do Sort XML ENtered " & pCols : fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
            ' TheFFN is set to the full name of the workbook that owns pWS.
            TheFFN = pWS.Parent.FullName

            ' Every key defaults to ascending, and the settings path may switch individual keys to
            ' descending.
            For r = 0 To UBound(Myorder1)
                Myorder1(r) = Excel.XlSortOrder.xlAscending
            Next

            WhereAT = "DoSortXLS 11111 "
            ' The used column count is used as an index into ColNames, clamped to its last index.
            ' For example, with 5 used columns and 10 used rows, myRange is "A1:" & ColNames(5) &
            ' "10". That value only appears in the debug message.
            r = pWS.UsedRange.Columns.Count
            If r >= ColNames.Length Then r = UBound(ColNames)
            myRange = "A1:" & ColNames(r) & pWS.UsedRange.Rows.Count
            myCN = ""
            mySplit = ":"
            If pCols = "" Then
                For Each CBO In FormSettings.cboColSort
                    If CBO.Text <> "" Then
                        ' Each non-empty combo adds its text plus "1" and a ":" separator. For
                        ' example, the texts "C" and then "A" build "C1:A1:", and the trailing
                        ' separator is trimmed below.
                        myCN = myCN & CBO.Text & "1" & mySplit
                        CBOIndex = GetIndex(CBO)
                        ' The checkbox comes from the combo's control-array position, which
                        ' must fall within Myorder1 (0 to 3); the order index is the key's position in myCN.
                        If FormSettings.chkSortDesc(CBOIndex).Checked Then Myorder1(UBound(Split(myCN, mySplit)) - 1) = Excel.XlSortOrder.xlDescending
                    End If
                Next
                If VB.Right(myCN, Len(mySplit)) = mySplit Then myCN = VB.Left(myCN, Len(myCN) - Len(mySplit))
            Else
                myCN = pCols
            End If
            If myCN = "" Then GoTo ExitF
            s = Split(myCN, mySplit)
            UB = UBound(s)
            dStr = ""
            headerRow = FormSettings.chkSortHeaderRow.Checked

            sortDone = False
            Msg = "Do Sort XML ENtered " & myCN & "/" & UB & "/" & myRange
            fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
            ' The sort range starts at A2, so row 1 never moves, whatever the header checkbox
            ' says. Header is passed as xlNo.
            wSortRow2 = pWS.Range("A2", ColNames(r) & pWS.UsedRange.Rows.Count)
            wSortRow2.Select()
            ' UB selects how many keys are passed. Any keys beyond the third are ignored.
            Select Case UB
                Case 0
                    ' wSortRow2.Range resolves the address relative to the sort range, so row "1"
                    ' there is sheet row 2.
                    wSortRow2.Sort(key1:=wSortRow2.Range(s(0) & "1"), order1:=Myorder1(0), _
  Header:=Excel.Constants.xlNo, OrderCustom:=Missing.Value, MatchCase:=Missing.Value, _
  Orientation:=Excel.Constants.xlTopToBottom, SortMethod:=Excel.XlSortMethod.xlPinYin)
                    sortDone = True
                Case 1
                    wSortRow2.Sort(key1:=wSortRow2.Range(s(0) & "1"), order1:=Myorder1(0), _
  key2:=wSortRow2.Range(s(1) & "1"), Type:=Missing.Value, order2:=Myorder1(1), key3:=Missing.Value, _
  Order3:=Excel.Constants.xlAscending, Header:=Excel.Constants.xlNo, OrderCustom:=Missing.Value, _
  MatchCase:=Missing.Value, Orientation:=Excel.Constants.xlTopToBottom, _
  SortMethod:=Excel.XlSortMethod.xlPinYin)
                    sortDone = True
                Case Else
                    wSortRow2.Sort(key1:=wSortRow2.Range(s(0) & "1"), _
     order1:=Myorder1(0), key2:=wSortRow2.Range(s(1) & "1"), _
     Type:=Missing.Value, order2:=Myorder1(1), _
     key3:=wSortRow2.Range(s(2) & "1"), _
     Order3:=Myorder1(2), Header:=Excel.Constants.xlNo, _
     OrderCustom:=Missing.Value, _
     MatchCase:=Missing.Value, Orientation:=Excel.Constants.xlTopToBottom, _
     SortMethod:=Excel.XlSortMethod.xlPinYin)
                    sortDone = True
            End Select
            If sortDone Then
                ' The first data row returned is 2 when the header checkbox is set and 1
                ' otherwise.
                pOutRowStart = 2
                If Not headerRow Then pOutRowStart = 1
            End If
            ' Excel is made visible when chkSortShow is checked and is never hidden here.
            ExcelAppObj.Visible = ExcelAppObj.Visible OrElse FormSettings.chkSortShow.Checked
            B = True
            If MyTesting Then
                If Not B Then retB = MsgBoxResult.Cancel
            End If
            DoSortXLS = B
        Catch ex As Exception
            ' The function's value stays False on this path, and the message is built into
            ' pOutReason for the caller and the error dialog.
            Ern = Err.Number : Erd = ex.Message
            pOutReason = "Do Sort XLS Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then
                pOutReason = pOutReason & " " & ex.InnerException.Message
            End If
            dStr = VB.Right(ex.StackTrace, 20)
            If MyTesting Then Stop
            DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, MsgBoxResult.No, False, False, True, False, Nothing)

        End Try
ExitF:
        ' Every exit logs the result and any reason before returning.
        Msg = "Do Sort XLS Exit " & DoSortXLS & ", Reason=" & pOutReason
        fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
        Return DoSortXLS
    End Function
End Class
