' Adds one input row to a deposit as a line and decides whether the deposit closes before the next
' row. Values come from the current row (or HdrRowFlds when Chks(13) is checked) and from the next
' row (nxtFlds). When bDoHdr is set, DepositAddSub opens a header first, then DepositLineAddSub
' adds the line. Comparing current and next values decides whether DoBreakDeposit runs and bDoHdr
' is set again, so the next call opens a new header. Errors are reported through DoErrorsNoReturn
' and the function returns False.
Option Strict Off
Option Explicit On
Imports System.IO
Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    Private Function DoDepositStuff(Optional ByRef pOutReason As String = "") As Boolean
        On Error GoTo ERR1
        Dim L1 As Integer = 0
        Dim TempTDt As String = "", s As String = ""
        Dim q As Boolean, TmpS As String = "", TmpS2 As String = ""
        pOutReason = ""

        Dim objMsgSet As QBFC16Lib.IMsgSetRequest
        fnDebug("Do Deposit Stuff Entered ")
        TrnsFlds = VB6CopyArray(Flds)
        tNdxAR = VB6CopyArray(TheNdxAR)
        sNdxAR = VB6CopyArray(TheNdxAR)

        GetFldIfThere(TempTDt, pgmFTrnsType)
        ' With Chks(13) checked the account comes from HdrRowFlds instead of the current row, and
        ' field 116 is read only when field 56 left Accnt empty.
        If Chks(13).Checked Then
            GetIfThereEither(Accnt, 56, , , HdrRowFlds)
            If Accnt = Nothing Then GetIfThereEither(Accnt, 116, , , HdrRowFlds)
            GetIfThereEither(TmpS, 56, , , nxtFlds)
            If Accnt = Nothing Then GetIfThereEither(TmpS, 116, , , nxtFlds)
        Else
            GetIfThereEither(Accnt, 56, , , Flds)
            If Accnt = Nothing Then GetIfThereEither(Accnt, 116, , , Flds)
            GetIfThereEither(TmpS, 56, , , nxtFlds)
            If Accnt = Nothing Then GetIfThereEither(TmpS, 116, , , nxtFlds)
        End If
        ' The last fallback is the default account combo text, passed through B4DLM.
        If Accnt = Nothing Then Accnt = B4DLM(FormMain.cboAccnt3Default.Text)
        GetIfThereEither(sRefNo, 36)
        TheRefNoRaw = sRefNo
        GetIfThereEither(NxtRefNo, 36, , , nxtFlds)
        L1 = L1
        GetIfThereEither(ThisBreakData, 67)
        GetIfThereEither(NxtBreakData, 67, , , nxtFlds)
        GetIfThereEither(TempTDt, 35)
        ' TrnsDate changes only when FixDate succeeds; otherwise the previous row's date stays.
        If TempTDt <> "" Then
            If FixDate(s, TempTDt) Then TrnsDate = s
        End If
        GetIfThereEither(TempTDt, 35, , , nxtFlds)
        If TempTDt <> "" Then
            If FixDate(s, TempTDt) Then NxtTrnsDate = s
        End If

        GetIfThereEither(Memo, 44)
        GetIfThereEither(ClassName, 46)
        If FormSettings.lstOptLookupRep.GetItemChecked(0) Then
            ClassName = MakeReplace(ClassName, RepClassFndAR, RepClassAR, RepCLNdx)
        End If
        L3 = GetClassNdx(ClassName)
        If L3 > -1 Then ClassName = ClassFNAR(L3)
        ' For a temporary transfer the line amount's sign flips, for example 125.5 becomes
        ' "-125.50". On a header row the current and next accounts are swapped: with current A and
        ' next B, Flds, TrnsFlds and Accnt get B, while nxtFlds and TmpS2 get A.
        If FormInternal.optTempTransfer.Checked Then
            D = -Flds(TheNdxAR(pgmFLineAmt))
            Flds(TheNdxAR(pgmFLineAmt)) = Format(D, "0.00")
            If bDoHdr Then
                TempTDt = Flds(TheNdxAR(pgmFAccnt))
                Flds(TheNdxAR(pgmFAccnt)) = nxtFlds(TheNdxAR(pgmFAccnt))
                TrnsFlds(TheNdxAR(pgmFAccnt)) = nxtFlds(TheNdxAR(pgmFAccnt))
                nxtFlds(TheNdxAR(pgmFAccnt)) = TempTDt
                TmpS2 = nxtFlds(TheNdxAR(pgmFAccnt))
                Accnt = Flds(TheNdxAR(pgmFAccnt))
            End If
        End If
        If bDoHdr Then
            ' The flag is cleared before the call, so later rows of the same deposit never try the
            ' header again, whatever DepositAddSub returns.
            bDoHdr = False
            If TrnsDate = Nothing Then TrnsDate = dtpTrnsDate.Value
            If Not DepositAddSub(Accnt, TrnsDate, Memo, ) Then
                L1 = L1
            End If
        End If
        If HdrDone Then
        End If
        If Chks(13).Checked Then
            GetIfThereEither(TmpS2, 49, , , HdrRowFlds)
        Else
            GetIfThereEither(TmpS2, 49)
        End If
        GetIfThereEither(AmtStr, 52)
        GetIfThereEither(CustNm, 17)
        If CustNm = "" Then GetIfThereEither(CustNm, 98)
        GetIfThereEither(s, 115)
        GetIfThereEither(PaymentMethod, 69)
        ' Temporary transfer lines carry no customer, payment method or class.
        If FormInternal.optTempTransfer.Checked Then
            CustNm = ""
            PaymentMethod = ""
            ClassName = ""
        End If
        Memo = GetDesc(0)
        ' The line count rises only when DepositLineAddSub reports success.
        If Not DepositLineAddSub("", AmtStr, TmpS2, , , s, PaymentMethod, Memo, CustNm, ClassName, , , , ) Then
            L1 = L1
        Else
            iLineCntThisOrder += 1
        End If
        objMsgSet = WhichRequestMsgSet
        If thisPV >= 9 Then
            ' A change of company in the next row forces a break (q), so one deposit never covers
            ' two company files; the next row opens its company file.
            If UCase(TheQBCompanyRaw) <> UCase(nxtQBCompanyRaw) Then   'This section is for only when we are processing NEW multi company records
                q = True
            End If
        End If
        ' With option 40 on and a next row whose fields join to blank, the break test is skipped
        ' and the function returns True.
        If lstOptSettings.GetItemChecked(40) And Not nxtFlds Is Nothing Then 'This also forces a new company file opening when the company file name is contained in the NEXT record
            TempTDt = Trim(Join(nxtFlds, ""))
            If TempTDt = "" Then GoTo LOOPX
        End If
        ' A break happens on a company change, when ChksARs(6) is checked, or on a change of
        ' reference, break data or transaction field (unless the current field holds "*" or "?").
        ' It also happens when NxtRefNo is set with option 0 on, or when two real dates differ.
        ' After DoBreakDeposit, bDoHdr makes the next call open a new header.
        If q OrElse ChksARs(6).Checked OrElse (ChksARs(4).Checked AndAlso UCase(TheRefNoRaw) <> UCase(NxtRefNo) AndAlso NxtRefNo <> "" AndAlso lstOptDyna.GetItemChecked(0)) OrElse (UCase(ThisBreakData) <> UCase(NxtBreakData) OrElse ((NxtTrnsField <> "") AndAlso (UCase(ThisTrnsField) <> UCase(NxtTrnsField)) AndAlso (ThisTrnsField <> "") AndAlso (Not ThisTrnsField.Contains("*")) AndAlso (Not ThisTrnsField.Contains("?"))) OrElse ((NxtRefNo <> "") And lstOptDyna.GetItemChecked(0)) OrElse (TrnsDate <> NxtTrnsDate AndAlso NxtTrnsDate <> NoDateCon AndAlso TrnsDate <> NoDateCon)) Then
            L1 = L1
            HdrDone = False : LastWasNSOBol = False
            DoBreakDeposit(objMsgSet)
            bDoHdr = True
        End If
LOOPX:
        DoDepositStuff = True
CLEANUP:
        fnDebug("Do Deposit Stuff Exit " & CStr(DoDepositStuff))
        Exit Function
ERR1:
        ' Under MyTesting the debugger stops and Resume retries the failing line. Otherwise the
        ' message with the row number is shown and execution resumes at CLEANUP with the result
        ' still False.
        Ern = Err.Number : Erd = Err.Description : Msg = "Do Deposit Stuff Err=" & Ern & " " & Erd
        If MyTesting Then
            Stop
            Resume
        End If
        retB = 0
        Msg = "the program had an error trying to Do Deposit Data from file, around row=" & InCntWorkingOn & vbCrLf & Msg
        Msg = Msg & vbCrLf & "row=" & InCntWorkingOn
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", vbYesNo, 7, , , True)
        Resume CLEANUP
    End Function
End Class
