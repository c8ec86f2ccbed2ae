Option Strict Off
Option Explicit On
Imports Interop
Partial Module qbCommon
    '^*************************************************************************************************
#Region "Transactions"
    ''' <summary>
    ''' Appends one line to the current EstimateAdd, either an item line or an item-group line.
    ''' Returns True when the line is built and False after a cancel or a critical error.
    ''' </summary>
    Function EstimateLineAddSub(
ByRef Optional pName As String = "",
ByRef Optional pListID As String = "",
ByRef Optional pDate As String = "",
ByRef Optional pItem As String = "",
ByRef Optional pQty As String = "",
ByRef Optional pCost As String = "",
ByRef Optional pMarkUp As String = "",
ByRef Optional pAmt As String = "",
ByRef Optional pDesc As String = "",
ByRef Optional pTemplate As String = "",
ByRef Optional pTemplateListid As String = "",
ByRef Optional pClass As String = "",
ByRef Optional pRefNo As String = "",
ByRef Optional pMemo As String = "",
ByRef Optional pPending As String = "",
ByRef Optional pIsTaxable As String = "",
ByRef Optional pPO As String = "",
ByRef Optional pLineClass As Object = "",
ByRef Optional pPrice As String = "",
ByRef Optional pDoTax As Object = False,
ByRef Optional pGroup As Boolean = False,
ByRef Optional pTaxCode As String = "",
Optional pUOM As String = "",
Optional pBlankLine As Boolean = False,
Optional pInventorySite As String = "",
ByRef Optional pOutReason As String = "") As Boolean
        Dim NewPrice, NewTaxCode As String
        Dim NumStr As String = "", tmp As String = "", TempMkupstring As String = ""
        Dim Qty As String
        Dim x, Tmp3 As Double
        On Error GoTo L1
        ' V13 HERE WE USE EstimateLineAdd because this is not a group and OREstimateLineAdd does not exist,
        '   QBFC12_10 spec was incorrect
        Dim TempMkup, tmpCost As String
        ' When Doing is "L", the estimate header is expected to exist already. Otherwise the
        ' header is built first so that EstimateAdd is set before any line is appended.
        If Doing <> "L" Then
            EstimateAddSub(pName, pListID, pDate, pMemo, pPending, pTemplate, pTemplateListid, pClass, pRefNo, "", "", pPO, Nothing, Nothing, "", "", "", "", "", "", "", Nothing, "", "", "")
        End If

        ' A blank line only gets an empty description. The item, quantity, price and tax
        ' arguments are ignored, and the function returns True through L0.
        If pBlankLine Then
            pOutReason = "Blank line group "
            orEstimateLineAdd = EstimateAdd.OREstimateLineAddList.Append()
            EstimateLineAdd = orEstimateLineAdd.EstimateLineAdd
            EstimateLineAdd.Desc.SetValue("")
            EstimateLineAddSub = True
            GoTo L0

        End If

        NumStr = pQty
        If NumStr <> "" Then
            CheckNumerics(NumStr, 0, 99999, False, True, True, 5, False, False, tmp)
        End If
        TempMkup = pMarkUp '7-26-14 - to handle clean IIR work around in QB, either update or save this override above now
        tmpCost = pCost
        Qty = pQty
        Dim estLineQty As Double = ValDecSymFun(Qty, "")
        Dim PropertyRet As Object = Nothing
        ' Check to see if the item exists in qb, and get the inv type.
        Dim ItemQBType As QBFC16.ENORItemRet = Nothing
        If ThisItemNdx >= 0 Then ItemQBType = ItemXTypeAR(ThisItemNdx)
        NumStr = pQty
        If NumStr <> "" Then
            CheckNumerics(NumStr, 0, 99999, False, True, True, 5, False, False, tmp)
        End If
        ' Only the first letter of pIsTaxable is read, in any case. Letters other than T, Y, F
        ' or N leave NewTaxCode unset.
        If Len(pIsTaxable) > 0 Then
            tmp = UCase(Left(pIsTaxable, 1))
            If tmp = "T" Or tmp = "Y" Then
                NewTaxCode = DefaultTaxableSalesTaxCode
            ElseIf tmp = "F" Or tmp = "N" Then
                NewTaxCode = DefaultNonTaxableSalesTaxCodeRef
            End If
        End If
        ' The line is appended once here, before the branch, so each call adds exactly one
        ' entry whether it becomes an item line or a group line.
        orEstimateLineAdd = EstimateAdd.OREstimateLineAddList.Append()

        ' A line is treated as a group when the caller says so or when the looked-up item type
        ' is an item group.
        If pGroup = False AndAlso ItemQBType <> QBFC16.ENORItemRet.orirItemGroupRet Then 'This is just a simple line item
            EstimateLineAdd = orEstimateLineAdd.EstimateLineAdd
            QBSetVal(EstimateLineAdd.ItemRef.FullName, pItem, False, False, False, "", True, CurrencyPurchaseFormat, "")
            ' PropertyRet is late bound (Option Strict Off), so Quantity, UnitOfMeasure and
            ' InventorySiteRef below work on either line type.
            PropertyRet = EstimateLineAdd 'So that the code below can work on both EstimateLineAdd and EstimateLineGroupAdd
            QBSetVal(EstimateLineAdd.ItemRef.FullName, pItem, False, False, False, "", True, CurrencyPurchaseFormat, "")

            If False And QBCountry <> "US" Then
            Else
                QBSetValFN(EstimateLineAdd.SalesTaxCodeRef, NewTaxCode)
            End If
            NumStr = tmpCost
            If NumStr <> "" Then
                CheckNumerics(NumStr, 0, 99999, False, True, True, 5, False, False, tmp)
            End If

            CommonM.B = True
            ' The markup is derived only when neither a cost nor a markup was supplied.
            If CommonM.B And tmpCost = "" AndAlso TempMkup = "" Then
                'in order to use markup percentage in quickbooks, you ALWAYS need to enter the rate "cost" because that is what quickbooks uses to calculate the cost, if you enter it as a percent it uses the default
                Tmp3 = estLineQty
                'it appears that the markup percent in quickbooks is screwed up in that it cannot handle a single markup for the entire invoice,
                'that is it handles it by item and therefore the only way to get it to work correctly is to provide a rate on the line item
                If pPrice = "" Then
                    GetIfThereEither(NewPrice, 2, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
                Else
                    NewPrice = pPrice
                End If
                If NewPrice <> "" Then
                    If thisPV >= 5 AndAlso ThisItemNdx > -1 Then
                        tmpCost = ItemXCostAR(ThisItemNdx)
                        ' With no quantity the markup is figured for a single unit.
                        If Qty = "" Then Tmp3 = 1
                        If tmpCost <> "" Then 'if there is a cost in the Items list use it
                            If aTransImporterM.FormMain.lstOptSettings.GetItemChecked(11) Then 'use rate= cost, the Q/B way
                                'Handle ProAdvisor weridness
                                Tmp3 = 1
                            Else
                                'We will handle this below, otherwise the divided by 0 error will be triggerd here
                            End If
                            Dim K = ValDecSymFun(tmpCost, "")
                        Else
                            'error on the item
                        End If
                    Else
                        ' With no item cost to use, the cost becomes the price, so the derived
                        ' markup is 0.00.
                        TempMkup = ""
                        tmpCost = NewPrice
                    End If
                    ' For example, price 12.50, cost 10.00 and quantity 4 give 10.00. When
                    ' option 11 forces Tmp3 to 1, the result is 2.50 per unit.
                    x = (ValDecSymFun(NewPrice, "") - ValDecSymFun(tmpCost, "")) * Tmp3
                    TempMkup = Format(x, CurrencyPurchaseFormat)
                Else
                    'error  no price
                End If
            End If
            QBSetVal(EstimateLineAdd.ORRate.Rate, NumStr, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(EstimateLineAdd.Amount, pAmt, True, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(EstimateLineAdd.Desc, pDesc, False, False, False, "", True, CurrencyPurchaseFormat, "")
            ' A line class takes priority over the estimate's header class.
            If pLineClass <> "" Then
                QBSetVal(EstimateLineAdd.ClassRef.FullName, pLineClass, False, False, False, "", True, CurrencyPurchaseFormat, "")
            Else
                QBSetValFN(EstimateLineAdd.ClassRef, pClass)
            End If
            ' A price ending in "%" goes to RatePercent without the sign, so "15%" is sent as
            ' "15". Any other price is sent as a plain Rate.
            If Right(pPrice, 1) <> "%" Then
                QBSetVal(EstimateLineAdd.ORRate.Rate, pPrice, False, False, False, "", True, CurrencyPurchaseFormat, "")
            Else
                QBSetVal(EstimateLineAdd.ORRate.RatePercent, Replace(pPrice, "%", ""), False, False, False, "", True, CurrencyPurchaseFormat, "")
            End If
            If Len(TempMkup) > 0 Then
                ' A markup ending in "%" is sent as a percentage. Any other markup must pass
                ' the numeric check and is sent as an amount.
                If (Right(TempMkup, 1)) = "%" Then
                    QBSetVal(EstimateLineAdd.ORMarkupRatePriceLevel.MarkupRatePercent, Left(TempMkup, Len(TempMkup) - 1), False, False, False, "", True, CurrencyPurchaseFormat, "")
                Else
                    NumStr = TempMkup
                    If NumStr <> "" Then
                        If CheckNumerics(NumStr, 0, 99999, False, True, True, 5, False, False, tmp) = False Then
                            Msg = "Markup (" & TempMkup & ")is not numeric " & tmp & " Row#=" & ExcelStuffM.Row
                            DoErrorsNoReturnCancelStop(Msg, "ERROR" & vbTab & Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                            ' On Cancel the function exits here and returns False.
                            If retB = 2 Then aTransImporterM.FormMain.lblMsg.Text = "Canceled (ELAS05776)" : Exit Function
                        End If
                    End If
                    CommonM.D2 = 1.0#
                    TempMkupstring = TempMkup

                    CommonM.D = FixVal(TempMkup, False, True)
                    ' With option 11 checked, the markup sent is the FixVal result with five
                    ' decimals, so 2.5 becomes "2.50000".
                    If aTransImporterM.FormMain.lstOptSettings.GetItemChecked(11) Then 'use rate= cost, the Q/B way
                        If Qty <> "" Then
                            CommonM.D2 = ValDecSymFun(Qty, "")
                        End If
                        TempMkupstring = Format(CommonM.D, "0.00000")
                    End If
                    CommonM.D = ValDecSymFun(TempMkup, "") * CommonM.D2
                    QBSetVal(EstimateLineAdd.ORMarkupRatePriceLevel.MarkupRate, TempMkupstring, False, False, False, "", True, CurrencyPurchaseFormat, "")
                End If
            End If
            If pDoTax Then TaxesM.TransLineSetTax(EstimateLineAdd, False, EstimateAdd, pTaxCode, "")
        Else   'use the OREstimateLineGroupAdd object because this is a group
            EstimateLineGroupAdd = orEstimateLineAdd.EstimateLineGroupAdd
            QBSetVal(EstimateLineGroupAdd.ItemGroupRef.FullName, pItem, False, False, False, "", True, CurrencyPurchaseFormat, "")
            PropertyRet = EstimateLineGroupAdd
        End If
        QBSetVal(PropertyRet.Quantity, Qty, False, False, False, "", True, CurrencyPurchaseFormat, "")
        QBSetVal(PropertyRet.UnitOfMeasure, pUOM, False, False, False, "", True, CurrencyPurchaseFormat, "")

        ' An index of -1 means the item was not found in the item lookup. The inventory site
        ' is only set for inventory and assembly items, and only when sites are supported.
        If ThisItemNdx > -1 Then ' this estimate line is a real item
            If ItemXTypeAR(ThisItemNdx) = QBFC16.ENORItemRet.orirItemInventoryRet OrElse ItemXTypeAR(ThisItemNdx) = QBFC16.ENORItemRet.orirItemInventoryAssemblyRet Then 'If it is an inventory transaction then we can try to set the inventory site 
                If IsInventorySitesSupported Then
                    QBSetValFN(PropertyRet.InventorySiteRef, pInventorySite)
                End If
            End If
        End If
        EstimateLineAddSub = True
' This is the common exit. It logs the result and any reason.
L0:         fnDebug("Estimate Line Add Sub Exit " & EstimateLineAddSub & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function

L1:         Ern = Err.Number : Erd = Err.Description
        Msg = "Estimate Line Add Sub Err= " & Ern & " " & Erd
        ' In testing mode the code breaks into the debugger. Resume then retries the failing
        ' statement.
        If MyTesting Then
            Stop
            If Ern = qbErrNotInVer Or Ern = 438 Then
                Resume Next
            End If
            Resume
        End If
        ' A feature the SDK version lacks, or error 438 (a member the object does not
        ' support), is logged with the request XML. The failing step is skipped, so the line
        ' is kept without that field.
        If Ern = qbErrNotInVer Or Ern = 438 Then
            fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
            fnDebug(RequestMsgSet.ToXMLString(), 5, False, True, True, False, False, False, 2000000, 0, "")
            Resume Next
        End If
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        ' Any other error is reported and the function exits through L0 with a False result.
        Resume L0
    End Function
#End Region
End Module
