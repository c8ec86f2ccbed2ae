' Both functions build QuickBooks transaction-add requests through QBFC16 on the shared
' RequestMsgSet, setting each field from optional string arguments with the QBSetVal and
' QBSetValFN helpers. InvoiceAddSub clears the message set, appends an invoice add, fills the
' common order fields through OrderAddSub and then sets the invoice fields, but it does not send
' the request; the caller must submit it. ChargeAddSub can add to the pending batch without
' clearing it, and it sends the batch through qbDoRequest only when pDoNow is True. Failures are
' reported through pOutReason and the DoErrors routines.
Option Explicit On
Imports Interop.QBFC16

Partial Module qbCommon

    Public Function InvoiceAddSub(Optional ByRef pName As String = "", Optional ByRef pDate As String = "", Optional ByRef pMemo As String = "",
                                  Optional ByRef pPending As String = "", Optional ByRef pListID As String = "", Optional ByRef pTemplate As String = "",
                                  Optional ByRef pTemplateListid As String = "",
                                  Optional ByRef pClass As String = "", Optional ByRef pToPrint As String = "", Optional ByRef pToEmail As String = "",
                                  Optional ByRef pMsg As String = "",
                                  Optional ByRef pBAddrAR As String() = Nothing, Optional ByRef pSAddrAR As String() = Nothing, Optional ByRef pPO As String = "",
                                  Optional ByRef pRefNo As String = "", Optional ByRef pShipMethod As String = "",
                                  Optional ByRef pFOB As String = "", Optional ByRef pTerms As String = "", Optional ByRef pDueDate As String = "",
                                  Optional ByRef pAccntAccntRec As String = Nothing,
                                  Optional ByRef pShipDate As String = "", Optional ByRef pRep As String = "",
                                  Optional ByRef pTaxCode As String = "", Optional ByRef pTaxItem As String = "",
                                  Optional ByVal pAllowBlankRefNO As Boolean = False,
                                  Optional ByVal pOther As String = "", Optional ByRef pCFAR As String() = Nothing, Optional pSOTxnID As String = "", Optional ByRef pOutReason As String = "") As Boolean
        Dim Pending As Object, i As Integer, s As String
        ' retB is shared state that OrderAddSub can set; it is reset here so a value left from an
        ' earlier call cannot trigger the early exit below.
        retB = 0
        pOutReason = ""
        Try
            Dim yyy As String
            yyy = "Invoice Add Sub Entered " & pName & "/" & pListID & " SOTxnID=" & pSOTxnID & " Email=" & pToEmail
            fnDebug(yyy)

            WhereAT = "IAS, 111"
            Doing = "L"
            Pending = pPending

            WhereAT = "IAS, 1222"
            ' A missing customer is only logged here and the invoice is still built, whereas
            ' ChargeAddSub stops on the same condition.
            If pName = "" And pListID = "" Then pOutReason = "Customer name is missing in invoice add rec#=" & Row : fnDebug(pOutReason)

            QBOpen()
            ' Clearing makes the invoice the only request in the set, and roeStop makes QuickBooks
            ' stop processing at the first failing request.
            RequestMsgSet.ClearRequests()
            RequestMsgSet.Attributes.OnError = ENRqOnError.roeStop

            InvoiceAdd = RequestMsgSet.AppendInvoiceAddRq()
            ' OrderAddSub fills the fields shared with orders, and option 24 decides whether a
            ' blank reference number is allowed. The function leaves early, returning False, only
            ' when that call fails and sets retB to 2; any other failure carries on.
            If OrderAddSub(InvoiceAdd, pName, pDate, pMemo, pPending, pListID, pTemplate, pTemplateListid, pShipMethod, pRep, pClass, "", pPO, pTerms, pRefNo,
                           FormMain.lstOptSettings.GetItemChecked(24), "", pCFAR, "", "", pOutReason) = False Then If retB = 2 Then Exit Function
            ' This links the new invoice to the sales order given by pSOTxnID.
            QBAddVal(InvoiceAdd.LinkToTxnIDList, pSOTxnID)

            QBSetVal(InvoiceAdd.RefNumber, pRefNo,, pAllowBlankRefNO)
            If IsDate(pDate) Then QBSetVal(InvoiceAdd.TxnDate, pDate)
            QBSetVal(InvoiceAdd.Memo, pMemo)
            QBSetVal(InvoiceAdd.CustomerRef.FullName, pName)
            QBSetVal(InvoiceAdd.CustomerRef.ListID, pListID)
            QBSetVal(InvoiceAdd.PONumber, pPO)
            QBSetVal(InvoiceAdd.IsPending, Pending)
            QBSetVal(InvoiceAdd.TemplateRef.FullName, pTemplate)
            QBSetVal(InvoiceAdd.TemplateRef.ListID, pTemplateListid)
            If pToEmail <> "" Then
                ' pToEmail is ByRef, so the caller's variable is cut down to its first letter in
                ' upper case. For example "yes" becomes "Y" and gives True, while "no" becomes "N"
                ' and gives False.
                pToEmail = UCase(Left(pToEmail, 1))
                B = (pToEmail = "Y" Or pToEmail = "T" Or pToEmail = "1")
                QBSetVal(InvoiceAdd.IsToBeEmailed, B)
                s = "Invoice Add Sub email=" & B & "/" & pToEmail
                fnDebug(s)
            End If

            QBSetVal(InvoiceAdd.IsToBePrinted, pToPrint)
            QBSetValFN(InvoiceAdd.ClassRef, pClass)
            QBSetValFN(InvoiceAdd.CustomerMsgRef, pMsg)
            QBSetValFN(InvoiceAdd.ShipMethodRef, pShipMethod)
            QBSetVal(InvoiceAdd.FOB, pFOB)
            QBSetVal(InvoiceAdd.TermsRef.FullName, pTerms)
            QBSetVal(InvoiceAdd.DueDate, pDueDate)
            QBSetVal(InvoiceAdd.ARAccountRef.FullName, pAccntAccntRec)

            DoSalesAddr(InvoiceAdd, pBAddrAR, pSAddrAR)

            ' This is set only outside the US and only when option 15 is checked; it marks line
            ' prices as already including tax.
            If QBCountry <> "US" Then
                If FormMain.lstOptSettings.GetItemChecked(15) = True Then
                    InvoiceAdd.IsTaxIncluded.SetValue(True) ' Since December 2015
                    ' The current Err state is copied into the shared Ern and Erd fields.
                    Ern = Err.Number : Erd = Err.Description
                End If
            End If

            QBSetVal(InvoiceAdd.ShipDate, pShipDate)
            QBSetValFN(InvoiceAdd.SalesRepRef, pRep)


            ' Each tax reference is set in its own Try, so an exception here is swallowed and does
            ' not reach the outer handler as a CRITICAL error.
            Try
                QBSetVal(InvoiceAdd.ItemSalesTaxRef.FullName, pTaxItem)
            Catch ex As Exception
                i = i
            End Try
            Try
                QBSetVal(InvoiceAdd.CustomerSalesTaxCodeRef.FullName, pTaxCode)
            Catch ex As Exception
                i = i
            End Try
        Catch ex As Exception
            ' The reason combines the error number, the exception message, any inner message and
            ' the stack trace.
            pOutReason = "Invoice Add Sub Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then pOutReason &= " " & ex.InnerException.Message
            If ex.StackTrace IsNot Nothing Then pOutReason &= " " & ex.StackTrace.ToString
            If MyTesting Then Stop
            DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason)
        End Try
        ' This line also runs after the outer Catch, so a True result alone does not mean the
        ' request was built; pOutReason is empty only on success.
        InvoiceAddSub = True
    EndOfIt:
    End Function
    ''' <summary>
    ''' Builds one charge request, appends it to RequestMsgSet and, when pDoNow is True, sends the
    ''' batch and returns qbDoRequest's result. Passing pClear False keeps requests that are already
    ''' queued, and passing pDoNow False leaves the request unsent, so several charges can be
    ''' batched and sent by the last call. Any runtime error jumps to EndSub.
    ''' </summary>
    Public Function ChargeAddSub(pName As String,
                                  Optional ByRef pItem As String = "", Optional ByRef pQty As String = "", Optional ByRef pPrice As String = "",
                                  Optional ByRef pAmt As String = "", Optional ByRef pDesc As String = "", Optional ByRef pDate As String = "",
                                  Optional ByRef pBilledDate As String = "", Optional ByRef pMemo As String = "",
                                  Optional ByRef pPending As String = "", Optional ByRef pListID As String = "", Optional ByRef pTemplate As String = "",
                                  Optional ByRef pTemplateListid As String = "",
                                  Optional ByRef pClass As String = "", Optional ByRef pToPrint As String = "", Optional ByRef pToEmail As String = "",
                                  Optional ByRef pMsg As String = "",
                                  Optional ByRef pBAddrAR As Object = Nothing, Optional ByRef pSAddrAR As Object = Nothing, Optional ByRef pPO As String = "",
                                  Optional ByRef pRefNo As String = "", Optional ByRef pShipMethod As String = "",
                                  Optional ByRef pFOB As String = "", Optional ByRef pTerms As String = "", Optional ByRef pDueDate As String = "",
                                  Optional ByRef pAccntAccntRec As String = "", Optional ByRef pAccnt As String = "",
                                  Optional ByRef pClear As Boolean = True,
                                  Optional ByRef pDoNow As Boolean = True, Optional ByRef pUOM As String = "", Optional ByRef pUOMListID As String = "", Optional ByRef pOutReason As String = "") As Boolean
        Dim Pending As String, s As String

        On Error GoTo EndSub

        retB = 0
        pOutReason = ""

        fnDebug("Charge Add Sub Entered ref=" & pRefNo & " name=" & pName)

        WhereAT = "IAS, 111"

        ' With neither a name nor a ListID, the error is reported and the function returns False
        ' without appending a request.
        If pName = "" And pListID = "" Then
            pOutReason = $"Customer name is missing in charge add rec={Row}"
            DoErrorsNoReturnCancelStop(pOutReason, "ERROR" & vbTab & Row & vbTab & pOutReason)
            GoTo EndOfIt
        End If

        Doing = "L"
        Pending = pPending

        WhereAT = "IAS, 1222"

        If pClear Then
            QBOpen()
            RequestMsgSet.ClearRequests()
            RequestMsgSet.Attributes.OnError = ENRqOnError.roeStop
        End If

        ChargeAdd = RequestMsgSet.AppendChargeAddRq()

        ' Option 24 is passed as the flag that allows a blank RefNumber.
        B = FormMain.lstOptSettings.GetItemChecked(24)

        QBSetVal(ChargeAdd.RefNumber, pRefNo,, B)
        QBSetVal(ChargeAdd.TxnDate, pDate)
        QBSetVal(ChargeAdd.CustomerRef.FullName, pName)
        QBSetVal(ChargeAdd.CustomerRef.ListID, pListID)
        QBSetValFN(ChargeAdd.ClassRef, pClass)
        QBSetVal(ChargeAdd.DueDate, pDueDate)
        QBSetVal(ChargeAdd.Desc, pDesc)
        QBSetVal(ChargeAdd.DueDate, pDueDate)

        QBSetVal(ChargeAdd.ARAccountRef.FullName, pAccntAccntRec)
        Dim sDate As String = ""
        ' QBFixDate normalizes the billed date, and sDate stays empty when no billed date is
        ' given.
        If pBilledDate <> "" Then
            sDate = QBFixDate(pBilledDate)
            QBSetVal(ChargeAdd.BilledDate, sDate)
        End If
        QBSetVal(ChargeAdd.Quantity, pQty)
        QBSetVal(ChargeAdd.Amount, pAmt, True)
        QBSetVal(ChargeAdd.Rate, pPrice)
        QBSetVal(ChargeAdd.UnitOfMeasure, pUOM)
        QBSetValFN(ChargeAdd.ItemRef, pItem)
        QBSetValFN(ChargeAdd.OverrideItemAccountRef, pAccnt)
        QBSetVal(ChargeAdd.BilledDate, sDate)

        ' If the request is not sent now, True means only that it was queued.
        If Not pDoNow Then
            ChargeAddSub = True
        Else
            ChargeAddSub = qbDoRequest("Charge Add", False, Nothing, Nothing, True, True, Nothing, False, Nothing, Nothing, Nothing, False, "", pOutReason)
        End If

EndOfIt:
        fnDebug("Charge Add Sub Exit " & ChargeAddSub & " " & pOutReason)
        Exit Function
EndSub:
        Ern = Err.Number : Erd = Err.Description
        Msg = "Charge Add Sub Err=" & Ern & " " & Erd
        ' Error 438, "object doesn't support this property or method", or qbErrNotInVer is raised
        ' when a field is not available in the QuickBooks SDK version in use. The error is logged
        ' and Resume Next skips only that field assignment.
        If Ern = 438 Or Ern = qbErrNotInVer Then fnDebug(Msg) : Resume Next
        If MyTesting Then
            Stop
            ' In testing, Resume retries the statement that failed after the break.
            Resume
        End If
        pOutReason = Msg
        DoErrorsNoReturn(Msg, ErrorToString())
        ' Execution goes on to EndOfIt with ChargeAddSub still at its default of False, and
        ' pOutReason holds the error message.
        Resume EndOfIt
    End Function


End Module
