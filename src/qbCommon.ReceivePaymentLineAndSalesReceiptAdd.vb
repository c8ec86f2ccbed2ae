' Builds QuickBooks receive-payment and sales-receipt requests through the QBFC request objects
' held at module level. ReceivePaymentLineAddSub takes one of two paths. In split mode it
' delegates the whole payment to ReceivePaymentAddSub. Otherwise it starts a payment header unless
' Doing is "R", then appends an applied-to line to the shared ReceivePaymentAdd.
' SalesReceiptAddSub opens the session and clears RequestMsgSet, appends a SalesReceiptAddRq, lets
' OrderAddSub fill the common order fields, and then sets the receipt header itself. Both share
' the globals Doing, WhereAT, Msg, Ern and Erd, and both read option checkboxes on FormMain.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic.ControlChars
Imports Microsoft.VisualBasic
Imports System.Math
Imports Interop.QBFC16


Partial Module qbCommon


#Region "Receive Payments"
    ''' <summary>
    ''' Returns True once the payment is delegated, auto-apply is chosen or an applied-to line is
    ''' appended. On any other outcome it returns False and pOutReason holds the cause.
    ''' </summary>
    Public Function ReceivePaymentLineAddSub(ByVal pAmt As Double, Optional ByVal pTxnID As String = "", Optional ByVal pLineTxnID As String = "", Optional ByVal pAutoApply As String = AutoApplyByTxnId, Optional ByVal pAccnt As String = "", Optional ByVal pName As String = "", Optional ByVal pDate As String = "", Optional ByVal pRefNo As String = "",
        Optional ByVal pMemo As String = "", Optional ByVal pDepositTo As String = "", Optional ByVal pARAccnt As String = "",
        Optional ByVal pPayMeth As String = "", Optional pUseAbs As Boolean = True, Optional ByRef pOutReason As String = "") As Boolean


        Dim I As Integer = 0
        Dim dat, PayMeth As String
        Dim Amnt As Double
        Dim Memo As String = ""
        ' The handler is armed before pOutReason is cleared, so every later failure is routed to
        ' ErrHandler.
        On Error GoTo ErrHandler
        pOutReason = ""

        fnDebug("Receive Payment Line Add Sub Entered " & Doing & " ref=" & pRefNo, 5, False, True, True, False, False, False, 2000000, 0, "")


        Amnt = pAmt

        ' With pUseAbs and option 29 both on, a negative amount is flipped: for example, pAmt
        ' -25.5 becomes 25.5 for both the header and the line.
        If pUseAbs AndAlso aTransImporterM.FormMain.lstOptSettings.GetItemChecked(29) Then
            Amnt = Abs(Amnt)
        End If

        PayMeth = pPayMeth

        ' An empty pPayMeth falls back to the module-wide PaymentMethod.
        If PayMeth = "" Then
            PayMeth = PaymentMethod
        End If

        Memo = pMemo

        If thisPV >= 7 And Memo = "" Then 'added this 3.2.0.1 at version 7 of qbxml, we can set the memo through the AppliedToTxnAddList collection
            ' Desc is used only when the caller gave no memo and mapped column 44 is also blank.
            If aTransImporterM.FormMain.cboCol(44).Text = "" Then 'added this 3.2.0.4, 3.9.9.5
                Memo = Desc
            End If

        End If

        ' Split mode passes an empty amount and TheDate rather than pDate, so pAmt, pDate, pTxnID
        ' and pName are not used on this path.
        If FormMain.optRPApplyAutoBySPL.Checked Then
            WhereAT = "RPLAS,  DO RP 111 "
            Dim RefNo As String = pRefNo

            ' Pro option 15 normalises only numeric references through ValDecSymFun; text
            ' references pass through unchanged.
            If FormMain.lstOptSettingsPro.GetItemChecked(15) Then
                If IsNumeric(pRefNo) Then 'added 4.0.8.1 so Bank of Scotland version 21 Septemba 2020 onwards doesn't error
                    RefNo = ValDecSymFun(RefNo, "")
                End If
            End If
            'Parameters	 (pCustID,pCustLn,pdate,pRefNo,pAmt,pPayMeth,pMemo,pDepositTo,pApplyIA,pApplyOA,pApplyBTxnID,pApplyTxnID,pPost,pdownload,pARAcct, Order, ByRef pOutReason, 20130205
            ReceivePaymentLineAddSub = ReceivePaymentAddSub("", "", TheDate, RefNo, "", PayMeth, Memo, "", False, False, True, "", False, True, pARAccnt, Nothing, True, pOutReason)
        Else

            ' When Doing is "R" the header is taken to exist already, and only the line below is
            ' appended to it.
            If Doing <> "R" Then

                WhereAT = "RPLAS,  DO RP 222 "
                If pDate = "" Then
                    dat = TheDate
                Else
                    dat = pDate
                End If

                Dim RefNo As String = pRefNo

                If FormMain.lstOptSettingsPro.GetItemChecked(15) Then
                    If IsNumeric(pRefNo) Then 'added 4.0.8.1 so Bank of Scotland version 21 Septemba 2020 onwards doesn't error
                        RefNo = ValDecSymFun(RefNo, "")
                    End If
                End If


                ' On failure the user is prompted and Doing is cleared, so the next call builds a
                ' new header; the function then exits with False.
                If Not ReceivePaymentAddSub(pName, "", dat, RefNo, Amnt, PayMeth, Memo, pDepositTo, False, False, pAutoApply, pTxnID, False, False, pARAccnt, Nothing, True, pOutReason) Then

                    Msg = "Unable to create Receive Payment reason= " & pOutReason
                    DoErrorsNoReturnCancelStop(Msg, "ERROR" & t & Row & t & TheName & Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, MsgBoxResult.No, False, False, True, False, Nothing)

                    Doing = ""
                    GoTo ExitHandler
                End If

            End If
            WhereAT = "RPLAS,  DO RP 333 "
            ' A missing request object leaves the result False with a reason instead of raising an
            ' error on the member access below.
            If ReceivePaymentAdd Is Nothing Then

                pOutReason = "Receive Payment Add is nothing "

            Else

                ' The AR account from pAccnt is applied to the shared request even when no line is
                ' added.
                QBSetValFN(ReceivePaymentAdd.ARAccountRef, pAccnt)
                ' If payments are not applied by TxnID, or the form asks QuickBooks to auto-apply,
                ' no applied-to line is needed and success is reported.
                If UCase(pAutoApply) <> AutoApplyByTxnId OrElse FormMain.optRPApplyAuto.Checked Then

                    If MyTesting AndAlso FormMain.optRPApplyAuto.Checked = False Then
                        I = I
                    End If

                    ReceivePaymentLineAddSub = True

                Else
                    WhereAT = "RPLAS,  DO RP 444 " & pTxnID
                    ' Without a TxnID there is no transaction to target, so the result stays
                    ' False.
                    If Len(pTxnID) = 0 Then

                        pOutReason = "Txnid is blank"
                    Else
                        WhereAT = "RPLAS,  DO RP 444BBB " & pTxnID
                        Dim appliedToTxnAddSingle As IAppliedToTxnAdd = ReceivePaymentAdd.ORApplyPayment.AppliedToTxnAddList.Append()
                        WhereAT = "RPLAS,  DO RP 444CCC " & pTxnID
                        appliedToTxnAddSingle.TxnID.SetValue(pTxnID)

                        ' A zero amount leaves PaymentAmount unset; a non-zero one such as 25.5 is
                        ' written as text formatted with CurrencyPurchaseFormat.
                        If Amnt <> 0 Then
                            appliedToTxnAddSingle.PaymentAmount.SetValue(VB6.Format(Amnt, CurrencyPurchaseFormat))
                        End If

                        ReceivePaymentLineAddSub = True

                    End If
                End If
            End If
        End If
