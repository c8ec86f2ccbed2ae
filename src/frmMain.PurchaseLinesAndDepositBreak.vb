' Sends purchase and deposit transactions to QuickBooks through the QBFC request set, one line at
' a time, and resets state when a transaction ends. DoAccumByBreak replays the accumulated slots
' by loading each slot into the shared qbCommon fields and calling DoPurchaseTransAddLines or
' LineAdd. DoPurchaseTransAddLines reads item, quantity, cost, amount and description from those
' same qbCommon fields and picks the add routine from the form options. Each successful add
' increments aTransImporterM.iLineCntThisOrder. DoBreakDeposit sends the request only when that
' count is positive, then resets the count and the other per-transaction state. Across all three
' methods, retB = 2 signals that the run is cancelled or stopped.
Imports Interop.QBFC16
Imports TransImporter4.CommonM

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only after every accumulated slot has become a line and the accumulator arrays
    ''' are cleared. A failed line or a stop request jumps to L1, which leaves the result False and
    ''' the slots in place.
    ''' </summary>
    Private Function DoAccumByBreak(ByRef pAddObj As Object, ByRef myLineAdd As Object, Optional pInventorySite As String = "", Optional ByRef pOutReason As String = "") As Boolean
        ' called from Purchase Combine Non-Matching
        On Error GoTo L2

        Dim i As Integer

        Dim MyMsg = "Do Acccum By Break Entered "
        fnDebug(MyMsg, 5, False, True, True, False, False, False, 2000000, 0, "")

        ' AccumByNdx is the count of filled slots, so zero or less means there is nothing to
        ' replay.
        If aTransImporterM.AccumByNdx <= 0 Then pOutReason = "Ndx <=0" : GoTo L1
        If aTransImporterM.AccumByNameAR Is Nothing OrElse aTransImporterM.AccumByNameAR.Length < 1 Then pOutReason = "AR is empty" : GoTo L1

        ' The slots are zero-based, so a count of 3 visits slots 0, 1 and 2.
        Dim NdxM1 = aTransImporterM.AccumByNdx - 1

        For i = 0 To NdxM1
            ' A slot holds either one value or a customer and a value joined by a tab; "X<tab>Y"
            ' gives customer X and account or item Y.
            sAR = aTransImporterM.AccumByNameAR(i).Split(CChar(vbTab))

            ' The parallel flag decides whether the value is written to the account or to the
            ' item.
            If aTransImporterM.AccumByAccntBolAR(i) Then
                ' With no tab, the customer fields keep whatever an earlier slot or row left in
                ' them.
                If sAR.Length = 1 Then aTransImporterM.Accnt = sAR(0)
                If sAR.Length > 1 Then
                    aTransImporterM.Accnt = sAR(1)
                    qbCommon.CustomerNm = sAR(0)
                    qbCommon.CustNm = qbCommon.CustomerNm
                End If
            Else
                If sAR.Length = 1 Then qbCommon.Item = sAR(0)
                If sAR.Length > 1 Then qbCommon.Item = sAR(1) : qbCommon.CustomerNm = sAR(0) : qbCommon.CustNm = qbCommon.CustomerNm

            End If

            ' Cost, amount and quantity are reset on every pass so a zero in this slot does not
            ' inherit the previous slot's value; zeros are sent as empty strings.
            qbCommon.CostStr = ""
            If aTransImporterM.AccumByCostPriceAR(i) <> 0 Then qbCommon.CostStr = Format(aTransImporterM.AccumByCostPriceAR(i), qbCommon.FormatPrice)

            qbCommon.LineAmtStr = ""
            qbCommon.AmtStr = ""
            If Not aTransImporterM.AccumByAmtAR(i) = 0 Then
                ' The amount goes through implicit string conversion, while cost and quantity use
                ' FormatPrice and FormatQty.
                qbCommon.LineAmtStr = aTransImporterM.AccumByAmtAR(i)
                qbCommon.AmtStr = qbCommon.LineAmtStr
            End If

            qbCommon.QtyStr = ""
            If aTransImporterM.AccumByQtyAR(i) <> 0 Then qbCommon.QtyStr = Format(aTransImporterM.AccumByQtyAR(i), qbCommon.FormatQty)
            ' Stop is checked once per slot; retB = 2 is the shared cancel signal, and the
            ' function exits False without clearing the arrays.
            If aTransImporterM.bStop Then aTransImporterM.bStopIgnore = False : retB = 2 : GoTo L1

            ' Checks go through DoPurchaseTransAddLines with billable "N" and empty vendor and tax
            ' arguments; every other type uses LineAdd with only the customer.
            If aTransImporterM.DoingTrns = "Check" OrElse aTransImporterM.FormInternal.optTempCheck.Checked Then
                If Not DoPurchaseTransAddLines(pAddObj, "", "", "", myLineAdd, "", "", qbCommon.CustomerNm, "N", pInventorySite, pOutReason) Then
                    GoTo L1
                End If
            Else
                If Not LineAdd(qbCommon.CustomerNm, "", "", "", "", "", "", True, "", "", "", "", "", False, False, "", "", "", "", "", "", "", "", False, False, "", "", "", pOutReason) Then
                    GoTo L1
                End If
            End If

        Next i

        ' Reached only when every slot succeeded, so the next break starts from an empty
        ' accumulator.
        aTransImporterM.AccumByNdx = 0
        System.Array.Clear(aTransImporterM.AccumByNameAR, 0, aTransImporterM.AccumByNameAR.Length)
        System.Array.Clear(aTransImporterM.AccumByAccntBolAR, 0, aTransImporterM.AccumByAccntBolAR.Length)
        System.Array.Clear(aTransImporterM.AccumByAmtAR, 0, aTransImporterM.AccumByAmtAR.Length)
        System.Array.Clear(aTransImporterM.AccumByCostPriceAR, 0, aTransImporterM.AccumByCostPriceAR.Length)

        DoAccumByBreak = True

' The success and failure paths share this exit, which logs the result and the reason.
L1:
        MyMsg = "Do Accum By Break Exit " & DoAccumByBreak & " " & pOutReason
        fnDebug(MyMsg, 5, False, True, True, False, False, False, 2000000, 0, "")

        Exit Function

' In testing mode the handler stops and retries the failing statement; otherwise it reports
' CRITICAL with the row and resumes at L1, so the result stays False.
L2:
        Ern = Err.Number
        Erd = Err.Description
        pOutReason = "Do Accum By Break Err=" & Ern & " " & Erd & " " & WhereAT

        If MyTesting Then Stop : Resume

        pOutReason = pOutReason & vbCrLf & "row=" & InCntWorkingOn
        DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & aTransImporterM.TheName & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)

        Resume L1

    End Function

    ''' <summary>
    ''' Adds one line to the transaction under construction. A failed add that leaves retB other
    ''' than 2 still reaches CompleteTransLine and returns True, but it does not increment
    ''' iLineCntThisOrder.
    ''' </summary>
    Private Function DoPurchaseTransAddLines(ByRef MyAddObj As Object, ByRef MyVendor As String, ByRef MyTaxCode As String, ByRef myTaxAmt As String, ByRef MyLineAdd As Object, ByRef MfgNo As String, ByRef ShipTo As String, Optional ByVal pCust As String = "", Optional ByVal pBillableStr As String = "", Optional pInventorySite As String = "", Optional ByRef pOutReason As String = "") As Boolean

        ' The customer defaults to qbCommon.CustNm and is overridden by pCust when pCust is not
        ' empty.
        Dim CustNm As String = qbCommon.CustNm
        Dim myMsg As String


        Try
            myMsg = "Do Purchase Trans Add Lines Entered "
            fnDebug(myMsg, 5, False, True, True, False, False, False, 2000000, 0, "")
            'Returns False unless it completed the operation all the way to the end. That way Break Invoice won't count it.

            If pCust <> "" Then CustNm = pCust
            ' Resetting retB keeps a 2 left by an earlier call from sending this call straight to
            ' C2; the add routines may set it to 2 again.
            retB = 0

            Dim pBill As String = pBillableStr
            ' An empty billable value is looked up through GetIfThereEither using field index 59.
            If pBill = "" Then GetIfThereEither(pBill, 59, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")

            'prevent copying of Format Date
            If cboCol(51).Text <> "" Then aTransImporterM.TheNamePrev = ""

            'Purchase
            If ChksARs(5).Checked OrElse aTransImporterM.FormInternal.Chks(5).Checked Then
                ' The purchase-order line is added independently of the option chain below, so one
                ' call can add both a PO line and a receipt, bill or other line.
                QBTag = "PurchaseOrderLineAddRs"
                If Not qbCommon.PurchaseOrderLineAddSub(MyVendor, sTrnsDate, qbCommon.Item, qbCommon.QtyStr, qbCommon.CostStr, "", qbCommon.Desc, "", CustNm, "", MfgNo, MyTaxCode, myTaxAmt, Nothing, MyLineAdd, False, ShipTo, "", "", "", pOutReason) Then
                    'pOutReason set in called routine
                Else
                    aTransImporterM.iLineCntThisOrder = aTransImporterM.iLineCntThisOrder + 1
                End If
            End If

            '45, 52  	Item Receipt, Bill
            If aTransImporterM.FormInternal.optTempPurchaseNeither.Checked Then GoTo CompleteTransLine
            ' Unless the Neither option jumped past it, the first checked option in this chain
            ' selects exactly one transaction type.
            If aTransImporterM.FormInternal.optTempItemReceipt.Checked Then
                QBTag = "ItemReceiptAddRs"

                ' Item receipts use qbCommon.ItemReceiptAdd instead of MyAddObj and pass no memo
                ' and no billable value, but they do pass the inventory site.
                If Not qbCommon.PurchaseLineAddSub(qbCommon.ItemReceiptAdd, MyVendor, dtpTrnsDate, qbCommon.Item, qbCommon.QtyStr, qbCommon.CostStr, qbCommon.AmtStr, qbCommon.Desc, CustNm, ClassPurchaseLine, "", aTransImporterM.Accnt, MyTaxCode, myTaxAmt, Nothing, MyLineAdd, False, "", pInventorySite, "", pOutReason) Then
                    If retB = 2 Then GoTo C2
                Else
                    aTransImporterM.iLineCntThisOrder = aTransImporterM.iLineCntThisOrder + 1
                End If

            ElseIf aTransImporterM.FormInternal.optTempBill.Checked Then
                QBTag = "BillAddRs"

                'swap back sign from DoSpecials if needed ***
                If aTransImporterM.DynaSwitchSignBol Then
                    ' The amount falls back to the cost when empty before being negated; AmtStr ""
                    ' with CostStr "12.50" becomes -12.50 in FormatAmt.
                    If qbCommon.AmtStr = "" AndAlso Not qbCommon.CostStr = "" Then qbCommon.AmtStr = qbCommon.CostStr
                    D = -ValDecSymFun(qbCommon.AmtStr, "")
                    qbCommon.AmtStr = D.ToString(qbCommon.FormatAmt)
                End If

                ' Bills pass the memo, the billable value and the inventory site.
                If Not qbCommon.PurchaseLineAddSub(MyAddObj, MyVendor, dtpTrnsDate, qbCommon.Item, qbCommon.QtyStr, qbCommon.CostStr, qbCommon.AmtStr, qbCommon.Desc, CustNm, ClassPurchaseLine, aTransImporterM.Memo, aTransImporterM.Accnt, MyTaxCode, myTaxAmt, Nothing, MyLineAdd, False, pBill, pInventorySite, "", pOutReason) Then
                    If retB = 2 Then GoTo C2
                Else
                    aTransImporterM.iLineCntThisOrder = aTransImporterM.iLineCntThisOrder + 1
                End If

            ElseIf aTransImporterM.FormInternal.optTempVendorCredit.Checked Then
                QBTag = "VendorCreditAddRs"
                ' Each value is made absolute and then reformatted when its format is set; QtyStr
                ' "-3" becomes "3" and is then formatted with FormatQty.
                If lstOptSettingsPro.GetItemChecked(13) Then 'Make trns positive (yes checked) 
                    If qbCommon.QtyStr <> "" Then qbCommon.QtyStr = Math.Abs(FixVal(qbCommon.QtyStr, False, True))
                    If qbCommon.QtyStr <> "" Then If qbCommon.FormatQty <> "" Then qbCommon.QtyStr = Format(ValDecSymFun(qbCommon.QtyStr, ""), qbCommon.FormatQty)
                    If qbCommon.CostStr <> "" Then qbCommon.CostStr = Math.Abs(FixVal(qbCommon.CostStr, False, True))
                    If qbCommon.CostStr <> "" Then If qbCommon.FormatCost <> "" Then qbCommon.CostStr = Format(ValDecSymFun(qbCommon.CostStr, ""), qbCommon.FormatCost)
                    If qbCommon.AmtStr <> "" Then qbCommon.AmtStr = Math.Abs(FixVal(qbCommon.AmtStr, False, True))
                    If qbCommon.AmtStr <> "" Then If qbCommon.FormatAmt <> "" Then qbCommon.AmtStr = Format(ValDecSymFun(qbCommon.AmtStr, ""), qbCommon.FormatAmt)
                End If

                'swap back sign from DoSpecials if needed ***
                If aTransImporterM.DynaSwitchSignBol Then
                    If qbCommon.AmtStr = "" AndAlso Not qbCommon.CostStr = "" Then qbCommon.AmtStr = qbCommon.CostStr
                    ' This step runs after the absolute-value step, so with both settings on, an
                    ' amount of -5 becomes 5 and then -5.
                    D = -ValDecSymFun(qbCommon.AmtStr, "")
                    qbCommon.AmtStr = D.ToString(qbCommon.FormatAmt)
                End If

                ' Vendor credits pass no billable value and no inventory site.
                If Not qbCommon.PurchaseLineAddSub(MyAddObj, MyVendor, dtpTrnsDate, qbCommon.Item, qbCommon.QtyStr, qbCommon.CostStr, qbCommon.AmtStr, qbCommon.Desc, CustNm, ClassPurchaseLine, aTransImporterM.Memo, aTransImporterM.Accnt, MyTaxCode, myTaxAmt, Nothing, MyLineAdd, False, "", "", "", pOutReason) Then
                    If retB = 2 Then GoTo C2
                Else
                    aTransImporterM.iLineCntThisOrder = aTransImporterM.iLineCntThisOrder + 1
                End If

            ElseIf aTransImporterM.FormInternal.optTempCheck.Checked Then
                QBTag = "CheckAddRs"

                ' Checks pass the billable value but no inventory site.
                If Not qbCommon.PurchaseLineAddSub(MyAddObj, MyVendor, dtpTrnsDate, qbCommon.Item, qbCommon.QtyStr, qbCommon.CostStr, qbCommon.AmtStr, qbCommon.Desc, CustNm, ClassPurchaseLine, aTransImporterM.Memo, aTransImporterM.Accnt, MyTaxCode, myTaxAmt, Nothing, MyLineAdd, False, pBill, "", "", pOutReason) Then
                    If retB = 2 Then GoTo C2
                Else
                    aTransImporterM.iLineCntThisOrder = aTransImporterM.iLineCntThisOrder + 1
                End If
            ElseIf aTransImporterM.FormInternal.optTempBillPaymentCheck.Checked Then
                QBTag = "BillPmtAddRs"

                ' Bill payments bypass the line-add routines; DoBillPMT builds them and returns
                ' only a reason.
                B2 = DoBillPMT(pOutReason)
                If B2 Then
                    aTransImporterM.iLineCntThisOrder = aTransImporterM.iLineCntThisOrder + 1
                Else
                    If retB = 2 Then GoTo C2
                End If
            Else
                ' No recognised option is checked, so the call reports CRITICAL, sets retB = 2 and
                ' leaves through C2 with False.
                DoErrorsNoReturn("Invalid Trns option ", "CRITICAL", "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                retB = 2
                pOutReason = "Invalid Trans option"
                GoTo C2
            End If
CompleteTransLine:
            DoPurchaseTransAddLines = True

        Catch ex As Exception
            Ern = Err.Number
            Erd = ex.Message
            pOutReason = "Do Purchase Trans Add Lines Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then pOutReason = pOutReason & " " & ex.InnerException.Message
            Strings.Right(ex.StackTrace, 20)
            If MyTesting Then Stop
            DoErrorsNoReturn(pOutReason, "ERROR" & vbTab & InCntWorkingOn & vbTab & aTransImporterM.TheName & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)

        End Try

' Both the retB = 2 jumps and the normal end of the Try arrive here to log the outcome.
C2:
        WhereAT = "DPT Complete"
        myMsg = "Do Purchase Trans Add Lines Exit " & DoPurchaseTransAddLines & " " & pOutReason
        fnDebug(myMsg, 5, False, True, True, False, False, False, 2000000, 0, "")

    End Function

    ''' <summary>
    ''' Called at a transaction break. Returns True on the normal path; a cancel, the trial limit or
    ''' an error returns False.
    ''' </summary>
    Private Function DoBreakDeposit(ByRef pRequestMsgSet As IMsgSetRequest) As Boolean

        Const cFn As String = "Do Break Deposit"

        On Error GoTo L1

        retB = 0

        ' Only a request XML longer than MinReqSize is treated as holding a transaction.
        CommonM.L = Len(qbCommon.RequestMsgSet.ToXMLString)
        If Len(qbCommon.RequestMsgSet.ToXMLString) > qbCommon.MinReqSize Then
            ' When a request was built but no lines were counted, the call warns and zeroes the
            ' running total. A cancel exits; otherwise the send below is skipped because the count
            ' is 0.
            If aTransImporterM.iLineCntThisOrder = 0 Then
                Msg = "Skipping Deposit transaction with no lines for " & qbCommon.CustomerNm & ", row=" & InCntWorkingOn
                DoErrorsNoReturnCancelStop(Msg, "WARNING" & vbTab & InCntWorkingOn & vbTab & qbCommon.CustomerNm & Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                aTransImporterM.RPTotalSoFarDbl = 0 'prevent writing amts back to DB and screw up error trapper for depositing orders with no GrandTotals populated
                If retB = 2 Then lblMsg.Text = "Import Canceled (DST2770X)" : Exit Function
            End If
        End If

        Dim pAppend As Boolean
        DoSpecials(pAppend)

        ' With itrnNdx at 0, each array is recreated with 11 slots (indexes 0 to 10).
        aTransImporterM.itrnNdx = 0
        ReDim aTransImporterM.TrnsNoAR(aTransImporterM.itrnNdx + 10)
        ReDim qbCommon.TxnIDAR(aTransImporterM.itrnNdx + 10)
        ReDim aTransImporterM.dTrnsAmtAR(aTransImporterM.itrnNdx + 10)
        ReDim aTransImporterM.TrnsARAccntFromInvAR(aTransImporterM.itrnNdx + 10)
        ReDim aTransImporterM.TrnsBalAmtAR(aTransImporterM.itrnNdx + 10)

        CommonM.L = Len(qbCommon.RequestMsgSet.ToXMLString)

        ' Sending requires three things: a request above the minimum size, an order that is not
        ' skipped, and at least one counted line.
        If Len(qbCommon.RequestMsgSet.ToXMLString) > qbCommon.MinReqSize And Not bSkipOrder And Not aTransImporterM.iLineCntThisOrder <= 0 Then
            aTransImporterM.ThisTransRet = Nothing
            ' ThisTransRet is cleared so later steps cannot see the previous transaction's
            ' response; a tax failure aborts only on retB = 2.
            If Not GetCustTaxInfoAndSetTransTaxItem(aTransImporterM.TheName, qbCommon.TrnsAdd, "", "") Then
                If retB = 2 Then Exit Function
            End If

            Dim success As Boolean
            ' QBTag, set by the last line added, labels the request.
            success = qbCommon.qbDoRequest(QBTag & " XML", False, Nothing, Nothing, True, True, Nothing, True, Nothing, Nothing, Nothing, False, "", "")

            ' After the send, the transaction arrays shrink to 6 slots (indexes 0 to 5).
            aTransImporterM.itrnNdx = 0
            ReDim aTransImporterM.TrnsNoAR(5)
            ReDim aTransImporterM.TrnsIDAR(5)
            ReDim aTransImporterM.TrnsBalAmtAR(5)
            ReDim aTransImporterM.TrnsDateAR(5)
            ReDim aTransImporterM.TrnsXNdxAR(5)

            ' The counter increments after the request is already sent, so with a limit of 10 the
            ' eleventh transaction is sent and then the run stops. A limit of 0 or less means no
            ' limit.
            If thisPV = 1 Or thisPV = 2 Then

                FreeTransCnt = FreeTransCnt + 1
                If FreeTransCnt > pvTrialMaxAR(0) AndAlso pvTrialMaxAR(0) > 0 Then
                    lblMsg.Text = "Max Lite/Free/Trial Transactions reached "
                    MsgBox(lblMsg.Text)
                    retB = 2
                    Exit Function
                End If
            End If


            aTransImporterM.TaxItemPresentBol = False

            ' The total and the line count reset before success is checked, so a failed
            ' transaction carries neither into the next one.
            aTransImporterM.RPTotalSoFarDbl = 0 'this is just a doubler
            aTransImporterM.iLineCntThisOrder = 0


            If success = False Then
                If retB = 2 Then Exit Function
                ' When the send fails and the run is not cancelled, the row is written for redo if
                ' ChksARs(8) is checked.
                If ChksARs(8).Checked Then WriteRedo()
            Else
                ' On success the request is cleared, amounts are recorded from the responses, the
                ' response count is added to TheCountsAR(4), and the response detail is kept for
                ' the invoice payment and the log.
                qbCommon.RequestMsgSet.ClearRequests() 'set all request to nothing
                AddAmtsToArray(qbCommon.ResponseList, "")
                TheCountsAR(4) = TheCountsAR(4) + qbCommon.ResponseMsgSet.ResponseList.Count
                aTransImporterM.ThisTransRet = qbCommon.Response.Detail
                DoWriteLog("", "", "", "", "TRNS", "", Nothing, "Added", "")

                ' If the invoice payment is cancelled, control jumps to L51, skipping the
                ' cleared-status step and the clearing of pRequestMsgSet and WhichRequestMsgSet.
                If aTransImporterM.FormInternal.optTempInvoicePayment.Checked Then
                    If Not DoInvoicePayment(aTransImporterM.ThisTransRet, "") Then
                        If retB = 2 Then GoTo L51
                    End If
                End If

            End If

            ' When clearing is enabled and the cleared field is mapped (index above -1), a value
            ' of T, Y, X or 1 marks the transaction cleared by TxnID.
            If aTransImporterM.FormInternal.chkEnabledClearing.Checked And TheNdxAR(pgmFCleared) > -1 Then
                Dim ClrRetObj As Object = qbCommon.Response.Detail
                Dim ClrStr As String
                GetFldIfThere(ClrStr, pgmFCleared, True, 0)
                If ClrStr = "T" Or ClrStr = "Y" Or ClrStr = "X" Or ClrStr = "1" Then
                    If Not qbCommon.DoClearedStatus(qbCommon.TxnID, ClrRetObj, "", ENClearedStatus.csCleared) Then

                    End If
                End If
            End If
            aTransImporterM.RPTotalSoFarDbl = 0
            qbCommon.RequestMsgSet.ClearRequests()

            ' All three request sets are emptied, and WhichRequestMsgSet is pointed back at
            ' RequestMsgSet so the next transaction builds there.
            pRequestMsgSet.ClearRequests()
            qbCommon.WhichRequestMsgSet.ClearRequests() 'set all request to nothing
            qbCommon.WhichRequestMsgSet = qbCommon.RequestMsgSet

        End If

L51:
        ' A skipped order has its requests discarded without ever being sent.
        If bSkipOrder Then
            qbCommon.RequestMsgSet.ClearRequests()
            pRequestMsgSet.ClearRequests()
            qbCommon.WhichRequestMsgSet.ClearRequests() 'set all request to nothing
            qbCommon.WhichRequestMsgSet = qbCommon.RequestMsgSet
        End If

        aTransImporterM.RPTotalSoFarDbl = 0 'yes, set it again


        ' bDoHdr = True makes the next row start a new header; the skip flags and the duplicate
        ' check are reset for each transaction.
        aTransImporterM.bDoHdr = True

        bSkipOrder = False
        CommonM.bSkipLine = False
        SkipSPLs = False
        aTransImporterM.DupOrderChecked = False
        saveNdx = 0 'prevent subsequent transactions in this run from viewing even this save info
        ' saveAR is recreated with 21 slots (indexes 0 to 20).
        ReDim saveAR(saveNdx + 20)
        aTransImporterM.UsePaymentARAccnt = ""
        Return True
' In testing mode the handler stops and retries; otherwise it reports CRITICAL and falls to End
' Function, returning False.
L1:
        Ern = Err.Number
        Erd = Err.Description
        Msg = cFn & " Err=" & Ern & " " & Erd
        If MyTesting Then Stop : Resume
        Msg = Msg & vbCrLf & "row=" & InCntWorkingOn

        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
    End Function

End Class
