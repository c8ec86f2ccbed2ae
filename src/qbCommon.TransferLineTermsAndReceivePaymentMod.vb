' Builds and sends QuickBooks SDK requests through QBFC: it adds lines to an inventory transfer,
' queries customer types, adds standard terms and changes the transactions a received payment is
' applied to. The functions share module-level state, including RequestMsgSet, Response, the list
' objects, the Doing flag and the TheCountsAR tally, so the order of calls matters. A transfer
' header must exist before lines are appended, and ReceivePaymentModSub can build a request that
' is sent later. Every function except ReceivePaymentModSubDo routes runtime errors to an Err_
' handler, which halts under MyTesting or reports the error and leaves through GetOut_.
Imports Interop.QBFC16

Partial Module qbCommon

    ''' <summary>
    ''' Appends one item line to the current inventory transfer and creates the header first when
    ''' needed. With pDoRequest False the line is only queued and True is returned, so several calls
    ''' can build one transfer. A final call with pDoRequest True appends its own line and then
    ''' sends the transfer.
    ''' </summary>
    Public Function TransferInventoryLineAddSub(ByVal pItem As String, ByVal pQty As Double, ByVal pFrom As String, ByVal pTo As String,
                          Optional pDate As String = "", Optional ByVal pRefNo As String = "",
                                           Optional ByVal pDoRequest As Boolean = False,
                                           Optional ByRef pOutReason As String = "") As Boolean
        TransferInventoryLineAddSub = False
        On Error GoTo Err_
        Dim LMsg As String
        LMsg = "Transfer Inventory Line Add Sub Entry "
        LMsg = LMsg & pItem & "///" & pQty
        fnDebug(LMsg)

        ' Doing = "L" marks that a transfer header already exists, so only the first line of a run
        ' calls TransferInventoryAddSub; if that call fails, the function exits False with its
        ' reason in pOutReason.
        If Doing <> "L" Then
            If TransferInventoryAddSub(pFrom, pTo, pDate, pRefNo, , pOutReason) = False Then GoTo GetOut_
            Doing = "L"
        End If

        ' The line goes onto the module-level TransferInventoryAdd that TransferInventoryAddSub
        ' set up.
        TransferInventoryLineAdd = TransferInventoryAdd.TransferInventoryLineAddList.Append()
        TransferInventoryLineAdd.ItemRef.FullName.SetValue(pItem)
        TransferInventoryLineAdd.QuantityToTransfer.SetValue(pQty)
        If pDoRequest = False Then
            TransferInventoryLineAddSub = True
            GoTo GetOut_
        End If

        ' The transfer goes through the IA-suffixed message sets, so requests queued in the shared
        ' RequestMsgSet are left alone.
        TransferInventoryLineAddSub = qbDoRequest("Inventory Transfer " & pItem, , RequestMsgSetIA, ResponseMsgSetIA)
        If TransferInventoryLineAddSub = True Then
            ' Slot 4 of TheCountsAR goes up once for each transfer sent successfully.
            TheCountsAR(4) += 1
        Else
            pOutReason = "QuickBooks Req failed " & StatusCode & " " & StatusMessage
        End If

GetOut_:
        LMsg = "Transfer Inventory Add Sub Exit " & TransferInventoryLineAddSub & " " & pOutReason
        fnDebug(LMsg)
        Exit Function

