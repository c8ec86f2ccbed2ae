' Queries QuickBooks through QBFC for discount, subtotal and sales-tax items, and hands the
' returned item objects back to the caller. Each function clears the caller's outputs, calls
' QBOpen, builds one query in the shared RequestMsgSetD or RequestMsgSet, sends it with
' QBSessionManager.DoRequests and reads only the first response. StatusCode, Msg, Response and the
' request and response sets are module-level, so every call overwrites them and a caller must read
' them before starting another query. Runtime errors go to On Error handlers, which skip
' qbErrNotInVer with Resume Next and pass other errors to DoErrorsNoReturn.
Imports Interop.QBFC16

Partial Module qbCommon


    ''' <summary>
    ''' Returns True only when QuickBooks sent back a list of discount items. pCol then holds each
    ''' returned item object, pAR holds their full names, and pOutRetObj holds the last item. On a
    ''' failed status, pOutReason receives Msg.
    ''' </summary>
    Function ItemDiscountQuerySub(
                        Optional ByRef pItem As String = "",
                        Optional ByRef pActive As ENActiveStatus = ENActiveStatus.asAll,
                        Optional ByRef pFromModDate As String = "",
                        Optional ByRef pToModDate As String = "",
                        Optional ByRef pFromCreatedDate As String = "",
                        Optional ByRef pToCreatedDate As String = "",
                        Optional ByRef pItemType As String = "",
                        Optional ByRef pListIdAR As String() = Nothing,
                        Optional ByRef pListID As String = "",
                        Optional ByRef pReportErr As Boolean = False,
                        Optional ByRef pCol As Collection = Nothing,
                        Optional ByRef pAR As String() = Nothing,
                        Optional ByRef pOutRetObj As Object = Nothing,
                        Optional ByRef pOutReason As String = ""
                            ) As Boolean
        'Note:  iterator does not work with this query.  It crashes QuickBook's  QB 2009
        'Also, the multiple filters don't work in US either QB 2014
        Dim I As Integer
        Dim X As Short
        Dim HasData As Boolean

        retB = 0
        pOutReason = ""
        On Error GoTo L3

        fnDebug("Item QuerySub entered " & pItem, 5, False, True, True, False, False, False, 2000000, 0, "")

        CollectionClear(pCol, "")
        pOutRetObj = Nothing

        ReDim pAR(I)

        QBOpen("", ENOpenMode.omDontCare, "", False, "")

        RequestMsgSetD.ClearRequests()

        ' Only one request is appended, so stopping on error affects just this query.
        RequestMsgSetD.Attributes.OnError = ENRqOnError.roeStop
        ItemDiscountQuery = RequestMsgSetD.AppendItemDiscountQueryRq

        ' Owner ID "0" asks QuickBooks to include the data extensions (custom fields) with each
        ' returned item.
        ItemDiscountQuery.OwnerIDList.Add("0")

        ' A full name wins; the active-status filter is set only when neither a name nor any
        ' list ID is given.
        If Len(pItem) > 0 Then
            ItemDiscountQuery.ORListQueryWithOwnerIDAndClass.FullNameList.Add(pItem)
        ElseIf Len(pListID) = 0 AndAlso (pListIdAR Is Nothing OrElse pListIdAR.Length = 0) Then
            QBSetVal(ItemDiscountQuery.ORListQueryWithOwnerIDAndClass.ListWithClassFilter.ActiveStatus,
                        pActive, False, False, False, "", True, CurrencyPurchaseFormat, "")
        End If
        ' A non-empty pListIdAR is used instead of pListID, and each of its IDs is added to the
        ' filter. When the array is Nothing or empty, the single pListID is passed to QBAddVal
        ' instead.
        If Not pListIdAR Is Nothing AndAlso pListIdAR.Length > 0 Then
            For I = 0 To UBound(pListIdAR)
                ItemDiscountQuery.ORListQueryWithOwnerIDAndClass.ListIDList.Add(pListIdAR(I))
            Next
        Else
            QBAddVal(ItemDiscountQuery.ORListQueryWithOwnerIDAndClass.ListIDList,
                        pListID, False)
        End If
        If Len(pFromModDate) > 0 Then
            ' CDate parses the string using the current culture. A string it cannot parse raises
            ' an error, which the L3 handler reports.
            ItemDiscountQuery.ORListQueryWithOwnerIDAndClass.ListWithClassFilter.FromModifiedDate.SetValue(CDate(pFromModDate), True)
        End If
        If Len(pToModDate) > 0 Then
            ItemDiscountQuery.ORListQueryWithOwnerIDAndClass.ListWithClassFilter.ToModifiedDate.SetValue(CDate(pToModDate), True)

        End If


        ResponseMsgSetD = QBSessionManager.DoRequests(RequestMsgSetD)
        ' Only one request was sent, so the first entry in the response list is the only one.
        Response = ResponseMsgSetD.ResponseList.GetAt(0)

        StatusCode = Response.StatusCode
        StatusMessage = Response.StatusMessage
        StatusSeverity = Response.StatusSeverity
        Msg = Response.Type.GetAsString() & " Status: " &
              "Code = " & CStr(StatusCode) & ", " &
              "Message = " & StatusMessage & ", " &
              "Severity = " & StatusSeverity & vbCrLf

        ItemDiscountRetList = Response.Detail
        ResponseType = Response.Type.GetValue()

        ' Status 1 means no item matched. This path exits with the implicit False result, without
        ' the exit log and without setting pOutReason. For example, a pItem that does not exist in
        ' QuickBooks ends here, and pAR keeps its single empty slot.
        If StatusCode = 1 Or StatusCode = 500 Then Exit Function 'no return found or problem

        ' Any other non-zero status goes to the failure path only when DoingQBOE is set. On the
        ' desktop product, such a status falls through to the check on the returned list.
        If StatusCode <> 530 And DoingQBOE And StatusCode > 0 Then GoTo L2

        If ItemDiscountRetList Is Nothing Then GoTo L2

        If Not ItemDiscountRetList Is Nothing Then
            HasData = True
            I = ItemDiscountRetList.Count
            ' The array is sized to Count, which gives Count+1 slots. For example, 3 returned
            ' items fill pAR(0) to pAR(2), and pAR(3) stays Nothing.
            ReDim pAR(I)
            ' X is a Short, so a list with more than 32767 items raises an overflow, which goes to
            ' the L3 handler.
            For X = 0 To ItemDiscountRetList.Count - 1
                ItemDiscountRet = ItemDiscountRetList.GetAt(X)
                pCol.Add(ItemDiscountRet)
                pAR(X) = ItemDiscountRet.FullName.GetValue()
                pOutRetObj = ItemDiscountRet
            Next X
        End If
L0:

        fnDebug("Item Discount Query Sub Exit " & CStr(HasData) & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")

        Return HasData

' Logs the full request and response XML before deciding whether to tell the user about the
' failure.
L2:
        fnDebug(RequestMsgSetD.ToXMLString, 5, False, True, True, False, False, False, 2000000, 0, "")

        fnDebug(ResponseMsgSetD.ToXMLString, 5, False, True, True, False, False, False, 2000000, 0, "")

        ' A message box appears only for a lookup by name with pReportErr set. Otherwise the
        ' failure is reported only through pOutReason and the False result.
        If Len(pItem) > 0 And pReportErr Then
            Msg = "Item (Discount) " & pItem & " could not be retried from QuickBooks" &
                    vbCrLf & "Error = " & CStr(StatusCode) & " " & StatusMessage
            fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
            retB = MyMsgBox(Msg, MsgBoxStyle.Critical, "TransImporter4", Nothing, Nothing)
        End If

        pOutReason = Msg
        HasData = False

        GoTo L0


' While MyTesting is on, the code breaks into the debugger and Resume re-runs the failing line.
L3:
        Ern = Err.Number
        Erd = Err.Description

        Msg = "Item Discount Query Sub Err " & CStr(Ern) & " hex (" & Hex(Ern) & ") " & Erd
        If MyTesting Then
            Stop
            Resume
        End If

        ' For qbErrNotInVer, the failing statement is skipped and the query carries on.
        If Ern = qbErrNotInVer Then
            Resume Next
        End If

        pOutReason = Msg
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab _
                        & CStr(InCntWorkingOn) _
                        & vbTab & vbTab & vbTab _
                        & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        ' Other errors are reported, and then the function returns through L0 with HasData as it
        ' stood when the error occurred.
        Resume L0

    End Function

    ''' <summary>
    ''' Returns True when every pass finished with a returned subtotal-item list. pCol collects each
    ''' item object, pAR holds the names from the latest pass, and pOutObjRet holds the last item.
    ''' pListIDar is an Object, so any array of IDs can be passed.
    ''' </summary>
    Function ItemSubTotalQuerySub(
                            Optional ByRef pName As String = "",
                            Optional ByRef pActive As ENActiveStatus = ENActiveStatus.asAll,
                            Optional ByRef pFromModDate As String = "",
                            Optional ByRef pToModDate As String = "",
                            Optional ByRef pFromCreatedDate As String = "",
                            Optional ByRef pToCreatedDate As String = "",
                            Optional ByRef pItemType As String = "",
                            Optional ByRef pListIDar As Object = "",
                            Optional ByRef pListID As String = "",
                            Optional ByRef pReportErr As Boolean = False,
                            Optional ByRef pUseIteration As Boolean = True,
                            Optional ByRef pIterationMax As Short = 100,
                            Optional ByRef pCol As Collection = Nothing,
                            Optional ByRef pAR() As String = Nothing,
                            Optional ByRef pOutObjRet As Object = Nothing,
                            Optional ByRef pOutReason As String = ""
            ) As Boolean
        Dim ItemSubTotalQuery As IItemSubtotalQuery
        Dim ItemSubTotalRetList As IItemSubtotalRetList

        Dim PassCnt As Short
        Dim I As Integer
        Dim X As Integer
        Dim NDX As Object
        Dim HasData As Boolean
        Dim IteratorMaxUsed As Boolean
        Dim IteratorID As String

        On Error GoTo L4
        CollectionClear(pCol, "")
        ReDim pAR(0)
        pOutObjRet = Nothing
        IteratorMaxUsed = False

        HasData = False
        fnDebug("Item Sub Total QuerySub entered " & pName, 5, False, True, True, False, False, False, 2000000, 0, "")


        ' If QuickBooks cannot be opened, the code sets pOutReason and jumps to the exit log,
        ' returning False.
        If QBOpen("", ENOpenMode.omDontCare, "", False, "") = False Then
            pOutReason = "Cannot open QuickBooks "
            GoTo L3
        End If

        RequestMsgSetD.ClearRequests()
        RequestMsgSetD.Attributes.OnError = ENRqOnError.roeStop
        ItemSubTotalQuery = RequestMsgSetD.AppendItemSubtotalQueryRq

        ' The default "" is a String rather than an Array, so it gives False and the single
        ' pListID path is used.
        Dim HasListIDs As Boolean = TypeOf pListIDar Is Array AndAlso DirectCast(pListIDar, Array).Length > 0
        If Len(pName) > 0 Then
            ItemSubTotalQuery.ORListQuery.FullNameList.Add(pName)
        ElseIf Len(pListID) = 0 And Not DoingQBOE And Not HasListIDs Then
            QBSetVal(ItemSubTotalQuery.ORListQuery.ListFilter.ActiveStatus,
                        pActive, False, False, False, "", True, CurrencyPurchaseFormat, "")
        End If
        ' With the default "" (not an array), the single pListID path is used.
        If HasListIDs Then
            For X = 0 To UBound(pListIDar)
                ItemSubTotalQuery.ORListQuery.ListIDList.Add(pListIDar(X))
            Next
        Else

            QBAddVal(ItemSubTotalQuery.ORListQuery.ListIDList, pListID, False)
        End If

        If Len(pFromModDate) > 0 Then
            ItemSubTotalQuery.ORListQuery.ListFilter.FromModifiedDate.SetValue(CDate(pFromModDate), True)
        End If
        If Len(pToModDate) > 0 Then
            ItemSubTotalQuery.ORListQuery.ListFilter.ToModifiedDate.SetValue(CDate(pToModDate), True)
        End If

        IteratorID = ""
        PassCnt = 1
        Do While PassCnt <> 0
            ' The owner ID is added inside the loop because each continuation pass builds a new
            ' query object.
            If DoingQBOE = False Then ItemSubTotalQuery.OwnerIDList.Add("0")
            ' Clearing the response first lets the L4 handler tell a DoRequests failure (response
            ' still Nothing) apart from a failure after a reply arrived.
            ResponseMsgSetD = Nothing
            ResponseMsgSetD = QBSessionManager.DoRequests(RequestMsgSetD)
            Response = ResponseMsgSetD.ResponseList.GetAt(0)

            StatusCode = Response.StatusCode
            StatusMessage = Response.StatusMessage
            StatusSeverity = Response.StatusSeverity
            Msg = Response.Type.GetAsString() & " Status: " &
                  "Code = " & CStr(StatusCode) & ", " &
                  "Message = " & StatusMessage & ", " &
                  "Severity = " & StatusSeverity & vbCrLf

            ItemSubTotalRetList = Response.Detail
            ResponseType = Response.Type.GetValue()

            ' Status 1 (no match) or 500 returns HasData directly. That is False on the first
            ' pass, and this path skips the exit log at L3.
            If StatusCode = 1 Or StatusCode = 500 Then Return HasData 'no return found or problem
            If StatusCode <> 530 And DoingQBOE And StatusCode > 0 Then
                ' On QuickBooks Online, status 1030 ends the query quietly with HasData.
                If DoingQBOE And StatusCode = 1030 Then Return HasData
                GoTo L2
            End If

            If ItemSubTotalRetList Is Nothing Then GoTo L2
            HasData = True
            I = ItemSubTotalRetList.Count

            ' Each pass resizes pAR to that pass's count plus one, so pAR keeps only the latest
            ' pass's names while pCol keeps adding items.
            ReDim pAR(I)
            ' NDX is an Object, so the index and the GetAt calls are late-bound.
            For NDX = 0 To ItemSubTotalRetList.Count - 1
                ItemSubTotalRet = ItemSubTotalRetList.GetAt(NDX)
                pCol.Add(ItemSubTotalRet)
                pAR(NDX) = ItemSubTotalRet.Name.GetValue()
                pOutObjRet = ItemSubTotalRet
                Msg = ""
                Item = ""
            Next

            ' A continuation request is built only when IteratorMaxUsed is True. Otherwise the
            ' loop ends after the first response.
            If IteratorMaxUsed Then
                RequestMsgSetD.ClearRequests()
                ' The continuation request carries IteratorID and MaxReturned, and it continues on
                ' error instead of stopping.
                RequestMsgSetD.Attributes.OnError = ENRqOnError.roeContinue
                ItemSubTotalQuery = RequestMsgSetD.AppendItemSubtotalQueryRq

                ItemSubTotalQuery.iterator.SetValue(ENiterator.itContinue)
                ItemSubTotalQuery.iteratorID.SetValue(IteratorID)
                ItemSubTotalQuery.ORListQuery.ListFilter.MaxReturned.SetValue(pIterationMax)
            Else
                Exit Do
            End If

        Loop
        fnDebug("Item Sub Total Query Sub Exit", 5, False, True, True, False, False, False, 2000000, 0, "")

        ' The result is set to True before jumping to L3, which logs it.
        ItemSubTotalQuerySub = True
        GoTo L3

