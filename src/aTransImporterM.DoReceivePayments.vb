' Turns one imported payment row into receive-payment requests, picking the path from form options
' and arguments: an explicit transaction ID, apply-by-amount, a whole-payment add for auto or
' unapplied modes, an auto line per split, or a lookup of open invoices by reference number whose
' balances the amount is spread over. The branches share module-level state: RPTotalSoFarDbl
' (running total applied), RequestMsgSet and ReceivePaymentAdd (the request being built),
' SkipSPLs, retB (read after each call that can prompt), WhereAT and the Trns/TxnID arrays.
' Control moves by labels: HaveName does the invoice lookup and distribution, zTab1 sends those
' paths to zApplyCredits, which applies customer credits, and ExitFunction hands a successful
' result to AddToPay2Dep. DoReceivePaymentAccounts runs before anything else, and a retB of 2
' after any prompting call ends the row.
Imports Microsoft.VisualBasic.Compatibility

Partial Module aTransImporterM
    ''' <summary>
    ''' Returns True when the row was posted or deliberately treated as nothing to post, and False
    ''' otherwise, with pOutReason carrying the reason. All arguments are ByRef, and pName can be
    ''' overwritten with the customer name taken from a single matching invoice. pAutoApply values
    ''' other than "BYTXNID" and "False" force the whole-payment path.
    ''' </summary>
    Public Function DoReceivePayments(ByRef pName As String, ByRef pAmt As String, ByRef pInvRefNo As String, ByRef pTrnsDate As String,
                    Optional ByRef pAppliedTxnID As String = "", Optional ByRef pAutoApply As String = "BYTXNID", Optional ByRef pRefNo As String = "",
                    Optional ByRef pMemo As String = "", Optional ByRef pOutReason As String = "") As Boolean
        ' Holds the count of invoices returned by the invoice query, not an error code; a count of
        ' 1 is what allows the customer name to be taken from the invoice.
        Dim iErr As Short
        Dim thePayRefNo As String = ""
        ' Starts as the payment amount, possibly reduced by the customer credit, but inside the
        ' invoice loop it is reused to hold each invoice's balance remaining.
        Dim thePayAmtDbl As Double
        Dim InvBalDbl As Double
        Dim thePCTCredit As Double
        Dim CredApplied As Double
        ' Scratch string reused for several unrelated values: the setting read at index 116, the
        ' credit amount, the transaction date, each invoice's customer name and a formatted total.
        Dim thePName As String
        Dim DoReceivePayments2Ret As Boolean
        ' Becomes True once any line has been applied to a specific invoice by transaction ID; the
        ' leftover handling after distribution branches on it.
        Dim AappnHasSomethingBeenAppliedALreadyRPAATXNID As Boolean
        Dim theMemo As String
        Dim theDoByLevel As String = ""
        ' Records which branch entered HaveName ("1" or "2"); zTab1 accepts only these two values
        ' and reports any other as critical.
        Dim theGoSubRet As String = ""
        ' Amount still to be distributed over the open invoices, reduced as each invoice line is
        ' added.
        Dim thePayTotalDbl As Double
        Dim thePayLeftOverDbl As Double
        Dim ishortitemcntNbr As Short
        Dim theCustomer As String
        Dim UCasePName As String = ""
        Dim InvoiceRetList As Collection = Nothing
        ' setAddA and addMore are passed to ReceivePaymentAddSub to control whether this row is
        ' combined into the pending request or sent on its own.
        Dim setAddA As Boolean
        Dim addMore As Boolean

        ' Defaults to failure so that every early exit reports False unless its branch set True
        ' first.
        DoReceivePayments2Ret = False
        thePName = ""
        theMemo = pMemo
        theCustomer = pName
        pOutReason = ""
        Try
            ' Only retB = 2 aborts here; any other failure of the account setup lets the row
            ' continue.
            If Not DoReceivePaymentAccounts(pOutReason) Then
                If retB = 2 Then
                    GoTo ExitFunction
                End If
            End If
            CommonM.fnDebug("Do Receive Payment Entered name=" & pName & " amt=" & pAmt & " inv=" & pInvRefNo & " auto=" & pAutoApply, 5, , True, True)
            ' Cleared so that ExitFunction never passes a result left over from the previous row
            ' to AddToPay2Dep.
            ReceivePaymentRet = Nothing
            ' A non-empty value read at index 116 replaces Accnt2, the account passed to each
            ' ReceivePaymentLineAddSub call below.
            GetIfThereEither(thePName, 116)
            If thePName <> "" Then
                Accnt2 = thePName
            End If

            UCasePName = UCase(theCustomer)
            CredApplied = 0
            thePCTCredit = 0                          'init Cred total found in customer
            ' When thisPV is 7 or more and neither the argument nor column 44 supplies a memo, the
            ' memo falls back to Desc.
            If thisPV >= 7 Then
                If theMemo = "" Then
                    If FormMain.cboCol(44).Text = "" Then
                        theMemo = Desc
                    End If
                End If
            End If
            thePayAmtDbl = FixVal(pAmt)         'Payment Amt
            ' An amount whose absolute value is below one cent, such as 0.004, counts as nothing
            ' to post: the row returns True with a reason and no request is built.
            If System.Math.Abs(thePayAmtDbl) < 0.01 Then
                DoReceivePayments2Ret = True
                pOutReason = "amt < .01 amt=" & pAmt
                GoTo ExitFunction
            End If

            ' A non-zero value read at index 100 is the customer credit to be applied before the
            ' payment.
            GetIfThereEither(thePName, 100)     'Payment Credits
            thePCTCredit = FixVal(thePName)

            If thePCTCredit <> 0 Then                                           'get the credit amt applied to the customer from the likely only one credit memo with the same name
                ' First credit pass (flag True); retB 2 ends the row as a failure and retB 7 ends
                ' it as a success.
                If Not DoPaymentByCreditMemo(TheName, thePCTCredit, ReceivePaymentAdd, CredApplied, True, "") Then
                    If retB = 2 Then GoTo ExitFunction                          '    if failed then quit
                    If retB = 7 Then
                        DoReceivePayments2Ret = True
                        GoTo ExitFunction
                    End If
                End If
                ' With credit option 0 checked the credit is taken off the payment, e.g. a 100.00
                ' payment with a 20.00 credit becomes 80.00.
                If FormMain.lstPaymentCreditOptions.GetItemChecked(0) Then      'is the credit to be subtracted from Customer in QB?
                    thePayAmtDbl = thePayAmtDbl - thePCTCredit                  'yes
                End If
            End If
            ' Saved at module level so that later steps can restore the request's total amount to
            ' this possibly credit-reduced figure.
            PaymentAmtDbl = thePayAmtDbl
            InvNoStr = pInvRefNo
            ' Built from the original pAmt, so unlike PaymentAmtDbl it never includes the credit
            ' deduction.
            PayAmtStr = FixAmt(pAmt)                 'Payment Amt = Amount of check
            ' With an explicit applied transaction ID the payment is added in one
            ' ReceivePaymentAddSub call against that ID, and the running total is reset to 0
            ' afterwards in every outcome.
            If pAppliedTxnID <> "" Then
                RPTotalSoFarDbl = RPTotalSoFarDbl + thePayAmtDbl                'Everytime a payment is added keep a running total so that we know when total is reached
                ' A negative amount cannot be applied to a transaction, so it is reported, the
                ' running total is reset and the row fails.
                If thePayAmtDbl < 0 Then
                    'error the payment amount is a neg number
                    pOutReason = "Payment Amounts cannot be negative - perhaps you should be applying by transaction,  Rec#=" & InCntWorkingOn & ", Amt = " & pAmt
                    DoErrorsNoReturn(pOutReason, "ERROR" & vbTab & InCntWorkingOn & vbTab & vbTab & pOutReason, "YES to continue, NO to terminate", vbYesNo, 7)
                    RPTotalSoFarDbl = 0
                    GoTo ExitFunction
                End If
                thePayRefNo = pRefNo
                ' With option 15 checked a numeric reference number is replaced by the string form
                ' of its value from ValDecSymFun; non-numeric references pass unchanged.
                If FormMain.lstOptSettingsPro.GetItemChecked(15) AndAlso IsNumeric(thePayRefNo) Then
                    thePayRefNo = CStr(ValDecSymFun(thePayRefNo))
                End If
                ' A failure with retB = 2 jumps to zClearRequests, which throws away the pending
                ' requests and resets the running total; any other failure leaves the result
                ' False.
                If Not ReceivePaymentAddSub(theCustomer, "", TheDate, thePayRefNo, pAmt, PaymentMethod, theMemo, AccntDepositTo, False, False, "TRUE", pAppliedTxnID, True, True, UsePaymentARAccnt, Nothing, True, pOutReason) Then
                    If retB = 2 Then
                        GoTo zClearRequests
                    End If
                Else
                    DoReceivePayments2Ret = True
                End If
                RPTotalSoFarDbl = 0
                GoTo ExitFunction
            End If
            ' Apply-by-amount hands the whole lookup to RPGetInvoicesFromCust; success goes on to
            ' the credit step, failure ends the row.
            If FormMain.optRPApplyByAmt.Checked Then
                If RPGetInvoicesFromCust(theCustomer, pAmt, InvNoStr, pRefNo, pOutReason) Then
                    GoTo zApplyCredits
                Else
                    GoTo ExitFunction
                End If
            End If
            ' Auto-apply, not-applied, or a pAutoApply other than "BYTXNID" and "False" posts the
            ' whole payment through ReceivePaymentAddSub instead of building lines here.
            If FormMain.optRPApplyAuto.Checked OrElse FormMain.optRPApplyNot.Checked OrElse (pAutoApply <> "BYTXNID" AndAlso pAutoApply <> "False") Then
                RPTotalSoFarDbl = RPTotalSoFarDbl + thePayAmtDbl    'keep a running total of the amount applied so that we know when 100% applied later
                iLineCntThisOrder = iLineCntThisOrder + 1
                ' The row's transaction date is used when present, otherwise TheDate.
                thePName = pTrnsDate                            'Trans Date
                If thePName = "" Then
                    thePName = TheDate
                End If
                ' When combining rows, setAddA is True only if a request already exists and its
                ' XML has grown past MinReqSize, and addMore stays False so the request is kept;
                ' otherwise each row is sent on its own.
                If FormMain.chkRPCombineRowsInto1.Checked Then
                    If ReceivePaymentAdd IsNot Nothing Then
                        setAddA = RequestMsgSet.ToXMLString.Length > MinReqSize
                    Else
                        setAddA = False
                    End If

                    addMore = False
                Else
                    setAddA = False
                    addMore = True
                End If
                theDoByLevel = "TRUE"
                ' The not-applied option or pAutoApply "False" passes "False" as the apply level;
                ' all other cases pass "TRUE".
                If FormMain.optRPApplyNot.Checked OrElse pAutoApply = "False" Then
                    theDoByLevel = "False"
                End If
                thePayRefNo = pRefNo
                If FormMain.lstOptSettingsPro.GetItemChecked(15) AndAlso IsNumeric(thePayRefNo) Then
                    thePayRefNo = CStr(ValDecSymFun(thePayRefNo))
                End If
                If Not ReceivePaymentAddSub(theCustomer, "", thePName, thePayRefNo, pAmt, PaymentMethod, theMemo, AccntDepositTo, False, setAddA, theDoByLevel, "", addMore, True, UsePaymentARAccnt, ReceivePaymentRet, True, pOutReason) Then
                    GoTo ExitFunction
                End If
                ' Rows sent on their own clear the request set right after the add, so requests do
                ' not pile up across rows.
                If addMore Then         'Reset the request msg set to free some memory
                    RequestMsgSet.ClearRequests()
                End If
                DoReceivePayments2Ret = True
                GoTo ExitFunction
            End If
            ' Auto-by-split mode adds one auto-applied line for the amount and then applies
            ' credits; negative amounts are rejected as in the transaction-ID branch.
            If FormMain.optRPApplyAutoBySPL.Checked Then
                RPTotalSoFarDbl = RPTotalSoFarDbl + thePayAmtDbl    'keep a running total of the amount applied so that we know when 100% applied later
                If thePayAmtDbl < 0 Then
                    Msg = "Payment Amounts cannot be negative - perhaps you should be applying by transaction,  Rec#=" & InCntWorkingOn & ", Amt = " & pAmt
                    DoErrorsNoReturn(Msg, "ERROR" & vbTab & InCntWorkingOn & vbTab & vbTab & Msg, "YES to continue, NO to terminate", vbYesNo, 7)
                    GoTo ExitFunction
                End If
                WhereAT = "DRP, AUTO 1111 "
                If Not ReceivePaymentLineAddSub(pAmt, "", "", True, "", "", "", pRefNo, theMemo, Accnt2, UsePaymentARAccnt, PaymentMethod, True, pOutReason) Then
                    If retB = 2 Then
                        GoTo ExitFunction
                    End If
                End If
                GoTo zApplyCredits
            End If
            ' A reference number routes through invoice lookup. A non-numeric reference with
            ' neither the alpha lookup nor the forced lookup option checked uses, in order, the
            ' hidden customer lookup, the hidden auto-apply line, or HaveName with "1"; any other
            ' reference goes to HaveName with "2".
            If InvNoStr <> "" Then 'doing by specific doc #
                If Not IsNumeric(pInvRefNo) Then
                    If Not FormMain.chkRPAutoLUAlpha.Checked Then
                        If Not FormMain.chkRPForceInvLU.Checked Then     'Should We do our best to find and Apply it to a different customer or Leave it unapplied?
                            If FormMain.optCustLookUPHidden.Checked Then
                                If RPGetInvoicesFromCust(theCustomer, pAmt, pInvRefNo, pRefNo, pOutReason) Then
                                    GoTo zApplyCredits
                                Else
                                    GoTo ExitFunction
                                End If
                            End If
                            If FormMain.optDoAutoApplyHidden.Checked Then
                                ' SkipSPLs is set and the pending requests are dropped before a
                                ' single auto-applied line is added for the whole amount.
                                SkipSPLs = True
                                If RequestMsgSet IsNot Nothing Then
                                    RequestMsgSet.ClearRequests()
                                End If
                                Doing = ""
                                RPTotalSoFarDbl = RPTotalSoFarDbl + thePayAmtDbl    'keep a running total of the amount applied so that we know when 100% applied later
                                WhereAT = "DRP, AUTO 2222 "
                                ReceivePaymentLineAddSub(pAmt, "", "", True, "", theCustomer, pTrnsDate, pRefNo, theMemo, Accnt2, UsePaymentARAccnt, PaymentMethod, True, pOutReason)
                                GoTo zApplyCredits
                            End If

                            ' Only the "1" entry to HaveName adds the amount to the running total
                            ' before the lookup; the "2" entry adds only the amounts actually
                            ' applied.
                            RPTotalSoFarDbl = RPTotalSoFarDbl + thePayAmtDbl    'keep a running total of the amount applied so that we know when 100% applied later
                            theGoSubRet = "1"
                            GoTo HaveName
                        End If
                    End If
                End If
                If FormMain.chkRPForceInvLU.Checked OrElse FormMain.chkRPAutoLUAlpha.Checked OrElse IsNumeric(pInvRefNo) Then
                    theGoSubRet = "2"
                    GoTo HaveName
                End If
                If RPGetInvoicesFromCust(theCustomer, pAmt, pInvRefNo, pRefNo, pOutReason) Then
                    GoTo zApplyCredits
                Else
                    GoTo ExitFunction
                End If
            End If
            ' Not-applied mode with no reference number adds one unapplied line, and the running
            ' total becomes the full amount, marking the payment as complete.
            If FormMain.optRPApplyNot.Checked Then
                If Not ReceivePaymentLineAddSub(pAmt, "", "", "False", "", theCustomer, pTrnsDate, pRefNo, theMemo, Accnt2, UsePaymentARAccnt, PaymentMethod, True, pOutReason) Then
                    GoTo ExitFunction
                End If
                RPTotalSoFarDbl = CDbl(pAmt)
            End If
