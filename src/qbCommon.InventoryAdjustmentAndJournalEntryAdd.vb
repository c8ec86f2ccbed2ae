' Builds QBFC add requests for inventory adjustments and journal entries, and can send them
' through qbDoRequest. The requests are appended to shared message sets: the module-level
' RequestMsgSet (or one the caller passes in) and RequestMsgSetI. The current request objects are
' kept in the module-level InventoryAdjustmentAdd and JournalEntryAdd. Because the inventory
' adjustment header persists between calls, a caller can start it with one call and add further
' item lines with later calls, then send everything with a final call. Each function has a BadDay
' handler that records Ern and Erd, fills pOutReason and shows a continue/terminate dialog.
Imports Interop.QBFC16
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.Office.Interop
Imports System.Math
Partial Module qbCommon

    ''' <summary>
    ''' Rebuilds the adjustment header only when pNew or pClear is set, or when no adjustment exists
    ''' yet; otherwise it just appends a line to the current InventoryAdjustmentAdd. For example,
    ''' calling with pClear=True and pDoRequest=False for item A, then with pClear=False and
    ''' pDoRequest=True for item B, sends one adjustment with two lines. Returns True without
    ''' contacting the server when pDoRequest is False.
    ''' </summary>
    Public Function InventoryAdjustmentAddSub(ByRef pItem As String, Optional ByRef pQtyNew As String = "", Optional ByRef pQtyAdj As String = "", Optional ByRef pRequestMsgSet As IMsgSetRequest = Nothing, Optional ByRef pResponseMsgSet As IMsgSetResponse = Nothing, Optional ByRef pClear As Boolean = True, Optional ByRef pDoRequest As Boolean = True, Optional ByRef pCust As String = "", Optional ByRef pClass As String = "", Optional ByRef pDate As String = "", Optional ByRef pRefNo As String = "", Optional ByRef pMemo As String = "", Optional ByRef pValNew As String = "", Optional ByRef pValAdj As String = "", Optional ByVal pAccnt As String = "", Optional ByVal pInventorySite As String = "", Optional ByVal pNew As Boolean = False, Optional ByRef pOutReason As String = "") As Boolean
        Dim ACCOUNTToUse As String
        Dim RetVal As Boolean

        ' The BadDay path ends with Resume L, so an error still returns RetVal, which is False
        ' unless the request had already succeeded.
        On Error GoTo BadDay

        retB = 0

        pOutReason = ""
        fnDebug("Inventory Adjustment Sub entered " & pAccnt & " item=" & pItem & " do=" & pDoRequest & " qtyNew=" & pQtyNew & " qtyAdj=" & pQtyAdj, 5, False, True, True, False, False, False, 2000000, 0, "")

        ' This only logs the mode; processing continues either way.
        If QBFileMode = ENQBFileMode.qbFileOpenSingleUser Then
            fnDebug("Inventory adjusted not in single user mode " & QBFileMode, 5, False, True, True, False, False, False, 2000000, 0, "")
        End If

        Dim RequestMsgSetX As IMsgSetRequest
        Dim ResponseMsgSetX As IMsgSetResponse

        ' Defaults to the module-level message sets; the parameters below replace them when the
        ' caller supplies their own.
        RequestMsgSetX = RequestMsgSet
        ResponseMsgSetX = ResponseMsgSet

        If Not IsNothing(pRequestMsgSet) Then
            If pRequestMsgSet IsNot Nothing Then
                RequestMsgSetX = pRequestMsgSet
            End If
        End If

        If Not IsNothing(pResponseMsgSet) Then
            If pRequestMsgSet IsNot Nothing Then
                ResponseMsgSetX = pResponseMsgSet
            End If
        End If

        ' If QBOpen fails, the function returns False and leaves pOutReason empty.
        If Not QBOpen("", ENOpenMode.omSingleUser, "", False, "") Then
            Return False
        End If

        If pNew OrElse pClear OrElse InventoryAdjustmentAdd Is Nothing Then
            ' When pNew is set without pClear, a second adjustment request is appended to the same
            ' set instead of clearing it. roeStop makes the batch halt at the first failing
            ' request.
            If pClear OrElse InventoryAdjustmentAdd Is Nothing Then
                RequestMsgSetX.ClearRequests()
                RequestMsgSetX.Attributes.OnError = ENRqOnError.roeStop
            End If

            InventoryAdjustmentAdd = RequestMsgSetX.AppendInventoryAdjustmentAddRq

            If IsInventorySitesSupported Then
                QBSetVal(InventoryAdjustmentAdd.InventorySiteRef.FullName, pInventorySite, False, False, False, "", True, CurrencyPurchaseFormat, "")
            End If

            ' Account precedence runs from the form default, to pAccnt, to CO. CO comes from
            ' column 49 or, if that is blank, from the default account combo. So pAccnt wins only
            ' when both of those give an empty string. For example, with pAccnt="Shrink" and
            ' CO="Adj", the account becomes "Adj".
            ACCOUNTToUse = FormMain.txtAccntInvAdj.Text
            If pAccnt <> "" Then ACCOUNTToUse = pAccnt

            Dim CO As String
            ' Chks(13) decides whether the header row fields are passed to the column lookup.
            If FormMain.Chks(13).Checked Then
                GetIfThereEither(CO, 49, False, Nothing, HdrRowFlds, False, False, "", 0, True, -4, "", "")
            Else
                GetIfThereEither(CO, 49, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
            End If

            If CO = "" Then
                CO = B4DLM(FormMain.cboAccnt1Default.Text, "", "", Nothing)
            End If

            If CO <> "" Then ACCOUNTToUse = CO

            InventoryAdjustmentAdd.AccountRef.FullName.SetValue(ACCOUNTToUse)

            ' TheDate is module state and falls back to the form's date picker. The QBSetVal call
            ' with pDate runs afterwards, so a caller-supplied date is applied after this
            ' fallback.
            If Not IsDate(TheDate) Then
                TheDate = FormMain.dtpTrnsDate.Text
            End If
            InventoryAdjustmentAdd.TxnDate.SetValue(TheDate)

            QBSetVal(InventoryAdjustmentAdd.TxnDate, pDate, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(InventoryAdjustmentAdd.RefNumber, pRefNo, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(InventoryAdjustmentAdd.Memo, pMemo, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(InventoryAdjustmentAdd.ClassRef.FullName, pClass, False, False, False, "", True, CurrencyPurchaseFormat, "")
        End If

        ' With an empty pItem, no line is added, so a call can build or send just the header and
        ' any lines added by earlier calls.
        If Not pItem = "" Then
            InventoryAdjustmentLineAdd = InventoryAdjustmentAdd.InventoryAdjustmentLineAddList.Append()
            InventoryAdjustmentLineAdd.ItemRef.FullName.SetValue(pItem)

            ' Any value parameter selects the ValueAdjustment form, which carries both quantity
            ' and value; otherwise only a QuantityAdjustment is written. With the checkbox ticked,
            ' pValNew="150" and pQtyNew="" turns pQtyNew into "0". Because the parameter is ByRef,
            ' the caller's variable changes too. Only the first matching case is filled.
            If pValNew <> "" OrElse pValAdj <> "" Then
                If FormMain.chkInventoryAdjUse0IfBlank.Checked Then
                    If pValNew <> "" AndAlso pQtyNew = "" Then
                        pQtyNew = "0"
                    ElseIf pValAdj <> "" AndAlso pQtyAdj = "" Then
                        pQtyAdj = "0"
                    End If
                End If

                QBSetVal(InventoryAdjustmentLineAdd.ORTypeAdjustment.ValueAdjustment.ORQuantityAdjustment.NewQuantity, pQtyNew, False, False, False, "", True, CurrencyPurchaseFormat, "")
                QBSetVal(InventoryAdjustmentLineAdd.ORTypeAdjustment.ValueAdjustment.ORQuantityAdjustment.QuantityDifference, pQtyAdj, False, False, False, "", True, CurrencyPurchaseFormat, "")
                QBSetVal(InventoryAdjustmentLineAdd.ORTypeAdjustment.ValueAdjustment.ORValueAdjustment.NewValue, pValNew, False, False, False, "", True, CurrencyPurchaseFormat, "")
                QBSetVal(InventoryAdjustmentLineAdd.ORTypeAdjustment.ValueAdjustment.ORValueAdjustment.ValueDifference, pValAdj, False, False, False, "", True, CurrencyPurchaseFormat, "")
            Else
                QBSetVal(InventoryAdjustmentLineAdd.ORTypeAdjustment.QuantityAdjustment.ORQuantityAdjustment.NewQuantity, pQtyNew, False, False, False, "", True, CurrencyPurchaseFormat, "")
                QBSetVal(InventoryAdjustmentLineAdd.ORTypeAdjustment.QuantityAdjustment.ORQuantityAdjustment.QuantityDifference, pQtyAdj, False, False, False, "", True, CurrencyPurchaseFormat, "")
            End If

            ' The customer is written to the adjustment header, not to the line, each time a line
            ' is added.
            QBSetVal(InventoryAdjustmentAdd.CustomerRef.FullName, pCust, False, False, False, "", True, CurrencyPurchaseFormat, "")
        End If

        If pDoRequest Then

            ' The request XML is logged at level 7, or at level 5 under MyTesting.
            Dim DebugLev As Integer
            DebugLev = 7

            If MyTesting Then
                DebugLev = 5
            End If

            fnDebug("Inventory Adjustment Request=" & RequestMsgSetX.ToXMLString(), DebugLev, False, True, True, False, False, False, 2000000, 0, "")

            RetVal = qbDoRequest("Inventory Adj Sub", False, RequestMsgSetX, ResponseMsgSetX, True, True, Nothing, False, Nothing, Nothing, Nothing, False, "", "")

            If Not IsNothing(pResponseMsgSet) Then
                pResponseMsgSet = ResponseMsgSetX
            End If

            ' Whatever the check above decides, the caller's pResponseMsgSet ends up holding the
            ' response set used for this request.
            pResponseMsgSet = ResponseMsgSetX

            ' Under MyTesting, a failed request leaves the request XML and the error text in two
            ' files for inspection.
            If MyTesting Then
                If Not RetVal Then
                    My.Computer.FileSystem.WriteAllText("Z:\Temp\InventoryAdj.xml", RequestMsgSetX.ToXMLString(), False)

                    My.Computer.FileSystem.WriteAllText("Z:\Temp\InventoryAdj.txt", Ern & " " & Erd, False)
                End If
            End If
        Else
            ' Here True only means the request was built; it has not been sent.
            RetVal = True
        End If

L:
        fnDebug("Invoice Adjustment Sub Exit " & RetVal & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
        Return RetVal

BadDay:
        Ern = Err.Number
        Erd = Err.Description

        pOutReason = "Inventory Adjustment Sub err " & Ern & " " & Erd & "rec#=" & InCnt

        ' Under MyTesting, Stop followed by Resume retries the failing statement in the debugger.
        If MyTesting Then
            Stop
            Resume
        End If

        DoErrorsNoReturnCancel(pOutReason, "ERROR" & vbTab & vbTab & vbTab & pOutReason, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, Nothing)

        If MyTesting Then
            Stop
            Resume
        End If
        Resume L

    End Function
    ''' <summary>
    ''' Appends a JournalEntryAdd carrying only the date and reference number; lines must be added
    ''' to the module-level JournalEntryAdd by later calls. Uses the module-level RequestMsgSet
    ''' unless pRequestMsgSet is given, and clears it only when pClear is True.
    ''' </summary>
    Public Function JournalEntryAddSub(ByRef pDate As Object, Optional ByRef pMemo As String = "", Optional ByRef pDocNum As String = "", Optional ByRef pClear As Boolean = True, Optional ByRef pRequestMsgSet As IMsgSetRequest = Nothing, Optional ByRef pOutReason As String = "") As Boolean
        Dim REQUESTMsgSetX As IMsgSetRequest
        Doing = "L"

        QBOpen("", ENOpenMode.omDontCare, "", False, "")

        REQUESTMsgSetX = RequestMsgSet
        If Not IsNothing(pRequestMsgSet) Then REQUESTMsgSetX = pRequestMsgSet

        If pClear Then
            REQUESTMsgSetX.ClearRequests()
            REQUESTMsgSetX.Attributes.OnError = ENRqOnError.roeStop
        End If


        ' Errors raised before this line, such as while clearing the set, go to the caller instead
        ' of BadDay.
        On Error GoTo BadDay

        JournalEntryAdd = REQUESTMsgSetX.AppendJournalEntryAddRq

        QBSetVal(JournalEntryAdd.TxnDate, pDate, False, False, False, "", True, CurrencyPurchaseFormat, "")
        QBSetVal(JournalEntryAdd.RefNumber, pDocNum, False, False, False, "", True, CurrencyPurchaseFormat, "")

        ' Also reached after a qbErrNotInVer error, because Resume Next skips the unsupported
        ' field and continues here.
        JournalEntryAddSub = True
