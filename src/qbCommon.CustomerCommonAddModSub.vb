' Fills a QuickBooks customer add or modify request from plain string arguments, then sends it.
' The request object arrives late-bound as pCustomerAddModObj. Scalar fields go through QBSetVal
' or QBSetValFN, and addresses come from positional string arrays. Job fields are written only
' when pLast is true, and card data goes to DoCustCreditCard when enabled. The function sends
' whatever RequestMsgSetC holds through qbDoRequest, so pCustomerAddModObj has to be part of that
' message set for its fields to go out. On success the customer record, list ID and edit sequence
' come back through ByRef outputs, and on failure the text of the failure is left in pOutReason.
Imports Interop.QBFC16

Partial Module qbCommon
    ''' <summary>
    ''' Common Customer Add Modify Sub To Minimize Code
    ''' </summary>
    ''' <param name="pJobStatus">
    ''' 0 = AWARDED
    ''' 1 = CLOSED
    ''' 2 = INPROCESS
    ''' 3 = NONE
    ''' 4 = NOTAWARDED
    ''' 5 = PENDING
    ''' </param>
    Public Function CustomerCommonAddModSub(ByRef pCustomerAddModObj As Object, pName As String,
                                            Optional ByRef pOutRetObj As Object = Nothing,
                                            Optional ByVal pBAddrAR() As String = Nothing,
                                            Optional ByVal pSAddrAR() As String = Nothing,
                                            Optional pShipMethod As String = "",
                                            Optional pTerms As String = "",
                                            Optional pRep As String = "",
                                            Optional pPhone As String = "",
                                            Optional pPhone2 As String = "",
                                            Optional pContact As String = "",
                                            Optional pContact2 As String = "",
                                            Optional pEmail As String = "",
                                            Optional pCC As String = "",
                                            Optional pFax As String = "",
                                            Optional pLimit As String = "",
                                            Optional pCompany As String = "",
                                            Optional pFName As String = "",
                                            Optional pLName As String = "",
                                            Optional pMI As String = "",
                                            Optional pAccntNo As String = "",
                                            Optional pResaleNo As String = "",
                                            Optional pType As String = "",
                                            Optional pMobile As String = "",
                                            Optional pPager As String = "",
                                            Optional pPaymentMethod As String = "",
                                            Optional pListID As String = "",
                                            Optional pEditSequence As String = "",
                                            Optional pCreditCard As String = "",
                                            Optional pCreditCardName As String = "",
                                            Optional pCreditCardAddr As String = "",
                                            Optional pCreditCardPostal As String = "",
                                            Optional pCreditCardDate As String = "",
                                            Optional pCreditCardMM As String = "",
                                            Optional pCreditCardYYYY As String = "",
                                            Optional ByRef pOutListID As Object = Nothing,
                                            Optional ByRef pAddObj As Object = Nothing,
                                            Optional pTaxCode As String = "",
                                            Optional ByRef pTaxItem As String = "",
                                            Optional pParent As String = "",
                                            Optional pReportErr As Boolean = True,
                                            Optional pCurrency As String = "",
                                            Optional pSalutation As String = "",
                                            Optional ByRef pOutEditSequence As String = "",
                                            Optional pNotes As String = "",
                                            Optional pJobStatus As String = "",
                                            Optional pJobStartDate As String = "",
                                            Optional pJobProjectedEndDate As String = "",
                                            Optional pJobEndDate As String = "",
                                            Optional pJobDesc As String = "",
                                            Optional pLast As Boolean = True,
                                            Optional pPriceLevel As String = "",
                                            Optional ByRef pOutReason As String = "") As Boolean
        ' Typed view of the response detail after a successful request; it is handed back through
        ' pOutRetObj.
        Dim CustomerRet As ICustomerRet
        ' Holds the extra ship-to entry appended below; it stays Nothing unless GetIfThereEither
        ' supplies a name, and that choice decides which ship address the ship array fills.
        Dim ShipToBill As IShipToAddress
        Dim InNDX As Integer
        Dim JobStat As String
        ' Starts empty so that, if GetIfThereEither leaves it untouched, no ship-to entry is
        ' appended.
        Dim CustName As String = ""
        retB = 0 ' Reset retry Counter.
        ' Defaults to False, so any exit that does not get a True result from qbDoRequest reports
        ' failure.
        CustomerCommonAddModSub = False
        ' The ByRef outputs are cleared first so a caller reusing its variables never sees a
        ' reason or edit sequence left over from an earlier call.
        pOutReason = ""
        pOutEditSequence = ""
        Try
            ' Entry trace with the name and rep; the matching exit trace at the end logs the
            ' result and reason.
            Call fnDebug("Customer Common Add Mod Sub Entered " & pName & " rep=" & pRep, 5, False, True, True, False, False, False, 2000000, 0, "")
            ' Name
            QBSetVal(pCustomerAddModObj.Name,
                      pName, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(pCustomerAddModObj.CurrencyRef.FullName, pCurrency, False, False, False, "", True, CurrencyPurchaseFormat, "")
            ShipToBill = Nothing
            ' CustName is passed in as the value to fill; when it comes back non-empty, a named
            ' ship-to entry is created instead of writing the plain ship address.
            Call GetIfThereEither(CustName, 143, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
            If CustName <> "" Then
                ' Append adds a new entry to the request's ship-to list and returns it, so each
                ' call of this function adds at most one such entry.
                ShipToBill = CType(pCustomerAddModObj.ShipToAddressList, IShipToAddressList).Append
                ShipToBill.Name.SetValue(CustName)
            End If
            ' WhereAT is a module-level marker set again at later stages, recording how far the
            ' routine got.
            WhereAT = "CAMSCH - NOT  QuickBooks OE"
            ' Without a bill array only Addr1 is set, to the customer name; with one, indexes 0 to
            ' 3 are street lines and 10 to 13 are city, state, postal code and country, so the
            ' array needs at least 14 elements or the indexing throws into the Catch.
            If IsNothing(pBAddrAR) Then
                QBSetVal(pCustomerAddModObj.BillAddress.Addr1,
                          pName, False, False, False, "", True, CurrencyPurchaseFormat, "")
            Else
                QBSetVal(pCustomerAddModObj.BillAddress.Addr1,
                          pBAddrAR(0), False, False, False, "", True, CurrencyPurchaseFormat, "")
                QBSetVal(pCustomerAddModObj.BillAddress.Addr2,
                          pBAddrAR(1), False, False, False, "", True, CurrencyPurchaseFormat, "")
                QBSetVal(pCustomerAddModObj.BillAddress.Addr3,
                          pBAddrAR(2), False, False, False, "", True, CurrencyPurchaseFormat, "")
                QBSetVal(pCustomerAddModObj.BillAddress.Addr4,
                          pBAddrAR(3), False, False, False, "", True, CurrencyPurchaseFormat, "")
                QBSetVal(pCustomerAddModObj.BillAddress.City,
                          pBAddrAR(10), False, False, False, "", True, CurrencyPurchaseFormat, "")
                QBSetVal(pCustomerAddModObj.BillAddress.State,
                          pBAddrAR(11), False, False, False, "", True, CurrencyPurchaseFormat, "")
                QBSetVal(pCustomerAddModObj.BillAddress.PostalCode,
                          pBAddrAR(12), False, False, False, "", True, CurrencyPurchaseFormat, "")
                QBSetVal(pCustomerAddModObj.BillAddress.Country,
                          pBAddrAR(13), False, False, False, "", True, CurrencyPurchaseFormat, "")
            End If
            ' The ship array uses the same layout plus index 14 for the note, so it needs at least
            ' 15 elements; the named ship-to path also reads index 4 as a fifth street line, which
            ' the plain ship address never reads.
            If IsNothing(pSAddrAR) Then
                ' With no ship array the ship address gets only the name in Addr1, even when a
                ' ship-to entry was appended above; that entry then carries just its name.
                QBSetVal(pCustomerAddModObj.ShipAddress.Addr1, pName, False, False, False, "", True, CurrencyPurchaseFormat, "")
            Else
                If ShipToBill Is Nothing Then
                    QBSetVal(pCustomerAddModObj.ShipAddress.Addr1, pSAddrAR(0), False, False, False, "", True, CurrencyPurchaseFormat, "")
                    QBSetVal(pCustomerAddModObj.ShipAddress.Addr2, pSAddrAR(1), False, False, False, "", True, CurrencyPurchaseFormat, "")
                    QBSetVal(pCustomerAddModObj.ShipAddress.Addr3, pSAddrAR(2), False, False, False, "", True, CurrencyPurchaseFormat, "")
                    QBSetVal(pCustomerAddModObj.ShipAddress.Addr4, pSAddrAR(3), False, False, False, "", True, CurrencyPurchaseFormat, "")
                    QBSetVal(pCustomerAddModObj.ShipAddress.City, pSAddrAR(10), False, False, False, "", True, CurrencyPurchaseFormat, "")
                    QBSetVal(pCustomerAddModObj.ShipAddress.State, pSAddrAR(11), False, False, False, "", True, CurrencyPurchaseFormat, "")
                    QBSetVal(pCustomerAddModObj.ShipAddress.PostalCode, pSAddrAR(12), False, False, False, "", True, CurrencyPurchaseFormat, "")
                    QBSetVal(pCustomerAddModObj.ShipAddress.Country, pSAddrAR(13), False, False, False, "", True, CurrencyPurchaseFormat, "")
                    QBSetVal(pCustomerAddModObj.ShipAddress.Note, pSAddrAR(14), False, False, False, "", True, CurrencyPurchaseFormat, "")
                ElseIf ShipToBill IsNot Nothing Then
                    With ShipToBill
                        ' Name is set again here through QBSetVal along with the rest of the
                        ' entry's fields.
                        QBSetVal(.Name, CustName, False, False, False, "", True, CurrencyPurchaseFormat, "")
                        QBSetVal(.Addr1, pSAddrAR(0), False, False, False, "", True, CurrencyPurchaseFormat, "")
                        QBSetVal(.Addr2, pSAddrAR(1), False, False, False, "", True, CurrencyPurchaseFormat, "")
                        QBSetVal(.Addr3, pSAddrAR(2), False, False, False, "", True, CurrencyPurchaseFormat, "")
                        QBSetVal(.Addr4, pSAddrAR(3), False, False, False, "", True, CurrencyPurchaseFormat, "")
                        QBSetVal(.Addr5, pSAddrAR(4), False, False, False, "", True, CurrencyPurchaseFormat, "")
                        QBSetVal(.City, pSAddrAR(10), False, False, False, "", True, CurrencyPurchaseFormat, "")
                        QBSetVal(.State, pSAddrAR(11), False, False, False, "", True, CurrencyPurchaseFormat, "")
                        QBSetVal(.PostalCode, pSAddrAR(12), False, False, False, "", True, CurrencyPurchaseFormat, "")
                        QBSetVal(.Country, pSAddrAR(13), False, False, False, "", True, CurrencyPurchaseFormat, "")
                        QBSetVal(.Note, pSAddrAR(14), False, False, False, "", True, CurrencyPurchaseFormat, "")
                    End With
                End If
            End If
            ' References such as terms, rep, customer type and payment method are set by full
            ' name, so each string must match an existing list entry's full name for QuickBooks to
            ' resolve it.
            QBSetVal(pCustomerAddModObj.TermsRef.FullName, pTerms, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(pCustomerAddModObj.SalesRepRef.FullName, pRep, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(pCustomerAddModObj.CompanyName, pCompany, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(pCustomerAddModObj.Salutation, pSalutation, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(pCustomerAddModObj.FirstName, pFName, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(pCustomerAddModObj.LastName, pLName, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(pCustomerAddModObj.MiddleName, pMI, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(pCustomerAddModObj.AccountNumber, pAccntNo, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(pCustomerAddModObj.ResaleNumber, pResaleNo, False, False, False, "", True, CurrencyPurchaseFormat, "")
            ' The credit limit is passed as text like every other field; any conversion is left to
            ' QBSetVal.
            QBSetVal(pCustomerAddModObj.CreditLimit, pLimit, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(pCustomerAddModObj.Email, pEmail, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(pCustomerAddModObj.Cc, pCC, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(pCustomerAddModObj.Fax, pFax, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(pCustomerAddModObj.Phone, pPhone, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(pCustomerAddModObj.AltPhone, pPhone2, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(pCustomerAddModObj.Contact, pContact, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(pCustomerAddModObj.AltContact, pContact2, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(pCustomerAddModObj.CustomerTypeRef.FullName, pType, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(pCustomerAddModObj.PreferredPaymentMethodRef.FullName, pPaymentMethod, False, False, False, "", True, CurrencyPurchaseFormat, "")
            ' The parent reference is set only when the request type's string form ends in "Add",
            ' so a modify request never changes which parent the customer sits under.
            If Right(pCustomerAddModObj.Type.GetAsString(), 3) = "Add" Then
                QBSetVal(pCustomerAddModObj.ParentRef.FullName, pParent, False, False, False, "", True, CurrencyPurchaseFormat, "")
            End If
            QBSetVal(pCustomerAddModObj.Notes, pNotes, False, False, False, "", True, CurrencyPurchaseFormat, "")
            ' Job description, dates and status are written only when pLast is true.
            If pLast = True Then
                QBSetVal(pCustomerAddModObj.JobDesc, pJobDesc, False, False, False, "", True, CurrencyPurchaseFormat, "")
                QBSetVal(pCustomerAddModObj.JobStartDate, pJobStartDate, False, False, False, "", True, CurrencyPurchaseFormat, "")
                QBSetVal(pCustomerAddModObj.JobEndDate, pJobEndDate, False, False, False, "", True, CurrencyPurchaseFormat, "")
                QBSetVal(pCustomerAddModObj.JobProjectedEndDate, pJobProjectedEndDate, False, False, False, "", True, CurrencyPurchaseFormat, "")
                ' An empty status leaves the field unset. A numeric string goes straight to
                ' SetAsString. A name is matched without regard to case, so "pending" becomes
                ' "PENDING" and sets jsPending. Any name not listed matches no Case and leaves the
                ' status unset without an error.
                If pJobStatus <> "" Then
                    If IsNumeric(pJobStatus) Then
                        pCustomerAddModObj.JobStatus.SetAsString(pJobStatus)
                    Else
                        JobStat = pJobStatus.ToUpper()
                        Select Case JobStat
                            Case "AWARDED"
                                pCustomerAddModObj.JobStatus.SetValue(ENJobStatus.jsAwarded)
                            Case "CLOSED"
                                pCustomerAddModObj.JobStatus.SetValue(ENJobStatus.jsClosed)
                            Case "INPROCESS"
                                ' The accepted word here is INPROCESS, which maps to jsInProgress.
                                pCustomerAddModObj.JobStatus.SetValue(ENJobStatus.jsInProgress)
                            Case "NONE"
                                pCustomerAddModObj.JobStatus.SetValue(ENJobStatus.jsNone)
                            Case "NOTAWARDED"
                                pCustomerAddModObj.JobStatus.SetValue(ENJobStatus.jsNotAwarded)
                            Case "PENDING"
                                pCustomerAddModObj.JobStatus.SetValue(ENJobStatus.jsPending)
                        End Select
                    End If
                End If
            End If
            WhereAT = "CAMSCH - after Addr"
            'CHECK CREDIT CARD INFO
            If bCanDoCC = True AndAlso DoingQBOE = False Then
                If DoCustCreditCard(pCustomerAddModObj, pCreditCard, pCreditCardName, pCreditCardAddr, pCreditCardPostal, pCreditCardDate, pCreditCardMM, pCreditCardYYYY) = True Then
                    InNDX = InNDX
                End If
            End If
            WhereAT = "CAMSCH - B4 CC"
            ' Sales tax code, tax item and price level are set through QBSetValFN, the helper used
            ' for these reference fields instead of writing FullName directly.
            QBSetValFN(pCustomerAddModObj.SalesTaxCodeRef, pTaxCode)
            QBSetValFN(pCustomerAddModObj.ItemSalesTaxRef, pTaxItem)
            QBSetValFN(pCustomerAddModObj.PriceLevelRef, pPriceLevel)


            WhereAT = "CAMSCH - add it"
            InNDX = InNDX ' brk pnt
            ' Sends the whole request message set. qbDoRequest fills pOutListID, pOutEditSequence
            ' and pOutReason through its ByRef arguments, and its Boolean becomes this function's
            ' result. The "Add Cust" label is passed for both add and modify requests.
            CustomerCommonAddModSub = qbDoRequest("Add Cust", False, RequestMsgSetC,
                        ResponseMsgSetC, False, True, Nothing, False, pOutListID, Nothing, pOutEditSequence, False, "", pOutReason)
            If CustomerCommonAddModSub = True Then
                ' Reads the detail of the module-level Response and hands it to the caller as the
                ' returned customer record.
                CustomerRet = Response.Detail
                pOutRetObj = CustomerRet
                If Not CustomerRet Is Nothing Then
                    ' When a customer slot is selected (ThisCustomerNdx is not -1), the cached
                    ' edit sequence for it is replaced by the one just returned.
                    If ThisCustomerNdx > -1 Then CustomerEditSequenceAR(ThisCustomerNdx) = pOutEditSequence
                End If
            Else
                ' A failure whose reason says the name is "already in use" gets an extra line
                ' added, because the same name may already belong to another list type such as a
                ' vendor.
                If pOutReason.Contains("already in use") = True Then
                    pOutReason = pOutReason & vbCrLf &
                            "Possible duplication of names between different types i.e. Customer vs Vendor, etc."
                End If
            End If

        Catch ex As Exception
            ' The error number and message are also copied into the module-level Ern and Erd for
            ' code that reads them after this returns.
            Ern = Err.Number
            Erd = ex.Message
            pOutReason = "Customer Common Add Mod Sub Err=" & Err.Number & " " & ex.Message
            ' The inner exception's message is appended when there is one, since COM failures
            ' often carry the useful text there.
            If ex.InnerException IsNot Nothing Then pOutReason = pOutReason & " " & ex.InnerException.Message
            Dim [cStr] As String = Right(ex.StackTrace, 20)
            ' When MyTesting is on, execution halts here in the debugger before the error is
            ' shown.
            If MyTesting = True Then Stop
            ' Reports the failure with a tab-separated log line holding the current count and
            ' name, and asks the user Yes to continue or No to terminate.
            Call DoErrorsNoReturn(pOutReason,
    "ERROR" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason,
                "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        End Try
        ' Exit trace logging the Boolean result together with whatever reason was gathered.
        Call fnDebug("Customer Common Add Mod Sub Exit " & CustomerCommonAddModSub & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
    End Function

End Module