L2:


        ' While MyTesting is on, a failed status breaks into the debugger before the request and
        ' response are logged.
        If MyTesting Then Stop
        fnDebug(RequestMsgSetD.ToXMLString, 5, False, True, True, False, False, False, 2000000, 0, "")
        fnDebug(ResponseMsgSetD.ToXMLString, 5, False, True, True, False, False, False, 2000000, 0, "")

        If Len(pName) > 0 And pReportErr Then
            Msg = "Item " & pName & " could not be retried from QuickBooks" &
                    vbCrLf & "Error = " & CStr(StatusCode) & " " & StatusMessage
            fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
            retB = MyMsgBox(Msg, MsgBoxStyle.Critical, "TransImporter4", Nothing, Nothing)
        End If

        ItemSubTotalQuerySub = False

L3:
        fnDebug("Item SubTotal Query Sub exit " & CStr(ItemSubTotalQuerySub) & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function

' While MyTesting is on, qbErrNotInVer is skipped and any other error except a communication error
' stops and exits. Outside testing, qbErrNotInVer is skipped. A communication error also logs the
' request XML and, if a reply exists, the response XML.
L4:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Item Query Sub Sub Total Err  " & CStr(Ern) & " hex(" & Hex(Ern) & ") " & Erd

        If MyTesting And Not Ern = qbErrCommErr Then
            If Ern = qbErrNotInVer Then
                Resume Next
            End If
            Stop
            Exit Function
            Resume
        End If

        Select Case Ern
            Case qbErrNotInVer
                Resume Next
            Case qbErrCommErr
                fnDebug("Item Query Problem Comm with QuickBooks " & vbCrLf & Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
                fnDebug(RequestMsgSetD.ToXMLString, 5, False, True, True, False, False, False, 2000000, 0, "")
                If ResponseMsgSetD Is Nothing Then
                    fnDebug("ResponseMsgSetD is nothing", 5, False, True, True, False, False, False, 2000000, 0, "")
                Else
                    fnDebug(ResponseMsgSetD.ToXMLString, 5, False, True, True, False, False, False, 2000000, 0, "")
                End If
        End Select

        fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
        DoErrorsNoReturn(Msg, "INFO" & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)

        ' After an error, the function returns whether any items were collected before it
        ' happened.
        Return HasData
    End Function


    ''' <summary>
    ''' Runs only when QBCountry is "US", and asks only for active sales-tax items. Each returned
    ''' item object is added to pCol when pCol is not Nothing. SalesTaxItemsAR, Exclude,
    ''' ItemsTaxNamesAllAR and SalesTaxNdx are reset here but not filled.
    ''' </summary>
    Function ItemSalesTaxQuerySub(ByRef pCol As Object) As Boolean
        Dim I As Integer
        Dim Exclude() As Object

        Dim X As Object
        Dim NDX As Object
        Dim HasData As Boolean

        On Error GoTo L1
        ReDim SalesTaxItemsAR(I)
        ReDim Exclude(I) 'ex't list
        ReDim ItemsTaxNamesAllAR(I)
        SalesTaxNdx = 0
        If Not IsNothing(pCol) Then CollectionClear(pCol, "")
        If Not QBCountry = "US" Then Exit Function
        QBOpen("", ENOpenMode.omDontCare, "", False, "")

        RequestMsgSet.ClearRequests()

        ' Continue-on-error has no further effect here, because only one request is sent.
        RequestMsgSet.Attributes.OnError = ENRqOnError.roeContinue

        ItemSalesTaxQuery = RequestMsgSet.AppendItemSalesTaxQueryRq

        ItemSalesTaxQuery.ORListQueryWithOwnerIDAndClass.ListWithClassFilter.ActiveStatus.SetValue(ENActiveStatus.asActiveOnly)

        ResponseMsgSet = QBSessionManager.DoRequests(RequestMsgSet)
        Response = ResponseMsgSet.ResponseList.GetAt(0)

        StatusCode = Response.StatusCode
        StatusMessage = Response.StatusMessage
        StatusSeverity = Response.StatusSeverity
        Msg = "Status: " &
              "Code = " & CStr(StatusCode) & ", " &
              "Message = " & StatusMessage & ", " &
              "Severity = " & StatusSeverity & vbCrLf

        ItemSalesTaxRetList = Response.Detail
        ResponseType = Response.Type.GetValue()

        ' On QuickBooks Online, status 1030 leaves the function with its arrays and pCol empty.
        If DoingQBOE And StatusCode = 1030 Then Exit Function
        If ItemSalesTaxRetList Is Nothing Then Exit Function


        NDX = ItemSalesTaxRetList.Count
        I = NDX
        ' The arrays are resized to Count+1 slots and SalesTaxNdx is reset to 0, ready for code
        ' elsewhere to fill them.
        ReDim SalesTaxItemsAR(I)
        ReDim Exclude(I) 'ex't list
        ReDim ItemsTaxNamesAllAR(I)
        SalesTaxNdx = 0
        If Not ItemSalesTaxRetList Is Nothing Then
            For X = 0 To ItemSalesTaxRetList.Count - 1
                ItemSalesTaxRet = ItemSalesTaxRetList.GetAt(X)
                If Not IsNothing(pCol) Then
                    pCol.Add(ItemSalesTaxRet)
                End If
            Next
        End If
        Return HasData
' qbErrNotInVer skips the failing statement. While MyTesting is on, other errors break into the
' debugger and retry the line.
L1:


        Ern = Err.Number
        Erd = Err.Description
        Msg = "Item Sales Tax err=" & Ern & " " & Erd
        If Err.Number = qbErrNotInVer Then
            Resume Next
        End If

        If MyTesting Then
            Stop
            Resume
        End If
        Msg = "Error occurred " & vbCrLf & Msg
        ' Other errors are shown through DoErrorsNoReturn, and the function then exits.
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab _
                & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        Exit Function

    End Function

End Module
