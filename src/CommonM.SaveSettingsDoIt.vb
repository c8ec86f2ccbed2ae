' Writes one form's control settings to the INI file on file channel 118, and gives two thin
' wrappers around WriteLog. SaveSettingsDoIt finds the form in FormsAR and can open the file,
' either appending or backing up the old INI and writing to a "~" temporary file. It then writes a
' version line, a "[FormName]" header, one line per tagged control in CtlCollectionAR whose value
' differs from its INI default, and a "[]" terminator. It can then close the file and swap the
' temporary file into place. Because pOpen and pClose are separate, a caller can save several
' forms into one file by opening on the first call and closing on the last.
Imports System.Collections.ObjectModel
Imports System.Windows.Forms
Imports Interop.QBFC16

Imports Microsoft.VisualBasic.Compatibility.VB6
Imports Microsoft.VisualBasic.CompilerServices
Imports Microsoft.VisualBasic.Interaction
Imports Microsoft.VisualBasic.Strings


Partial Module CommonM



   ''' <summary>
   ''' pForm falls back to frmMain when Nothing. pOpenHow "A" appends straight to iniFFn with no
   ''' backup or temporary file; any other value writes iniFFn &amp; "~" and renames it on close.
   ''' pJustDump writes only the section header and "[]" lines. pOutReason receives the error text
   ''' when the handler runs.
   ''' </summary>
   Public Sub SaveSettingsDoIt(Optional ByRef pForm As Form = Nothing,
                               Optional ByRef pOpen As Boolean = True, Optional ByRef pClose As Boolean = True, Optional ByVal pJustDump As Boolean = False,
                               Optional ByVal pFFN As String = "", Optional ByVal pOpenHow As String = "", Optional ByVal pDOFndebug As Boolean = True,
                               Optional pDebugLevel As Short = 5, Optional ByRef pOutReason As String = "")
      ' Saves current From  Settings
      Dim L As Integer
      Dim Fs As Short
      Dim iniLines As Short
      Dim ErrCnt As Integer
      Dim f As Form
      Dim J As Integer = 0
      Dim TOP As Integer
      Dim ts2 As String = ""
      Dim ts4 As String = ""
      Dim ts3 As String = ""
      Dim s1 As String
      Dim s2 As String
      Dim s3 As String
      Dim TRetCode As Short
      Dim Ctl As Control
      Dim Tries As Integer = 3
      Dim DTP As DateTimePicker
      Dim ins As String
      Dim ctls As String
      Dim iniFnd As Short

      On Error GoTo ErrHand
      If pForm IsNot Nothing Then ts2 = pForm.Name()

      If pForm IsNot Nothing Then
         f = pForm
      Else
         f = frmMain
      End If
      If pDOFndebug Then
         fnDebug("Save Settings Do It Entered Form=" & f.Name & " Open=" & pOpen & " Close=" & pClose & " JustDump=" &
                 pJustDump & " Ffn=" & pFFN & " How=" & pOpenHow & " Do Debug=" & pDOFndebug & " INIFFn=" & iniFFn,
                 5, False, True, True, False, False, False, 2000000, 0, "")
      End If

      ts2 = ""
      ' -292 is a not-found sentinel; any negative value stops the save below.
      iniFnd = -292

      '4/10/15 got an error 52, if not using it may not exist in INI
      J = 0
      ' J counts only non-Nothing entries, and the position found is used directly as the index
      ' into CtlCollectionAR.
      For Each FRM In FormsAR
         If FRM IsNot Nothing Then

            If f.Name = FRM.Name Then
               iniFnd = CShort(J)
               Exit For
            End If
            J = J + 1
         End If
      Next
      If iniFnd < 0 Then
         If pDOFndebug Then
            fnDebug("Save Settings Do It Form not found " & f.Name & " no=" & CStr(iniFnd), pDebugLevel, False, True, True, False, False, False, 2000000, 0, "")
         End If
         MyMsgBox("Form not found " & f.Name & " settings may not have saved successfully", MsgBoxStyle.OkOnly, "", Nothing, Nothing)
         Exit Sub

      End If
      iniChanged = False

