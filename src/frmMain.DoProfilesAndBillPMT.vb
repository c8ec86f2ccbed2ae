' Chooses the active profile and its ini settings file, and records a bill payment for the current
' import row against open bills. DoProfiles looks up ProfileName in the profile combo, whose
' entries sit one position after the matching file-list entries. It reads the first line of that
' profile file as name=value to get the ini file name, then loads settings with ReadIni, and on
' several lookup failures it uses ProfileName itself as the ini name. DoBillPMT reads the row's
' amount, account and bill-number fields, decides whether the account is a credit card, may
' substitute a forced bank account, and then calls one of two matching routines depending on an
' option button. Both methods share form-level state such as ProfileName, iniFn, iniFFn, retB, Msg
' and the QuickBooks request set, report through fnDebug and the DoErrors prompts, and leave
' through one exit label that logs the result.
Imports Microsoft.Office.Interop
Imports System.Deployment.Application
Imports System.IO
Imports System.Windows.Forms
Imports System.Linq
Imports Microsoft.VisualBasic
Imports System.Collections.Generic
Imports Interop.QBFC16
Imports Interop.QBFC16.ENTransactionType
Imports Renci.SshNet.Security.Cryptography.Ciphers.Modes

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

#Region "DoProfiles"
    ''' <summary>
    ''' Returns True when there are no profile files, when ProfileName is used directly as the ini
    ''' name, or when the first line of the profile file has been handled. Returns False when the
    ''' profile file is missing, when the info prompt leaves retB at 2, or on an exception.
    ''' pOutReason carries the missing-file text or the exception detail.
    ''' </summary>
    Private Function DoProfiles(ByRef pINIInitialValsAR() As String,
                                Optional ByRef pOutReason As String = "") As Boolean
        'go thru all the files in this directory see if any names match any Profile in ini's

        Dim i As Integer, iText As Integer

        Dim Lines() As String

        Dim Context As String

        DoProfiles = False

        Dim ProfileNameTemp As String

        Dim ProfFils As String, ProfileFN As String

        ProfFils = ""
        ProfileNameTemp = ""

        ProfileFN = ""

        ' retB is cleared so that the later check for 2 only sees an answer from a prompt raised
        ' in this call.
        retB = 0

        pOutReason = ""

        Try

            If filProfiles.Items.Count > 0 Then
                Cursor.Current = Cursors.Default

                ' The combo is refreshed first because the loop below reads cboProfiles entries by
                ' index.
                LoadCBOProfiles()

                If ProfileName = "" Then
                    Context = "Load no profile name "
                    fnDebug(Context, 5, False, True, True, False, False, False, 2000000, 0, "")

                    ' The modal dialog is the only chance to supply ProfileName here. If it is
                    ' still empty afterwards, the first combo entry is selected and the method
                    ' returns True without reading any ini.
                    frmProfiles.ShowDialog()
                    Cursor.Current = Cursors.WaitCursor
                Else
                    Context = "Load still profile name=" & ProfileName & " FilCnt=" & filProfiles.Items.Count & " cboCnt=" & cboProfiles.Items.Count
                    fnDebug(Context, 5, False, True, True, False, False, False, 2000000, 0, "")
                End If

                If ProfileName = "" Then
                    Context = "Load still no profile name "
                    fnDebug(Context, 5, False, True, True, False, False, False, 2000000, 0, "")

                    cboProfiles.SelectedIndex = 0
                Else

                    Context = "Load still profile name now=" & ProfileName
                    fnDebug(Context, 5, False, True, True, False, False, False, 2000000, 0, "")

                    ' The search starts at the file list's current selection, not at the top, so a
                    ' profile listed before that selection is not found. A negative index, meaning
                    ' nothing is selected, starts at 0.
                    iText = filProfiles.SelectedIndex 'remember which one was selected from input screen

                    If iText < 0 Then
                        iText = 0
                    End If

                    ProfileNameTemp = Trim(filProfiles.SelectedItem)

                    ' Combo entry i+1 lines up with file entry i, so file index 2 is compared with
                    ' combo item 3. If the combo runs out of entries first, or reading an entry
                    ' throws, ProfileName becomes the ini file name under ProdPath and the method
                    ' returns True.
                    For i = iText To filProfiles.Items.Count - 1

                        If i + 1 >= cboProfiles.Items.Count Then
                            Context = "Do Profiles using profile name as ini - fil index > cbo index profile name=" & ProfileName & " FilCnt=" & filProfiles.Items.Count & " cboCnt=" & cboProfiles.Items.Count
                            fnDebug(Context, 5, False, True, True, False, False, False, 2000000, 0, "")

                            iniFn = Trim(ProfileName)

                            iniFFn = ProdPath & iniFn

                            DoProfiles = True

                            GoTo DoProfilesExit
                        Else
                            Try
                                ProfileNameTemp = cboProfiles.Items(i + 1).ToString
                            Catch exci As Exception
                                Msg = exci.Message

                                Context = "Do Profiles using profile name as ini - exception on getting cbo item Profile=" & ProfileName & " FilCnt=" & filProfiles.Items.Count & " cboCnt=" & cboProfiles.Items.Count _
                                    & " Ern=" & Ern & " " & Msg
                                fnDebug(Context, 5, False, True, True, False, False, False, 2000000, 0, "")

                                iniFn = Trim(ProfileName)

                                iniFFn = ProdPath & iniFn

                                DoProfiles = True

                                GoTo DoProfilesExit
                            End Try
                        End If

                        ' On a match the loop exits with i still pointing at the file entry. With
                        ' no match, the For leaves i equal to filProfiles.Items.Count.
                        If ProfileNameTemp = ProfileName Then
                            Context = "Do Profiles name found " & ProfileNameTemp & " filProfileIndex=" & i.ToString & " FilCnt=" & filProfiles.Items.Count & " cboCnt=" & cboProfiles.Items.Count
                            fnDebug(Context, 5, False, True, True, False, False, False, 2000000, 0, "")

                            cboProfiles.SelectedIndex = i + 1

                            Exit For
                        End If
                    Next

                    Context = "Do Profiles have name " & ProfileNameTemp & " filProfileIndex=" & i.ToString & " FilCnt=" & filProfiles.Items.Count & " cboCnt=" & cboProfiles.Items.Count
                    fnDebug(Context, 5, False, True, True, False, False, False, 2000000, 0, "")

                    ProfFils = filProfiles.Path

                    ' Adds a trailing backslash so that appending the file name gives a full path.
                    If Strings.Right(ProfFils, 1) <> "\" Then ProfFils = ProfFils & "\"

                    ' When no combo entry matched, i equals the item count, so Items(i) throws and
                    ' the catch falls back to ProfileName as the ini name. For example, with 3
                    ' files and no match, i is 3 and Items(3) is out of range. iText is set only
                    ' so the log shows the one-based position.
                    Try
                        iText = i + 1
                        ProfileFN = ProfFils & filProfiles.Items(i)
                    Catch exci As Exception
                        Msg = exci.Message

                        Context = "Do Profiles using profile name as ini - exception on getting file item " & iText & " Profile=" & ProfileName & " FilCnt=" & filProfiles.Items.Count & " cboCnt=" & cboProfiles.Items.Count _
                            & " Ern=" & Ern & " " & Msg
                        fnDebug(Context, 5, False, True, True, False, False, False, 2000000, 0, "")

                        iniFn = ProfileName

                        iniFFn = ProdPath & iniFn

                        DoProfiles = True

                        GoTo DoProfilesExit
                    End Try

                    ' A missing profile file leaves DoProfiles False and skips ReadIni. The answer
                    ' to the prompt is not checked here.
                    If My.Computer.FileSystem.FileExists(ProfileFN) = False Then
                        Msg = "Profile file " & ProfileFN & " not found. Continue?"

                        pOutReason = Msg

                        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg,
                                         "YES to continue, NO to terminate",
                                         MsgBoxStyle.YesNo,
                                         7,
                                         True, False,
                                         True,
                                         False, Nothing)

                        GoTo DoProfilesExit
                    Else

                        Context = "Load processing profile name=" & ProfileName & " " & ProfileFN & " iniFN=" & iniFn
                        fnDebug(Context, 5, False, True, True, False, False, False, 2000000, 0, "")

                        ' Only the first line of the profile file is read. File number 1 is closed
                        ' even if the read throws.
                        FileOpen(1, ProfileFN, OpenMode.Input)
                        Try
                            ProfileNameTemp = LineInput(1)
                        Finally
                            FileClose(1)
                        End Try

                        Lines = Split(ProfileNameTemp, "=")

                        ' A line with no "=" or with more than one gives a Split upper bound other
                        ' than 1. In that case iniFn and the settings are left as they were and
                        ' the method still returns True.
                        If UBound(Lines) = 1 Then
                            Msg = "Profile Name to be used = " & ProfileName 'To be safe, at least one company uses no ".ini" extension
                            DoErrorsNoReturnCancel(Msg, "INFO",
                                "YES to continue, NO to terminate, Cancel to Ask Again",
                                MsgBoxStyle.YesNo, 7, False, False, True, Nothing)

                            ' A retB of 2 from the prompt clears ProfileName and returns False, so
                            ' no ini is loaded.
                            If retB = 2 Then
                                ProfileName = ""