ExitHandler:
        fnDebug("Receive Payment Line Add Sub Exit " & ReceivePaymentLineAddSub & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function
ErrHandler:

        Ern = Err.Number
        Erd = Err.Description
        Msg = "Receive Payment Line Add Sub Err=" & Ern & " " & Erd

        ' qbErrNotInVer resumes at the next statement, so a field that is missing from the
        ' connected SDK version is skipped rather than failing the line.
        If Err.Number = qbErrNotInVer Then
            Resume Next
        End If
        ' In testing, execution breaks and then retries the failing statement.
        If MyTesting = True Then
            Debugger.Break()
            Resume
        End If

        DoErrorsNoReturn(Msg, "INFO" & t & Row & t & t & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, MsgBoxResult.No, False, False, True, False, Nothing)

        ' Any other error is reported, and the function exits with whatever result was set before
        ' the error, usually False.
        Resume ExitHandler

    End Function

#End Region

#Region "Sales Receipts"


    ''' <summary>
    ''' Only the receipt header is filled here. pCheckNo is passed ByVal, so check numbers found by
    ''' GetFldIfThere do not reach the caller. Returns True only when every set step is reached.
    ''' </summary>
    Public Function SalesReceiptAddSub(Optional ByRef pName As String = "", Optional ByRef pDate As String = "",
                                       Optional ByRef pMemo As String = "", Optional ByRef pPending As String = "", Optional ByRef pListID As String = "",
                                       Optional ByRef pTemplate As String = "", Optional ByRef pTemplateListid As String = "", Optional ByRef pClass As String = "", Optional ByRef pToPrint As String = "", Optional ByRef pToEmail As String = "", Optional ByRef pMsg As String = "", Optional ByRef pRefNo As String = "", Optional ByRef pBAddrAR As Object = Nothing, Optional ByRef pSAddrAR As Object = Nothing, Optional ByRef pPO As String = "",
                                       Optional ByRef pPaymentMethod As Object = "", Optional ByRef pShipMethod As Object = "", Optional ByRef pFOB As Object = "",
                                       Optional ByRef pShipDate As Object = "", Optional ByRef pRep As String = "", Optional ByRef pTaxCode As String = "",
                                       Optional ByRef pTaxItem As String = "", Optional ByRef pAccntDepositTo As String = "", Optional ByRef pOther As String = "", Optional ByRef pCFAR() As String = Nothing,
                                       Optional pCheckNo As String = "", Optional ByRef pOutReason As String = "") As Boolean
        Const cSub As String = "SalesReceiptAddSub"
        Dim For2User As Boolean
        Dim IsPending As String
        Dim ok As Boolean
        With FormMain


            On Error GoTo ErrHandler
            ' retB is reset so that a value of 2 left by OrderAddSub can be told apart; only that
            ' value aborts, and other OrderAddSub failures carry on.
            retB = 0
            pOutReason = ""
            Doing = "L"   'changed to L 20180628 from R 
            IsPending = pPending

            ' An empty pPending falls back to option 19, which is stored in the string as "True"
            ' or "False".
            If Len(IsPending) = 0 Then IsPending = .lstOptSettings.GetItemChecked(19)

            QBOpen("", ENOpenMode.omDontCare, "", False, "")
            ' Clearing removes earlier requests, so the set holds only this receipt, and roeStop
            ' halts processing at the first failing request.
            RequestMsgSet.ClearRequests()

            RequestMsgSet.Attributes.OnError = ENRqOnError.roeStop

            SalesReceiptAdd = RequestMsgSet.AppendSalesReceiptAddRq()
            ok = OrderAddSub(SalesReceiptAdd, pName, pDate, pMemo, pPending, pListID, pTemplate, pTemplateListid, pShipMethod, pRep, pClass, "", pPO, "", pRefNo, FormMain.lstOptSettings.GetItemChecked(24), pOther, pCFAR, "", "", pOutReason)
            If Not ok Then
                If retB = 2 Then GoTo ExitHandler
            End If

            ' These values are applied again after OrderAddSub, so what is set here is what the
            ' request carries.
            QBSetVal(SalesReceiptAdd.TxnDate, pDate, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(SalesReceiptAdd.RefNumber, pRefNo, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(SalesReceiptAdd.Memo, pMemo, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(SalesReceiptAdd.CustomerRef.FullName, pName, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(SalesReceiptAdd.CustomerRef.ListID, pListID, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(SalesReceiptAdd.IsPending, IsPending, False, False, False, "", True, CurrencyPurchaseFormat, "")

            QBSetVal(SalesReceiptAdd.TemplateRef.FullName, pTemplate, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(SalesReceiptAdd.TemplateRef.ListID, pTemplateListid, False, False, False, "", True, CurrencyPurchaseFormat, "")

            ' The emailed flag defaults to option 18, but any non-empty pToEmail overrides it
            ' through late-bound conversion; text that is not Boolean raises an error that goes to
            ' ErrHandler.
            For2User = .lstOptSettings.GetItemChecked(18)
            If Len(pToEmail) > 0 Then For2User = pToEmail
            SalesReceiptAdd.IsToBeEmailed.SetValue(For2User)


            QBSetVal(SalesReceiptAdd.PaymentMethodRef.FullName, pPaymentMethod, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(SalesReceiptAdd.ShipMethodRef.FullName, pShipMethod, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(SalesReceiptAdd.FOB, pFOB, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(SalesReceiptAdd.CustomerMsgRef.FullName, pMsg, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetValFN(SalesReceiptAdd.ClassRef, pClass)
            QBSetValFN(SalesReceiptAdd.DepositToAccountRef, pAccntDepositTo)

            DoSalesAddr(SalesReceiptAdd, pBAddrAR, pSAddrAR)


            ' For a non-US company file with option 15 on, prices are marked tax-included. The Err
            ' values are then copied so the exit log shows them.
            If QBCountry <> "US" AndAlso FormMain.lstOptSettings.GetItemChecked(15) Then
                SalesReceiptAdd.IsTaxIncluded.SetValue(True)
                Ern = Err.Number : Erd = Err.Description
                On Error GoTo ErrHandler

            End If

            ' The printed flag follows the same rule, using option 17 and pToPrint.
            For2User = .lstOptSettings.GetItemChecked(17)
            If Len(pToPrint) > 0 Then For2User = pToPrint
            SalesReceiptAdd.IsToBePrinted.SetValue(For2User)
            ' The check number is taken from the caller first, then from field 144, then from
            ' field 60, and an empty result stays empty.
            If pCheckNo = "" Then
                GetFldIfThere(pCheckNo, 144, False, 0) 'check number
            End If

            If pCheckNo = "" Then
                GetFldIfThere(pCheckNo, 60, False, 0) 'Cheque No 3.9.1.1 20110706
            End If

            QBSetVal(SalesReceiptAdd.CheckNumber, pCheckNo, False, False, False, "", True, CurrencyPurchaseFormat, "")

            QBSetVal(SalesReceiptAdd.ShipDate, pShipDate, False, False, False, "", True, CurrencyPurchaseFormat, "")


            ' The sales rep is set only when not targeting QuickBooks Online Edition.
            If Not DoingQBOE Then 'ignore the sales rep

                QBSetVal(SalesReceiptAdd.SalesRepRef.FullName, pRep, False, False, False, "", True, CurrencyPurchaseFormat, "")
            End If
            QBSetVal(SalesReceiptAdd.ItemSalesTaxRef.FullName, pTaxItem, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(SalesReceiptAdd.CustomerSalesTaxCodeRef.FullName, pTaxCode, False, False, False, "", True, CurrencyPurchaseFormat, "")
            SalesReceiptAddSub = True

ExitHandler:
            fnDebug("Sales Receipt Add Sub Exit " & Ern & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
            Exit Function
ErrHandler:
            Ern = Err.Number
            Erd = Err.Description
            Msg = "Sales Receipt Add Sub Err=" & Ern & " " & Erd

            If MyTesting = True Then
                ' qbErrNotInVer and error 438, where the object lacks the member, both skip the
                ' failing field; outside testing the message and the request XML are logged first.
                If Ern = qbErrNotInVer Or Ern = 438 Then
                    Resume Next
                End If
                Debugger.Break() : Resume
            Else
                If Ern = qbErrNotInVer Or Ern = 438 Then
                    fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
                    fnDebug(RequestMsgSet.ToXMLString(), 5, False, True, True, False, False, False, 2000000, 0, "")
                    Resume Next
                End If
            End If

            ' Any other error is reported as critical, and the function exits with False and the
            ' message in pOutReason.
            pOutReason = Msg
            DoErrorsNoReturn(Msg, "CRITICAL" & t & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, MsgBoxResult.No, False, False, True, False, Nothing)
            Resume ExitHandler
        End With

    End Function

#End Region

End Module
