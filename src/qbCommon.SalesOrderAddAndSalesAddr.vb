' Builds one sales-order add request in the shared QBFC request message set. SalesOrderAddSub
' opens the connection through QBOpen, clears earlier requests, appends a SalesOrderAdd request,
' lets OrderAddSub fill the fields common to orders, then copies the header values through
' QBSetVal and QBSetValFN. It hands the bill and ship addresses to DoSalesAddr. The filled request
' stays in the module-level RequestMsgSet and SalesOrderAdd for later use. Errors jump to labelled
' handlers that record Ern, Erd and Msg, then either resume or report through DoErrorsNoReturn.
Imports System.Runtime.InteropServices
Imports Interop.QBFC16

Partial Module qbCommon


    Public Function SalesOrderAddSub _
        (Optional ByRef pName As String = "", Optional ByRef pDate As String = "", Optional ByRef pMemo As String = "", _
         Optional ByRef pPending As String = "", Optional ByRef pListID As String = "", _
         Optional ByRef pTemplate As String = "", Optional ByRef pTemplateListid As String = "",
         Optional ByRef pClass As String = "", Optional ByRef pToPrint As String = "", Optional ByRef pToEmail As String = "", Optional ByRef pMsg As String = "",
         Optional ByRef pShipMethod As String = "", Optional ByRef pRefNo As String = "",
         Optional ByRef pBAddrAR() As String = Nothing, Optional ByRef pSAddrAR() As String = Nothing,
         Optional ByRef pPO As String = "", Optional ByRef pFOB As String = "", Optional ByRef pTerms As String = "", Optional ByRef pDueDate As String = "",
         Optional ByRef pShipDate As String = "", Optional ByRef pRep As String = "", Optional ByRef pTaxCode As String = "", Optional ByRef pTaxItem As String = "",
         Optional ByRef pOther As String = "",
         Optional ByRef pCFAR() As String = Nothing, Optional ByRef pOutReason As String = "") As Boolean
        Dim myReply As Boolean
        Dim i As String
        On Error GoTo L2

        Doing = "L"

        ' If the open fails, control goes straight to the exit log at L1, which still returns
        ' True.
        If QBOpen("", ENOpenMode.omDontCare, "", False, pOutReason) = False Then GoTo L1

        fnDebug("Sales Order Add Sub Entered ", 5, False, True, True, False, False, False, 2000000, 0, "")
        ' Clearing first leaves this sales order as the only request in the set, and roeStop makes
        ' QBFC halt the set at its first failing request.
        RequestMsgSet.ClearRequests()
        RequestMsgSet.Attributes.OnError = ENRqOnError.roeStop

        SalesOrderAdd = RequestMsgSet.AppendSalesOrderAddRq

        ' The state of option 24 in the settings list is passed through to OrderAddSub. A failure
        ' aborts only when retB is 2; any other failure still carries on and fills the header
        ' fields below.
        If OrderAddSub _
            (SalesOrderAdd, pName, pDate, pMemo, pPending, pListID, pTemplate, pTemplateListid, pShipMethod, pRep, pClass, "", pPO, pTerms, pRefNo, aTransImporterM.FormMain.lstOptSettings.GetItemChecked(24), pOther, pCFAR, "", "", pOutReason) = False Then
            If retB = 2 Then GoTo L1
        End If

        QBSetVal(SalesOrderAdd.RefNumber, pRefNo, False, False, False, "", True, CurrencyPurchaseFormat, "")
        QBSetVal(SalesOrderAdd.TxnDate, pDate, False, False, False, "", True, CurrencyPurchaseFormat, "")
        QBSetVal(SalesOrderAdd.Memo, pMemo, False, False, False, "", True, CurrencyPurchaseFormat, "")
        QBSetValFN(SalesOrderAdd.CustomerRef, pName)
        QBSetVal(SalesOrderAdd.CustomerRef.ListID, pListID, False, False, False, "", True, CurrencyPurchaseFormat, "")
        QBSetValFN(SalesOrderAdd.TemplateRef, pTemplate)
        QBSetVal(SalesOrderAdd.TemplateRef.ListID, pTemplateListid, False, False, False, "", True, CurrencyPurchaseFormat, "")
        QBSetVal(SalesOrderAdd.IsToBePrinted, pToPrint, False, False, False, "", True, CurrencyPurchaseFormat, "")
        QBSetVal(SalesOrderAdd.IsToBeEmailed, pToEmail, False, False, False, "", True, CurrencyPurchaseFormat, "")
        QBSetValFN(SalesOrderAdd.ClassRef, pClass)
        QBSetValFN(SalesOrderAdd.CustomerMsgRef, pMsg)
        QBSetValFN(SalesOrderAdd.ShipMethodRef, pShipMethod)
        QBSetVal(SalesOrderAdd.PONumber, pPO, False, False, False, "", True, CurrencyPurchaseFormat, "")
        QBSetVal(SalesOrderAdd.TermsRef.FullName, pTerms, False, False, False, "", True, CurrencyPurchaseFormat, "")
        QBSetVal(SalesOrderAdd.DueDate, pDueDate, False, False, False, "", True, CurrencyPurchaseFormat, "")
        QBSetVal(SalesOrderAdd.ShipDate, pShipDate, False, False, False, "", True, CurrencyPurchaseFormat, "")
        ' pRep is copied into the local i, so the caller's ByRef argument is not the one handed to
        ' QBSetVal.
        i = pRep
        QBSetVal(SalesOrderAdd.SalesRepRef.FullName, i, False, False, False, "", True, CurrencyPurchaseFormat, "")
        QBSetVal(SalesOrderAdd.ItemSalesTaxRef.FullName, pTaxItem, False, False, False, "", True, CurrencyPurchaseFormat, "")
        QBSetVal(SalesOrderAdd.CustomerSalesTaxCodeRef.FullName, pTaxCode, False, False, False, "", True, CurrencyPurchaseFormat, "")

        ' Either address array may be Nothing, and DoSalesAddr then skips that address block.
        DoSalesAddr(SalesOrderAdd, pBAddrAR, pSAddrAR)

        ' The tax-included flag is set only when the company country is not "US" and option 15 is
        ' checked.
        If QBCountry <> "US" Then
            If aTransImporterM.FormMain.lstOptSettings.GetItemChecked(15) = True Then
                SalesOrderAdd.IsTaxIncluded.SetValue(True)
                ' This records the current Err state and re-arms L2 after SetValue, which matters
                ' when L2 has resumed past an unsupported-field error.
                Ern = Err.Number : Erd = Err.Description : On Error GoTo L2
            End If
        End If

        myReply = True