4660:                           i = i
                                GoTo DoProfilesExit
                            End If
                            ' An empty value after "=" keeps whatever iniFn already held.
                            If Lines(1) <> "" Then iniFn = Lines(1) 'don't write out iniFN but we know later whether one exists or not

                            ' The mismatch is only logged, and the name read from the file is
                            ' still the one used as the ini name.
                            If ProfileName <> "" AndAlso ProfileName <> Lines(1) Then
                                Context = "Do profiles profile name (" & ProfileName & " <> ini(" & Lines(1) & ") using profile name"
                                fnDebug(Context, 5, False, True, True, False, False, False, 2000000, 0, "")
                            End If

                            ' The extension check ignores case: "Acme" becomes "Acme.ini", while
                            ' "ACME.INI" is left unchanged.
                            If UCase(Strings.Right(iniFn, 4)) <> ".INI" Then iniFn = iniFn & ".ini"

                            iniFFn = ProdPath & iniFn

                            WriteLog("INFO" & vbTab & vbTab & vbTab & "Profile being used=" & ProfileName, False, False, "", "", "", "", "", "", "added", "")

                            ' With DoNewProfile set, the ini path is still computed but no
                            ' settings are loaded.
                            If Not DoNewProfile Then
                                Call ReadIni(Me, False, True, pINIInitialValsAR, True)
                            End If

                            cboProfiles.Text = ProfileName

                            i = i
                        End If
                    End If
                End If
            End If

            DoProfiles = True

        Catch ex As Exception
            ' The reason combines the error number, message, inner message and stack trace for the
            ' critical prompt. DoProfiles stays False.
            pOutReason = "Do Profiles Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then
                pOutReason &= " " & ex.InnerException.Message
            End If

            If ex.StackTrace IsNot Nothing Then
                pOutReason &= " " & ex.StackTrace.ToString
            End If

            If MyTesting Then Stop

            DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason,
                             "YES to continue, NO to terminate",
                             MsgBoxStyle.YesNo,
                             7,
                             False, False,
                             True,
                             False, Nothing)

        End Try

