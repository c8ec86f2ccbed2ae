' Builds one sales line for whichever transaction type is checked on the internal form and adds it
' to the request being assembled through qbCommon's line builders. It first reads header-level
' values from numbered fields, looks up the item, and can expand an assembly or group item. It
' then applies unit-of-measure and sign handling before sending quantity, price and amount to the
' builder for invoice, sales receipt, statement charge, sales order, estimate, credit memo or
' received payment. After a successful add it reconciles group-item differences, runs custom
' fields and counts the line. State moves through shared qbCommon and CommonM fields, so the order
' of these steps matters.
Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

#Region "AddTheSalesLine"


    ''' <summary>
    ''' MyTransLineObj and MyTransAddObj come back holding the builder's line and header objects so
    ''' the caller can reach them. pOffSet is only passed on to DoSalesUOM, and pOutReason gathers
    ''' reason text from the helpers.
    ''' </summary>
    Private Function AddTheSalesLine(ByRef MyTransLineObj As Object, ByRef MyTransAddObj As Object, Optional ByVal pOffSet As Integer = 0, Optional ByRef pOutReason As String = "") As Boolean
        Dim DeliveryDate As String
        Dim OtherTerm1 As String
        Dim Payee As String
        Dim TermsName As String
        Dim DiscountDays As String

        Dim iRecs As Integer = 0
        Dim ThisQty As String = ""
        Dim ThisPrice As String = ""

        ' Any runtime error jumps to ERROR_HANDLER, which can resume, retry or return False
        ' through DONE_OUT.
        On Error GoTo ERROR_HANDLER

        CommonM.fnDebug("Add the Sales Line Entry  item=" & qbCommon.Item, 5, False, True, True, False, False, False, 2000000, 0, "")

        Dim ThisTransLine As String = ""
        Dim ThisOrdNo As String = ""
        Dim Days As String = ""
        Dim IsDiscount As String = ""
        Dim OtherTerm2 As String = ""
        Dim Discount As String = ""
        Dim ReceivableAccount As String = ""

        ' Payee, Days, TermsName, IsDiscount, DiscountDays, Discount, ReceivableAccount,
        ' DeliveryDate and both OtherTerm values are read from their numbered fields. They are
        ' used only by the credit memo branch.
        GetIfThereEither(Payee, 36, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")

        GetIfThereEither(Days, 44, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")

        GetIfThereEither(TermsName, 63, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
        GetIfThereEither(IsDiscount, 43, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
        GetIfThereEither(DiscountDays, 37, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")


        GetIfThereEither(Discount, 46, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
        GetIfThereEither(ReceivableAccount, 47, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")

        GetIfThereEither(DeliveryDate, 56, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
        GetIfThereEither(OtherTerm1, 45, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
        GetIfThereEither(OtherTerm2, 38, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")

        ' Like the values read above, this option is passed only to the credit memo builder.
        Dim IVSaleAuto As Boolean = lstOptSettings.GetItemChecked(19)

        ' ThisTransLine goes to every line builder except the charge and payment paths, while
        ' ThisOrdNo goes only to the sales order builder.
        GetIfThereEither(ThisTransLine, 117, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
        GetIfThereEither(ThisOrdNo, 122, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")

        ' Starting at -1 keeps the assembly and group tests below false unless a real item type is
        ' found.
        Dim OrderLookUp As QBFC16Lib.ENORItemRet = -1

        ' B and B1 are shared flags handed to GetThisItemNdx; B follows the item-query option.
        CommonM.B = FormSettingsBase.optItemQuery(0).Checked
        CommonM.B1 = True  'always add if is is not found offer add cuz it is a sales line

        ' A negative index means the item was not found; a non-negative one indexes the parallel
        ' arrays ItemXTypeAR and ItemXFNAR.
        qbCommon.ThisItemNdx = qbCommon.GetThisItemNdx(qbCommon.Item, "", CommonM.B, CommonM.B1, Nothing, lstOptSettings.GetItemChecked(16), "", True, Nothing, pOutReason)

        Dim bIsGrpItm As Boolean

        ' Set before any expansion, this flag later selects DoGroupItemDiff and is also passed to
        ' the credit memo builder.
        If qbCommon.ThisItemNdx > -1 Then
            bIsGrpItm = CBool(qbCommon.ItemXTypeAR(qbCommon.ThisItemNdx) = QBFC16Lib.ENORItemRet.orItemGroupRet)
        Else
            bIsGrpItm = False
        End If

        ' A blank item name with a found index takes the full name stored for that index.
        If qbCommon.Item = "" AndAlso qbCommon.ThisItemNdx >= 0 Then
            qbCommon.Item = CStr(qbCommon.ItemXFNAR(qbCommon.ThisItemNdx))
        End If

        ' Expansion runs only when thisPV is 8 or more and one of the two expand options is on.
        If qbCommon.Item <> "" AndAlso CommonM.thisPV >= 8 Then

            If FormSettings.chkGroupExpand.Checked = True OrElse FormSettings.chkAssemblyExpand1.Checked = True Then

                ' The repeat lookup forces both lookup flags to True, whatever the item-query
                ' option says.
                If qbCommon.ThisItemNdx < 0 Then 'If this item is not already set then set it

                    qbCommon.ThisItemNdx = qbCommon.GetThisItemNdx(qbCommon.Item, "", True, True, Nothing, lstOptSettings.GetItemChecked(16), "", True, Nothing, pOutReason)
                End If
                If qbCommon.ThisItemNdx > -1 Then
                    OrderLookUp = qbCommon.ItemXTypeAR(qbCommon.ThisItemNdx)
                End If
                ' When an assembly expands, its returned quantity and price replace the shared
                ' QtyStr and PriceStr values. The assembly still goes on as one line below.
                If OrderLookUp = QBFC16Lib.ENORItemRet.orItemInventoryAssemblyRet AndAlso FormSettings.chkAssemblyExpand1.Checked = True Then

                    If AssemblyExpand(ThisQty, ThisPrice, "") = True Then
                        qbCommon.PriceStr = ThisPrice
                        qbCommon.QtyStr = ThisQty
                        ItemSplitAR(0) = qbCommon.Item
                    End If
                End If
                ' A successful group expansion counts as the whole line, so the line builders are
                ' skipped and control goes straight to GET_OUT with True.
                If OrderLookUp = QBFC16Lib.ENORItemRet.orItemGroupRet AndAlso FormSettings.chkGroupExpand.Checked = True Then
                    If GroupExpand(ThisQty, ThisPrice, pOutReason) = True Then
                        AddTheSalesLine = True
                        GoTo GET_OUT
                    Else
                        ' A failed expansion ends the line only on cancel; otherwise the group is
                        ' added below as a single line.
                        If CommonM.retB = 2 Then 'Q 1 is cancel else continues
                            pOutReason = "Item  Grp xpand UCAN 1"
                            GoTo DONE_OUT
                        End If
                        ItemSplitAR(0) = qbCommon.Item
                    End If
                End If
            End If
        End If

        'Doing the UOM stuff
        If DoSalesUOM(qbCommon.PriceStr, qbCommon.LineAmtStr, qbCommon.QtyStr, pOffSet, pOutReason) = False Then
            ' The UOM result is ignored, so the line is built even when DoSalesUOM returns False.
            iRecs = iRecs  'a nop so I can trap it
        End If

        ' When sign switching is on, a price without a line amount is copied to AmtStr; otherwise
        ' the line amount is negated and reformatted. For example, "25" becomes -25 formatted with
        ' FormatAmt.
        If DynaSwitchSignBol = True Then 'Then I start caring about what the + and - mean
            If qbCommon.LineAmtStr = "" AndAlso qbCommon.PriceStr <> "" Then
                qbCommon.AmtStr = qbCommon.PriceStr
            Else
                CommonM.D = -CommonM.ValDecSymFun(qbCommon.LineAmtStr, "")   'brings it back to the original then it is reversed below in the if testing
                qbCommon.LineAmtStr = CommonM.D.ToString(qbCommon.FormatAmt)
            End If
        End If
        ' Clearing both objects means a branch that never assigns them returns Nothing; the
        ' payment branch leaves both as Nothing and the charge branch leaves the line as Nothing.
        MyTransLineObj = Nothing
        MyTransAddObj = Nothing

        ' The first checked transaction option in this chain chooses the builder, and QBTag names
        ' the response element expected for that request.
        If FormInternal.optTempInvoice.Checked = True OrElse FormInternal.optTempInvoicePayment.Checked = True Then
            QBTag = "InvoiceAddRs"

            AddTheSalesLine = qbCommon.InvoiceLineAddSub(qbCommon.CustomerNm, sTrnsDate, "", qbCommon.Item, "", qbCommon.QtyStr, qbCommon.PriceStr, qbCommon.LineAmtStr, qbCommon.Desc, "", ServiceDate, ClassSalesLine, Nothing, Accnt, True, False, "", False, UseItemTaxCode, UOMName, False, ThisTransLine, "", "", "", "", pOutReason)
            MyTransAddObj = qbCommon.InvoiceAdd
            MyTransLineObj = qbCommon.InvoiceLineAdd


        ElseIf FormInternal.optTempSalesReceipt.Checked = True Then
            QBTag = "SalesReceiptAddRs"

            AddTheSalesLine = qbCommon.SalesReceiptLineAddSub(qbCommon.CustomerNm, sTrnsDate, qbCommon.Item, "", "", "", "", "", "", "", "", "", "", "", qbCommon.QtyStr, qbCommon.PriceStr, qbCommon.LineAmtStr, "", qbCommon.Desc, "", ServiceDate, ClassSalesLine, Accnt, UseItemTaxCode <> "", UseItemTaxCode, ThisTransLine, UOMName, False, pOutReason)

            MyTransAddObj = qbCommon.SalesReceiptAdd
            MyTransLineObj = qbCommon.SalesReceiptLineAdd
        ElseIf FormInternal.optTempStatementCharges.Checked = True Then
            'ChargeLineAddRs
            QBTag = "ChargeLineAddRs"
            ' The line goes on the charge the header built, which keeps the header's due date and
            ' class.
            CommonM.B = False

            ' This builder receives TheRefNo and both Accnt3 and Accnt, and it does not receive
            ' the class or UOM that other branches pass.
            AddTheSalesLine = qbCommon.ChargeLineAddSub(qbCommon.CustomerNm, qbCommon.Item, qbCommon.QtyStr, qbCommon.PriceStr, qbCommon.LineAmtStr, qbCommon.Desc, sTrnsDate, ServiceDate, "", "", "", "", "", "", "", "", "", Nothing, Nothing, "", TheRefNo, "", "", "", "", Accnt3, Accnt, CommonM.B, False, "", "", "")

            MyTransAddObj = qbCommon.ChargeAdd
            MyTransLineObj = Nothing
            ' Only this branch sets the two break markers, giving them different values.
            ThisBreakData = "1"
            NxtBreakData = "2"
        ElseIf FormInternal.optTempSalesOrder.Checked = True Then
            QBTag = "SalesOrderAddRs"

            AddTheSalesLine = qbCommon.SalesOrderLineAddSub(qbCommon.CustomerNm, sTrnsDate, qbCommon.Item, "", qbCommon.QtyStr, qbCommon.PriceStr, qbCommon.LineAmtStr, qbCommon.Desc, "", ClassSalesLine, True, UseItemTaxCode, False, UOMName, False, ThisTransLine, ThisOrdNo, pOutReason)

            MyTransAddObj = qbCommon.SalesOrderAdd
            MyTransLineObj = qbCommon.SalesOrderLineAdd
        ElseIf FormInternal.optTempEstimate.Checked = True Then
            QBTag = "EstimateAddRs"

            ' The estimate takes CostStr and sMarkUP instead of PriceStr.
            AddTheSalesLine = qbCommon.EstimateLineAddSub(qbCommon.CustomerNm, "", sTrnsDate, qbCommon.Item, qbCommon.QtyStr, qbCommon.CostStr, qbCommon.sMarkUP, qbCommon.LineAmtStr, qbCommon.Desc _
                                                          , "", "", "", "", "", "", "", "", ClassSalesLine, "", False, False, "", UOMName, False, ThisTransLine, pOutReason)

            MyTransAddObj = qbCommon.EstimateAdd
            MyTransLineObj = qbCommon.EstimateLineAdd
        ElseIf FormInternal.optTempCreditMemo.Checked = True Then
            QBTag = "CreditMemoAddRs"


            'here is what Has to be done to the qty and price etc

            If qbCommon.PriceStr <> "" Then qbCommon.LineAmtStr = ""
            ' When a price is present, the line amount is blanked so that only the price is sent.
            ' With option 13 checked, the quantity, price and amount become absolute values in
            ' their formats; for example, a quantity of "-3" becomes "3".
            If lstOptSettingsPro.GetItemChecked(13) = True Then
                If qbCommon.QtyStr <> "" Then qbCommon.QtyStr = CStr(Math.Abs(CommonM.FixVal(qbCommon.QtyStr, False, True)))
                If qbCommon.QtyStr <> "" AndAlso qbCommon.FormatQty <> "" Then
                    qbCommon.QtyStr = Format(CommonM.ValDecSymFun(qbCommon.QtyStr, ""), qbCommon.FormatQty)
                End If
                If qbCommon.PriceStr <> "" Then qbCommon.PriceStr = Format(Math.Abs(CommonM.FixVal(qbCommon.PriceStr, False, True)), qbCommon.FormatPrice)
                If qbCommon.LineAmtStr <> "" Then qbCommon.LineAmtStr = Format(Math.Abs(CommonM.FixVal(qbCommon.LineAmtStr, False, True)), qbCommon.FormatAmt)
            End If
            ' MyTransLineObj is handed to this builder as an argument, unlike the other branches,
            ' which assign it afterward from qbCommon.
            AddTheSalesLine = qbCommon.CreditMemoLineAddSub(qbCommon.CustomerNm, "", sTrnsDate, qbCommon.Item, qbCommon.LineAmtStr, qbCommon.QtyStr, DeliveryDate, Discount, "", qbCommon.Desc _
                                                            , qbCommon.PriceStr, MyTransLineObj, True, UseItemTaxCode, "", bIsGrpItm, "", "", ThisTransLine, UOMName _
                                                            , False _
                                                            , Days, TermsName, ReceivableAccount, OtherTerm2, False, Payee, IsDiscount, IVSaleAuto, DiscountDays, OtherTerm1 _
                                                            , "", "", "", "", pOutReason)


            MyTransAddObj = qbCommon.CreditMemoAdd

        ElseIf FormInternal.optTempReceivePayment.Checked = True Then

            ' A failed payment ends the line on cancel, or when the request XML is still shorter
            ' than MinReqSize. Otherwise it falls through and counts as success.
            If DoSalesPayment(qbCommon.LineAmtStr, TheRefNo, "", optRPApplyAuto.Checked, Memo, pOutReason) = False Then
                If CommonM.retB = 2 Then 'Q 1 is cancel else continues
                    GoTo DONE_OUT
                Else
                    If qbCommon.RequestMsgSet.ToXMLString.Length < qbCommon.MinReqSize Then
                        GoTo DONE_OUT
                    End If
                End If

            End If
            AddTheSalesLine = True

        Else
            ' An unknown transaction type prompts the user. Cancel exits, and any other answer
            ' leaves the result False, so the failure path below also exits.
            CommonM.Msg = "Doing Sales Transaction  - Invalid Trns"
            CommonM.DoErrorsNoReturnCancelStop(CommonM.Msg, "INFO" & vbTab & CommonM.Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
            If CommonM.retB = 2 Then
                lblMsg.Text = "Operation Canceled DST2892"
                GoTo DONE_OUT
            End If
        End If

        ' After a successful add, group items get their differences checked; a No answer in
        ' DoGroupItemDiff still counts as success, and only cancel exits.
        If AddTheSalesLine = True Then
            If bIsGrpItm = True Then
                If DoGroupItemDiff(qbCommon.Item, qbCommon.ThisItemNdx, "S", pOutReason) = False Then

                    If CommonM.retB = 2 Then
                        GoTo DONE_OUT
                    Else
                        GoTo GET_OUT 'if the user selects No on adding the item in differences it still succeeded  Don't need this in line cuz the whole line always falls thru here
                    End If
                Else

                    GoTo GET_OUT

                End If
            Else
                GoTo GET_OUT  'non group item no differences must exit quickly
            End If
        Else 'there was a failure
            GoTo DONE_OUT
        End If
GET_OUT:

        If MyTransAddObj Is Nothing = True Then
            iRecs = iRecs  'this is here so I can trap when it is nothing
        End If

        ' Custom fields are skipped for received payments. The per-order line count rises only
        ' after custom fields do not cancel.
        If AddTheSalesLine = True AndAlso FormInternal.optTempReceivePayment.Checked = False Then
            CommonM.B = DoCustomFlds(MyTransAddObj, MyTransLineObj, Nothing, pOutReason)  'This runs it again for Pmt?
            If CommonM.B = False AndAlso CommonM.retB = 2 Then
                GoTo DONE_OUT
            End If
            iLineCntThisOrder = CShort(iLineCntThisOrder + 1)
            iRecs = iRecs
        ElseIf CommonM.retB = 2 Then
            GoTo DONE_OUT
        End If

        ' Every path that reaches this point returns True, even when MyTransAddObj is Nothing.
        AddTheSalesLine = True
DONE_OUT:

        ' The exit log records the result, the reason text and the running line count for this
        ' order.
        CommonM.fnDebug("Add the sales line exit " & AddTheSalesLine & " " & pOutReason & " line Cnt=" & iLineCntThisOrder, 5, False, True, True, False, False, False, 2000000, 0, "")

        Exit Function
ERROR_HANDLER:
        CommonM.Ern = Err.Number
        CommonM.Erd = Err.Description
        CommonM.Msg = "Add the Sales Line Err=" & CommonM.Ern & " " & CommonM.Erd & " " & CommonM.WhereAT

        Dim ThisErrArr() As String

        ' WhereAT is split on spaces. If its last two words are "Ignore" and the current error
        ' number, execution resumes at the next statement; for example, "... Ignore 13" with error
        ' 13 resumes.
        ThisErrArr = Split(CommonM.WhereAT)
        Dim ThisErrArrUB As Short = CShort(UBound(ThisErrArr))

        If ThisErrArrUB > 0 Then
            If ThisErrArr(ThisErrArrUB - 1) = "Ignore" And CommonM.ValDecSymFun(ThisErrArr(ThisErrArrUB), "") = CommonM.Ern Then
                Resume Next
            End If
        End If

        ' In testing mode the code stops in the debugger and then retries the failing statement.
        If CommonM.MyTesting = True Then
            Stop
            Resume
        End If

        ' Error 13 (type mismatch) is reported with the working row and marks the order to be
        ' skipped. The function then carries on at the next statement instead of exiting.
        If CommonM.Ern = 13 Then
            CommonM.Msg = "ATSL - There is a problem which may be an error in a cell around row=" & CommonM.InCntWorkingOn & vbNewLine & CommonM.Msg
            CommonM.DoErrorsNoReturn(CommonM.Msg, "ERROR" & vbTab & CommonM.InCntWorkingOn - 1 & vbTab & CommonM.Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
            CommonM.bSkipOrder = True
            If CommonM.MyTesting = True Then
                Resume
            Else
                Resume Next
            End If

        Else

            ' Any other error clears retB, reports the row, and returns False through DONE_OUT.
            CommonM.retB = 0
            CommonM.Msg = "the program had an error trying to do a sales trans " & vbNewLine & CommonM.Msg
            CommonM.Msg = CommonM.Msg & vbNewLine & "row=" & CommonM.InCntWorkingOn
            CommonM.DoErrorsNoReturn(CommonM.Msg, "ERROR" & vbTab & vbTab & vbTab & CommonM.Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
            AddTheSalesLine = False
            Resume DONE_OUT
        End If
        Exit Function
    End Function

#End Region

End Class 'frmMain
