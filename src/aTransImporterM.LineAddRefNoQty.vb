' Adds one imported line to whichever transaction type is chosen on FormInternal: bill, invoice,
' credit memo, sales receipt, sales order or estimate. When pNew is set it first creates that
' transaction's header, then attaches the line through the matching qbCommon line routine. The
' transaction object it works on is kept in the shared qbCommon.TrnsAddObj and handed back to the
' caller. GetRefNo takes the reference number either from a mapped heading or, in Pro and above,
' from the next-number box for DoingTrnsNdx, which DoAutoInc then advances. GetQty reads the
' mapped quantity, adjusts it for units-per in Premier and above, and applies qbCommon.FormatQty.
Imports Microsoft.VisualBasic.Compatibility
Imports System.Drawing.Graphics
Imports System.Runtime.InteropServices.Marshal

Partial Module aTransImporterM

#Region "Line Adds"

    ''' <summary>
    ''' Returns True once the line is handed to QuickBooks. It returns False on any early exit, with
    ''' the cause in pOutReason; CommonM.retB is set to 2 when the import was stopped.
    ''' </summary>
    Public Function LineAdd(pName As String, Optional pDate As String = "", Optional pItem As String = "",
                    Optional pQty As String = "", Optional pPrice As String = "", Optional pAmt As String = "",
                    Optional pDesc As String = "", Optional pDoTax As Boolean = True, Optional pShipMethod As String = "",
                    Optional pTemplate As String = "", Optional pRep As String = "",
                     Optional pClass As String = "", Optional pClassListID As String = "", Optional pPending As String = "",
                     Optional pGroup As Boolean = False, Optional pServiceDate As String = "", Optional pPONum As String = "",
                     Optional pMemo As String = "", Optional pARAccnt As String = "", Optional pListID As String = "", Optional pRefNo As String = "",
                    Optional pItemListID As String = "", Optional pTaxCode As String = "", Optional pDescOnly As Boolean = False,
                    Optional pOffset As Short = 0, Optional ByRef pOutAddObj As Object = Nothing, Optional pNew As Boolean = False, Optional pInventorySite As String = "",
                    Optional pInventorySiteLocation As String = "", Optional pUOM As String = "", Optional ByRef pOutReason As String = "") As Boolean

        'pDescOnly - used for trailer lines, subheadings,etc
        Dim LACnt As Integer = 0
        Dim CatErrStr As String
        Dim TrnsLineAmt As String
        Const MethName As String = "LineAdd"

        ' retB and pOutReason are reset here so that callers see only this call's outcome, not one
        ' left over from the previous line.
        CommonM.retB = 0
        pOutReason = ""
        Try
            '4.0.0.0.n
            Dim LAStr As String = "Line Add Entered (new at 4933) " & pName &
                " item=" & pItem & " Do Tax=" & pDoTax & " Tax Code=" & pDoTax & " TaxCodeDefaultToQBBol=" & TaxesM.TaxCodeDefaultToQBBol
            CommonM.fnDebug(LAStr, 5, False, True, True, False, False, False, 2000000, 0, "")

            ' Both outputs are cleared first, so any path that exits early leaves pOutAddObj as
            ' Nothing.
            pOutAddObj = Nothing
            qbCommon.TrnsAddObj = Nothing

            ' When not using QuickBooks the method returns False without adding anything.
            If CommonM.NotUsingQB Then
                Exit Try
            ElseIf True Then
                Dim RefNum1 As String

                RefNum1 = pRefNo
                ' A pending stop request returns False with retB = 2 and clears bStopIgnore, so
                ' the next stop is not ignored.
                If bStop Then
                    bStopIgnore = False
                    CommonM.retB = 2
                    Exit Try
                Else
                    Dim QBRefNum As String
                    ' A non-blank number from GetDocNum replaces pRefNo as the reference used by
                    ' the credit memo, sales order and estimate headers below.
                    QBRefNum = CommonM.GetDocNum()
                    If QBRefNum <> "" Then RefNum1 = QBRefNum
                    '4.0.0.4 m use CommonM refnum
                    '4.0.37.0 p Handle TempBill
                    Dim TempStr = ""
                    ' The bill branch takes its item and description from qbCommon.Item and
                    ' qbCommon.Desc, and its header from TheDate and TheRefNo, not from pItem,
                    ' pDesc, pDate or RefNum1. It returns before the blank check and the tax rule
                    ' below.
                    If FormInternal.optTempBill.Checked Then
                        qbCommon.TrnsAddObj = qbCommon.BillAdd
                        If pNew Then
                            If Not qbCommon.BillAddSub(pName, TheDate, TheRefNo, pMemo, "", Nothing, "", Nothing, "", "") Then Exit Try
                        End If

                        '4.0.32.0 m upgraded from TransImp since we want accounts to come in
                        '    to complain, but add line and worry about accnt when we update it
                        If qbCommon.Item <> "" Then

                            '4.0.38.0 z
                            If qbCommon.ItemLineAddSub(qbCommon.Item, qbCommon.TrnsAddObj,
                                pQty, pAmt,
                                qbCommon.Desc, "", "", pClass, "", "", pGroup, "", TempStr, pInventorySite,
                                "", pInventorySiteLocation, pOutReason) = False Then
                                LACnt = LACnt
                            End If
                        End If
                        LineAdd = True
                        Exit Try
                    End If

                    '4.0.24.1 z moved here since may apply to other trnsctions
                    If pItem = "" AndAlso pDesc = "" Then
                        ' Every type except bill stops here when a line has neither an item nor a
                        ' description.
                        pOutReason = "Line Add exit, item and desc blank "
                        CatErrStr = "Line Add exit, item and desc blank "
                        CommonM.fnDebug(CatErrStr, 5, False, True, True, False, False, False, 2000000, 0, "")
                        Exit Try
                    End If

                    '4.0.24.1 z used through all transactions

                    CommonM.B2 = False
                    ' CommonM.B2 is True only outside the US and only when the line has an item;
                    ' it is reset on every call.
                    If CommonM.Country <> "US" AndAlso pItem <> "" Then
                        CommonM.B2 = True
                    End If

                    '4.0.30.2 z 2 taxes and we Want the ITEM tax Code
                    '4.0.0.6 - turn off QBTaxcode if option set
                    pDoTax = pDoTax AndAlso Not TaxesM.TaxCodeDefaultToQBBol

                    '4.0.20.0 m Cust Def Accnt
                    If FormInternal.optTempInvoice.Checked Then
                        ' From here on, pDoTax has been forced to False whenever
                        ' TaxCodeDefaultToQBBol is set, so the QuickBooks default tax code applies
                        ' to all branches below.
                        qbCommon.TrnsAddObj = qbCommon.InvoiceAdd

                        If pNew Then
                            ' A header is created only for the first line (pNew). Later lines
                            ' attach to the InvoiceAdd object already held in qbCommon.
                            If Not qbCommon.InvoiceAddSub(pName, pDate, pMemo, "", "", pTemplate, "", "", "", "",
                                "", Nothing, Nothing, "", "",
                                pShipMethod, "", "", "", pARAccnt, "", pRep, "", "",
                                FormMain.lstOptSettings.GetItemChecked(24), "",
                                qbCommon.CFTrnsAR, "", pOutReason) Then Exit Try
                        End If

                        CommonM.B = False
                        ' pPending must convert with CBool: "True", "False" or numeric text such
                        ' as "1" or "0". Any other non-blank text throws and lands in the Catch
                        ' below.
                        If pPending <> "" Then CommonM.B = CBool(pPending)

                        ' A False result leaves LineAdd False, and InvoiceLineAddSub's reason is
                        ' passed back through pOutReason.
                        If qbCommon.InvoiceLineAddSub(pName, pDate, "", pItem, "", pQty, pPrice, pAmt, pDesc, "", pServiceDate, "",
                            CFData1PerLineAR, "", pDoTax, CommonM.B, pShipMethod, pGroup,
                            pTaxCode, "", False,
                            pInventorySite, "", "", "", "", pOutReason) = False Then
                            Exit Try
                        End If
                    ElseIf FormInternal.optTempCreditMemo.Checked Then
                        qbCommon.TrnsAddObj = qbCommon.CreditMemoAdd
                        If pNew Then
                            ' The credit memo header receives pPending and pShipMethod directly,
                            ' along with the same option 24 flag that the invoice uses.
                            If qbCommon.CreditMemoAddSub(pName, pPending, pShipMethod, pMemo,
                                pARAccnt, "", "", "", "", "",
                                "", "",
                                Nothing, Nothing, "", "",
                                "", "", "", pRep, FormMain.lstOptSettings.GetItemChecked(24), "", "", "",
                                qbCommon.CFTrnsAR, pOutReason) = False Then
                                Exit Try
                            End If
                        End If

                        TrnsLineAmt = qbCommon.Item
                        ' The credit memo line also carries RefNum1, pPONum and pListID, which the
                        ' other line routines here do not all receive.
                        If qbCommon.CreditMemoLineAddSubEInt(pName, pDate, pServiceDate, pItem, pQty, pPrice, pAmt, pDesc, pDoTax, pPending, pShipMethod, pTemplate, pRep,
                            pClass, "", "", "",
                            pGroup, pPONum, "", pListID, False, RefNum1, Nothing, pItemListID, pTaxCode, "", "",
                            FormMain.lstOptSettings.GetItemChecked(24), pInventorySite, pOutReason) = False Then
                            Exit Try
                        End If

                    ElseIf FormInternal.optTempSalesReceipt.Checked Then
                        '4.0.23.0 m TransImp.rewrote, dump most into add, prs just qb data in line routine
                        qbCommon.TrnsAddObj = qbCommon.SalesReceiptAdd

                        ' SalesRepListID is filled from the CustomerTemplate heading before the
                        ' header is created, and is passed to SalesReceiptAddSub next to CFTrnsAR.
                        Dim SalesRepListID As String = ""
                        '4.0.36.0 p MultiCurr ref
                        If pNew Then
                            '4.0.0.4 - handle CustomerTemplate
                            CommonHeadingsM.GetIfThereEither(SalesRepListID, CommonHeadingsM.fld.CustomerTemplate, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")

                            Dim SRRefNo As String = RefNum1
                            ' With Pro option 15 on, a numeric reference is replaced by the string
                            ' form of its numeric value from ValDecSymFun; non-numeric references
                            ' pass through unchanged.
                            If FormMain.lstOptSettingsPro.GetItemChecked(15) AndAlso IsNumeric(SRRefNo) Then
                                SRRefNo = CStr(CommonM.ValDecSymFun(SRRefNo, ""))
                            End If

                            If Not qbCommon.SalesReceiptAddSub(
                                pName, "", pMemo, "", "",
                                pTemplate, "", "", "", "", "", SRRefNo, Nothing, Nothing, "", "", pShipMethod,
                                "", "", pRep, "", "", "", "", qbCommon.CFTrnsAR, SalesRepListID, pOutReason) Then Exit Try
                        End If

                        '4.0.19.2 n create CF to remove Service Date
                        If qbCommon.SalesReceiptLineAddSub(pName, pDate, pItem, "", pPending, pListID, pTemplate, "", pClass, "", "", "", "", pShipMethod, pQty, pPrice, pAmt, "", pDesc, "", pServiceDate, "", "", pDoTax, pTaxCode, pInventorySite, "", False, pOutReason) = False Then
                            Exit Try
                        End If

                    ElseIf FormInternal.optTempSalesOrder.Checked Then
                        '4.0.21.0 z create new routine

                        '4.0.35.1 m add get sold to
                        '4.0.36.0 p MultiCurr ref
                        qbCommon.TrnsAddObj = qbCommon.SalesOrderAdd
                        If pNew Then
                            ' The sales order header receives RefNum1 and pListID. This is the
                            ' only header call here that passes a blank in place of pOutReason, so
                            ' a header failure gives no reason.
                            If Not qbCommon.SalesOrderAddSub(pName, "", pMemo, "", pListID, pTemplate, "", "", "", "", "", pShipMethod, RefNum1, Nothing, Nothing, "", "", "", "", "", pRep, "", "", "", qbCommon.CFTrnsAR,
                                    "") Then
                                Exit Try
                            End If
                        End If
                        ' The sales order line is the only one here that receives pUOM, and it
                        ' also receives pInventorySiteLocation.
                        If qbCommon.SalesOrderLineAddSub(pName, pDate, pItem, pItemListID, pQty, pPrice, pAmt, pDesc, "", "", pDoTax, pTaxCode, pGroup, pUOM, False, pInventorySite, pInventorySiteLocation, pOutReason) = False Then
                            Exit Try
                        End If


                    ElseIf FormInternal.optTempEstimate.Checked Then
                        '4.0.20.1 c create new estimate form
                        '4.0.23.0 m rewrote TransImp, boostQB, approach (wrong and missing most fields)

                        qbCommon.TrnsAddObj = qbCommon.EstimateAdd
                        If pNew Then
                            ' The estimate header receives pListID and RefNum1 in the same call;
                            ' failure exits with LineAdd False.
                            If qbCommon.EstimateAddSub(pName, pListID, "", pMemo, "",
                                "", "", "", RefNum1, "", "", "", Nothing,
                                Nothing, "", "", "", pRep, "", "", "", qbCommon.CFTrnsAR, "", "",
                                    "") = False Then
                                Exit Try
                            End If
                        End If

                        ' The estimate unit price defaults to pPrice. It uses pAmt only when qty
                        ' and price are both blank. When only the price is blank and qty is not zero, it uses amt/qty
                        ' rounded to PriceDecimals: 100 / 3 with 2 decimals gives 33.33.
                        TrnsLineAmt = pPrice
                        '4.0.33.0 z "0" could be a price, don't default to amt
                        If pAmt <> "" Then
                            ' A qty of 0 with a blank price leaves TrnsLineAmt blank. The zero
                            ' test also guards the division, so qty 4, amt 10 and 2 decimals gives
                            ' 2.5.
                            If pQty = "" AndAlso pPrice = "" Then
                                TrnsLineAmt = pAmt
                            ElseIf pPrice = "" AndAlso CommonM.ValDecSymFun(pQty, "") <> 0 Then
                                TrnsLineAmt = CStr(Math.Round(CommonM.ValDecSymFun(pAmt, "") _
                                        / CommonM.ValDecSymFun(pQty, ""), qbCommon.PriceDecimals))
                            End If
                        End If
                        '4.0.36.0 p MultiCurr ref
                        If qbCommon.EstimateLineAddSub(pName, pListID, pDate, pItem, pQty, "", "", pAmt, pDesc, pTemplate, "", pClass,
                        "", "", pPending, "", "", "", TrnsLineAmt, pDoTax, pGroup, pTaxCode, "", False, pInventorySite, pOutReason) Then
                        Else
                            ' The estimate line routine gets the derived unit price as
                            ' TrnsLineAmt, while pPrice itself is passed blank.
                            Exit Try
                        End If

                    End If
                End If
            End If
            ' Reached by every non-bill branch that succeeds. When no template option is checked,
            ' nothing is added, yet the method still returns True with a Nothing object.
            pOutAddObj = qbCommon.TrnsAddObj
            LineAdd = True
        Catch ex As Exception
            ' The error number and message are copied to CommonM.Ern and CommonM.Erd so code
            ' outside this method can inspect them after the call.
            CommonM.Ern = Err.Number
            CommonM.Erd = ex.Message
            pOutReason = "Line Add  Err=" & Err.Number & " " & ex.Message

            If ex.InnerException IsNot Nothing Then
                pOutReason &= " " & ex.InnerException.Message
            End If

            Dim sf As String = Microsoft.VisualBasic.Right(ex.StackTrace, 10)
            ' In test mode execution halts in the debugger before the Yes/No error prompt is
            ' shown.
            If CommonM.MyTesting Then Debugger.Break()
            CommonM.DoErrorsNoReturn(pOutReason, "ERROR" & vbTab & CommonM.InCntWorkingOn & vbTab & TheName & vbTab & pOutReason,
                            "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        End Try

        ' Logged on every exit path, including NotUsingQB and errors, with the final True or False
        ' result.
        CommonM.fnDebug("Line Add Exit " & LineAdd, 5, False, True, True, False, False, False, 2000000, 0, "")
    End Function

#End Region
#Region "RefNo"

    '4.0.36.0 p was not written
    '4.0.0.4 handle auto inc in tran import (boostqb, laterTI changed)
    Public Function GetRefNo(Optional ByRef pOutItExists As Boolean = False, Optional ByRef pOutIsAutoInc As Boolean = False, Optional ByRef pOutReason As String = "") As String
        ' RetStr starts as the RefNo heading value. Below Pro that value is returned as-is.
        Dim RetStr As String = ""
        Dim NumStr As String
        '4.0.38.0 z
        Dim TempStr As String = ""

        CommonM.retB = 0
        pOutReason = ""
        pOutItExists = False 'just means we don't let user skip it, often coormat is optional but setup it must exist to autoinc
        pOutIsAutoInc = False

        ' pOutItExists reports whether the RefNo heading is set up; GetRefNo itself only passes it
        ' back to the caller.
        CommonHeadingsM.GetIfThereEither(RetStr, CommonHeadingsM.fld.RefNo, False, Nothing, Nothing, False, pOutItExists,
                TempStr, 0, True, -4, "", pOutReason)

        ' Relies on eProductVersions being ordered, so Pro and every higher edition take this
        ' branch.
        If CommonM.thisPV >= eProductVersions.Pro Then
            'A/R only
            If DoingTrnsNdx > -1 AndAlso DoingTrnsNdx < FormMain.txtNextNo.Count AndAlso FormMain.txtNextNo(DoingTrnsNdx).Text <> "" Then
                'this is supposed to be the auto-refcount
                RetStr = FormMain.txtNextNo(DoingTrnsNdx).Text
                ' The current box text is returned and the box is advanced for the next
                ' transaction. For example, "INV0099" is returned and the box becomes "INV0100".
                With FormMain.txtNextNo(DoingTrnsNdx)
                    .Text = DoAutoInc(.Text, pOutReason)
                End With
                pOutIsAutoInc = True
            Else
                'Should handle either Number or Both
                CommonHeadingsM.GetIfThereEither(NumStr, CommonHeadingsM.fld.RefNoNumber, False, Nothing, Nothing, False, pOutItExists,
                    "", 0, True, -4, "", pOutReason)
                ' Without a usable next-number box, the RefNoNumber heading is appended to the
                ' RefNo value. For example, "INV-" and "42" give "INV-42".
                RetStr &= NumStr
            End If
        End If

        TempStr = "Get Ref No Exit " & RetStr & " " & pOutReason & " is def=" & pOutItExists &
            " Auto=" & pOutIsAutoInc
        CommonM.fnDebug(TempStr, 5, False, True, True, False, False, False, 2000000, 0, "")
        Return RetStr
    End Function

    '4.0.20.1 m added DoingTrnsNdx/pOutIsAutoInc as the way to tell whether it is AutoInc
    '4.0.21.0 z moved GetDocNum to Common
    '4.0.36.0 p was not written
    Public Function DoAutoInc(ByRef pDocNum As String, Optional ByRef pOutReason As String = "") As String
        Dim StrLen, LeadingZerosCnt As Integer
        Const MethName As String = "DoAutoInc"
        Dim ReturnString As String = ""
        Dim MyTmpString, LastUsedNum, NewTx, TempStr As String
        Dim NextNum As Integer

        pOutReason = ""
        Try
            ' The input is returned unchanged when the edition is below Pro or when an error is
            ' caught.
            ReturnString = pDocNum
            If CommonM.thisPV < eProductVersions.Pro Then
                pOutReason = "Not supported in edition "
                Exit Try
            End If
            ' Fully numeric text is incremented and loses any padding. For example, "41" gives
            ' "42" and "007" gives "8".
            If IsNumeric(pDocNum) Then
                NextNum = CInt(CommonM.ValDecSymFun(pDocNum, "") + 1)
                ReturnString = Format(NextNum, "0")
            Else
                ' StrLen walks left from the end past trailing digits. For "INV0099" it stops at
                ' 3, leaving the prefix "INV" and the digit run "0099".
                StrLen = Len(pDocNum)
                While StrLen >= 1
                    If Not IsNumeric(Mid(pDocNum, StrLen, 1)) Then Exit While
                    StrLen = StrLen - 1
                End While
                LastUsedNum = Left(pDocNum, StrLen)
                ' Despite its name, LeadingZerosCnt is the length of the trailing digit run. It
                ' becomes the minimum width of the new number, so "0099" becomes "0100" and "A99"
                ' grows to "A100".
                LeadingZerosCnt = Len(pDocNum) - StrLen
                MyTmpString = Mid(pDocNum, StrLen + 1)

                NextNum = CInt(CommonM.ValDecSymFun(MyTmpString, "") + 1)
                NewTx = New String("0"c, LeadingZerosCnt)
                ReturnString = Left(pDocNum, StrLen) & Format(NextNum, NewTx)
            End If
        Catch ex As Exception
            ' Unlike LineAdd, the reason here includes the stack trace, and the prompt is tagged
            ' CRITICAL instead of ERROR.
            pOutReason = "Do Auto Inc  Err=" & Err.Number & " " & ex.Message

            If ex.InnerException IsNot Nothing Then
                pOutReason &= " " & ex.InnerException.Message
            End If

            If ex.StackTrace IsNot Nothing Then
                pOutReason &= " " & ex.StackTrace.ToString
            End If

            If CommonM.MyTesting Then Debugger.Break()

            CommonM.DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & CommonM.InCntWorkingOn & vbTab & TheName & vbTab & pOutReason,
                            "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)

        End Try

        TempStr = "Do Auto Inc Exit " & ReturnString & " " & pOutReason
        CommonM.fnDebug(TempStr, 5, False, True, True, False, False, False, 2000000, 0, "")

        Return ReturnString
    End Function
#End Region

#Region "Qty"

    ''' <summary>
    ''' Returns the mapped quantity text for one line, or "" when nothing is mapped.
    ''' </summary>
    Public Function GetQty(pItem As String, Optional ByRef pOutItExists As Boolean = False,
                           Optional ByRef pOutCFUnitsPerStr As String = "",
                           Optional ByRef pOutCFUnitsPerDbl As Double = 0, Optional pOffset As Integer = 0,
                           Optional ByRef pOutReason As String = "") As String
        Dim RetStr As String = ""
        Const MethName As String = "GetQty"
        Dim PerUpper As String = UCase(FormSettings.cboCFItemUnitsPer.Text)

        pOutCFUnitsPerStr = ""
        ' -6665 marks that no units-per value was found. It stays unless GetQtyWithPer sets one.
        pOutCFUnitsPerDbl = -6665
        CommonHeadingsM.GetIfThereEither(RetStr, CommonHeadingsM.fld.Qty, False, Nothing, Nothing, False,
            pOutItExists, "", pOffset, True, -4, "", "")
        ' A quantity is only adjusted when the line has an item. Non-numeric quantity text is
        ' returned unchanged.
        If RetStr <> "" AndAlso pItem <> "" Then
            If IsNumeric(RetStr) Then
                CommonM.D = CommonM.ValDecSymFun(RetStr, "")
                '4.0.2.4 z stock UOM
                '4.0.13.2 c don't need perand no UOM
                If CommonM.thisPV >= eProductVersions.Premier Then
                    ' In Premier and above the quantity may be rewritten by GetQtyWithPer, and
                    ' CommonM.D is re-read from its result.
                    RetStr = GetQtyWithPer(pItem, RetStr, pOutCFUnitsPerStr, pOutCFUnitsPerDbl, pOutReason)

                    CommonM.D = CommonM.ValDecSymFun(RetStr, "")
                End If
                '4.0.0.6
                If qbCommon.FormatQty <> "" Then RetStr = Format(CommonM.D, qbCommon.FormatQty)
            End If
        End If
        Return RetStr
    End Function

#End Region

End Module
