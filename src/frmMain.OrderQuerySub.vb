' Looks up one transaction by reference number, with its kind (invoice, sales receipt, sales
' order, estimate, bill, vendor credit, check or purchase order) chosen by whichever option on
' FormInternal is checked. When cached transaction reporting is enabled, most kinds are resolved
' from the CacheTransRptAR cache. Otherwise a type-specific query routine runs and leaves its
' result in a shared Ret object, which becomes pOutObj. Name, date and amount are then read from
' that object, or from the cache row index y. The Boolean result reports whether a match was
' found, and the error handler at the end also serves as the single exit path.
Option Strict Off
Option Explicit On

Imports Interop.QBFC16

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Public"
    ''' <summary>
    ''' The caller must check the return value before using the outputs. The by-reference outputs
    ''' are cleared first, so a failed lookup returns blanks. pOutReason receives the query
    ''' routines' reason text where they accept it.
    ''' </summary>
    Public Function OrderQuerySub(ByRef pNo As String,
                                  ByRef pOutObj As Object,
                                  ByRef pOutTypeStr As String,
                                  ByRef pOutDate As String,
                                  ByRef pOutName As String,
                                  ByRef pOutAmt As String,
                                  Optional ByRef pColTrns As Collection = Nothing,
                                  Optional ByRef pOutReason As String = "") As Boolean
        Dim GrossStr As String
        Dim TaxStr As String
        Dim Tax1Str As String
        Dim Tax2Str As String
        Dim SS As String
        Dim xxx As Integer
        Dim y As Integer
        GrossStr = ""
        TaxStr = ""
        Tax1Str = ""
        Tax2Str = ""
        On Error GoTo Err_Renamed
        ' Clears retB so the test after the dialog below reads the answer from this call only, not
        ' one left over from an earlier prompt.
        retB = 0
        pOutReason = ""
        SS = "Order Query Sub Entered " & pNo
        fnDebug(SS, 5, False, True, True, False, False, False, 2000000, 0, "")
        OrderQuerySub = False
        pOutObj = Nothing
        pOutTypeStr = ""
        pOutDate = ""
        pOutName = ""
        pOutAmt = ""
        If pNo = "" Then
            Msg = "Order Query for refno = nil is not allowed"
            DoErrorsNoReturnStd(Msg, "INFO", "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel, 7, False, False, True, 1, False, Nothing)
            ' A retB of 2 after the dialog marks the user's terminate choice. Every answer still
            ' leaves with False.
            If retB = 2 Then
                lblMsg.Text = "Operation Terminated (OOS1293)"
            End If
            GoTo EXITHERE
        End If

        If FormInternal.optTempInvoice.Checked Or FormInternal.optTempInvoicePayment.Checked Then
            pOutTypeStr = "I"
            Ern = 0
            Erd = ""
            On Error Resume Next
            ' Probes whether the cache array has been dimensioned. UBound on an unallocated array
            ' raises an error, which Resume Next turns into a non-zero Ern, so the live invoice
            ' query is used instead of the cache.
            xxx = UBound(CacheTransRptAR, 1)
            Ern = Err.Number
            Erd = Err.Description
            On Error GoTo Err_Renamed
            If FormSettingsBase.chkCacheTransReportEnabled.Checked And Ern = 0 Then
                ' A cache hit fills pOutAmt and sets y to the matching row. pOutObj stays Nothing,
                ' and that is how the cached result is recognised after the branches.
                OrderQuerySub = CacheTransRefLookUP(pNo, "Invoice", pOutAmt,
                                                    y, False)
            Else
                OrderQuerySub = InvoiceQuerySub("", pNo, True, "", "", True, "", "", "",
                                                pColTrns, Nothing, Nothing, "", "", "", "", "", "", "",
                                                False, Nothing, True, True,
                                                500, "", False, 0, True, True, pOutReason)
                If OrderQuerySub = False Then GoTo EXITHERE
                ' InvoiceQuerySub publishes its match through the shared InvoiceRet, so this line
                ' must run straight after the query succeeds.
                pOutObj = InvoiceRet
            End If
        ElseIf FormInternal.optTempSalesReceipt.Checked Then
            pOutTypeStr = "SR"
            If FormSettingsBase.chkCacheTransReportEnabled.Checked Then
                OrderQuerySub = CacheTransRefLookUP(pNo, "Sales Receipt", pOutAmt, y, False)
            Else
                OrderQuerySub = SalesReceiptQuerySub("", pNo, True, "", "",
                                                     True, "", "", "", "", "", "", "", "", pColTrns, Nothing, Nothing, "", Nothing, pOutReason)
                If OrderQuerySub = False Then GoTo EXITHERE
                pOutObj = SalesReceiptRet
            End If
        ElseIf FormInternal.optTempSalesOrder.Checked Then
            pOutTypeStr = "SO"
            If FormSettingsBase.chkCacheTransReportEnabled.Checked Then
                OrderQuerySub = CacheTransRefLookUP(pNo, "Sales Order", pOutAmt, y, False)
            Else
                OrderQuerySub = SalesOrderQuerySub("", pNo, True, "", "",
                                                   Nothing, True, "", "", "", "", "", Nothing, Nothing,
                                                   "", Nothing, "", Nothing,
                                                   True, 500, False, "", "", "", "")
                If OrderQuerySub = False Then GoTo EXITHERE
                pOutObj = SalesOrderRet
            End If
        ElseIf FormInternal.optTempEstimate.Checked Then
            pOutTypeStr = "E"
            If FormSettingsBase.chkCacheTransReportEnabled.Checked Then
                OrderQuerySub = CacheTransRefLookUP(pNo, "Estimate", pOutAmt, y, False)
            Else
                OrderQuerySub = EstimateQuerySub("", pNo, True, "", "",
                                                 True, "", "", "", pColTrns,
                                                 Nothing, pOutReason)
                If OrderQuerySub = False Then GoTo EXITHERE
                pOutObj = EstimateRet
            End If
        ElseIf FormInternal.optTempBill.Checked Then
            pOutTypeStr = "B"
            If FormSettingsBase.chkCacheTransReportEnabled.Checked Then
                OrderQuerySub = CacheTransRefLookUP(pNo, "Bill", pOutAmt, y, False)
            Else
                Call fnDebug("Order Query Sub, calling Bill Query sub No==" & pNo, 5, False, True, True, False, False, False, 2000000, 0, "")
                OrderQuerySub = BillQuerySub("", pNo, "", "", "", "", "", False, True,
                                             True, 200, True, "", ENPaidStatus.psAll, False, Nothing,
                                             False, True, "VOID:", pOutReason)
                If OrderQuerySub = False Then GoTo EXITHERE
                pOutObj = BillRet
                ' For bills, the shared BillCollection is also handed back through pColTrns,
                ' replacing whatever collection the caller passed.
                pColTrns = BillCollection
            End If
        ElseIf FormInternal.optTempItemReceipt.Checked Then
            pOutTypeStr = "I"
        ElseIf FormInternal.optTempVendorCredit.Checked Then
            pOutTypeStr = "V"
            If FormSettingsBase.chkCacheTransReportEnabled.Checked Then
                OrderQuerySub = CacheTransRefLookUP(pNo, "Vendor Credit", pOutAmt, y, False)
            Else
                OrderQuerySub = VendorCreditQuerySub("", pNo, "", "", False, "", pColTrns,
                                                     Nothing, "", Nothing, True, True, 500)
                If OrderQuerySub = False Then GoTo EXITHERE
                pOutObj = VendorCreditRet
            End If
        ElseIf FormInternal.optTempCheck.Checked Then
            ' Checks never go through the cache, and pOutTypeStr is left blank for them.
            OrderQuerySub = CheckQuerySub("", pNo,
                                      True, "",
                                      False, True,
                                      "", "", "", "", "", "", "",
                                      "", "", "", pColTrns,
                                      Nothing, Nothing, Nothing, "", "", Nothing, pOutReason)
            If OrderQuerySub = False Then GoTo EXITHERE
            pOutObj = CheckRet

        ElseIf ChksARs(5).Checked Then
            xxx = xxx
            ' Purchase orders are matched through ChksARs(5) rather than a FormInternal option.
            ' The first item the query adds to pColTrns is taken as the result.
            OrderQuerySub = PurchaseOrderQuerySub("", pNo,
                                                  "", "", "", "",
                                                  False, True,
                                                  "", "", "", "0",
                                                  Nothing, pColTrns,
                                                  True, pOutReason)
            If OrderQuerySub = False Then GoTo EXITHERE
            pOutObj = pColTrns.Item(1)
        End If

        If OrderQuerySub = False Then GoTo EXITHERE
        ' Nothing here means the cache path was taken. Name and date come from cache row y, and
        ' pOutAmt was already set by the lookup.
        If pOutObj Is Nothing Then
            If y > -1 Then
                pOutName = CacheTransRptAR(y, CacheTransRptNameCol)
                pOutDate = CacheTransRptAR(y, CacheTransRptDateCol)
                GoTo EXITHERE
            End If
            GoTo EXITHERE
        End If

        ' The Ret objects are late bound. A type without CustomerRef raises error 438, which the
        ' handler resumes past, leaving pOutName blank so that the vendor name is tried next.
        If FormInternal.optTempCheck.Checked = False Then
            QBGetVal(pOutObj.CustomerRef.FullName, pOutName, False, False, False)
            If pOutName = "" Then
                QBGetVal(pOutObj.VendorRef.FullName, pOutName, False, False, False)
            End If
        Else
            ' For checks, the name is read from the payee on CheckRet.
            QBGetValFN(CheckRet.PayeeEntityRef, pOutName, False)
        End If
        pOutDate = pOutObj.TxnDate.getValue
        GrossStr = ""
        TaxStr = ""
        Tax1Str = ""
        Tax2Str = ""
        'Subtotal SalesTaxtotal tax1total tax2total
        On Error Resume Next
        GrossStr = pOutObj.Subtotal.getValue
        TaxStr = pOutObj.SalesTaxTotal.getValue
        Tax1Str = pOutObj.tax1total.getValue
        Tax2Str = pOutObj.tax2total.getValue
        On Error GoTo Err_Renamed
        ' Sums all four totals and rounds to cents. For example, a subtotal of 100 and sales tax
        ' of 8.25, with the other two totals read as zero, gives 108.25, formatted as "108.25".
        D = System.Math.Round(CDbl(ValDecSymFun(GrossStr, "")) + CDbl(ValDecSymFun(TaxStr, "")) + CDbl(ValDecSymFun(Tax1Str, "")) + CDbl(ValDecSymFun(Tax2Str, "")), 2)
        pOutAmt = Format(D, "0.00")

' Every early exit comes through here, so each call logs its outcome and reason once.
EXITHERE:
        Call fnDebug("Order Query Sub Exit  " & OrderQuerySub & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")

        Exit Function
Err_Renamed:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Order Querry Sub Err=" & CStr(Ern) & " " & Erd
        ' Error 438 (member not supported) comes from late-bound reads on transaction types
        ' lacking a property. Resume Next skips just that statement.
        If Ern = 438 Then Resume Next
        ' In testing mode, execution stops in the debugger and then retries the failing statement.
        If MyTesting Then Stop : Resume
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        ' After the message, the function exits with whatever OrderQuerySub already held. An error
        ' after a successful query can therefore return True with only some outputs filled.
        Resume EXITHERE
    End Function
#End Region
End Class
