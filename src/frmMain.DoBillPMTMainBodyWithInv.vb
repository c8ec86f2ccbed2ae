' Finds the bill that an incoming payment should be applied to, then copies that bill's accounts
' payable account onto the bill payment add request. With no reference number, it looks bills up
' by amount, but only when the matching checkbox is ticked; otherwise it reports an error and
' abandons the record. With a reference number, the vendor lookup option picks between the
' vendor-based and number-based lookup routines. Failures set pOutReason, and every path ends at
' one debug log line.
Option Strict Off
Option Explicit On

Partial Friend Class frmMain
	Inherits System.Windows.Forms.Form

    Private Function DoBillPMTMainBodyWithInv(ByVal dPayAmt As Double, ByVal Tr As String, ByRef ItFnd As Boolean, ByRef PayingTxnID As String, ByRef Cnt As Short, ByRef FindBillDate As Date, ByVal MyDoBPCreditCard As Boolean, ByVal BackFromBPDate As Integer, ByRef dBillPmtAmt As Double, ByRef dPaidAmt As Double, ByVal iPaid As Integer, ByRef ItrxPtr As Integer, Optional ByRef pOutReason As String = "") As Boolean

        ' Stays False on every early GoTo and after any exception, so callers treat either case as
        ' not applied.
        DoBillPMTMainBodyWithInv = False
        Dim APAcct As String = ""
        Dim APAcctID As String = ""
        Dim BillList As String = ""
        retB = 0
        pOutReason = ""

        Try
            fnDebug("Do Bill PMT Main Body With Inv Entered ")
            ' An empty reference number is allowed only when chkBPAutoLUAlpha(1) enables lookup by
            ' payment amount.
            If InvNoStr = "" Then
                fnDebug("Do BIll Pmt - No paying no")
                If chkBPAutoLUAlpha(1).Checked Then
                    If GetBillsByAmtByVal(dPayAmt, Tr, ItFnd, PayingTxnID, Cnt, FindBillDate, BackFromBPDate, ItrxPtr, MyDoBPCreditCard, dPaidAmt, dBillPmtAmt, iPaid, "") = False Then GoTo BillPmtExit
                Else
                    Msg = Tr & " does not have a reference number for date=" & TheName & ", amt=" & TrnsFlds(tNdxAR(pgmFLineAmt)) & ", rec#=" & InCntWorkingOn
                    DoErrorsNoReturn(Msg, "ERROR" & vbTab & InCntWorkingOn & vbTab & Flds(TheNdxAR(pgmFLineAmt)) & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False)
                    ' Marks the splits to be skipped and empties the queued requests before
                    ' leaving, so no partial payment request is left in RequestMsgSet.
                    SkipSPLs = True
                    RequestMsgSet.ClearRequests()
                    RPDoing = ""
                    GoTo BillPmtExit
                End If
            Else
                V = chkBPAutoLUAlpha(0).CheckState
                ' With the alpha box unchecked, "A12" takes this branch and is not passed on,
                ' while "1042" goes to the lookups that receive InvNoStr or pOutReason.
                If (Not IsNumeric(InvNoStr)) AndAlso (Not chkBPAutoLUAlpha(0).Checked) Then
                    If optVendLookUP.Checked = True Then
                        If DoBillPmtGetBillByNumberFromVendor(dPayAmt, Tr, ItFnd, PayingTxnID, Cnt, MyDoBPCreditCard, FindBillDate, BackFromBPDate, "", "") = False Then GoTo BillPmtExit
                    Else
                        If DoBillPmtGetBillFromNumber(dPayAmt, Tr, ItFnd, PayingTxnID, Cnt, FindBillDate, MyDoBPCreditCard, BackFromBPDate, "") = False Then GoTo BillPmtExit
                    End If
                Else
                    If optVendLookUP.Checked = True Then
                        If DoBillPmtGetBillByNumberFromVendor(dPayAmt, Tr, ItFnd, PayingTxnID, Cnt, MyDoBPCreditCard, FindBillDate, BackFromBPDate, InvNoStr, pOutReason) = False Then GoTo BillPmtExit
                    Else
                        If DoBillPmtGetBillFromNumber(dPayAmt, Tr, ItFnd, PayingTxnID, Cnt, FindBillDate, MyDoBPCreditCard, BackFromBPDate, pOutReason) = False Then GoTo BillPmtExit
                    End If
                End If
            End If

            ' BillRet is read only when not Nothing. Its AP account name and ListID are copied so
            ' the payment posts to the same payable account as the bill.
            If Not BillRet Is Nothing Then
                QBGetValFN(BillRet.APAccountRef, APAcct, False)
                QBGetValListID(BillRet.APAccountRef, APAcctID)
                QBSetVal(BillPaymentCheckOrCCAdd.APAccountRef.FullName, APAcct, False, False, False, "", True, "0.00", "")
                BillPaymentCheckOrCCAdd.APAccountRef.ListID.SetValue(APAcctID)
            End If

            DoBillPMTMainBodyWithInv = True
        Catch ex As Exception
            ' Builds one reason string from the error number, the message, any inner message and
            ' the stack trace.
            pOutReason = "Do BILL DMPMBWI Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then pOutReason &= " " & ex.InnerException.Message
            If ex.StackTrace IsNot Nothing Then pOutReason &= " " & ex.StackTrace.ToString
            ' Halts in the debugger only when MyTesting is set.
            If MyTesting Then Stop
            DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False)
        End Try
' Reached after success, after early exits and after a caught exception alike.
BillPmtExit:
        fnDebug("Do Bill Pmt Main BOdy WIth Inv exit " & DoBillPMTMainBodyWithInv & " " & pOutReason & " BillRefNo/Date=" & InvNoStr & "/" & BillList & " Pay=" & dPayAmt & " TxnId=" & PayingTxnID)
    End Function

End Class
