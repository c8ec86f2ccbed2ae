' Runs a QuickBooks inventory assembly item query through the QBFC16 request and response message
' sets, and maps an OR item return to its concrete item object. The query function builds one
' request on the shared RequestMsgSetI, sends it with QBSessionManager and reads only the first
' response. It then copies each returned record into pCol and its name into pAR. Status failures
' jump to QBErr and runtime errors to Err_, and both end at ExitFunction. The code shares
' module-level state (RequestMsgSetI, ResponseMsgSetI, Response, the status fields, Msg,
' DoingQBOE), and QBOpen must succeed before any request is built.
Option Strict Off
Option Explicit On

Imports Interop.QBFC16
Imports qbFC16 = Interop.QBFC16

Partial Module qbCommon


#Region "copied decl from class"
#End Region

#Region "CommonSaleSub"

#End Region

    ''' <summary>
    ''' Returns True once a non-null return list arrives, even an empty one. pAR is redimensioned to
    ''' Count rather than Count-1, so three results give indices 0 to 3 with slot 3 left empty.
    ''' </summary>
    Public Function ItemInventoryAssemblyQuerySub(Optional ByRef pName As String = "", Optional ByRef pActive As ENActiveStatus = ENActiveStatus.asAll, Optional ByRef pFromModDate As String = "", Optional ByRef pFromModTime As String = "", Optional ByRef pToModDate As String = "", Optional ByRef pToModTime As String = "", _
        Optional ByRef pFromCreatedDate As String = "", Optional ByRef pToCreatedDate As String = "", Optional ByRef pItemType As String = "", Optional ByRef pListIDAR As String() = Nothing, Optional ByRef pListID As String = "", Optional ByRef pReportErr As Boolean = False, _
        Optional ByRef pUseIteration As Boolean = True, Optional ByRef pIterationMax As Short = 100, Optional ByRef pCol As Collection = Nothing, Optional ByRef pAR As String() = Nothing, Optional ByRef pOutObjRet As Object = Nothing, _
        Optional ByRef pDoCol As Boolean = True, Optional ByRef pMatchCriteria As qbFC16.ENMatchCriterion = -1, Optional ByRef pOutReason As String = "") As Boolean '08-10-11
        ' Any runtime error from here on goes to the Err_ handler, which logs it and returns
        ' through ExitFunction.
        On Error GoTo Err_

        retB = 0
        pOutReason = ""

        Dim I As Integer
        Dim cnt As Integer '08-13-09

        Dim FF As Integer '08-19-08
        Dim TN As String

        Dim X As Integer
        Dim DoingIterator As Boolean '08-12-11
        Dim ItemInventoryAssemblyQuery As qbFC16.IItemInventoryAssemblyQuery

        Dim ItemInventoryAssemblyRetList As qbFC16.IItemInventoryAssemblyRetList

        ' When pDoCol is False, pCol is neither cleared nor filled, so a Nothing collection is
        ' acceptable in that case.
        If pDoCol Then CollectionClear(pCol, "") '01-07-11
        ' Callers get a one-element array even when the function exits early.
        ReDim pAR(0) '01-07-11
        pOutObjRet = Nothing '01-06-11
        DoingIterator = False
        If pUseIteration And Not DoingQBOE And pName = "" And pListID = "" Then
        End If

        fnDebug("Item InventoryAssembly Query  entered " & pName, 5, False, True, True, False, False, False, 2000000, 0, "")

        ' When QBOpen fails, pOutReason keeps its reason and the function returns its default
        ' False.
        If QBOpen("", ENOpenMode.omDontCare, "", False, pOutReason) = False Then GoTo ExitFunction

        ' The message set is shared, so requests left by earlier queries must be removed or they
        ' would be sent again.
        RequestMsgSetI.ClearRequests()

        RequestMsgSetI.Attributes.OnError() = ENRqOnError.roContinueOnError

        ItemInventoryAssemblyQuery = RequestMsgSetI.AppendItemInventoryAssemblyQueryRq

        'ListIDList and FullNameList are mutually exclusive
        If Len(pName) > 0 And pMatchCriteria < 0 Then
            ' With no match criterion (the default -1), the name is matched exactly as a full
            ' name.
            ItemInventoryAssemblyQuery.ORListQuery.FullNameList.Add(pName)
        ElseIf Len(pName) > 0 And pMatchCriteria > -1 Then
            ' A criterion of 0 or more switches to a name filter, so the name can be a partial
            ' match.
            ItemInventoryAssemblyQuery.ORListQuery.ListFilter.ORNameFilter.NameFilter.MatchCriterion.SetValue(pMatchCriteria)  '11-04-10  Add criteria
            ItemInventoryAssemblyQuery.ORListQuery.ListFilter.ORNameFilter.NameFilter.Name.SetValue(pName)
        ElseIf Len(pListID) = 0 And Not DoingQBOE Then '10-11-09 Dont add A Item Name if specific ListId is Passed
            ' The active-status filter is applied only when neither a name nor a single ListID is
            ' given.
            QBSetVal(ItemInventoryAssemblyQuery.ORListQuery.ListFilter.ActiveStatus, pActive, False, False, False, "", True, CurrencyPurchaseFormat, "")
        End If

        'ListIDList
        If Not pListIDAR Is Nothing Then
            ' An array of ListIDs takes precedence over pListID.
            For I = 0 To UBound(pListIDAR)
                ItemInventoryAssemblyQuery.ORListQuery.ListIDList.Add(pListIDAR(I))
            Next
        Else
            QBAddVal((ItemInventoryAssemblyQuery.ORListQuery.ListIDList), pListID, False)
        End If

        'FromModifiedDate
        If Len(pFromModDate) > 0 Then
            ' B True sends the value as date only, and a supplied time combines the two and clears
            ' B.
            B = True
            TN = pFromModDate
            If pFromModTime <> "" Then
                TN = GetDateTimeDBFormat(pFromModDate, pFromModTime, " ", "")
                B = False
            End If
            ItemInventoryAssemblyQuery.ORListQuery.ListFilter.FromModifiedDate.SetValue(CDate(TN), B)
        End If

        'ToModifiedDate
        If Len(pToModDate) > 0 Then
            B = True
            TN = pToModDate
            If pToModTime <> "" Then
                TN = GetDateTimeDBFormat(pToModDate, pToModTime, " ", "")
                B = False
            End If
            ItemInventoryAssemblyQuery.ORListQuery.ListFilter.ToModifiedDate.SetValue(CDate(TN), B)
        End If

        ' TN is reused here as the iterator ID passed on continuation requests.
        TN = ""
        X = 1
        ' X stays 1, so only Exit While or a GoTo leaves this loop.
        While X <> 0

            ' This is skipped for QBOE and is added again on every pass through the loop.
            If Not DoingQBOE Then ItemInventoryAssemblyQuery.OwnerIDList.Add("0")

            ResponseMsgSetI = Nothing
            ResponseMsgSetI = QBSessionManager.DoRequests(RequestMsgSetI)

            ' One request was appended, so its response is the first in the list.
            Response = ResponseMsgSetI.ResponseList.GetAt(0)

            StatusCode = Response.StatusCode
            StatusMessage = Response.StatusMessage
            StatusSeverity = Response.StatusSeverity

            Msg = Response.Type.GetAsString & " Status: " & "Code = " & StatusCode & ", Message = " & StatusMessage & ", Severity = " & StatusSeverity & vbCrLf

            ItemInventoryAssemblyRetList = Response.Detail
            ResponseType = Response.Type.GetValue

            ' These two codes leave without reporting an error, and the function stays False.
            If StatusCode = 1 OrElse StatusCode = 500 Then GoTo ExitFunction
            ' For QBOE, any nonzero code other than 530 is an error, except 1030, which exits
            ' quietly. For desktop, codes other than 1 and 500 are not checked here.
            If StatusCode <> 530 AndAlso DoingQBOE AndAlso StatusCode > 0 Then
                If DoingQBOE AndAlso StatusCode = 1030 Then
                    GoTo ExitFunction
                Else
                    GoTo QBErr
                End If
            End If
            If ItemInventoryAssemblyRetList Is Nothing Then GoTo QBErr

            ' This is set before the copy loop, so an error raised during it still returns True
            ' through Err_.
            ItemInventoryAssemblyQuerySub = True
            cnt = ItemInventoryAssemblyRetList.Count
            ReDim pAR(cnt)

            For I = 0 To ItemInventoryAssemblyRetList.Count - 1
                ' ItemInventoryAssemblyRet is module-level, so after the loop it holds the last
                ' record.
                ItemInventoryAssemblyRet = ItemInventoryAssemblyRetList.GetAt(I) '06-05-11 08-01-07

                If pDoCol Then
                    pCol.Add((ItemInventoryAssemblyRet))
                End If

                pAR((I)) = ItemInventoryAssemblyRet.Name.GetValue
                ' Because this is cleared on each pass, pOutObjRet is always Nothing on return.
                pOutObjRet = Nothing

                Msg = "" '03-07-12

                Item = "" '10-28-07

            Next

            ' DoingIterator is set False before the loop and not changed in this function, so the
            ' Else branch ends the loop after one pass.
            If DoingIterator Then
                RequestMsgSetI.ClearRequests()

                RequestMsgSetI.Attributes.OnError() = ENRqOnError.roStopOnError

                ItemInventoryAssemblyQuery = RequestMsgSetI.AppendItemInventoryAssemblyQueryRq

                ItemInventoryAssemblyQuery.iterator.SetValue(ENiterator.itContinue)
                ItemInventoryAssemblyQuery.iteratorID.SetValue(TN)

                ItemInventoryAssemblyQuery.ORListQuery.ListFilter.MaxReturned.SetValue(pIterationMax)

            Else
                Exit While
            End If
        End While
        fnDebug("Item Sub Total Query Sub Exit", 5, False, True, True, False, False, False, 2000000, 0, "")

