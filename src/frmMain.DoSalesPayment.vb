' Builds a receive-payment request for the current input row. The amount and reference number come
' from the caller, or from mapped fields when the caller leaves them blank. DoSalesPayment picks a
' path from the form's receive-payment options, and each path that gets that far calls
' DoReceivePayments. When chkPaymentPostInvoice is checked, the apply-by-amount path first queries
' existing payments by reference to make sure enough unused amount remains. State is shared
' through qbCommon (query results, EditSequence, TxnID, ReceivePaymentAdd) and through retB,
' RPTotalSoFarDbl, PaymentAmtDbl and iLineCntThisOrder, which carry status and totals across
' calls. DoCustomerLevelCustomFieldsNOTUSED walks the customer custom-field combos on
' frmCustomFlds and reads each mapped field.
#Region "Imports"

Imports TransImporter4.CommonM
Imports TransImporter4.ExcelStuffM
#End Region ' Imports

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True when the payment was prepared or the row can still be counted, and False after
    ''' a reported error, with pOutReason carrying the text back. This method only reads pLineAmtStr
    ''' and pRefNo, so blank values are filled into local copies or qbCommon, never into the
    ''' caller's variables.
    ''' </summary>
    Private Function DoSalesPayment(ByRef pLineAmtStr As String, ByRef pRefNo As String, Optional ByRef pAppliedTxnID As String = "", Optional ByRef pAutoApply As String = "BYTXNID", Optional ByRef pMemo As String = "", Optional ByRef pOutReason As String = "") As Boolean
        Dim i, iStatusCode As Integer
        Dim s As String
        Dim x As Boolean

        ' retB is cleared so that a 2 or 7 left over from an earlier row cannot trigger the exits
        ' below; those tests only see values set by calls made here.
        retB = 0
        pOutReason = ""

        Dim Msg As String

        Try
            Msg = "Do Sales Payment Entered "
            fnDebug(Msg,,,,,,,, 2000000)

            ' With no amount passed, field 54 goes to qbCommon.LineAmtStr times SignChange at two
            ' decimals, so "12.5" with SignChange -1 becomes "-12.50". LineAmtStr2 is filled
            ' separately from field 48.
            If pLineAmtStr = "" Then
                GetIfThereEither(qbCommon.LineAmtStr, 54,,,,, B)
                If qbCommon.LineAmtStr <> "" Then
                    qbCommon.LineAmtStr = Format(ValDecSymFun(qbCommon.LineAmtStr) * SignChange, "0.00")
                End If
            End If
            Dim RefNo As String = pRefNo
            If RefNo = "" Then
                GetIfThereEither(RefNo, 36)
            End If
            ' Strips commas from the reference, so "1,234" becomes "1234".
            If ChksARs(7).Checked Then
                RefNo = Replace(RefNo, ",", "")
            End If

            D = FixVal(pLineAmtStr)
            Dim LineAmtStr2 As String = pLineAmtStr

            If LineAmtStr2 = "" Then
                GetIfThereEither(LineAmtStr2, 48)
            End If
            ' Flips the sign and stores the result back as a string, so "25" becomes "-25".
            If LineAmtStr2 <> "" AndAlso chkRPChangeSign.Checked Then
                LineAmtStr2 = (-FixVal(LineAmtStr2))
            End If

            Dim AppliedtoTxnID As String
            GetIfThereEither(AppliedtoTxnID, 71)

            If optRPApplyByAmt.Checked Then
                i = i
                ' Before adding, looks up the existing payment that carries this row's reference.
                ' A missing reference, no match, too many matches or too little unused amount each
                ' report an error and leave with x False.
                If FormMain.chkPaymentPostInvoice.Checked Then  'added 4.0.9.1 If checked look up invoice #
                    Dim ExpectedRef As String

                    GetIfThereEither(ExpectedRef, 36,,,,, B,,,,,, s)

                    If ExpectedRef = "" Then
                        pOutReason = "Receive Payment does Not have a reference number invoice amt(" & LineAmtStr2 & ") name=" & TheName & " row=" & Row
                        Msg = "ERROR" & vbTab & Row & vbTab & TheName & vbTab & vbTab & pOutReason
                        s = "YES to continue, NO to terminate, Cancel to cancel operation"
                        DoErrorsNoReturnCancelStop(pOutReason, Msg, s, MsgBoxStyle.YesNo, 7, False, False, True, False)
                        GoTo CodeExit
                    End If
                    If TheName = "" Then GetIfThereEither(TheName, 17)
                    TheNameSales = TheName
                    If TheNameSales = "V" Then
                        i = i
                    End If
