Option Strict Off
Option Explicit On

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    Private Function DoBillPmtGetBillFromNumber(ByVal dPayAmt As Double,
                                  ByVal Tr As String,
                                  ByRef ItFnd As Boolean,
                                  ByRef PayingTxnID As String,
                                  ByRef Cnt As Short,
                                  ByRef FindBillDate As Date,
                                  ByVal MyDoBPCreditCard As Boolean,
                                  ByVal BackFromBPDate As Integer,
                                  Optional ByRef pOutReason As String = "") As Boolean

        DoBillPmtGetBillFromNumber = False 'init for failure

        Dim Vndr As String = ""
        Dim BillDueDateCacheSavedStringForCurrentLine As String = ""
        Dim BalAmt As Double
        Dim i As Integer

        Try
            CommonM.fnDebug("Do Bill Pmg Get Bill From Number Entered ", 5, False, True, True, False, False, False, 2000000, 0, "")
            ' One-slot array filled by the cache lookup and passed to the query that follows.
            Dim TxnIDAR(0) As String

            ' A zero amount skips all lookups and returns True without setting ItFnd.
            If dPayAmt <> 0 Then
                ' A positive amount pays a bill. A negative amount looks for a vendor credit.
                If dPayAmt > 0 Then
                    '######## use the DB CACHE if present
                    If aTransImporterM.BillTxnCacheBol And qbCommon.BillCachePtr > 0 Then
                        ' The cache is consulted only when enabled and BillCachePtr is above zero.
                        ' A miss ends this line before any QuickBooks query is made.
                        If Not GetBillTxnID(TrnsFlds(tNdxAR(CommonHeadingsM.pgmFName)), aTransImporterM.InvNoStr, TxnIDAR, "", "") Then
                            ' Both branches return False. Only the unchecked branch sets SkipSPLs
                            ' and clears the pending requests. When checked, queued requests are
                            ' kept and SkipSPLs is left as it was.
                            If chkTryOtherSPLsIf.Checked Then
                                CommonM.Msg = Tr & "8 - Bills ref not found in cache date=" & aTransImporterM.TheName & ", RefNo=" & aTransImporterM.InvNoStr & ", amt=" & CommonM.Flds(CommonHeadingsM.TheNdxAR(CommonHeadingsM.pgmFLineAmt)) & ", Date=" & aTransImporterM.TheDate & ", apx row#=" & CommonM.InCntWorkingOn
                                Call CommonM.DoErrorsNoReturn(CommonM.Msg, "ERROR" & vbTab & CommonM.InCntWorkingOn & vbTab & CommonM.Flds(CommonHeadingsM.TheNdxAR(CommonHeadingsM.pgmFLineAmt)) & vbTab & CommonM.Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel, 7, False, False, True, False, Nothing)
                            Else
                                'The bills were valid, they just had different other stuff (amount) so try next advice spl
                                CommonM.Msg = Tr & "9 - Bills ref not found in cache date=" & aTransImporterM.TheName & ", RefNo=" & aTransImporterM.InvNoStr & ", amt=" & CommonM.Flds(CommonHeadingsM.TheNdxAR(CommonHeadingsM.pgmFLineAmt)) & ", Date=" & aTransImporterM.TheDate & ", apx row#=" & CommonM.InCntWorkingOn
                                CommonM.SkipSPLs = True
                                Call CommonM.DoErrorsNoReturn(CommonM.Msg, "ERROR" & vbTab & CommonM.InCntWorkingOn & vbTab & CommonM.Flds(CommonHeadingsM.TheNdxAR(CommonHeadingsM.pgmFLineAmt)) & vbTab & CommonM.Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel, 7, False, False, True, False, Nothing)
                                qbCommon.RequestMsgSet.ClearRequests()
                            End If
                            Exit Try
                        End If
                    End If

                    BillDueDateCacheSavedStringForCurrentLine = ""
                    ' In testing, the date filter is FindBillDate shifted by BackFromBPDate days,
                    ' for example OA 45000 + (-30) = 44970. The Date is turned into a string by
                    ' implicit conversion, so its format follows the current culture. Outside
                    ' testing the string stays empty.
                    If CommonM.MyTesting Then BillDueDateCacheSavedStringForCurrentLine = Date.FromOADate(FindBillDate.ToOADate + BackFromBPDate)

                    CommonM.fnDebug("Do BIll Pmg Get Bill From Number - Calling Bill Query Sub From IIF Paid Only Num=" & aTransImporterM.InvNoStr & " Name=" & TrnsFlds(tNdxAR(CommonHeadingsM.pgmFName)), 5, False, True, True, False, False, False, 2000000, 0, "")
                    If qbCommon.BillQuerySubFromIIF(TrnsFlds(tNdxAR(CommonHeadingsM.pgmFName)),
                              aTransImporterM.InvNoStr,
                              "",
                              BillDueDateCacheSavedStringForCurrentLine, False, "",
                              2,
                               True,
                               True,
                              500, "",
                              TxnIDAR, True,
                              True, "VOID:", Nothing, True, "") Then
                        i = qbCommon.BillCollection.Count
                        ' The loop variable is the shared qbCommon.BillRet field, so after the
                        ' loop it holds the last bill returned, not the matched one.
                        For Each qbCommon.BillRet In qbCommon.BillCollection
                            qbCommon.QBGetValFN(qbCommon.BillRet.VendorRef, Vndr, False)
                            ' OpenAmount is preferred; AmountDue is used only when QuickBooks
                            ' returns no OpenAmount.
                            If qbCommon.BillRet.OpenAmount Is Nothing Then
                                qbCommon.QBGetVal(qbCommon.BillRet.AmountDue, BalAmt, False, False, False)
                            Else
                                qbCommon.QBGetVal(qbCommon.BillRet.OpenAmount, BalAmt, False, False, False)
                            End If
                            ' Only bills with a balance above zero from the same vendor, compared
                            ' without case, are kept. Bills from other vendors with the same ref
                            ' are dropped.
                            If BalAmt > 0 And UCase(Vndr) = UCase(TrnsFlds(tNdxAR(CommonHeadingsM.pgmFName))) Then
                                ' The five parallel arrays grow together by one slot so they keep
                                ' the same length. For example, a bound of 3 with itrnNdx 3
                                ' becomes 0..4. TrnsXNdxAR is resized but not written here.
                                If aTransImporterM.itrnNdx >= UBound(aTransImporterM.TrnsNoAR) Then
                                    ReDim Preserve aTransImporterM.TrnsNoAR(aTransImporterM.itrnNdx + 1)
                                    ReDim Preserve aTransImporterM.TrnsIDAR(aTransImporterM.itrnNdx + 1)
                                    ReDim Preserve aTransImporterM.TrnsBalAmtAR(aTransImporterM.itrnNdx + 1)
                                    ReDim Preserve aTransImporterM.TrnsDateAR(aTransImporterM.itrnNdx + 1)
                                    ReDim Preserve aTransImporterM.TrnsXNdxAR(aTransImporterM.itrnNdx + 1)
                                End If
                                ' itrnNdx is never reset in this function. Entries are appended
                                ' after whatever the caller left, and the empty check below sees
                                ' the total count.
                                aTransImporterM.TrnsNoAR(aTransImporterM.itrnNdx) = qbCommon.BillRet.RefNumber.GetValue()
                                aTransImporterM.TrnsIDAR(aTransImporterM.itrnNdx) = qbCommon.BillRet.TxnID.GetValue()
                                aTransImporterM.TrnsDateAR(aTransImporterM.itrnNdx) = qbCommon.BillRet.TxnDate.GetValue()
                                aTransImporterM.TrnsBalAmtAR(aTransImporterM.itrnNdx) = BalAmt
                                aTransImporterM.itrnNdx += 1
                            End If
                        Next

                        ' No usable bill means the line is reported, pending requests are cleared
                        ' and the function returns False.
                        If aTransImporterM.itrnNdx = 0 Then
                            CommonM.Msg = Tr & "2 - No UNPAID Bills found for name=" & TrnsFlds(tNdxAR(CommonHeadingsM.pgmFName)) & ", RefNo=" & aTransImporterM.InvNoStr & ", amt=" & CommonM.Flds(CommonHeadingsM.TheNdxAR(CommonHeadingsM.pgmFLineAmt)) & ", Date=" & aTransImporterM.TheDate & ", apx row#=" & CommonM.InCntWorkingOn
                            CommonM.SkipSPLs = True
                            If UCase(aTransImporterM.TheName) = "VOID" Or CommonM.ValDecSymFun(CommonM.Flds(CommonHeadingsM.TheNdxAR(CommonHeadingsM.pgmFLineAmt)), "") = 0 Then
                                'this is ok no worries...
                            End If
                            CommonM.DoErrorsNoReturn(CommonM.Msg, "ERROR" & vbTab & CommonM.InCntWorkingOn & vbTab & CommonM.Msg & ", Rec=" & CommonM.InCntWorkingOn, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                            qbCommon.RequestMsgSet.ClearRequests()
                            GoTo lblExit
                        End If

                        'valid the amount also to be paid
                        For n As Short = 0 To aTransImporterM.itrnNdx - 1
                            ' The ref compare ignores case. The first unconsumed match wins, and
                            ' the loop leaves at once, so at most one bill is paid per line.
                            If UCase(aTransImporterM.InvNoStr) = UCase(aTransImporterM.TrnsNoAR(n)) Then
                                'good to go 
                                aTransImporterM.IX += 1
                                ' The raw amount field is passed through. If adding the payment
                                ' line fails, the function returns False with ItFnd unchanged.
                                If Not qbCommon.BillPaymentLineAddSub(CommonM.Flds(CommonHeadingsM.TheNdxAR(CommonHeadingsM.pgmFLineAmt)), aTransImporterM.TrnsIDAR(n),
                                                                "", False, False, False, Nothing, MyDoBPCreditCard) Then
                                    Exit Try 'critical error
                                End If
                                Cnt += 1 'keep ready total separate from the counter because of header also requiring the above call of a sub
                                aTransImporterM.TrnsBalAmtAR(n) = -aTransImporterM.TrnsBalAmtAR(n) 'this is paid so remove from Bill file ie. not modifed in QB @ all! and not seen again
                                aTransImporterM.TrnsNoAR(n) = "~" & aTransImporterM.TrnsNoAR(n) 'chnage this one so won't be found on next invoice number and will eventually exit loop when all found
                                ItFnd = True
                                GoTo DBPGBFNLoopOut
                            End If
                        Next
                    Else
                        CommonM.Msg = Tr & "3 - No UNPAID Bills found for name=" & aTransImporterM.TheName & ", RefNo=" & aTransImporterM.InvNoStr & ", amt=" & CommonM.Flds(CommonHeadingsM.TheNdxAR(CommonHeadingsM.pgmFLineAmt)) & ", Date=" & aTransImporterM.TheDate & ", apx row#=" & CommonM.InCntWorkingOn
                        CommonM.SkipSPLs = True
                        CommonM.DoErrorsNoReturn(CommonM.Msg, "ERROR" & vbTab & CommonM.InCntWorkingOn & vbTab & CommonM.Flds(CommonHeadingsM.TheNdxAR(CommonHeadingsM.pgmFLineAmt)) & vbTab & CommonM.Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel, 7, False, False, True, False, Nothing)
                        qbCommon.RequestMsgSet.ClearRequests()
                        ' Cancel only changes the status label here; flow goes on to the partial
                        ' payment check.
                        If CommonM.retB = vbCancel Then lblMsg.Text = "Import Canceled (DBP003714)"
                        ' With partial payments checked, control falls through to the success
                        ' label. The function returns True with ItFnd unchanged, and the caller
                        ' may go on without a bill. Unchecked, it returns False.
                        If chkDoPartialPayments.CheckState = System.Windows.Forms.CheckState.Checked Then
                            'try to do a payment without Invoice first
                            'think we are ok here we are trying to apply this to other txn/inv/bill, no problem...
                        Else
                            qbCommon.RequestMsgSet.ClearRequests()
                            GoTo lblExit 'assumes the error is ignored so don't proceed further, just get the next tranx, ok ?
                        End If
                    End If

                Else 'only give a payment for this type of SPL
                    'Here the rule is: ANY BILL credits are applied UNLESS there is no name match
                    '### get the OPEN credits available only! we will not know the credit amount on an ooen credit till not but we'll compare below and remove all that contain more credit than needed
                    If aTransImporterM.BillTxnCacheBol And qbCommon.BillCachePtr > 0 Then
                        ' A vendor credit cache miss always ends the line with False. There is no
                        ' chkTryOtherSPLsIf choice as in the bill branch.
                        If Not GetVendorCreditTxnID(TrnsFlds(tNdxAR(CommonHeadingsM.pgmFName)), aTransImporterM.InvNoStr, TxnIDAR, Nothing) Then
                            CommonM.Msg = Tr & "9 - Vendor Credit ref not found in cache date=" & aTransImporterM.TheName & ", RefNo=" & aTransImporterM.InvNoStr & ", amt=" & CommonM.Flds(CommonHeadingsM.TheNdxAR(CommonHeadingsM.pgmFLineAmt)) & ", Date=" & aTransImporterM.TheDate & ", apx row#=" & CommonM.InCntWorkingOn
                            CommonM.SkipSPLs = True
                            Call CommonM.DoErrorsNoReturn(CommonM.Msg, "ERROR" & vbTab & CommonM.InCntWorkingOn & vbTab & CommonM.Flds(CommonHeadingsM.TheNdxAR(CommonHeadingsM.pgmFLineAmt)) & vbTab & CommonM.Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                            qbCommon.RequestMsgSet.ClearRequests()
                            Exit Try 'critical error
                        End If
                    End If
                    If VendorCreditQuerySub(TrnsFlds(tNdxAR(CommonHeadingsM.pgmFName)),
                                                    aTransImporterM.InvNoStr,
                                                    "", "", False, "",
                                                    qbCommon.VendorCreditCollection, Nothing, "", TxnIDAR, True, True, 500
                                     ) Then 'BILL Credit
                        i = qbCommon.VendorCreditCollection.Count
                        For Each qbCommon.VendorCreditRet In qbCommon.VendorCreditCollection
                            qbCommon.QBGetValFN(qbCommon.VendorCreditRet.VendorRef, Vndr, False)
                            ' Same fallback as for bills: CreditAmount is used when no OpenAmount
                            ' comes back.
                            If qbCommon.VendorCreditRet.OpenAmount Is Nothing Then
                                qbCommon.QBGetVal(qbCommon.VendorCreditRet.CreditAmount, BalAmt, False, False, False)
                            Else
                                qbCommon.QBGetVal(qbCommon.VendorCreditRet.OpenAmount, BalAmt, False, False, False)
                            End If
                            ' AndAlso skips the name compare when the balance is not positive.
                            If BalAmt > 0 AndAlso UCase(Vndr) = UCase(TrnsFlds(tNdxAR(CommonHeadingsM.pgmFName))) Then
                                If aTransImporterM.itrnNdx >= UBound(aTransImporterM.TrnsNoAR) Then
                                    ReDim Preserve aTransImporterM.TrnsNoAR(aTransImporterM.itrnNdx + 1)
                                    ReDim Preserve aTransImporterM.TrnsIDAR(aTransImporterM.itrnNdx + 1)
                                    ReDim Preserve aTransImporterM.TrnsBalAmtAR(aTransImporterM.itrnNdx + 1)
                                    ReDim Preserve aTransImporterM.TrnsDateAR(aTransImporterM.itrnNdx + 1)
                                    ReDim Preserve aTransImporterM.TrnsXNdxAR(aTransImporterM.itrnNdx + 1)
                                End If
                                aTransImporterM.TrnsNoAR(aTransImporterM.itrnNdx) = qbCommon.VendorCreditRet.RefNumber.GetValue()
                                aTransImporterM.TrnsIDAR(aTransImporterM.itrnNdx) = qbCommon.VendorCreditRet.TxnID.GetValue()
                                aTransImporterM.TrnsDateAR(aTransImporterM.itrnNdx) = qbCommon.VendorCreditRet.TxnDate.GetValue()
                                aTransImporterM.TrnsBalAmtAR(aTransImporterM.itrnNdx) = BalAmt
                                aTransImporterM.itrnNdx += 1
                            End If
                        Next

                        If aTransImporterM.itrnNdx = 0 Then
                            CommonM.Msg = Tr & "2 - No VendorCredits found for name=" & TrnsFlds(tNdxAR(CommonHeadingsM.pgmFName)) & ", RefNo=" & aTransImporterM.InvNoStr & ", amt=" & CommonM.Flds(CommonHeadingsM.TheNdxAR(CommonHeadingsM.pgmFLineAmt)) & ", Date=" & aTransImporterM.TheDate & ", apx row#=" & CommonM.InCntWorkingOn
                            CommonM.SkipSPLs = True
                            CommonM.DoErrorsNoReturn(CommonM.Msg, "ERROR" & vbTab & CommonM.InCntWorkingOn & vbTab & CommonM.Flds(CommonHeadingsM.TheNdxAR(CommonHeadingsM.pgmFLineAmt)) & vbTab & CommonM.Msg & ", Rec=" & CommonM.InCntWorkingOn, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                            qbCommon.RequestMsgSet.ClearRequests()
                            GoTo lblExit
                        End If

                        For n As Short = 0 To aTransImporterM.itrnNdx - 1
                            ' The ref compare ignores case, as in the bill match above. A matched
                            ' credit is marked as used so it is not queued again.
                            If UCase(aTransImporterM.InvNoStr) = UCase(aTransImporterM.TrnsNoAR(n)) Then
                                'good to go
                                aTransImporterM.IX += 1
                                '### here if multiple BILL payments are used with the credit the last one added will thrown an error, this
                                '### trying to add a credit amount that is the same for two payments (or more) using the same credit memo... 
                                '### other than not allowed, we really don't want to have the first add issue a limit being the amount BILL payment
                                '### of the credit is only allowed for the amount of the credit, NOT TWICE if there are multiple payments
                                If aTransImporterM.BpVcPtr > UBound(aTransImporterM.BpVcAmtDblAR) Then 'MUST change dim of many of these arrays sinec there MAY be more credits than bills wether paid or not
                                    ReDim Preserve aTransImporterM.BpVcAmtDblAR(aTransImporterM.BpVcPtr + 10)
                                End If
                                ' These two arrays are resized on every match, not only when full.
                                ' The amount array grows only when BpVcPtr passes its bound. For
                                ' example, BpVcPtr 6 with an amount bound of 5 resizes all three
                                ' to 0..16, so index BpVcPtr is always in range.
                                ReDim Preserve aTransImporterM.BpVcTxnIDAR(aTransImporterM.BpVcPtr + 10)
                                ReDim Preserve aTransImporterM.BpVCAPAccntAR(aTransImporterM.BpVcPtr + 10)
                                ' This branch runs only for a negative dPayAmt, so negating the
                                ' line amount stores the credit as a positive figure. For example,
                                ' -125.50 is stored as 125.50. No request is sent here; the entry
                                ' is only recorded for later use.
                                aTransImporterM.BpVcAmtDblAR(aTransImporterM.BpVcPtr) = -CommonM.FixVal(CommonM.Flds(CommonHeadingsM.TheNdxAR(CommonHeadingsM.pgmFLineAmt)), False, True)   '### NOTE the credit amount adj for payment, (this is extra!)
                                aTransImporterM.BpVcTxnIDAR(aTransImporterM.BpVcPtr) = aTransImporterM.TrnsIDAR(n)                '### save txnid of the credit memo being applied to a BILL payment
                                aTransImporterM.BpVCAPAccntAR(aTransImporterM.BpVcPtr) = CommonM.Flds(CommonHeadingsM.TheNdxAR(CommonHeadingsM.pgmFAccnt))
                                ' Cnt is not raised for credits; it counts only bill payment lines
                                ' added.
                                aTransImporterM.BpVcPtr += 1
                                aTransImporterM.TrnsBalAmtAR(n) = -aTransImporterM.TrnsBalAmtAR(n)
                                aTransImporterM.TrnsNoAR(n) = "~" & aTransImporterM.TrnsNoAR(n)
                                ItFnd = True
                                GoTo DBPGBFNLoopOut
                            End If
                        Next
                    Else
                        CommonM.Msg = Tr & "3 - No VendorCredits found for date=" & aTransImporterM.TheName & ", RefNo=" & aTransImporterM.InvNoStr & ", amt=" & CommonM.Flds(CommonHeadingsM.TheNdxAR(CommonHeadingsM.pgmFLineAmt)) & ", Date=" & aTransImporterM.TheDate & ", apx row#=" & CommonM.InCntWorkingOn
                        CommonM.SkipSPLs = True
                        CommonM.DoErrorsNoReturn(CommonM.Msg, "ERROR" & vbTab & CommonM.InCntWorkingOn & vbTab & CommonM.Flds(CommonHeadingsM.TheNdxAR(CommonHeadingsM.pgmFLineAmt)) & vbTab & CommonM.Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                        qbCommon.RequestMsgSet.ClearRequests()
                        GoTo lblExit
                    End If
                End If
            End If
' Every path that reaches this label returns True. That covers a matched bill or credit, a zero
' dPayAmt, a ref found in neither list, and the partial-payment fall-through. ItFnd is set only on
' a real match, so callers must read ItFnd, not the return value, to know whether anything was
' applied.
DBPGBFNLoopOut:
            DoBillPmtGetBillFromNumber = True
        Catch ex As Exception
            ' The message is built from the error number, the exception text, any inner exception
            ' and the stack trace. It is returned through pOutReason.
            pOutReason = "Do BILL DBPGBFN Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then
                pOutReason &= " " & ex.InnerException.Message
            End If
            If ex.StackTrace IsNot Nothing Then
                pOutReason &= " " & ex.StackTrace.ToString()
            End If
            If CommonM.MyTesting Then
                ' Breaks into the debugger only while testing.
                Stop
            End If
            ' The error is reported and swallowed; the function returns False so the caller can go
            ' on to the next line.
            CommonM.DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & CommonM.InCntWorkingOn & vbTab & aTransImporterM.TheName & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
            'NOT BREAKING intentionally to allow program to continue, hopefully error will not be repeated, reset vars for next set of trn lines
        End Try

lblExit:
        ' Every exit, including Exit Try and the error paths, ends here and logs the result.
        CommonM.fnDebug("DBPGBFN exit " & DoBillPmtGetBillFromNumber, 5, False, True, True, False, False, False, 2000000, 0, "")

    End Function

    Private Function SPL_BP_Entry() As Boolean

        CommonM.GSubName = "SPL_BP_Entry()"

        '### Get bill No // QueryName = "BillQuerySubRqAddNonZeroAmtRes" (Specify which bill amount zero or non-zero)

        'enter the vendor/lname then return bill #, date, id, need % time.
        'then show time (0 or actual when found %)
        SPL_BP_Entry = False
    End Function


End Class
