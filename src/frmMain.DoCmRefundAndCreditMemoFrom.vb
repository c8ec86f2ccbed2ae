' Matches credit memos to QuickBooks invoices and builds credit memos from invoices through the
' QBFC interop. doCmRefundInvoiceQuery looks for the unpaid invoice of the current customer
' (TheName) whose PO number matches a credit memo's PO number. It reuses the invoice collection
' cached on qbCommon, which is keyed by customer name and fill time. It returns the invoice's
' TxnID and a possibly lowered amount through ByRef parameters. DoCreditMemoFrom copies each item
' line of a given invoice into a credit memo request for myName, sends it, and logs the new memo.
' Both functions put failure text in pOutReason and raise the form's error prompts.
Imports Interop.QBFC16

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the value of CMSOInvFnd at exit, so it is True only if it was set here on a PO match
    ''' or was already True on entry. On a match it also overwrites myBaseTxnId and may shrink
    ''' myAmtStr.
    ''' </summary>
    Private Function doCmRefundInvoiceQuery(ByRef CMPostPONo As String, ByRef CMSOInvFnd As Boolean, ByRef myName As String, ByRef myBaseTxnId As String, ByRef myAmtStr As String, Optional ByRef pOutReason As String = "") As Boolean
        Dim retval As Boolean
        Dim QueryOk As Boolean
        Dim xInt As Integer = 0
        Dim TheirRefNo As String
        Dim IteratorMax As Integer
        Dim Msg As String
        Dim CMRefundEntryMsg As String
        Dim CMQueryGetLinked As Boolean
        Dim lmyName As String
        Dim LookUpDate As String
        Dim CMQueryGetLines As Boolean
        Try
            CMRefundEntryMsg = "Do CM Refund Entered TxnID=" & myBaseTxnId & " PONo=" & CMPostPONo
            CommonM.fnDebug(CMRefundEntryMsg, 5)
            ' An empty LookUpDate goes to the query when days-back is zero. Otherwise, with
            ' days-back 30, it is today minus 30 days as DateTime.ToString text.
            LookUpDate = ""
            If nudCreditLookDaysBack.Value > 0 Then
                Dim XX As DateTime = DateAdd(DateInterval.Day, -nudCreditLookDaysBack.Value, Today)
                LookUpDate = XX.ToString
            End If
            IteratorMax = 500
            ' TryParse leaves xInt at 0 on failure, so the 500 default only holds when the
            ' settings text is not an integer.
            If Integer.TryParse(FormSettingsBase.txtIterationMax.Text, xInt) Then
                IteratorMax = xInt
            End If
            Dim TimeDiff As Long = DateDiff(DateInterval.Minute, qbCommon.Invoice4CustCMRefundDate, Now)
            ' AndAlso binds tighter than OrElse. A re-query happens when no collection exists,
            ' when the cached customer differs from TheName (compared in upper case), or when the
            ' freshness limit is positive and exceeded. For example, with a limit of 10 and a fill
            ' 12 minutes ago the query runs again, and with a limit of 0 the cache never ages out.
            If qbCommon.Invoice4CustCMRefundCol Is Nothing OrElse qbCommon.Invoice4CustCMRefundName <> TheName.ToUpper OrElse nudCreditLookGoodForMins.Value > 0 AndAlso TimeDiff > nudCreditLookGoodForMins.Value Then 'its over NN minutes do another

                CommonM.LabelUpdate(lblMsg, "Starting CM Invoice Query For " & TheName & " From " & LookUpDate, True, False, 5)
                ' CMQueryGetLines and CMQueryGetLinked are never assigned and so pass False. The
                ' results land in qbCommon.Invoice4CustCMRefundCol and are limited to unpaid
                ' invoices and at most IteratorMax iterations.
                QueryOk = qbCommon.InvoiceQuerySub(TheName, "", CMQueryGetLines, "", "", CMQueryGetLinked, LookUpDate, "", "", qbCommon.Invoice4CustCMRefundCol, Nothing, Nothing, "", "", "", "", "", "", "", True, qbCommon.InvoiceRet, True, True, IteratorMax, ENPaidStatus.psNotPaidOnly, True, 0, True, True, pOutReason)
                ' The cache name and time are stamped only on success, so a failed query is tried
                ' again on the next call.
                If QueryOk Then
                    qbCommon.Invoice4CustCMRefundName = TheName.ToUpper
                    qbCommon.Invoice4CustCMRefundDate = Now
                Else
                    xInt = xInt
                End If
            Else
                Msg = "Do CM Refund INvoice Query has collection For " & TheName
                CommonM.fnDebug(Msg, 5)
                QueryOk = True
            End If
            ' After the prompt, retB of 2 (MsgBoxResult.Cancel) jumps to XRet and returns False.
            ' Any other value goes to xIt and returns CMSOInvFnd as passed in.
            If QueryOk = False Then 'there was an error
                pOutReason = "Credit Memo PO # (" & CMPostPONo & ") Not found In QuickBooks so cannot be posted"
                Msg = "WARNING" & vbTab & InCntWorkingOn & vbTab & myName & vbTab & pOutReason
                Dim WarningLogMessage As String = Msg
                DoErrorsNoReturnCancelStop(pOutReason, WarningLogMessage, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, MsgBoxResult.No, False, False, True, False, Nothing)
                If retB <> 2 Then
                    GoTo xIt
                Else
                    GoTo XRet
                End If
            End If
            If qbCommon.Invoice4CustCMRefundCol IsNot Nothing Then
                ' An empty result uses the same prompt and the same retB routing as a failed
                ' query.
                If qbCommon.Invoice4CustCMRefundCol.Count = 0 Then
                    pOutReason = "Credit Memo PO # (" & CMPostPONo & ") was Not found In QuickBooks so cannot be posted"
                    Dim yMsg As String = "WARNING" & vbTab & InCntWorkingOn & vbTab & myName & vbTab & pOutReason
                    Dim WarningLogMessage As String = yMsg
                    DoErrorsNoReturnCancelStop(pOutReason, WarningLogMessage, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, MsgBoxResult.No, False, False, True, False, Nothing)
                    If retB <> 2 Then
                        GoTo xIt
                    Else
                        GoTo XRet
                    End If
                ElseIf qbCommon.Invoice4CustCMRefundCol.Count < 1 Then
                    pOutReason = "Credit Memo PO # (" & CMPostPONo & ") multiples were found In QuickBooks so cannot be posted"
                    Dim yMsg As String = "WARNING" & vbTab & InCntWorkingOn & vbTab & myName & vbTab & pOutReason
                    Dim WarningLogMessage As String = yMsg
                    DoErrorsNoReturnCancelStop(pOutReason, WarningLogMessage, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, MsgBoxResult.No, False, False, True, False, Nothing)

                ElseIf qbCommon.Invoice4CustCMRefundCol.Count > 0 Then
                    'this is the offset if they guessed the wrong CM its just do first not cancel out then manual instead
                    'was stopping for refund credit memo if no name match but other stuff only last name match was fine
                    For Each xRet As IInvoiceRet In qbCommon.Invoice4CustCMRefundCol
                        Dim xMyName As String = xRet.CustomerRef.FullName.GetValue.ToUpper
                        Dim PONumRet As IQBStringType = xRet.PONumber
                        qbCommon.QBGetVal(PONumRet, TheirRefNo, False, False, True)
                        ' Both customer names are upper-cased, while TheirRefNo is compared as
                        ' QBGetVal returned it against an upper-cased CMPostPONo.
                        If xMyName = TheName.ToUpper AndAlso TheirRefNo = CMPostPONo.ToUpper Then
                            ' The TxnID is stored before the balance checks, so the caller gets
                            ' this invoice's ID even when the zero-balance branch rejects it.
                            myBaseTxnId = xRet.TxnID.GetValue
                            D = xRet.BalanceRemaining.GetValue
                            ' Val reads only the leading numeric part of myAmtStr. For a credit of
                            ' "150.00" against a balance of 100, D2 is 50.
                            D2 = Val(myAmtStr) - D
                            ' With the balance option on, an invoice with no balance is logged as
                            ' INFO and the loop ends without setting CMSOInvFnd.
                            If D = 0.0# AndAlso chkCreditLookUseBalanceAmt.Checked Then
                                Msg = "INFO" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & "there is no outstanding amount, cannot be posted to invoice amount=" & myAmtStr
                                Dim FlagsAdded As Boolean = False
                                WriteLog(Msg, FlagsAdded, False, "", "", "", "", "", "", "added", "")
                                Exit For
                            ElseIf D2 > 0.0# AndAlso chkCreditLookUseBalanceAmt.Checked Then
                                lmyName = "INFO" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & "Outstanding amount (" & D.ToString(qbCommon.FormatAmt) & ") Is less than credit amount (" & myAmtStr & ") remaining credit Of " & D2.ToString(qbCommon.FormatAmt)
                                Dim FlagsAdded As Boolean = False
                                WriteLog(lmyName, FlagsAdded, False, "", "", "", "", "", "", "added", "")
                                myAmtStr = xRet.BalanceRemaining.GetAsString
                            End If
                            CMSOInvFnd = True
                            Exit For
                        End If
                    Next
                    xInt = xInt
                End If
            End If
xIt:
            retval = CMSOInvFnd
        Catch ex As Exception
            ' The reason combines the Err number, the message, any inner message and the stack
            ' trace. Execution then falls through to XRet, so the function returns whatever retval
            ' held, which is False unless the throw came after xIt.
            pOutReason = "Do CM Refund Invoice Queryy Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then
                pOutReason = pOutReason & " " & ex.InnerException.Message
            End If
            If ex.StackTrace IsNot Nothing Then
                pOutReason = pOutReason & " " & ex.StackTrace.ToString
            End If
            If MyTesting Then Stop
            Msg = "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason
            Dim WarningLogMessage As String = Msg
            DoErrorsNoReturn(pOutReason, WarningLogMessage, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, MsgBoxResult.No, False, False, True, False, Nothing)
        End Try
XRet:
        ' Every path, including exceptions, ends with this debug line showing the result, the
        ' reason, the TxnID and the PO.
        Msg = "Do CM Refund Exit " & retval & " " & pOutReason & " TxnID=" & myBaseTxnId & " PONo=" & CMPostPONo
        CommonM.fnDebug(Msg, 5)

        If Not retval Then
            xInt = xInt
        End If
        Return retval
    End Function

    ''' <summary>
    ''' Returns True only when the credit memo request is sent successfully. The ByRef line
    ''' parameters are reused as loop cursors, so afterwards they hold the last invoice line
    ''' visited.
    ''' </summary>
    Public Function DoCreditMemoFrom(ByRef myName As String, ByRef myRefNo As String, ByRef myRet As IInvoiceRet, ByRef myOrLineRetList As IORInvoiceLineRetList, ByRef myORLineRet As IORInvoiceLineRet, ByRef myLineRet As IInvoiceLineRet, ByRef myLineGroupRet As IInvoiceLineGroupRet, ByRef myInvoiceTxnID As String, ByRef myAmtStr As String, ByRef myCMTxnID As String, Optional ByRef pOutReason As String = "") As Boolean
        Dim retval As Boolean
        Dim xInt As Integer = 0
        Dim InTxnCMId As String
        Dim lCMTxnID As String
        ' Reading myRet.ORInvoiceLineRetList.Count happens before the error handler is set, so a
        ' Nothing myRet raises an exception to the caller.
        Dim xCount As Short = myRet.ORInvoiceLineRetList.Count
        ' Any later runtime error jumps to whoops. The function then ends and returns retval,
        ' which is False unless it was already set.
        On Error GoTo whoops
        ' The credit memo header is started for myName with every other field left blank. If that
        ' fails, nothing else runs and False is returned.
        If qbCommon.CreditMemoAddSub(myName, "", "", "", "", "", "", "", "", "", "", "", Nothing, Nothing, "", "", "", "", "", "", False, "", "", "", Nothing, "") Then
            myOrLineRetList = myRet.ORInvoiceLineRetList
            ' An empty line list gives a last index of -1, so the loop is skipped and a memo with
            ' no lines is still sent.
            Dim xlIdx As Short = myOrLineRetList.Count - 1
            xCount = 0
            Do While xCount <= xlIdx
                myORLineRet = myOrLineRetList.GetAt(xCount)
                myLineRet = myORLineRet.InvoiceLineRet
                myLineGroupRet = myORLineRet.InvoiceLineGroupRet
                ' A single group line abandons the whole memo: the request built so far is never
                ' sent and False is returned.
                If myLineGroupRet IsNot Nothing Then
                    pOutReason = "Line Group Not Supported at this time"
                    GoTo XRet
                End If
                If myLineRet IsNot Nothing Then
                    Dim lItem As String
                    Dim lItemListId As String
                    qbCommon.QBGetValFN(myLineRet.ItemRef, lItem, False)
                    qbCommon.QBGetValListID(myLineRet.ItemRef, lItemListId)
                    Dim lLineAmt As Double
                    qbCommon.QBGetVal(myLineRet.Amount, lLineAmt, False, False, False)

                    ' Each item line gets its own invoice line amount, along with the same
                    ' myRefNo and myInvoiceTxnID.
                    If qbCommon.CreditMemoLineAddSubEInt("", "", "", lItem, lItemListId, "", lLineAmt.ToString(qbCommon.FormatAmt), "", True, "", "", "", "", "", "", "", "", False, "", "", "", False, "", Nothing, "", "", myRefNo, myInvoiceTxnID, False, "", pOutReason) Then
                        Dim lTemp As String
                        ' Class, description, site, rate, rate percent, Other1, Other2, service
                        ' date and unit of measure are copied one by one through lTemp onto
                        ' qbCommon.CreditMemoLineAdd.
                        qbCommon.QBGetVal(myLineRet.ClassRef, lTemp, False, False, False)
                        qbCommon.QBSetValFN(qbCommon.CreditMemoLineAdd.ClassRef, lTemp)
                        qbCommon.QBGetVal(myLineRet.Desc, lTemp, False, False, False)
                        qbCommon.QBSetVal(qbCommon.CreditMemoLineAdd.Desc, lTemp, False, False, False, "", True, "0.00", "")
                        ' The inventory site is read from myLineRet.
                        qbCommon.QBGetValFN(myLineRet.InventorySiteRef, lTemp, False)
                        qbCommon.QBSetVal(qbCommon.CreditMemoLineAdd.InventorySiteRef, lTemp, False, False, False, "", True, "0.00", "")
                        qbCommon.QBGetVal(myLineRet.ORRate.Rate, lTemp, False, False, False)
                        qbCommon.QBSetVal(qbCommon.CreditMemoLineAdd.ORRatePriceLevel.Rate, lTemp, False, False, False, "", True, "0.00", "")
                        qbCommon.QBGetVal(myLineRet.ORRate.RatePercent, lTemp, False, False, False)
                        qbCommon.QBSetVal(qbCommon.CreditMemoLineAdd.ORRatePriceLevel.RatePercent, lTemp, False, False, False, "", True, "0.00", "")
                        qbCommon.QBGetVal(myLineRet.Other1, lTemp, False, False, False)
                        qbCommon.QBSetVal(qbCommon.CreditMemoLineAdd.Other1, lTemp, False, False, False, "", True, "0.00", "")
                        qbCommon.QBGetVal(myLineRet.Other2, lTemp, False, False, False)
                        qbCommon.QBSetVal(qbCommon.CreditMemoLineAdd.Other2, lTemp, False, False, False, "", True, "0.00", "")
                        qbCommon.QBGetVal(myLineRet.ServiceDate, lTemp, False, False, False)
                        qbCommon.QBSetVal(qbCommon.CreditMemoLineAdd.ServiceDate, lTemp, False, False, False, "", True, "0.00", "")
                        qbCommon.QBGetVal(myLineRet.UnitOfMeasure, lTemp, False, False, False)
                        qbCommon.QBSetVal(qbCommon.CreditMemoLineAdd.UnitOfMeasure, lTemp, False, False, False, "", True, "0.00", "")
                        If myLineRet.DataExtRetList IsNot Nothing Then
                            Dim DataExtIdx As Short
                            Dim DataExtUB As Short = myLineRet.DataExtRetList.Count
                            Dim XLastDataExtIdx As Short = myLineRet.DataExtRetList.Count - 1
                            DataExtIdx = 0
                            ' Each custom field name and value pair on the invoice line becomes a
                            ' new DataExt entry on the credit memo line. The shared qbCommon
                            ' DataExt fields act as scratch and keep the last pair.
                            Do While DataExtIdx <= XLastDataExtIdx
                                qbCommon.DataExtRet = myLineRet.DataExtRetList.GetAt(DataExtIdx)
                                qbCommon.DataExtName = qbCommon.DataExtRet.DataExtName.GetValue
                                qbCommon.DataExtValue = qbCommon.DataExtRet.DataExtValue.GetValue
                                qbCommon.DataExtAdd = qbCommon.CreditMemoLineAdd.DataExtList.Append
                                qbCommon.DataExtAdd.DataExtName.SetValue(qbCommon.DataExtName)
                                qbCommon.DataExtAdd.DataExtValue.SetValue(qbCommon.DataExtValue)
                                DataExtIdx = DataExtIdx + 1
                            Loop
                        End If
                    Else
                        pOutReason = "Failed To add Credit Memo " & pOutReason
                        GoTo XRet
                    End If

                End If
                xCount = xCount + 1
            Loop
            InTxnCMId = "CreditMemoAPplyTO"
            ' myCMTxnID is passed to the request helper, but the TxnID logged afterwards is read
            ' from the response.
            If qbCommon.qbDoRequest(InTxnCMId, False, Nothing, Nothing, True, True, Nothing, False, Nothing, myCMTxnID, Nothing, False, "", "") Then
                ' The response detail is treated as the added credit memo. Its TxnID and myAmtStr
                ' are logged as TRNS Added.
                qbCommon.CreditMemoRet = qbCommon.Response.Detail
                lCMTxnID = qbCommon.CreditMemoRet.TxnID.GetValue
                DoWriteLog(myName, "", myAmtStr, "", "TRNS", lCMTxnID, qbCommon.CreditMemoRet, "Added", "")
                retval = True
            Else
                xInt = xInt
                pOutReason = "Credit Memo Add Failed "
            End If
        End If
XRet:
        Return retval
whoops:
        ' The error number and description are kept in Ern and Erd for the message.
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Do Credit Memo From Err=" & Ern & " " & Erd
        ' In testing mode, Resume retries the statement that failed after the Stop break.
        If MyTesting Then Stop : Resume
        ' Once the dialog returns, control reaches End Function and the function returns retval's
        ' current value.
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, True, False, True, False, Nothing)
    End Function

End Class