QBInvquery: '  here find the invoice transaction to get the detail apply to DoReceivePayments 4.0.9.1
                    Dim ListOfPayTxns As Collection

                    ' The query filters by name and ExpectedRef with a limit of 200. If it fails
                    ' with retB 2 the row is abandoned; any other failure skips the checks and
                    ' still reaches DoReceivePayments at ExitQ1.
                    If Not qbCommon.ReceivePaymentQuerySub(TheName, "", "", "", "", "", ExpectedRef, "", qbCommon.ReceivePaymentRet, ListOfPayTxns, True, iStatusCode, True, 200, "", 0, False, False, "", "", False, pOutReason) Then
                        If retB = 2 Then
                            GoTo CodeExit
                        Else
                            GoTo ExitQ1
                        End If
                    End If
                    If ListOfPayTxns Is Nothing Then
                        pOutReason = "Receive Payment Collection Is empty - no receivepayments found For ref #=" & ExpectedRef & " Name=" & TheName & " row=" & Row
                        Msg = "ERROR" & vbTab & Row & vbTab & TheName & vbTab & vbTab & pOutReason
                        s = "YES to continue, NO to terminate, Cancel to cancel operation"
                        DoErrorsNoReturnCancelStop(pOutReason, Msg, s, MsgBoxStyle.YesNo, 7, False, False, True, False)
                        GoTo CodeExit
                    End If
                    ' For a nonzero status or a count other than 1, the first payment whose
                    ' UnusedPayment covers the line amount is chosen. For example, with unused
                    ' amounts 50, 120 and 200 and a line amount of 100, OK becomes 2. Collection
                    ' indices start at 1, which matches Cnt.
                    If iStatusCode <> 0 OrElse ListOfPayTxns.Count <> 1 Then
                        Dim ListCnt As Integer = 0
                        Dim Cnt As Integer = 0
                        Dim OK As Integer = -3
                        If ListOfPayTxns.Count > 1 Then
                            For Each qbCommon.ReceivePaymentRet In ListOfPayTxns
                                Cnt = Cnt + 1
                                D = qbCommon.ReceivePaymentRet.UnusedPayment.GetValue
                                If D >= ValDecSymFun(LineAmtStr2) Then
                                    ListCnt = ListCnt + 1
                                    If OK < 0 Then OK = Cnt
                                End If
                            Next
                            If OK > 0 Then
                                qbCommon.ReceivePaymentRet = ListOfPayTxns(OK)
                            End If
                        End If
                        ' When no candidate is found, the row continues only if the status is 1
                        ' and exactly one payment came back; every other case is reported as
                        ' multiple matches.
                        If OK <= 0 Then
                            If iStatusCode <> 1 OrElse ListOfPayTxns.Count <> 1 Then
                                pOutReason = "Multiple Receive Payments found For ref #=" & ExpectedRef & " Name=" & TheName & " row=" & Row
                                Msg = "ERROR" & vbTab & Row & vbTab & TheName & vbTab & vbTab & pOutReason
                                s = "YES to continue, NO to terminate, Cancel to cancel operation"
                                DoErrorsNoReturnCancelStop(pOutReason, Msg, s, MsgBoxStyle.YesNo, 7, False, False, True, False)
                                GoTo CodeExit
                            End If
                        End If
                    End If
                    ' Re-reads the unused amount of whichever payment is now selected, so the
                    ' single-result case gets the same coverage check as the loop.
                    QBGetVal(qbCommon.ReceivePaymentRet.UnusedPayment, D, False, False, False)

                    If D < ValDecSymFun(LineAmtStr2) Then
                        pOutReason = "Unsued Payment(" & D & ") < invoice amt(" & LineAmtStr2 & ") name=" & TheName & " row=" & Row
                        Msg = "ERROR" & vbTab & Row & vbTab & TheName & vbTab & vbTab & pOutReason
                        s = "YES to continue, NO to terminate, Cancel to cancel operation"
                        DoErrorsNoReturnCancelStop(pOutReason, Msg, s, MsgBoxStyle.YesNo, 7, False, False, True, False)
                        GoTo CodeExit
                    End If
                    ' The chosen payment's EditSequence and TxnID are kept in qbCommon for later
                    ' use.
                    qbCommon.EditSequence = qbCommon.ReceivePaymentRet.EditSequence.GetValue
                    qbCommon.TxnID = qbCommon.ReceivePaymentRet.TxnID.GetValue
                End If

