' Builds one purchase-side line, either an item line or an expense line, on the QuickBooks add
' request chosen by the importer's template options, through the QBFC16 interop.
' PurchaseLineAddSub picks the target transaction add object from the form's option buttons. It
' sends blank-item rows to ExpenseLineAddSub and item rows to PurchaseLineAddSubDoItem. It then
' fills the sales rep, purchase-order link, customer, class, inventory site and billable status on
' the line object that comes back. Both functions share module-level state (ORItemLineAdd,
' ItemLineAdd, ThisItemNdx, retB and the current row counters), so DoItem must run before the
' caller reads ItemLineAdd or ORItemLineAdd.
Option Strict Off
Option Explicit On

Imports Interop.QBFC16

Partial Module qbCommon

    ''' <summary>
    ''' Returns True only when the line is fully built; every early exit leaves it False with
    ''' pOutReason holding the message. After each prompt, retB = 2 abandons the line.
    ''' </summary>
    Public Function PurchaseLineAddSub(ByVal pObj As Object, ByVal pName As String, ByVal pDate As Object, ByVal pItem As String, ByVal pQty As String, ByVal pCost As String, Optional ByVal pAmt As String = gcBlankStr, Optional ByVal pDesc As String = gcBlankStr, Optional ByVal pCust As String = gcBlankStr, Optional ByVal pClass As String = gcBlankStr, Optional ByVal pMemo As String = gcBlankStr, Optional ByVal pAccnt As String = gcBlankStr, Optional ByVal pTaxCode As String = gcBlankStr, Optional ByVal pTaxAmt As String = gcBlankStr, Optional ByRef pOutORLineAdd As Object = Nothing, Optional ByRef pOutLineAdd As Object = Nothing, Optional ByVal pIsGroup As Boolean = False, Optional ByVal pBillableStr As String = gcBlankStr, Optional ByVal pInventorySite As String = gcBlankStr, Optional ByVal pPOTxnID As String = "", Optional ByRef pOutReason As String = "") As Boolean
        Dim ErrMsg As String = ""
        Dim BillableStatus As ENBillableStatus
        Dim Amount As String
        Dim RepName As String = ""
        Dim PONumb As String
        Dim tIsItemGroup As Boolean
        Dim tRetCode As Integer = -3
        Dim TypeName As String

        Dim t As Object = Nothing
        Dim OrgQty As String
        Dim OrgCost As String

        On Error GoTo ErrorHandler

        ' THIS SUBROUTINE ADDS ITEM LINES TO THE CURRENT TRANSACTIONS USING Purchase ADDS

        OrgQty = pQty
        OrgCost = pCost
        ' BillableStr keeps the caller's billable text before pBillableStr is cleared for lines
        ' without a customer. The expense call and the Y/T/N/F test below still see the original
        ' text, and only the numeric fallback reads the cleared value.
        Dim BillableStr As String = pBillableStr
        If pCust = "" Then pBillableStr = ""
        Amount = pAmt
        TypeName = pObj.Type.getasstring()
        pOutReason = ""
        tRetCode = 99992
        ' BillAdd is the default, but every branch reassigns it. A row with no template option
        ' checked is reported and abandoned.
        Dim TransObj As Object = BillAdd
        If aTransImporterM.FormInternal.optTempCheck.Checked Then
            TransObj = CheckAdd
        ElseIf aTransImporterM.FormInternal.optTempBill.Checked Then
            TransObj = BillAdd
        ElseIf aTransImporterM.FormInternal.optTempItemReceipt.Checked Then
            TransObj = ItemReceiptAdd
        ElseIf aTransImporterM.FormInternal.optTempVendorCredit.Checked Then
            TransObj = VendorCreditAdd
            ' With Chks(18) set, vendor credits flip the sign of the amount, storing the negated
            ' ValDecSymFun result back as text. A blank amount stays blank, so the cost fallback
            ' below still applies.
            If aTransImporterM.FormMain.Chks(18).Checked Then
                If Amount <> "" Then
                    Amount = (-(ValDecSymFun(Amount, "")))
                End If
            End If
        ElseIf aTransImporterM.FormInternal.optTempBillPaymentCheck.Checked Then
            TransObj = BillPaymentCheckAdd
        Else
            Msg = "No type checked in Purchase Line Add row=" & InCntWorkingOn
            pOutReason = Msg
            DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
            GoTo ExitRtn
        End If

        ' Desc here is a module-level value, not pDesc; when it is present it overrides the memo
        ' passed in.
        If Desc <> "" Then
            pMemo = Desc
        End If

        RepName = ""
        ' Field 38 of the current row supplies the sales rep name, which is applied later to
        ' non-group lines.
        GetIfThereEither(RepName, 38, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
        ' A blank item means an expense (account) line rather than an item line.
        If pItem = gcBlankStr Then
            If pAccnt = gcBlankStr Then
                Msg = "Account is missing for row=" & InCntWorkingOn
                DoErrorsNoReturnStdCancel(Msg, "ERROR", "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel, 7, False, False, True, 1, False, Nothing)
                If retB = 2 Then
                    aTransImporterM.FormMain.lblMsg.Text = "Canceled (PLA008641) " & Msg
                    GoTo ExitRtn
                End If
            End If
            ' Cost stands in for a missing amount on expense lines: Amount "" with Cost "12.50"
            ' posts 12.50.
            If (Amount = gcBlankStr) AndAlso (pCost <> gcBlankStr) Then
                Amount = pCost
            End If
            ' When both are missing, only Cancel stops the line; Yes goes on to ExpenseLineAddSub
            ' with an empty amount.
            If Amount = gcBlankStr AndAlso pCost = gcBlankStr Then
                Msg = "Amount and Cost are missing for the Expense account=" & pAccnt & " row=" & Row

                DoErrorsNoReturnStdCancel(Msg, "ERROR", "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel, 7, False, False, True, 1, False, Nothing)
                If retB = 2 Then
                    aTransImporterM.FormMain.lblMsg.Text = "Canceled (PLA008641) " & Msg
                    GoTo ExitRtn
                End If
            End If

            If Not ExpenseLineAddSub(Amount, TransObj, pMemo, pAccnt, pClass, pCust, BillableStr, pTaxAmt, pTaxCode, pOutLineAdd, RepName, pOutReason) Then
                GoTo ExitRtn
            End If
            ' t becomes the expense line, so the reference-setting below applies to it;
            ' tIsItemGroup stays False on this path.
            t = ExpenseLineAdd
        Else
            ' A failure ends the line only when the user cancelled (retB = 2); otherwise
            ' processing continues with whatever line object was set.
            If Not PurchaseLineAddSubDoItem(pObj, t, pOutLineAdd, tIsItemGroup, pItem, tRetCode, pAmt, pDesc, pCost, pQty, pOutReason) Then
                If retB = 2 Then
                    GoTo ExitRtn
                End If
            End If
        End If
        If tIsItemGroup = False Then
            WhereAT = "PLAS, REP=" & RepName
            ' Some line types lack some of these properties. Error 438 or qbErrNotInVer resumes at
            ' the next statement, so unsupported fields are skipped.
            QBSetValFN(t.SalesRepRef, RepName)
            WhereAT = "PLAS, After REP=" & RepName
            If pPOTxnID = "" Then
                WhereAT = "PLAS, pPO TxnID"
                PONumb = ""
                ' PO linking by number happens only for Bills when thisPV is 7 or more and the
                ' whole-PO option is off.
                If (thisPV >= 7 AndAlso (aTransImporterM.FormInternal.optTempBill.Checked AndAlso (Not aTransImporterM.FormMain.chkFromPurchaseOrderUseEntire.Checked))) Then
                    WhereAT = "PLAS, PO Numb"
                    GetFldIfThere(PONumb, 43, False, 0)
                    If PONumb <> "" Then
                        WhereAT = "PLAS, have PO Numb " & PONumb
                        ' DoTransFromPO links the bill to the PO number read from field 43. On
                        ' success pItem is cleared, so the ItemRef written below gets a blank
                        ' value.
                        If Not (DoTransFromPO(BillAdd, PONumb, "", "", ItemLineAdd, pOutReason)) Then
                            If retB = 2 Then
                                GoTo ExitRtn
                            End If
                            pOutReason = "Failed to create transaction from Purchase Order Line " & pOutReason & " Name=" & TheName & " RefNo=" & TheRefNo & " Record#=" & InCntWorkingOn
                            aTransImporterM.FormMain.lblMsg.Text = pOutReason
                            ErrMsg = "ERROR"
                            ' This checkbox sets the failure policy: either prompt and keep
                            ' building the line unless cancelled, or log a warning and abandon the
                            ' line.
                            If aTransImporterM.FormMain.chkFromPurchaseOrderDontCreateIf.Checked Then
                                DoErrorsNoReturnCancelStop(pOutReason, "ERROR" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)

                                If retB = 2 Then
                                    GoTo ExitRtn
                                End If
                            Else
                                WriteLog("WARNING" & vbTab & CStr(InCntWorkingOn) & vbTab & TheName & vbTab & "Could NOT link from Purchase order " & pOutReason, False, False, "", "", "", "", "", "", "added", "")
                                GoTo ExitRtn
                            End If
                        Else
                            WhereAT = "PLAS, After good Trans From PO "
                            pItem = ""
                        End If
                    End If
                End If

                WhereAT = "PLAS, Line Add item "
                QBSetValFN(t.ItemRef, pItem)
            Else
                ' With a known PO transaction ID, the module-level ItemLineAdd is linked directly
                ' and no ItemRef is set.
                QBSetVal(ItemLineAdd.LinkToTxn.TxnID, pPOTxnID, False, False, False, "", True, CurrencyPurchaseFormat, "")
            End If
            QBSetValFN(t.CustomerRef, pCust)
            QBSetValFN(t.ClassRef, pClass)
            ' Inventory site applies only to assembly or inventory items, and not when pObj's type
            ' starts with PurchaseOrder. Errors from that one call are swallowed locally.
            If IsItemSitesSupported AndAlso Not TypeName.StartsWith("PurchaseOrder") Then

                If ThisItemNdx > -1 Then
                    If ItemXTypeAR(ThisItemNdx) = ENORItemRet.orirAssembly OrElse ItemXTypeAR(ThisItemNdx) = ENORItemRet.orirInventory Then
                        On Error Resume Next
                        QBSetValFN(t.inventorysiteref, pInventorySite)
                        On Error GoTo ErrorHandler

                    End If
                End If
            End If
        End If
        Dim intAmnt As Integer = Len(pAmt)    'calculated for testing and debugging
        BillableStatus = ENBillableStatus.bsNotBillable

        ' ErrMsg is reused to hold the upper-cased first letter of the billable text.
        ErrMsg = UCase(Left(BillableStr, 1))
        If ErrMsg <> gcBlankStr Then
            ' Billable status is considered only for a positive amount or cost. For example, "yes"
            ' with Amount "20" gives bsBillable, and "No" keeps bsNotBillable. Any other text is
            ' read as the enum's numeric value from pBillableStr.
            If ValDecSymFun(pAmt, "") > 0 OrElse (ValDecSymFun(pCost, "") > 0) Then
                If ErrMsg = "Y" OrElse ErrMsg = "T" Then
                    BillableStatus = ENBillableStatus.bsBillable
                ElseIf ErrMsg = "N" OrElse ErrMsg = "F" Then
                    ' stays not billable
                Else
                    BillableStatus = CInt(ValDecSymFun(pBillableStr, ""))
                End If

                ' Only transaction objects whose type string starts with "B" get the status
                ' written.
                If Left(TransObj.Type.GetAsString, 1) = "B" Then
                    t.BillableStatus.SetValue(BillableStatus)
                End If
            End If
        End If

        PurchaseLineAddSub = True
ExitRtn:
        ' Every exit, including errors, hands back the module-level ORItemLineAdd as the wrapper
        ' line.
        pOutORLineAdd = ORItemLineAdd
        fnDebug("Purchase Line add Exit " & PurchaseLineAddSub & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function
ErrorHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Purchase Line Add Sub err " & Ern & " " & Erd
        ' Errors 438 and qbErrNotInVer mean a property is unavailable for this object or version,
        ' so execution resumes at the following statement. Any other error sets retB to 2, is
        ' reported, and leaves through ExitRtn with False.
        If Ern = qbErrNotInVer OrElse Ern = 438 Then
            Resume Next
        Else
            retB = 2
            If MyTesting Then
                Stop
                Resume
            End If
            Msg = "A problem has prevented this order from being processed. Row=" & Row & ControlChars.NewLine & Msg
            pOutReason = Msg
            DoErrorsNoReturn(Msg, "ERROR" & vbTab & Row & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel, 7, False, False, True, False, Nothing)
            Resume ExitRtn
        End If
    End Function


    ''' <summary>
    ''' Appends one item line to pObj's ORItemLineAddList and fills the item, description, amount or
    ''' cost, and quantity. Returns True on success; exceptions are reported and return False.
    ''' rItemNdx receives CheckRegItem's result, and ItIsGroupItem is set only for a group item.
    ''' </summary>
    Public Function PurchaseLineAddSubDoItem(ByVal pObj As Object, ByRef pLineObj As Object, ByRef pOutLineAdd As IItemLineAdd, ByRef ItIsGroupItem As Boolean, ByRef pItem As String, ByRef rItemNdx As Integer, ByRef pAmt As String, ByRef pDesc As String, ByRef pCost As String, ByRef pQty As String, Optional ByRef pOutReason As String = "") As Boolean
        Dim fReturn As Boolean
        Dim sItemQty As String = ""
        Dim ResultMsg As String = ""

        ' THIS SUBROUTINE ADDS ITEM LINES TO THE CURRENT TRANSACTIONS USING Purchase ADDS
        Try
            pOutReason = ""
            ' retB is reset so the caller's retB = 2 test reflects only a cancel made during this
            ' call.
            retB = 0
            pOutLineAdd = Nothing
            '   Here we are only working with Item lines, so Idx is passed in the object contains the ItemRef not the AcctRef
            fnDebug("Purchase Line Add Sub Do Item Entered Item=" & pItem, 5, False, True, True, False, False, False, 2000000, 0, "")
            ' ORItemLineAdd and ItemLineAdd are module-level; the caller reads them for PO linking
            ' and for pOutORLineAdd.
            ORItemLineAdd = pObj.ORItemLineAddList.Append
            If ThisItemNdx > -1 Then
                If ItemXTypeAR(ThisItemNdx) = ENORItemRet.orirGroup Then
                    ItemGroupAdd = ORItemLineAdd.ItemGroupLineAdd
                    pLineObj = ItemGroupAdd
                    ItIsGroupItem = True
                Else
                    ItemLineAdd = ORItemLineAdd.ItemLineAdd
                    pLineObj = ItemLineAdd
                End If
            Else
                ItemLineAdd = ORItemLineAdd.ItemLineAdd
                pLineObj = ItemLineAdd
            End If
            pLineObj = ItemLineAdd
            pOutLineAdd = ItemLineAdd

            QBSetVal(pLineObj.ItemRef.FullName, pItem, False, False, False, "", True, CurrencyPurchaseFormat, "")

            QBSetVal(pLineObj.Desc, pDesc, False, False, False, "", True, CurrencyPurchaseFormat, "")
            ' Amount wins when given, and Cost is written here only without one; Cost is still
            ' written again below either way.
            If pAmt <> "" Then
                QBSetVal(pLineObj.Amount, pAmt, False, False, False, "", True, CurrencyPurchaseFormat, "")
            Else
                QBSetVal(pLineObj.Cost, pCost, False, False, False, "", True, CurrencyPurchaseFormat, "")
            End If
            rItemNdx = CheckRegItem(pItem)
            ' Quantity is written only for an item that CheckRegItem returns a positive index for.
            If 0 < rItemNdx Then
                If Len(pItem) > 0 Then
                    sItemQty = pQty
                    If (Len(sItemQty) > 0) AndAlso IsNumeric(sItemQty) Then
                        ' Negative quantities are made positive before CheckNumerics applies the 0
                        ' to 99999 range: "-3" becomes "3".
                        If ValDecSymFun(sItemQty, "") < 0 Then
                            sItemQty = -CDbl(sItemQty)
                        End If
                    End If

                    If sItemQty <> "" Then
                        CheckNumerics(sItemQty, 0, 99999, False, True, True, 5, False, False, ResultMsg)
                    End If
                    QBSetVal(pLineObj.Quantity, sItemQty, False, False, False, "", True, CurrencyPurchaseFormat, "")

                Else
                    ' An empty item name defaults the quantity to 1.
                    pLineObj.Quantity.SetValue(1)
                End If
            End If
            sItemQty = pCost
            If sItemQty <> gcBlankStr Then
                CheckNumerics(sItemQty, 0, 99999, False, True, True, 5, False, False, ResultMsg)
            End If
            ' Cost goes through the same CheckNumerics range and is written to ItemLineAdd whether
            ' or not an Amount was set.
            QBSetVal(ItemLineAdd.Cost, sItemQty, False, False, False, "", True, CurrencyPurchaseFormat, "")

            fReturn = True
        Catch ex As Exception
            ' The reason carries the VB error number and the exception message, plus the inner
            ' exception's message when one exists.
            pOutReason = "Purchase Line Add Sub Do Item  Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then
                pOutReason &= " " & ex.InnerException.Message
            End If
            If MyTesting Then
                Stop
            End If
            DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        End Try
        fnDebug("Purchase Line Add Sub Do Item Exit " & fReturn & ", Reason=" & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
        Return fReturn
    End Function
End Module
