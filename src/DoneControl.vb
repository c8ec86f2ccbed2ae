''' <summary>
''' Keeps an in-memory list of input files already imported so a repeat import can be flagged, held
''' in six parallel arrays that share one index, with FileNameDoneNdx as the next free slot.
''' GetDoneArray loads the list from a tab-separated control file under OSCommon.CTLPath.
''' FileNameMarkDone appends or refreshes an entry, and CheckDoneBounds grows all arrays together
''' before each append. FileNameIsItDone looks a name up without regard to case, and DoFileDoneCheck
''' uses it to warn about InputFFn. WriteDoneArray keeps the previous file under an extra extension,
''' then saves only entries younger than a day limit. When MarkDoneInActiveBol is set, every routine
''' returns early.
''' </summary>
Module DoneControl
    ''' <summary>
    ''' Bare file name of the control file; it is appended to OSCommon.CTLPath to form the full
    ''' path.
    ''' </summary>
    Const DoneCtlFnCon As String = "FileDone.ctl"

    ''' <summary>
    ''' Parallel arrays: one index refers to one entry across all six. FileNameDoneFFnucAR holds the
    ''' upper-cased name and is the array searched by Array.IndexOf, which is what makes lookups
    ''' case-insensitive.
    ''' </summary>
    Public FileNameDoneFFnAR() As String
    Public FileNameDoneFFnucAR() As String
    Public FileNameDoneCompanyAR() As String
    Public FileNameDoneStatusAR() As String
    Public FileNameDoneMsgAR() As String
    ''' <summary>
    ''' Import time of each entry; WriteDoneArray ages entries out by this value.
    ''' </summary>
    Public FileNameDoneDateAR() As Date

    ''' <summary>
    ''' Set when the module loads; GetDoneArray and WriteDoneArray rebuild it so they use the
    ''' current CTLPath.
    ''' </summary>
    Private FileNameDoneFFn As String = OSCommon.CTLPath & DoneCtlFnCon

    ''' <summary>
    ''' Next free slot, and so the count of entries loaded or appended; it is reset to 0 by
    ''' GetDoneArray and whenever CheckDoneBounds builds new arrays.
    ''' </summary>
    Public FileNameDoneNdx As Integer
    ''' <summary>
    ''' When True, every routine leaves at once without reading or writing the arrays or the file,
    ''' and lookups report the file as not done.
    ''' </summary>
    Public MarkDoneInActiveBol As Boolean

    ''' <summary>
    ''' Field positions within one tab-separated entry. Max (5) is the upper bound of the field
    ''' array WriteDoneArray joins, so each written line has six fields, the last one empty.
    ''' </summary>
    Public Enum DCFsEn
        FileName
        DateImported
        Status
        Msg
        Company
        Max
    End Enum

    ''' <summary>
    ''' Returns True when the import may go on. It stays False when the check is switched off, when
    ''' it is inactive, when the user answers No, or when an exception occurs; pOutReason tells
    ''' these cases apart.
    ''' </summary>
    Public Function DoFileDoneCheck(Optional ByVal pDoErrors As Boolean = True,
                                    Optional ByRef pWasItDone As Boolean = False,
                                    Optional ByVal pErrMsg As String = "File name " & vbCrLf & "%nm%" & vbCrLf & "was previously imported on" & vbCrLf,
                                    Optional ByVal pErrLvlStr As String = "WARNING",
                                    Optional ByRef pOutReason As String = "") As Boolean

        Dim Rc As Boolean
        Dim DateDone As Date
        Dim Status As String = ""
        Dim Company As String = ""
        Dim DoneMsg As String = ""
        Dim Ans As Boolean

        pOutReason = ""

        ' Cleared so an answer left from an earlier prompt isn't read by the No test below.
        retB = 0

        Try

            pWasItDone = False

            ' Both early exits set retB to 6, the value of vbYes, and leave Rc False.
            If FormSettingsBase.chkDoFileDoneCtlIfMonitoring.Checked = False Then
                pOutReason = "Inactive for monitor"
                retB = 6
                GoTo ExitFunc
            End If

            If MarkDoneInActiveBol Then
                pOutReason = "Inactive"
                retB = 6
                GoTo ExitFunc
            End If

            ' With the default pErrMsg, the message lists the file path, the import time as
            ' yyyy-MM-dd HH:mm:ss, and then Status and the stored message joined with no
            ' separator, followed by the company.
            If FileNameIsItDone(InputFFn, DateDone, Status, DoneMsg, Company, , pOutReason) Then
                pWasItDone = True
                Msg = Replace(pErrMsg, "%nm%", InputFFn) & vbCrLf & DateDone.ToString("yyyy-MM-dd HH:mm:ss") & vbCrLf & vbCrLf & "Status=" & Status & DoneMsg & vbCrLf & "Company=" & Company
                Dim P As String = pErrLvlStr
                Ans = False
                If pDoErrors Then
                    ' The answer is read back through retB. On No, SetCtls(True, Nothing) runs and
                    ' the function leaves with Rc still False; any other answer falls through to
                    ' success.
                    DoErrorsNoReturn(Msg, P & vbTab & vbTab & vbTab & Msg, "YES to process, NO to abort import ", vbYesNo, 7, Ans,
                                     False, True, False, Nothing)
                    If retB = vbNo Then
                        SetCtls(True, Nothing)
                        GoTo ExitFunc
                    End If
                End If
            End If

            ' Reached when the file is not in the list, when pDoErrors is False, or when the user
            ' did not answer No.
            Rc = True

        Catch ex As Exception
            ' The reason collects the error number, the message, any inner message and the stack
            ' trace. In testing mode execution halts at Stop before the critical prompt, and Rc
            ' stays False.
            pOutReason = "Do File Done Check Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then
                pOutReason &= " " & ex.InnerException.Message
            End If
            If ex.StackTrace IsNot Nothing Then
                pOutReason &= " " & ex.StackTrace.ToString()
            End If
            If MyTesting Then Stop
            DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate", vbYesNo, 7, False, False, True, False, Nothing)
        End Try

ExitFunc:
        ' Runs on every exit path, the early GoTo exits included, so each outcome is logged.
        fnDebug("Do File Done Check Exit " & Rc & " " & pOutReason & " " & "Done=" & pWasItDone, 5, False, True, True, False, False, False, 2000000, 0, "")

        Return Rc

    End Function
    ''' <summary>
    ''' Adds pFFn to the list or refreshes its existing entry. Matching ignores case, so "a.txt" and
    ''' "A.TXT" share one slot. Returns False for a blank name or a failed update.
    ''' </summary>
    Public Function FileNameMarkDone(ByVal pFFn As String,
                                     ByVal pStatus As String,
                                     ByVal pMsg As String,
                                     ByVal pCompany As String,
                                     Optional ByRef pOutReason As String = "") As Boolean


        Dim Rc As Boolean
        Dim DoneNdx As Integer
        Dim X As String
        Dim DateDone As Date
        Dim Company As String = ""
        Dim Status As String = ""
        Dim Msg As String = ""

        pOutReason = ""

        ' Cleared so a stale prompt answer isn't left in retB after this call.
        retB = 0

        If MarkDoneInActiveBol Then
            pOutReason = "Inactive"
            Rc = True
            GoTo ExitFunc
        End If

        ' A name of only spaces counts as blank; nothing is stored and Rc stays False.
        If pFFn.Trim = "" Then
            GoTo ExitFunc
        End If

        ' FileNameIsItDone takes the index ByVal, so the slot is searched again here before the
        ' update.
        If FileNameIsItDone(pFFn, DateDone, Status, Msg, Company, DoneNdx, pOutReason) Then
            DoneNdx = Array.IndexOf(FileNameDoneFFnucAR, pFFn.ToUpper)
            Rc = FileNameUpdate(pFFn, pStatus, pMsg, pCompany, DoneNdx, pOutReason)
            GoTo ExitFunc
        End If

        ' Builds the arrays if they are still Nothing, or grows them once FileNameDoneNdx has
        ' reached the upper bound, so the writes below stay in range.
        CheckDoneBounds()

        FileNameDoneFFnAR(FileNameDoneNdx) = pFFn
        FileNameDoneFFnucAR(FileNameDoneNdx) = pFFn.ToUpper
        ' The formatted text is converted back to a Date, so the stored time keeps whole seconds
        ' only.
        FileNameDoneDateAR(FileNameDoneNdx) = Now.ToString("yyyy-MM-dd HH:mm:ss")
        FileNameDoneStatusAR(FileNameDoneNdx) = pStatus
        FileNameDoneMsgAR(FileNameDoneNdx) = pMsg
        FileNameDoneCompanyAR(FileNameDoneNdx) = pCompany
        ' Advanced only after all six arrays hold the new entry, keeping them aligned.
        FileNameDoneNdx += 1

        Rc = True

ExitFunc:
        X = "File Name Done Exit " & Rc & ", Reason=" & pOutReason & " FFn=" & pFFn & " ndx=" & FileNameDoneNdx
        fnDebug(X, 5, False, True, True, False, False, False, 2000000, 0, "")

        Return Rc

    End Function
    ''' <summary>
    ''' Overwrites all six fields at one slot and stamps the current time. An index outside the
    ''' array, such as -1 from a failed search, leaves everything unchanged and returns False with
    ''' the index in the reason.
    ''' </summary>
    Private Function FileNameUpdate(ByVal pFfn As String, ByVal pStatus As String, ByVal pMsg As String, ByVal pCompany As String,
                                    ByVal pFileNameDoneNdx As Integer, Optional ByRef pOutReason As String = "") As Boolean

        Dim Rc As Boolean
        Dim X As String

        If MarkDoneInActiveBol Then
            pOutReason = "Inactive"
            Rc = True
            GoTo ExitFunc
        End If

        If pFileNameDoneNdx >= 0 AndAlso pFileNameDoneNdx < FileNameDoneFFnAR.Length Then
            FileNameDoneFFnAR(pFileNameDoneNdx) = pFfn
            FileNameDoneFFnucAR(pFileNameDoneNdx) = pFfn.ToUpper()
            FileNameDoneDateAR(pFileNameDoneNdx) = Now()
            FileNameDoneStatusAR(pFileNameDoneNdx) = pStatus
            FileNameDoneMsgAR(pFileNameDoneNdx) = pMsg
            FileNameDoneCompanyAR(pFileNameDoneNdx) = pCompany

            Rc = True
        Else
            pOutReason = "invalid ndx=" & pFileNameDoneNdx
        End If