' Second credit pass (flag False) against the built request; when credits were not deducted from
' the payment, thePName gets the request total plus the credit, e.g. 80.00 + 20.00 gives "100.00".
zApplyCredits:
            If thePCTCredit > 0 Then
                DoPaymentByCreditMemo(TheName, thePayAmtDbl, ReceivePaymentAdd, CredApplied, False, pOutReason)
                If Not FormMain.lstPaymentCreditOptions.GetItemChecked(0) Then
                    D = ReceivePaymentAdd.TotalAmount.GetValue
                    D = System.Math.Round(D + thePCTCredit, 2)
                    thePName = Format(D, "0.00")
                End If
            End If
            ' A request whose total was set to 0 is given the saved payment amount instead.
            If ReceivePaymentAdd IsNot Nothing AndAlso ReceivePaymentAdd.TotalAmount.IsSet AndAlso ReceivePaymentAdd.TotalAmount.GetValue = 0 Then
                ReceivePaymentAdd.TotalAmount.SetValue(PaymentAmtDbl)
            End If
            DoReceivePayments2Ret = True
            GoTo ExitFunction
' Looks up the customer's invoices for the reference number, keeps those with a positive balance,
' then applies the payment first to an exact match and then in invoice order.
HaveName:
            InvNoStr = pInvRefNo
            InvBalDbl = 0           'init InvBalDbl = Running total of invoices applied to the payment

            'pAmt could contain a comma
            thePayTotalDbl = ValDecSymFun(Replace(pAmt, ",", ""))       'init paymenttotaldbl = amt of the cust's payment or our specifed amt
            ' The returned invoices are kept both in InvoiceRetList and in the module-level
            ' InvoiceCollection the loop walks.
            If InvoiceQuerySub(theCustomer, InvNoStr, True, "", "", True, "", "", "", InvoiceRetList, Nothing, Nothing, "", "", "", "", "", "", "", False, Nothing, True, True, 500, "", False, 0, True, True, pOutReason) Then
                InvoiceCollection = InvoiceRetList

                'Get retrieved values
                itrnNdx = 0             'init index var
                ' These arrays restart with six slots for each lookup; TxnIDAR and dTrnsAmtAR are
                ' left as they are and only enlarged by the growth step in the loop.
                ReDim TrnsNoAR(5)       'Trans Doc #
                ReDim TrnsIDAR(5)
                ReDim TrnsBalAmtAR(5)
                ReDim TrnsDateAR(5)
                ReDim TrnsXNdxAR(5)     'Array of sorted indexes
                ReDim TrnsARAccntFromInvAR(5)       'array of A/R Accts in the invoice
                iErr = InvoiceCollection.Count       'iErr = # of invoices found
                For Each InvoiceRet In InvoiceCollection
                    ' Each invoice's balance remaining lands in thePayAmtDbl, which no longer
                    ' holds the payment amount from here on.
                    QBGetVal(InvoiceRet.BalanceRemaining, thePayAmtDbl, False, False, False)       'pull out the Balance remaining of the invoice
                    QBGetValFN(InvoiceRet.CustomerRef, thePName, False)     'pull out the cust name for the invoice
                    ' With option 1 checked the invoice's own customer name replaces the row's
                    ' customer for every invoice.
                    If FormMain.lstOptSettingsPro.GetItemChecked(1) Then
                        theCustomer = thePName
                    End If
                    'this section is to check if we are applying by trans and to fill the name in from the invoice
                    If iErr = 1 Then    'if one found then we can use the name
                        ' Only a single invoice, an empty customer and apply-by-transaction let
                        ' the invoice's customer fill in the name, and it is also written back to
                        ' pName, ListID and UCasePName.
                        If theCustomer = "" Then
                            If FormMain.optRPApplyByTrans.Checked Then
                                theCustomer = thePName
                                pName = thePName
                                ListID = InvoiceRet.CustomerRef.ListID.GetValue
                                UCasePName = UCase(theCustomer)
                            End If
                        End If
                    End If

                    ' Only invoices with a positive balance whose customer matches the row, or any
                    ' customer when option 1 is checked, are collected.
                    If thePayAmtDbl > 0 Then
                        If UCase(theCustomer) = UCasePName OrElse FormMain.lstOptSettingsPro.GetItemChecked(1) Then
                            ' Arrays grow when the index reaches the upper bound: at index 5 with
                            ' bound 5 they become 0 to 15.
                            If itrnNdx >= UBound(TrnsNoAR) Then
                                ReDim Preserve TrnsNoAR(itrnNdx + 10)
                                ReDim Preserve TxnIDAR(itrnNdx + 10)
                                ReDim Preserve dTrnsAmtAR(itrnNdx + 10)
                                ReDim Preserve TrnsARAccntFromInvAR(itrnNdx + 10)
                                ReDim Preserve TrnsBalAmtAR(itrnNdx + 10)
                                ReDim Preserve TrnsESAR(itrnNdx + 10)
                            End If
                            TrnsNoAR(itrnNdx) = InvoiceRet.RefNumber.GetValue
                            QBGetValFN(InvoiceRet.ARAccountRef, TrnsARAccntFromInvAR(itrnNdx), False)

                            ' With ChksARs(7) checked, commas are stripped from the stored invoice
                            ' numbers.
                            If ChksARs(7).Checked Then
                                TrnsNoAR(itrnNdx) = Replace(TrnsNoAR(itrnNdx), ",", "")
                            End If
                            TxnIDAR(itrnNdx) = InvoiceRet.TxnID.GetValue
                            dTrnsAmtAR(itrnNdx) = thePayAmtDbl
                            ' InvBalDbl accumulates the total open balance of the collected
                            ' invoices.
                            InvBalDbl = InvBalDbl + thePayAmtDbl
                            itrnNdx = itrnNdx + 1
                        End If
                    End If
                Next

                'determine how to apply the payment:
                If itrnNdx = 0 Then     'no open invoices found
                    ' No open invoices: with the hidden auto-apply option the amount becomes an
                    ' unapplied line; otherwise the user is prompted, splits are skipped and
                    ' pending requests are dropped unless partial payments are allowed. Both paths
                    ' then reach zTab1.
                    Msg = "Receive Payment - No unpaid invoices found for Cust=" & theCustomer & ", amt=" & pAmt & ", rec#=" & InCntWorkingOn
                    If FormMain.chkRPAAHidden.Checked Then
                        WhereAT = "DRP, 333 "
                        If Not ReceivePaymentLineAddSub(pAmt, "", "", True, "", theCustomer, pTrnsDate, pRefNo, theMemo, Accnt2, UsePaymentARAccnt, PaymentMethod, True, pOutReason) Then
                            GoTo ExitFunction
                        End If
                    Else
                        DoErrorsNoReturnStdCancel(Msg, "Error" & vbTab & InCntWorkingOn & vbTab & pAmt & vbTab & Msg,
    "YES to continue, NO to terminate, Cancel to cancel operation", vbYesNoCancel, 7, False, False, True, 1)
                        If retB = 2 Then
                            FormMain.lblMsg.Text = "Operation Canceled (DRP00648)"
                            GoTo ExitFunction
                        End If
                        SkipSPLs = True
                        If Not FormMain.chkRPDoPartialPayments.Checked Then
                            RequestMsgSet.ClearRequests()
                        End If
                    End If
                Else
                    ' With option 1 and no customer name, more than one matching invoice cannot be
                    ' settled to one customer, so the row is reported and skipped.
                    If pName = "" AndAlso FormMain.lstOptSettingsPro.GetItemChecked(1) AndAlso itrnNdx > 1 Then
                        Msg = "Receive Payment More than 1 invoice found for invoice ref # " & pInvRefNo & ", Rec#=" & InCntWorkingOn
                        DoErrorsNoReturnStdCancel(Msg, "ERROR" & vbTab & InCntWorkingOn & vbTab & pAmt & vbTab & Msg,
    "YES to continue, NO to terminate, Cancel to cancel operation", vbYesNoCancel, 7, False, False, True, 1)
                        If retB = 2 Then
                            FormMain.lblMsg.Text = "Operation Canceled (DRP00748)"
                            GoTo ExitFunction
                        End If
                        SkipSPLs = True
                        GoTo ExitFunction
                    End If
                    ' Exact-match pass: the first invoice whose balance equals the whole amount
                    ' takes it, e.g. 250.00 against balances 100.00 and 250.00 goes to the second.
                    ' A "~" prefix and a zero amount mark an invoice as used so later passes
                    ' ignore it.
                    For ishortitemcntNbr = 0 To itrnNdx - 1
                        'first check if we can find the exact amt to do it quick
                        If thePayTotalDbl = dTrnsAmtAR(ishortitemcntNbr) AndAlso dTrnsAmtAR(ishortitemcntNbr) <> 0 AndAlso Left(TxnIDAR(ishortitemcntNbr), 1) <> "~" Then
                            WhereAT = "DRP, 555 "
                            If Not ReceivePaymentLineAddSub(thePayTotalDbl, TxnIDAR(ishortitemcntNbr), "", "BYTXNID", "", theCustomer, pTrnsDate, pRefNo, theMemo, Accnt2, UsePaymentARAccnt, PaymentMethod, True, pOutReason) Then
                                GoTo ExitFunction
                            End If
                            AappnHasSomethingBeenAppliedALreadyRPAATXNID = True
                            RPTotalSoFarDbl = RPTotalSoFarDbl + dTrnsAmtAR(ishortitemcntNbr)    'keep a running total of the amount applied so that we know when 100% applied later
                            thePayTotalDbl = thePayTotalDbl - dTrnsAmtAR(ishortitemcntNbr)
                            TxnIDAR(ishortitemcntNbr) = "~" & TxnIDAR(ishortitemcntNbr)
                            dTrnsAmtAR(ishortitemcntNbr) = 0                'mark it so that it gets ignored in the next section
                            Exit For
                        End If
                    Next
                    ' More than a cent left with the partial-payments option unchecked: the first
                    ' invoice gets the smaller of its balance and the remainder, e.g. 300.00
                    ' against a first balance of 200.00 applies 200.00 and leaves 100.00.
                    If System.Math.Abs(thePayTotalDbl) > 0.01 AndAlso Not FormMain.chkRPDoPartialPayments.Checked Then     'ck for penny rounding type problems
                        If thePayTotalDbl > dTrnsAmtAR(0) Then
                            D = dTrnsAmtAR(0) 'we want to apply as much as possible
                        Else
                            D = thePayTotalDbl
                        End If
                        WhereAT = "DRP, 777 "
                        'not applying everything so use this invoice's balance to do a partial payment
                        If Not ReceivePaymentLineAddSub(D, TxnIDAR(0), "", "BYTXNID", "", theCustomer, pTrnsDate, pRefNo, theMemo, Accnt2, UsePaymentARAccnt, PaymentMethod, True, pOutReason) Then
                            GoTo ExitFunction
                        End If
                        TxnIDAR(0) = "~" & TxnIDAR(0)
                        RPTotalSoFarDbl = RPTotalSoFarDbl + D    'keep a running total of the amount applied so that we know when 100% applied later
                        thePayTotalDbl = thePayTotalDbl - D
                        ReceivePaymentAdd.TotalAmount.SetValue(PaymentAmtDbl)
                        dTrnsAmtAR(0) = 0
                        DoReceivePayments2Ret = True
                        AappnHasSomethingBeenAppliedALreadyRPAATXNID = True         'mark that we are doing partial payments
                    ElseIf Not AappnHasSomethingBeenAppliedALreadyRPAATXNID Then
                        For ishortitemcntNbr = 0 To itrnNdx - 1
                            ' Each invoice's own A/R account is used for its line, and
                            ' UsePaymentARAccnt keeps the last one after the loop.
                            UsePaymentARAccnt = TrnsARAccntFromInvAR(ishortitemcntNbr)  'pull the payment app Accnt most likely A/R from the inv to use
                            If dTrnsAmtAR(ishortitemcntNbr) <> 0 Then
                                If Left(TxnIDAR(ishortitemcntNbr), 1) <> "~" Then
                                    If thePayTotalDbl <= dTrnsAmtAR(ishortitemcntNbr) Then
                                        WhereAT = "DRP, AAA "
                                        If Not ReceivePaymentLineAddSub(thePayTotalDbl, TxnIDAR(ishortitemcntNbr), "", "BYTXNID", "", theCustomer, pTrnsDate, pRefNo, theMemo, Accnt2, UsePaymentARAccnt, PaymentMethod, True, pOutReason) Then
                                            GoTo ExitFunction
                                        Else
                                            AappnHasSomethingBeenAppliedALreadyRPAATXNID = True

                                            RPTotalSoFarDbl = RPTotalSoFarDbl + thePayTotalDbl    'keep a running total of the amount applied so that we know when 100% applied later
                                            'we have applied the full amount of this spreadsheet line
                                            thePayTotalDbl = 0
                                            TxnIDAR(ishortitemcntNbr) = "~" & TxnIDAR(ishortitemcntNbr)
                                            dTrnsAmtAR(ishortitemcntNbr) = 0                'mark it so that it gets ignored in the next section

                                            'The payment is done so stop looking for invoices it can apply to
                                            Exit For
                                        End If
                                    Else
                                        WhereAT = "DRP, BBB "
                                        If Not ReceivePaymentLineAddSub(dTrnsAmtAR(ishortitemcntNbr), TxnIDAR(ishortitemcntNbr), "", "BYTXNID", "", theCustomer, pTrnsDate, pRefNo, theMemo, Accnt2, UsePaymentARAccnt, PaymentMethod, True, pOutReason) Then
                                            GoTo ExitFunction
                                        Else
                                            AappnHasSomethingBeenAppliedALreadyRPAATXNID = True

                                            RPTotalSoFarDbl = RPTotalSoFarDbl + dTrnsAmtAR(ishortitemcntNbr)    'keep a running total of the amount applied so that we know when 100% applied later
                                            thePayTotalDbl = thePayTotalDbl - dTrnsAmtAR(ishortitemcntNbr)
                                            TxnIDAR(ishortitemcntNbr) = "~" & TxnIDAR(ishortitemcntNbr)
                                            dTrnsAmtAR(ishortitemcntNbr) = 0                'mark it so that it gets ignored in the next section

                                            ' In apply-by-transaction mode the request total is
                                            ' reset to the row amount after each full-balance
                                            ' line, and the loop stops once nothing remains.
                                            If FormMain.optRPApplyByTrans.Checked Then
                                                ReceivePaymentAdd.TotalAmount.SetValue(pAmt)
                                                If thePayTotalDbl <= 0 Then           '0 means we are done, if neg then there is confusion
                                                    thePayTotalDbl = 0
                                                    Exit For
                                                End If
                                            End If
                                            If System.Math.Abs(thePayTotalDbl) < 0.01 Then          'probably a penny round up
                                                Exit For
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    End If
                    ' Rounding to cents clears floating residue from the subtractions, so a
                    ' remainder such as 0.0000001 compares as 0.
                    thePayTotalDbl = Math.Round(thePayTotalDbl, 2)

                    thePayLeftOverDbl = thePayTotalDbl    'leftover = what was left of the payment amount
                    ' After rounding, the remainder and whether anything was applied select one of
                    ' four outcomes: done, overpaid, nothing applied, or a below-zero remainder.
                    If AappnHasSomethingBeenAppliedALreadyRPAATXNID AndAlso (thePayLeftOverDbl = 0) Then
                        'nothing to do
                    ElseIf AappnHasSomethingBeenAppliedALreadyRPAATXNID AndAlso (thePayLeftOverDbl >= 0.01) Then
                        ' Overpayment: the user decides; No skips the splits, resets the total and
                        ' drops the requests, while Yes sets the running total to the full payment
                        ' amount.
                        Msg = "The Payment amount was more than the Invoice open amount. " &
                             "Do you want to process the extra amount " &
                             " for name=" & theCustomer & " inv" & "=" & InvNoStr & ", Payment Amt#=" & pAmt & ", Diff=" & VB6.Format(thePayLeftOverDbl, "#,##0.00") & ", apx row=" & InCntWorkingOn & ", Date=" & pTrnsDate & ", rec#=" & InCntWorkingOn
                        DoErrorsNoReturnCancelStop(Msg, "INFO" & vbTab & InCntWorkingOn & vbTab & thePayTotalDbl & vbTab & Msg,
                                    "YES to Continue, No to Skip, Cancel to cancel import", vbYesNo, -99)
                        If retB = 2 Then
                            FormMain.lblMsg.Text = "Operation Canceled (DRP00662)"
                            DoReceivePayments2Ret = False
                            GoTo ExitFunction
                        End If
                        If retB = 7 Then
                            SkipSPLs = True
                            RPTotalSoFarDbl = 0
                            RequestMsgSet.ClearRequests()
                            GoTo ExitFunction
                        End If
                        RPTotalSoFarDbl = ValDecSymFun(pAmt)
                        GoTo ExitFunction
                    ElseIf Not AappnHasSomethingBeenAppliedALreadyRPAATXNID Then
                        ' Nothing could be applied: after the prompt, partial-payments mode
                        ' continues to the credit step through zTab1; otherwise the row's requests
                        ' are dropped.
                        Msg = "No Matching Unpaid invoice Found 5 for name=" & theCustomer & "inv=" & InvNoStr & ", inv amt#=" & pAmt & ", apx row=" & InCntWorkingOn & ", Date=" & pTrnsDate & ", rec#=" & InCntWorkingOn
                        DoErrorsNoReturnCancelStop(Msg, "ERROR" & vbTab & InCntWorkingOn & vbTab & pAmt & vbTab & Msg,
                                        "YES to continue, NO to terminate, Cancel to cancel operation", vbYesNo, 7)
                        If retB = 2 Then
                            FormMain.lblMsg.Text = "Operation Canceled (DRP00662)"
                            GoTo ExitFunction
                        End If
                        If FormMain.chkRPDoPartialPayments.Checked Then
                            GoTo zTab1
                        End If
                        SkipSPLs = True
                        RequestMsgSet.ClearRequests()
                        GoTo ExitFunction
                    ElseIf AappnHasSomethingBeenAppliedALreadyRPAATXNID AndAlso thePayLeftOverDbl < 0.01 Then
                        ' B records whether the user confirmed; with the hidden auto-apply option
                        ' checked no prompt is shown and the remainder is added as an unapplied
                        ' line directly.
                        Msg = "The Payment amount was less than the Invoice balances. Cust=" & theCustomer & " inv=" & InvNoStr & ", Payment Amt#=" & pAmt & " difference=" & VB6.Format(thePayLeftOverDbl, "#,##0.00") & ", apx row=" & InCntWorkingOn & ", Date=" & pTrnsDate & ", rec#=" & InCntWorkingOn
                        B = False
                        If Not FormMain.chkRPAAHidden.Checked Then
                            DoErrorsNoReturnCancelStop(Msg, "INFO" & vbTab & InCntWorkingOn & vbTab & thePayTotalDbl & vbTab & Msg,
                                "YES to Continue, No to Skip, Cancel to cancel import", vbYesNo, -99)
                            If retB = 2 Then
                                FormMain.lblMsg.Text = "Operation Canceled (DRP00662B)"
                                GoTo ExitFunction
                            End If
                            If retB = 7 Then
                                SkipSPLs = True
                                RPTotalSoFarDbl = 0
                                RequestMsgSet.ClearRequests()
                                GoTo ExitFunction
                            End If
                            B = True
                        End If
                        If B OrElse FormMain.chkRPAAHidden.Checked Then
                            WhereAT = "DRP, FFFaa "
                            ' This line passes an empty string rather than pOutReason, so its
                            ' failure reason is not returned to the caller.
                            If Not ReceivePaymentLineAddSub(thePayLeftOverDbl, "", "", True, "", theCustomer, pTrnsDate, pRefNo, theMemo, Accnt2, UsePaymentARAccnt, PaymentMethod, True, "") Then
                                GoTo ExitFunction
                            End If
                        Else
                            CommonM.fnDebug(Msg, 5, , True, True)
                        End If
                    End If
                End If
            Else
                ' The invoice query itself failed: without the hidden auto-apply option the row is
                ' reported, splits are skipped and the row ends.
                Msg = "Receive Payment - No Unpaid Invoices found for Cust=" & theCustomer & ", Inv=" & pInvRefNo & ", amt=" & pAmt & ", rec#=" & InCntWorkingOn
                If FormMain.chkRPAAHidden.Checked Then
                    WhereAT = "DRP, GGGaa "
                    If Not ReceivePaymentLineAddSub(pAmt, "", "", True, "", theCustomer, pTrnsDate, pRefNo, theMemo, Accnt2, UsePaymentARAccnt, PaymentMethod, True, pOutReason) Then
                        GoTo ExitFunction
                    End If
                    SkipSPLs = True
                Else
                    DoErrorsNoReturnCancelStop(Msg, "ERROR" & vbTab & InCntWorkingOn & vbTab & pAmt & vbTab & Msg,
    "YES to continue, NO to terminate, Cancel to cancel operation", vbYesNo, 7)
                    If retB = 2 Then
                        GoTo ExitFunction
                    End If
                    SkipSPLs = True
                    If Not FormMain.chkRPDoPartialPayments.Checked Then
                        RequestMsgSet.ClearRequests()
                    End If
                    GoTo ExitFunction
                End If
                ' Reached only with the hidden auto-apply option checked, since the other path
                ' exits above; the full amount is added as an unapplied line and splits are
                ' skipped.
                WhereAT = "DRP, rrraa "
                If Not ReceivePaymentLineAddSub(pAmt, "", "", True, "", theCustomer, pTrnsDate, pRefNo, theMemo, Accnt2, UsePaymentARAccnt, PaymentMethod, True, pOutReason) Then
                    GoTo ExitFunction
                End If
                SkipSPLs = True
            End If
