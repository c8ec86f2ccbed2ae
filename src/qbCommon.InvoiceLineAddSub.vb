' Appends one line to the invoice request held in the module-level InvoiceAdd object, using the
' QBFC16 interop types. Unless Doing is "L", it first starts the invoice header through
' InvoiceAddSub. Then it adds an entry to ORInvoiceLineAddList. That entry is an ordinary line or
' an item-group line, chosen by the item type cached in ItemXTypeAR at ThisItemNdx. It shares
' state with the rest of qbCommon through module variables (InvoiceAdd, orInvoiceLineAdd,
' InvoiceLineAdd, InvoiceLineGroupAdd, WhereAT, retB). Failures come back to the caller as False
' with the reason in pOutReason.
Option Strict Off
Option Explicit On

Imports System.Object
Imports Interop.QBFC16
Imports System.Math
Imports System.Reflection

Partial Module qbCommon

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
    ''' <summary>
    ''' Returns True only after a line, blank or filled, has been appended. Every early exit from
    ''' the Try leaves the result False. pItem and pItemListID are ByVal, so clearing them below
    ''' never reaches the caller, while pOutReason is ByRef and carries the failure or status text
    ''' back.
    ''' </summary>
    Public Function InvoiceLineAddSub(ByVal pName As String, _
                                   Optional ByRef pDate As String = "", _
                                   Optional ByRef pPO As String = "", _
                                   Optional ByVal pItem As String = "", _
                                   Optional ByVal pItemListID As String = "", _
                                   Optional ByRef pQty As String = "", _
                                   Optional ByRef pPrice As String = "", _
                                   Optional ByRef pAmt As String = "", _
                                   Optional ByRef pDesc As String = "", _
                                   Optional ByRef pIsTaxable As String = "", _
                                   Optional ByRef pServiceDate As String = "", _
                                   Optional ByRef pLineClass As String = "", _
                                   Optional ByRef pCFAR() As String = Nothing, _
                                   Optional ByRef pAccnt As String = "", _
                                   Optional ByRef pDoTax As Boolean = True, _
                                   Optional ByRef pPending As Boolean = False, _
                                   Optional ByRef pShipMethod As String = "", _
                                   Optional ByRef pGroup As Boolean = False, _
                                   Optional ByRef pTaxCode As String = "", _
                                   Optional ByRef pUOM As String = "", _
                                   Optional ByRef pBlankLine As Boolean = False, _
                                   Optional ByVal pInventorySite As String = "", _
                                   Optional ByVal pSOTxnID As String = "", _
                                   Optional ByVal pSOLineTxnID As String = "", _
                                   Optional ByVal pToPrint As String = "", _
                                   Optional ByVal pToEmail As String = "", _
                                   Optional ByRef pOutReason As String = "") _
                         As Boolean