ExitFunc:
        ' The logged ndx is FileNameDoneNdx, the next free slot, not the slot that was updated.
        X = "File Name Update Exit " & Rc & ", Reason=" & pOutReason & " FFn=" & pFfn & " ndx=" & FileNameDoneNdx
        fnDebug(X, 5, False, True, True, False, False, False, 2000000, 0, "")

        Return Rc

    End Function
    ''' <summary>
    ''' Exact, case-insensitive lookup. The outputs are cleared first so a miss returns empty text
    ''' and a default Date. pOutNdx is passed by value, so the index found stays local to this call.
    ''' </summary>
    Public Function FileNameIsItDone(ByVal pFn As String, ByRef pOutDateDone As Date,
                                     ByRef pOutStatus As String, ByRef pOutMsg As String, ByRef pOutCompany As String,
                                     Optional ByVal pOutNdx As Integer = -3,
                                     Optional ByRef pOutReason As String = "") As Boolean
        Dim Rc As Boolean
        Dim X As String

        pOutReason = ""
        retB = 0

        pOutDateDone = Nothing
        pOutStatus = ""
        pOutMsg = ""
        pOutCompany = ""
        ' The Integer is converted to the text "-20", so on a miss or an early exit pOutStatus
        ' reads "-20" rather than empty.
        pOutStatus = -20

        Try


            If MarkDoneInActiveBol Then
                pOutReason = "Inactive"
                GoTo ExitFunc
            End If

            ' The arrays exist only after GetDoneArray, CheckDoneBounds or a first
            ' FileNameMarkDone has run.
            If FileNameDoneFFnAR Is Nothing Then
                pOutReason = "Not initialized"
                GoTo ExitFunc
            End If

            ' Unused slots hold Nothing and can't match a name. If a name was loaded twice,
            ' IndexOf returns the earlier slot.
            pOutNdx = Array.IndexOf(FileNameDoneFFnucAR, pFn.ToUpper)

            Rc = pOutNdx >= 0

            If Rc Then
                pOutDateDone = FileNameDoneDateAR(pOutNdx)
                pOutStatus = FileNameDoneStatusAR(pOutNdx)
                pOutMsg = FileNameDoneMsgAR(pOutNdx)
                pOutCompany = FileNameDoneCompanyAR(pOutNdx)
            End If
        Catch ex As Exception
            pOutReason = "File Name Is It done Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then
                pOutReason &= " " & ex.InnerException.Message
            End If
            If ex.StackTrace IsNot Nothing Then
                pOutReason &= " " & ex.StackTrace.ToString()
            End If
            If MyTesting Then Stop
            DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate", vbYesNo, 7, False, False, True, False, Nothing)
        End Try

