' Loads the program's settings file into IniAR and pushes each keyword's value into the matching
' control of one form. A pending new settings file first replaces the current one, keeping the old
' one as a .BAK1 copy. The form is located in FormsAR, and its position selects the control list
' in CtlCollectionAR. The file is read only on the first call or when pNew is set; later calls
' reuse the lines already cached in IniAR. Lines in the form's [section] are matched to control
' Tags and applied according to control type, while unknown keywords and unusable values are
' collected and shown as warnings at the end. An error handler retries the read on a
' permission-denied error by resuming at StartReadIni.
Imports Microsoft.VisualBasic.Compatibility.VB6

Partial Module CommonM

    ''' <summary>
    ''' Returns True once processing ends, and False when the form is not in FormsAR, when the file
    ''' and its backup are both missing, or when the user declines the backup. pOnlyKW limits
    ''' processing to keywords that match its patterns with Like, after both sides are upper-cased.
    ''' For example, with two exact names, CtlArrayNo starts at 2 and drops to 0 as each name is
    ''' found. The next keyword line takes it to -1, and that ends the scan early.
    ''' </summary>
    Public Function ReadIni(Optional ByRef pForm As Form = Nothing, Optional ByRef pReportErr As Boolean = True, Optional ByRef pReportIniValErr As Boolean = True,
                             Optional ByRef pOnlyKW As String() = Nothing, Optional pNew As Boolean = False) As Boolean
        Dim RecNo As Short
        Dim IniFormName As String
        Dim LastKeyWordUp As String
        Dim OnlyKWAR As Object
        Dim GoodKWfm As Boolean

        Dim iList As Short = 0
        Dim i As Short = 0
        Dim n As Short = 0
        Dim n2 As Short = 0
        Dim s As String = ""
        Dim x As String = ""
        Dim FormCapU As String = ""
        Dim Z1 As String = ""
        Dim KeySubName1U As String = ""
        Dim KeyWord1 As String = ""
        Dim KeySubName1 As String
        Dim KeyValU As String
        Dim KeyValF As String = ""
        Dim KeyWordUp As String
        Dim IniForm As Form
        Dim CtrlName As String = ""
        Dim CtlName As String = ""
        Dim CtlVal As String = ""
        Dim CtlNdx As Short
        Dim FormName As String = ""
        Dim CtlArray1 As String = ""
        Dim ReadIniErrorList As String = ""
        Dim NotIniValCNT As String = ""
        Dim KeyVal1 As String = ""
        ' With pOnlyKW set, CtlArrayNo counts the exact names still to be found, and a value below
        ' zero ends the scan. Without pOnlyKW it stays at -9 and is ignored.
        Dim CtlArrayNo As Short = -3
        Dim NotFoundCNT As String = 0
        ' Counts every problem reported on checkboxes, combos and unmatched keywords. Text is
        ' added to a warning list only while this count is below TCTrnsAccntModedEn, which keeps
        ' the message boxes short.
        Dim TrnsAccountDisp As Short = 0
        ' Set when the record carries the cboAllInd marker; a combo then only gets the value added
        ' to its list, with no selection made.
        Dim ignoreWithin As Boolean
        Dim ctli As Integer = 0
        Dim ctlLow As Integer = 0
        Dim ctlHigh As Integer = 0
        Dim ctlIdx As Integer = 0
        Dim ctlcnt As Short
        Dim TabAR As String()
        Dim DIR As DirListBox
        Dim Dtm As DateTimePicker
        Dim NUD As NumericUpDown
        On Error GoTo Err_Renamed
        Dim Fun As Short
        Dim CatV As String
        Dim keynm As String

        fnDebug("Read Ini Entered FFn=" & iniFFn, 5, False, True, True, False, False, False, 2000000, 0, "")
        ' ReadIniErrorList, NotFoundCNT and NotIniValCNT collect lines of text that are shown as
        ' warnings after processing, when pReportErr is set.
        ctlIdx = 0
        NotFoundCNT = ""
        ReadIniErrorList = ""

        ' A pending file at ProdPath & IniFNTxtNew takes over as the settings file. Any older
        ' .BAK1 is deleted first, because RenameFile throws when the target name already exists.
        If My.Computer.FileSystem.FileExists(ProdPath & IniFNTxtNew) Then
            If My.Computer.FileSystem.FileExists(iniFFn) Then
                fnDebug("Read Ini both Ini and txt.ini found - renaming to " & iniFFn & ".BAK1", 5, False, True, True, False, False, False, 2000000, 0, "")
                If My.Computer.FileSystem.FileExists(iniFFn & ".BAK1") Then
                    Kill(iniFFn & ".BAK1")
                End If
                My.Computer.FileSystem.RenameFile(iniFFn, iniFn & ".BAK1")
                My.Computer.FileSystem.RenameFile(ProdPath & IniFNTxtNew, iniFn)
                fnDebug("Read Ini.txt renamed to ini ", 5, False, True, True, False, False, False, 2000000, 0, "")
            Else
                fnDebug("Read ini rename old ini to new " & iniFn, 5, False, True, True, False, False, False, 2000000, 0, "")
                My.Computer.FileSystem.RenameFile(ProdPath & IniFNTxtNew, iniFn)
                fnDebug("Read Ini.txt renamed to new ini ", 5, False, True, True, False, False, False, 2000000, 0, "")
            End If
        End If
        ' TheFFN is the file name that the permission-denied handler shows in its retry prompt.
        TheFFN = iniFFn
        CtlArrayNo = -9
        If IsNothing(pOnlyKW) = False Then
            CtlArrayNo = UBound(pOnlyKW) + 1
            OnlyKWAR = pOnlyKW
        End If

        On Error GoTo Err_Renamed
        ' With no form passed, the keys for frmMain are applied.
        If pForm IsNot Nothing Then
            IniForm = pForm
        Else
            IniForm = frmMain
        End If
        FormName = IniForm.Name
        fnDebug("Read Ini form=" & FormName, 5, False, True, True, False, False, False, 2000000, 0, "")
        ' Fun starts at a negative marker meaning not found. n counts only the non-Nothing entries
        ' of FormsAR, so for {A, Nothing, B} form B gets Fun = 1, and that value indexes
        ' CtlCollectionAR.
        Fun = -9390
        n = 0
        For Each FRM In FormsAR
            If FRM IsNot Nothing Then
                If IniForm.Name = FRM.Name Then
                    Fun = n
                    Exit For
                End If
                n = n + 1
            End If
        Next

        ' An unregistered form returns False before the file is touched.
        If Fun < 0 Then
            retB = 0
            Return False
        End If

        ReDoIniSwt = False
        ' IniAR is rebuilt from the file only on the first call (iniNdx = 0) or when pNew is set.
        ' Otherwise the cached lines are processed again against this form. The first allocation
        ' leaves 1501 slots beyond iniNdx.
        If iniNdx = 0 OrElse pNew Then
            ReDim IniAR(iniNdx + 1500)
            NotIniValCNT = ""
        Else
            GoTo SkipRead
        End If
' The permission-denied handler resumes here and reads the file again from the start.
StartReadIni:
        ' When the file is missing, the user is offered the emergency copy iniFFn & "~". Yes
        ' copies it into place and also refreshes a second copy named "~~", deleting the old one
        ' first because CopyFile without overwrite throws. No returns False, and Cancel ends the
        ' program through CloseEnd.
        If Not My.Computer.FileSystem.FileExists(iniFFn) Then
            fnDebug("Read Ini not found FFn=" & iniFFn, 5, False, True, True, False, False, False, 2000000, 0, "")
            s = iniFFn & "~"
            If My.Computer.FileSystem.FileExists(s) Then
                Msg = "Normal Ini file was not found but emergency backup file was found. Do you want to use it?. Cancel to terminate TheProgram."
                retB = MsgBox(Msg, MsgBoxStyle.YesNoCancel)
                If retB = vbCancel Then
                    fnDebug("Read ini canceled by user", 5, False, True, True, False, False, False, 2000000, 0, "")
                    CloseEnd()
                ElseIf retB = vbYes Then
                    My.Computer.FileSystem.CopyFile(s, iniFFn)
                    x = s & "~~"
                    If My.Computer.FileSystem.FileExists(x) Then
                        Kill(x)
                    End If
                    My.Computer.FileSystem.CopyFile(s, x)
                Else
                    Return False
                End If
            Else
                Return False
            End If
        End If
        ' File number 118 is closed after the read loop and again in the error handler.
        FileOpen(118, iniFFn, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)
        fnDebug("Read Ini - file opened " & iniFFn, 5, False, True, False, False, False, False, 2000000, 0, "")
        Do While Not EOF(118)
            s = LineInput(118)
            RecNo = RecNo + 1
            ' Lines starting with ";" are comments, and only the one starting with iniVerCon is
            ' stored. The rest of their IniAR slots stay empty, and processing skips them like
            ' blank lines.
            If Left(s, 1) = ";" Then
                If Left(s, 5) = iniVerCon Then
                    INIVer = Trim$(Mid(s, 6))
                    ' IniVerNo is built by padding each dot-separated part of ThisVer to four
                    ' digits, so "4.2.17" becomes "000400020017".
                    sAR = Split(ThisVer, ".")
                    n = UBound(sAR)
                    x = ""
                    If n > -1 Then
                        For i = 0 To n
                            x = x & Format$(Val(sAR(i)), "0000")
                        Next i
                    End If
                    IniVerNo = x
                    ' Every NL, NLc, LFc, CRc and vbCr in the version line is turned into vbLf
                    ' before it is stored.
                    IniAR(RecNo - 1) = Replace(Replace(Replace(Replace(Replace(Replace(s, NL, vbLf), vbCr, vbLf), NLc, vbLf), LFc, vbLf), CRc, vbLf), vbCr, vbLf)
                End If
            Else
                i = InStr(s, "=")
                ' IniAR grows by 100 slots whenever the record number reaches its upper bound, so
                ' files of any length fit.
                If RecNo >= UBound(IniAR) Then
                    ReDim Preserve IniAR(RecNo + 100)
                End If
                ' Anything from the first tab onward is dropped, so "txtName=abc<TAB>note" is
                ' stored as "txtName=abc".
                TabAR = Split(s, vbTab)
                If TabAR.Length > 1 Then
                    s = TabAR(0)
                End If
                IniAR(RecNo - 1) = s
                If s <> "" Then
                    If s.StartsWith("txtDebugLevel") Then
                        i = i
                    End If
                End If
            End If
            fnDebug(s, 5, True, False, False, False, False, False, 2000000, 0, "")
        Loop
        fnDebug("Read Ini File Read", 5, True, False, False, False, False, False, 2000000, 0, "")
        ' iniNdx counts every line read, comment lines included, so slot RecNo - 1 always holds
        ' file line RecNo.
        iniNdx = RecNo
        FileClose(118)

        ' The array is trimmed to iniNdx + 1 elements, which the check at the top of the
        ' processing loop relies on.
        ReDim Preserve IniAR(RecNo)
SkipRead:
        fnDebug("Read Ini, Processing", 5, False, True, True, False, False, False, 2000000, 0, "")
        If iniNdx > 0 Then
            ' RecNo becomes the 1-based file line number again, for use in messages.
            For iList = 0 To iniNdx - 1
                If iniNdx >= IniAR.Length Then Exit For
                s = IniAR(iList)
                RecNo = iList + 1
                ignoreWithin = False
                ' The cboAllInd marker may sit anywhere in the line. It is removed before parsing
                ' and only sets ignoreWithin.
                If InStr(s, cboAllInd) > 0 Then
                    ignoreWithin = True
                    s = Replace(s, cboAllInd, "")
                    i = i
                End If
                KeyValF = s

                If s = "" Then
                    i = i
                End If
                ' x is the trimmed line used to split keyword and value. KeyWordUp is its
                ' upper-case form, used for tests that ignore case.
                x = Trim$(KeyValF)
                KeyWordUp = UCase$(Trim$(KeyValF))

                n = InStr(KeyValF, "=")
                If n > 0 Then
                    CatV = Trim$(Left$(KeyValF, n - 1))
                End If
                ' A "[name]" header starts a section, and IniFormName keeps the header's own case,
                ' so "[frmMain]" gives "frmMain". An empty header "[]" clears the section, so the
                ' lines after it belong to no form.
                If Left(KeyWordUp, 1) = "[" Then
                    If (IniFormName <> FormName AndAlso IniFormName <> "") AndAlso KeyWordUp = "[]" AndAlso GoodKWfm <> False Then
                        Exit For
                    End If
                    If Mid(KeyWordUp, 2) = "]" Then
                        IniFormName = ""
                        LastKeyWordUp = IniFormName
                        GoTo L20
                    End If

                    FormCapU = Mid(KeyWordUp, 2, Len(KeyWordUp) - 2)
                    IniFormName = Mid(KeyValF, 2, Len(KeyWordUp) - 2)
                    LastKeyWordUp = IniFormName
                Else
                    ' CatV and keynm drop the first three characters of the section and form names
                    ' for display, so "frmSettings" becomes "Settings" and then "Xtra Settings".
                    ' CatV labels unmatched keywords in the warning.
                    CatV = Mid(IniFormName, 4)
                    keynm = Mid(IniForm.Name, 4)
                    If CatV = "Settings" Then CatV = "Xtra Settings"
                    If keynm = "Settings" Then keynm = "Xtra Settings"

                    ' Lines in another form's section are skipped. Once this form's keys have been
                    ' reached (GoodKWfm), such a line ends the whole scan, because a form's keys
                    ' are read as one block. Lines with no section apply to every form.
                    If IniFormName <> FormName AndAlso IniFormName <> "" Then
                        If GoodKWfm Then
                            Exit For
                        Else
                            GoTo L20
                        End If
                    End If

                    If Len(KeyWordUp) < 1 Then GoTo L20
                    ' Lines starting with *, # or ! are treated as comments, as are lines starting
                    ' with ";", which appear only in cached data.
                    If Left$(KeyWordUp, 1) = "*" OrElse
                    Left$(KeyWordUp, 1) = "#" OrElse
                    Left$(KeyWordUp, 1) = "!" OrElse
                    Left$(KeyWordUp, 1) = ";" Then GoTo L20


                    ' A line without "=" is reported as an invalid record and skipped.
                    i = InStr(KeyWordUp, "=")
                    If i = 0 Then
                        Msg = "TransImporter4 invalid ini record #=" & RecNo & NL &
                        KeyValF
                        DoErrorsNoReturn(Msg, "ERROR" & vbTab & Msg, MsgYesNo, MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                        GoTo L20
                    Else
                        ' The keyword and KeyVal are split from the trimmed line. KeyVal1 is cut from
                        ' the untrimmed line at its own "=" so that trailing spaces in the value
                        ' survive for text boxes and DropDown combos.
                        KeyWord1 = Left$(KeyWordUp, i - 1)
                        KeyWord = Left(x, i - 1)
                        KeyVal = Mid(x, i + 1)

                        KeyValU = UCase$(KeyVal)
                        KeyVal1 = Mid$(KeyValF, InStr(KeyValF, "=") + 1)
                        KeySubName1 = ""
                        CtlArray1 = ""
                        ' An optional "[sub]" suffix names a list item. For example,
                        ' "lstCols[Amount]=True" gives KeyWord "lstCols" and KeySubName1 "Amount".
                        ' A suffix with no closing "]" skips the line.
                        i = InStr(KeyWord, "[")
                        If i > 0 Then
                            n = InStr(i + 1, KeyWord, "]")
                            If n = 0 Then
                                Msg = "Invalid Control KeySubName Ini=" & s & ", rec#=" & RecNo
                                GoTo L20
                            End If
                            KeySubName1 = Trim$(Mid$(KeyWord, i + 1, n - i - 1))
                            KeyWord = Left$(KeyWord, i - 1)
                            KeyWord1 = UCase$(KeyWord)
                            i = i
                        End If

                        ' An optional "(n)" suffix selects one control of an indexed set. For
                        ' example, "cboAcct(2)=Sales" gives CtlArray1 "2" and KeyWord "cboAcct". A
                        ' suffix with no closing ")" skips the line.
                        i = InStr(KeyWord, "(")
                        If i > 0 Then
                            n = InStr(i + 1, KeyWord, ")")
                            n2 = n
                            If n = 0 Then
                                Msg = "Invalid Control Array Ini=" & s & ", rec#=" & RecNo
                                GoTo L20
                            End If

                            CtlArray1 = Mid$(KeyWord1, i + 1, n - i - 1)
                            KeyWord = Left(KeyWord, i - 1)
                            KeyWord1 = UCase$(KeyWord)
                            i = i
                        End If

                        KeyWord1 = UCase(KeyWord)
                    End If

                    If IniFormName <> FormName AndAlso IniFormName <> "" Then GoTo L20

                    ' Marks that a key of this form has been reached, which lets the section tests
                    ' above stop the scan at the next foreign section.
                    GoodKWfm = True

                    ' In filtered mode only keywords matching a pattern go on to L10. A matched
                    ' pattern without "*" is marked with a leading "~" so it cannot match again,
                    ' and the remaining count drops by one.
                    If IsNothing(pOnlyKW) = False Then
                        If CtlArrayNo > 0 Then
                            For n2 = 0 To UBound(OnlyKWAR)
                                s = UCase(OnlyKWAR(n2))
                                If s = "" Then GoTo L20
                                If KeyWord1 Like s Then
                                    If Not InStr(s, "*") > 0 Then
                                        CtlArrayNo = CtlArrayNo - 1
                                        OnlyKWAR(n2) = "~" & OnlyKWAR(n2)
                                    End If
                                    GoTo L10
                                End If
                            Next n2
                            GoTo L20
                        Else
                            CtlArrayNo = CtlArrayNo - 1
                            GoTo L20
                        End If
                    End If
L10:
                    ' The obsolete keyword produces one notice per session, guarded by
                    ' ReadInibDoneAsked, and its value is never applied.
                    If KeyWord = "txtDBNameDateTime" AndAlso ReadInibDoneAsked = False Then
                        ReadInibDoneAsked = True
                        MyMsgBox("txtDBNameDateTime has been replaced with map setting dbdatetimeNm, please check the map files", MsgBoxStyle.OkOnly, "", Nothing, Nothing)
                        GoTo L20
                    End If
                    ' Every control of the form is compared with the keyword. Item is called with
                    ' ctli + 1, so the collection is indexed from 1, while ctlLow stays 0.
                    ctlHigh = CtlCollectionAR(Fun).Count - 1
                    For ctli = ctlLow To ctlHigh
                        CTL = CtlCollectionAR(Fun).Item(ctli + 1)

                        CtlName = ""
                        CtlVal = ""
                        CtrlName = ""
                        CtlNdx = -3
                        CtlName = CTL.Tag
                        CtrlName = CTL.Name
                        ' Reading Text and the control index runs under Resume Next, so a control
                        ' without these properties does not jump to Err_Renamed. Ern and Erd keep
                        ' whatever error occurred.
                        On Error Resume Next
                        Err.Clear()
                        CtlVal = CTL.Text
                        CtlVal = CTL.Text
                        If FormName = "frmCustomFlds" Then
                            If CtrlName.StartsWith("_cboColCFItem") Then
                                i = i
                            End If
                        End If
                        CtlNdx = GetCTLIndex(CTL)
                        Ern = Err.Number
                        Erd = Err.Description

                        If Len(CtlVal) = 0 Then
                            CtlVal = CTL.ToString
                        End If
                        On Error GoTo Err_Renamed
                        If CtlNdx > -1 Then
                            i = i
                        End If

                        ' Only the part of the Tag before the first "\" is the keyword, so a Tag
                        ' of "txtPath\extra" matches "txtPath". Controls with an empty Tag never
                        ' match.
                        i = InStr(CtlName, "\")

                        If i > 0 Then
                            CtlName = Trim$(Left$(CtlName, i - 1))
                        End If
                        If Len(CtlName) = 0 Then
                        Else
                            KeyWordUp = UCase$(CtlName)
                            If CtlName = "txtPromoCode" AndAlso Left$(KeyValF, 8) = "txtPromo" Then
                                i = i
                            End If
                            ' The keyword is compared with the Tag regardless of case. When an
                            ' index was given, the control's index from GetCTLIndex must equal its
                            ' numeric value, or the scan moves on to the next control.
                            If KeyWord1 = UCase$(CtlName) Then
                                If Len(CtlArray1) > 0 Then
                                    If TypeOf CTL Is ComboBox Then
                                        If CtlNdx <> ValDecSymFun(CtlArray1, "") Then
                                            GoTo L30
                                        End If
                                    ElseIf CtlNdx <> ValDecSymFun(CtlArray1, "") Then
                                        GoTo L30
                                    End If
                                    i = i
                                End If
                                If FormName = "frmCustomFlds" Then
                                    If CtrlName.StartsWith("_cboColCFItem") Then
                                        i = i
                                    End If
                                End If
                                ' A checkbox with an empty value is listed in ReadIniErrorList.
                                ' Any other value is assigned to Checked as a Boolean conversion,
                                ' and text that does not convert raises an error handled by
                                ' Err_Renamed.
                                If TypeOf CTL Is CheckBox Then
                                    CHK = CTL
                                    If KeyVal = "" Then
                                        TrnsAccountDisp = TrnsAccountDisp + 1
                                        If TrnsAccountDisp < TCTrnsAccntModedEn Then
                                            ReadIniErrorList = ReadIniErrorList & KeyVal & ", screen=[" & IniForm.Text & " #" &
                                                                    iList & " " & Mid$(CHK.Text, 4) & KeyValF & NL
                                        End If
                                        GoTo L20
                                    End If
                                    CHK.Checked = KeyVal
                                    GoTo L20
                                ElseIf TypeOf CTL Is TextBox Then
                                    txt = CTL
                                    If CtrlName = "_txtAttributeFieldNo_0" Then
                                        i = i
                                    End If
                                    ' Text boxes get the untrimmed value, so trailing spaces are
                                    ' kept.
                                    txt.Text = KeyVal1
                                    GoTo L20
                                ElseIf TypeOf CTL Is Label Then
                                    CTL.Text = KeyVal
                                    GoTo L20
                                ElseIf TypeOf CTL Is RadioButton Then
                                    OPT = CTL
                                    ' Radio buttons accept only TRUE, FALSE, 0 or 1, in any case.
                                    ' Other values are skipped without a report.
                                    If KeyValU = "TRUE" OrElse KeyValU = "FALSE" OrElse KeyValU = "0" OrElse KeyValU = "1" Then
                                        OPT.Checked = KeyVal
                                    End If
                                    GoTo L20
                                ElseIf TypeOf CTL Is ComboBox Then
                                    CBO = CTL
                                    ' An empty value leaves the combo unchanged. With
                                    ' ignoreWithin, the list is searched without regard to case,
                                    ' and the value is appended only when missing, with no item
                                    ' selected.
                                    If Len(KeyVal) > 0 Then
                                        i = CBO.Items.Count
                                        If ignoreWithin Then
                                            For i = 0 To CBO.Items.Count - 1
                                                If KeyValU = UCase(CBO.Items(i)) Then
                                                    Exit For
                                                End If
                                            Next
                                            If i >= CBO.Items.Count Then
                                                CBO.Items.Add(KeyVal)
                                            End If
                                            GoTo L20
                                        Else
                                            ' An empty account combo is seeded with the value and
                                            ' selected when bAccountPermissionsErr is set, because
                                            ' it has no list to match against.
                                            If CBO.Items.Count = 0 AndAlso InStr(UCase(CtrlName), "ACCNT") > 0 AndAlso bAccountPermissionsErr Then
                                                CBO.Items.Add(KeyVal)
                                                CBO.SelectedIndex = CBO.Items.Count - 1
                                                GoTo L20
                                            End If
                                            ctlcnt = CBO.Items.Count
                                            FormCapU = UCase$(KeyVal)
                                            ' The normal path selects the first item equal to the
                                            ' value regardless of case.
                                            For i = 0 To CBO.Items.Count - 1
                                                x = UCase$(CBO.Items(i).ToString)
                                                If x = FormCapU Then
                                                    CBO.SelectedIndex = i
                                                    GoTo L20
                                                End If
                                            Next i
                                            ' An unmatched value is reported for an item combo
                                            ' when caching is on and item queries are not
                                            ' bypassed, unless the combo is editable. Editable
                                            ' combos instead get the value appended and selected,
                                            ' with DropDown keeping the untrimmed text.
                                            If (Not aTransImporterM.chkBypassItemQueryLogical AndAlso aTransImporterM.FormSettingsBase.chkCacheEnabled.Checked AndAlso InStr(UCase(CtrlName), "ITEM") > 0) AndAlso
                                            CBO.DropDownStyle <> ComboBoxStyle.DropDown Then
                                                TrnsAccountDisp = TrnsAccountDisp + 1
                                                If TrnsAccountDisp < TCTrnsAccntModedEn Then
                                                    ReadIniErrorList &= KeyVal & ", screen=[" & IniForm.Text & "] #" &
                                            iList & " " & Mid$(CBO.Text, 4) & KeyValF & NL
                                                End If
                                            ElseIf CBO.DropDownStyle = ComboBoxStyle.Simple OrElse CBO.DropDownStyle = ComboBoxStyle.DropDown Then
                                                CBO.Items.Add(If(CBO.DropDownStyle = ComboBoxStyle.DropDown, KeyVal1, KeyVal))
                                                CBO.SelectedIndex = CBO.Items.Count - 1
                                                GoTo L20
                                            Else
                                                TrnsAccountDisp = TrnsAccountDisp + 1
                                                If TrnsAccountDisp < TCTrnsAccntModedEn Then
                                                    ReadIniErrorList &= KeyVal & ", screen=[" & IniForm.Text & "] #" &
                                            iList & " " & Mid$(CBO.Text, 4) & KeyValF & NL
                                                End If
                                            End If
                                            ' A reported value is still appended and selected
                                            ' when the list has fewer than two items, so that it
                                            ' shows.
                                            If CBO.Items.Count < 2 OrElse CBO.DropDownStyle = ComboBoxStyle.DropDown Then
                                                If CBO.DropDownStyle = ComboBoxStyle.DropDown Then
                                                    CBO.Items.Add(KeyVal1)
                                                Else
                                                    CBO.Items.Add(KeyVal)
                                                End If
                                                CBO.SelectedIndex = CBO.Items.Count - 1
                                            End If
                                        End If
                                        GoTo L20
                                    Else
                                        GoTo L20
                                    End If
                                ElseIf TypeOf CTL Is DirListBox Then
                                    ' A directory list takes the path only when that directory
                                    ' exists. Otherwise s, which holds the record unless a pOnlyKW
                                    ' pattern replaced it, is listed in NotFoundCNT.
                                    DIR = CTL
                                    If My.Computer.FileSystem.DirectoryExists(KeyVal) Then
                                        DIR.Path = KeyVal
                                        GoTo L20
                                    Else
                                        NotFoundCNT = NotFoundCNT & s & NL
                                        GoTo L20
                                    End If
                                ElseIf TypeOf CTL Is FileListBox Then
                                    FIL = CTL
                                    ' The value is scanned from the end for the last "\", and the
                                    ' folder before it becomes the list's path if it exists. For
                                    ' example, "C:\Data\in.csv" gives "C:\Data". A value without
                                    ' "\" changes nothing.
                                    For i = Len(KeyVal) To 1 Step -1
                                        If Mid$(KeyVal, i, 1) = "\" Then
                                            s = Mid$(KeyVal, i + 1)
                                            x = Left(KeyVal, i - 1)

                                            If My.Computer.FileSystem.DirectoryExists(x) Then
                                                FIL.Path = Left(KeyVal, i - 1)
                                                GoTo L20
                                            Else
                                                GoTo L20
                                            End If
                                        End If
                                    Next i
                                    GoTo L20
                                ElseIf TypeOf CTL Is CheckedListBox Then
                                    CLST = CTL
                                    s = CLST.Name
                                    If KeyVal = "" Then GoTo L20

                                    ' A non-numeric sub-name checks or unchecks the item whose
                                    ' trimmed text matches it regardless of case, and with no
                                    ' match the line is skipped. A numeric sub-name also skips the
                                    ' line, so the code below runs only when there is no sub-name.
                                    If KeySubName1 <> "" Then
                                        If Not IsNumeric(KeySubName1) Then
                                            KeySubName1U = UCase(KeySubName1)
                                            For i = 0 To CLST.Items.Count - 1
                                                Z1 = UCase$(Trim$(CLST.Items(i)))
                                                If KeySubName1U = Z1 Then
                                                    CLST.SetItemChecked(i, KeyVal)
                                                    GoTo L20
                                                End If
                                            Next i
                                            GoTo L20
                                        Else
                                            GoTo L20
                                        End If
                                    End If
                                    i = ValDecSymFun(KeySubName1, "")
                                    ' SetItemChecked runs under Resume Next, so a bad index is
                                    ' only logged and never reaches Err_Renamed.
                                    On Error Resume Next
                                    CLST.SetItemChecked(i, KeyVal)
                                    Ern = Err.Number
                                    Erd = Err.Description
                                    On Error GoTo Err_Renamed
                                    If Ern <> 0 Then
                                        fnDebug("Readini Error " & IniForm.Name & " Err=" & Ern & " " & Erd & " " & CtrlName & " " & KeyValF, 5, False, True, True, False, False, False, 2000000, 0, "")
                                        GoTo L20
                                    Else
                                        GoTo L20
                                    End If
                                ElseIf TypeOf CTL Is ListBox Then
                                    LST = CTL
                                    s = LST.Name
                                    ' Only multi-select lists are handled, and any other selection
                                    ' mode ignores the value.
                                    If LST.SelectionMode = SelectionMode.MultiExtended Then
                                        If KeySubName1 <> "" Then
                                            ' The name is the item's text, as the settings save
                                            ' writes it, so a numeric name is matched as text too.
                                            For i = 0 To LST.Items.Count - 1
                                                Z1 = UCase$(Trim(LST.Items(i).ToString))
                                                If UCase(KeySubName1) = Z1 Then
                                                    LST.SetSelected(i, KeyVal)
                                                    GoTo L20
                                                End If
                                            Next i
                                        Else
                                            i = ValDecSymFun(KeySubName1, "")
                                            If LST.Items.Count > i Then
                                                LST.SetSelected(i, True)
                                            End If
                                        End If
                                        ' When no item matched the sub-name, the loop leaves i at
                                        ' the old item count. The new item is appended at exactly
                                        ' that index and selected according to the value: with 3
                                        ' items, the new one lands at index 3 and is set to the
                                        ' value.
                                        B = True
                                        If KeySubName1 <> "" Then
                                            B = KeyVal
                                            LST.Items.Add(KeySubName1)
                                        Else
                                            LST.Items.Add(KeyVal)
                                        End If
                                        If LST.Items.Count > i Then
                                            LST.SetSelected(i, B)
                                            GoTo L20
                                        Else
                                            GoTo L20
                                        End If
                                    Else
                                        GoTo L20
                                    End If
                                ElseIf TypeOf CTL Is DateTimePicker Then
                                    Dtm = CTL
                                    ' A value with both date and time is used as it is, and a
                                    ' date with no time is ignored. A bare
                                    ' time gets today's date in front; e.g. "10:30" becomes
                                    ' today's date followed by " 10:30".
                                    If Dtm.Format = DateTimePickerFormat.Time Then
                                        i = InStr(KeyVal, "/")
                                        n = InStr(KeyVal, ":")
                                        If i > 0 AndAlso n > 0 Then
                                            KeyVal = Trim(KeyVal)
                                        ElseIf i > 0 AndAlso n = 0 Then
                                            GoTo L20
                                        Else
                                            KeyVal = Today & " " & KeyVal
                                        End If
                                    ElseIf Dtm.Format = DateTimePickerFormat.Time Then
                                        i = i
                                    End If
                                    ' Only text that IsDate accepts is applied, converted with
                                    ' CDate under the current culture. Anything else is dropped
                                    ' without a report.
                                    If KeyVal <> "" AndAlso IsDate(KeyVal) Then
                                        Dtm.Value = CDate(KeyVal)
                                        GoTo L20
                                    Else
                                        GoTo L20
                                    End If
                                ElseIf TypeOf CTL Is Button Then
                                    CMD = CTL

                                    s = CMD.Name
                                    ' A button's caption is replaced by the value.
                                    CMD.Text = KeyVal
                                    GoTo L20
                                ElseIf TypeOf CTL Is NumericUpDown Then
                                    NUD = CTL
                                    ' Non-numeric values are ignored. A value outside the
                                    ' control's Minimum and Maximum makes the Value setter throw,
                                    ' and Err_Renamed handles that error.
                                    If IsNumeric(KeyVal) Then
                                        NUD.Value = CDec(KeyVal)
                                        GoTo L20
                                    Else
                                        GoTo L20
                                    End If
                                End If

                            End If
                        End If
' L30 is reached when this control did not take the record, either because it did not match or
' because its type has no branch above. The scan then continues with the next control.
L30:
                        If ctlIdx > -1 Then
                            ctlIdx = ctli
                        End If
                        If IsNothing(pOnlyKW) = False AndAlso CtlArrayNo < 0 Then
                            GoTo ReadiniExit
                        End If
                    Next ctli
                    ' After every control has been tried without result, the record is listed in
                    ' NotIniValCNT with its line number and CatV. This includes keywords whose
                    ' control type has no branch above.
                    TrnsAccountDisp = TrnsAccountDisp + 1
                    If TrnsAccountDisp < TCTrnsAccntModedEn Then
                        NotIniValCNT = NotIniValCNT & RecNo & " screen=[" & CatV & "]" & KeyValF & " " & vbNewLine
                    End If
                End If
' Each record ends here, and the section name is restored from the latest header.
L20:
                IniFormName = LastKeyWordUp
                ' In filtered mode, the scan stops as soon as the remaining count drops below
                ' zero.
                If IsNothing(pOnlyKW) = False AndAlso CtlArrayNo < 0 Then
                    fnDebug("Read ini Exit Ini ", 5, False, False, True, False, False, False, 2000000, 0, "")
                    GoTo ReadiniExit
                End If

            Next iList
        End If
        fnDebug("Read ini ending ", 5, False, True, True, False, False, False, 2000000, 0, "")
ReadiniExit:

        ' All three warnings need pReportErr. The value warning also needs pReportIniValErr.
        If pReportErr Then
            If NotIniValCNT <> "" Then
                Msg = "The following ini KeyWords in our config settings file (" &
             iniFn & ") were not found." & vbCrLf & "Usaully occurs when updating a version of This program " &
             "and the settings have changed - " & vbCrLf &
                "This will disappear after you save the settings" & vbCrLf &
               "You may receive this message more than once" & vbCrLf & vbCrLf &
              "YOU SHOULD CHECK YOUR SETTINGS. Continue?" & vbCrLf & vbCrLf &
              "Normal response is to click on YES" & vbCrLf &
             "Rec#      Screen           Keyword   = value" & vbCrLf & NotIniValCNT
                DoErrorsNoReturn(Msg, "WARNING" & vbTab & vbTab & vbTab & vbTab & Msg, MsgYesNo, MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
            End If
            If ReadIniErrorList <> "" Then
                If pReportIniValErr Then
                    Msg = "The following ini Values were not found in QuickBooks but where in the config file (" & iniFn & "). " &
                    "Usaully occurs when something in QuickBooks changes and do no match the settings in This program " & vbCrLf &
                    "This will disappear after you save the settings" & vbCrLf &
                   "You may receive this message more than once" & vbCrLf & vbCrLf &
                      "YOU SHOULD CHECK YOUR SETTINGS. Continue?" & vbCrLf & vbCrLf &
                      "Normal response is to click on YES" & vbCrLf & vbCrLf &
                  "Rec#      Screen           Keyword   = value" & vbCrLf & ReadIniErrorList
                    ' When the cap was reached, the message notes that only the first entries were
                    ' listed.
                    If TrnsAccountDisp >= TCTrnsAccntModedEn Then
                        Msg = Msg & vbCrLf & "Only the first " & TrnsAccountDisp & " were shown"
                    End If
                    DoErrorsNoReturn(Msg, "WARNING" & vbTab & vbTab & vbTab & vbTab & Msg, MsgYesNo, MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                End If
            End If
            If NotFoundCNT <> "" Then
                Msg = "Config Settings (Read Ini): The Following values were not found  " & vbCrLf & vbCrLf &
            NotFoundCNT
                DoErrorsNoReturn(Msg, "WARNING" & vbTab & vbTab & vbTab & vbTab & Msg, MsgYesNo, MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                If TrnsAccountDisp >= TCTrnsAccntModedEn Then
                    Msg = Msg & vbCrLf & "Only the first " & TrnsAccountDisp & " were shown"
                End If
            End If
        End If
        fnDebug("Read ini Exit", 5, False, True, True, False, False, False, 2000000, 0, "")
        ' The function reports success even when warnings were shown.
        ReadIni = True
        Exit Function

Err_Renamed:
        Ern = Err.Number
        Erd = Err.Description
        Msg = ("Read ini Err=" & Ern & " " & Erd)
        ' Permission denied (70) asks whether to retry. No ends the program through CloseEnd, and
        ' otherwise reading restarts at StartReadIni.
        If Ern = 70 Then ' 70: Permission denied
            Msg = TheFFN & " is held by another process, retry?"
            retB = MyMsgBox(Msg, MsgBoxStyle.YesNo, "TransImporter4", Nothing, Nothing)
            If retB = vbNo Then
                CloseEnd()
            End If
            Resume StartReadIni
        End If
        ' In testing mode, Stop breaks into the debugger. File not found (53) then returns False,
        ' and any other error continues after the failing line.
        If MyTesting Then
            Stop
            If Ern = 53 Then
                ReadIni = False
                Exit Function
            End If
            Resume Next
            Resume
            retB = 0
            Return False
        End If
        If MyTesting Then
            Stop
            Resume
        End If
        ' Outside testing, file 118 is closed and the function exits without setting ReadIni, so
        ' it returns False. File not found (53) exits without a message, and any other error is
        ' reported first.
        FileClose(118)
        If Ern = 53 Then
            Exit Function
        Else
            DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & vbTab & Msg, MsgYesNo, MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
            Exit Function
        End If
    End Function

End Module