ExitQ1:
                ' changed 2-6-19
                x = DoReceivePayments(qbCommon.CustomerNm, LineAmtStr2, AppliedtoTxnID, TheDate, "", pAutoApply, RefNo, pMemo, pOutReason)
                If x = False Then
                    If retB = 2 Then
                        GoTo CodeExit
                    End If
                    ' After a failure, a request shorter than MinReqSize means there is nothing to
                    ' send, so the method exits False. Otherwise it falls through and x becomes
                    ' True.
                    If qbCommon.RequestMsgSet.ToXMLString.Length < qbCommon.MinReqSize Then
                        GoTo CodeExit
                    End If
                Else
                    If qbCommon.ReceivePaymentAdd IsNot Nothing Then
                        ' An unset or zero total is filled from PaymentAmtDbl rounded to cents.
                        If Not qbCommon.ReceivePaymentAdd.TotalAmount.IsSet OrElse qbCommon.ReceivePaymentAdd.TotalAmount.GetValue = 0 Then
                            qbCommon.ReceivePaymentAdd.TotalAmount.SetValue(Math.Round(PaymentAmtDbl, 2))
                        End If
                    End If
                End If
                x = True

            ElseIf pAutoApply <> "BYTXNID" OrElse optRPApplyAuto.Checked Then
                ' Taken when the caller asks for an apply mode other than BYTXNID, or when
                ' auto-apply is checked. Both pAppliedTxnID and pAutoApply are passed through.
                x = DoReceivePayments(qbCommon.CustomerNm, LineAmtStr2, AppliedtoTxnID, TheDate, pAppliedTxnID, pAutoApply, RefNo, pMemo, pOutReason)
                If x = False Then
                    If retB = 2 Then GoTo CodeExit
                    If qbCommon.RequestMsgSet.ToXMLString.Length < qbCommon.MinReqSize Then
                        GoTo CodeExit
                    End If
                Else
                    ' A successful call that produced no ReceivePaymentAdd is turned into a
                    ' failure and shown on lblMsg.
                    If qbCommon.ReceivePaymentAdd Is Nothing Then
                        pOutReason = "Failed To add payment " & pOutReason & " name=" & TheName & " record#=" & InCntWorkingOn
                        LabelUpdate(lblMsg, pOutReason, True, False, 5)
                        x = False
                        GoTo CodeExit
                    Else
                        If qbCommon.ReceivePaymentAdd IsNot Nothing Then
                            If Not qbCommon.ReceivePaymentAdd.TotalAmount.IsSet OrElse qbCommon.ReceivePaymentAdd.TotalAmount.GetValue = 0 Then
                                qbCommon.ReceivePaymentAdd.TotalAmount.SetValue(Math.Round(PaymentAmtDbl, 2))
                            End If
                        End If
                    End If
                End If
                ' Settles the total in this order: field 136 if it beats both the current total
                ' and the running total, then the running total if it is larger and above 2, then
                ' field 136 when the total is zero. For example, D 100, field 150, running 120
                ' gives 150. D 0, field 1.50, running 2 gives 1.50.
                D = qbCommon.ReceivePaymentAdd.TotalAmount.GetValue
                Dim TotalAmtStr As String
                GetFldIfThere(TotalAmtStr, 136, False, 0)
                D1 = ValDecSymFun(TotalAmtStr)
                If TotalAmtStr <> "" AndAlso D1 > D AndAlso D1 > RPTotalSoFarDbl Then
                    qbCommon.ReceivePaymentAdd.TotalAmount.SetValue(Math.Round(D1, 2))
                ElseIf RPTotalSoFarDbl > D AndAlso RPTotalSoFarDbl > 2 Then
                    qbCommon.ReceivePaymentAdd.TotalAmount.SetValue(Math.Round(RPTotalSoFarDbl, 2))
                ElseIf TotalAmtStr <> "" AndAlso D = 0 AndAlso D1 <> 0 Then
                    qbCommon.ReceivePaymentAdd.TotalAmount.SetValue(Math.Round(D1, 2))
                Else
                    i = i
                End If
                x = True
                GoTo CodeExit

            ElseIf Not optRPApplyAuto.Checked OrElse pAppliedTxnID <> "" Then
                ' Passes TheRefNo, not the local RefNo, so the fallback from field 36 and the
                ' comma stripping above do not apply here.
                If Not Chks(4).Checked Then
                    x = DoReceivePayments(qbCommon.CustomerNm, LineAmtStr2, AppliedtoTxnID, TheDate, pAppliedTxnID, "BYTXNID", TheRefNo, pMemo, pOutReason)
                    If x = False AndAlso retB = 2 Then GoTo CodeExit
                    ' This size check runs whether or not the call succeeded.
                    If qbCommon.RequestMsgSet.ToXMLString.Length < qbCommon.MinReqSize Then
                        GoTo CodeExit
                    End If
                    ' A retB of 7 after the call counts as a failure.
                    If retB = 7 Then
                        x = False
                        GoTo CodeExit
                    End If
                    If x = True AndAlso qbCommon.ReceivePaymentAdd IsNot Nothing Then
                        If qbCommon.ReceivePaymentAdd.TotalAmount.GetValue = 0 Then
                            qbCommon.ReceivePaymentAdd.TotalAmount.SetValue(Math.Round(PaymentAmtDbl, 2))
                        End If
                    End If
                Else
                    x = DoReceivePayments(qbCommon.CustomerNm, LineAmtStr2, AppliedtoTxnID, TheDate, pAppliedTxnID, "BYTXNID", TheRefNo, pMemo, pOutReason)
                    If x = False Then
                        ' On failure, bSkipOrder is set from SkipSPLs. A retB of 2 also clears
                        ' RPTotalSoFarDbl so the running total does not carry into the next
                        ' payment.
                        bSkipOrder = SkipSPLs
                        If retB = 2 Then
                            RPTotalSoFarDbl = 0
                            GoTo CodeExit
                        End If
                        If qbCommon.RequestMsgSet.ToXMLString.Length < qbCommon.MinReqSize Then
                            GoTo CodeExit
                        End If
                    Else
                        If qbCommon.ReceivePaymentAdd IsNot Nothing Then
                            ' On success the total is always replaced with the rounded running
                            ' total, whereas the other paths only fill in a zero.
                            qbCommon.ReceivePaymentAdd.TotalAmount.SetValue(Math.Round(RPTotalSoFarDbl, 2))
                        End If
                    End If
                End If

            ElseIf optRPApplyByTrans.Checked AndAlso lstOptSettingsPro.GetItemChecked(1) Then
                ' Uses the same failure handling as the Chks(4) branch.
                x = DoReceivePayments(qbCommon.CustomerNm, LineAmtStr2, AppliedtoTxnID, TheDate, pAppliedTxnID, "BYTXNID", TheRefNo, pMemo, pOutReason)
                If x = False Then
                    bSkipOrder = SkipSPLs
                    If retB = 2 Then
                        RPTotalSoFarDbl = 0
                        GoTo CodeExit
                    End If
                    If qbCommon.RequestMsgSet.ToXMLString.Length < qbCommon.MinReqSize Then
                        GoTo CodeExit
                    End If
                Else
                    i = i
                End If
            End If
            ' Any path that reaches here reports True, including the case where no option matched.
            x = True

        Catch Ex As Exception
            ' The reason collects Err.Number, the message, any inner message and the stack trace.
            ' x keeps its value, which is False unless it was set before the exception.
            pOutReason = "Do Sales Payment Err=" & Err.Number & " " & Ex.Message
            If Ex.InnerException IsNot Nothing Then
                pOutReason = pOutReason & " " & Ex.InnerException.Message
            End If
            If Ex.StackTrace IsNot Nothing Then
                pOutReason = pOutReason & " " & Ex.StackTrace.ToString
            End If
            If MyTesting Then
                System.Diagnostics.Debugger.Break()
            End If
            Msg = "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason
            s = "YES to continue, NO to terminate"
            DoErrorsNoReturn(pOutReason, Msg, s, MsgBoxStyle.YesNo, 7, False, False, True, False)
        End Try