ExitFunc:
        X = "File Name Is It done exit " & Rc & ", Reason=" & pOutReason & " date=" & pOutDateDone & " status" & pOutStatus & " msg=" & pOutMsg & " ndx=" & pOutNdx
        fnDebug(X, 5, False, True, True, False, False, False, 2000000, 0, "")

        Return Rc

    End Function
    ''' <summary>
    ''' Sizes all six arrays together. pNew, or arrays still Nothing, builds fresh arrays with upper
    ''' bound pInitVal and resets the counter. Otherwise ReDim Preserve grows them once the index
    ''' reaches the upper bound: with the default 10 and FileNameDoneNdx at 10, the bound becomes 20
    ''' and the contents are kept.
    ''' </summary>
    Private Function CheckDoneBounds(Optional pNew As Boolean = False, Optional pInitVal As Integer = 10, Optional ByVal pIncrVal As Integer = 10, Optional pVal As Integer = -99,
                                     Optional pForceReDim As Integer = 0, Optional ByRef pOutReason As String = "") As Boolean
        Dim Rc As Boolean

        pOutReason = ""

        ' Cleared so no earlier prompt answer is left in retB.
        retB = 0

        Try
            If MarkDoneInActiveBol Then
                Rc = True
                pOutReason = "Inactive"
                GoTo ExitFunc
            End If

            If FileNameDoneFFnAR Is Nothing Then
                pNew = True
            End If

            Dim Ndx As Integer = FileNameDoneNdx
            ' A positive pVal replaces FileNameDoneNdx as the index being checked.
            If pVal > 0 Then
                Ndx = pVal
            End If

            If pNew Then
                FileNameDoneNdx = 0
                Dim NewEndVal As Integer
                NewEndVal = pInitVal
                ReDim FileNameDoneFFnAR(NewEndVal)
                ReDim FileNameDoneFFnucAR(NewEndVal)
                ReDim FileNameDoneStatusAR(NewEndVal)
                ReDim FileNameDoneMsgAR(NewEndVal)
                ReDim FileNameDoneDateAR(NewEndVal)
                ReDim FileNameDoneCompanyAR(NewEndVal)
            ElseIf Ndx >= UBound(FileNameDoneFFnAR) Or pForceReDim Then
                Dim NewEndVal As Integer
                NewEndVal = Ndx + pIncrVal
                ' With pForceReDim set, or with a negative increment, the new upper bound is
                ' exactly Ndx.
                If pForceReDim Or Ndx > NewEndVal Then
                    NewEndVal = Ndx
                End If
                ReDim Preserve FileNameDoneFFnAR(NewEndVal)
                ReDim Preserve FileNameDoneFFnucAR(NewEndVal)
                ReDim Preserve FileNameDoneStatusAR(NewEndVal)
                ReDim Preserve FileNameDoneMsgAR(NewEndVal)
                ReDim Preserve FileNameDoneDateAR(NewEndVal)
                ReDim Preserve FileNameDoneCompanyAR(NewEndVal)
            End If

            Rc = True

        Catch ex As Exception
            pOutReason = "Check FileName Done Bounds Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then
                pOutReason &= " " & ex.InnerException.Message
            End If
            If ex.StackTrace IsNot Nothing Then
                pOutReason &= " " & ex.StackTrace.ToString()
            End If

            If MyTesting Then Stop
            DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate", vbYesNo, 7, False, False, True, False, Nothing)
        End Try