' Every path, including the exception path, reaches this label, so each exit is logged with its
' result and reason.
DoProfilesExit:
        Context = "Do Profiles Exit " & DoProfiles & " " & pOutReason & " profile=" & ProfileName
        fnDebug(Context, 5, False, True, True, False, False, False, 2000000, 0, "")

    End Function
#End Region

#Region "Do Cash Back Checkbox"
#End Region
#Region "Do Bill PMT checkbox"
    ''' <summary>
    ''' Returns True for a negative payment that is set to be ignored, or when a matching routine
    ''' succeeds and TrnNumU ends above 0. Returns False when a matching routine returns False, when
    ''' no bill is found, when the user cancels, or on an exception.
    ''' </summary>
    Public Function DoBillPMT(Optional ByRef pOutReason As String = "") As Boolean
        Dim AccntName As String, AccntBank As String = "", AccntBankActual As String
        Dim AccntNameU As String = "", AccntFullNameU As String = "", AccntFNumberU As String = ""
        Dim Id4 As Integer, i As Integer
        Dim Context As String, lamt As Double

        Dim InvNoMatch As Boolean, TrnNumU As Short
        Dim lTxnIDQB As String
        Dim DiscAmt As Double, PaidAmt As Double
        Dim jent As Short
        Dim TheInvNoStr As String
        Dim lTheDate As Date
        Dim DaysBack As Integer
        Dim IsCreditCard As Boolean

        Try

            Context = "Do Bill Pmt enter "
            fnDebug(Context, 5, False, True, True, False, False, False, 2000000, 0, "")

            DaysBack = CInt(ValDecSymFun(txtRPDaysBack.Text, ""))

            ' The request set is created once and reused across calls. roeContinue lets QuickBooks
            ' keep processing the later requests in the set when one of them fails.
            If RequestMsgSet Is Nothing Then
                RequestMsgSet = QBSessionManager.CreateMsgSetRequest(QBCountry, sQBMaj, sQBMin)
                RequestMsgSet.Attributes.OnError = ENRqOnError.roeContinue
            End If

            lTheDate = CDate(TheDate) 'already validated as valid date in CheckRecord
            TrnNumU = 0

            lTxnIDQB = ""

            ' Field 52 holds the line amount. FixVal turns it into a Double, and SignChange then
            ' applies the sign convention. For example, text "125.00" with SignChange -1 gives
            ' -125, which takes the ignore branch below when the checkbox is set.
            GetIfThereEither(LineAmountStr, 52, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")

            LineAmountDbl = FixVal(LineAmountStr, False, True)

            lamt = LineAmountDbl

            If Math.Abs(lamt) < 0.01 Then i = i

            lamt *= SignChange

            If lamt < 0 AndAlso chkBPNegPayWriteAndIgnore.Checked Then
                'For some reason if check is negative (came from a debit card) must be ignored and not applied as a CREDIT (CRMemo)
                Msg = "Negative payment and set to log and ignore, Rec#=" & InCntWorkingOn & ", date=" & TheName & ", amt=" & FixVal(Flds(TheNdxAR(pgmFLineAmt)), False, True)
                DoErrorsNoReturn(Msg, "INFO" & vbTab & InCntWorkingOn & vbTab & FixVal(Flds(TheNdxAR(pgmFLineAmt)), False, True) & vbTab & Msg, "YES to continue, NO to terminate",
                                 MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                ' The whole input row is tab-joined behind a "NegBP" marker and written to the
                ' error file so the ignored payment can be found later. Returning True lets the
                ' caller treat the row as handled.
                Context = "NegBP" & vbTab & Join(Flds, vbTab)
                WriteErr(Context, False)
                DoBillPMT = True
                GoTo 64241
            End If

            IsCreditCard = False

            ' With Chks(13) checked, fields 49 and 56 are read from HdrRowFlds instead of the
            ' default source passed as Nothing.
            If Chks(13).Checked Then
                GetIfThereEither(AccntName, 49, False, Nothing, HdrRowFlds, False, False, "", 0, True, -4, "", "")
            Else
                GetIfThereEither(AccntName, 49, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
            End If

            ' Falls back to the B4DLM result of the default account combo text.
            If AccntName = "" Then
                AccntName = B4DLM(cboAccnt1Default.Text, "", "", Nothing)
            End If

            AccntBank = AccntName

            If Chks(13).Checked Then
                GetIfThereEither(AccntBankActual, 56, False, Nothing, HdrRowFlds, False, False, "", 0, True, -4, "", "")
            Else
                GetIfThereEither(AccntBankActual, 56, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
            End If

            AccntNameU = UCase(AccntBankActual)
            i = i

            ' Decides whether field 56 names a credit-card account by comparing it, ignoring case,
            ' with each account's full name and with its account number when one exists. The first
            ' match ends the search. If nothing matches, or field 56 is empty, IsCreditCard stays
            ' False.
            If AccntNameU <> "" Then
                For Each AccountRet In AccntCollection
                    B = True
                    If Not DoingQBOE Then
                        QBGetVal(AccountRet.IsActive, B, False, False, False)
                    End If
                    AccntFullNameU = UCase(AccountRet.FullName.GetValue())
                    QBGetVal(AccountRet.AccountNumber, AccntFNumberU, False, False, False)
                    AccntFNumberU = UCase(AccntFNumberU)
                    If AccntNameU = AccntFullNameU OrElse (AccntFNumberU <> "" AndAlso AccntNameU = AccntFNumberU) Then
                        If AccountRet.AccountType.GetValue() = ENAccountType.atCreditCard Then IsCreditCard = True
                        Exit For
                    End If
                Next
            End If

            ' Substitution applies only when a forced bank is configured. IndexOf is
            ' case-sensitive, so it only supplies a starting point, and the loop then compares
            ' ignoring case up to AccntBankNdx-1. For example, "checking" against the entry
            ' "Checking" gives IndexOf -1, so the scan starts at 0 and still finds it.
            If AccntBank <> "" AndAlso FormInternal.txtBankForced.Text <> "" Then
                i = Array.IndexOf(AccntBanksAR, AccntBank)
                If i < 0 Then i = 0
                For i = i To AccntBankNdx - 1
                    If UCase(AccntBank) = UCase(AccntBanksAR(i)) Then GoTo BankChecked
                Next
                ' With no match, the account field in TrnsFlds is replaced by the forced bank and
                ' the change is logged. AccntBank and IsCreditCard are not updated.
                Msg = "Account must be BANK or Credit Card, substituting " & FormInternal.txtBankForced.Text & " for " & AccntBank
                Context = "INFO" & vbTab & InCntWorkingOn & vbTab & AccntBank & vbTab & Msg
                WriteErr(Context, False)
                TrnsFlds(tNdxAR(pgmFAccnt)) = B4DLM(FormInternal.txtBankForced.Text, "", "", Nothing)
            End If
BankChecked:
            ' Without a payee name no matching routine runs, so TrnNumU stays 0 and the no-bill
            ' prompt below follows this error prompt.
            If Len(TrnsFlds(tNdxAR(pgmFName))) = 0 Then
                Msg = "Bill PMT cannot be done - no name in Trns"
                DoErrorsNoReturn(Msg, "ERROR" & vbTab & InCntWorkingOn & vbTab & vbTab & Msg, "YES to continue, NO to terminate",
                                 MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
            Else
                InvNoStr = ""
                ' The bill number comes from field 71 of Flds. The form-level InvNoStr is reused
                ' in the no-bill message.
                GetIfThereEither(InvNoStr, 71, False, Nothing, Flds, False, False, "", 0, True, -4, "", "")
                TheInvNoStr = InvNoStr

                ' optBPApplyByTrans selects DoBillPMTMainBodyWithInv, and otherwise
                ' GetBillsByAmtByVal is called. A False from either jumps straight to the exit
                ' with DoBillPMT False, which skips the TrnNumU check.
                If optBPApplyByTrans.Checked Then
                    If Not DoBillPMTMainBodyWithInv(lamt, "BILLPMT", InvNoMatch, lTxnIDQB, TrnNumU, lTheDate, IsCreditCard, DaysBack, DiscAmt, PaidAmt, jent, Id4, pOutReason) Then GoTo 64241
                Else
                    If Not GetBillsByAmtByVal(lamt, "BILLPMT", InvNoMatch, lTxnIDQB, TrnNumU, lTheDate, DaysBack, Id4, IsCreditCard, PaidAmt, DiscAmt, jent, pOutReason) Then GoTo 64241
                End If

                DoBillPMT = True
                i = i
            End If

            bSkipOrder = False
            SkipSPLs = False

            ' TrnNumU starts at 0 in this method and is handed to the matching routines. Success
            ' is decided by whether it is positive, regardless of the True set above.
            If TrnNumU > 0 Then
                DoBillPMT = True
            Else
                pOutReason = "No Unpaid Bill# (" & InvNoStr & ") found for Payment row=" & InCntWorkingOn & " name=" & TheName & " amt=" & lamt & vbCrLf & vbCrLf & "Continue to process other rows for this transaction?" & vbCrLf

                DoErrorsNoReturnCancelStop(pOutReason,
                            "ERROR" & vbTab & InCntWorkingOn & vbTab & TheName & pOutReason,
                            "YES to continue, NO to terminate, Cancel to cancel operation",
                            MsgBoxStyle.YesNo,
                            7,
                            False,
                            False,
                            True,
                            False,
                            Nothing)

                ' A retB of 2 clears every request queued in the shared RequestMsgSet, not only
                ' this row's, and returns False.
                If retB = 2 Then
                    lblMsg.Text = "Cancelled (DBP009654) " & Msg
                    DoBillPMT = False
                    pOutReason = lblMsg.Text
                    RequestMsgSet.ClearRequests()

                    GoTo 64241
                End If

                If retB = 2 Then RequestMsgSet.ClearRequests()

                ' Otherwise the row fails, and retB is reset so that later checks do not see this
                ' answer.
                DoBillPMT = False 'they didn't define pay
                retB = 0
                i = i
            End If

        Catch ex As Exception
            ' Unlike DoProfiles, this handler adds the stack trace only when MyTesting is set.
            pOutReason = "Do Bill PMT Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then
                pOutReason &= " " & ex.InnerException.Message
            End If

            If MyTesting AndAlso ex.StackTrace IsNot Nothing Then
                pOutReason &= " " & ex.StackTrace.ToString
            End If

            If MyTesting Then Stop

            DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason,
                             "YES to continue, NO to terminate",
                             MsgBoxStyle.YesNo,
                             7,
                             False, False,
                             True,
                             False, Nothing)
        End Try

64241:  Context = "Do Bill Pmt Exit " & DoBillPMT & " " & pOutReason
        ' Every path reaches this log line, including the early exits through the label.
        fnDebug(Context, 5, False, True, True, False, False, False, 2000000, 0, "")

    End Function

#End Region

End Class
