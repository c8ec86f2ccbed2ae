' Applies a received payment amount across a customer's open invoices, and turns date strings into
' year-month-day text for the payment request. DoAutoApply checks the amount, resets
' RPTotalSoFarDbl, picks the memo and reference number, and hands off to ReceivePaymentAddSub.
' RPGetInvoicesFromCustByAmt spends a running amount over the shared open-transaction arrays
' (TrnsNoAR, TxnIDAR, TrnsBalAmtAR, TrnsARAccntFromInvAR, indexed below itrnNdx). It adds one
' payment line per invoice through ReceivePaymentLineAddSub and marks each paid invoice by
' prefixing its TxnID with the done marker. Answers to error prompts come back through
' CommonM.retB and decide whether a routine stops, skips or carries on.
Option Strict Off
Option Explicit On

Imports TransImporter4.SecurityIncludeM
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions

Partial Module aTransImporterM


    ''' <summary>
    ''' Call a helper function to extract Invoices from a customer specified by Amount 
    ''' mods: Allow for option PartialPayments to allow into Credits the Paid portion 
    ''' when amount <= invoice amount
    ''' </summary>
    ''' <param name="pName"></param>
    ''' <param name="pRefNo"></param>
    ''' <param name="pInvNoStr"></param>
    ''' <param name="pAmt"></param>
    ''' <param name="iTrnLeft"></param>
    ''' <param name="FirstStart"></param>
    ''' <param name="RunningPaymentAmtDbl"></param>
    ''' <param name="TxnIDDoneCon"></param>
    ''' <param name="MyUsePaymentARAccnt"></param>
    ''' <param name="PayThisAmt"></param>
    ''' <param name="itFnd">Ref - has it been set to True</param>
    ''' <param name="pOutReason"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function RPGetInvoicesFromCustByAmt(ByRef pName As String, ByRef pRefNo As String _
        , ByRef pInvNoStr As String, ByRef pAmt As String, ByRef iTrnLeft As Integer _
        , ByRef FirstStart As Integer, ByRef RunningPaymentAmtDbl As Double _
        , ByRef TxnIDDoneCon As String, ByRef MyUsePaymentARAccnt As String _
        , ByRef PayThisAmt As Double, ByRef itFnd As Boolean _
        , Optional ByRef pOutReason As String = "") As Boolean
        Dim TAmt As String = "", i As Integer
        Dim iTrnLeft2 As Integer = 0
        On Error GoTo ErrHandler

        ' Starts as failure and clears CommonM.retB, so an answer left over from an earlier prompt
        ' cannot trigger the retB exits below.
        RPGetInvoicesFromCustByAmt = False
        CommonM.retB = 0
        pOutReason = ""
        iTrnLeft = 0

        ' Counts open transactions. A row counts only if it has a transaction number, lacks the
        ' done-marker prefix and still has a nonzero balance. The same test is repeated before
        ' each pass and after it.
        For i = 0 To itrnNdx - 1
            If TrnsNoAR(i) <> "" Then
                If Not TrnsNoAR(i).StartsWith(TxnIDDoneCon) AndAlso TrnsBalAmtAR(i) <> 0 Then
                    iTrnLeft += 1
                End If
            End If
        Next
        'This determines which position amongst multiple conditions
        If iTrnLeft = 0 Then
            pOutReason = "No Trans"
            GoTo Exiter
        End If
        '1st pass!!!!!
        Do While RunningPaymentAmtDbl > 0 AndAlso iTrnLeft > 0

            'only highlight pAmt below if NOT checking off amounts that add up first
            If FormMain.chkRPMultiDoMatchingAmtsFirst.Checked Then
                ' With the matching-amounts-first option on, an exact match for the whole
                ' remaining amount is tried first. Success ends the customer, while a "skipping
                ' tran" reason or a Cancel answer (retB 2) ends it without success.
                If RPGetInvoiceFromCustExtactAmt(pName, pRefNo, Format(RunningPaymentAmtDbl, FormatAmt), pInvNoStr, iTrnLeft, FirstStart, RunningPaymentAmtDbl, TxnIDDoneCon, MyUsePaymentARAccnt, PayThisAmt, itFnd, pOutReason) = True Then
                    GoTo DoneCustomer
                Else
                    If InStr(LCase(pOutReason), "skipping tran") > 0 Then GoTo Exiter
                    If CommonM.retB = 2 Then GoTo Exiter
                End If
            End If

            ' Recounts after the exact-amount attempt, so a pass never starts with nothing left to
            ' pay.
            iTrnLeft = 0
            For i = 0 To itrnNdx - 1
                If TrnsNoAR(i) <> "" Then
                    If Not TrnsNoAR(i).StartsWith(TxnIDDoneCon) AndAlso TrnsBalAmtAR(i) <> 0 Then
                        iTrnLeft += 1
                    End If
                End If
            Next

            If iTrnLeft = 0 Then
                pOutReason = "No Trans 2 "
                GoTo Exiter
            End If

            ' Scans rows in order and skips any row whose balance is zero or whose TxnID carries
            ' the done marker. Example: with 150 to apply and balances of 100 then 80, the first
            ' pass pays 100 in full and leaves 50. The next pass skips row 0 and, if partial
            ' payments are allowed, pays 50 against the 80 invoice, which ends the customer.
            For i = 0 To itrnNdx - 1
                If TrnsBalAmtAR(i) <> 0 AndAlso Left(TxnIDAR(i), Len(TxnIDDoneCon)) <> TxnIDDoneCon Then
                    If RunningPaymentAmtDbl >= TrnsBalAmtAR(i) Then
                        iTrnLeft -= 1
                        MyUsePaymentARAccnt = TrnsARAccntFromInvAR(i)

                        'the 1st time thru
                        If PayThisAmt = 0 Then
                            PayThisAmt = TrnsBalAmtAR(i)
                        End If

                        RunningPaymentAmtDbl -= PayThisAmt

                        ' RPTotalSoFarDbl is module state that accumulates every amount sent as a
                        ' payment line.
                        RPTotalSoFarDbl = RPTotalSoFarDbl + PayThisAmt
                        'add to QB Tran
                        WhereAT = "DRP, 1212 "
                        ' A failed line add returns False at once, leaving earlier lines and done
                        ' marks in place.
                        If Not ReceivePaymentLineAddSub(PayThisAmt, TxnIDAR(i) _
                            , "", "BYTXNID", "", pName, "", pRefNo _
                            , "", Accnt2, MyUsePaymentARAccnt, PaymentMethod _
                            , True, pOutReason) Then GoTo Exiter
                        itFnd = True

                        'mark off this invoice, and set to 0
                        TxnIDAR(i) = TxnIDDoneCon & TxnIDAR(i)
                        ''just in case it is non zero on the next line
                        TrnsBalAmtAR(i) = 0
                        PayThisAmt = 0

                        'If the sum paid for all customer invoices is 0 then we are done
                        If Math.Abs(RunningPaymentAmtDbl) < 0.01 Then GoTo DoneCustomer
                        ' Leaving the For after a full payment makes the next Do pass recount and
                        ' rescan from the first row.
                        Exit For
                    ElseIf RunningPaymentAmtDbl < TrnsBalAmtAR(i) AndAlso TrnsBalAmtAR(i) <> 0 AndAlso Left(TxnIDAR(i), Len(TxnIDDoneCon)) <> TxnIDDoneCon Then
                        'pmt amt is less than inv amt
                        If FormMain.chkRPDoPartialPayments.Checked = False Then
                            ' Without the partial-payments option the user is asked what to do.
                            ' Cancel (retB 2) stops without success, and No (retB 7) goes to
                            ' Exit32 to skip the transaction. Yes falls through and pays the
                            ' partial amount anyway.
                            pOutReason = "Running Payment Amount (" & RunningPaymentAmtDbl & ") is less than the Open Invoice Amount (" & TrnsBalAmtAR(i) & ") and option " & vbCrLf & "Do Partial Payments" & vbCrLf & "was not checked on the Payment Settings tab" & vbCrLf & "for Customer=" & TheName & " ref=" & TheRefNo & " row=" & Row & vbCrLf & vbCrLf
                            TAmt = "Hit Yes to Continue and process anyway, No to Skip Transaction, Cancel to stop importing "
                            'We would have to move a partial on to the next
                            DoErrorsNoReturnCancelStop(pOutReason, "ERROR" & vbTab & Row & vbTab & TheRefNo & vbTab & TheName & vbTab & pOutReason, TAmt, MsgBoxStyle.YesNo, -4, False, False, True, False, Nothing)
                            If CommonM.retB = 2 Then GoTo Exiter
                            If CommonM.retB = 7 Then GoTo Exit32
                        End If

                        'the 1st time thru
                        iTrnLeft -= 1
                        MyUsePaymentARAccnt = TrnsARAccntFromInvAR(i)
                        ' The partial line pays whatever is left of the running amount, or a
                        ' preset PayThisAmt. The running amount therefore reaches zero or below,
                        ' and the check further down ends the customer.
                        If PayThisAmt = 0 Then
                            PayThisAmt = RunningPaymentAmtDbl
                        End If
                        RunningPaymentAmtDbl -= PayThisAmt
                        RPTotalSoFarDbl = RPTotalSoFarDbl + PayThisAmt
                        'add to QB Tran
                        WhereAT = "DRPIFC, 111 "
                        If Not ReceivePaymentLineAddSub(PayThisAmt, TxnIDAR(i) _
                            , "", "BYTXNID", "", pName, "", pRefNo _
                            , "", Accnt2, MyUsePaymentARAccnt, PaymentMethod _
                            , True, pOutReason) Then GoTo Exiter
                        itFnd = True

                        'mark off this invoice, and set to 0
                        TxnIDAR(i) = TxnIDDoneCon & TxnIDAR(i)
                        ''just in case it is non zero on the next line
                        TrnsBalAmtAR(i) = 0
                        PayThisAmt = 0

                        'If the sum paid for all customer invoices is 0 then we are done
                        If RunningPaymentAmtDbl <= 0 Then GoTo DoneCustomer
                    End If
                End If
            Next

            ' This last count returns False when every invoice has been used but money remains.
            iTrnLeft2 = 0
            For i = 0 To itrnNdx - 1
                If TrnsNoAR(i) <> "" Then
                    If Not TrnsNoAR(i).StartsWith(TxnIDDoneCon) AndAlso TrnsBalAmtAR(i) <> 0 Then
                        iTrnLeft2 += 1
                    End If
                End If
            Next

            If iTrnLeft2 = 0 Then
                pOutReason = "No Trans 3 "
                GoTo Exiter
            End If
        Loop
        ' The loop also stops when no invoices remain, or never starts for an amount of zero or
        ' less, and both cases return False. An amount used up inside the loop returns True there.
        GoTo Exiter

' Exit32 clears the queued requests and sets SkipSPLs, then falls into DoneCustomer, so a skipped
' transaction still returns True.
Exit32: 'no transactions
        CommonM.SkipSPLs = True
        RequestMsgSet.ClearRequests()
DoneCustomer:
        RPGetInvoicesFromCustByAmt = True

Exiter:
        fnDebug("RP Get Invoices From Cust By Amt Exit " & RPGetInvoicesFromCustByAmt & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")

        Exit Function
ErrHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "RP Get Invoices From Cust By Am Err=" & Ern & " " & Erd & " " & WhereAT
        ' In testing, the debugger breaks and Resume retries the failing statement. Otherwise the
        ' error is reported and the function returns False through Exiter.
        If MyTesting Then
            Debugger.Break()
            Resume
        End If
        pOutReason = Msg
        DoErrorsNoReturnStd(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, 1, False, Nothing)
        RPGetInvoicesFromCustByAmt = False
        Resume Exiter
    End Function
Private Function DoAutoApply(ByRef pName As String, ByRef pAutoApply As Boolean, ByRef pAmt As String _
        , ByRef pContinue As Boolean, ByRef pInvNoStr As String _
        , Optional ByVal pRefNo As String = "", Optional ByRef pDoQBReq As String = "" _
        , Optional ByRef pOutReason As String = "") As Boolean
        Dim DoQBReq As Boolean
        On Error GoTo ErrHandler
        DoAutoApply = False

        ' The memo falls back to Desc only when thisPV is 7 or more, Memo is empty and combo
        ' column 44 has no text.
        Dim temp As String
        temp = Memo

        'Insurance only
        If thisPV >= 7 AndAlso temp = "" Then
            If FormMain.cboCol(44).Text = "" Then
                temp = Desc
            End If
        End If

        ' Resets the shared running total to the whole row amount before any lines are added.
        RPTotalSoFarDbl = ValDecSymFun(pAmt, "")

        ' An explicit pDoQBReq string wins and is converted with CBool, so text such as "True" or
        ' "False" is expected. Otherwise the request is sent only when pContinue is False.
        If pDoQBReq <> "" Then
            DoQBReq = CBool(pDoQBReq)
        Else
            DoQBReq = Not pContinue
        End If

        'WE MUST INTERPRET AMOUNT AND apply amount of money received to best invoice in each row
        'There is no payment check amount etc and a search for best invoice to match with amount.
        'some people call this auto apply
        If ValDecSymFun(pAmt, "") <= 0 Then
            ' A zero or negative amount is reported and the function returns False without
            ' contacting ReceivePaymentAddSub.
            pOutReason = "Auto Apply Payment amount (" & pAmt & ") is zero or negative for refno=" & TheRefNo & " customer=" & TheName & " row=" & Row
            DoErrorsNoReturnCancelStop(pOutReason, "ERROR" & vbTab & Row & vbTab & TheRefNo _
                & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
            GoTo Exiter
        End If

        Dim RefNo As String = pRefNo
        ' With settings option 15 checked, a numeric reference number is passed through
        ' ValDecSymFun, the same parser used for the amount, before it is sent.
        If FormMain.lstOptSettingsPro.GetItemChecked(15) _
            AndAlso IsNumeric(RefNo) Then
            RefNo = ValDecSymFun(RefNo, "")
        End If
        If ReceivePaymentAddSub(pName, "", TheDate, RefNo _
                , pAmt, PaymentMethod, temp, "", pContinue, False _
                , True, "", DoQBReq, True, "", Nothing, True, pOutReason) = True Then
            DoAutoApply = True
        Else
            ' The failure message appends the reason returned by ReceivePaymentAddSub, so the user
            ' sees both the summary and the cause.
            Msg = "No Matching Customer or Invoices found for this customer, Cust=" & pName & ", inv=" & pInvNoStr & ", amt=" & pAmt & ", rec#=" & CommonM.InCnt & " " & vbCrLf & vbCrLf & pOutReason
            pOutReason = Msg
            DoErrorsNoReturnStdCancel(Msg, "WARNING", "Hit YES to continue skipping transaction, No to Terminate, Cancel to cancel import", MsgBoxStyle.YesNoCancel, 7, False, False, True, 1, False, Nothing)
            ' Cancel (retB 2) marks the import aborted, and any other answer marks the SPLs
            ' skipped. The function returns False in both cases.
            If CommonM.retB = 2 Then
                FormMain.lblMsg.Text = "Import Aborted (DAP2743)"
                GoTo Exiter
            End If
            CommonM.SkipSPLs = True
        End If

Exiter:
        fnDebug("Do Auto Apply Exit " & DoAutoApply & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")

        Exit Function
ErrHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Do Auto Apply Err=" & Ern & " " & Erd & " " & WhereAT
        If MyTesting Then
            Debugger.Break()
            Resume
        End If
        pOutReason = Msg
        DoErrorsNoReturnStd(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, 1, False, Nothing)
        Resume Exiter
    End Function

    ''' <summary>
    ''' Returns the date as year-month-day text built from three slash-separated parts, or an
    ''' earlier form of the input when it cannot be or need not be rebuilt.
    ''' </summary>
    Public Function QBFixDate(ByRef pDt As String, Optional ByRef pOutReason As String = "") As String
        Dim yy As Integer
        Dim yyyy As String
        Dim oarray() As String
        Dim xDate As String
        Dim pDOrig As String = pDt
        pOutReason = ""
        Try
            xDate = pDt
            ' Empty input jumps past the result assignment, so the function returns Nothing rather
            ' than an empty string.
            If Len(pDt) = 0 Then GoTo ExitNoDate
            oarray = Split(pDt, "/")
            ' Text without exactly three slash parts goes to CommonM.FixDate. If that fails, the
            ' original text is returned, and if its output still lacks three parts, that output is
            ' returned as it is.
            If UBound(oarray) <> 2 Then
                If CommonM.FixDate(xDate, pDt, False, pOutReason) = False Then
                    GoTo Exiter
                End If
                pDOrig = xDate
                oarray = Split(xDate, "/")
                If UBound(oarray) <> 2 Then
                    yy = InStr(xDate, " ")
                    GoTo Exiter
                End If
            End If

            ' Text the runtime already accepts as a date is returned unchanged, without
            ' reordering.
            If IsDate(xDate) Then
                pDOrig = xDate
                GoTo Exiter
            End If

            yyyy = oarray(2)
            ' A two-digit year gets the prefix 20, so 24 becomes 2024, while a four-digit year is
            ' kept.
            If Len(yyyy) = 2 Then
                yyyy = "20" & yyyy
            End If
            ' The registry date order picks which part is the month, and Chks(9) swaps that
            ' choice. Example: for parts 13, 5 and 24 with a format not starting with d, an
            ' unchecked box gives 2024-13-05 and a checked box gives 2024-05-13.
            If LCase(Left(WindowsRegistryDateFormat, 1)) = "d" Then
                If (FormMain.Chks(9).Checked) Then
                    pDOrig = yyyy & "-" & Format((Val(oarray(0))), "00") & "-" & Format((Val(oarray(1))), "00")
                Else
                    pDOrig = yyyy & "-" & Format((Val(oarray(1))), "00") & "-" & Format((Val(oarray(0))), "00")
                End If
            Else
                If (FormMain.Chks(9).Checked) Then
                    pDOrig = yyyy & "-" & Format((Val(oarray(1))), "00") & "-" & Format((Val(oarray(0))), "00")
                Else
                    pDOrig = yyyy & "-" & Format((Val(oarray(0))), "00") & "-" & Format((Val(oarray(1))), "00")
                End If
            End If

            If IsDate(pDt) Then
                yyyy = Format(Year(pDt), "0000") & "-" & Format(Month(pDt), "00") & "-" & Format(DateAndTime.Day(pDt), "00")
            End If

        Catch ex As Exception
            ' Errors are reported with their message, any inner message and the stack trace. The
            ' function then still returns pDOrig as far as it had been set.
            pOutReason = "QB Fix Date Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then pOutReason &= " " & ex.InnerException.Message
            If ex.StackTrace IsNot Nothing Then pOutReason &= " " & ex.StackTrace.ToString
            If MyTesting Then
                Debugger.Break()
            End If
            DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & CommonM.InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        End Try
Exiter:
        QBFixDate = pDOrig
ExitNoDate:
    End Function

End Module
