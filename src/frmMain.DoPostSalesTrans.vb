' Post-processes a transaction that QuickBooks returned after an add. A ReceivePayment return is
' first passed to AddToPay2Dep. The return's values are then read with GetQBRets, and QuickBooks's
' sales tax may be compared with the input tax, giving a warning or a log entry. When
' optCreditMemoRetain is unchecked, the function then refunds a credit memo's remaining credit or
' auto-applies an invoice. Results leave through the Boolean return and pOutReason, while
' form-level values such as retB, Msg, TheName, TheAmt and ThisTaxNdx are shared with the called
' helpers.
Imports Microsoft.VisualBasic.Compatibility

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when execution reaches the end of the main path; every GoTo DoNoRet and
    ''' every unskipped error leaves the default False. pOutReason is cleared first, so callers see
    ''' only this call's reason.
    ''' </summary>
    Private Function DoPostSalesTrans(ByVal pRet As Object, Optional ByVal pName As String = "", Optional ByRef pOutReason As String = "") As Boolean
        Dim i As Integer
        Dim ThisRetTaxAmtDbl As Double
        Dim j As Double
        Dim s As String
        On Error GoTo PostTransError

        pOutReason = ""

        fnDebug("Do Post Sales Trans Entered Name=" & pName, 5, False, True, True, False, False, False, 2000000, 0, "")

        If Not pRet Is Nothing Then
            If pRet.type.getasstring = "ReceivePaymentRet" Then
                ReceivePaymentRet = pRet
                ' A False result from AddToPay2Dep does not stop processing; control still
                ' continues to GetQBRets.
                If AddToPay2Dep(ReceivePaymentRet, pOutReason) = False Then
                    'Error in saving record after adding to existing record
                    i = i
                End If
            End If
        End If

        ' If GetQBRets fails, the function returns False and skips the tax check and all credit
        ' memo and invoice handling.
        If GetQBRets(pRet, "") = False Then
            pOutReason = "Get QuickBooks Ret Failed "
            GoTo DoNoRet
        End If
        ' The tax comparison runs only when the change option or the warning option is chosen and
        ' the no-warning option is unchecked.
        If FormSettings.optTaxLetQBCalculateCheckChange.Checked = True Or FormSettings.optTaxLetQBCalculateCheckWarning.Checked = True Then
            If FormSettings.optTaxLetQBCalculateCheckNoWarning.Checked = False Then
                TaxTotRetFromQBDbl = 0.0#
                sTransTaxFromQB = ""
                QBGetVal(pRet.SalesTaxTotal, sTransTaxFromQB, False, False, False)
                TaxTotRetFromQBDbl = ValDecSymFun(sTransTaxFromQB, "")
                D1 = 0.0#
                D2 = 0.0#
                TaxTotRetFromQBDbl = (TaxTotRetFromQBDbl)
                dTransTaxFromQB = TaxTotRetFromQBDbl
                ' The input tax from GetIfThereEither fills OrigTotalTaxDBLAR for this tax index
                ' only while that slot is still zero, so an earlier stored value is kept.
                GetIfThereEither(s, 62, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
                If s <> "" Then
                    If OrigTotalTaxDBLAR(ThisTaxNdx) = 0.0# Then
                        OrigTotalTaxDBLAR(ThisTaxNdx) = FixVal(s, False, True)
                    End If
                End If
                ' The difference is rounded to cents. For example, QuickBooks 10.07 against input
                ' 10.05 gives 0.02, which is above 0.01 and raises the message; a difference of
                ' exactly 0.01 does not.
                ThisRetTaxAmtDbl = Math.Round(dTransTaxFromQB - OrigTotalTaxDBLAR(ThisTaxNdx), 2)
                If Math.Abs(ThisRetTaxAmtDbl) > 0.01 Then
                    s = pRet.type.getasstring
                    ' Drops the last three characters of the type name, so "InvoiceRet" becomes
                    ' "Invoice".
                    s = Strings.Left(s, Len(s) - 3)
                    Msg = "Transaction " & s & " just added To QuickBooks has a tax amount=" & sTransTaxFromQB & " Is Not = Input Tax amount=" & VB6.Format(TotalTaxDblAR(ThisTaxNdx)) & ", Diff=" & Format(ThisRetTaxAmtDbl, "0.00") & ", Cust=" & UseCustNm & ", transaction=" & sDocNum & ", Rec#=" & InCntWorkingOn
                    If FormSettings.optTaxLetQBCalculateCheckWarning.Checked = True Then
                        fnDebug(Msg & " this tax ndx=" & CStr(ThisTaxNdx), 5, False, True, True, False, False, False, 2000000, 0, "")
                        DoErrorsNoReturn(Msg, "WARNING" & vbTab & InCntWorkingOn & CustomerNm & vbTab & Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel, 7, False, False, True, False, Nothing)
                        ' Only Cancel aborts, after writing a log entry; any other answer
                        ' continues.
                        If retB = vbCancel Then
                            lblMsg.Text = "Operation Cancelled (12746)"
                            DoWriteLog("", "", "", "", "TRNS", "", Nothing, "Added", "")
                            GoTo DoNoRet
                        End If
                    Else
                        fnDebug(Msg & " this tax ndx=" & CStr(ThisTaxNdx), 5, False, True, True, False, False, False, 2000000, 0, "")
                    End If
                End If
            End If
        End If
        If optCreditMemoRetain.Checked = False Then
            If Not pRet Is Nothing Then
                s = pRet.type.getasstring
                If s.StartsWith("CreditMemo") Then
                    CreditMemoRet = pRet
                    Dim CreditMemoTxnID As String = CreditMemoRet.TxnID.GetValue
                    j = CreditMemoRet.CreditRemaining.GetValue

                    ' TheAmt is the remaining credit as two-decimal text, and that text is what
                    ' gets tested for zero.
                    TheAmt = Format(j, "0.00")
                    'Get the ref#
                    GetIfThereEither(s, 71, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
                    'check if has credit
                    If ValDecSymFun(TheAmt, "") = 0.0# Then
                        pOutReason = "There Is no credit amount For refund To " & TheName & " row=" & InCntWorkingOn
                        Msg = pOutReason
                        DoErrorsNoReturnCancelStop(Msg, "ERROR" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                        If retB = vbCancel Then
                            GoTo DoNoRet
                        End If
                        ' With no credit the function always returns False, whatever the user
                        ' answered.
                        GoTo DoNoRet
                    Else
                        If j <> 0 Then
                            ' A failed refund is reported, but unless the answer is Cancel the
                            ' function still returns True.
                            If DoCMRefund(TheName, s, TheAmt, True, False, CreditMemoRet, "", CreditMemoTxnID, pOutReason) = False Then
                                lblMsg.Text = "Refund Failed " & pOutReason & " name=" & TheName & " Ref#=" & s & " Record#=" & Row
                                DoErrorsNoReturnCancelStop(lblMsg.Text, "ERROR" & vbTab & Row & vbTab & TheName & vbTab & lblMsg.Text, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                                If retB = vbCancel Then
                                    GoTo DoNoRet
                                End If
                            End If
                        End If
                    End If
                ElseIf s.StartsWith("Invoice") Then
                    ' Auto-apply runs only for product version 2007 or later with
                    ' chkInvoiceAutoApply checked. A failure aborts only if retB already holds
                    ' Cancel.
                    If thisPV >= ProductVersionValue.pv2007 Then
                        If chkInvoiceAutoApply.Checked Then
                            If DoInvoicesAutoApply(pRet, pOutReason) = False Then
                                If retB = vbCancel Then GoTo DoNoRet
                            End If
                        End If
                    End If
                End If
            End If
        End If
        DoPostSalesTrans = True

DoNoRet:
        fnDebug("Do Post Sales Trans Exit " & DoPostSalesTrans & ", Reason=" & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function
PostTransError:
        Ern = Err.Number
        Erd = Err.Description
        If Ern = 0 Then GoTo DoNoRet
        Msg = "Do Sales trans Err=" & Ern & " " & Erd & " " & WhereAT
        ' If WhereAT ends in "Ignore" followed by a number, an error with that number resumes at
        ' the next statement. For example, "Ignore 5" skips error 5.
        Dim ThisAt As String() = Split(WhereAT, " ")
        Dim u As Short = UBound(ThisAt)
        If u > 0 Then
            If ThisAt(u - 1) = "Ignore" Then
                If ValDecSymFun(ThisAt(u), "") = Ern Then Resume Next
            End If
        End If
        If MyTesting = True Then
            ' In testing mode, errors 438 and &H8004030B are skipped. Others break into the
            ' debugger and then retry the failing statement.
            If Ern = 438 Or Ern = &H8004030B Then Resume Next
            Stop
            If Ern = 0 Then GoTo DoNoRet
            Resume
        Else
            If Ern = 438 OrElse Ern = &H8004030B Then Resume Next
        End If
        ' Any other error becomes the returned reason, and the function exits with False.
        pOutReason = Msg
        Resume DoNoRet
    End Function

End Class