#Enable Warning BC42105 ' Function doesn't return a value on all code paths

        Dim tStr As String
        Try
            ' Entry trace of every input, plus the module-level LineAmtStr and Doing, written
            ' before anything is changed so a failed call can be matched to its inputs.
            tStr = "Invoice Line Add Sub Enter " & pName & "/" & pItem & _
                " Do Tax=" & pDoTax & " pIsTaxable=" & pIsTaxable & " Tax Code=" & pTaxCode & _
               " LIstid=" & pItemListID & LineAmtStr & "/" & pQty & "/" & pPrice & "/" & pAmt & "/" _
               & " Doing=" & Doing _
               & " SOTxnID=" & pSOTxnID _
               & " SOLineID=" & pSOLineTxnID _
               & " UOM=" & pUOM
            fnDebug(tStr, 5, False, True, True, False, False, False, 2000000, 0, "")
            Dim LineAmtStr1 As String
            Dim tmpStr As String

            Dim i As Short


            ' WhereAT is module-level checkpoint text; it moves to "ILAD, End " only once all line
            ' fields have been set.
            WhereAT = "ILAD, 111 " ' another debug checkpoint 
            ' Doing = "L" means the header already exists from an earlier call and only a line is
            ' added. Any other value builds the header first from the customer name, date, PO and
            ' print flag, plus the module-level pEnding.
            If Doing <> "L" Then
                If Not InvoiceAddSub(pName, pDate, "", pEnding, _
                                     "", "", "", "", pToPrint, "", "", Nothing, Nothing, pPO, _
                                     "", "", "", "", "", Nothing, "", "", "", "", False, "", Nothing, "", pOutReason) Then
                    pOutReason = "Invoice add failed item=" & pItem & " Item Listid=" & pItemListID
                    Exit Try
                End If
            End If
            Dim objToUse As Object = Nothing
            ' -1 matches none of the ENORItemRet cases tested below, so with no cached item
            ' (ThisItemNdx < 0) the line is handled as an ordinary item: quantity, UOM and tax are
            ' all set.
            Dim itemType As ENORItemRet = -1
            If ThisItemNdx >= 0 Then itemType = ItemXTypeAR(ThisItemNdx)
            ' A blank line is an appended line whose only field is an empty description; the
            ' function then succeeds at once.
            If pBlankLine Then
                pOutReason = "Blank line "
                orInvoiceLineAdd = InvoiceAdd.ORInvoiceLineAddList.Append
                InvoiceLineAdd = orInvoiceLineAdd.InvoiceLineAdd
                InvoiceLineAdd.Desc.SetValue("")
                InvoiceLineAddSub = True
                Exit Try
            End If
            ' CheckNumerics works on a copy, so pQty itself is untouched; the Quantity field is
            ' later set from pQty.
            Dim saveTStr As String = pQty
            If saveTStr <> "" Then Call CheckNumerics(saveTStr, 0, 99999, False, True, True, 5, False, False, tmpStr)
            orInvoiceLineAdd = InvoiceAdd.ORInvoiceLineAddList.Append
            ' Item groups need the InvoiceLineGroupAdd branch of the OR entry; every other item
            ' type uses InvoiceLineAdd.
            If itemType <> ENORItemRet.orirItemGroupRet Then
                InvoiceLineAdd = orInvoiceLineAdd.InvoiceLineAdd
                If pBlankLine Then
                    pOutReason = "Blank line group "
                    InvoiceLineAdd.Desc.SetValue("")
                    InvoiceLineAddSub = True
                    Exit Try
                End If
                ' With no sales order TxnID the line names its item directly. With one, it instead
                ' links to that sales order line through LinkToTxn.
                If pSOTxnID = "" Then
                    Dim soLineTxnID As String = ""
                    ' Linking from the sales order line ID held in field 133 happens only when
                    ' thisPV is 7 or more, the temporary-invoice option is on and "use entire
                    ' sales order" is off.
                    If thisPV >= 7 Then
                        If FormInternal.optTempInvoice.Checked Then
                            If Not FormMain.chkFromSalesOrderUseEntire.Checked Then
                                Call GetFldIfThere(soLineTxnID, 133, False, 0)
                                If soLineTxnID <> "" Then
                                    ' Resets InvoiceLines2bAddedAR to 101 empty slots (0 to 100)
                                    ' before DoTransFromSO fills it.
                                    ReDim InvoiceLines2bAddedAR(100)
                                    If Not DoTransFromSO(InvoiceAdd, soLineTxnID, "", "", InvoiceLineAdd, Nothing, pOutReason) Then
                                        ' retB = 2 after the callee ends the call here with a
                                        ' False result.
                                        If retB = 2 Then
                                            Exit Try
                                        End If
                                        pOutReason = "Failed to create transaction from Sales Order Line " & pOutReason & " Name=" & TheName & " RefNo=" & TheRefNo & " Record#=" & InCntWorkingOn
                                        FormMain.lblMsg.Text = pOutReason
                                        saveTStr = "ERROR"
                                        ' With "don't create if" checked, the user is asked
                                        ' whether to go on; any answer but retB = 2 falls through
                                        ' and the line is added with the caller's item. Unchecked,
                                        ' a warning is logged and the line is not added.
                                        If FormMain.chkFromSalesOrderDontCreateIf.Checked Then
                                            Call DoErrorsNoReturnCancelStop(pOutReason, "ERROR" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate, Cancel to cancel operation", vbYesNo _
                                                                  , 7, False, False, True, False, Nothing)
                                            If retB = 2 Then
                                                Exit Try
                                            End If
                                        Else
                                            WriteLog("WARNING" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & _
                                                     "Could NOT link from sales order " & pOutReason, False, False, "", "", "", "", "", "", "added", "")
                                            Exit Try
                                        End If
                                    Else
                                        ' After a successful link the item name and ListID are
                                        ' emptied, so the two calls below receive empty strings,
                                        ' and the exit trace shows them empty.
                                        pItem = ""
                                        pItemListID = ""
                                    End If
                                End If
                            End If
                        End If
                    End If

                    Call QBSetValFN(InvoiceLineAdd.ItemRef, pItem)
                    Call QBSetVal(InvoiceLineAdd.ItemRef.ListID, pItemListID, False, False, False, "", True, CurrencyPurchaseFormat, "")
                Else

                    Call QBSetVal(InvoiceLineAdd.LinkToTxn.TxnID, pSOTxnID, False, False, False, "", True, CurrencyPurchaseFormat, "")
                    Call QBSetVal(InvoiceLineAdd.LinkToTxn.TxnLineID, pSOLineTxnID, False, False, False, "", True, CurrencyPurchaseFormat, "")

                End If
                Call QBSetVal(InvoiceLineAdd.ServiceDate, pServiceDate, False, False, False, "", True, CurrencyPurchaseFormat, "")

                objToUse = InvoiceLineAdd

                ' A non-empty price is checked on a copy, turned into a number with ValDecSymFun
                ' and formatted with FormatPrice before it becomes the line Rate. An empty pPrice
                ' leaves Rate unset.
                Dim priceStr As String = pPrice
                If priceStr <> "" Then
                    Call CheckNumerics(priceStr, 0, 99999, False, True, True, 5, False, False, tmpStr)
                    priceStr = Format(ValDecSymFun(priceStr, ""), FormatPrice)
                    Call QBSetVal(InvoiceLineAdd.ORRatePriceLevel.Rate, priceStr, False, False, False, "", True, CurrencyPurchaseFormat, "")
                End If

                Call QBSetVal(InvoiceLineAdd.Amount, pAmt, True, False, False, "", True, CurrencyPurchaseFormat, "")

                Call QBSetVal(InvoiceLineAdd.Desc, pDesc, False, False, False, "", True, CurrencyPurchaseFormat, "")
                Call QBSetVal(InvoiceLineAdd.ClassRef.FullName, pLineClass, False, False, False, "", True, CurrencyPurchaseFormat, "")

                ' Discount items get no unit of measure.
                If itemType <> ENORItemRet.orirItemDiscountRet Then
                    Call QBSetVal(InvoiceLineAdd.UnitOfMeasure, pUOM, False, False, False, "", True, CurrencyPurchaseFormat, "")
                End If
                ' Tax is set unless the line's own item is a sales tax item or tax group. A False
                ' result from TransLineSetTax does not stop the line from being added.
                If pDoTax Then
                    If itemType <> ENORItemRet.orirItemSalesTaxRet AndAlso itemType <> ENORItemRet.orirItemSalesTaxGroupRet Then