Err_:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Transfer Inventory Line Add Sub Err=" & Ern & " " & Erd
        If MyTesting = True Then
            ' Under MyTesting the debugger halts and Resume retries the failing statement;
            ' otherwise the user is warned and the function leaves with whatever result was set
            ' before the error.
            Stop : Resume
        Else
            DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate",
                           MsgBoxStyle.YesNo)
        End If
        Resume GetOut_

    End Function

    ''' <summary>
    ''' Returns True only when at least one customer type comes back. pColl is cleared first and
    ''' then receives each returned record, filtered by active status, ListID and full name.
    ''' </summary>
    Public Function CustomerTypeQuerySub _
            (Optional ByVal pName As String = "", Optional ByVal pListID As String = "",
             Optional ByVal pActive As ENActiveStatus = ENActiveStatus.asAll,
             Optional ByRef pColl As Collection = Nothing) As Boolean
        CustomerTypeQuerySub = False
        Dim ACount As Integer = 0
        On Error GoTo Err_
        ' Clearing the shared RequestMsgSet discards any requests that other functions queued
        ' there before this query is sent.
        RequestMsgSet.ClearRequests()
        ' roeContinue lets later requests run after one fails, which is why each response is
        ' checked on its own below.
        RequestMsgSet.Attributes.OnError = ENRqOnError.roeContinue
        CustomerTypeQuery = RequestMsgSet.AppendCustomerTypeQueryRq
        With CustomerTypeQuery
            QBSetVal(.ORListQuery.ListFilter.ActiveStatus, pActive)
            QBAddVal(.ORListQuery.ListIDList, pListID)
            QBAddVal(.ORListQuery.FullNameList, pName)
        End With
        CollectionClear(pColl)
        ResponseMsgSet = QBSessionManager.DoRequests(RequestMsgSet)
        ResponseList = ResponseMsgSet.ResponseList
        For ACount = 0 To ResponseList.Count - 1
            Response = ResponseList.GetAt(ACount)
            If Response.StatusCode = 0 Then
                If Response.Detail Is Nothing = False Then
                    ResponseType = Response.Type.GetValue
                    CustomerTypeRetList = Response.Detail
                    For n As Integer = 0 To CustomerTypeRetList.Count - 1
                        CustomerTypeQuerySub = True
                        CustomerTypeRet = CustomerTypeRetList.GetAt(n)
                        With CustomerTypeRet
                            ' Name and FullName are read and their values discarded; the whole
                            ' CustomerTypeRet object is what goes into pColl.
                            .Name.GetValue()
                            .FullName.GetValue()
                            pColl.Add(Item:=CustomerTypeRet)
                        End With
                    Next
                End If
            Else
                ' Failed responses are only logged, with both message sets as XML, and the
                ' remaining responses are still processed.
                fnDebug(Response.StatusMessage)
                fnDebug(RequestMsgSet.ToXMLString)
                fnDebug(ResponseMsgSet.ToXMLString)
            End If
        Next
GetOut_:
        fnDebug("Customer Type Query Sub Exit " & CustomerTypeQuerySub)
        Exit Function