zTab1:
            ' Both HaveName entries continue to the credit step; any other value means HaveName
            ' was entered without a route and is reported as critical.
            If theGoSubRet = "1" OrElse theGoSubRet = "2" Then
                GoTo zApplyCredits
            Else            'error
                Msg = "Do Receive Payment - Invalid go sub return " & theGoSubRet
                DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg,
                "YES to continue, NO to terminate", vbYesNo, 7)
            End If
            GoTo ExitFunction
zClearRequests:
            ' Reached only from the transaction-ID branch on retB = 2; pending requests are
            ' discarded and the running total reset, and the result stays False.
            RequestMsgSet.ClearRequests()
            RPTotalSoFarDbl = 0
        Catch ex As Exception
            ' The reason combines Err.Number, the message, any inner exception message and the
            ' stack trace; the result keeps whatever value it had when the exception was thrown.
            pOutReason = "Do Receive Payments Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then
                pOutReason = pOutReason & " " & ex.InnerException.Message
            End If
            If ex.StackTrace IsNot Nothing Then
                pOutReason = pOutReason & " " & ex.StackTrace.ToString
            End If
            ' Breaks into the debugger only when MyTesting is set.
            If MyTesting Then Stop
            DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason,
            "YES to continue, NO to terminate", vbYesNo, 7)
        End Try
ExitFunction:
        ' Only a successful row with a result from ReceivePaymentAddSub, which only the
        ' whole-payment branch requests, is passed on to AddToPay2Dep.
        If DoReceivePayments2Ret Then
            If ReceivePaymentRet IsNot Nothing Then
                AddToPay2Dep(ReceivePaymentRet, pOutReason)
            End If
        End If

        CommonM.fnDebug("Do Receive Payment Exit " & DoReceivePayments2Ret, 5, , True, True)

        Return DoReceivePayments2Ret
    End Function
End Module
