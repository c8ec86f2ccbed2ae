' Adds line items to a QuickBooks purchase order request that is being built, creating the order
' header first when needed. It also provides a bill line helper that sends the data to an expense
' line or an item line. The code shares module-level state: PurchaseOrderAdd,
' orPurchaseOrderLineAdd, PurchaseOrderLineAdd, BillAdd, Msg and Ern. A purchase order must exist
' in PurchaseOrderAdd before any line is appended. Errors 438 and qbErrNotInVer resume at the next
' statement, so a field that the installed SDK version lacks is skipped instead of failing the
' line.
Option Strict Off
Option Explicit On

Imports Interop.QBFC16

Partial Module qbCommon


    ''' <summary>
    ''' Returns True only after every field has been set; otherwise pOutReason or Msg explains why.
    ''' pOutORLineAdd is filled at exit on every path, so the caller receives the appended line
    ''' wrapper even on failure.
    ''' </summary>
    Public Function PurchaseOrderLineAddSub(ByRef pName As String, Optional ByRef pDate As String = "", Optional ByRef pItem As String = "", Optional ByRef pQty As String = "", Optional ByRef pCost As String = "", Optional ByRef pAmt As String = "", Optional ByRef pDesc As String = "", Optional ByRef pClass As String = "", Optional ByRef pCust As String = "", Optional ByRef pServiceDate As String = "", Optional ByRef pMPN As String = "", Optional pTaxCode As String = "", Optional pTaxAmt As String = "", Optional ByRef pOutORLineAdd As Object = Nothing, Optional ByRef pOutLineAdd As Object = Nothing, Optional pIsGroup As Boolean = False, Optional pShipTo As String = "", Optional pTrnsOther1 As String = "", Optional pTrnsOther2 As String = "", Optional pInventorySite As String = "", Optional ByRef pOutReason As String = "") As Boolean
        Const PROC As String = "AddPOLine"
        Dim TheVendorName As String
        Dim tmp1 As String = ""
        Dim tmp2 As String = ""
        Dim tmp3 As String = ""
        On Error GoTo ErrorHandler
        pOutReason = ""

        With FormMain
            ' A new header is built unless Doing is "L" and an order already exists, so only in
            ' "L" mode do successive calls add lines to the same purchase order.
            If (Doing <> "L") Or (PurchaseOrderAdd Is Nothing) Then
                ' The vendor message is the form text by default; a non-empty field 63 from the
                ' current input replaces it.
                TheVendorName = .txtVendorMsg.Text
                Call GetFldIfThere(tmp1, 63, False, 0)
                If tmp1 <> "" Then
                    TheVendorName = tmp1
                End If
                ' The ship-to value falls back to the customer when pShipTo is empty.
                tmp3 = pShipTo
                If tmp3 = "" Then
                    tmp3 = pCust
                End If
                If Not PurchaseOrderAddSub(pName, pDate, "", "", "", .cboTemplatePurchase.Text, "", .lstOptSettings.GetItemChecked(17), .lstOptSettings.GetItemChecked(18), "", "", "", .cboClassPurchase.Text, tmp3, TheVendorName, "", "", "", Nothing, Nothing, pTrnsOther1, pTrnsOther2, pOutReason) Then GoTo ExitFunction
            End If
            ' The line is appended before the group check, so the list grows even when the group
            ' path then exits with "Not Supported".
            orPurchaseOrderLineAdd = PurchaseOrderAdd.ORPurchaseOrderLineAddList.Append()

            If pIsGroup Then
                pOutReason = "Not Supported "
                GoTo ExitFunction
            Else
                PurchaseOrderLineAdd = orPurchaseOrderLineAdd.PurchaseOrderLineAdd
                pOutLineAdd = PurchaseOrderLineAdd
            End If

            QBSetVal(PurchaseOrderLineAdd.ItemRef.FullName, pItem, False, False, False, "", True, CurrencyPurchaseFormat, "")
            tmp1 = pQty
            If tmp1 <> "" Then
                ' Quantity must pass the 0 to 99999 range check; a rejection shows the reason on
                ' the form label and returns False without setting pOutReason.
                If Not CheckNumerics(tmp1, 0, 99999, False, True, True, 5, False, False, tmp2) Then
                    Msg = "Invalid Qty" & " (" & tmp1 & ") " & tmp2
                    FormMain.lblMsg.Text = Msg
                    FormMain.lblMsg.Refresh()
                    GoTo ExitFunction
                End If
            End If
            QBSetVal(PurchaseOrderLineAdd.Quantity, tmp1, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(PurchaseOrderLineAdd.ServiceDate, pServiceDate, False, False, False, "", True, CurrencyPurchaseFormat, "")
            ' Errors in the two tax fields are ignored, so a tax code or tax amount that cannot be
            ' set leaves the rest of the line intact.
            On Error Resume Next
            QBSetValFN(PurchaseOrderLineAdd.SalesTaxCodeRef, pTaxCode)
            QBSetVal(PurchaseOrderLineAdd.TaxAmount, pTaxAmt, False, False, False, "", True, CurrencyPurchaseFormat, "")

            On Error GoTo ErrorHandler
            tmp1 = pCost
            If tmp1 <> "" Then
                ' Cost gets the same range check as quantity, but the result is not tested, so
                ' Rate receives tmp1 as the check leaves it, whether or not it passed.
                Call CheckNumerics(tmp1, 0, 99999, False, True, True, 5, False, False, tmp2)
            End If
            QBSetVal(PurchaseOrderLineAdd.Rate, tmp1, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(PurchaseOrderLineAdd.Amount, pAmt, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(PurchaseOrderLineAdd.Desc, pDesc, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetValFN(PurchaseOrderLineAdd.ClassRef, pClass)
            QBSetValFN(PurchaseOrderLineAdd.CustomerRef, pCust)
            QBSetVal(PurchaseOrderLineAdd.ManufacturerPartNumber, pMPN, False, False, False, "", True, CurrencyPurchaseFormat, "")
            PurchaseOrderLineAddSub = True
        End With
ExitFunction:
        ' Runs on the success path and on every failure path.
        pOutORLineAdd = orPurchaseOrderLineAdd
        Call fnDebug("Purchase Order Line Add Sub Exit " & PurchaseOrderLineAddSub & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function
ErrorHandler:
        Ern = Err.Number : Erd = Err.Description : Msg = "PurchaseOrder Line Add Sub Err=" & Ern & " " & Erd
        ' In testing mode, execution breaks into the debugger and then retries the failing
        ' statement.
        If MyTesting Then Stop : Resume
        If Ern = 438 Or Ern = qbErrNotInVer Then
            Resume Next
        End If
        ' Any other error is reported with the input row and name, and the function exits
        ' returning False.
        Msg = "Due to Internal problem this order will have to entered manually row=" & InCntWorkingOn & " name=" & TheName
        pOutReason = Msg
        DoErrorsNoReturnCancel(Msg, "ERROR" & vbTab & Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, Nothing)
        Resume ExitFunction
    End Function
    ''' <summary>
    ''' An empty pItem routes to an expense line built from the account, amount and memo; any other
    ''' value routes to an item line built from quantity, cost and billable. BillAdd passes through
    ''' the Object local tmp3 and is written back afterwards, so any object the helper substitutes
    ''' ends up in BillAdd.
    ''' </summary>
    Public Function BillLineAddSubNotUsed(ByVal pName As String, Optional ByVal pDate As String = "", Optional ByVal pPO As String = "", Optional ByVal pAccnt As String = "", Optional ByVal pItem As String = "", Optional ByVal pQty As String = "", Optional ByVal pCost As String = "", Optional ByVal pAmt As String = "", Optional ByVal pDesc As String = "", Optional ByVal pIsTaxable As String = "", Optional ByVal pCust As String = "", Optional ByVal pBillable As String = "", Optional ByVal pClass As String = "", Optional pMemo As String = "", Optional pTaxCode As String = "", Optional pGroup As Boolean = False, Optional ByRef pOutReason As String = "") As Boolean
        Const PROC As String = "BlLineAddSub"
        Dim tmp3 As Object
        Dim tmp2 As String
        Dim tmp4 As Boolean
        On Error GoTo ErrorHandler
        pOutReason = ""
        If pItem = "" Then
            tmp3 = BillAdd
            tmp2 = ""
            tmp4 = ExpenseLineAddSub(pAmt, tmp3, pMemo, pAccnt, pClass, pCust, tmp2, "", pTaxCode, Nothing, "", pOutReason)
            BillAdd = tmp3
            BillLineAddSubNotUsed = tmp4
        Else
            tmp3 = BillAdd
            tmp2 = ""
            tmp4 = ItemLineAddSub(pItem, tmp3, pQty, pAmt, pDesc, pTaxCode, "", pClass, pCost, tmp2, pGroup, pAccnt, pBillable, "", "", "", pOutReason)
            BillAdd = tmp3
            BillLineAddSubNotUsed = tmp4
        End If
ExitFunction:
        Call fnDebug("Bill Line Add Sub Exit " & BillLineAddSubNotUsed & " " & pOutReason & " amt=" & pAmt & " tax code=" & pTaxCode, 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function
ErrorHandler:
        Ern = Err.Number : Erd = Err.Description : Msg = "Bill Add Sub Err=" & Ern & " " & Erd & " " & WhereAT
        If MyTesting Then Stop : Resume
        ' The same version-gap errors as in the purchase order routine are skipped here.
        If Ern = qbErrNotInVer Or Ern = 438 Then
            Resume Next
        End If
        pOutReason = Msg
        DoErrorsNoReturnCancel(Msg, "ERROR" & vbTab & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, Nothing)
        ' retB equal to 2 matches MsgBoxResult.Cancel, and in that case the label shows the
        ' cancellation notice.
        If retB = 2 Then FormMain.lblMsg.Text = "Operation Canceled (BLAD8843)"
        Resume ExitFunction
    End Function

End Module