Err_:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Customer Type Query Sub Err=" & Ern & " " & Erd
        If MyTesting = True Then
            Stop : Resume
        End If
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo)

        Resume GetOut_
    End Function

    ''' <summary>
    ''' Adds a standard terms record using its own message set, leaving the shared RequestMsgSet
    ''' untouched. On success pOutRetObj gets the returned terms and pOutListID gets its ListID. The
    ''' numeric fields arrive as strings and are passed to QBSetVal as they are.
    ''' </summary>
    Public Function StandTermsAddSub(ByVal pName As String, Optional pDueDays As String = "",
                                   Optional pDiscDays As String = "", Optional pDiscPct As String = "",
                                   Optional ByRef pOutRetObj As Object = Nothing,
                                   Optional ByRef pOutListID As String = "",
                                   Optional ByRef pOutReason As String = "") As Boolean
        On Error GoTo Err_
        ' retB is reset so that a cancel flag left by an earlier error can't trigger the cancel
        ' message below.
        retB = 0
        pOutReason = ""
        pOutRetObj = Nothing
        pOutListID = ""


        Dim StandTermsRequestMsgSet As IMsgSetRequest
        QBOpen("", ENOpenMode.omDontCare, "", False, "")
        ' The set's country and SDK version come from QBCountry and from sQBMaj and sQBMin
        ' converted to Short.
        StandTermsRequestMsgSet = QBSessionManager.CreateMsgSetRequest(QBCountry, CShort(sQBMaj), CShort(sQBMin)) '   p-001
        StandTermsRequestMsgSet.ClearRequests()
        StandTermsRequestMsgSet.Attributes.OnError = ENRqOnError.roeContinue
        StandardTermsAdd = StandTermsRequestMsgSet.AppendStandardTermsAddRq
        With StandardTermsAdd
            QBSetVal(.Name, pName)
            QBSetVal(.StdDueDays, pDueDays)
            QBSetVal(.StdDiscountDays, pDiscDays)
            QBSetVal(.DiscountPct, pDiscPct)
        End With

        Dim StandTermsResponseMsgSet As IMsgSetResponse

        If qbDoRequest("Terms Add", , StandTermsRequestMsgSet, StandTermsResponseMsgSet, False) = False Then GoTo GetOut_

        ' Slot 16 of TheCountsAR goes up once for each terms record added.
        TheCountsAR(16) += 1
        Dim StandTermsRet As IStandardTermsRet
        ' The new record is read from the module-level Response rather than from
        ' StandTermsResponseMsgSet, so this relies on Response holding this request's result after
        ' qbDoRequest.
        StandTermsRet = Response.Detail
        pOutRetObj = StandTermsRet
        pOutListID = StandTermsRet.ListID.GetValue
        StandTermsAddSub = True

GetOut_:
        fnDebug("Stand Terms Add Sub Exit " & StandTermsAddSub & " " & pOutReason & " name=" & pName)
        Exit Function

Err_:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Stand Terms Add Sub err=" & Ern & " " & Erd & vbCrLf & WhereAT
        If MyTesting = True Then Stop : Resume
        ' An error numbered qbErrNotInVer is passed over with Resume Next, and execution continues
        ' at the statement after the one that failed.
        If Err.Number = qbErrNotInVer Then Resume Next
        DoErrorsNoReturnStd(Msg, "ERROR", "YES to continue, NO to terminate, Cancel to cancel operation",
                           MsgBoxStyle.YesNoCancel, , , , , 1)
        ' retB = 2 is treated as the Cancel choice and shown on the main form's label; in every
        ' case the function then leaves through GetOut_.
        If retB = 2 Then
            aTransImporterM.FormMain.lblMsg.Text = "Operation Canceled (STAS1231)"
        End If
        If MyTesting = True Then Stop : Resume
        Resume GetOut_
    End Function

    ''' <summary>
    ''' Builds the change with pDoNow False, then sends it through qbDoRequest with Nothing for both
    ''' message sets. Only TxnID and EditSequence are passed, so every other option keeps its
    ''' default, and a failed build leaves the result False.
    ''' </summary>
    Public Function ReceivePaymentModSubDo(ByVal pTxnID As String, ByVal pEditSequence As String,
                                         Optional ByRef pOutReason As String = "") As Boolean
        If ReceivePaymentModSub(pTxnID, pEditSequence, pDoNow:=False) = True Then
            ReceivePaymentModSubDo = qbDoRequest("Receive Payment MOD",
                       , Nothing, Nothing)
        End If
    End Function

    ''' <summary>
    ''' Changes a received payment's customer and applied transactions. Passing pClear False with a
    ''' pReceivePaymentMod from an earlier call queues another change without clearing
    ''' RequestMsgSet. pDoNow False delays sending, and pDoOnly True skips building and only sends
    ''' what is already queued.
    ''' </summary>
    Public Function ReceivePaymentModSub(ByVal pTxnID As String, ByVal pEditSequence As String,
                                       Optional ByVal pListID As String = "",
                                       Optional ByVal pAppliedAmtStr As String = "",
                                       Optional ByVal pAppliedTxnID As String = "",
                                       Optional ByVal pDoNow As Boolean = True,
                                       Optional ByVal pClear As Boolean = True,
                                       Optional ByVal pDoOnly As Boolean = False,
                                       Optional ByRef pReceivePaymentMod As IReceivePaymentMod = Nothing,
                                       Optional ByRef pReceivePaymentRet As IReceivePaymentRet = Nothing,
                                       Optional ByRef pOutReason As String = "") As Boolean
        ReceivePaymentModSub = False
        pOutReason = ""
        Dim ACount As Integer = 0
        On Error GoTo Err_
        Dim AppliedToTxnMod As IAppliedToTxnMod
        Dim LMsg As String
        ' Both values are required: TxnID picks the payment, and QuickBooks accepts the change
        ' only if EditSequence matches the payment's current one.
        If pTxnID = "" OrElse pEditSequence = "" Then
            pOutReason = "Txn ID or Edit Sequence is blank"
            GoTo GetOut_
        End If
        LMsg = "Receive Payment Mod Sub Entered plistid:=" & pListID & " txnid=" & pTxnID & " ES=" & pEditSequence
        LMsg = LMsg & " AppAmt=" & pAppliedAmtStr & " AppTxnId=" & pAppliedTxnID
        fnDebug(LMsg)
        If pDoOnly = True Then GoTo DoReq1_
        If RequestMsgSet Is Nothing = True Then
            RequestMsgSet = QBSessionManager.CreateMsgSetRequest(QBCountry, CShort(sQBMaj), CShort(sQBMin))  '   p-001
            RequestMsgSet.Attributes.OnError = ENRqOnError.roeContinue
        End If
        If pClear = True OrElse pReceivePaymentMod Is Nothing = True Then RequestMsgSet.ClearRequests()

        pReceivePaymentMod = RequestMsgSet.AppendReceivePaymentModRq
        pReceivePaymentMod.TxnID.SetValue(pTxnID)
        pReceivePaymentMod.EditSequence.SetValue(pEditSequence)

        QBSetVal(pReceivePaymentMod.CustomerRef.ListID, pListID)
        ' With no existing payment record to copy from, the change carries only the new
        ' application.
        If pReceivePaymentRet Is Nothing = True OrElse pReceivePaymentRet.AppliedToTxnRetList Is Nothing = True Then
            AppliedToTxnMod = pReceivePaymentMod.AppliedToTxnModList.Append()
            ' The amount string is parsed by ValDecSymFun, formatted with CurrencyPurchaseFormat
            ' and converted back to Double, so it is rounded to that format's precision.
            AppliedToTxnMod.PaymentAmount.SetValue(CDbl(Format(ValDecSymFun(pAppliedAmtStr), CurrencyPurchaseFormat)))
            AppliedToTxnMod.TxnID.SetValue(pAppliedTxnID)
            GoTo DoReq1_
        End If
        ' Each application already on pReceivePaymentRet is copied before the new one is added.
        ' For example, a payment that put 100 on A and 50 on B, called with pAppliedAmtStr "25"
        ' and pAppliedTxnID C, yields three entries: A 100, B 50 and C 25.
        For ACount = 0 To pReceivePaymentRet.AppliedToTxnRetList.Count - 1
            AppliedToTxnRet = pReceivePaymentRet.AppliedToTxnRetList.GetAt(ACount)
            AppliedToTxnMod = pReceivePaymentMod.AppliedToTxnModList.Append()
            AppliedToTxnMod.PaymentAmount.SetValue(AppliedToTxnRet.Amount.GetValue)
            AppliedToTxnMod.TxnID.SetValue(AppliedToTxnRet.TxnID.GetValue)
        Next

        AppliedToTxnMod = pReceivePaymentMod.AppliedToTxnModList.Append()
        AppliedToTxnMod.PaymentAmount.SetValue(CDbl(Format(ValDecSymFun(pAppliedAmtStr), CurrencyPurchaseFormat)))
        AppliedToTxnMod.TxnID.SetValue(pAppliedTxnID)

DoReq1_:
        ' With pDoNow False the request stays queued in RequestMsgSet and True is returned so it
        ' can be sent later.
        If pDoNow = True Then
            ReceivePaymentModSub = qbDoRequest("Receive Payment MOD",
                   , Nothing, Nothing, , , , , , , , , , pOutReason)
        Else
            ReceivePaymentModSub = True
        End If

GetOut_:
        LMsg = "Receive Payment Mod Sub Exit " & ReceivePaymentModSub & " " & pOutReason
        fnDebug(LMsg)
        Exit Function

Err_:
        Ern = Err.Number
        Erd = Err.Description
        ' The error text is stored in pOutReason so callers receive it as the failure reason.
        pOutReason = "Receive Payment Mod Sub Err=" & Ern & " " & Erd
        If MyTesting = True Then Stop : Resume
        DoErrorsNoReturnCancel(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason,
            "YES to continue, NO to terminate, Cancel to cancel operation",
                           MsgBoxStyle.YesNo)
        Resume GetOut_
    End Function

End Module