ExitFunc:
        Return Rc

    End Function
    ''' <summary>
    ''' Rebuilds the list from the control file. A missing file leaves the counter at 0 and still
    ''' returns True, as does the inactive case.
    ''' </summary>
    Public Function GetDoneArray(Optional ByRef pIncr As Short = 100, Optional ByRef pOutReason As String = "") As Boolean
        Dim Rc As Boolean
        Dim VF As String = ""
        Dim Lin As String = ""
        Dim VA() As String
        Dim LF As String = ""
        Dim LFA() As String
        Dim I As Integer
        Dim J As Integer
        Dim VFA() As String
        Dim VFMaxNdx As Integer
        Dim Z As Integer
        Dim VFFldSep As String
        Dim AFld As String


        Dim X As String
        Dim RecsCnt As Integer
        Dim StoreNdx As Short = ThisStoreNdx

        ' Rebuilt so the current CTLPath is used.
        FileNameDoneFFn = OSCommon.CTLPath & DoneCtlFnCon

        retB = 0
        pOutReason = ""

        Try

            X = "Get Done Array Entry "
            fnDebug(X, 5, False, True, True, False, False, False, 2000000, 0, "")

            If MarkDoneInActiveBol Then
                Rc = True
                pOutReason = "Inactive"
                GoTo ExitFunc
            End If

            X = "Get Done Array Entry Continue " & StoreNdx
            fnDebug(X, 5, False, True, True, False, False, False, 2000000, 0, "")

            VFFldSep = vbTab

            ' Reset before the file is checked, so a missing file starts the count from zero.
            FileNameDoneNdx = 0
            If Not My.Computer.FileSystem.FileExists(FileNameDoneFFn) Then
                X = "Get Done Array Entry For store index=" & StoreNdx & " not found " & FileNameDoneFFn
                fnDebug(X, 5, False, True, True, False, False, False, 2000000, 0, "")
                GoTo SetDone
            End If

            ' Lines are split on CR LF only.
            VFA = Split(My.Computer.FileSystem.ReadAllText(FileNameDoneFFn), vbCrLf)
            RecsCnt = VFA.Length - 1
            ' Fresh arrays get one slot per line plus one; 3 lines give indices 0 to 3. Lines that
            ' hold several entries grow the arrays through the CheckDoneBounds call inside the
            ' loop.
            CheckDoneBounds(pNew:=True, pInitVal:=(VFA.Length))

            X = "Get Done Array Read Ctl RecsCnt=" & RecsCnt
            fnDebug(X, 5, False, True, True, False, False, False, 2000000, 0, "")

            For I = 0 To RecsCnt
                Lin = Trim(VFA(I))
                ' Lines starting with ";" are comments and, like blank lines, are skipped.
                If Left(Lin, 1) = ";" OrElse Lin = "" Then Continue For

                LFA = Split(Lin, "|")
                J = UBound(LFA)
                ' Lines with no "|", or that split into at least four "|" parts, are loaded. Each
                ' non-empty part is one entry, with its fields separated by tabs.
                If J >= 1 AndAlso J <= 2 Then
                    Continue For
                End If

                For Z = 0 To J
                    LF = LFA(Z)
                    ' Empty parts and parts starting with ";" produce no entry.
                    If LF = "" OrElse Left(LF, 1) = ";" Then Continue For
                    VA = Split(LFA(Z), VFFldSep)
                    VFMaxNdx = UBound(VA)

                    ' Makes sure the slot at FileNameDoneNdx exists before any field is stored.
                    CheckDoneBounds()
                    ' Split always returns at least one element, so the name field is always
                    ' present.
                    FileNameDoneFFnAR(FileNameDoneNdx) = VA(DCFsEn.FileName)
                    If DCFsEn.FileName < VA.Length Then
                        FileNameDoneFFnucAR(FileNameDoneNdx) = VA(DCFsEn.FileName).ToUpper
                    End If

                    ' Fields missing from a short line stay at their defaults. The date text is
                    ' converted implicitly; text that can't be read as a date throws, which ends
                    ' the load, and the entries stored before it remain.
                    If DCFsEn.DateImported < VA.Length Then
                        FileNameDoneDateAR(FileNameDoneNdx) = VA(DCFsEn.DateImported)
                    End If

                    If DCFsEn.Status < VA.Length Then
                        FileNameDoneStatusAR(FileNameDoneNdx) = VA(DCFsEn.Status)
                    End If


                    If DCFsEn.Msg < VA.Length Then
                        FileNameDoneMsgAR(FileNameDoneNdx) = VA(DCFsEn.Msg)
                    End If

                    If DCFsEn.Company < VA.Length Then
                        FileNameDoneCompanyAR(FileNameDoneNdx) = VA(DCFsEn.Company)
                    End If

                    FileNameDoneNdx += 1
                Next
            Next

            X = "Get Done Array Read Ctl Done Data complete " & RecsCnt
            fnDebug(X, 5, False, True, True, False, False, False, 2000000, 0, "")

