' Builds the closing lines of a sales transaction and resets state between transactions.
' DoSalesTransItemsExtra turns configured extra columns of the current row into description or
' item lines. DoSalesTransEnd adds optional blank lines, a subtotal line, and shipping and
' discount lines. All of these go through LineAdd and shared form fields, and retB carries the
' user's answer from the error dialogs; a value of 2 makes either function stop with False.
' DoCommonAfterBreak clears the per-transaction totals, arrays and request sets, including
' TotalDiscountThisTransDbl, which DoSalesTransEnd can use as the discount amount.
Imports Interop.QBFC16

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True once every extra column has been handled, including ones skipped for blank
    ''' values, bad amounts or failed adds. It returns False only on retB = 2 or a caught exception.
    ''' myDoTransAdd goes to LineAdd for the first item line that gets that far and is then set
    ''' False, so later item lines get False. myLineType keeps the last type read.
    ''' </summary>
    Private Function DoSalesTransItemsExtra(ByRef myLineType As String, _
ByRef myDoTransAdd As Boolean, _
        Optional ByRef pOutReason As String = "") As Boolean
        Dim Ndx As Integer
        CommonM.fnDebug("Do Sales Trans Items extra Entered ", 5, False, True, True, False, False, False, 2000000, 0, "")
        Try

            ' Each selected combo is matched by its control index to the type combo and item text
            ' box of the same index, and its cell value is read into qbCommon.LineAmtStr.
            For Each CommonM.CBO In cboColItemExtra
                If CommonM.CBO.Text = "" Then Continue For
                CommonM.CTLIndex = GetCTLIndex(CommonM.CBO)

                GetIfThereEither(qbCommon.LineAmtStr, CommonM.CTLIndex, False, cboColItemExtra, Nothing, False, False, "", 0, True, -4, "", pOutReason)

                myLineType = cboItemExtraType(CommonM.CTLIndex).Text
                If qbCommon.LineAmtStr = "" Then Continue For

                ' A "--DESC--" column adds a description-only line with the cell text as its
                ' description. The loop moves on whether or not LineAdd succeeds, and myDoTransAdd
                ' is left unchanged.
                If myLineType = "--DESC--" Then
                    If LineAdd(qbCommon.CustomerNm, "", "", "", "", "", qbCommon.LineAmtStr, True, "", "", "", "", "", False, False, "", "", "", "", "", "", "", "", B3, False, "", "", "", pOutReason) Then Continue For

                    Continue For
                End If

                CommonM.D = FixVal(qbCommon.LineAmtStr, B3, True)
                If Not B3 Then
                    pOutReason = "Extra Item amount (" & qbCommon.LineAmtStr & ") is not numeric row=" & Row
                    DoErrorsNoReturnCancelStop(pOutReason, "ERROR" & vbTab & Row & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                    ' With retB = 2 the jump to L2 skips setting the result, so the function returns False.
                    ' Otherwise this column is skipped and the loop goes on.
                    If retB = 2 Then GoTo L2
                    Continue For
                End If

                ' With the header option on, Col2Int turns the combo text into a column number and
                ' the item name is read from that header field. Otherwise the name comes from the
                ' item text box. A blank name skips the column.
                If chkExtrItemNameInHdr.Checked Then
                    Ndx = Col2Int(CommonM.CBO.Text, Nothing, "")
                    qbCommon.Item = HdrFlds(Ndx)
                Else
                    qbCommon.Item = txtItemExtra(CommonM.CTLIndex).Text
                End If
                If qbCommon.Item = "" Then Continue For

                If Not LineAdd(qbCommon.CustomerNm, "", qbCommon.Item, "", "", qbCommon.LineAmtStr, "", True,
                               "", "", "", "", "", False, False,
                               "", "", "", "", "", "", "", "", myDoTransAdd, False, "", "", "", pOutReason) Then
                    ' A failed add jumps to L1, so it is not counted in iAddedLines but still
                    ' clears myDoTransAdd. With retB = 2 it leaves through L2 with the result
                    ' still False.
                    If retB <> 2 Then GoTo L1
                    GoTo L2
                End If
                iAddedLines = iAddedLines + 1
L1:
                myDoTransAdd = False
            Next
            DoSalesTransItemsExtra = True

        Catch ex As Exception

            ' The message carries Err.Number and any inner exception text. The function returns
            ' False, and the exit log at L2 still runs.
            pOutReason = "Do Sales Trans Items extra Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then pOutReason = pOutReason & " " & ex.InnerException.Message
            If MyTesting Then Stop
            DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason,
                             "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
            DoSalesTransItemsExtra = False
        End Try
L2:
        CommonM.fnDebug("Do Sales Trans Items extra Exit " & DoSalesTransItemsExtra & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")

    End Function

    ''' <summary>
    ''' Returns True unless the user answers retB = 2 to a bad amount or a failed line, or a runtime
    ''' error reaches L4. iSign applies only to the shipping amount. pWhere "PI" forces both amounts
    ''' to "0", so no shipping or discount line is added.
    ''' </summary>
    Private Function DoSalesTransEnd(ByRef MyDataSubTotalPrev As String,
                                     ByVal iSign As Integer, ByVal pWhere As String, Optional ByRef pOutReason As String = "") As Boolean

        On Error GoTo L4
        retB = 0
        pOutReason = ""

        ThisItemNdx = -119

        Dim iTemp As Integer
        WhereAT = "DST at txtExtra Space LinesB4STEn "
        Dim lCnt As Integer
        ' The value in txtExtraSpaceLines(3) gives how many blank lines go before the subtotal.
        ' They are added only when a subtotal item is selected, and failed blank lines are
        ' ignored.
        iTemp = ValDecSymFun(txtExtraSpaceLines(3).Text, "")
        Dim ItemDesc As String

        If cboItemSubtotal.Text <> "" Then
            If iTemp > 0 Then
                For lCnt = 1 To iTemp
                    If Not LineAdd("", "", "", "", "", "", "", True, "", "", "", "", "", False, False, "", "", "", "", "", "", "", "", False, True, "", "", "", "") Then
                        lCnt = lCnt
                    End If
                Next
            End If

            ' The description starts as the stored subtotal description plus a space. The
            ' description box replaces it entirely, with "~" shown as spaces. MyDataSubTotalPrev
            ' is then appended when that option is checked; e.g. "Sub~Total" with "150.00" gives
            ' "Sub Total150.00".
            ItemDesc = ""
            If ThisItemSubtotalCollectionNdx > 0 Then
                ItemSubTotalRet = ItemSubTotalCollection.Item(ThisItemSubtotalCollectionNdx)
                ItemDesc = ItemSubTotalRet.ItemDesc.GetValue & " "
            End If
            If txtItemSubtotalDesc.Text <> "" Then
                ItemDesc = (Replace(txtItemSubtotalDesc.Text, "~", " "))
            End If

            If chkSubtotalDataInDesc.Checked Then
                ItemDesc = ItemDesc & MyDataSubTotalPrev
            End If
            If Not LineAdd("", "", cboItemSubtotal.Text, "", "", "", ItemDesc, True, "", "", "", "", "", False, False,
                           "", "", "", "", "", "", "", "", False, False, "", "", "", "") Then
                lCnt = lCnt
            End If
        End If

        Dim _SubTotalAmt As String

        ' Shipping and discount lines are only added when thisPV is 7 or higher.
        If thisPV >= 7 Then ' CHECK VERSION!
            If pWhere = "PI" Then
                _SubTotalAmt = "0"
                ItemDesc = "0"
            Else
                ' The shipping amount comes from field 120. If FixAmt rejects it and the user does
                ' not answer with retB = 2, the code goes on with what FixAmt returned. The sign
                ' is applied after validation: with iSign = -1, "12.50" becomes -12.5 formatted by
                ' FormatAmt.
                GetIfThereEither(_SubTotalAmt, 120, False, Nothing, Nothing, False, B, "", 0, True, -4, "", "")
                If _SubTotalAmt <> "" Then
                    ItemDesc = FixAmt(_SubTotalAmt, B2, True)
                    If Not B2 Then
                        pOutReason = "Invalid numerics for shipping amount (" & _SubTotalAmt & ")  name=" & TheName & " row=" & Row
                        DoErrorsNoReturnCancelStop(pOutReason, "ERROR" & vbTab & Row & vbTab & TheName & vbTab & pOutReason,
                                                   "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                        If retB = 2 Then GoTo L3
                    End If
                    ItemDesc = Format(iSign * ValDecSymFun(ItemDesc, ""), FormatAmt)
                End If
            End If
            If _SubTotalAmt <> "" Then
                ThisItemNdx = -3321

                ' With no shipping item, the code skips to the discount step. A zero amount adds
                ' no line, and a failed add is reported, with only retB = 2 stopping the function.
                If cboItemExtraShipping.Text = "" Then GoTo L0
                If cboItemExtraShipping.Text <> "" Then

                    If ValDecSymFun(ItemDesc, "") <> 0 Then
                        B3 = False
                        If Not LineAdd("", "", cboItemExtraShipping.Text, "", "", ItemDesc, "", True, "", "", "", "", "", False, False,
                                       "", "", "", "", "", "", "", "", B3, False, "", "", "", pOutReason) Then
                            pOutReason = "Shipping line add failed " & pOutReason
                            DoErrorsNoReturnCancelStop(pOutReason, "ERROR" & vbTab & Row & vbTab & TheName & vbTab & pOutReason,
                                                       "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                            If retB = 2 Then GoTo L3
                        End If
                    End If
                End If
L0:
            End If

            If pWhere = "PI" Then
                _SubTotalAmt = "0"
                ItemDesc = "0"
            Else
                ' The discount comes from field 121 and its sign is dropped, so "-5" and "5" both
                ' give 5.
                GetIfThereEither(_SubTotalAmt, 121, False, Nothing, Nothing, False, B, "", 0, True, -4, "", "")
                If _SubTotalAmt <> "" Then
                    ItemDesc = FixAmt(_SubTotalAmt, B2, True)
                    If Not B2 Then
                        pOutReason = "Invalid numerics for Discount amount (" & _SubTotalAmt & ")  name=" & TheName & " row=" & Row
                        DoErrorsNoReturnCancelStop(pOutReason, "ERROR" & vbTab & Row & vbTab & TheName & vbTab & pOutReason,
                                                   "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                        If retB = 2 Then GoTo L3
                    End If
                    ItemDesc = CStr(Math.Abs(ValDecSymFun(ItemDesc, "")))
                End If
            End If

            If _SubTotalAmt <> "" Then

                ' With the per-item discount option, the amount is the running
                ' TotalDiscountThisTransDbl rather than the cell value.
                If chkItemExtraDiscPer1Item.Checked Then ItemDesc = Format(TotalDiscountThisTransDbl, FormatAmt)

                ' With no discount item, the code goes straight to L1, so the function still
                ' returns True.
                If cboItemExtraDiscount.Text = "" Then GoTo L1
                If cboItemExtraDiscount.Text <> "" Then
                    'DoSalesTrans - Discount Adjustment
                    If ValDecSymFun(ItemDesc, "") = 0 Then
                        CommonM.fnDebug("Do Sales Trans Skipping 0 value discount row=" & Row & " name=" & TheName, 5, False, True, True, False, False, False, 2000000, 0, "")
                    Else
                        If Not LineAdd("", "", cboItemExtraDiscount.Text, "", "", ItemDesc, "", True, "", "", "", "", "", False, False, "", "", "", "", "", "", "", "", False, False, "", "", "", pOutReason) Then
                            pOutReason = "Discount line add failed " & pOutReason
                            DoErrorsNoReturnCancelStop(pOutReason, "ERROR" & vbTab & Row & vbTab & TheName & vbTab & pOutReason,
                                                       "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                            If retB = 2 Then GoTo L3
                        End If
                    End If
                End If

            End If

        End If
L1:
        DoSalesTransEnd = True
' L3 is reached with False from a retB = 2 jump or from Resume L3 in the error handler. Falling
' through from L1 keeps True.
L3:
        If Not DoSalesTransEnd Then lCnt = lCnt
        CommonM.fnDebug("Do Sales Trans end Exit " & DoSalesTransEnd & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function

L4:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "do Sales trans End Err=" & Ern & " " & Erd & " " & WhereAT
        Dim _Split As String()
        ' If the last two space-separated words of WhereAT are "Ignore" and the error number,
        ' execution resumes at the next statement. For example, a WhereAT ending in "Ignore 9"
        ' ignores error 9. The WhereAT set here ends in a space, so its last word is empty and
        ' nothing is ignored.
        _Split = Split(WhereAT, " ")
        Dim ubS As Short
        ubS = UBound(_Split)
        If ubS > 0 Then
            If _Split(ubS - 1) = "Ignore" And ValDecSymFun(_Split(ubS), "") = Ern Then Resume Next
        End If

        ' In test mode it stops in the debugger, and Resume retries the failing statement.
        If MyTesting Then Stop : Resume

        ' Error 13 (type mismatch) sets bSkipOrder and returns False without writing the exit log.
        If Ern = 13 Then
            Msg = "Do Sales Trans - There is a problem which may be an error in a cell around row=" & InCntWorkingOn & vbCrLf & Msg
            DoErrorsNoReturn(Msg, "ERROR" & vbTab & InCntWorkingOn - 1 & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
            bSkipOrder = True
            If MyTesting Then
            End If
            Exit Function
        End If

        ' Any other error clears retB and is reported with the row. It then returns False through
        ' L3, so the exit log runs.
        retB = 0
        Msg = "the program had an error trying to do a sales trans " & vbCrLf & Msg
        Msg = Msg & vbCrLf & "row=" & InCntWorkingOn
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        If MyTesting Then Resume

        DoSalesTransEnd = False
        Resume L3

    End Function


    ''' <summary>
    ''' Clears per-transaction state so the next transaction starts empty. It always returns True.
    ''' </summary>
    Private Function DoCommonAfterBreak() As Boolean

        ' The tax arrays are recreated with indexes 0 to 5, discarding their contents.
        ReDim TotalTaxDblAR(5), OrigTotalTaxDBLAR(5)

        CustTaxItemFromFile = ""
        CustTaxCodeFromFile = ""
        UseCustTaxItem = ""
        UseCustTaxCode = ""

        RPTotalSoFarDbl = 0
        TotalDiscountThisTransDbl = 0
        ' Both request sets are cleared, and WhichRequestMsgSet is then pointed at RequestMsgSet,
        ' so later requests go to that set.
        RequestMsgSet.ClearRequests()
        SalesOrderHoldRet = Nothing
        WhichRequestMsgSet.ClearRequests()
        WhichRequestMsgSet = RequestMsgSet
        Doing = ""
        bDoHdr = True

        ' The skip flags are cleared so a skipped order or line does not carry into the next
        ' transaction.
        bSkipOrder = False
        bSkipLine = False

        SkipSPLs = False
        DupOrderChecked = False
        saveNdx = 0
        ' saveAR gets 21 slots and the transaction arrays get 11, with their counters back at 0.
        ' The accumulator arrays drop to a single element.
        ReDim saveAR(saveNdx + 20)
        UsePaymentARAccnt = ""

        itrnNdx = 0
        ReDim TrnsNoAR(itrnNdx + 10)
        ReDim TxnIDAR(itrnNdx + 10)
        ReDim dTrnsAmtAR(itrnNdx + 10)
        ReDim TrnsARAccntFromInvAR(itrnNdx + 10)
        ReDim TrnsBalAmtAR(itrnNdx + 10)

        AccumByNdx = 0
        ReDim AccumByAccntBolAR(0)
        ReDim AccumByAmtAR(0)
        ReDim AccumByCostPriceAR(0)
        ReDim AccumByNameAR(0)
        ReDim AccumByQtyAR(0)

        DoCommonAfterBreak = True

    End Function


End Class