ExitFunction:
        fnDebug("Item Inventory Assembly Query Sub Exit " & ItemInventoryAssemblyQuerySub & " " & pOutReason & " Item=" & pName, 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function

QBErr:
        If MyTesting Then Stop
        ' Both XML messages are logged so the failing request can be compared with its response.
        fnDebug(RequestMsgSetI.ToXMLString, 5, False, True, True, False, False, False, 2000000, 0, "")
        fnDebug(ResponseMsgSetI.ToXMLString, 5, False, True, True, False, False, False, 2000000, 0, "")

        ' A message box is shown only when a name was queried and the caller asked for errors to
        ' be reported.
        If Len(pName) > 0 And pReportErr Then
            Msg = "Item " & pName & " could not be retried from QuickBooks" & vbCrLf & "Error = " & StatusCode & " " & StatusMessage
            fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
            retB = MyMsgBox(Msg, MsgBoxStyle.Critical, "TransImporter4", Nothing, Nothing)
        End If
        ItemInventoryAssemblyQuerySub = False

        GoTo ExitFunction

Err_:
        Ern = Err.Number
        Erd = Err.Description

        Msg = "Item InventoryAssembly Query Err  " & Ern & " hex(" & Hex(Ern) & ") " & Erd
        ' In testing, the debugger stops on every error except a communication error.
        If MyTesting And Not (Ern = qbErrCommErr) Then
            ' A property not supported by the connected version is skipped by resuming at the next
            ' statement.
            If Ern = qbErrNotInVer Then Resume Next ''08-07-15
            Stop : Resume
        End If
        If Ern = qbErrNotInVer Then Resume Next ''08-07-15
        If Ern = qbErrCommErr Then
            fnDebug("Item InventoryAssembly Query Problem Comm with QuickBooks " & vbNewLine & Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
            fnDebug(RequestMsgSetI.ToXMLString, 5, False, True, True, False, False, False, 2000000, 0, "")
            ' ResponseMsgSetI is Nothing when DoRequests itself failed, so it is checked before
            ' logging it.
            If ResponseMsgSetI Is Nothing Then
                fnDebug("ResponseMsgSetI is nothing", 5, False, True, True, False, False, False, 2000000, 0, "")
            Else

                fnDebug(ResponseMsgSetI.ToXMLString, 5, False, True, True, False, False, False, 2000000, 0, "")
            End If
        End If

        Select Case Ern
            Case Else
        End Select
        fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
        pOutReason = Msg

        ' After reporting, control returns through ExitFunction with whatever value the function
        ' already holds.
        DoErrorsNoReturn(Msg, "INFO" & vbTab & InCntWorkingOn & vbTab & pName & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        Resume ExitFunction
    End Function

    ''' <summary>
    ''' Selects the concrete item object by ortype among eleven item kinds. An unmatched type falls
    ''' through Case Else and returns Nothing, so callers must test the runtime type of the result.
    ''' </summary>
    Public Function GetOrObjFromItemRet(ByVal pOrItemRet As qbFC16.IORItemRet) As Object
        Select Case pOrItemRet.ortype
            Case qbFC16.ENORItemRet.orirItemServiceRet
                GetOrObjFromItemRet = pOrItemRet.ItemServiceRet
            Case qbFC16.ENORItemRet.orirItemOtherChargeRet '10-02-09
                GetOrObjFromItemRet = pOrItemRet.ItemOtherChargeRet
            Case qbFC16.ENORItemRet.orirItemGroupRet '11-20-09
                GetOrObjFromItemRet = pOrItemRet.ItemGroupRet
            Case qbFC16.ENORItemRet.orirItemInventoryRet
                GetOrObjFromItemRet = pOrItemRet.ItemInventoryRet
            Case qbFC16.ENORItemRet.orirItemInventoryAssemblyRet
                GetOrObjFromItemRet = pOrItemRet.ItemInventoryAssemblyRet
            Case qbFC16.ENORItemRet.orirItemNonInventoryRet
                GetOrObjFromItemRet = pOrItemRet.ItemNonInventoryRet
            Case qbFC16.ENORItemRet.orirItemSalesTaxRet
                GetOrObjFromItemRet = pOrItemRet.ItemSalesTaxRet
            Case qbFC16.ENORItemRet.orirItemSalesTaxGroupRet
                GetOrObjFromItemRet = pOrItemRet.ItemSalesTaxGroupRet
            Case qbFC16.ENORItemRet.orirItemSubtotalRet '11-20-09
                GetOrObjFromItemRet = pOrItemRet.ItemSubtotalRet
            Case qbFC16.ENORItemRet.orirItemDiscountRet
                GetOrObjFromItemRet = pOrItemRet.ItemDiscountRet
            Case qbFC16.ENORItemRet.orirItemPaymentRet
                GetOrObjFromItemRet = pOrItemRet.ItemPaymentRet
            Case Else
        End Select
    End Function


End Module