' L1 is the common exit for the normal path, the early aborts and the handler's Resume L1.
L1:
        fnDebug("Sales Order Add Sub Exit " & myReply & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")

        ' Every path that reaches L1 returns True, so a caller can tell that something failed only
        ' from pOutReason.
        Return True
        Exit Function ' ---------------------------------------------------------
L2:
        Ern = Err.Number : Erd = Err.Description : Msg = "Sales Order Add sub Err=" & Ern & " " & Erd
        ' qbErrNotInVer resumes at the next statement, so a field this QBFC version lacks is
        ' skipped and the rest of the request is still built.
        If Err.Number = qbErrNotInVer Then Resume Next
        ' In testing mode, Stop breaks into the debugger and Resume then retries the failing
        ' statement.
        If MyTesting = True Then Stop : Resume
        If Err.Number = qbErrNotInVer Then Resume Next
        ' For any other error, the message goes back through pOutReason, is reported as CRITICAL,
        ' and control resumes at L1.
        pOutReason = Msg
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)

        Resume L1
    End Function

    ''' <summary>
    ''' pObj is late bound, so it can be any request object that exposes BillAddress and
    ''' ShipAddress. A non-Nothing array must have at least 15 elements. Slots 0–3 and 10–14 are
    ''' read, and slots 4–9 are never used.
    ''' </summary>
    Public Function DoSalesAddr(pObj As Object, Optional ByRef pBAddrAR() As String = Nothing, Optional ByRef pSAddrAR() As String = Nothing)

        On Error GoTo L0

        If IsNothing(pBAddrAR) = False Then

            QBSetVal(pObj.BillAddress.Addr1, pBAddrAR(0), False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(pObj.BillAddress.Addr2, pBAddrAR(1), False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(pObj.BillAddress.Addr3, pBAddrAR(2), False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(pObj.BillAddress.Addr4, pBAddrAR(3), False, False, False, "", True, CurrencyPurchaseFormat, "")


            ' Slots 10 to 14 feed City, State, PostalCode and Country, and Country is written
            ' twice, first from slot 13 and then from slot 14.
            QBSetVal(pObj.BillAddress.City, pBAddrAR(10), False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(pObj.BillAddress.State, pBAddrAR(11), False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(pObj.BillAddress.PostalCode, pBAddrAR(12), False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(pObj.BillAddress.Country, pBAddrAR(13), False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(pObj.BillAddress.Country, pBAddrAR(14), False, False, False, "", True, CurrencyPurchaseFormat, "")
        End If
        If IsNothing(pSAddrAR) = False Then

            QBSetVal(pObj.ShipAddress.Addr1, pSAddrAR(0), False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(pObj.ShipAddress.Addr2, pSAddrAR(1), False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(pObj.ShipAddress.Addr3, pSAddrAR(2), False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(pObj.ShipAddress.Addr4, pSAddrAR(3), False, False, False, "", True, CurrencyPurchaseFormat, "")


            QBSetVal(pObj.ShipAddress.City, pSAddrAR(10), False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(pObj.ShipAddress.State, pSAddrAR(11), False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(pObj.ShipAddress.PostalCode, pSAddrAR(12), False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(pObj.ShipAddress.Country, pSAddrAR(13), False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(pObj.ShipAddress.Country, pSAddrAR(14), False, False, False, "", True, CurrencyPurchaseFormat, "")
        End If

        ' The result is True only when both blocks finish. It has no declared type, so it is
        ' returned as an Object.
        DoSalesAddr = True

        Exit Function

L0:     ' --------------------------------------------------------------
        Ern = Err.Number : Erd = Err.Description : Msg = "Sales Order Add sub Err=" & Ern & " " & Erd
        If MyTesting = True Then Stop : Resume
        ' A field that this QBFC version does not support is skipped, as in SalesOrderAddSub. An
        ' array shorter than 15 elements instead reaches the report below.
        If Err.Number = qbErrNotInVer Then Resume Next

        ' After the report, control falls to End Function without resuming, so DoSalesAddr returns
        ' Nothing in that case rather than True.
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)

    End Function


End Module