CodeExit:
        ' Each success counts one more line for the current order, and the count appears in the
        ' exit log.
        If x Then
            i = i
            iLineCntThisOrder = iLineCntThisOrder + 1
        End If

        Msg = "Do Sales Payment Exit " & x & " " & pOutReason & " " & "Line Cnt=" & iLineCntThisOrder

        fnDebug(Msg,,,,,,,, 2000000)

        DoSalesPayment = x

        Exit Function
    End Function

    ''' <summary>
    ''' For every customer custom-field combo with text, the matching column combo gives the field
    ''' number, and GetIfThereEither reads that field into CustomField.
    ''' </summary>
    Private Function DoCustomerLevelCustomFieldsNOTUSED(ByRef pObj As Object) As Boolean

        Dim CustomField As String
        On Error GoTo CodeErr

        Dim i As Integer
        Dim frmCustomFlds As frmCustomFlds = My.Forms.frmCustomFlds
        Dim ColNum As Integer
        With frmCustomFlds
            For i = 0 To .cboCFCust.Count - 1
                If .cboCFCust(i).Text <> "" Then
                    ' The combo text is converted implicitly to Integer, so non-numeric text
                    ' raises an error and jumps to CodeErr. The number is then written back as
                    ' text.
                    ColNum = .cboColCFCust(i).Text
                    GetIfThereEither(CustomField, ColNum, , .cboColCFCust)
                    .cboColCFCust(i).Text = ColNum
                    If CustomField <> "" Then
                    End If
                End If
            Next
        End With
        Return True

CodeErr:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Do Customer Level Custom Fields Err=" & Ern & " " & Erd
        If MyTesting Then
            System.Diagnostics.Debugger.Break()
            ' Resume re-runs the failing statement after the debugger break, so the statement is
            ' retried as long as it keeps failing.
            Resume
        End If

        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False)
        ' Returning Nothing from a Boolean function yields False.
        Return Nothing

    End Function

End Class