ByeBye:
        Exit Function
BadDay:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "JEAS Err=" & Ern & " " & Erd

        If MyTesting Then
            Stop
            Resume
        End If

        If Err.Number = qbErrNotInVer Then
            Resume Next
        End If


        ' The same message goes into pOutReason and the dialog before resuming at ByeBye.
        Msg = "Unable to process JE row#=& row"
        pOutReason = Msg

        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        Resume ByeBye
    End Function

    ''' <summary>
    ''' Always clears RequestMsgSetI and starts a new journal entry. With pDoBothAndQB, it adds two
    ''' balancing lines: pAmt on pAccnt and its negation on pAccnt2. For example, pAmt="100" posts
    ''' 100 and -100. pName is attached only to a line whose account IsARorAP accepts. Without
    ''' pDoBothAndQB, only the header is sent, and only when pDoNow is set. OCDA from qbDoRequest is
    ''' copied to pOutTxnID when the caller supplies one.
    ''' </summary>
    Public Function JournalEntryAddSubFromIIFI(Optional ByRef pName As String = "", Optional ByRef pDocNum As String = "", Optional ByRef pAmt As String = "", Optional ByRef pAccnt As String = "", Optional ByRef pAccnt2 As String = "", Optional ByRef pDate As String = "", Optional ByRef pMemo As String = "", Optional ByRef pClass As String = "", Optional ByRef pDoBothAndQB As Boolean = True, Optional ByRef pDoNow As Boolean = True, Optional ByRef pOutTxnID As Object = Nothing, Optional ByVal pTaxItem As String = "", Optional ByVal pTaxAmt As String = "", Optional ByRef pOutReason As String = "") As Boolean
        Dim QBID As String
        Dim AType As String
        Dim OCDA As String

        On Error GoTo BadDay

        retB = 0

        pOutReason = ""
        Doing = "L"

        QBOpen("", ENOpenMode.omDontCare, "", False, "")

        RequestMsgSetI.ClearRequests()
        RequestMsgSetI.Attributes.OnError = ENRqOnError.roeStop

        JournalEntryAdd = RequestMsgSetI.AppendJournalEntryAddRq

        QBSetVal(JournalEntryAdd.TxnDate, pDate, False, False, False, "", True, CurrencyPurchaseFormat, "")
        QBSetVal(JournalEntryAdd.RefNumber, pDocNum, False, False, False, "", True, CurrencyPurchaseFormat, "")
        QBSetVal(JournalEntryAdd.Memo, pMemo, False, False, False, "", True, CurrencyPurchaseFormat, "")

        If pDoBothAndQB Then

            QBID = ""

            ' QBID is reset before each line so the name does not carry over from an AR/AP first
            ' account to a non-AR/AP second account.
            If IsARorAP(pAccnt, AType, "", False) Then
                QBID = pName
            End If

            ' A failed line skips sending; the function returns False with pOutReason filled by
            ' JournalEntryLineAddSub.
            If Not JournalEntryLineAddSub(pAccnt, pAmt, pDate, pMemo, QBID, pDocNum, pClass, False, pTaxItem, pTaxAmt, "", pOutReason) Then GoTo L2
            QBID = ""
            If IsARorAP(pAccnt2, AType, "", False) Then
                QBID = pName
            End If

            ' Select Case True with a single case acts as an If on the second line's result.
            Select Case True
                Case Not JournalEntryLineAddSub(pAccnt2, -pAmt, pDate, pMemo, QBID, pDocNum, pClass, False, pTaxItem, pTaxAmt, "", pOutReason)
                    GoTo L2
            End Select
        Else
            If pDoNow Then
                If Not pDoBothAndQB Then

                    ' create it now
                    If Not qbDoRequest("JEAS", False, RequestMsgSetI, ResponseMsgSetI, True, True, Nothing, False, Nothing, OCDA, Nothing, False, "", pOutReason) Then
                        ' A status code of 530 is counted as success, but control still jumps to
                        ' L2 without copying OCDA to pOutTxnID.
                        If StatusCode = 530 Then
                            JournalEntryAddSubFromIIFI = True
                        Else
                            GoTo L2
                        End If
                    End If

                    If Not IsNothing(pOutTxnID) Then
                        pOutTxnID = OCDA
                    End If

                    GoTo L2
                End If
            End If

        End If

        ' This branch is reached only for the two-line form; the header-only form has already
        ' jumped to L2.
        If pDoNow Then
            If pDoBothAndQB Then

                ' create it now
                If Not qbDoRequest("JEAS2", False, RequestMsgSetI, ResponseMsgSetI, True, True, Nothing, False, Nothing, OCDA, Nothing, False, "", pOutReason) Then
                    If StatusCode = 530 Then
                        JournalEntryAddSubFromIIFI = True
                    Else
                        GoTo L2
                    End If
                End If

                If Not IsNothing(pOutTxnID) Then
                    pOutTxnID = OCDA
                End If
            End If
        End If
        ' Set unconditionally here, so reaching this point returns True even when pDoNow was False
        ' and nothing was sent.
        JournalEntryAddSubFromIIFI = True

L2:

        fnDebug("Journal Entry Add Sub From IIFI Exit " & JournalEntryAddSubFromIIFI & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function

BadDay:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Jounral Entry Add Sub IIF err=" & Ern & " " & Erd

        If MyTesting Then
            Stop
            Resume
        End If

        ' Resume Next continues after the statement that raised qbErrNotInVer, so the remaining
        ' fields are still set and the request can still be sent.
        If Err.Number = qbErrNotInVer Then
            Resume Next
        End If

        pOutReason = Msg

        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        Resume L2
    End Function

End Module