' Also reached straight from the missing-file branch.
SetDone:
            Rc = True

        Catch ex As Exception
            ' The stack trace is added to the reason only in testing mode.
            pOutReason = "Get Done Array Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then
                pOutReason &= " " & ex.InnerException.Message
            End If
            If MyTesting Then pOutReason &= " " & ex.StackTrace
            AFld = Right(ex.StackTrace, 20)
            If MyTesting Then Stop
            DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate", vbYesNo, 7, False, False, True, False, Nothing)
        End Try

ExitFunc:
        X = "Get Done Array Exit " & Rc & " " & pOutReason & " RecsCnt=" & RecsCnt
        fnDebug(X, 5, False, True, True, False, False, False, 2000000, 0, "")

        Return Rc

    End Function
    ''' <summary>
    ''' Saves the list after keeping the current file under the pFileExtOld extension. Errors go to
    ''' err_Renamed, where error 70 (Permission denied) is retried.
    ''' </summary>
    Public Function WriteDoneArray(Optional ByVal pIgnoreDateOver As Date = Nothing,
                               Optional ByVal pFileExtOld As String = "OLD",
                               Optional pDays As Integer = 90,
                               Optional pClearAll As Boolean = False,
                               Optional pDeleteFile As Boolean = False,
                               Optional ByRef pOutReason As String = "") As Boolean
        Dim Rc As Boolean
        Dim ErrCntr As Short
        Dim OutCntr As Integer = 0
        Dim Lst As List(Of String)
        Dim I As Integer
        Dim FileNameDoneFFnOnly As String
        Dim X As String


        retB = 0
        pOutReason = ""

        On Error GoTo err_Renamed

        FileNameDoneFFn = OSCommon.CTLPath & DoneCtlFnCon

        X = "Write Done Array Entered " & FileNameDoneFFn & "/" & MarkDoneInActiveBol &
            " Days=" & pDays & " Clr=" & pClearAll & " Del=" & pDeleteFile
        fnDebug(X, 5, False, True, True, False, False, False, 2000000, 0, "")

        If MarkDoneInActiveBol Then
            pOutReason = "Inactive"
            Rc = True
            GoTo ExitFunc
        End If

        X = "Write Done Array Continue "
        fnDebug(X, 5, False, True, True, False, False, False, 2000000, 0, "")

        ' A zero or negative day limit falls back to 90.
        If pDays <= 0 Then pDays = 90

        Lst = New List(Of String)

        ' With no arrays to save, empty ones are built and the function returns False with the
        ' reason "nothing to write".
        If FileNameDoneFFnAR Is Nothing Then
            CheckDoneBounds(True)
            pOutReason = "nothing to write"
            GoTo ExitFunc
        Else
            If FileNameDoneFFn = "" Then
                GoTo ExitFunc
            End If
        End If

        FileNameDoneFFnOnly = FileNameDoneFFn
        ' Any older backup is removed first so the rename below doesn't collide with it.
        If My.Computer.FileSystem.FileExists(FileNameDoneFFnOnly & "." & pFileExtOld) Then
            X = "Write Done Array Killing " & FileNameDoneFFnOnly & "." & pFileExtOld
            fnDebug(X, 5, False, True, True, False, False, False, 2000000, 0, "")
            Kill(FileNameDoneFFnOnly & "." & pFileExtOld)
        End If

        If My.Computer.FileSystem.FileExists(FileNameDoneFFnOnly) Then
            ' RenameFile takes only the new name, so the backup stays in the same folder as the
            ' control file.
            My.Computer.FileSystem.RenameFile(FileNameDoneFFnOnly, My.Computer.FileSystem.GetName(FileNameDoneFFn) & "." & pFileExtOld)
        End If

        ' Runs only if the control file is still present after the rename step. Any backup is
        ' first removed with errors ignored, and Ern and Erd record that deletion's result before
        ' copying.
        If My.Computer.FileSystem.FileExists(FileNameDoneFFn) Then
            X = "Write Done Array Killing " & FileNameDoneFFn & "." & pFileExtOld
            fnDebug(X, 5, False, True, True, False, False, False, 2000000, 0, "")
            On Error Resume Next
            Kill(FileNameDoneFFn & "." & pFileExtOld)
            Ern = Err.Number
            Erd = Err.Description
            On Error GoTo err_Renamed
            X = "Write Done Array Copying " & FileNameDoneFFn & " to " & FileNameDoneFFn & "." & pFileExtOld
            fnDebug(X, 5, False, True, True, False, False, False, 2000000, 0, "")
            My.Computer.FileSystem.CopyFile(FileNameDoneFFn, FileNameDoneFFn & "." & pFileExtOld)
        End If

        ' Stops after the backup, so no control file is written and the old one remains only under
        ' the backup name; returns True.
        If pDeleteFile Then
            Rc = True
            GoTo ExitFunc
        End If

        OutCntr = 0

        If Not pClearAll Then
            For I = 0 To UBound(FileNameDoneFFnAR)
                ' Empty names and entries whose date is not after the default Date are dropped.
                If FileNameDoneFFnAR(I) = "" OrElse FileNameDoneDateAR(I) <= Nothing Then
                    Continue For
                End If
                ' L counts calendar days from the import date to today. With pDays 90, an entry
                ' imported 90 days ago gives L=90 and is dropped, while one from 89 days ago is
                ' kept.
                L = DateDiff(DateInterval.Day, FileNameDoneDateAR(I), Today)
                If L >= pDays Then
                    Continue For
                End If
                ' Six fields joined with tabs, so each line ends with a tab; GetDoneArray reads
                ' only the first five fields. The date is written through implicit Date-to-text
                ' conversion and read back the same way.
                ReDim Flds(DCFsEn.Max)
                Flds(DCFsEn.FileName) = FileNameDoneFFnAR(I)
                Flds(DCFsEn.DateImported) = FileNameDoneDateAR(I)
                Flds(DCFsEn.Status) = FileNameDoneStatusAR(I)
                Flds(DCFsEn.Msg) = FileNameDoneMsgAR(I)
                Flds(DCFsEn.Company) = FileNameDoneCompanyAR(I)
                Lst.Add(Join(Flds, vbTab))
                OutCntr += 1
            Next
        Else
            ' Clearing all writes an empty control file.
            My.Computer.FileSystem.WriteAllText(FileNameDoneFFn, "", False)
        End If

        ' When no entry survives the filter, no file is written; after the rename, GetDoneArray
        ' then finds no file and starts an empty list.
        If Lst.Count > 0 Then
            My.Computer.FileSystem.WriteAllText(FileNameDoneFFn, Join(Lst.ToArray, vbCrLf), False)
        End If

        Rc = True

