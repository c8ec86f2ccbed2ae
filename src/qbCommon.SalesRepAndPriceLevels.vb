' Runs QBFC list queries and edits for sales reps and price levels. Each routine opens the session
' with QBOpen, builds a request on a shared message set and sends it through QBSessionManager or
' qbDoRequest. Results go into module-wide collections and fields such as ListID, EditSequence,
' SalesRepRet and PriceLevelMod. Price level edits are staged: PriceLevelModSub appends a mod
' request and sets Doing to "L". PriceLevelItemModSub then adds fixed-percentage or per-item
' prices to that same PriceLevelMod, so callers can queue several changes with pDoNow False and
' send them all with a final call. Failures are logged with fnDebug and shown through
' DoErrorsNoReturn dialogs.
Imports Interop.QBFC16
Imports System.Collections.Generic
Imports System.Math
Partial Module qbCommon

    'Long names

    Public Function SalesRepQuerySub(Optional ByRef pName As Object = "", Optional ByRef pListID As Object = "", Optional ByRef pActive As Object = "") As Boolean
        'Inputs pName exact Sales Rep name, listid, or pactive:Y to get only active sales reps, N or anything else for all
        'If both name and listid are missin/blank, finds all
        'List of sales reps in SalesRepCollection 
        On Error GoTo ErrorHandler

        Dim I, Max, SlsRpRtCnt, S As Short
        Dim ResponseCount As Short
        Dim ResponseList As IResponseList
        Dim RepType As Object
        CommonM.fnDebug("Ship Method Query Sub Entered " & pName & ", " & pListID, 5, False, True, True, False, False, False, 2000000, 0, "")
        QBOpen("", ENOpenMode.omDontCare, "", False, "")
        RequestMsgSet.ClearRequests()
        SalesRepQuery = RequestMsgSet.AppendSalesRepQueryRq()
        ' The collection is cleared only for name or all-rep queries; a ListID lookup leaves it as
        ' it was, since those results are never added to it.
        If Len(pListID) = 0 Then
            Call CollectionClear(SalesRepCollection, "")      'Clear Sales Rep Collection to avoid double entry if called multiple times
            'Set query filters (3 different filters to choose from; use only one at a time to avoid potential incompatiblity)
            If Len(pName) > 0 Then
                ' Only one filter is set per request: a name when given, otherwise the
                ' active-status filter built from pActive.
                Call QBAddVal(SalesRepQuery.ORListQuery.FullNameList, pName, False)
            Else
                Call QBSetVal(SalesRepQuery.ORListQuery.ListFilter.ActiveStatus, pActive, False, False, False, "", True, CurrencyPurchaseFormat, "")
            End If
        Else
            Call QBAddVal(SalesRepQuery.ORListQuery.ListIDList, pListID, False)  'Go get just one
        End If

        ResponseMsgSet = QBSessionManager.DoRequests(RequestMsgSet)
        ' Only the first response decides whether the error dialog is shown; the loop below still
        ' checks every response's own status.
        Response = ResponseMsgSet.ResponseList.GetAt(0)
        Msg = "Status: Code = " & Response.StatusCode & ", Message = " & Response.StatusMessage & ", Severity = " & Response.StatusSeverity & vbCrLf
        ' Status codes 0 and 1 pass without a dialog; anything above 1 logs the status and both
        ' XML messages before asking the user.
        If Response.StatusCode > 1 Then
            CommonM.fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
            CommonM.fnDebug("ResponseXML " & ResponseMsgSet.ToXMLString(), 5, False, True, True, False, False, False, 2000000, 0, "")
            CommonM.fnDebug("RequestXML " & RequestMsgSet.ToXMLString(), 5, False, True, True, False, False, False, 2000000, 0, "")
            Call DoErrorsNoReturn(Msg & vbCrLf & "YES to continue, NO to terminate", "ERROR" & vbTab & pName & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, MsgBoxResult.No, False, False, True, False, Nothing)
            ' retB is a shared field read after the dialog; a No answer ends the program through
            ' CloseEnd instead of returning.
            If retB = MsgBoxResult.No Then Call CloseEnd()
        End If
        ResponseList = ResponseMsgSet.ResponseList
        For I = 0 To ResponseList.Count - 1
            Response = ResponseList.GetAt(I)
            ' Failed responses and responses with no detail are skipped silently, so an empty
            ' result still returns True.
            If Response.StatusCode <> 0 Then Continue For
            If Response.Detail Is Nothing Then Continue For
            Select Case Response.Type.GetValue()
                Case ENResponseType.rtSalesRepQueryRs
                    SalesRepRetList = Response.Detail    'Store the Sales Rep record
                    For S = 0 To SalesRepRetList.Count - 1
                        SalesRepRet = SalesRepRetList.GetAt(S)
                        ' ListID and EditSequence are overwritten for each record, so after the
                        ' loop they hold the last rep returned, which is the single match for name
                        ' or ListID lookups.
                        ListID = SalesRepRet.ListID.GetValue()
                        EditSequence = SalesRepRet.EditSequence.GetValue()
                        Call QBGetVal(SalesRepRet.Type, RepType, False, False, False)
                        ' Name and ListID lookups return their data only through the shared fields
                        ' above; only an unfiltered or active-status query fills
                        ' SalesRepCollection.
                        If Len(pName) > 0 Or Len(pListID) > 0 Then Continue For
                        SalesRepCollection.Add(SalesRepRet)
                    Next S
            End Select
        Next I
        ' The function reaches True only on this path; the error handler leaves it False.
        SalesRepQuerySub = True
        Exit Function
ErrorHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Sales Rep Query Err=" & Ern & " Hex(" & Hex(Ern) & ") " & Erd
        ' In testing mode the debugger stops and Resume retries the failing statement; otherwise
        ' the user gets a Yes/No/Cancel dialog and the function returns False.
        If MyTesting Then Stop : Resume
        Msg = "A problem has prevented this Credit Memo from being applied " & Msg
        Call DoErrorsNoReturnStdCancel(Msg, "ERROR", "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel, MsgBoxResult.No, False, False, True, MsgBoxResult.Ok, False, Nothing)
    End Function
    ''' <summary>
    ''' Returns True only when the first response has status 0. pOutRetObj ends as the last price
    ''' level returned. pOutListID and pOutEditSequence are filled only for a level that has a
    ''' per-item price list, and pOutReason carries the error text from the handler.
    ''' </summary>
    Public Function PriceLevelQuerySub(Optional ByVal pName As String = "", Optional ByVal pListID As String = "", Optional ByRef pOutListID As String = "", Optional ByRef pOutEditSequence As String = "", Optional ByRef pOutRetObj As IPriceLevelRet = Nothing, Optional ByRef pOutReason As String = "") As Boolean
        'Inputs pName exact Price Level name, or pListID
        'Out pOutListId Out ListID, pOutEditSequence Out EditSequence   pOutReason = "" exit succesffully else why failed
        'pOutRetObj Out Object   pOutReason= "" good return, else reason for bad return
        'A class may be better suited for this function
        Dim O, S, PL, Pct As String
        Dim ctPL, I As Integer

        Dim MaxRows As Integer
        Dim ResponseCount As Short
        PL = "" : Pct = ""
        ' Outputs are reset first so a failed or empty query never returns values from an earlier
        ' call.
        pOutReason = ""
        pOutEditSequence = ""
        pOutListID = ""
        pOutRetObj = Nothing
        CommonM.fnDebug("Price Level Query SubIIF entered name=" & pName & " listid=" & pListID, 5, False, True, True, False, False, False, 2000000, 0, "")
        QBOpen("", ENOpenMode.omDontCare, "", False, "")
        RequestMsgSetQ.ClearRequests()
        ' RequestMsgSetQ is kept apart from RequestMsgSet, so a query does not wipe a price level
        ' mod that is being staged there.
        RequestMsgSetQ.Attributes.OnError = ENRqOnError.roeContinue
        ' Errors raised by QBOpen or ClearRequests above come before this handler is set, so they
        ' reach the caller.
        On Error GoTo ErrorHandler

        Call CollectionClear(PriceLevelCollection, "")     'Clear the Price Level collection
        Call CollectionClear(PriceLevelItemCollection, "") 'Clear the Price Level Individual item collection
        PriceLevelQuery = RequestMsgSetQ.AppendPriceLevelQueryRq

        'Set query filters (3 different filters, use only one at a time to avoid potential compatibility )
        If Len(pListID) = 0 Then
            ' With no ListID the name filter is always used, even when pName is empty.
            Call QBAddVal(PriceLevelQuery.ORPriceLevelQuery.FullNameList, pName, False)
        Else
            Call QBAddVal(PriceLevelQuery.ORPriceLevelQuery.ListIDList, pListID, False)
        End If

        ResponseMsgSetQ = QBSessionManager.DoRequests(RequestMsgSetQ)
        Response = ResponseMsgSetQ.ResponseList.GetAt(0)

        Msg = "Status: Code = " & Response.StatusCode & ", Message = " & Response.StatusMessage & ", Severity = " & Response.StatusSeverity & vbCrLf
        StatusCode = Response.StatusCode
        StatusMessage = Response.StatusMessage
        ' Status 1 or 500 jumps straight to the exit log without a dialog, so the function returns
        ' False and both collections stay empty.
        If Response.StatusCode = 1 OrElse Response.StatusCode = 500 Then GoTo GoodE
        If Response.StatusCode <> 0 Then
            CommonM.fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
            CommonM.fnDebug("ResponseXML " & ResponseMsgSetQ.ToXMLString(), 5, False, True, True, False, False, False, 2000000, 0, "")
            CommonM.fnDebug("RequestXML " & RequestMsgSetQ.ToXMLString(), 5, False, True, True, False, False, False, 2000000, 0, "")
            retB = MsgBoxResult.Yes
            Msg = "Price Level rec=" & InCnt & vbCrLf & Msg
            Call DoErrorsNoReturn(Msg, "ERROR" & vbTab & pName & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, MsgBoxResult.No, False, False, True, False, Nothing)
            ' After the dialog the function still returns False; it does not end the program here.
            GoTo GoodE
        End If
        PriceLevelQuerySub = True

        PriceLevelRetList = Response.Detail    'Store the Price Level record
        For I = 0 To PriceLevelRetList.Count - 1

            pOutRetObj = PriceLevelRetList.GetAt(I)
            ListID = pOutRetObj.ListID.GetValue()
            EditSequence = pOutRetObj.EditSequence.GetValue()
            ' Each level is keyed by its ListID, so a repeated ListID would raise an error and go
            ' to the handler.
            PriceLevelCollection.Add(pOutRetObj, ListID)
            If Not pOutRetObj.ORPriceLevelRet Is Nothing Then
                If Not pOutRetObj.ORPriceLevelRet.PriceLevelFixedPercentage Is Nothing Then
                    ' PL only holds this value briefly; it is overwritten with log text at GoodE.
                    PL = pOutRetObj.ORPriceLevelRet.PriceLevelFixedPercentage.GetValue()
                End If
                If Not pOutRetObj.ORPriceLevelRet.PriceLevelPerItemRetCurrency Is Nothing Then
                    ' The per-item list is stored under the same ListID key as its level, so
                    ' callers can look up a level's item prices by that key.
                    PriceLevelItemCollection.Add(pOutRetObj.ORPriceLevelRet.PriceLevelPerItemRetCurrency.PriceLevelPerItemRetList, ListID)
                    ctPL = pOutRetObj.ORPriceLevelRet.PriceLevelPerItemRetCurrency.PriceLevelPerItemRetList.Count
                    pOutListID = pOutRetObj.ListID.GetValue()
                    pOutEditSequence = pOutRetObj.EditSequence.GetValue()
                End If
            End If

            PriceLevelQuerySub = True
        Next I

GoodE:
        PL = " NO PLs "
        Pct = " no item PLs"
        ' PL and Pct are reused as summary text for the exit log, for example " count=2 ItemPL
        ' count=1" when two levels were found and one had item prices.
        If Not PriceLevelCollection Is Nothing Then PL = " count=" & PriceLevelCollection.Count
        If Not PriceLevelItemCollection Is Nothing Then Pct = " ItemPL count=" & PriceLevelItemCollection.Count
        CommonM.fnDebug("Price Level Query Sub Exit " & PriceLevelQuerySub & " " & pOutReason & PL & Pct & " Listid=" & pOutListID & " EditSequence=" & pOutEditSequence, 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function
ErrorHandler:
        Ern = Err.Number
        Erd = Err.Description
        pOutReason = "Price Level Query Sub IIF err=" & Ern & " " & Erd
        If MyTesting Then Stop : Resume
        Call DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & pName & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, MsgBoxResult.No, False, False, True, False, Nothing)

        ' Resume GoodE returns whatever value was set before the error, so an error inside the
        ' loop can still return True with partial collections.
        Resume GoodE
    End Function
    ''' <summary>
    ''' Uses the shared RequestMsgSet. pDoOnly True skips building and just sends what is already
    ''' queued. Otherwise a mod for pListID and pEditSequence is appended and either sent now
    ''' (pDoNow) or left queued for item changes. pClear False lets the mod join requests already in
    ''' the set.
    ''' </summary>
    Public Function PriceLevelModSub(ByRef pListID As String, ByRef pEditSequence As String, Optional ByRef pRequestMsgSet As IMsgSetRequest = Nothing, Optional ByVal pDoNow As Boolean = False, Optional ByVal pClear As Boolean = True, Optional ByVal pDoOnly As Boolean = False, Optional ByRef pOutListID As String = "", Optional ByRef pOutEditSequence As String = "", Optional ByRef pOutReason As String = "") As Boolean
        On Error GoTo ErrorHandler
        pOutReason = ""
        pOutListID = ""
        pOutEditSequence = ""
        Dim rqMS As IMsgSetRequest
        rqMS = RequestMsgSet
        CommonM.fnDebug("Price Level Mod Sub entered listid=" & pListID & " edit seq=" & pEditSequence & "  Now=" & pDoNow & " Only=" & pDoOnly & " Clear=" & pClear, 5, False, True, True, False, False, False, 2000000, 0, "")
        QBOpen("", ENOpenMode.omDontCare, "", False, "")
        If Not pDoOnly Then

            If pClear Then
                rqMS.ClearRequests()
                ' roeContinue lets the later requests in a batch run even when an earlier one
                ' fails.
                rqMS.Attributes.OnError = ENRqOnError.roeContinue
            End If
            PriceLevelMod = rqMS.AppendPriceLevelModRq
            Call QBSetVal(PriceLevelMod.EditSequence, pEditSequence, False, False, False, "", True, CurrencyPurchaseFormat, "")
            Call QBSetVal(PriceLevelMod.ListID, pListID, False, False, False, "", True, CurrencyPurchaseFormat, "")
            ' Doing = "L" together with a non-empty PriceLevelMod tells PriceLevelItemModSub that
            ' a mod is already staged to add to.
            Doing = "L"

            If Not pDoNow Then
                PriceLevelModSub = True
                GoTo GoodE
            End If
        End If
        ' qbDoRequest sends the set and returns the new ListID, EditSequence and any failure
        ' reason through the out parameters.
        PriceLevelModSub = qbDoRequest("Price Level MOd Sub", False, Nothing, Nothing, True, True, Nothing, False, pOutListID, Nothing, pOutEditSequence, False, "", pOutReason)
GoodE:
        CommonM.fnDebug("Price Level Mod Sub Exit " & PriceLevelModSub & " " & pOutReason & " Out ListId=" & pOutListID & " Out Seq=" & pOutEditSequence, 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function
ErrorHandler:
        Ern = Err.Number
        Erd = Err.Description
        CommonM.Msg = "Price Level Mod Sub err=" & Ern & " " & Erd
        CommonM.fnDebug(CommonM.Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
        ' qbErrNotInVer is treated as non-fatal: Resume Next skips the statement that failed and
        ' carries on building the request.
        If Ern = qbErrNotInVer Then Resume Next
        On Error GoTo 0
        pOutReason = CommonM.Msg
        Call DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, MsgBoxResult.No, False, False, True, False, Nothing)
        If MyTesting Then Stop : Resume
        Resume GoodE
    End Function
    ''' <summary>
    ''' Adds one change to the staged price level mod. An empty pItem sets the level's fixed
    ''' percentage to pValue. Otherwise an item line is appended, where a value such as "10%"
    ''' becomes a 10 percent custom price and "12.50" becomes a custom price of 12.50. pDoNow
    ''' defaults to True, so a single call sends at once.
    ''' </summary>
    Public Function PriceLevelItemModSub(ByRef pListID As String, ByRef pEditSequence As String, ByRef pItem As String, ByRef pValue As String, Optional ByRef pOutListId As String = "", Optional ByRef pOutEditSequence As String = "", Optional ByVal pDoNow As Boolean = True, Optional ByVal pDoOnly As Boolean = False, Optional ByVal pClear As Boolean = True, Optional ByRef pOutReason As String = "") As Boolean
        On Error GoTo ErrorHandler
        pOutReason = ""
        pOutEditSequence = ""
        pOutListId = ""
        Dim rqMS As IMsgSetRequest
        Dim S, Item As String
        Dim Ern, Erd As Object
        CommonM.fnDebug("Price Level Item Mod Sub  entered listid=" & pListID & " edit seq=" & pEditSequence & " Item=" & pItem & " val=" & pValue & " Now=" & pDoNow & " Clear=" & pClear & " Only=" & pDoOnly, 5, False, True, True, False, False, False, 2000000, 0, "")
        ' A new mod is started only when none is staged; if one is, pListID, pEditSequence and
        ' pClear are ignored and the change goes onto the existing PriceLevelMod.
        If Doing <> "L" OrElse PriceLevelMod Is Nothing Then
            ' The mod is started with pDoNow False so this item can be added to it before anything
            ' is sent.
            If Not PriceLevelModSub(pListID, pEditSequence, Nothing, False, pClear, False, "", "", pOutReason) Then GoTo GoodE
        End If
        Doing = "L"
        S = pItem : Item = pValue
        If S = "" Then
            Call QBSetVal(PriceLevelMod.ORPriceLevel.PriceLevelFixedPercentage, pValue, False, False, False, "", True, CurrencyPurchaseFormat, "")
        Else
            ' An item with an empty value adds no line at all, although the request can still be
            ' sent below.
            If Item <> "" Then
                PriceLevelPerItem = PriceLevelMod.ORPriceLevel.PriceLevelPerItemCurrency.PriceLevelPerItemList.Append
                Call QBSetVal(PriceLevelPerItem.ItemRef.FullName, S, False, False, False, "", True, CurrencyPurchaseFormat, "")
                If Right(Item, 1) = "%" Then
                    ' Every "%" is removed, not just the trailing one, before the rest is passed
                    ' as the percentage.
                    Item = Replace(Item, "%", "")
                    Call QBSetVal(PriceLevelPerItem.ORPriceLevelPrice.ORCustomPrice.ORORCustomPrice.CustomPricePercent, Item, False, False, False, "", True, CurrencyPurchaseFormat, "")
                Else
                    Call QBSetVal(PriceLevelPerItem.ORPriceLevelPrice.ORCustomPrice.ORORCustomPrice.CustomPrice, Item, False, False, False, "", True, CurrencyPurchaseFormat, "")
                End If
            End If
        End If
        ' With pDoNow False the item stays queued, and the function returns True so the caller can
        ' add more items before a final sending call.
        If Not pDoNow Then PriceLevelItemModSub = True : GoTo GoodE
        PriceLevelItemModSub = qbDoRequest("Price Level Mod", False, RequestMsgSet, ResponseMsgSet, True, True, Nothing, False, pOutListId, Nothing, pOutEditSequence, False, "", pOutReason)
GoodE:
        CommonM.fnDebug("Price Level Item Mod Sub Exit " & PriceLevelItemModSub & " " & pOutReason & " Out ListID=" & pOutListId & " EditSequence=" & EditSequence, 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function
ErrorHandler:
        Ern = Err.Number
        Erd = Err.Description
        CommonM.Msg = "Price Level Line Mod Sub err=" & Ern & " " & Erd
        CommonM.fnDebug(CommonM.Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
        ' As in PriceLevelModSub, qbErrNotInVer skips the failing statement instead of aborting
        ' the item change.
        If Ern = qbErrNotInVer Then Resume Next
        On Error GoTo 0
        pOutReason = CommonM.Msg
        If MyTesting Then Stop : Resume
        Call DoErrorsNoReturn(CommonM.Msg, "CRITICAL" & vbTab & CommonM.Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, MsgBoxResult.No, False, False, True, False, Nothing)
        Resume GoodE
    End Function
End Module
