' Adds one imported line to the sales or purchase transaction type picked on the form's template
' options, and fills combo boxes with the active payment terms. LineAdd first works out per-line
' display flags and the reference number, then, for the chosen type, runs the qbCommon header call
' when pDoTransAdd is True, followed by that type's line call. It relies on shared form and module
' state (TheRefNo, ThisItemNdx, ThisChar-style scratch variables, B flags, Row, InCntWorkingOn),
' so it must run after the current import row has been loaded. PopulateCBOTerms reads the terms
' held in TermsCollection, which must already be loaded; if it is Nothing the combos are left
' untouched.
Imports Microsoft.Office.Interop
Imports Interop.QBFC16
Imports AaaTeXFTPClass
Imports AaaTeXFTPclient
Imports TransImporter4.CommonM.clsRegExC
Imports TransImporter4.ExcelStuffM
Imports TransImporter4.OSCommon

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form
#Region "Template Invoice"
#End Region
    ''' <summary>
    ''' Returns True only when a line call succeeds and, when pDoTransAdd is True, the header call
    ''' also succeeded; any failing qbCommon call jumps to NormalExit with the result still False
    ''' and the reason left in pOutReason. Pass pDoTransAdd = True for the first line of a
    ''' transaction and False for the later lines.
    ''' </summary>
    Function LineAdd(ByVal pName As String, Optional ByVal pDate As String = "", Optional ByVal pItem As String = "", Optional ByVal pQty As String = "", Optional ByVal pPrice As String = "", Optional ByVal pAmt As String = "", Optional ByVal pDesc As String = "", Optional ByVal pDoTax As Boolean = True, Optional ByVal pShipMethod As String = "", Optional ByVal pTemplate As String = "", Optional ByVal pRep As String = "", Optional ByVal pClass As String = "", Optional ByVal pClassListID As String = "", Optional ByVal pPending As Boolean = False, Optional ByVal pGroup As Boolean = False, Optional ByVal pServiceDate As String = "", Optional ByVal pPONum As String = "", Optional ByVal pMemo As String = "", Optional ByVal pARAccnt As String = "", Optional ByVal pListID As String = "", Optional ByVal pRefNo As String = "", Optional ByVal pItemListID As String = "", Optional ByVal pTaxCode As String = "", Optional ByVal pDoTransAdd As Boolean = True, Optional ByVal pBlankLine As Boolean = False, Optional ByVal pInventorySite As String = "", Optional ByVal pCost As String = "", Optional ByVal pInventorySitelocation As String = "", Optional ByRef pOutReason As String = "") As Boolean
        ''ponum = refnumber
        ''returns true if transaction created
        LineAdd = False
        ' Every header call gets this copy rather than pMemo itself.
        Dim pCorrectedMemo As String = pMemo
        On Error GoTo Err_
        CommonM.fnDebug("Line Add Entered " & pItem & "/" & pAmt & " Do Trans=" & pDoTransAdd & " Blank=" & pBlankLine, 5, False, True, True, False, False, False, 2000000, 0, "")
        ' pPONum2 is the reference passed to the sales receipt, sales order, estimate and purchase
        ' order headers; a non-empty shared TheRefNo overrides pRefNo, so with pRefNo "A1" and
        ' TheRefNo "1005" the header gets "1005".
        Dim pPONum2 As String = pRefNo
        Dim ThisChar As String = TheRefNo
        If ThisChar <> "" Then pPONum2 = ThisChar
        Dim pLine2 As Object = Nothing
        ' Blanking happens before the item lookup below, so a blank line is looked up with an
        ' empty item name.
        If pBlankLine Then
            pItem = ""
            pQty = ""
            pDesc = ""
            pPrice = ""
            pCost = ""
        End If
        B = aTransImporterM.FormSettingsBase.optItemQuery(0).Checked
        B1 = True
        ' A lookup runs only when no index is set yet (negative), the first item-query option is
        ' checked, and the index is not the specific value -99999939, which skips the lookup.
        If ThisItemNdx < 0 AndAlso B AndAlso ThisItemNdx <> -99999939 Then
            ThisItemNdx = GetThisItemNdx(pItem, "", True, True, Nothing, lstOptSettings.GetItemChecked(16), "", True, Nothing, pOutReason)
        End If
        Dim pRotate As Boolean = lstOptSettings.GetItemChecked(17)
        ' Field 72 of the current row can switch pRotate on but never off: "Yes", "True" or "1"
        ' (first character Y, T or 1) turn it on, while any other value keeps the checkbox
        ' setting.
        GetIfThereEither(ThisChar, 72, True, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
        If ThisChar <> "" Then
            ThisChar = Strings.Left(ThisChar, 1)
            If ThisChar = "T" OrElse ThisChar = "Y" OrElse ThisChar = "1" Then pRotate = True
        End If
        Dim pHideDesc As Boolean = lstOptSettings.GetItemChecked(18)
        ' Field 73 works the same way for pHideDesc, but is trimmed first, so " Y" still counts as
        ' Y.
        GetIfThereEither(ThisChar, 73, True, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
        ThisChar = Trim(ThisChar)
        If ThisChar <> "" Then
            ThisChar = Strings.Left(ThisChar, 1)
            If ThisChar = "T" OrElse ThisChar = "Y" OrElse ThisChar = "1" Then pHideDesc = True
        End If
        If aTransImporterM.FormInternal.optTempInvoice.Checked OrElse aTransImporterM.FormInternal.optTempInvoicePayment.Checked Then
            If pDoTransAdd Then
                ' This only records the reason and does not stop the header call.
                If pName = "" Then pOutReason = "Customer is missing for line add row#=" & Row & " (LADD)"
                Dim pRefNum As String = aTransImporterM.TheRefNo
                ' With option 15 checked, a numeric reference number is passed through
                ' ValDecSymFun before the invoice header gets it; a non-numeric one such as
                ' "INV-7" goes through unchanged.
                If aTransImporterM.FormMain.lstOptSettingsPro.GetItemChecked(15) AndAlso IsNumeric(pRefNum) Then
                    pRefNum = CommonM.ValDecSymFun(pRefNum, "")
                End If
                ' These locals are passed to the header call only to fill its parameter list;
                ' their values are not read again here.
                Dim pTerms As String = "", pBillAddr As String = "",
                pCustMsg As String = "", pParmCustomer As String = "",
                pParmCreated As String = "", pParmSOSource As String = "",
                pParmCreatedUser As String = "", pParmLastUser As String = "",
                pPOSOnum As String = "", pCustSOsource() As String = Nothing,
                pORBilling As String = "", pSalesTax As String = "",
                pORPO() As String = Nothing, pPOSONumber As String = "",
                pBillDate As String = "", pBillDueDate As String = "",
                pParmCanCombine As String = "", pParmShippingMult As String = ""
                Dim pTemplateAdded As Boolean = False
                Dim pQBCustomerAR As String = "", pAROut() As String = Nothing, pARFullName As String = "", pDepositScrambledStockNumber As String = ""

                ' If the header fails, the line call is skipped.
                If Not qbCommon.InvoiceAddSub(pName, pTerms, pShipMethod, pCorrectedMemo, pBillAddr, pCustMsg, pParmCustomer, pParmCreated, pParmSOSource, pParmCreatedUser, pParmLastUser, pORPO, pCustSOsource, pPOSOnum, pRefNum, pBillDate, pBillDueDate, pORBilling, pSalesTax, pARAccnt, pPOSONumber, pRep, pParmCanCombine, pParmShippingMult, pTemplateAdded, pQBCustomerAR, pAROut, pARFullName, pDepositScrambledStockNumber) Then
                    GoTo NormalExit
                End If
            End If ''If pDoTransAdd Then
            ' The invoice branch sets its own True result here, since pLine2 stays Nothing for
            ' invoices.
            If qbCommon.InvoiceLineAddSub(pName, pDate, "", pItem, "", pQty, pPrice, pAmt, pDesc, "", pServiceDate, "", Nothing, "", pDoTax, pPending, pShipMethod, pGroup, pTaxCode, "", pBlankLine, pInventorySite, "", "", CStr(pRotate), CStr(pHideDesc), pOutReason) = False Then GoTo NormalExit
            LineAdd = True
        ElseIf aTransImporterM.FormInternal.optTempCreditMemo.Checked Then
            ' pLine2 is taken before the header call; the final check uses it to tell whether a
            ' transaction object exists for this type.
            pLine2 = qbCommon.CreditMemoAdd
            If pDoTransAdd Then
                Dim pTerms As String = "", pBillAddr As String = "", pCustMsg As String = "",
                pParmCreated As String = "", pParmSOsource As String = "",
                pParmCreatedUser As String = "", pParmLastUser As String = "",
                pParmCustSOsource As String = "", pOrderPrefs() As String = Nothing,
                pPOSONum As String = "", pBillDate As String = "",
                pBillDueDate As String = "",
                pTemplateAdded As Boolean = False, pQBCustomerAR As String = "",
                pAROut() As String = Nothing, pARFullName As String = "", pDepositScrambledStockNumber As String = ""

                If Not qbCommon.CreditMemoAddSub(pName, pTerms, pBillAddr, pCustMsg, pARAccnt, pParmSOsource,
                             CStr(pRotate), CStr(pHideDesc), pShipMethod, pParmCreated, pParmCreatedUser,
                             TemplateSales, pOrderPrefs, pAROut, pPOSONum, pParmCustSOsource, pCorrectedMemo, pBillDate, pBillDueDate, pRep, pTemplateAdded, pQBCustomerAR, pARFullName, pDepositScrambledStockNumber, Nothing, pOutReason) Then GoTo NormalExit
            End If
            ' With option 13 checked, credit amounts are sent as absolute values: a qty of "-5"
            ' becomes "5"; empty fields are left empty.
            If lstOptSettingsPro.GetItemChecked(13) Then ''make positive credit amounts
                If pQty <> "" Then pQty = Math.Abs(CommonM.FixVal(pQty, False, True))
                If pPrice <> "" Then pPrice = Math.Abs(CommonM.FixVal(pPrice, False, True))
                If pAmt <> "" Then pAmt = Math.Abs(CommonM.FixVal(pAmt, False, True))
            End If
            ' The credit memo line uses sTrnsDate instead of pDate.
            If qbCommon.CreditMemoLineAddSub(pName, "", sTrnsDate, pItem, pAmt, pQty, "", "", "", pDesc, pPrice, Nothing, pDoTax, pTaxCode, pServiceDate, pGroup, "", "", pInventorySite, "", pBlankLine, "", "", "", "", False, "", "", False, "", "", "", "", "", "", pOutReason) = False Then GoTo NormalExit
        ElseIf aTransImporterM.FormInternal.optTempSalesReceipt.Checked Then
            pLine2 = qbCommon.SalesReceiptAdd
            If pDoTransAdd Then
                ' Field 116 supplies the account for the sales receipt header; when empty, the
                ' part of cboAccnt2Default before its delimiter is used instead.
                GetIfThereEither(ThisChar, 116, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
                If ThisChar = "" Then ThisChar = CommonM.B4DLM(cboAccnt2Default.Text, "", "", Nothing)  ''Old Behaviour is Default if nothing
                Dim pTerms As String = "", pBillAddr As String = "", pCustMsg As String = "",
                    pParmCustomer As String = "", pParmCreated As String = "", pParmSORep As String = "", pBillAccnt As String = "", pParmCreatedUser As String = "",
                    pParmLastUser As String = "", pClassLocal As String = "", pClassListIDLocal As String = "", pBillAdd As String = "",
                    pParmCanCombine As String = "", pAROut() As String = Nothing
                If Not qbCommon.SalesReceiptAddSub(pName, pTerms, pCorrectedMemo, pBillAddr, pCustMsg, pParmCustomer, pParmCreated, pParmSORep, pBillAccnt, pClassLocal, pClassListIDLocal, pPONum2, Nothing, Nothing, pParmCanCombine, "", pShipMethod, "", "", pRep, pParmCreatedUser, pParmLastUser, ThisChar, pBillAdd, pAROut, "", pOutReason) Then GoTo NormalExit
            End If
            ' Tax is passed as True only when pDoTax is set and TaxCodeDefaultToQBBol is False.
            B3 = pDoTax AndAlso TaxCodeDefaultToQBBol = False
            If qbCommon.SalesReceiptLineAddSub(pName, pDate, pItem, "", CStr(pPending), "", pTemplate, "", "", CStr(pRotate), CStr(pHideDesc), "", "", pShipMethod, pQty, pPrice, pAmt, "", pDesc, "", pServiceDate, "", "", B3, pTaxCode, pInventorySite, "", pBlankLine, pOutReason) = False Then GoTo NormalExit
        ElseIf aTransImporterM.FormInternal.optTempSalesOrder.Checked Then
            pLine2 = qbCommon.SalesOrderAdd
            If pDoTransAdd Then
                Dim pTerms As String = "", pBillAddr As String = "", pCustMsg As String = "", pParmCustomer As String = "", pParmCreated As String = "", pParmCreatedUser As String = "", pParmLastUser As String = "",
                pORBilling As String = "", pSalesTax As String = "", pParmSOSource As String = "", pOrderPrefs() As String = Nothing, pAROut() As String = Nothing
                If Not qbCommon.SalesOrderAddSub(pName, pTerms, pCorrectedMemo, pBillAddr, pListID, TemplateSales, pCustMsg, pParmCustomer,
                     CStr(pRotate), CStr(pHideDesc), pParmCreated, pShipMethod, pPONum2, pOrderPrefs, pAROut, pParmCreatedUser, pParmLastUser, pORBilling, pSalesTax, pParmSOSource, pRep, "", "", "", Nothing, pOutReason) Then GoTo NormalExit
            End If
            ' Only the sales order line call gets pItemListID and pInventorySitelocation.
            If qbCommon.SalesOrderLineAddSub(pName, pDate, pItem, pItemListID, pQty, pPrice, pAmt, pDesc, "", "", pDoTax, pTaxCode, pGroup, "", pBlankLine, pInventorySite, pInventorySitelocation, pOutReason) = False Then
                GoTo NormalExit
            End If
        ElseIf aTransImporterM.FormInternal.optTempEstimate.Checked Then
            pLine2 = qbCommon.EstimateAdd
            If pDoTransAdd Then
                Dim pTerms As String = "", pBillAddr As String = "", pCustMsg As String = "", pParmCustomer As String = "", pParmCreated As String = "", pParmCreatedUser As String = "", pParmLastUser As String = "",
                pORBilling As String = "", pSalesTax As String = "", pOrderPrefs() As String = Nothing, pAROut() As String = Nothing
                If Not qbCommon.EstimateAddSub(pName, pListID, pTerms, pCorrectedMemo, pBillAddr, TemplateSales, pCustMsg,
                                               pParmCustomer, pPONum2, pParmCreated, pParmCreatedUser, pParmLastUser,
                                               pOrderPrefs, pAROut, pORBilling, pSalesTax, "", pRep, "", "", "", Nothing, CStr(pRotate), CStr(pHideDesc), pOutReason) Then GoTo NormalExit
            End If
            ' The estimate header and line calls both get pListID.
            If qbCommon.EstimateLineAddSub(pName, pListID, pDate, pItem, pQty, "", "", pAmt, pDesc, pTemplate, "", "", "", "", pPending, "", "", "", pPrice, pDoTax, pGroup, pTaxCode, "", pBlankLine, pInventorySite, pOutReason) = False Then GoTo NormalExit
        ElseIf aTransImporterM.FormInternal.Chks.Item(5).Checked Then
            pLine2 = qbCommon.PurchaseOrderAdd
            If pDoTransAdd Then
                Dim pCustVend As String = "", pAcct As String = "", pMem0 As String = "", pDueDate As String = "", pDiscountDate As String = "",
            pAmt1 As String = "", pAmt2 As String = "", pMemo2 As String = "", pIsPaid As String = "",
            pIsTaxable As String = "", pExpenseAcct1 As String = "", pExpenseAcct2 As String = "",
            pExpenseSubAcct1 As String = "", pExpenseSubAcct2 As String = "",
            pExpenseMemo1 As String = "", pExpenseMemo2 As String = "", pListID1 As String = ""
                If Not qbCommon.PurchaseOrderAddSub(pName, pCustVend, pCorrectedMemo, pAcct, pListID, pMem0, pDueDate, pDiscountDate,
                      pAmt1, pAmt2, pMemo2, pIsPaid, pIsTaxable, pExpenseAcct1, pExpenseAcct2, pPONum2, pExpenseSubAcct1,
                       pExpenseSubAcct2, Nothing, Nothing, pExpenseMemo1, pExpenseMemo2, pListID1) Then GoTo NormalExit
            End If
            ' Purchase order lines use pCost, not pPrice, as their rate.
            If Not qbCommon.PurchaseOrderLineAddSub(pName, pDate, pItem, pQty, pCost, pAmt, pDesc, "", "", "", "", pTaxCode, "", Nothing, Nothing, False, "", "", "", pInventorySite, pOutReason) Then GoTo NormalExit
        Else
            ' Bill and item receipt have no header call here; the target object is passed straight
            ' into PurchaseLineAddSub. If neither option is checked, no call is made and the
            ' result depends only on the final check.
            If aTransImporterM.FormInternal.optTempBill.Checked Then
                If qbCommon.PurchaseLineAddSub(qbCommon.BillAdd, pName, pDate, pItem, pQty, pCost, pAmt, pDesc, "", "", "", "", pTaxCode, "", Nothing, Nothing, False, "", pInventorySite, "", pOutReason) = False Then GoTo NormalExit
                LineAdd = True
            ElseIf aTransImporterM.FormInternal.optTempItemReceipt.Checked Then
                If qbCommon.PurchaseLineAddSub(qbCommon.ItemReceiptAdd, pName, pDate, pItem, pQty, pCost, pAmt, pDesc, "", "", "", "", pTaxCode, "", Nothing, Nothing, False, "", pInventorySite, "", pOutReason) = False Then GoTo NormalExit
                LineAdd = True
            End If
        End If
        ' This check can only raise the result to True: it succeeds when no transaction was
        ' required, or when pLine2 holds a transaction object. It never clears a True set earlier,
        ' though pOutReason can still receive the message.
        If pDoTransAdd = False OrElse Not pLine2 Is Nothing Then
            LineAdd = True
        Else
            pOutReason = "No Trans Created Record#=" & InCntWorkingOn
        End If
NormalExit:
        ' This exit log is written on every path, including after an error.
        CommonM.fnDebug("Line Add Exit " & LineAdd & " " & pOutReason & " item=" & pItem, 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function
' In testing mode the error stops in the debugger and retries the failing line. Otherwise the
' error is reported with a continue/terminate prompt, and the function resumes at NormalExit with
' whatever result had been set so far.
Err_:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Line Add err=" & Ern & " " & Erd
        If MyTesting = True Then Stop : Resume
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", vbYesNo, 7, False, False, True, False, Nothing)
        Resume NormalExit
    End Function
    ''' <summary>
    ''' Opens Explorer on the program folder; errors from Shell are ignored, and retB receives the
    ''' started process ID.
    ''' </summary>
    Private Sub lblWorkingFolder_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblWorkingFolder.DoubleClick
        On Error Resume Next
        retB = Shell(WinDir & "\Explorer.exe /e, """ & ProdPath & """", AppWinStyle.NormalFocus, False, -1)
    End Sub ''lblWorkingFolder_DoubleClick
    ''' <summary>
    ''' Each combo in pCBOCOL gets rebuilt in this order: an empty first entry, then pExtra (each
    ''' element if it is an array, or the single value), then the name of each active term. For
    ''' example, pExtra "Custom" with terms Net 30 (active) and Net 60 (inactive) gives "",
    ''' "Custom", "Net 30". Returns True once all combos are filled.
    ''' </summary>
    Function PopulateCBOTerms(ByRef pCBOCOL As Object, Optional ByRef pExtra As Object = Nothing) As Boolean
        PopulateCBOTerms = False
        Dim Item2 As Short
        Dim TempVar2 As String
        On Error GoTo Err_
        If TermsCollection Is Nothing Then Exit Function
        ' The shared CommonM.CBO is used as the loop variable, so after the call it refers to the
        ' last combo filled.
        For Each CommonM.CBO In pCBOCOL
            CommonM.CBO.Items.Clear()
            CommonM.CBO.Items.Add("")
            If Not IsNothing(pExtra) Then
                If IsArray(pExtra) Then
                    For Item2 = 0 To UBound(pExtra)
                        CommonM.CBO.Items.Add(pExtra(Item2))
                    Next
                Else
                    CommonM.CBO.Items.Add(pExtra)
                End If
            End If
            For Each ORTermsRet In TermsCollection
                Dim TempVar As Object = Nothing
                ' A term counts as active unless its IsActive value is present and converts to
                ' False; an empty value keeps it.
                B = True
                If ORTermsRet.ortype = ENORTermsRet.ortStandardTermsRet Then
                    TempVar = ORTermsRet.StandardTermsRet
                    StandardTermsRet = ORTermsRet.StandardTermsRet
                    QBGetVal(StandardTermsRet.IsActive, TempVar2, False, False, False)
                    If TempVar2 <> "" Then B = CBool(TempVar2)
                ElseIf ORTermsRet.ortype = ENORTermsRet.ortDateDrivenTermsRet Then
                    TempVar = ORTermsRet.DateDrivenTermsRet
                    DateDrivenTermsRet = ORTermsRet.DateDrivenTermsRet
                    QBGetVal(DateDrivenTermsRet.IsActive, TempVar2, False, False, False)
                    If TempVar2 <> "" Then B = CBool(TempVar2)
                End If
                ' Entries of any other ORTermsRet type leave TempVar as Nothing and are skipped.
                If Not TempVar Is Nothing Then
                    If B Then
                        TempVar2 = TempVar.Name.getValue
                        CommonM.CBO.Items.Add(TempVar2)
                    End If
                End If
            Next
        Next
        PopulateCBOTerms = True
        Exit Function
Err_:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Populate CBO Terms Err=" & Ern & " hex(" & Hex(Ern) & ") " & Erd
        If MyTesting = True Then Stop : Resume
        ' Errors 438 and 1030 skip only the failing statement, and filling continues. Any other
        ' error is reported, and the function then ends, returning False.
        If Ern = 438 Or Ern = 1030 Then Resume Next
        DoErrorsNoReturn(Msg, "WARNING" & vbTab & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", vbYesNo, 7, False, False, True, False, Nothing)
    End Function
End Class
