' Shared helpers for the forms: file-name cleanup, case-tolerant array search, substring counting,
' delimiter choice, a file-open browse routine and copying items from a first combo box or checked
' list into the others. DoBrowse fills the shared frmMain.CDOpen dialog from a path and file name,
' shows it and hands back the picked name, logging through fnDebug at entry, before the dialog
' opens and on exit. MakeLstOptsSameAs0 uses GetIndexFromEventSender, which passes to
' GetIndexFromCtlName, to decide which lists to refill. Module-level values are shared: TheDlm,
' sAR, sarCnt, MainComplete and the Ern/Erd/Msg error fields.
Imports Scripting
Imports System.IO
Imports System.Reflection


Partial Module CommonM

    Public Function CleanFileName(pS As String) As String
        ' Strips / \ * ? < > " and | and then trims, so " a/b?.txt " becomes "ab.txt".
        Return Trim(Replace(Replace(Replace(Replace(Replace(Replace(Replace(Replace(pS, "/", ""), "\", ""), "*", ""), "?", ""), "<", ""), ">", ""), """", ""), "|", ""))
    End Function

    Public Sub XMLDEB(ByVal pS As String, Optional ByVal pFFn As String = "Z:\Temp\XMLDEB.XML")
        ' Overwrites the target file (append is False) with pS, writing to the default path when
        ' no file name is given.
        My.Computer.FileSystem.WriteAllText(pFFn, pS, False)
    End Sub

    ''' <summary>
    ''' Gives False with a reason when the array is Nothing or the string is empty, and pOutNdx then
    ''' keeps what the caller passed in (-3 by default). Otherwise it tries an exact match, then the
    ''' upper-case form, then the lower-case form, then a case-insensitive scan. For {"abc","Def"}
    ''' and "DEF", the first three searches fail and the scan finds index 1.
    ''' </summary>
    Public Function IsInArray(pAR() As String, pStr As String, Optional ByRef pOutNdx As Integer = -3, Optional ByRef pOutReason As String = "") As Boolean
        Dim Lfn, xx As Integer
        Dim S As String = ""
        Lfn = Lfn ' put breakpoint here
        'checks to see if phrase is in array
        'This is basically Instr(array)
        If pAR Is Nothing Then
            pOutReason = "AR is nothing "
        ElseIf pStr = "" Then
            pOutReason = "String is nil "
        Else
            Dim Str2 As String = pStr.ToUpper

            pOutNdx = Array.IndexOf(pAR, pStr)
            If pOutNdx < 0 Then pOutNdx = Array.IndexOf(pAR, pStr.ToUpper)
            If pOutNdx < 0 Then pOutNdx = Array.IndexOf(pAR, pStr.ToLower)

            If pOutNdx < 0 Then 'try to brute force ignorecase
                For xx = 0 To pAR.Length - 1
                    S = pAR(xx)
                    ' Empty entries are skipped, so they never count as a match.
                    If S <> "" AndAlso S.ToUpper = Str2 Then
                        pOutNdx = xx
                        Exit For
                    End If
                Next
            End If
            IsInArray = pOutNdx > -1
        End If
    End Function

    Public Function ZeroIfUnchecked(ByVal pChk As Object) As Integer
        ' A True Checked converts to -1 in VB, and Abs turns that into 1, so the result is 1 or 0.
        ' pChk is late bound and must have a Checked property.
        ZeroIfUnchecked = Math.Abs(CInt(pChk.Checked))
    End Function

    ''' <summary>
    ''' Counts overlapping matches and puts each 1-based position in pWhere, ending with a comma.
    ''' HowMany("aaa","aa") returns 2 with pWhere "1,2,". By default the match ignores case because
    ''' both strings are upper-cased first.
    ''' </summary>
    Public Function HowMany(ByVal pS As String, ByVal pFnd As String, Optional ByRef pWhere As String = "", Optional ByVal pCaps As Boolean = True) As Short
        Dim IFound As Object = 1
        Dim IRtn As Object = 0
        pWhere = ""
        Dim S As String = pS
        Dim Fnd As String = pFnd

        If pCaps Then
            S = UCase(S)
            Fnd = UCase(Fnd)
        End If

        Do Until IFound = 0
            IFound = InStr(CInt(IFound), S, Fnd)
            If IFound > 0 Then
                pWhere = pWhere & IFound & ","
                IRtn = IRtn + 1
                ' Moving the start by one, not by the match length, is what lets overlapping
                ' matches be found.
                IFound = IFound + 1
            End If
        Loop

        HowMany = CShort(IRtn)
    End Function

    Public Function escapeURLFld(ByVal pS As String) As String
        ' Percent-encodes every character that is not unreserved, so the value can sit inside a
        ' URL query field.
        escapeURLFld = Uri.EscapeDataString(pS)
    End Function

    ''' <summary>
    ''' Clears every combo box after the first and refills it with string copies of the first box's
    ''' items; the first box is left as it is.
    ''' </summary>
    Public Function CopySameAs(pCBOLO As List(Of ComboBox)) As Boolean
        Dim RtnV, Ndx As Integer

        For Each CBO As ComboBox In pCBOLO
            If Ndx > 0 Then
                CBO.Items.Clear()
                For RtnV = 0 To pCBOLO(0).Items.Count - 1
                    CBO.Items.Add(pCBOLO(0).Items(RtnV).ToString)
                Next
            End If
            Ndx = Ndx + 1
        Next

    End Function
    Public Function VB6CopyArray(pAR As Array) As Array
        ' passed array has to be strongly typed, not generic
        If pAR Is Nothing Then
            VB6CopyArray = pAR
        Else
            ' Clone makes a shallow copy: a new top-level array whose elements are the same
            ' references.
            VB6CopyArray = pAR.Clone ' will clone first level array by value
        End If
    End Function

    ''' <summary>
    ''' Sets the module-level TheDlm as a side effect. Text in the settings combo always wins. With
    ''' that text empty and a record present, the choice is t if the record contains it, then a
    ''' comma for the csv extension, then a pipe. An empty combo and an empty record return "".
    ''' </summary>
    Public Function SetTheDLMFromRec(pRec As String) As String
        TheDlm = FormSettings.cboDLM.Text
        If TheDlm = "" AndAlso pRec <> "" Then
            If pRec.Contains(t) Then
                TheDlm = t
            ElseIf FExt = "csv" Then
                TheDlm = ","
            ElseIf pRec.Contains("|") Then
                TheDlm = "|"
            Else
                L = L
            End If
            ' Fallback when no rule above matched: a comma for csv, otherwise t.
            If TheDlm = "" Then
                If FExt = "csv" Then
                    TheDlm = ","
                Else
                    TheDlm = t
                End If
            End If
        End If
        Return TheDlm
    End Function

    ''' <summary>
    ''' Returns True only when a file was picked whose name differs from pPath; pOutFn then holds
    ''' it. Every other exit returns False with the cause in pOutReason.
    ''' </summary>
    Public Function DoBrowse(ByRef pPath As String, ByRef pFn As String, ByRef pOutFn As String, Optional ByRef pFilter As String = "", Optional ByRef pFilterIndex As Short = 1, Optional ByRef pOutReason As String = "") As Boolean
        ' --- Set the path

        pOutReason = ""
        Dim RtnS, FC1, PickedFn, FCAR(), PFCAR() As String
        Dim Ndx, Pos, NdxC As Integer
        fnDebug("Do Browse Entry path=" & pPath & " lblNavigateFolderName=" & FormMain.lblNavigateFolderName.Text &
                " filInput=" & FormMain.filInput.Text & " lblPath=" & FormMain.lblPath.Text, 5, False, True, True, False, False, False, 2000000, 0, "")

        ' Leaves before the dialog is touched until main start-up is done.
        If Not MainComplete Then
            pOutReason = "Not maincomplete"
            GoTo L0 ' return false w/o message as there is other stuff that goes on in main

        End If
        ' The dialog belongs to the main form, so its settings carry over between calls.
        Dim Dlg As OpenFileDialog = frmMain.CDOpen

        On Error GoTo L6
        pOutFn = "" 'init this to nil in case they cancel it
        'Rule for initial dir
        RtnS = pPath

        FC1 = RtnS
        ' The starting folder is pPath with a trailing backslash. If pPath is empty, it is the
        ' folder part of pFn: "C:\Data\a.csv" splits into "C:\Data\a" and "csv", and dropping the
        ' last part of the first piece gives "C:\Data\".
        If (Len(RtnS) > 0) Then
            If (Right(RtnS, 1) <> "\") Then
                RtnS = RtnS & "\"
            End If
            FC1 = RtnS
        Else
            PFCAR = Split(pFn, ".")
            Ndx = UBound(PFCAR)
            If Ndx > 0 Then
                FCAR = Split(PFCAR(0), "\")
                NdxC = UBound(FCAR)
                If NdxC > 0 Then
                    FCAR(NdxC) = ""
                    FC1 = Join(FCAR, "\")
                    If Right(FC1, 1) <> "\" Then FC1 = FC1 & "\"
                End If
            End If
        End If
        ' Builds a wildcard pattern from the extension of pPath's last segment, so "C:\Data\a.csv"
        ' gives "C:\Data\*.csv". This is compared with the picked name further down.
        FCAR = Split(pPath, "\")
        NdxC = UBound(FCAR)
        PFCAR = Split(FCAR(NdxC), ".")
        Pos = UBound(PFCAR)
        FCAR(NdxC) = ""
        If Pos > -1 Then
            RtnS = Join(FCAR, "\") & "*." & PFCAR(Pos)
        Else
            RtnS = pPath & pFn
        End If
        Dlg.FileName = ""
        ' A pFn without a backslash is treated as relative and gets the starting folder in front
        ' of it.
        If pFn <> "" Then Dlg.FileName = If(pFn.Contains("\"), pFn, FC1 + pFn)
        Dlg.Filter = "All Excel (*.xls*;*.csv)|*.xls*;*.csv|All xls* (*.xls*)|*.xls*|All csv (*.csv)|*.csv|All tab delimited text (*.tab;*.tdt,*.tsv;*.txt)|*.tab;*.tdt;*.tsv;*.txt|All files (*.*)|*.*"
        If Len(pFilter) > 0 Then Dlg.Filter = pFilter
        Dlg.FilterIndex = pFilterIndex

        ' The initial directory is set only when the folder exists; otherwise the dialog picks its
        ' own.
        If My.Computer.FileSystem.DirectoryExists(FC1) Then
            Dlg.InitialDirectory = FC1
        End If

        fnDebug("Do Browse Show Dialog path=" & Dlg.InitialDirectory & " lblNavigateFolderName=" & FormMain.lblNavigateFolderName.Text &
                " filInput=" & FormMain.filInput.Text & " lblPath=" & FormMain.lblPath.Text, 5, False, True, True, False, False, False, 2000000, 0, "")

        If Dlg.ShowDialog() <> DialogResult.OK Then
            pOutReason = "Cancelled"
            GoTo L0
        End If
        fnDebug("cmdCD_Click showopen returned  " & PickedFn & " cdFN=" & Dlg.FileName & " lblNavigateFolderName=" & FormMain.lblNavigateFolderName.Text &
                " filInput=" & FormMain.filInput.Text & " lblPath=" & FormMain.lblPath.Text, 5, False, True, True, False, False, False, 2000000, 0, "")


        ' A name that still holds a wildcard is treated as no real pick.
        If InStr(Dlg.FileName, "*") > 0 Then
            pOutReason = "has asterik"
            GoTo L0
        End If


        ' Picking the exact wildcard pattern built above counts as not choosing a file.
        If RtnS = Dlg.FileName Then
            pOutReason = "Same Name=" & RtnS
            GoTo L0
        End If

        PickedFn = Dlg.FileName

        frmMain.lblMsg.Text = ""
        fnDebug("cmdCD_Click showopen returned OK " & PickedFn, 5, False, True, True, False, False, False, 2000000, 0, "")

        Ndx = Len(PickedFn)
        While Ndx >= 1
            If Mid(PickedFn, Ndx, 1) = "\" Then Exit While
            Ndx = Ndx - 1
        End While

        frmMain.filInput.Refresh()

        pOutFn = Dlg.FileName
        DoBrowse = Dlg.FileName <> pPath
        Dlg = Nothing
' Common exit: every outcome, including errors, logs the result and the reason here.
L0:
        fnDebug("Do Browse Entry Exit " & DoBrowse & " " & pOutReason &
                " lblNavigateFolderName=" & FormMain.lblNavigateFolderName.Text & " filInput=" & FormMain.filInput.Text & " lblPath=" & FormMain.lblPath.Text, 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function

L6:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Do Browse Err=" & CStr(Ern) & " " & Erd
        ' When testing, this stops in the debugger and retries the failing line.
        If MyTesting Then Stop : Resume

        DoErrorsNoReturnStd(Msg, Crit, MsgYesNo, MsgBoxStyle.YesNo, 7, False, False, True, 1, False, Nothing)

        ' After the error is reported, control goes back through the common exit, so the result
        ' stays False.
        Resume L0
    End Function

    ''' <summary>
    ''' Needs at least two boxes. Each box after the first is cleared and refilled with the first
    ''' box's item texts, so any earlier items or selection in those boxes are lost.
    ''' </summary>
    Public Sub MakeCBOSameAs0(ByVal pCtl As List(Of ComboBox), Optional ByRef pOutReason As String = "")
        Dim Ndx As Integer = -1
        Dim Ndx2 As Integer


        pOutReason = ""
        If pCtl Is Nothing Then
            pOutReason = "list is nothing"
            Exit Sub
        End If
        If pCtl.Count < 2 Then
            pOutReason = "list count < 2 count=" & pCtl.Count & If(pCtl.Count > 0, pCtl(0).Name, "")
            Exit Sub
        End If

        Dim theItem = If(pCtl(0).Items.Count > 0, pCtl(0).Items(0).ToString, "")
        For Each CBO In pCtl ' cboFld1
            Ndx = Ndx + 1
            If Ndx > 0 Then
                CBO.Items.Clear()

                For Ndx2 = 0 To pCtl(0).Items.Count - 1
                    theItem = pCtl(0).Items(Ndx2).ToString
                    CBO.Items.Add(theItem)
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Copies only the item texts of the first list. The added items start unchecked, so check
    ''' states are not carried over.
    ''' </summary>
    Public Sub MakeLstOptsSameAs0(plstOptsName As List(Of CheckedListBox), Optional ByRef pOutReason As String = "")
        Dim Ndx As Integer = 0
        For Each List0 As CheckedListBox In plstOptsName
            ' The first list is the source and is left as it is. A nonzero Short counts as True, so
            ' a list whose name yields index 0 is also left as it is. Names without the underscore
            ' form return -1 or -3, so those lists are cleared and refilled as well.
            If List0 IsNot plstOptsName(0) AndAlso GetIndexFromEventSender(List0) Then
                List0.Items.Clear()
                For Ndx = 0 To plstOptsName(0).Items.Count - 1
                    List0.Items.Add(plstOptsName(0).Items(Ndx).ToString)
                Next
            End If
        Next
        Exit Sub
Err_Renamed:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Make Lst Opts Same As 0 List Of Err=" & CStr(Ern) & " " & Erd
        If MyTesting Then Stop : Resume

        pOutReason = Msg
        fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")

    End Sub

    ''' <summary>
    ''' The sender is cast to Control, so a sender of any other type makes CType throw.
    ''' </summary>
    Public Function GetIndexFromEventSender(ByVal EventSender As Object, Optional ByRef pOutReason As String = "") As Short
        Return GetIndexFromCtlName(CType(EventSender, Control), pOutReason)
    End Function

    ''' <summary>
    ''' Reads the number after the last underscore of a name that starts with "_": "_cboFld_3"
    ''' splits into "", "cboFld", "3" and gives 3. "_x" gives -3 and "cbo_3" gives -1. It also fills
    ''' the module-level sAR and sarCnt.
    ''' </summary>
    Public Function GetIndexFromCtlName(pCtl As Control, Optional ByRef pOutReason As String = "") As Short
        Dim S As String = ""
        pOutReason = ""
        S = pCtl.Name
        If S <> "" AndAlso S.StartsWith("_") Then
            sAR = Split(S, "_")
            sarCnt = UBound(sAR)

            If IsNumeric(sAR(sarCnt)) Then
                GetIndexFromCtlName = CInt(sAR(sarCnt))
            Else
                pOutReason = "No _ number"
                Return -3
            End If
        Else
            pOutReason = "No _"
            Return -1
        End If
    End Function

    Public Sub LabelUpdate(ByRef pLabel As System.Windows.Forms.Label, pText As String, Optional pDoFNDebug As Boolean = True, Optional pLogIt As Boolean = False, Optional pDebugLevel As Integer = 5)
        'so can have breakpoint and list values for all
        Dim RtnV As String
        If pText = "" Then L = L
        ' Each label is refreshed right away so the text repaints even while a long task keeps the
        ' UI thread busy.
        pLabel.Text = pText
        pLabel.Refresh()
        FormMain.lblMsg.Text = pText
        FormMain.lblMsg.Refresh()
        ' The text is either written to the log as INFO, with three t separators, or sent to
        ' fnDebug, never both.
        If pLogIt Then
            RtnV = "INFO" & t & t & t & pText
            WriteLog(RtnV, False, False, "", "", "", "", "", "", "added", "")
        Else
            If pDoFNDebug Then
                fnDebug(pText, pDebugLevel, False, True, True, False, False, False, 2000000, 0, "")
            End If
        End If
    End Sub
End Module
