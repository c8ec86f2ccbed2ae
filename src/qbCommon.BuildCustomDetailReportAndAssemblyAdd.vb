' Builds QuickBooks SDK (QBFC) requests and maps item-type codes. One function adds a custom
' transaction-detail report query to the shared RequestMsgSetRpt, filling filters, dates,
' transaction types and columns, with defaults for empty arguments. It does not send the query.
' Another maps a short item-type code to the name of its item return element and a short type
' code. The last adds an inventory-assembly add request to the shared RequestMsgSetIA and can send
' it through QBSessionManager, keeping the first response in shared fields. Every function catches
' errors in its own handler, which stores the number and description in CommonM, pauses in test
' mode, and otherwise shows a prompt.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports Interop.QBFC16
Partial Module qbCommon

    'QBFC support

    Public Function BuildCustomDetailReportQuerySub(Optional pName As String = "", Optional pTxnNo As String = "", Optional pFromModDate As String = "", Optional pToModDate As String = "", Optional pFromRepDate As String = "", Optional pToRepDate As String = "", Optional pJob As String = "", Optional pMaxNum As String = "", Optional pGetLineItems As String = "", Optional pGetLinkedTxns As String = "", Optional pTypeBefore As Object = "", Optional pTypeAfter As Object = "", Optional pDoTypeAfter As Boolean = True, Optional pDetailLevel As ENReportDetailLevelFilter = ENReportDetailLevelFilter.rdlfAll, Optional pDisplay As Boolean = False, Optional pColumnsAR As Object = "", Optional pSummarize As Object = Nothing, Optional pPostingStatus As String = "") As Boolean
        ' Adds one CustomDetailReportQueryRq to RequestMsgSetRpt and returns True once the filters
        ' and columns are set; the caller must run the request set afterwards.
        Dim CustomDetailReportQuery As ICustomDetailReportQuery
        Dim i As Integer
        Dim TType As String ' Temp TxnType
        Dim SDate As String = ""
        Dim EDate As String = ""

        CommonM.fnDebug("Build Custom DetailReportQueryRq entered", 5, False, True, True, False, False, False, 2000000, 0, "")
        With FormMain

            On Error GoTo ErrorHandler

            ' Without a request set there is nothing to add to, so the caller gets False and no
            ' error prompt.
            If RequestMsgSetRpt Is Nothing Then Return False

            CustomDetailReportQuery = RequestMsgSetRpt.AppendCustomDetailReportQueryRq
            CustomDetailReportQuery.CustomDetailReportType.SetValue(ENCustomDetailReportType.cdrtCustomTxnDetail)

            CustomDetailReportQuery.ReportDetailLevelFilter.SetValue(pDetailLevel)


            QBAddVal(CustomDetailReportQuery.ReportEntityFilter.ORReportEntityFilter.FullNameList, pName, False)

            QBSetVal(CustomDetailReportQuery.ReportPostingStatusFilter, pPostingStatus, False, False, False, "", True, CurrencyPurchaseFormat, "")

            ' In unattended mode the DisplayReport flag is left unset; otherwise a failure while
            ' setting it is ignored, because Resume Next stays active until the handler is
            ' restored below.
            If Not frmSettingsBase.chkUnattendedModeEnable.Checked Then
                'this is just to make sure that it turns it false if its supposed to.
                On Error Resume Next
                QBSetVal(CustomDetailReportQuery.DisplayReport, pDisplay, False, False, False, "", True, CurrencyPurchaseFormat, "")
            End If

            On Error GoTo ErrorHandler
            SDate = pFromRepDate

            ' An empty start date falls back to the date picker on the settings form, converted to
            ' text by late binding under Option Strict Off.
            If Len(SDate) = 0 Then
                SDate = FormSettings.dtpDupNumStart.Value
            End If

            QBSetVal(CustomDetailReportQuery.ORReportPeriod.ReportPeriod.FromReportDate, SDate, False, False, False, "", True, CurrencyPurchaseFormat, "")

            EDate = pToRepDate
            If Len(EDate) = 0 Then
                ' Adds one day in OLE Automation date arithmetic, so the range ends tomorrow and
                ' includes today's transactions; for example, OA value 45000 becomes 45001.
                EDate = System.DateTime.FromOADate(Today.ToOADate + 1)
            End If

            QBSetVal(CustomDetailReportQuery.ORReportPeriod.ReportPeriod.ToReportDate, EDate, False, False, False, "", True, CurrencyPurchaseFormat, "")


            QBSetVal(CustomDetailReportQuery.ORReportModifiedDate.ReportModifiedDateRangeFilter.FromReportModifiedDate, pFromModDate, False, False, False, "", True, CurrencyPurchaseFormat, "")


            QBSetVal(CustomDetailReportQuery.ORReportModifiedDate.ReportModifiedDateRangeFilter.ToReportModifiedDate, pToModDate, False, False, False, "", True, CurrencyPurchaseFormat, "")

            ' With pDoTypeAfter True, the default, every transaction type is requested and
            ' pTypeBefore is not read.
            If pDoTypeAfter Then
                CustomDetailReportQuery.ReportTxnTypeFilter.TxnTypeFilterList.Add(ENTxnTypeFilter.ttfAll)
            Else
                ' A scalar empty pTypeBefore gives a fixed list of six types. A scalar non-empty
                ' value is added as a single filter. An array adds each element from index 0 to
                ' UBound.
                If Not IsArray(pTypeBefore) Then
                    If Len(pTypeBefore) = 0 Then
                        Call CustomDetailReportQuery.ReportTxnTypeFilter.TxnTypeFilterList.Add(ENTxnTypeFilter.ttfInvoice)
                        Call CustomDetailReportQuery.ReportTxnTypeFilter.TxnTypeFilterList.Add(ENTxnTypeFilter.ttfReceivePayment)
                        Call CustomDetailReportQuery.ReportTxnTypeFilter.TxnTypeFilterList.Add(ENTxnTypeFilter.ttfDeposit)
                        Call CustomDetailReportQuery.ReportTxnTypeFilter.TxnTypeFilterList.Add(ENTxnTypeFilter.ttfCreditMemo)
                        Call CustomDetailReportQuery.ReportTxnTypeFilter.TxnTypeFilterList.Add(ENTxnTypeFilter.ttfJournalEntry)
                        Call CustomDetailReportQuery.ReportTxnTypeFilter.TxnTypeFilterList.Add(ENTxnTypeFilter.ttfCheck)
                    Else
                        ' B ends True only when the type text is numeric; for example, "3" gives
                        ' True and "Invoice" gives False.
                        B = False
                        TType = pTypeBefore
                        If IsNumeric(TType) Then B = True

                        QBAddVal(CustomDetailReportQuery.ReportTxnTypeFilter.TxnTypeFilterList, pTypeBefore, True)

                    End If


                Else
                    For i = 0 To UBound(pTypeBefore)
                        QBAddVal(CustomDetailReportQuery.ReportTxnTypeFilter.TxnTypeFilterList, pTypeBefore(i), True)
                    Next

                End If


            End If

            ' Rows are always summarized by transaction type, whatever is passed in pSummarize.
            CustomDetailReportQuery.SummarizeRowsBy.SetValue(ENSummarizeRowsBy.srbTxnType)

            ' Columns are handled like the type filter. An empty string adds a default set of
            ' eleven columns. A non-empty scalar is passed straight to IncludeColumnList.Add, so
            ' it must be a value that list accepts. An array adds each element.
            If Not IsArray(pColumnsAR) Then
                If pColumnsAR = "" Then
                    With CustomDetailReportQuery
                        .IncludeColumnList.Add(ENIncludeColumn.icName)
                        .IncludeColumnList.Add(ENIncludeColumn.icSalesRep)
                        .IncludeColumnList.Add(ENIncludeColumn.icMemo)
                        .IncludeColumnList.Add(ENIncludeColumn.icAmount)
                        .IncludeColumnList.Add(ENIncludeColumn.icDate)
                        .IncludeColumnList.Add(ENIncludeColumn.icOpenBalance)
                        .IncludeColumnList.Add(ENIncludeColumn.icClass)
                        .IncludeColumnList.Add(ENIncludeColumn.icRefNumber)
                        .IncludeColumnList.Add(ENIncludeColumn.icTxnType)
                        .IncludeColumnList.Add(ENIncludeColumn.icTxnNumber)
                        .IncludeColumnList.Add(ENIncludeColumn.icModifiedTime)
                    End With

                Else
                    With CustomDetailReportQuery
                        .IncludeColumnList.Add(pColumnsAR)
                    End With
                End If
            Else
                For i = 0 To UBound(pColumnsAR)
                    Call CustomDetailReportQuery.IncludeColumnList.Add(pColumnsAR(i))
                Next

            End If


            CommonM.fnDebug("Build General DetailReportQueryRq exit", 5, False, True, True, False, False, False, 2000000, 0, "")
            Return True

