' Applies a customer's unused payment amounts in QuickBooks, through the QBFC interop, to the
' remaining balance of one invoice. DoInvoicesAutoApply queries the customer's receive-payment
' transactions and has DoInvoicesAutoApplySortFirst order them by transaction date. It copies each
' sorted payment into the Trns arrays, then runs up to three passes: a matching reference number,
' an exact-amount match found by DoInvoicesAutoApplyFindExact, and the remaining payments in
' sorted order. Every application goes through DoInvoiceAutoApplyInvoice. The module-level running
' amount starts at the invoice balance and drops after each successful application, and processing
' ends once it reaches zero.
Imports Interop.QBFC16

Module ReceivePaymentsModule

    ''' <summary>
    ''' Prefix put in front of a TxnID in TrnsIDAR once that payment has been applied to the current
    ''' invoice; the StartsWith checks use it to skip the payment in later passes.
    ''' </summary>
    Const TxnIDDoneCon As String = "--Done--"

    ''' <summary>
    ''' Part of the invoice still left to cover: set to the invoice balance at the start of
    ''' DoInvoicesAutoApply, reduced by each applied amount, and also written to
    ''' DoInvoiceAutoApplyInvoice's debug output.
    ''' </summary>
    Dim RunningPaymentAmtDbl As Double
    Dim Bal As Double

    ''' <summary>
    ''' Returns True once at least one payment has been applied to the invoice, and pOutReason
    ''' carries the reason for an early stop; every exit, the error path included, passes through
    ''' ExitFunction2, which logs the result.
    ''' </summary>
    Function DoInvoicesAutoApply(ByVal pInvoiceRet As IInvoiceRet, Optional ByRef pOutReason As String = "") As Boolean
        Dim InCnt, UApplNdx, ReccordNo, n, Nd, SortNdxC As Integer
        Dim SortPtrAR() As Integer 'array of pointer to sorted Rec Pay
        Dim FoundPaymentRet As IReceivePaymentRet 'IReceivePaymentRet
        Dim LastCheckText As String = ""

        pOutReason = ""

        On Error GoTo ErrorSection

        Dim SAmtDbl As Double
        Dim LRefNumber As Integer
        Dim IDFound As Boolean

        Dim PaymentOnlyColl As New Collection
        Dim FirstChar As String
        Dim NotFound As Boolean
        Dim StrToFind As String
        Dim LookFor() As String
        Dim IDFoundAR() As Integer
        Dim TheWhere As String
        Dim ErrorCount, Ndx2, nErr2 As Integer
        Dim RequestedAmt, ApplAmt As Double
        Dim RemainNdx, TtlRecords As Integer
        Dim RefNoFound As Boolean
        Dim SearchString, SearchString1, SearchString2, SearchString3, SearchMethod As String
        Dim TestamentR2, TestamentE2, TestamentD2 As String

        Dim combo As Generic.List(Of System.Windows.Forms.ComboBox)
        Dim PrefixAR() As String
        Dim Exact, BothHit As Boolean
        Dim XName, RefNo As String

        ' An empty mode or "None" turns auto-apply off, so nothing is queried or changed.
        If FormMain.cboInvoiceAutoApply.Text = "" OrElse FormMain.cboInvoiceAutoApply.Text = "None" Then
            pOutReason = "not set"
            GoTo ExitFunction2
        End If

        If (pInvoiceRet Is Nothing) Then
            pOutReason = "InvoiceRet is nothing"
            GoTo ExitFunction2
        End If

        Bal = pInvoiceRet.BalanceRemaining.GetValue
        RunningPaymentAmtDbl = Bal

        GetIfThereEither(PaymentRefNo, 71, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")

        ' Only the first character of the mode is kept here; "N" later switches the sort
        ' direction.
        FirstChar = Left(FormMain.cboInvoiceAutoApply.Text, 1)
        ListID = pInvoiceRet.CustomerRef.ListID.GetValue
        TheName = pInvoiceRet.CustomerRef.FullName.GetValue

        ' Exact is True only when a payment reference number is present and the leave-unapplied
        ' option is checked; in that case the query below uses the full name, job part included,
        ' instead of the top-level customer.
        Exact =
            If(PaymentRefNo <> "", FormMain.chkInvoiceAutoRefNotFndLeave.Checked, False)
        Dim IsJob As Boolean = True
        Dim TopCustName As String = ""

        ' For a name such as "Parent:Job1", TopCustName becomes "Parent" and IsJob is True; a name
        ' with no colon gives the whole name and IsJob False.
        LookFor = Split(TheName, ":")
        TopCustName = Trim(LookFor(0))
        IsJob = TheName.Contains(":")

        If Exact Then
            ' When the query fails, the invoice is logged and left unapplied, with nothing
            ' modified.
            If Not ReceivePaymentQuerySub(TheName, "", True, "", "", "", PaymentRefNo,
                                            ListID, Nothing, PaymentOnlyColl, True, -3, False, 200,
                                            "", 0, False, True, "", "",
                                             False, pOutReason) Then
                CommonM.Msg = "Do Invoices Auto Apply - Payment No (" & PaymentRefNo & ") was not found leaving unapplied from Invoice ref# (" & TheRefNo & ") Amt=" & TheAmt & " Record#=" & CommonM.InCntWorkingOn
                CommonM.WriteLog(CommonM.Msg, False, False, TheName, TheAmt, TheRefNo, "INVOICE", TheDate, "INVOICE", "added")
                GoTo ExitFunction2
            End If
        Else
            If Not ReceivePaymentQuerySub(TopCustName, "", True, "", "", "", PaymentRefNo,
                                            ListID, Nothing, PaymentOnlyColl, True, -3, False, 200,
                                            "", 0, False, True, "", "",
                                             IsJob, pOutReason) Then
                CommonM.Msg = "Do Invoices Auto Apply - Payment No (" & PaymentRefNo & ") was not found leaving unapplied from Invoice ref# (" & TheRefNo & ") Amt=" & TheAmt & " Record#=" & CommonM.InCntWorkingOn
                CommonM.WriteLog(CommonM.Msg, False, False, TheName, TheAmt, TheRefNo, "INVOICE", TheDate, "INVOICE", "added")
                GoTo ExitFunction2
            End If
        End If

        ' A query that succeeds but returns no payments also ends the call, with no changes made.
        If PaymentOnlyColl Is Nothing OrElse PaymentOnlyColl.Count <= 0 Then
            pOutReason = "Nothing returned from Receive Payment Query "
            GoTo ExitFunction2
        End If

        'continue with receive payment
        ReDim SortPtrAR(0)

        'FIRST sort by payment date
        Dim AscDesc As String
        ' "D" is the default direction and a mode starting with "N" passes "A"; the sort's result
        ' is not checked, so the passes below use whatever SortPtrAR contains afterwards.
        AscDesc = "D"
        If FirstChar = "N" Then AscDesc = "A"
        If Not DoInvoicesAutoApplySortFirst(PaymentOnlyColl, FormMain.cboInvoiceAutoApply.Text, AscDesc, SortPtrAR, pOutReason) Then
        End If

        ' The Trns arrays get one slot per sorted payment, and itrnNdx is reset so that filling
        ' starts at position 0.
        ReccordNo = SortPtrAR.Length - 1
        itrnNdx = 0
        ReDim TrnsNoAR(ReccordNo)
        ReDim TrnsIDAR(ReccordNo)
        ReDim TrnsESAR(ReccordNo)
        ReDim TrnsBalAmtAR(ReccordNo)
        ReDim TrnsDateAR(ReccordNo)
        ReDim TrnsXNdxAR(ReccordNo)
        ReDim TrnsDateAR(ReccordNo)

        Dim DT As Date
        For Nd = 0 To SortPtrAR.Length - 1
            ' Each SortPtrAR entry is a zero-based collection index; its text has no tab, so
            ' Split(...).Last returns the number itself, and the +1 below converts it to the
            ' one-based Collection index.
            UApplNdx = CommonM.ValDecSymFun(Split(SortPtrAR(Nd), vbTab).Last)

            ReceivePaymentRet =
                PaymentOnlyColl(UApplNdx + 1)
            ' Position k of every Trns array describes the k-th payment in sort order, and
            ' TrnsXNdxAR(k) maps that position back to the payment's place in the collection.
            TrnsXNdxAR(itrnNdx) = UApplNdx

            TrnsIDAR(itrnNdx) = ReceivePaymentRet.TxnID.GetValue
            TrnsESAR(itrnNdx) = ReceivePaymentRet.EditSequence.GetValue

            TrnsDateAR(itrnNdx) = ReceivePaymentRet.TxnDate.GetValue
            QBGetVal(ReceivePaymentRet.RefNumber, TrnsNoAR(itrnNdx))

            ' TrnsBalAmtAR starts as each payment's unused amount and is then reduced locally as
            ' amounts are applied, without querying again.
            QBGetVal(ReceivePaymentRet.UnusedPayment, TrnsBalAmtAR(itrnNdx))

            QBGetVal(ReceivePaymentRet.UnusedPayment, LastCheckText)


            itrnNdx += 1
        Next

        'RUN THROUGH to find exact check number and process it
        If PaymentRefNo <> "" Then
            'if there is ref# then look for equal to amount for autoapply item
            RefNoFound = False

            ' Tries the reference number exactly as given, then in all-lower and all-upper form;
            ' when none matches, the scan below starts at position 0 and still finds mixed-case
            ' matches, because it compares upper case.
            LRefNumber = Array.IndexOf(TrnsNoAR, PaymentRefNo)
            If LRefNumber < 0 Then LRefNumber = Array.IndexOf(TrnsNoAR, PaymentRefNo.ToLower)
            If LRefNumber < 0 Then LRefNumber = Array.IndexOf(TrnsNoAR, PaymentRefNo.ToUpper)
            If LRefNumber < 0 Then LRefNumber = 0

            LastCheckText = PaymentRefNo.ToUpper
            ' Stops at the first payment from the start index whose reference matches, that is not
            ' yet marked done and that still has an unused amount above zero.
            For LRefNumber = LRefNumber To TrnsNoAR.Length - 1
                If LastCheckText = UCase(TrnsNoAR(LRefNumber)) AndAlso
                        Not TrnsIDAR(LRefNumber).StartsWith(TxnIDDoneCon) AndAlso
                        TrnsBalAmtAR(LRefNumber) > 0 Then
                    RefNoFound = True
                    PaymentRefNo = ""
                    Exit For
                End If
            Next
            If RefNoFound Then
                RefNoFound = False
                'If the exact check # is found then use it
                UApplNdx = TrnsXNdxAR(LRefNumber)
                ReceivePaymentRet = PaymentOnlyColl(UApplNdx + 1)
                D = ReceivePaymentRet.UnusedPayment.GetValue
                ' The applied amount is the smaller of what the invoice still needs and what the
                ' payment has unused; for example, 150 still needed against 100 unused applies 100
                ' and leaves 50 for the later passes.
                ApplAmt = RunningPaymentAmtDbl
                If RunningPaymentAmtDbl > D Then ApplAmt = D
                If Not DoInvoiceAutoApplyInvoice(ReceivePaymentRet, pInvoiceRet, ApplAmt,
                                                 True, True, False, pOutReason) Then
                    ' A retB of 2 ends all work on this invoice, while any other failure falls
                    ' through to the next pass.
                    If CommonM.retB = 2 Then
                        GoTo ExitFunction2
                    End If
                Else
                    RunningPaymentAmtDbl -= ApplAmt
                    DoInvoicesAutoApply = True

                    ' Leaves before the local balance and the done mark are updated, because no
                    ' further pass runs.
                    If RunningPaymentAmtDbl <= 0 Then
                        GoTo ExitFunction2
                    End If

                    TrnsBalAmtAR(LRefNumber) -= ApplAmt

                    ' this check number is now marked as used
                    TrnsIDAR(LRefNumber) = TxnIDDoneCon & TrnsIDAR(LRefNumber)
                End If

            Else
                ' When no matching payment is found, this option decides whether the miss is
                ' reported as an error that stops this invoice, or only logged so that the general
                ' passes still run.
                If FormMain.chkInvoiceAutoRefNotFndIsErr.Checked Then
                    'log error which payment invoice was not foound
                    pOutReason = "Invoice Payment Number (" & PaymentRefNo & ") was not found from Invoice ref# (" & TheRefNo & ") Amt=" & TheAmt & " Record#=" & CommonM.InCntWorkingOn
                    FormMain.lblMsg.Text = pOutReason

                    CommonM.DoErrorsNoReturnCancelStop(pOutReason, "ERROR" & vbTab & CommonM.InCntWorkingOn & vbTab & TheRefNo & vbTab & pOutReason & vbCrLf & vbCrLf,
                                            "YES to continue, NO to terminate, Cancel to cancel operation", vbYesNo, 7, False, False, True, False, Nothing)
                    GoTo ExitFunction2

                Else
                    CommonM.fnDebug("Do Invoices Auto Appy - Pay No not found (" & PaymentRefNo & ") was not found from Invoice ref# (" & TheRefNo & ") Amt=" & TheAmt & " Record#=" & CommonM.InCntWorkingOn, 5)
                End If
            End If
        End If


        ' The "exact" test ignores case, but the " ONLY" test below is case-sensitive.
        If FormMain.cboInvoiceAutoApply.Text.ToLower.Contains("exact") Then
            'Matching "by check#" or "excat amt" or "exact amt ONLY"
            If Not DoInvoicesAutoApplyFindExact(PaymentOnlyColl, RunningPaymentAmtDbl, SortPtrAR,
                                            FoundPaymentRet, "", SortNdxC, ReccordNo, pOutReason) Then
                If CommonM.retB = 2 Then
                    GoTo ExitFunction2
                End If
            Else
                ' The payment found has an unused amount equal to the running amount, so the whole
                ' remaining balance is applied and nothing is left to cover.
                If DoInvoiceAutoApplyInvoice(FoundPaymentRet, pInvoiceRet, RunningPaymentAmtDbl,
                                                True, True, False, pOutReason) Then
                    RunningPaymentAmtDbl = 0
                    DoInvoicesAutoApply = True
                    GoTo ExitFunction2
                ElseIf CommonM.retB = 2 Then
                    GoTo ExitFunction2
                End If
            End If

            ' Modes containing " ONLY" stop after the exact attempt, whether or not a match was
            ' applied.
            If FormMain.cboInvoiceAutoApply.Text.Contains(" ONLY") Then GoTo ExitFunction2

        End If

        ' General pass over the payments in sort order: with 250 still needed and payments of 100
        ' and 200 unused, the first gets 100, the second gets min(150, 200) = 150, and the running
        ' amount reaches 0, which ends the loop.
        For Nd = 0 To SortPtrAR.Length - 1
            ' TrnsXNdxAR maps position Nd of the Trns arrays back to the zero-based collection
            ' index.
            UApplNdx = TrnsXNdxAR(Nd)

            'INTERNAL dup of ndx
            n = Nd

            ' Skips payments whose local unused amount is used up, or that an earlier pass already
            ' marked as done.
            If TrnsBalAmtAR(n) <= 0 Then
                GoTo NextNdx
            End If

            If TrnsIDAR(n).StartsWith(TxnIDDoneCon) Then
                GoTo NextNdx
            End If

            ReceivePaymentRet =
                PaymentOnlyColl(UApplNdx + 1)

            Dt1 = ReceivePaymentRet.TxnDate.GetValue
            ' D holds the payment's unused amount as QuickBooks reported it in the query result,
            ' not the locally reduced TrnsBalAmtAR value.
            D = ReceivePaymentRet.UnusedPayment.GetValue
            ApplAmt = RunningPaymentAmtDbl
            If RunningPaymentAmtDbl > D Then ApplAmt = D
            If Not DoInvoiceAutoApplyInvoice(ReceivePaymentRet, pInvoiceRet, ApplAmt,
                                                True, True, False, pOutReason) Then
                If CommonM.retB = 2 Then
                    GoTo ExitFunction2
                End If
            Else
                RunningPaymentAmtDbl -= ApplAmt
                DoInvoicesAutoApply = True

                TrnsBalAmtAR(n) -= ApplAmt
                ' Records in the Trns arrays that this payment has been used for the invoice.
                TrnsIDAR(n) = TxnIDDoneCon & TrnsIDAR(n)
            End If

            If RunningPaymentAmtDbl <= 0 Then
                GoTo ExitFunction2
            End If

NextNdx:
        Next


        GoTo ExitFunction2

        Exit Function

' With MyTesting set, Stop followed by Resume retries the failing statement; otherwise the error
' is reported and the code resumes at the exit, so the return value stays as it was before the
' error.
ErrorSection:
        Ern = Err.Number
        Erd = Err.Description
        pOutReason = "Do Invoices Auto Apply Err=" & Ern & " " & Erd
        If MyTesting Then Stop : Resume

        CommonM.DoErrorsNoReturnCancelStop(pOutReason, "CRITICAL" & vbTab & CommonM.InCntWorkingOn & vbTab & pOutReason,
                                           "YES to continue, NO to terminate, Cancel to cancel operation",
                                           vbYesNo, 7, False, False, True, False, Nothing)

        Resume ExitFunction2

ExitFunction2:
        CommonM.fnDebug("Do Invoices Auto Apply Exit " & DoInvoicesAutoApply & " " & pOutReason, 5)

    End Function

    ''' <summary>
    ''' Applies pAmtDbl of one payment to the invoice by calling ReceivePaymentModSub with the
    ''' payment's TxnID and EditSequence and the invoice's TxnID. It returns False without calling
    ''' anything when the amount is zero or less, or larger than the payment's unused amount.
    ''' </summary>
    Private Function DoInvoiceAutoApplyInvoice(ByRef pReceivePaymentRet As IReceivePaymentRet, ByVal pInvoiceRet As IInvoiceRet,
                                        ByVal pAmtDbl As Double, Optional ByVal pDoNow As Boolean = True,
                                        Optional ByVal pClear As Boolean = True, Optional ByVal pDoOnly As Boolean = False,
                                               Optional ByRef pOutReason As String = "") As Boolean

        Dim iErr As Integer
        On Error GoTo ErrorSection

        Dim BillPayNo, RefNumber, ItemID As String
        Dim RealAmtToPay As Double

        Dim ReceivePaymentColl As New Collection

        Dim TAmount, UnusedPayment, SAmtDbl As Double

        CommonM.fnDebug("Do Invoice Auto Apply Invoice Running=" & RunningPaymentAmtDbl & " pAmtDbl=" & pAmtDbl & " now=" & pDoNow & " Clear=" & pClear & " only=" & pDoOnly, 5)

        D = pReceivePaymentRet.TotalAmount.GetValue
        UnusedPayment = pReceivePaymentRet.UnusedPayment.GetValue
        TAmount = pAmtDbl

        If TAmount > 0 Then

            ' An amount above the payment's unused amount is never sent, so the result stays False
            ' and the callers move on to the next payment.
            If TAmount <= UnusedPayment Then
                DoInvoiceAutoApplyInvoice = ReceivePaymentModSub(pReceivePaymentRet.TxnID.GetValue,
                           pReceivePaymentRet.EditSequence.GetValue, "", TAmount, pInvoiceRet.TxnID.GetValue,
                           pDoNow, pClear, pDoOnly, ReceivePaymentMod, pReceivePaymentRet, pOutReason)
                If Not DoInvoiceAutoApplyInvoice Then
                End If
            End If

        End If

ExitFunction:
        CommonM.fnDebug("Do Invoices Auto Apply Exit " & DoInvoiceAutoApplyInvoice &
                                            " " & pOutReason & "  Running=" & RunningPaymentAmtDbl &
                                            " InvOpenAmtDbl=" & TAmount & " pAmtDbl=" & pAmtDbl, 5)

        Exit Function

' Same error handling as the main routine: it is logged, retried under MyTesting, and otherwise
' reported, with the code then resuming at ExitFunction.
ErrorSection:
        Ern = Err.Number
        Erd = Err.Description
        pOutReason = "Do Invoices Auto Apply Err=" & Ern & " " & Erd

        CommonM.fnDebug(pOutReason, 5)
        If MyTesting Then Stop : Resume

        CommonM.DoErrorsNoReturnCancelStop(pOutReason, "CRITICAL" & vbTab & CommonM.InCntWorkingOn & vbTab & pOutReason,
                                           "YES to continue, NO to terminate, Cancel to cancel operation",
                                           vbYesNo, 7, False, False, True, False, Nothing)

        Resume ExitFunction

    End Function

    ''' <summary>
    ''' Builds a "key&lt;tab&gt;index" string for each payment in cboSort and then reads the indexes
    ''' back in the order the combo holds its items, so that order decides the order of pSortNdxAR.
    ''' </summary>
    Public Function DoInvoicesAutoApplySortFirst(ByRef pPaymentCollection As Collection, ByVal pFunction As String,
                                                 ByVal pAscDesc As String,
                                                 ByRef pSortNdxAR() As Integer,
                                        Optional ByRef pOutReason As String = "") As Boolean
        Dim Nd, sDate, LRefNum As Integer
        Dim LastCheckText As String = ""
        Dim SortString As String
        Dim MaxDate As UInt32 = 100000000

        On Error GoTo SortError

        Dim PaymentOnlyColl As New Collection


        pAscDesc = Trim(pAscDesc)
        If pAscDesc = "" Then pAscDesc = "D"
        If pAscDesc = "A" Then
        End If

        ' One slot per payment, filled with -44 until it is overwritten; an empty collection gives
        ' an empty array.
        ReDim pSortNdxAR(pPaymentCollection.Count - 1)
        For Nd = 0 To pSortNdxAR.Length - 1
            pSortNdxAR(Nd) = -44
        Next

        FormMain.cboSort.Items.Clear()
        Nd = 0

        For Each ReceivePaymentRet In pPaymentCollection

            ' The transaction date as an eight-digit yyyyMMdd number, so a later date always gives
            ' a larger number.
            sDate = CommonM.ValDecSymFun(Format(ReceivePaymentRet.TxnDate.GetValue, "yyyyMMdd"))

            ' Any direction other than "D" subtracts the key from MaxDate, which reverses the
            ' order: a key that was 10 larger becomes 10 smaller.
            If pAscDesc <> "D" Then sDate = MaxDate - sDate
            ' Nd is the payment's zero-based position in the collection, which is what the callers
            ' convert back with +1.
            SortString = sDate & vbTab & Nd

            Nd += 1

            FormMain.cboSort.Items.Add(SortString)


        Next
        'now we have two columns, col1=date, col 2=record number
        'sort by column one asc, then col 2 asc

        For Nd = 0 To FormMain.cboSort.Items.Count - 1
            'this can go back and forth between sort ndx and seq ndx
            SortString = Split(FormMain.cboSort.Items(Nd), vbTab).Last
            ' The index after the tab is taken from each item in the combo's current order, and
            ' that order becomes the order of pSortNdxAR.
            pSortNdxAR(Nd) = CommonM.ValDecSymFun(SortString)
        Next

        DoInvoicesAutoApplySortFirst = True

ExitFunction1:
        CommonM.fnDebug("Do Invoices Auto Apply Exit " & DoInvoicesAutoApplySortFirst &
                                            " " & pOutReason, 5)

        Exit Function

' The error is logged and reported, and the code then resumes at ExitFunction1 with the return
' value still False.
SortError:
        Ern = Err.Number
        Erd = Err.Description
        pOutReason = "Do Invoices Auto Apply Sort First Err=" & Ern & " " & Erd
        CommonM.fnDebug(pOutReason, 5)
        If MyTesting Then Stop : Resume

        CommonM.DoErrorsNoReturnCancelStop(pOutReason, "CRITICAL" & vbTab & CommonM.InCntWorkingOn & vbTab & pOutReason,
                                           "YES to continue, NO to terminate, Cancel to cancel operation",
                                           vbYesNo, 7, False, False, True, False, Nothing)

        Resume ExitFunction1

    End Function

    ''' <summary>
    ''' Walks the payments in pSortNdxAR order and returns the first one whose unused amount equals
    ''' pAmtDbl, compared as Doubles with no tolerance. When nothing matches it returns False and
    ''' pOutReceivePaymentRet is left pointing at the last payment examined, so callers may only use
    ''' it after a True result.
    ''' </summary>
    Private Function DoInvoicesAutoApplyFindExact(ByRef pPaymentCollection As Collection,
                                                  ByVal pAmtDbl As Double,
                                                  ByRef pSortNdxAR() As Integer,
                                                  ByRef pOutReceivePaymentRet As IReceivePaymentRet,
                                       Optional ByVal pFunction As String = "",
                           Optional ByVal pOutSortPtr As Integer = -4,
                                       Optional ByVal pOutSortNdx As Integer = -4,
                                        Optional ByRef pOutReason As String = "") As Boolean

        Dim PaymentOnlyColl As New Collection

        Dim Nd, LDlrNumber, s1, s2, sm, RecordNo As Integer
        Dim SortString As String

        On Error GoTo rtnError


        pOutSortNdx = -4
        pOutSortNdx = -4
        pOutReason = ""

        On Error GoTo rtnError

        SortString = "Do Invoice Auto Apply Find Exact Entered Amt=" & pAmtDbl
        CommonM.fnDebug(SortString, 5)

        FormMain.cboSort.Items.Clear()

        ' Each entry is a zero-based collection index, so +1 is added when reading from the
        ' one-based Collection.
        For s1 = 0 To pSortNdxAR.Length - 1 'every payment in the array is checked
            'to get record number from array
            SortString = Split(pSortNdxAR(s1), vbTab).Last
            RecordNo = CommonM.ValDecSymFun(SortString)

            pOutReceivePaymentRet = pPaymentCollection(RecordNo + 1)

            'compare amount being searched for with amount in the item being examined
            If pAmtDbl = pOutReceivePaymentRet.UnusedPayment.GetValue Then
                pOutSortNdx = RecordNo
                pOutSortPtr = s1
                DoInvoicesAutoApplyFindExact = True
                GoTo SuccessfulExit
            End If
        Next

        pOutSortNdx = -14
        pOutSortNdx = -14

        DoInvoicesAutoApplyFindExact = False

SuccessfulExit:
        SortString = "Do Invoices Auto Apply Exit " & CBool(DoInvoicesAutoApplyFindExact) & " " & pOutReason
        CommonM.fnDebug(SortString, 5)

        Exit Function

' Under MyTesting it stops and then returns False directly; otherwise the error is reported and
' the code resumes at SuccessfulExit, which logs a False result.
rtnError:
        Ern = Err.Number
        Erd = Err.Description
        pOutReason = "Do Invoices Auto Apply Find Exact Err=" & Ern & " " & Erd
        CommonM.fnDebug(pOutReason, 5)
        If MyTesting Then Stop : Return False

        CommonM.DoErrorsNoReturnCancelStop(pOutReason, "CRITICAL" & vbTab & CommonM.InCntWorkingOn & vbTab & pOutReason,
                                           "YES to continue, NO to terminate, Cancel to cancel operation",
                                           vbYesNo, 7, False, False, True, False, Nothing)

        Resume SuccessfulExit

    End Function

End Module