#Disable Warning BC42016 ' Conversion from 'Long' to 'Short' may lose data.
                        If Not TransLineSetTax(InvoiceLineAdd, False, InvoiceAdd, pTaxCode, pOutReason) Then
                            i = i
                        End If
#Enable Warning BC42016 ' Conversion from 'Long' to 'Short' may lose data.
                    End If
                End If
            Else ' is the start of a group
                ' A group line carries only the group reference and service date here; account,
                ' quantity and inventory site are set below through objToUse.
                InvoiceLineGroupAdd = orInvoiceLineAdd.InvoiceLineGroupAdd
                Call QBSetVal(InvoiceLineGroupAdd.ItemGroupRef.FullName, pItem, False, False, False, "", True, CurrencyPurchaseFormat, "")
                Call QBSetVal(InvoiceLineGroupAdd.ItemGroupRef.ListID, pItemListID, False, False, False, "", True, CurrencyPurchaseFormat, "")
                Call QBSetVal(InvoiceLineGroupAdd.ServiceDate, pServiceDate, False, False, False, "", True, CurrencyPurchaseFormat, "")
                objToUse = InvoiceLineGroupAdd 'the quantity on an item group doesnt change the amount, and the unit of measure must remain the same

            End If
            ' objToUse is typed Object and, with Option Strict Off, is late-bound, so the same
            ' calls reach whichever line type was built.
            Call QBSetValFN(objToUse.OverrideItemAccountRef, pAccnt)
            ' Quantity is skipped for discount, sales tax and sales tax group items, and set for
            ' everything else, groups included.
            Select Case itemType
                Case ENORItemRet.orirItemDiscountRet, ENORItemRet.orirItemSalesTaxRet, ENORItemRet.orirItemSalesTaxGroupRet
                Case Else
                    Call QBSetVal(objToUse.Quantity, pQty, False, False, False, "", True, CurrencyPurchaseFormat, "")
            End Select

            ' Only the first character of pIsTaxable counts, in any case. "yes" gives "Y", so the
            ' default taxable code is used; "false" gives "F", so the non-taxable code is used;
            ' "1" or an empty string sets no code. The code goes only on ordinary lines, never on
            ' group lines.
            LineAmtStr1 = ""
            If Len(pIsTaxable) > 0 Then
                tmpStr = UCase(Left(pIsTaxable, 1))
                If tmpStr = "T" Or tmpStr = "Y" Then
                    LineAmtStr1 = DefaultTaxableSalesTaxCode
                ElseIf tmpStr = "F" Or tmpStr = "N" Then
                    LineAmtStr1 = DefaultNonTaxableSalesTaxCodeRef
                End If
            End If
            If LineAmtStr1 <> "" AndAlso objToUse Is InvoiceLineAdd Then Call QBSetValFN(InvoiceLineAdd.SalesTaxCodeRef, LineAmtStr1)
            ' An inventory site is set only for inventory and inventory assembly items, and only
            ' when the connected file supports sites.
            If ThisItemNdx > -1 Then
                If ItemXTypeAR(ThisItemNdx) = ENORItemRet.orirItemInventoryRet OrElse _
                        ItemXTypeAR(ThisItemNdx) = ENORItemRet.orirItemInventoryAssemblyRet Then
                    If IsInventorySitesSupported Then
                        Call QBSetValFN(objToUse.InventorySiteRef, pInventorySite)
                    End If
                End If
            End If
            ' When pCFAR has any elements, exactly one DataExtList entry is appended to
            ' InvoiceLineAdd, however many elements there are.
            If Not pCFAR Is Nothing Then
                If pCFAR.Length > 0 Then
                    Call InvoiceLineAdd.DataExtList.Append
                    For cfNdx As Integer = 0 To pCFAR.Length - 1
                        If pCFAR(cfNdx) <> "" Then
                        End If
                    Next
                End If
            End If

            WhereAT = "ILAD, End "

            ' Reached only when no step above left the Try early.
            InvoiceLineAddSub = True
        Catch ex As Exception
            ' Ern and Erd keep the error number and message at module level. The reason adds the
            ' inner exception's message when there is one, and DoErrorsNoReturn then puts a Yes/No
            ' prompt to the user; the function returns False.
            Ern = Err.Number : Erd = ex.Message

            pOutReason = "Invoice Line Add Sub Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then
                pOutReason &= " " & ex.InnerException.Message
            End If
            Dim tt As String = Right(ex.StackTrace, 20)
            If MyTesting Then Stop
            Call DoErrorsNoReturn(pOutReason, "ERROR" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate", vbYesNo _
                          , 7, False, False, True, False, Nothing)
        End Try

Seeya:
        ' Exit trace runs on every path, whether success, early exit or exception, and records the
        ' result, the reason and the item values as they stand at the end.
        tStr = "Invoice Line Add Sub Exit " & InvoiceLineAddSub & " " & pOutReason _
            & " item=" & pItem _
            & " Listid=" & pItemListID

        fnDebug(tStr, 5, False, True, True, False, False, False, 2000000, 0, "")
        Return InvoiceLineAddSub
    End Function

    Public ServiceDate As Object

End Module
