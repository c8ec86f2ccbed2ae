' Looks up QuickBooks customers and payment methods through QBFC16 and copies the results into
' caller arrays, a collection, or module-wide arrays. Each function calls QBOpen, clears and
' rebuilds one request on a shared request message set, sends it with QBSessionManager.DoRequests,
' then walks the response list. The customer query can page through a full list: it starts an
' iterator, then sends itContinue requests with the saved iterator ID until the remaining count
' reaches zero. A payment method lookup by name or ListID returns its record only through the
' ListID and EditSequence globals. A full payment method list fills PaymentMethodCollection and
' its parallel arrays.
Imports Interop

Partial Module qbCommon

    'PaymentMethod subs


    Public Function CustomerQuerySub(Optional ByRef pOutRet As QBFC16.ICustomerRet = Nothing _
            , Optional ByVal pName As String = "" _
            , Optional ByVal pActive As String = "" _
            , Optional ByRef pCol As Collection = Nothing _
            , Optional ByRef pAR() As String = Nothing _
            , Optional ByRef pAcctNoAR() As String = Nothing _
            , Optional ByRef pListIDar() As String = Nothing _
            , Optional ByVal pMatchCriterion As String = "" _
            , Optional ByVal pListID As String = "" _
            , Optional ByVal pFromModDate As String = "" _
            , Optional ByVal pFromModTime As String = "" _
            , Optional ByVal pToModDate As String = "" _
            , Optional ByVal pToModTime As String = "" _
            , Optional ByVal pUseIteration As Boolean = True _
            , Optional ByVal pIterationMax As Short = 500 _
            , Optional ByRef pCustNdx As Integer = 0 _
            , Optional ByVal pUseCustArray As Boolean = False _
            , Optional ByVal pNewCustArray As Boolean = False _
            , Optional ByRef pOutListID As String = "" _
            , Optional ByRef pOutEditSequence As String = "" _
            , Optional ByRef pOutReason As String = "" _
            ) As Boolean

        'for specific customer pName cannot be blank, returns one customer if res1 Boolean = True 
        'for all customers pName is blank, returns an array of all customers

        'QBFC9subs.bas

        Dim res1 As Boolean 'results
        ' Returns True once at least one customer record has been read. With pUseCustArray False,
        ' results go to pAR, pListIDar and pAcctNoAR. With pUseCustArray True, they go to the
        ' global customer array through AddCustomerToARFromRet. Every record is also added to
        ' pCol.
        Dim FetchedName As String
        Dim PCnt As Integer
        Dim RetCnt As Integer
        Dim I As Integer
        Dim NeedsIteration As Boolean
        Dim IteratorID As String
        Dim RemainingCount As Integer

        Try

            CommonM.fnDebug("Customer Query Sub entry " & pName, 5, False, True, True, False, False, False, 2000000, 0, "")

            ' Outputs are reset first, so an empty or failed query leaves them blank. retB is
            ' cleared so the caller can tell whether this call set vbCancel.
            pOutRet = Nothing
            pOutEditSequence = ""
            pOutListID = ""
            CommonM.retB = 0

            pOutReason = ""

            ' Breaks into the debugger only in testing, and only when a full-list query runs while
            ' the bypass checkbox is checked.
            If CommonM.MyTesting = True AndAlso pName = "" AndAlso aTransImporterM.FormSettingsBase.chkBypassCustomerQuery.Checked = True Then
                Stop
            End If

            QBOpen("", QBFC16.ENOpenMode.omDontCare, "", False, "")

            ' pCol is cleared so that it holds only the records from this call.
            CommonM.CollectionClear(pCol, "")

            PCnt = 0

            ' Caller arrays restart at one slot, and each row found grows them from there. In
            ' global-array mode the shared customer array is prepared through CheckCustomerBounds
            ' instead.
            If pUseCustArray = False Then
                ReDim pAR(PCnt)
                pCustNdx = 0 'the global customer array has this NDX filled in will return value from memory all by itself
                ReDim pAcctNoAR(PCnt)
                ReDim pListIDar(PCnt)
            Else
                CheckCustomerBounds(pNewCustArray, 500, 100, -9)
            End If

            NeedsIteration = False

            'start request stuff
            RequestMsgSetC.ClearRequests
            ' The first request stops on error. The continuation requests built later in the loop
            ' use roeContinue instead.
            RequestMsgSetC.Attributes.OnError = QBFC16.ENRqOnError.roeStop
            CustomerQuery = RequestMsgSetC.AppendCustomerQueryRq

            ' Paging is used only for a full-list query. That needs pUseIteration, a nonzero
            ' iteration maximum in settings, and no name or ListID. pIterationMax, 500 by default,
            ' caps each page.
            If pUseIteration = True AndAlso CommonM.ValDecSymFun(My.Forms.frmSettingsBase.txtIterationMax.Text, "") <> 0 AndAlso pName = "" And pListID = "" Then
                NeedsIteration = True
                CustomerQuery.ORCustomerListQuery.CustomerListFilter.MaxReturned.SetValue(pIterationMax)
            End If

            ' Only one choice in ORCustomerListQuery may be filled, so the filters take precedence
            ' in order. A ListID beats a name, and a name beats the active-status filter.
            If Len(pListID) > 0 Then
                CustomerQuery.ORCustomerListQuery.ListIDList.Add(pListID)
            ElseIf Len(pName) > 0 Then
                ' With a match criterion the name is matched by the name filter. Without one it
                ' must equal a full name exactly.
                If Len(pMatchCriterion) > 0 Then
                    CustomerQuery.ORCustomerListQuery.CustomerListFilter.ORNameFilter.NameFilter.MatchCriterion.SetValue(pMatchCriterion)
                    CustomerQuery.ORCustomerListQuery.CustomerListFilter.ORNameFilter.NameFilter.Name.SetValue(pName)
                Else
                    CustomerQuery.ORCustomerListQuery.FullNameList.Add(pName)
                End If
            Else
                ' Maps the text TRUE/FALSE/ALL forms to the codes 0, 1 and 2 for QBSetVal. Any
                ' other text is passed through unchanged.
                If UCase(pActive) = AutoApplyTrue Then
                    pActive = 0
                ElseIf UCase(pActive) = "FALSE" Then
                    pActive = 1
                ElseIf UCase(pActive) = "ALL" Then
                    pActive = 2 'all
                End If
                QBSetVal(CustomerQuery.ORCustomerListQuery.CustomerListFilter.ActiveStatus, pActive, False, False, False, "", True, CurrencyPurchaseFormat, "")
            End If

            'CustomerList ABSTRACT CLASS
            'CustomerListFilter LEAF
            'ORCustomerListQuery AGGREGATE

            'ONLY one of the following can be used in the ORCustomerListQuery aggregate CLASS object - not any 2 of these objects at the same time
            'CustomerListFilter - LEAF
            'ListIDList - added member
            '   ListID = LEAF
            '   string - with multiple values 
            'ORCustomerListQuery = AGGREGATE

            If NeedsIteration = True Then
                ' Ern is cleared so the checks that follow see only errors from setting the
                ' iterator. If starting the iterator fails, the query runs as a single unpaged
                ' request.
                CommonM.Ern = 0
                CustomerQuery.iterator.SetValue(QBFC16.ENiterator.itStart)
                If CommonM.Ern = 0 Then
                    CustomerQuery.iteratorID.SetEmpty()
                    If CommonM.Ern = 0 Then
                        CustomerQuery.ORCustomerListQuery.CustomerListFilter.MaxReturned.SetValue(pIterationMax)
                    End If
                Else
                    NeedsIteration = False
                End If
            End If
            'end request

            IteratorID = ""
            ' A starting value of 1 enters the loop once. Unpaged queries leave by the
            ' NeedsIteration check after the first response.
            RemainingCount = 1 'force 1st iteration
            Do While RemainingCount <> 0
                ' Added on every pass because each continuation request replaces CustomerQuery
                ' with a new request object.
                CustomerQuery.OwnerIDList.Add("0")
                ResponseMsgSetC = QBSessionManager.DoRequests(RequestMsgSetC)
                CommonM.DoEvents()
                ' Cancel is checked after each round trip and before each record. On cancel, retB
                ' becomes vbCancel and res1 keeps whatever it already was.
                If bStop = True Then
                    bStopIgnore = False
                    CommonM.retB = vbCancel
                    FormMain.lblMsg.Text = "User Cancelled (CQS 007302)"
                    Exit Do
                End If

                'start response
                Response = ResponseMsgSetC.ResponseList.GetAt(0)
                StatusCode = Response.StatusCode
                StatusMessage = Response.StatusMessage
                StatusSeverity = Response.StatusSeverity
                CommonM.Msg = "Customer Query Status: Code = " & StatusCode & ", Message = " & StatusMessage & ", Severity = " & StatusSeverity & vbNewLine
                CustomerRetList = Response.Detail 'AGGREGATED VARIABLE

                ' Iterator ID and remaining count are taken before the status check. A later page
                ' therefore continues from the ID of the page just received.
                If NeedsIteration = True Then
                    IteratorID = Response.iteratorID
                    RemainingCount = Response.iteratorRemainingCount
                End If

                ' Any nonzero status except 530 ends the loop and leaves code and message in
                ' pOutReason.
                If StatusCode <> 0 Then
                    If StatusCode <> 530 Then
                        'error code 530-- sandbox 'warranty' message
                        pOutReason = StatusCode & " " & StatusMessage
                        Exit Do
                    End If
                End If

                If CustomerRetList Is Nothing Then
                    Exit Do
                End If

                ' In global-array mode, bounds are checked for this page before any record is
                ' written at CustomerNdx.
                PCnt = CustomerRetList.Count
                If pUseCustArray = True Then
                    CheckCustomerBounds(False, 500, PCnt + 5, CustomerNdx + PCnt)
                End If

                ' RetCnt counts across all pages, so caller arrays fill without gaps. With 500 per
                ' page, the first record of page two has RetCnt 501 and lands in slot 500.
                For I = 0 To (CustomerRetList.Count - 1)
                    RetCnt += 1
                    If bStop = True Then
                        bStopIgnore = False
                        CommonM.retB = vbCancel
                        FormMain.lblMsg.Text = "User Cancelled (CQS 007302)"
                        Exit Do
                    End If
                    CustomerRet = CustomerRetList.GetAt(I)
                    ' pOutRet is set only when the page holds exactly one record, as in a ListID
                    ' or exact-name lookup.
                    If CustomerRetList.Count = 1 Then
                        pOutRet = CustomerRet 'AGGREGATED OBJECT
                    End If
                    res1 = True

                    ' Exceptions from these value reads are swallowed, so a missing name field
                    ' doesn't stop the record.
                    Try
                        CustomerRet.Name.GetValue()
                        If CustomerRet.CompanyName IsNot Nothing Then
                            CustomerRet.CompanyName.GetValue()
                        End If
                        CustomerRet.FullName.GetValue()
                    Catch ex As Exception
                    End Try

                    ' These globals and ByRef outputs are overwritten for each record. After a
                    ' multi-record query they hold the last record read.
                    ListID = CustomerRet.ListID.GetValue()
                    EditSequence = CustomerRet.EditSequence.GetValue()
                    pOutEditSequence = CustomerRet.EditSequence.GetValue()
                    pOutListID = CustomerRet.ListID.GetValue()
                    CustomerRet.Name.GetValue()

                    pCol.Add(CustomerRet)
                    If pUseCustArray = True Then
                        ' pCustNdx counts records added to the global array in this call. It
                        ' starts from the caller's value and is not reset in this mode.
                        CommonM.AddCustomerToARFromRet(CustomerRet, CustomerNdx, True, Nothing, "")
                        pCustNdx += 1
                    Else
                        ' Grows the local arrays by 100 slots at a time. ReDim pAR(0) starts with
                        ' one slot, so at the second row pAR becomes pAR(101), which is 102 slots.
                        If RetCnt - 1 >= pAR.Length Then
                            ReDim Preserve pAR(pAR.Length + 100)
                            ReDim Preserve pListIDar(pListIDar.Length + 100)
                            ReDim Preserve pAcctNoAR(pAcctNoAR.Length + 100)
                        End If
                        pAR(RetCnt - 1) = CustomerRet.FullName.GetValue()
                        pListIDar(RetCnt - 1) = CustomerRet.ListID.GetValue()

                        ' The account number is read into FetchedName and stored only when the
                        ' caller supplied pAcctNoAR.
                        QBGetVal(CustomerRet.AccountNumber, FetchedName, False, False, False)
                        If pAcctNoAR IsNot Nothing Then
                            pAcctNoAR(RetCnt - 1) = FetchedName
                        End If

                        If CustomerRetList.Count = 1 Then
                            pOutRet = CustomerRet
                        End If
                    End If
                Next I
                'end response

                If NeedsIteration = False Then
                    ' Unpaged queries end here after one response.
                    Exit Do
                End If

                'start request and response for iteration
                RequestMsgSetC.ClearRequests()
                ' Each page needs a new request carrying itContinue, the saved iterator ID and the
                ' same page size.
                RequestMsgSetC.Attributes.OnError = QBFC16.ENRqOnError.roeContinue
                CustomerQuery = RequestMsgSetC.AppendCustomerQueryRq()
                CustomerQuery.iterator.SetValue(QBFC16.ENiterator.itContinue)
                CustomerQuery.iteratorID.SetValue(IteratorID)
                CustomerQuery.ORCustomerListQuery.CustomerListFilter.MaxReturned.SetValue(pIterationMax)
                ' Shows how many customers remain on the splash form.
                FormSplash.lblMsg.Text = "Getting Customers to go " & Format(RemainingCount, CommonM.FormatLarge)
                FormSplash.lblMsg.Refresh()
                CommonM.fnDebug("Customer Query Sub Iteration " & FormSplash.lblMsg.Text, 5, False, True, True, False, False, False, 2000000, 0, "")
                'end request
            Loop

        Catch ex As Exception
            ' The reason text gathers error number, message, inner message and stack trace.
            ' Response XML is logged when a response exists. res1 keeps the value it had before
            ' the exception.
            pOutReason = "Customer Query Sub Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then
                pOutReason = pOutReason & " " & ex.InnerException.Message
            End If
            If ex.StackTrace IsNot Nothing Then
                pOutReason = pOutReason & " " & ex.StackTrace.ToString
            End If
            If CommonM.MyTesting = True Then
                Stop
            End If
            If ResponseMsgSetC IsNot Nothing Then
                CommonM.fnDebug(ResponseMsgSetC.ToXMLString, 5, False, True, True, False, False, False, 2000000, 0, "")
            Else
                CommonM.fnDebug("ResponseMsgSetC is nothing", 5, False, True, True, False, False, False, 2000000, 0, "")
            End If
            CommonM.DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & CommonM.InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        End Try

        ' Logs the result, reason, total records read and the last status.
        CommonM.fnDebug("Customer Query Sub exit " & res1 & " " & pOutReason & " count=" & RetCnt & " Status=" & StatusCode & " " & StatusMessage, 5, False, True, True, False, False, False, 2000000, 0, "")

        CustomerQuerySub = res1
    End Function

    ''' <summary>
    ''' Looks up one payment method by ListID or name, or lists them by active status. Only a full
    ''' list fills PaymentMethodCollection and the PaymentMethodAR, ListID, type and edit-sequence
    ''' arrays. Errors go to the oops handler through On Error.
    ''' </summary>
    Public Function PaymentMethodQuerySub(
            Optional ByVal pName As String = "" _
            , Optional ByVal pListID As String = "" _
            , Optional ByVal pType As String = "" _
            , Optional ByVal pActive As Object = "" _
            , Optional ByRef pOutReason As String = ""
            ) As Boolean

        On Error GoTo oops

        Dim res As Boolean
        Dim Rsp As QBFC16.IResponseList
        Dim I, IE As Short
        Dim Ret As QBFC16.IPaymentMethodRetList
        Dim FetchedName As String
        Dim X As String
        Dim Value As Object

        CommonM.fnDebug("Paymeth Method Sub Entered " & pName & "//" & pListID & "//" & pActive, 5)

        QBOpen()

        ' Only a full-list query clears the collection and passes True to
        ' CheckPaymentMethodBounds. A single lookup leaves earlier contents in place.
        If Len(pName) = 0 And Len(pListID) = 0 Then
            CheckPaymentMethodBounds(True, 20, 10, -33)
            CommonM.CollectionClear(PaymentMethodCollection)
        End If

        RequestMsgSetQ.ClearRequests()
        ' roeContinue lets the response loop below skip failed entries instead of failing the
        ' whole set.
        RequestMsgSetQ.Attributes.OnError = QBFC16.ENRqOnError.roeContinue

        PaymentMethodQuery = RequestMsgSetQ.AppendPaymentMethodQueryRq

        ' As in the customer query, a ListID takes precedence over a name, and a name over the
        ' active-status filter.
        If Len(pListID) > 0 Then
            PaymentMethodQuery.ORPaymentMethodListQuery.ListIDList.Add(pListID)
        ElseIf Len(pName) > 0 Then
            QBAddVal(PaymentMethodQuery.ORPaymentMethodListQuery.FullNameList, pName)
        Else
            QBSetVal(PaymentMethodQuery.ORPaymentMethodListQuery.PaymentMethodListFilter.ActiveStatus, pActive)
        End If

        ' Returns False with a reason when no response set comes back.
        ResponseMsgSetQ = QBSessionManager.DoRequests(RequestMsgSetQ)
        If ResponseMsgSetQ Is Nothing Then
            pOutReason = "Response Msg Set is nothing "
            Exit Function
        End If

        Response = ResponseMsgSetQ.ResponseList.GetAt(0)
        CommonM.Msg = "Status: Code = " & Response.StatusCode & ", Message = " & Response.StatusMessage & ", Severity = " & Response.StatusSeverity & vbNewLine
        ' A nonzero status is logged with the request and response XML, then the user is asked. NO
        ' ends the program through CloseEnd. YES goes on to the loop, which skips that response.
        If Response.StatusCode <> 0 Then
            CommonM.fnDebug(CommonM.Msg, 5)
            CommonM.fnDebug("ResponseXML " & ResponseMsgSetQ.ToXMLString, 5)
            CommonM.fnDebug("RequestXML " & RequestMsgSetQ.ToXMLString, 5)
            CommonM.Msg = CommonM.Msg & vbNewLine & "YES to continue, NO to terminate"
            Call DoErrors(CommonM.Msg, vbYesNo, "ERROR" & vbTab & pName & vbTab & CommonM.Msg)
            If CommonM.retB = vbNo Then
                CommonM.CloseEnd()
            End If
        End If

        ResponseList = ResponseMsgSetQ.ResponseList
        'responselist cannot be nothing

        For I = 0 To (ResponseList.Count - 1)
            ' Responses with an error status, no detail, or a type other than a payment method
            ' query are skipped.
            Response = ResponseList.GetAt(I)
            If Response.StatusCode <> 0 Then
                Continue For
            End If
            If Response.Detail Is Nothing Then
                Continue For
            End If
            ' IE first holds the response type for this check and is then reused as the record
            ' counter.
            IE = Response.Type.GetValue
            If IE <> QBFC16.ENResponseType.rtPaymentMethodQueryRs Then
                Continue For
            End If
            Ret = Response.Detail
            For IE = 0 To (Ret.Count - 1)
                PaymentMethodRet = Ret.GetAt(IE)
                ListID = PaymentMethodRet.ListID.GetValue()
                EditSequence = PaymentMethodRet.EditSequence.GetValue()
                QBGetVal(PaymentMethodRet.Type, Value)
                X = PaymentMethodRet.Name.GetValue()
                ' For a name or list id lookup, the record comes back only through the ListID and
                ' EditSequence globals, and res is set to show it was found.
                If Len(pName) > 0 Or Len(pListID) > 0 Then
                    res = True
                    Continue For
                End If
                PaymentMethodCollection.Add(PaymentMethodRet)
                ' Bounds are checked before writing at PaymentMethodNdx, which indexes the four
                ' parallel arrays together.
                CheckPaymentMethodBounds(False, 20, 10, -33)
                PaymentMethodAR(PaymentMethodNdx) = X
                PaymentMethodListIDAR(PaymentMethodNdx) = ListID
                ' The type is read into the type array at the same index, then passed to
                ' AddPaymentMethodType2AR.
                QBGetVal(PaymentMethodRet.PaymentMethodType, PaymentMethodTypeAR(PaymentMethodNdx))
                PaymentMethodEditSequenceAR(PaymentMethodNdx) = EditSequence
                AddPaymentMethodType2AR(PaymentMethodTypeAR(PaymentMethodNdx))
                ' PaymentMethodNdx advances only after all four parallel arrays are written for
                ' this record.
                PaymentMethodNdx += 1
                res = True
            Next IE
        Next I

        CommonM.fnDebug("Payment Method Query Sub Exit " & res & " " & pOutReason & " Count=" & PaymentMethodNdx, 5)

        PaymentMethodQuerySub = res
        Exit Function
' Saves the error number and description into CommonM before building the message.
oops:
        CommonM.Ern = Err.Number
        CommonM.Erd = Err.Description
        CommonM.Msg = "Customer Query Sub Err=" & CommonM.Ern & " " & CommonM.Erd
        If CommonM.MyTesting = True Then
            ' The qbErrNotInVer error resumes at the next statement, in testing and otherwise, so
            ' it doesn't abort the query.
            If CommonM.Ern = qbErrNotInVer Then
                Resume Next
            End If
            ' In testing, other errors break into the debugger and then leave the function
            ' returning False.
            Stop
            Exit Function
            Resume
        End If

        If CommonM.Ern = qbErrNotInVer Then
            Resume Next
        End If
        ' Logs the customer request and response message sets, not the Q sets used by this query.
        If RequestMsgSetC IsNot Nothing Then
            CommonM.fnDebug(RequestMsgSetC.ToXMLString, 5)
        Else
            CommonM.fnDebug("RequestMsgSetC is nothing ", 5)
        End If
        If ResponseMsgSetC IsNot Nothing Then
            CommonM.fnDebug(ResponseMsgSetC.ToXMLString, 5)
        Else
            CommonM.fnDebug("ResponseMsgSetC is nothing", 5)
        End If
        CommonM.Msg = "Unable to complete Customer Query " & vbNewLine & CommonM.Msg
        ' Asks the user to go on, stop or cancel. On cancel the main form shows that the operation
        ' was aborted.
        Call DoErrorsNoReturnStd(CommonM.Msg, "NOTFOUND", "YES to continue, NO to terminate, Cancel to cancel operation", vbYesNoCancel, , , , , 1, , )
        If CommonM.retB = vbCancel Then
            FormMain.lblMsg.Text = "Operation aborted (CUQ38)"
        End If
        ' Returns whatever res held when the error occurred, so records read before it still count
        ' as found.
        PaymentMethodQuerySub = res

    End Function

End Module
