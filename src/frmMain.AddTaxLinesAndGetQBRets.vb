' Handles sales tax when importing a transaction into QuickBooks, and reads totals back from the
' transaction QuickBooks returns. AddTaxLines adds this record's tax value to the running total in
' TaxesM at ThisTaxNdx. Depending on the form's tax options, it picks a tax item and code and may
' add the tax as a line through LineAdd. It then writes the customer tax code and tax item onto
' the transaction add object. GetQBRets keeps a specific ret object in a typed variable chosen by
' its type name, then fills the shared subtotal, tax and amount values, each as a Double and as a
' "0.00" string.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class frmMain
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Returns True on every normal path except when pTransAddObj is Nothing at the end. An invalid
    ''' tax value also returns True, but skips setting the tax refs. An error that is not resumed
    ''' returns False, because the handler ends without a Return. bGoodAll and bGood are written
    ''' back to the caller.
    ''' </summary>
    Public Function AddTaxLines(ByRef pTransAddObj As Object, ByRef bGoodAll As Boolean, ByRef bGood As Boolean, ByRef pFlds() As String) As Boolean
        '
        ' Add taxes to the transaction
        '
        Dim iCnt As Integer
        Dim UseNumLines As Integer
        Dim iTot As Integer
        Dim iOther As Integer
        Dim iWork As Integer
        Dim TxnSegLen As Integer
        Dim UseObject As Object
        Dim dLineCalcAmtDbl As Double
        Dim i As Integer
        Dim tx As String
        Dim TaxFld As String = ""

        Const MySub As String = "AddLineCustomer"
        On Error GoTo ERROR_HANDLER
        '
        Dim bGoodSegID As Boolean
        Dim bGoodSegVal As Boolean
        Dim bFoundFieldDef As Boolean
        '
        Const myMthd As String = "Do Trans Taxes Entered "
        CommonM.fnDebug(myMthd, 5)
        '
        Dim myMsg As String
        Dim myTitle As String
        Dim myButtons As MsgBoxStyle
        Dim myDefault As Short
        Dim myCancel As Boolean
        '
        Dim UseFlds() As String = CType(CommonM.VB6CopyArray(CommonM.Flds), String())
        '
        Dim TaxLineAttrName As String
        Dim TaxLineAttrValue As String
        Dim ErrMsg As String = ""
        Dim Ret As Boolean
        Dim saveWhere As String
        Dim UseLineTaxCode As String
        '
        UseFlds = CType(CommonM.VB6CopyArray(pFlds), String())
        '
        TaxesM.OrigTotalTaxDBLAR(TaxesM.ThisTaxNdx) = TaxesM.TotalTaxDblAR(TaxesM.ThisTaxNdx)
        '
        Dim MyOutReason As String
        Dim StoreDefAttName As String
        Dim StoreDefAttValue As String
        Dim ProcessingTaxThis As Boolean
        '
        ProcessingTaxThis = True
        '
        ' check to see if user does NOT want to do tax at this point in time
        '
        If qbCommon.PaySalesTax < 0 And Not qbCommon.DoingQBOE Then
            TaxesM.UseCustTaxItem = ""
            TaxesM.UseCustTaxCode = ""
            ProcessingTaxThis = True
        Else
            ' When the import is not doing sales tax, nothing here changes, and L3 writes whatever
            ' item and code TaxesM already holds.
            If Not aTransImporterM.DoSalesTax Then
                ProcessingTaxThis = True
            Else
                bGoodAll = True
                aTransImporterM.TheAmt = ""
                CommonM.fnDebug("Add Tax Lines  check line cnt=" & CStr(aTransImporterM.iLineCntThisOrder), 5)
                '
                '
                ' At this point all lines have been added
                ' Now add the Sales Tax to the transaction
                '
                qbCommon.AmtStr = ""
                ' Fetches into TaxFld the value that is added to the tax total below.
                CommonHeadingsM.GetIfThereEither(TaxFld, 62, False, Nothing, UseFlds, False, False, "", 0, True, -4, "", "")

                ' Accumulates across calls, e.g. a total of 3.50 plus TaxFld "1.25" gives 4.75.
                ' FixVal sets bGood to say whether TaxFld was numeric.
                TaxesM.TotalTaxDblAR(TaxesM.ThisTaxNdx) = TaxesM.TotalTaxDblAR(TaxesM.ThisTaxNdx) + CommonM.FixVal(TaxFld, bGood, False)
                CommonM.fnDebug("Add Tax Lines  Total Tax Dbl AR=" & CStr(TaxesM.TotalTaxDblAR(TaxesM.ThisTaxNdx)) & " + " & TaxFld & " bood=" & CStr(bGood), 5)

                If Not bGood Then bGoodAll = False
                ' A non-numeric tax value is reported, then jumps to L4, so no tax line or tax
                ' refs are set for this record.
                If Not bGoodAll Then
                    CommonM.Msg = "Invalid sales Tax - not numeric (val=" & TaxFld & "), rec#=" & CStr(CommonM.InCnt)
                    CommonM.DoErrorsNoReturn(CommonM.Msg, "ERROR" & vbTab & CStr(CommonM.InCntWorkingOn) & vbTab & CommonM.Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                    TaxFld = ""
                    GoTo L4
                End If
                '
                CommonM.WhereAT = "DTB - before sales tax"
                '
                ' Don't do sales tax IF $0
                '
                TaxesM.OrigTotalTaxDBLAR(TaxesM.ThisTaxNdx) = TaxesM.TotalTaxDblAR(TaxesM.ThisTaxNdx)
                ' Only a positive total selects a tax item. Zero or a negative total also fails
                ' every line-adding branch below.
                If TaxesM.TotalTaxDblAR(TaxesM.ThisTaxNdx) > 0.0# Then
                    ' When neither check-warning option is chosen, the item and code are resolved
                    ' here from the record, or from the form's defaults.
                    If Not aTransImporterM.FormSettings.optTaxLetQBCalculateCheckWarning.Checked AndAlso Not aTransImporterM.FormSettings.optTaxLetQBCalculateCheckNoWarning.Checked Then

                        '
                        ' get the Tax Item for this transaction
                        '
                        CommonHeadingsM.GetIfThereEither(tx, 65, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
                        '
                        If tx = "" Then
                            ' With no item in the record, the form's tax item is used and the code
                            ' passed on is empty.
                            tx = aTransImporterM.FormSettings.cboTaxItem.Text
                            UseLineTaxCode = ""
                        End If
                        TaxesM.UseCustTaxItem = tx
                        ' The return value does not change the flow. The code then held in
                        ' UseLineTaxCode becomes the customer tax code.
                        If Not TaxesM.DoTransSalesTaxBy(pTransAddObj, tx, UseLineTaxCode, True, False, "", ErrMsg) Then i = i
                        TaxesM.UseCustTaxCode = UseLineTaxCode
                        ' An item with no code falls back to the default taxable code, so a named
                        ' tax item always has a code to go with it.
                        If TaxesM.UseCustTaxCode = "" And tx <> "" Then TaxesM.UseCustTaxCode = qbCommon.DefaultTaxableSalesTaxCode
                        TaxFld = TaxesM.UseCustTaxCode
                        TaxesM.UseCustTaxItem = tx
                        TaxesM.UseTaxItemNOTUSED = TaxesM.UseCustTaxItem
                    End If
                End If
                ' Tax lines are added only outside QBOE.
                If Not qbCommon.DoingQBOE Then
                    CommonM.fnDebug("Add Tax Lines  1111 Not QBO =" & CStr(TaxesM.TotalTaxDblAR(TaxesM.ThisTaxNdx)), 5)
                    If TaxesM.TotalTaxDblAR(TaxesM.ThisTaxNdx) > 0.0# AndAlso Not aTransImporterM.FormSettings.opttTaxSetCustTaxCodeToZeroTax.Checked Then
                        '
                        If qbCommon.PaySalesTax > -1 Then
                            ' The tax is added as its own line only when sales tax is set up and
                            ' none of the four QuickBooks-calculates options is checked.
                            If Not aTransImporterM.FormSettings.optTaxLetQBCalculate.Checked Then
                                If Not aTransImporterM.FormSettings.optTaxLetQBCalculateCheckChange.Checked Then

                                    If Not aTransImporterM.FormSettings.optTaxLetQBCalculateCheckWarning.Checked Then
                                        If Not aTransImporterM.FormSettings.optTaxLetQBCalculateCheckNoWarning.Checked Then


                                            '
                                            ' The user wants to add the sales tax as an item - just don't add the tax code
                                            ' to the transaction.
                                            '
                                            CommonHeadingsM.GetIfThereEither(TaxesM.UseCustTaxItem, 65, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
                                            ' The record's item is read again here; if it is
                                            ' empty, the form's non-tax item is used as the
                                            ' customer tax item.
                                            If TaxesM.UseCustTaxItem = "" Then TaxesM.UseCustTaxItem = aTransImporterM.FormSettings.cboNonTaxItem.Text
                                            If tx = "" Then tx = aTransImporterM.FormSettings.cboTaxItem.Text

                                            ' Adds a line for item tx whose amount is the running
                                            ' total as text. On failure it jumps to L3, which
                                            ' skips the counter but still sets the tax refs.
                                            If Not LineAdd(aTransImporterM.UseCustNm, "", tx, "", "", CStr(TaxesM.TotalTaxDblAR(TaxesM.ThisTaxNdx)), "", False, qbCommon.ShipMethod, qbCommon.Template, qbCommon.Rep, aTransImporterM.UseClass, "", aTransImporterM.mMarkPending, qbCommon.bTaxIsGroup, "", "", "", aTransImporterM.ARAccnt, "", "", "", "", qbCommon.TrnsAdd Is Nothing, False, "", "", "", ErrMsg) Then GoTo L3
                                            aTransImporterM.iAddedLines = aTransImporterM.iAddedLines + 1
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    ElseIf TaxesM.TotalTaxDblAR(TaxesM.ThisTaxNdx) > 0.0# AndAlso aTransImporterM.FormSettings.opttTaxSetCustTaxCodeToZeroTax.Checked Then
                        '
                        'user selected don't change tax so just set tax code to the non tax
                        '
                        'Here the user decided
                        'use line tax item where it lets you enter the tax rate amount
                        'to determine the tax amount, then set this as the CUSTOMER taxcode
                        'to "Non" (basically a tax exempt), and set each line TAXCODE to "Non" as well.
                        'Basically this disables tax for the txn because sales tax is different from tax amount.
                        '
                        TaxesM.UseCustTaxItem = aTransImporterM.FormSettings.cboNonTaxItem.Text
                        ' With the zero-tax option, the customer tax item becomes the non-tax
                        ' item, but the tax amount is still added as a line for item tx.
                        aTransImporterM.UseTaxItem = aTransImporterM.FormSettings.cboNonTaxItem.Text
                        If Not LineAdd(aTransImporterM.UseCustNm, "", tx, "", "", CStr(TaxesM.TotalTaxDblAR(TaxesM.ThisTaxNdx)), "", False, qbCommon.ShipMethod, qbCommon.Template, qbCommon.Rep, aTransImporterM.UseClass, "", aTransImporterM.mMarkPending, qbCommon.bTaxIsGroup, "", "", "", aTransImporterM.ARAccnt, "", "", "", "", qbCommon.TrnsAdd Is Nothing, False, "", "", "", ErrMsg) Then
                            GoTo L3
                        Else
                            aTransImporterM.iAddedLines = aTransImporterM.iAddedLines + 1
                        End If
                    ElseIf TaxesM.TotalTaxDblAR(TaxesM.ThisTaxNdx) > 0.0# AndAlso qbCommon.PaySalesTax < 0 Then
                        ' user entered tax lines but has no sales tax codes set up to allow them to enter
                        ' a tax amount - tell them to stop and set up the application for sales tax.
                        CommonM.Msg = "Tax collected (" & CStr(TaxesM.TotalTaxDblAR(TaxesM.ThisTaxNdx)) & ") In transaction but no sales tax setup In QuickBooks, rec#=" & CStr(CommonM.InCntWorkingOn)
                        CommonM.DoErrorsNoReturn(CommonM.Msg, "WARNING" & vbTab & CStr(CommonM.InCntWorkingOn) & vbTab & CommonM.Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel, 7, False, False, True, False, Nothing)
                        If CommonM.retB = MsgBoxResult.Cancel Then GoTo L3
                    End If
                    ProcessingTaxThis = True
                End If
            End If
        End If
        '
L3:
        ' Every path that reaches L3 leaves ProcessingTaxThis True, so the result depends only on
        ' whether pTransAddObj exists.
        If ProcessingTaxThis Then
            If Not pTransAddObj Is Nothing Then
                qbCommon.QBSetVal(pTransAddObj.CustomerSalesTaxCodeRef.FullName, TaxesM.UseCustTaxCode, False, False, False, "", True, "0.00", "")
                ' A failure while setting the tax item is ignored so that it never reaches the
                ' handler; a failure while setting the customer code does.
                On Error Resume Next
                qbCommon.QBSetVal(pTransAddObj.ItemSalesTaxRef.FullName, TaxesM.UseCustTaxItem, False, False, False, "", True, "0.00", "")
                On Error GoTo ERROR_HANDLER
            Else
                CommonM.fnDebug("Do Trans Taxes - - - - - - - -   pTransAddObj Is Nothing ", 5)
                ' False tells the caller that no tax refs were set on a transaction.
                ProcessingTaxThis = False
            End If
        Else
            i = i
        End If
        '
L4:
        Return ProcessingTaxThis
        '
ERROR_HANDLER:
        'UPGRADE_WARNING: Couldn't resolve default property of object Err.Number. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        Ern = Err.Number
        'UPGRADE_WARNING: Couldn't resolve default property of object Err.Description. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        Erd = Err.Description
        ' The message includes WhereAT, which is set before the sales tax step, to show how far
        ' the method got.
        CommonM.Msg = "Do Taxes Err=" & CStr(Ern) & " " & Erd & " " & WhereAT
        ' In testing, execution stops in the debugger, and Resume then retries the failing
        ' statement.
        If MyTesting Then
            '
            If Ern = 438 Or Ern = -2147220725 Then
                Resume Next
            End If
            Stop
            If Ern = 438 Or Ern = -2147220725 Then
                Resume Next
            End If
            Resume
        End If
        ' Errors 438 and -2147220725 are skipped, continuing at the next statement. Any other
        ' error is reported and the function returns False.
        If Ern = 438 Or Ern = -2147220725 Then
            Resume Next
        End If
        CommonM.DoErrorsNoReturnCancel(CommonM.Msg, "INFO" & vbTab & CStr(CommonM.InCntWorkingOn) & vbTab & vbTab & CommonM.Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, Nothing)
    End Function
    ''' <summary>
    ''' Returns True for the supported invoice-like rets once their totals are read, and for
    ''' ReceivePayment, Charge and Class. It returns False for Nothing or an unsupported type. After
    ''' an unresumed error it returns whatever value it already held. pOutReason is set only for
    ''' Nothing or an unresumed error.
    ''' </summary>
    Public Function GetQBRets(ByRef pRet As Object, Optional ByRef pOutReason As String = "") As Boolean
        '
        '
        ' NOTE THAT RET IS OF THE TYPE OF SPECIFIC RET ONLY - INVOICERET, SALESRECEIPTRET ...
        ' NOT THE GENERIC QBRET, WHICH IS JUST A COLLECTION OF THE SPECIFIC RETS

        Dim UseQBCreateTime As String
        Dim Tax1LabelMaybe As String
        Dim Tax2LabelMaybe As String
        Dim RetType As String
        Dim WorkRet As String
        Dim Tax1LabelMaybeAmt As String

        UseQBCreateTime = ""
        Tax1LabelMaybe = ""
        Tax2LabelMaybe = ""
        Tax1LabelMaybeAmt = ""
        Const MySub As String = "Do Item"
        On Error GoTo ERROR_HANDLER
        '
        ThisARAccntListID = ""
        ThisARAccnt = ""
        '
        If pRet Is Nothing Then
            ' No ret means no totals are read and the function returns False.
            pOutReason = "Ret Object Is Nothing "
        Else
            '
            Dim Ret As String
            Ret = pRet.Type.GetAsString
            '
            RetType = VB.Left(Ret, Len(Ret) - 3)
            Select Case RetType
                Case "Invoice"
                    InvoiceRet = pRet
                    ' Only invoices carry an AR account here.
                    If Not pRet.ARAccountRef Is Nothing Then
                        ThisARAccnt = pRet.ARAccountRef.FullName.getValue
                        ThisARAccntListID = pRet.ARAccountRef.ListID.getValue
                    End If
                Case "SalesReceipt"
                    SalesReceiptRet = pRet
                Case "SalesOrder"
                    SalesOrderRet = pRet
                Case "Estimate"
                    EstimateRet = pRet
                Case "CreditMemo"
                    CreditMemoRet = pRet
                Case "ReceivePayment"
                    '
                    ' Doesn't provide a return amount so just ignor
                    '
                    GetQBRets = True
                    GoTo ERROR_EXIT

                Case "Charge", "CHARGE"
                    ' Unlike the two types that exit early, Charge goes on to read totals.
                    GetQBRets = True
                Case "Class"    'added 010824
                    GetQBRets = True
                    GoTo ERROR_EXIT
                Case Else
                    ' An unknown type is reported and the function returns False without reading
                    ' totals.
                    CommonM.Msg = "Get QuickBooks Rets - Not supported " & RetType
                    DoErrorsNoReturn(CommonM.Msg, "CRITICAL" & vbTab & CommonM.Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                    GoTo ERROR_EXIT
            End Select
            ' Properties a ret does not have fail silently, so their values stay at the defaults
            ' set just before (0 or empty).
            On Error Resume Next
            tDocNum = ""
            SubTotRetFromQBStr = ""
            SubTotRetFromQBDbl = 0.0#
            qbCommon.QBGetVal(pRet.RefNumber, tDocNum, False, False, False)
            qbCommon.QBGetVal(pRet.Subtotal, SubTotRetFromQBDbl, False, False, False)
            ' This string keeps the subtotal, because the Double is reused for the tax total
            ' below.
            SubTotRetFromQBStr = VB6.Format(SubTotRetFromQBDbl, "0.00")

            TaxTotRetFromQBDbl = 0.0#
            Tax1RetFromQBDbl = 0.0#
            Tax2RetFromQBDbl = 0.0#
            On Error Resume Next
            qbCommon.QBGetVal(pRet.SalesTaxTotal, TaxTotRetFromQBDbl, False, False, False)
            'New 11/8
            Tax1LabelMaybeAmt = ""
            qbCommon.QBGetVal(pRet.tax1total, Tax1LabelMaybeAmt, False, False, False)
            Tax2LabelMaybe = ""
            qbCommon.QBGetVal(pRet.tax2total, Tax2LabelMaybe, False, False, False)
            ' The tax total is SalesTaxTotal plus tax1total plus tax2total, e.g. 5 + 2 + 0 gives
            ' 7.00.
            TaxTotRetFromQBDbl = TaxTotRetFromQBDbl + CommonM.FixVal(Tax1LabelMaybeAmt, False, True) + CommonM.FixVal(Tax2LabelMaybe, False, True)
            On Error GoTo ERROR_HANDLER
            ' The Double holds the tax total only briefly; the final subtotal is rebuilt from the
            ' string saved before the tax reads.
            SubTotRetFromQBDbl = TaxTotRetFromQBDbl
            sQBRetTxnTaxTotal = VB6.Format(TaxTotRetFromQBDbl, "0.00")

            On Error Resume Next
            ' tax1total and tax2total are read again, this time as Doubles, to fill the separate
            ' per-tax strings.
            qbCommon.QBGetVal(pRet.tax1total, Tax1RetFromQBDbl, False, False, False)
            qbCommon.QBGetVal(pRet.tax2total, Tax2RetFromQBDbl, False, False, False)
            On Error GoTo ERROR_HANDLER
            '
            ' subtotal as read from the ret; the tax is added in the amount below
            '
            SubTotRetFromQBDbl = CommonM.FixVal(SubTotRetFromQBStr, False, True)
            SubTotRetFromQBStr = VB6.Format(SubTotRetFromQBDbl, "0.00")
            Tax1RetFromQBStr = VB6.Format(Tax1RetFromQBDbl, "0.00")
            Tax2RetFromQBStr = VB6.Format(Tax2RetFromQBDbl, "0.00")

            ' The amount is the subtotal plus all tax, e.g. 100 + 7 gives "107.00".
            AmtRetFromQBDbl = SubTotRetFromQBDbl + TaxTotRetFromQBDbl
            AmtRetFromQBStr = VB6.Format(AmtRetFromQBDbl, "0.00")
            GetQBRets = True
        End If
' Shared exit point. It logs the result and any reason given.
ERROR_EXIT:
        CommonM.fnDebug("Get QuickBooks Rets Exit " & CStr(GetQBRets) & " " & pOutReason, 5)
        Exit Function
        '
ERROR_HANDLER:
        'UPGRADE_WARNING: Couldn't resolve default property of object Err.Number. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        Ern = Err.Number
        'UPGRADE_WARNING: Couldn't resolve default property of object Err.Description. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        Erd = Err.Description
        CommonM.Msg = "Get QuickBooks Rets Err=" & CStr(Ern) & " " & Erd
        ' In testing, execution stops in the debugger. Error 438 then continues at the next
        ' statement, and any other error retries its statement.
        If MyTesting Then
            Stop
            If Ern = 438 Then
                Resume Next
            End If
            Resume
        End If
        ' Error 438 is only logged and skipped, so a missing property on a ret does not stop the
        ' read.
        If Ern = 438 Then
            CommonM.fnDebug(CommonM.Msg, 5)
            Resume Next
        End If
        ' Any other error is stored as the reason and shown to the user, then the function leaves
        ' through ERROR_EXIT.
        pOutReason = CommonM.Msg
        DoErrorsNoReturn(CommonM.Msg, "ERROR" & vbTab & vbTab & vbTab & vbTab & CommonM.Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        Resume ERROR_EXIT
    End Function
End Class