ExitFunc:
        X = "Write Done Array Exit " & Rc & ", Reason=" & pOutReason & " OutCntr=" & OutCntr
        fnDebug(X, 5, False, True, True, False, False, False, 2000000, 0, "")

        ' Stops any later error from jumping back into the handler on the way out.
        On Error Resume Next

        Return Rc

err_Renamed:
        Ern = Err.Number
        Erd = Err.Description
        pOutReason = "Write Done Array Err=" & Ern & " " & Erd
        ' In testing mode execution halts, then Resume retries the failing statement.
        If MyTesting Then Stop : Resume

        ' Error 70 is retried: the first two occurrences wait 2 seconds and run the statement
        ' again. ErrCntr counts across the whole call, so the third occurrence asks the user; Yes
        ' retries, and any other answer leaves with Rc as it stands.
        If Ern = 70 Then
            ErrCntr += 1
            If ErrCntr > 2 Then
                pOutReason = "The Done Ctl for is locked by another process " & vbCrLf & FileNameDoneFFn & vbCrLf & vbCrLf & pOutReason
                pOutReason &= vbCrLf & "Hit Yes to return, No to Terminate or Cancel to not write the file "
                FormMain.lblMsg.Text = pOutReason
                DoErrorsNoReturn(pOutReason, "WARNING" & vbTab &
                         pOutReason, "Hit Yes to retry, No to TERMINATE, Cancel to contiue without writing done ctl ", MsgBoxStyle.YesNoCancel, 7, False, False, True, False, Nothing)
                If retB = vbYes Then
                    Resume
                Else
                    fnDebug("Write Done Array - Not writting done " & Replace(pOutReason, vbCrLf, " "), 5, False, True, True, False, False, False, 2000000, 0, "")
                    Resume ExitFunc
                End If
            End If
            frmMain.lblMsg.Text = pOutReason & " Retrying in 2 seconds "
            fnDebug((frmMain.lblMsg.Text), 5, False, True, True, False, False, False, 2000000, 0, "")

            Sleep(2000)
            Resume
        End If

        ' Any other error is logged and the function exits, returning Rc as it stands.
        fnDebug(pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
        Resume ExitFunc
    End Function
End Module