' BegOpen is also where the handler resumes after a retried error 70, so the backup and open steps
' run again.
BegOpen:
      If pOpen Then
         If pDOFndebug Then
            fnDebug("Save Settings Do It Continued " & f.Name, pDebugLevel, False, True, True, False, False, False, 2000000, 0, "")
         End If
         ' The existing INI becomes the .bak copy, replacing any older one. Errors are ignored
         ' here so a missing .bak or a failed move does not stop the save.
         If My.Computer.FileSystem.FileExists(iniFFn) AndAlso pOpen AndAlso pOpenHow <> "A" Then
            TheFFN = iniFFn & ".bak"
            On Error Resume Next
            Kill(TheFFN)
            My.Computer.FileSystem.MoveFile(iniFFn, TheFFN)
            On Error GoTo ErrHand
         Else
            TheFFN = iniFFn
            sAR = Split(iniFFn, "\")
            L = UBound(sAR)
            If L > 0 Then
               If bIniInUserAppData Then
                  sAR(L) = ""
                  ts4 = Join(sAR, "\")
                  If Right(ts4, 1) = "\" Then
                     ts4 = Left(ts4, Len(ts4) - 1)
                  End If
                  If Not My.Computer.FileSystem.DirectoryExists(ts4) Then
                     sAR = Split(ts4, "\")
                     L = UBound(sAR)
                     If L > 0 Then
                        sAR(L) = ""
                        ts3 = Join(sAR, "\")
                        If Not My.Computer.FileSystem.DirectoryExists(ts3) Then
                           MkDir(ts3)
                        End If
                     End If
                     MkDir(ts4)
                  End If
               End If
            End If

         End If

         ' Closing 118 first lets FileOpen succeed if an earlier call left the channel open.
         FileClose(118)

         If pOpenHow = "A" Then
            FileOpen(118, iniFFn, OpenMode.Append)
         Else
            ' A full rewrite goes to the "~" file, so the real INI is replaced only in the close
            ' step after every section is written.
            FileOpen(118, iniFFn & "~", OpenMode.Output)

         End If
         ' The version line is written only when this call opens the file, so a multi-form save
         ' carries it once.
         ts2 = iniVerCon & My.Application.Info.Version.ToString
         PrintLine(118, ts2)
         IniAR(iniNdx) = ts2
         iniLines = CShort(iniLines + 1)

      End If

CtlScan:
      ts2 = "[" & f.Name & "]"
      PrintLine(118, ts2)
      IniAR(iniNdx) = ts2
      iniLines = CShort(iniLines + 1)
      If pDOFndebug Then
         fnDebug(ts2, pDebugLevel, True, True, True, False, False, False, 2000000, 0, "") 'header
      End If
      ' Guards the CtlCollectionAR index; the earlier not-found exit normally makes this
      ' unreachable.
      If iniFnd < 0 Then
         Msg = "unable to save the settings, Form ndx is negative (" & iniFnd & ") "
         DoErrorsNoReturn(ErrorC, Msg, MsgYesNo, MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
         Exit Sub
      End If
      Fs = CShort(0)
      For Each Ctl In CtlCollectionAR(iniFnd)
         Fs = CShort(Fs + 1)
         ctls = UCase(f.Name)  'which form is it??? 
         s1 = ""
         s2 = ""
         s3 = ""
         TRetCode = CShort(-71)

         ' Errors reading Name, Tag or Text are ignored and leave that string empty.
         On Error Resume Next
         s1 = Ctl.Name
         s2 = CStr(Ctl.Tag)
         s3 = Ctl.Text
         If s1 = "filInput" Then
            L = L
         End If
         ' The INI label is the Tag text before the first "\", e.g. Tag "chkAuto \ note" gives
         ' "chkAuto"; a Tag with no "\" is used untrimmed.
         L = InStr(s2, "\")
         If L > 0 Then
            s2 = Trim(Left(s2, L - 1))
         End If
         If Len(s3) = 0 Then
            s3 = Ctl.Text
         End If
         On Error GoTo ErrHand
         On Error Resume Next
         Err.Clear()
         TRetCode = CShort(-3)
         TRetCode = GetCTLIndex(Ctl)
         Ern = Err.Number
         Erd = Err.Description
         On Error GoTo ErrHand

         If pJustDump Then
         Else
            ' Controls whose label is empty are never saved.
            If Len(s2) > 0 Then   'if has a INI label
               ins = UCase(s2)    '14-Mar-18
               ' The first default entry that matches decides the control's fate. An entry matches
               ' when the upper-case form name is Like its form pattern (an empty pattern becomes
               ' "*") and the upper-case label is Like its name pattern. Equal text skips the
               ' control, different text ends the scan and the control is written, and no match
               ' also writes it.
               If iniDefaultValAR IsNot Nothing Then
                  TOP = UBound(iniDefaultValAR)
                  J = 0
                  While J <= TOP
                     If J = 69 Then
                        J = J
                     End If
                     ts2 = UCase(iniDefaultFormAR(J))
                     If iniDefaultFormAR(J) = "" Then
                        ts2 = "*"
                     End If
                     If s2 = "cboTemplate" Then
                        If iniDefaultNamesAR(J) = s2 Then
                           J = J
                        End If
                     End If
                     If ctls Like ts2 Then
                        If ins Like UCase(iniDefaultNamesAR(J)) Then
                           If Ctl.Text = iniDefaultValAR(J) Then 'IfIniDefault to cur val same, no need to write
                              GoTo LoopNxtCtl
                           Else
                              Exit While
                           End If
                        End If
                     End If
                     J = J + 1

                  End While

               End If

               On Error Resume Next
               Err.Clear()
               TRetCode = CShort(-3)
               ' Error 343 or a negative result marks a standalone control; any other error is
               ' sent to the handler further down.
               TRetCode = GetCTLIndex(Ctl)
               Ern = Err.Number
               Erd = Err.Description
               On Error GoTo ErrHand
               ' The default value is Text. A CheckBox writes Checked as True or False, e.g.
               ' "chkAuto=True". A RadioButton is written only when checked, so a group records
               ' just its selected option.
               If Ern = 343 Or TRetCode < 0 Then 'not in a control array
                  ts2 = s2 & "=" & Ctl.Text
                  If TypeOf Ctl Is CheckBox Then
                     CHK = CType(Ctl, CheckBox)
                     ts2 = s2 & "=" & CStr(CHK.Checked)
                  ElseIf TypeOf Ctl Is RadioButton Then
                     OPT = CType(Ctl, RadioButton)
                     If OPT.Checked Then

                        ts2 = s2 & "=" & CStr(OPT.Checked)
                     Else
                        GoTo LoopNxtCtl
                     End If
                  ElseIf TypeOf Ctl Is TextBox Then
                  ElseIf TypeOf Ctl Is ComboBox Then    'ts
                     CBO = CType(Ctl, ComboBox)
                     If CBO.DropDownStyle = ComboBoxStyle.DropDown Then  'xxx Fri 21-Jun-13
                        'save it is an edit line??
                        L = L
                     End If
                  ElseIf TypeOf Ctl Is CheckedListBox Then  'xxx Fri 21-Jun-13
                     ' CheckedListBox is tested before ListBox, which it derives from, so it gets
                     ' one line per item and skips the common write. E.g. label lstX with items A
                     ' and B, only B checked, gives "lstX[A]=False" and "lstX[B]=True".
                     ts2 = s1
                     L = L
                     CLST = CType(Ctl, CheckedListBox)
                     TOP = CLST.Items.Count - 1
                     J = 0
                     While J <= TOP
                        ts2 = s2 & "[" & CLST.Items(J).ToString & "]" & "=" & CStr(CLST.GetItemChecked(J))
                        PrintLine(118, ts2)
                        IniAR(iniNdx) = ts2
                        iniLines = CShort(iniLines + 1)
                        J = J + 1
                     End While

                     GoTo LoopNxtCtl
                  ElseIf TypeOf Ctl Is FileListBox Then
                     FIL = CType(Ctl, FileListBox)
                     ' The file list line joins the folder path and the selected file name with
                     ' "\".
                     ts2 = s2 & "=" & FIL.Path & "\" & Ctl.Text
                  ElseIf TypeOf Ctl Is ListBox Then
                     LST = CType(Ctl, ListBox)
                     ts2 = s2 & "=" & Ctl.Text
                     If TypeOf Ctl Is CheckedListBox Then
                        L = L
                     End If
                     ' A MultiExtended list writes one line per item with its selected state;
                     ' other lists fall through with just their Text.
                     If LST.SelectionMode = SelectionMode.MultiExtended Then
                        TOP = LST.Items.Count - 1
                        J = 0
                        While J <= TOP
                           ts2 = s2 & "[" & LST.Items(J).ToString & "]" & "=" & CStr(LST.GetSelected(J))
                           PrintLine(118, ts2)
                           IniAR(iniNdx) = ts2
                           iniLines = CShort(iniLines + 1)
                           J = J + 1
                        End While
                        GoTo LoopNxtCtl

                     Else
                        GoTo ListEnd
                     End If

                  ElseIf TypeOf Ctl Is DateTimePicker Then
                     DTP = CType(Ctl, DateTimePicker)
                     ' The picker's Value replaces Text only when Text is empty.
                     If DTP.Text = "" Then 'huh why?
                        ts2 = s2 & "=" & CStr(DTP.Value)
                     End If
                     L = L
                  End If
ListEnd:
                  If Left(ts2, 12) = "cboAccntDisc" Then
                     L = L
                  End If
                  ' Line breaks inside a value become the NLc, LFc and CRc markers so each setting
                  ' stays on one line. NL is replaced before lone vbLf and vbCr.
                  ts2 = Replace(Replace(Replace(ts2, NL, NLc), vbLf, LFc), vbCr, CRc)
                  PrintLine(118, ts2)
                  IniAR(iniNdx) = ts2
                  iniLines = CShort(iniLines + 1)
                  If pDOFndebug Then
                     fnDebug(ts2, pDebugLevel, True, True, True, False, False, False, 2000000, 0, "")
                  End If

               Else
                  If Ern <> 0 Then
                     GoTo ErrHand
                  End If
                  ' Control-array members write "label(index)=value", e.g. "optMode(2)=True". The
                  ' FileListBox line below omits the index.
                  ts2 = s2 & "(" & TRetCode & ")" & "=" & Ctl.Text
                  If TypeOf Ctl Is CheckBox Then
                     CHK = CType(Ctl, CheckBox)
                     ts2 = s2 & "(" & TRetCode & ")" & "=" & CStr(CHK.Checked)
                  ElseIf TypeOf Ctl Is RadioButton Then
                     OPT = CType(Ctl, RadioButton)
                     If OPT.Checked Then
                        ts2 = s2 & "(" & TRetCode & ")" & "=" & CStr(OPT.Checked)
                     Else
                        GoTo LoopNxtCtl
                     End If
                  ElseIf TypeOf Ctl Is TextBox Then
                  ElseIf TypeOf Ctl Is FileListBox Then
                     FIL = CType(Ctl, FileListBox)
                     ts2 = s2 & "=" & FIL.Path & "\" & Ctl.Text
                  ElseIf TypeOf Ctl Is ComboBox Then
                     CBO = CType(Ctl, ComboBox)
                  ElseIf TypeOf Ctl Is Label Then
                  ElseIf TypeOf Ctl Is DateTimePicker Then
                     DTP = CType(Ctl, DateTimePicker)
                     If DTP.Text = "" Then 'huh why?
                        ts2 = s2 & "(" & TRetCode & ")" & "=" & CStr(DTP.Value)
                     End If

                  ElseIf TypeOf Ctl Is CheckedListBox Then  'xxx Fri 21-Jun-13
                     ts2 = s1
                     L = L

                     CLST = CType(Ctl, CheckedListBox)
                     TOP = CLST.Items.Count - 1
                     J = 0
                     While J <= TOP
                        ' Each item line takes the form "label(index)[item]=True" or "=False".
                        ts2 = s2 & "(" & TRetCode & ")" & "[" & CLST.Items(J) & "]" & "=" & CLST.GetItemChecked(J)
                        PrintLine(118, ts2)
                        IniAR(iniNdx) = ts2
                        iniLines = CShort(iniLines + 1)
                        J = J + 1
                     End While
                     GoTo LoopNxtCtl

                  End If
                  If MyTesting Then
                     If Left(s1, 3) = "mnu" Then
                        L = L
                     End If
                  End If
                  ts2 = Replace(Replace(Replace(ts2, NL, NLc), vbLf, LFc), vbCr, CRc)
                  PrintLine(118, ts2)
                  IniAR(iniNdx) = ts2
                  iniLines = CShort(iniLines + 1)

               End If
            End If
         End If
LoopNxtCtl:
      Next
      ' The terminator is written even when pJustDump suppressed every control line.
      ts2 = "[]"
      PrintLine(118, ts2)
      IniAR(iniNdx) = ts2
      iniLines = CShort(iniLines + 1)
      If pDOFndebug Then
         fnDebug(ts2, pDebugLevel, True, True, True, False, False, False, 2000000, 0, "") 'header
      End If

      ' With pClose False, channel 118 stays open so a following call with pOpen False continues
      ' the same file.
      If pClose Then
         FileClose(118)
         If pDOFndebug Then
            fnDebug("Save Settings Exit close=" & pClose & " from=" & f.Name, pDebugLevel, False, True, True, False, False, False, 2000000, 0, "")
         End If


         ' Outside append mode, the INI was already moved to .bak at open, so the delete usually
         ' finds nothing before the "~" file is renamed into place.
         If pOpenHow <> "A" Then
            If My.Computer.FileSystem.FileExists(iniFFn) Then
               Kill(iniFFn)
            End If


            My.Computer.FileSystem.MoveFile(iniFFn & "~", iniFFn)
         End If
         If pDOFndebug Then
            fnDebug("Save Settings Exit close=" & pClose & " " & pDOFndebug & " " & pOpenHow, pDebugLevel, False, True, True, False, False, False, 2000000, 0, "")

         End If
      End If
ExitSave:
      Exit Sub

ErrHand:

      ErrCnt = ErrCnt + 1
      Ern = Err.Number
      Erd = Err.Description
      pOutReason = "Save settings do it err=" & Ern & " " & Erd
      ' Error 70 asks whether to retry; No calls CloseEnd, while Yes resumes at BegOpen. When
      ' pOpen is False that resume skips the open and writes the section header again.
      If Ern = 70 Then
         pOutReason = TheFFN & " is held by another process, retry?"
         Msg = pOutReason
         retB = MyMsgBox(Msg, MsgBoxStyle.YesNo, "TransImporter4", Nothing, Nothing)
         If retB = MsgBoxResult.No Then
            CloseEnd()
         End If
         Resume BegOpen
      End If

      If MyTesting Then
         Stop
      End If
      If Ern = 52 Then

      End If
      ' Other errors close file 118, put back the previous INI from the .bak file if it is
      ' missing, and are reported before ending the save.
      FileClose(118)
      ' The INI is restored from .bak only outside append mode, and only when the INI is missing
      ' and the .bak exists. Any partial "~" file is left in place.
      If pOpenHow <> "A" AndAlso Not My.Computer.FileSystem.FileExists(iniFFn) AndAlso My.Computer.FileSystem.FileExists(iniFFn & ".bak") Then
         My.Computer.FileSystem.CopyFile(iniFFn & ".bak", iniFFn)
      End If
      DoErrorsNoReturn(pOutReason, ErrorC & t & t & t & t & pOutReason, MsgYesNo, MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
      ' Resume clears the error state before leaving through ExitSave.
      Resume ExitSave

   End Sub

   Public Function WriteLogFormated(ByRef pName As String, ByRef pRefNo As String, ByRef pRow As Integer,
                                    ByRef pMsg As String, ByRef pType As String, Optional ByRef pErrCode As String = Info,
                                    Optional ByRef pListID As String = "", Optional ByRef pTxnID As String = "",
                                    Optional ByRef pEditSequence As String = "", Optional ByRef pDisplay As Boolean = False) As Boolean
      Dim s As String
      If pListID <> "" Then
         s = "ListID=" & pListID
      ElseIf pTxnID <> "" Then
         s = "TxnID=" & pListID


      End If

      ' The log line is tab-separated: error code, row, name and reference number, then the type
      ' and message joined by a space.
      s = pErrCode & t & pRow & t & pName & t & pRefNo & t & pType & " " & pMsg
      ' The literal "added" goes in the same argument position where WriteNew2Log passes pAdded.
      ' The function returns True whatever WriteLog does.
      WriteLog(s, pDisplay, False, "", "", "", "", "", "", "added", "")
      Return True

   End Function
   Public Sub WriteNew2Log(ByVal pMsg As String, Optional ByVal pDisplay As Boolean = True,
                           Optional ByVal pName As String = "", Optional ByVal pAmtStr As String = "",
                           Optional ByVal pRefNo As String = "", Optional ByVal pDoingTrns As String = "",
                           Optional ByVal pDate As String = "", Optional ByVal pTrns As String = "",
                           Optional ByVal pAdded As String = "")


      ' Forwards every argument in order, with False as the third argument and an empty final
      ' argument.
      WriteLog(pMsg, pDisplay, False, pName, pAmtStr, pRefNo, pDoingTrns, pDate, pTrns, pAdded, "")

   End Sub


End Module