' Reached only on error, because Return comes first. In test mode it stops in the debugger and
' retries the failing line; otherwise it prompts, and the function ends returning the Boolean
' default, False.
ErrorHandler:
            CommonM.Ern = Err.Number
            CommonM.Erd = Err.Description
            CommonM.Msg = "BCDRQS - err=" & Err.Number & " " & CommonM.Erd
            If CommonM.MyTesting Then
                Stop
                Resume
            End If
            Call CommonM.DoErrorsNoReturn(CommonM.Msg, "ERROR" & vbTab & vbTab & vbTab & vbTab & CommonM.Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)

        End With

    End Function

    ''' <summary>
    ''' Maps codes 0 to 11 to return-element names. For inventory, non-inventory and service, the
    ''' fifth character of the name becomes the type code: "ItemInventoryRet" gives "I",
    ''' "ItemNonInventoryRet" gives "N" and "ItemServiceRet" gives "S". Assembly gives "A" and
    ''' subtotal gives "T". Every other matched code gets the full name as its type code, and an
    ''' unmatched code returns "".
    ''' </summary>
    Public Function GetItemTypeStringFromOrir(ByRef pTT As Short, Optional ByRef pOutTypeCode As Object = Nothing) As String
        'Returns name and typecode
        On Error GoTo ErrorHandler
        WhereAT = "GITTSFO starting"
        ' Cleared first so that an unmatched code leaves the caller an empty type code.
        pOutTypeCode = ""
        Dim retval As String = ""

        ' tt For item type filter
        Select Case pTT
            Case 3 ' inventory
                retval = "ItemInventoryRet"
                pOutTypeCode = Mid(retval, 5, 1)
            Case 4 ' assembly
                retval = "ItemInventoryAssemblyRet"
                pOutTypeCode = "A"
            Case 1 ' non-inventory
                retval = "ItemNonInventoryRet"
                pOutTypeCode = Mid(retval, 5, 1)
            Case 0 ' service
                retval = "ItemServiceRet"
                pOutTypeCode = Mid(retval, 5, 1)
            Case 6 ' subtotal
                retval = "ItemSubtotalRet"
                pOutTypeCode = "T"
            Case 9 ' sales tax
                retval = "ItemSalesTaxRet"
                pOutTypeCode = "ItemSalesTaxRet"
            Case 10 ' sales tax group
                retval = "ItemSalesTaxGroupRet"
                pOutTypeCode = retval
            Case 8 ' payment method
                retval = "ItemPaymentRet"
                pOutTypeCode = retval
            Case 11 ' group
                retval = "ItemGroupRet"
                pOutTypeCode = retval
            Case 2 ' other charge
                retval = "ItemOtherChargeRet"
                pOutTypeCode = retval
            Case 7 ' discount
                retval = "ItemDiscountRet"
                pOutTypeCode = retval
            Case 5 ' fixed asset
                retval = "ItemFixedAssetRet"
                pOutTypeCode = retval
        End Select

        Return retval
' Only errors reach here, since Return comes before this label; the handler prompts and then
' returns the String default.
ErrorHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Get Item Type String From Orir Err=" & Ern & " " & Erd & " " & WhereAT
        If MyTesting Then
            Stop
            Resume
        End If
        Call CommonM.DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)

    End Function

    ''' <summary>
    ''' Adds an ItemInventoryAssemblyAddRq to RequestMsgSetIA. With pDoNow True it sends at once and
    ''' returns whether the first response succeeded. With pDoNow False it only queues the request
    ''' and returns True, so callers can batch several adds with pClear False. A final call with
    ''' pExecOnly True then sends the set without adding another request.
    ''' </summary>
    Public Function ItemInventoryAssemblyAddSub(Optional pName As String = "", Optional pParent As String = "", Optional pDesc As String = "", Optional pPrice As String = "", Optional pAccnt As String = "", Optional pAccntCOGS As String = "", Optional pAccntAsset As String = "", Optional pTaxCode As Object = "", Optional pCost As String = "", Optional pDoNow As Boolean = True, Optional pClear As Boolean = True, Optional pExecOnly As Boolean = False, Optional pVendor As String = "", Optional pUOM As String = "", Optional pUOMSet As String = "", Optional pBarCode As String = "", Optional pActiveStr As String = "", Optional pDescPurchase As String = "", Optional ByRef pOutReason As String = "") As Boolean
        ' Static values persist across calls. When AddingParent is True on entry, it is cleared
        ' and ParentAddDepth is reduced by one; this method never sets it True.
        Static ParentAddDepth As Integer
        Static AddingParent As Boolean
        Dim RetIA As Boolean
        Dim IName As String
        Dim Parent As String
        Dim Desc As String
        Dim Tmp As String


        CommonM.fnDebug("ItemInventoryAssembly AddSub Entered ", 5, False, True, True, False, False, False, 2000000, 0, "")
        With FormMain

            ' The session is opened on every call, including the send-only path, before any
            ' request is built or sent.
            Call QBOpen("", ENOpenMode.omDontCare, "", False, "")

            ' This jump skips all field building; the error handler set below is not yet active on
            ' this path.
            If pExecOnly Then GoTo ExecOnly

            Parent = pParent
            IName = Trim(pName)
            Desc = Trim(pDesc)
            ' The default description turns the name's colons into dashes, so "Parts:Widget"
            ' becomes "Parts - Widget".
            If Len(Desc) = 0 Then Desc = Replace(IName, ":", " - ")

            If AddingParent Then
                AddingParent = False
                ParentAddDepth -= 1
            End If
            On Error GoTo ErrorHandler

            ' Clearing drops earlier queued requests. roeContinue makes QuickBooks keep processing
            ' the rest of a batch after one request fails.
            If pClear Then
                RequestMsgSetIA.ClearRequests()
                RequestMsgSetIA.Attributes.OnError = ENRqOnError.roeContinue
            End If

            If pDescPurchase = "" Then pDescPurchase = Desc

            ItemInventoryAssemblyAdd = RequestMsgSetIA.AppendItemInventoryAssemblyAddRq
            ItemInventoryAssemblyAdd.Name.SetValue(IName)

            QBSetVal(ItemInventoryAssemblyAdd.ParentRef.FullName, Parent, False, False, False, "", True, CurrencyPurchaseFormat, "")


            ItemInventoryAssemblyAdd.SalesDesc.SetValue(Desc)
            ItemInventoryAssemblyAdd.PurchaseDesc.SetValue(pDescPurchase)
            ' FixVal's result is formatted with two to five decimals, so 12.5 becomes "12.50" and
            ' 1.234567 becomes "1.23457".
            QBSetVal(ItemInventoryAssemblyAdd.SalesPrice, VB6.Format(FixVal(pPrice, False, True), "0.00###"), False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(ItemInventoryAssemblyAdd.PurchaseCost, VB6.Format(FixVal(pCost, False, True), "0.00###"), False, False, False, "", True, CurrencyPurchaseFormat, "")

            QBSetVal(ItemInventoryAssemblyAdd.COGSAccountRef.FullName, pAccntCOGS, False, False, False, "", True, CurrencyPurchaseFormat, "")

            QBSetVal(ItemInventoryAssemblyAdd.IncomeAccountRef.FullName, pAccnt, False, False, False, "", True, CurrencyPurchaseFormat, "")

            QBSetVal(ItemInventoryAssemblyAdd.AssetAccountRef.FullName, pAccntAsset, False, False, False, "", True, CurrencyPurchaseFormat, "")

            QBSetVal(ItemInventoryAssemblyAdd.SalesTaxCodeRef.FullName, pTaxCode, False, False, False, "", True, CurrencyPurchaseFormat, "")
            'v2

            QBSetVal(ItemInventoryAssemblyAdd.PrefVendorRef.FullName, pVendor, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetValFN(ItemInventoryAssemblyAdd.UnitOfMeasureSetRef, pUOM)
            QBSetVal(ItemInventoryAssemblyAdd.BarCode.BarCodeValue, pBarCode, False, False, False, "", True, CurrencyPurchaseFormat, "")

            ' Only the first letter counts, in any case. "Inactive", "false", "No" and "0" give
            ' inactive, and any other non-empty text gives active. An empty string leaves IsActive
            ' unset.
            If pActiveStr <> "" Then
                pActiveStr = UCase(Left(pActiveStr, 1))
                If (pActiveStr = "I" Or pActiveStr = "F" Or pActiveStr = "N" Or pActiveStr = "0") Then
                    ItemInventoryAssemblyAdd.IsActive.SetValue(False)
                Else
                    ItemInventoryAssemblyAdd.IsActive.SetValue(True)
                End If
            End If

ExecOnly:

            If pDoNow Or pExecOnly Then
                ResponseMsgSetIA = QBSessionManager.DoRequests(RequestMsgSetIA)
                ' Only the first response is examined, even when several adds were batched into
                ' the set.
                Response = ResponseMsgSetIA.ResponseList.GetAt(0)
                Tmp = "Status: Code = " & Response.StatusCode & ", Message = " & Response.StatusMessage & ", Severity = " & Response.StatusSeverity & vbCrLf

                StatusCode = Response.StatusCode
                StatusMessage = Response.StatusMessage

                ' AndAlso binds tighter than OrElse, so this reads as StatusCode = 0 OrElse
                ' (StatusCode = 530 AndAlso Response IsNot Nothing). Either status counts as
                ' success, and the detail goes into the shared ItemInventoryAssemblyRet.
                If StatusCode = 0 OrElse StatusCode = 530 AndAlso Response IsNot Nothing Then
                    ItemInventoryAssemblyRet = Response.Detail
                    RetIA = True
                Else
                    ' A duplicate name, shown by the message text together with
                    ' qbErrAlreadyInList, exits quietly with False and no prompt.
                    If InStr(UCase(Tmp), "ALREADY IN USE") > 0 Then
                        If Response.StatusCode = qbErrAlreadyInList Then
                            Exit Function
                        End If
                    End If

                    ' Other failures show a Yes/No/Cancel prompt. A retB of 2 shows the abort
                    ' message and returns False. Any other answer logs the status and both XML
                    ' documents and returns False.
                    Call CommonM.DoErrorsNoReturnStdCancel(Tmp, ErrorToString(), "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel, 7, _
                        False, False, True, 1, False, Nothing)
                    If (CommonM.retB = 2) Then

                        FormMain.lblMsg.Text = "Operation Aborted (IIAAS6057)"

                        Exit Function
                    End If
                    CommonM.fnDebug(Tmp, 5, False, True, True, False, False, False, 2000000, 0, "")
                    CommonM.fnDebug("ResponseXML " & ResponseMsgSetIA.ToXMLString(), 5, False, True, True, False, False, False, 2000000, 0, "")
                    CommonM.fnDebug("RequestXML " & RequestMsgSetIA.ToXMLString(), 5, False, True, True, False, False, False, 2000000, 0, "")

                End If
                CommonM.fnDebug("ItemInventoryAssembly AddSub Exit " & RetIA, 5, False, True, True, False, False, False, 2000000, 0, "")

                Return RetIA
            Else
                'ok submited
                Return True

            End If

' Negative error numbers get a message naming the item. qbErrNotInVer resumes at the next line, so
' a field the connected QuickBooks version does not support is skipped and building continues.
ErrorHandler:

            CommonM.Ern = Err.Number
            CommonM.Erd = Err.Description

            Tmp = "Item InventoryAssembly AddSub ErrX " & CommonM.Ern & " " & CommonM.Erd
            If CommonM.MyTesting Then
                Stop
                Resume
            End If
            If CommonM.Ern < 0 Then
                Tmp = "There was an error with the data and the item could not be added. Something may be missing item=" & pName & vbCrLf & Tmp
            End If
            If Err.Number = qbErrNotInVer Then
                Resume Next
            End If

            Call CommonM.DoErrorsNoReturnStdCancel(Tmp, ErrorToString(), "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel, 7, _
                    False, False, True, 1, False, Nothing)
            ' After the prompt the function returns False, whatever answer was given; Cancel also
            ' shows the abort message.
            If (CommonM.retB = 2) Then

                FormMain.lblMsg.Text = "Operation Aborted (IIAAS11765)"

            End If
            Exit Function

        End With

    End Function

End Module
