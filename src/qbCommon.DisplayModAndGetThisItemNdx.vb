Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility

Partial Module qbCommon

    ' TYPE OF VARIABLES STORED IN ARRAY ZERO UNUSED - USE NDX

    'Modified on 06/08/2015 - v.2.0.0.20
    ' The above statement initializes the constant to a DIFFERENT VALUE from the base code _
    'When built on 05/08/2015 and run it paused processing after getting a ThisItem call with name= sub item and parent.

    ''' <summary>
    ''' Returns True if any response has status 0; an empty pListID returns False without sending a
    ''' request.
    ''' </summary>
    Function ListDisplayModSub(ByRef pListID As String, ByRef pType As Object, Optional ByRef pReqMsgSet As String = "", Optional ByRef pResMsgSet As String = "") As Boolean
        'returns True or False

        'at ver 2.0.0.21 fixed error handling when there is more that one response in response set.

        On Error GoTo ErrHandler

        Dim i As Object
        ' NOTE : Dont use pRes and pReq for coding. Use RequestMsgSet and ResponseMsgSet

        Dim ListDisplayModRq As Interop.QBFC16.IListDisplayMod
        Dim RequestMsgSet As Interop.QBFC16.IMsgSetRequest
        RequestMsgSet = RequestMsgSetX
        If Len(pReqMsgSet) > 0 Then
            RequestMsgSet = CObj(pReqMsgSet)
        End If
        Dim ResponseMsgSet As Interop.QBFC16.IMsgSetResponse
        ResponseMsgSet = qbCommon.ResponseMsgSet
        If Len(pResMsgSet) > 0 Then
            ResponseMsgSet = CObj(pResMsgSet)
        End If

        If pListID = "" Then
            Exit Function
        End If

        ListDisplayModSub = False
        ' The request set is shared, so old requests are cleared first or they would be sent again
        ' with this one.
        RequestMsgSet.ClearRequests()
        ' roeContinue lets QuickBooks carry on after a failed request, so failures show up only as
        ' a status in the response list.
        RequestMsgSet.Attributes.OnError = Interop.QBFC16.ENRqOnError.roeContinue

        ListDisplayModRq = RequestMsgSet.AppendListDisplayModRq
        ListDisplayModRq.ListDisplayModType.SetValue(pType)
        ListDisplayModRq.ListID.SetValue(pListID)

        ' This assigns the local ResponseMsgSet, which shadows the module field;
        ' qbCommon.ResponseMsgSet keeps its old value.
        ResponseMsgSet = QBSessionManager.DoRequests(RequestMsgSet)

        For i = 0 To ResponseMsgSet.ResponseList.Count - 1
            Response = ResponseMsgSet.ResponseList.GetAt(0)
            If Response.StatusCode <> 0 Then
                Msg = "List Display Mod sub failed - " & Response.StatusCode & " " & Response.StatusMessage
                ' Only the message text changes with the status; every nonzero status is still
                ' logged and shown to the user for a Yes/No choice.
                If Response.StatusCode = 3110 Then
                    Msg = "List Display Failed - This function may not be supported by your version of QuickBooks" & vbCrLf & Msg
                ElseIf Response.StatusCode = 3120 And InStr(Response.StatusMessage, "cannot be found") > 0 Then
                    Msg = "List Display Failed - This list item may have been deleted " & vbCrLf & Msg
                End If
                ' errors if name of AR has a Apostrophe (')
                fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
                fnDebug(ResponseMsgSet.ToXMLString(), 5, False, True, True, False, False, False, 2000000, 0, "")
                fnDebug(ResponseMsgSet.ToXMLString(), 5, False, True, True, False, False, False, 2000000, 0, "")
                DoErrorsNoReturn(Msg, "WARNING" & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
            Else
                ListDisplayModSub = True
            End If
        Next

        ' Clearing afterwards stops this request from riding along in the next DoRequests call on
        ' the shared set.
        RequestMsgSet.ClearRequests()

        Exit Function

ErrHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "List Display Mod sub Err " & Ern & " " & Erd

        ' From here an error in the reporting code goes to the caller instead of re-entering
        ' ErrHandler.
        On Error GoTo 0

        ' In testing the debugger stops and Resume retries the statement that failed.
        If MyTesting Then Stop : Resume

        fnDebug("List Display Mod sub Err " & Ern & " " & Erd, 5, False, True, True, False, False, False, 2000000, 0, "")
        If MyTesting Then Stop : Resume
        DoErrorsNoReturn(Msg, "WARNING" & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)

        Exit Function
    End Function

    ''' <summary>
    ''' Returns True if any response has status 0; pOutReason carries the failure text, or "" on
    ''' success.
    ''' </summary>
    Function TxnDisplayModSub(ByRef pTxnID As String, ByRef pType As Object, Optional ByRef pReqMsgSet As String = "", _
                                Optional ByRef pResMsgSet As String = "", Optional ByRef pOutReason As String = "") As Boolean
        'was AddTxnSub
        ' Only call for existing transactions - check if not then add
        'returns True or False
        Dim i As Integer

        Dim RequestMsgSet As Interop.QBFC16.IMsgSetRequest
        Dim ResponseMsgSet As Interop.QBFC16.IMsgSetResponse

        ' Reset first so a caller never reads a reason left over from an earlier call.
        pOutReason = ""

        Try
            'NOTE : Dont use pRes and pReq for coding. Use RequestMsgSet and ResponseMsgSet

            RequestMsgSet = RequestMsgSetX
            If Len(pReqMsgSet) > 0 Then
                RequestMsgSet = CObj(pReqMsgSet)
            End If
            ResponseMsgSet = qbCommon.ResponseMsgSet
            If Len(pResMsgSet) > 0 Then
                ResponseMsgSet = CObj(pResMsgSet)
            End If
            RequestMsgSet.ClearRequests()
            RequestMsgSet.Attributes.OnError = Interop.QBFC16.ENRqOnError.roeContinue

            Dim TxnDisplayModRq As Interop.QBFC16.ITxnDisplayMod
            TxnDisplayModRq = RequestMsgSet.AppendTxnDisplayModRq

            TxnDisplayModRq.TxnDisplayModType.SetValue(pType)
            TxnDisplayModRq.TxnID.SetValue(pTxnID)

            ResponseMsgSet = QBSessionManager.DoRequests(RequestMsgSet)

            For i = 0 To ResponseMsgSet.ResponseList.Count - 1
                Response = ResponseMsgSet.ResponseList.GetAt(0)
                If Response.StatusCode <> 0 Then
                    pOutReason = "Txn Display Mod failed " & Response.StatusCode & " " & Response.StatusMessage
                    If Response.StatusCode = 3110 Then
                        pOutReason = "Txn Display Mod failed - the function may not be supported by this version of QuickBooks" & vbCrLf & pOutReason
                    ElseIf Response.StatusCode = 3120 And InStr(Response.StatusMessage, "cannot be found") > 0 Then
                        pOutReason = "Txn Display Mod failed - the transaction may have been deleted" & vbCrLf & pOutReason
                    End If
                    fnDebug(pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
                    fnDebug(ResponseMsgSet.ToXMLString(), 5, False, True, True, False, False, False, 2000000, 0, "")
                    fnDebug(ResponseMsgSet.ToXMLString(), 5, False, True, True, False, False, False, 2000000, 0, "")
                    DoErrorsNoReturn(pOutReason, "ERROR" & vbTab & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)

                Else
                    TxnDisplayModSub = True
                End If
            Next
        Catch ex As Exception
            pOutReason = "Txn Display Mod sub Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then pOutReason += " " & ex.InnerException.Message
            If ex.StackTrace IsNot Nothing Then pOutReason += " " & ex.StackTrace.ToString()
            If MyTesting Then Stop
            DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)

        End Try

        ' Runs after both success and a caught exception, so the shared request set is emptied
        ' either way.
        RequestMsgSet.ClearRequests()
    End Function

    ''' <summary>
    ''' Returns an index into the ItemX arrays: -333 when neither name nor ListID is given,
    ''' ThisItemNdxNotInQB when the query fails, otherwise the cached or newly added slot.
    ''' </summary>
    Function GetThisItemNdx(ByVal pName As String, Optional ByVal pListID As String = "", Optional ByVal pDoItemQuery As Boolean = True, _
            Optional ByVal pDoItemQueryIfNotInArray As Boolean = True, Optional ByRef pOutOrItem As Interop.QBFC16.IORItemRet = Nothing, _
            Optional ByVal pMatchSubItems As Boolean = False, Optional ByRef pOutItemFN As String = "", Optional ByVal pDoAddToCol As Boolean = True, Optional ByRef pCol As Collection = Nothing, Optional ByRef pOutReason As String = "") As Integer
        ' Get from QB if necessary
        ' returns ItemXNdx to entry
        'NOTE requires form to embed and retn FullName (uppercase) - (now Name not FullName)
        'can't use TypeANdX as need all itemX's so we can assign the parent and return the assigned to array

        Dim TypeANdX As Integer
        Dim EditSequence As Object
        Dim OrItem As Interop.QBFC16.ENORItemRet
        Dim ORItem0 As String
        Dim LocItemNo As String

        Dim i As Integer

        ' These statics hold the previous call's key and result, so a repeat lookup can skip the
        ' search.
        Static lName As String = ""
        Static lListID As String = ""
        Static lTypeANdX As Integer = -9928

        On Error GoTo ErrHandler
        Dim LocFN As String
        Dim PTypeAndX As Integer


        GetThisItemNdx = -333
        retB = 0
        pOutReason = ""
        pOutItemFN = ""
        ' GetThisItemNdx Is ONLY called by set PRF Cls item names/add/err/update
        ' - so shd be ok to use NAME ?? 
        If Not pDoItemQuery Then
            ' AndAlso binds tighter than OrElse: a repeated non-empty ListID returns the
            ' remembered result alone, even a negative one; a repeated name also needs lTypeANdX >
            ' -1.
            If lTypeANdX > -1 AndAlso pName = lName AndAlso pName <> "" OrElse (pListID = lListID AndAlso pListID <> "") Then
                GetThisItemNdx = lTypeANdX
                GoTo ExitSubNotFunction 'We have already searched for this one
            End If
        End If


        If pName = "" AndAlso pListID = "" Then
            pOutReason = "No item "
        Else


            ' Name Should Be Uppercase On First Call EitherWay
            LocFN = UCase(pName)
            GetThisItemNdx = -2199
            ' lets check the array for a previous entry
            TypeANdX = -3

            If pListID <> "" Then
                ' An exact ListID hit returns at once, without any QB query, even when
                ' pDoItemQuery is True.
                TypeANdX = Array.IndexOf(ItemXListIDAR, pListID)
            End If

            If TypeANdX < 0 Then
                ' IndexOf is an exact, case-sensitive match and only sets where the
                ' case-insensitive scan starts; e.g. "Widget" at slot 5 and "WIDGET" passed gives
                ' -1, so the scan runs from 0 and finds 5.
                TypeANdX = Array.IndexOf(ItemXFNAR, pName)
            Else
                GetThisItemNdx = TypeANdX
                GoTo ExitSubNotFunction
            End If

            If TypeANdX < 0 Then
                TypeANdX = 0
            End If
            For i = TypeANdX To ItemXndx - 1
                If LocFN = UCase(ItemXFNAR(i)) Then
                    ' Added/changed in 2.0.0.5
                    pOutItemFN = ItemXFNAR(i)
                    ' pName is ByVal; it takes the cached spelling so the query and the remembered
                    ' lName use the stored full name.
                    pName = ItemXFNAR(i)
                    GetThisItemNdx = i
                    If Not pDoItemQuery Then
                        ' Do Item Query IF Not In the Array
                        i = i
                        Exit For
                    Else
                        Exit For
                    End If
                End If
            Next i
            If i = ItemXndx Then
                ' ITEM not found - dev only
                ' If the name is not found it may not yet be added
                i = i
            End If

            ' When adding is wanted and no collection is passed, ItemCollection is the default.
            If pDoAddToCol AndAlso pCol Is Nothing Then
                pCol = ItemCollection
            End If


            ' With pDoItemQuery False a query runs only for a named item that was not found in the
            ' arrays.
            If pDoItemQuery OrElse (pDoItemQueryIfNotInArray AndAlso GetThisItemNdx < 0 AndAlso pName <> "") Then
                ' Get Item from QuickBooks
                ORItem0 = Item
                If Not ItemQuerySub(pName, "", "", "", "", "", Nothing, EditSequence, OrItem, pOutOrItem, pListID, False, "", "", "", "", True, 100, pCol, pDoAddToCol, False, False, pMatchSubItems, pOutItemFN, pOutReason) Then
                    Item = ORItem0
                    Msg = Msg & "Item " & LocItemNo & " Not found GetThisItemXNdx for " & pName & vbCrLf
                    GetThisItemNdx = ThisItemNdxNotInQB 'Was -172

                Else
                    Item = ORItem0
                    ' NOT in Array
                    ' AND New Item in Qb but not in local array
                    If GetThisItemNdx < 0 Then

                        B = AddItemToARandCollection(pName, pOutOrItem, EditSequence, OrItem, GetThisItemNdx, True, pCol, pOutReason)

                        ' If the index is still negative the new entry is taken to be the last
                        ' slot; e.g. ItemXndx = 12 returns 11.
                        If GetThisItemNdx > -1 Then
                            GoTo ExitSubNotFunction
                        Else  'so return -ve value when testing??
                            GetThisItemNdx = ItemXndx - 1
                        End If

                    Else
                        ' Refreshing the stored EditSequence of a cached item keeps later modify
                        ' requests on the current value.
                        If Not EditSequence Is Nothing Then
                            ItemXEditSequenceAR(GetThisItemNdx) = EditSequence.editsequence.GetValue
                        End If
                    End If
                End If
            Else
                ' 2cd time thru for same item?
            End If

        End If

ExitSubNotFunction:

        ' Failed lookups are remembered too, so the shortcut above can return a negative result.
        lName = pName
        lListID = pListID
        lTypeANdX = GetThisItemNdx

        fnDebug("Get This Item Ndx exit " & GetThisItemNdx & " " & pOutReason & " item=" & pName, 5, False, True, True, False, False, False, 2000000, 0, "") ' TOO MUCH Output??
        Exit Function
        ' END CHECKS CONFIRMS SD be ok

ErrHandler:

        Ern = Err.Number
        Erd = Err.Description
        Msg = "Get This Item Err=" & Ern & " " & Erd
        ' Other errors are reported and then Resume ExitSubNotFunction, so the statics are still
        ' updated.
        If Err.Number = qbErrNotInVer Then
            Resume Next
        End If

        If MyTesting Then Stop : Resume

        DoErrorsNoReturn(Msg, "INFO" & vbTab & InCnt & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)

        Resume ExitSubNotFunction

    End Function

    ''' <summary>
    ''' Returns an index into the ItemX arrays, or ThisItemNdxNotInQB when the QB query fails;
    ''' pOutItemName ends as the stored full name when an index is found.
    ''' </summary>
    Function GetThisItemNdxEInt(ByRef pItem As String, Optional ByRef pListID As String = "", Optional ByRef pDoItemQuery As Boolean = True _
            , Optional ByRef pOutItemRet As Object = Nothing, Optional ByRef pOutORItemRet As Interop.QBFC16.IORItemRet = Nothing, Optional ByRef pOutENORItemRet As Interop.QBFC16.ENORItemRet = 0 _
            , Optional ByRef pAddToCol As Boolean = False, Optional ByRef pCol As Collection = Nothing, Optional ByRef pOutQueryJustDoneBol As Boolean = False, _
            Optional ByRef pDoQueryIfNotRecent As Boolean = False, Optional ByRef pMatchSubItem As Boolean = True, Optional ByRef pOutItemName As String = "", _
            Optional ByRef pOffset As Short = -9, Optional ByVal pSize As String = "", Optional ByVal pAttribute As String = "", Optional ByRef pOutReason As String = "") As Integer
        ' DONT USE pOutItemName as get uppercase item
        ' Get from QB if necessary
        ' returns ItemXNdx to entry
        ' pOutItemOrItemRet if eType to "Item" else INT
        ' pDoQueryIfNotRecent used in CI cls to avoid multiple queries to QB for same combo

        Dim ItemRet As Object
        Dim ORItemRet As Interop.QBFC16.IORItemRet
        Dim ENORItemRet As Interop.QBFC16.ENORItemRet
        Dim LocOutQueryJustDoneBol As Boolean
        Dim LocItemNo As String
        Dim LocSubNamesAR() As String
        Dim LocSubFNsAR() As String

        Dim i As Integer
        Dim OK As Boolean
        Dim LItemXNDX As Integer
        Dim LOFN As String

        ' retB is checked after AddItemToARandCollection, so it is reset to stop an earlier value
        ' being read as a duplicate.
        retB = 0
        pOutReason = ""

        On Error GoTo ErrHandler
        WhereAT = "GTINdx Entry "
        GetThisItemNdxEInt = -333
        ' GetThisItemNdx Is ONLY called by set PRF Cls item names/add/err/update
        ' - so shd be ok to use NAME ?? 


        If pItem = "" And pListID = "" Then
            pOutReason = "No Item " & pItem & "/" & pListID
        Else
            ' Name Should Be Uppercase On First Call EitherWay
            Dim LocFN As String = UCase(pItem)
            Dim TypeANdX As Integer
            LItemXNDX = -2199

            On Error GoTo ErrHandler

            pOutItemName = pItem

            ' lets check the array for a previous entry
            TypeANdX = -992
            If pListID <> "" Then
                TypeANdX = Array.IndexOf(ItemXListIDAR, pListID)
            Else
                TypeANdX = Array.IndexOf(ItemXFNAR, pItem)
            End If
            If TypeANdX < 0 Then
                ' Option 16 also allows matching on the short names in ItemXNameAR.
                If FormMain.lstOptSettings.GetItemChecked(16) Then
                    TypeANdX = Array.IndexOf(ItemXNameAR, pItem)
                End If
            End If
            If TypeANdX > -1 Then
                GetThisItemNdxEInt = TypeANdX
                LItemXNDX = TypeANdX
            Else
                ' GetItemXNdx will look for the parent 
                LItemXNDX = -99
                TypeANdX = -99

            End If
            ' Cleared so a cache hit that skips the query does not hand back an item record from
            ' an earlier call.
            pOutORItemRet = Nothing
            If TypeANdX < 0 Then
                TypeANdX = Array.IndexOf(ItemXFNAR, pItem)
                If TypeANdX < 0 Then
                    TypeANdX = 0
                End If
                Dim LocMatchItemSubName As String
                For TypeANdX = TypeANdX To ItemXndx - 1
                    LocMatchItemSubName = ""
                    LOFN = UCase(ItemXFNAR(TypeANdX))
                    If FormMain.lstOptSettings.GetItemChecked(16) Then
                        If pMatchSubItem Then
                            LocMatchItemSubName = UCase(ItemXNameAR(TypeANdX))
                        End If
                    End If
                    ' Or, not OrElse: both sides are evaluated; the empty check stops an empty sub
                    ' name from matching an empty LocFN.
                    If LocFN = LOFN Or (LocFN = LocMatchItemSubName And LocMatchItemSubName <> "") Then
                        LItemXNDX = TypeANdX
                        GetThisItemNdxEInt = TypeANdX
                        Exit For
                    End If
                Next TypeANdX
            End If

            If LItemXNDX > -1 Then
                pOutENORItemRet = ItemXTypeAR(LItemXNDX)
                OK = ItemXConfirmedRecentAR(LItemXNDX)
                pOutItemName = ItemXFNAR(LItemXNDX)
                If Not pDoItemQuery Then
                    GoTo NormExit 'as we have already searched for this one
                End If
            End If

            GetThisItemNdxEInt = LItemXNDX
            LOFN = pOutItemName
            ' Stays -3 unless PV is 7 or higher, sub-item matching is asked for and the settings
            ' checkbox is ticked; (MatchCrit >= 0) is passed on as the flag for that mode.
            Dim MatchCrit As Interop.QBFC16.ENMatchCriterion = -3 'SET TRYING IDV THEN CONTAINS
            Dim LocGOFN As Integer = 0
            If pDoItemQuery OrElse (pDoQueryIfNotRecent AndAlso Not OK) Then
                ' Get Item from QuickBooks
                If thisPV >= 7 Then ' PV 7 Has ItemSubMatchNames
                    If pMatchSubItem Then
                        If frmSettingsBase.chkDontUseItemSubMatchLookup.Checked Then ' make true for no sub lookup
                            ' NO ! So USE TryIDVThenFullIf sub item name too ie Assembly:Assembly Table
                            MatchCrit = 2
                            ' Searches Match Item sub names /seems slow?
                        End If
                    End If
                End If

                ' Set before the query, so it stays True even when the query fails.
                pOutQueryJustDoneBol = True

                ' Cleared so the count logged below reflects only this query.
                CollectionClear(ItemSubNamesCollection, "")

                If Not ItemQuerySubEINT(LOFN, Interop.QBFC16.ENActiveStatus.asAll, "", "", "", "", "", Nothing, pListID, False, True, 100, "" _
                            , ItemRet, ORItemRet, ENORItemRet, False, "", "", ItemSubNamesCollection, True, "", "" _
                            , MatchCrit, True, -1, "", "", LocSubNamesAR, LocSubFNsAR, Nothing, -33, Nothing, Nothing _
                            , (MatchCrit >= 0), LocGOFN, False, False, pOutReason) Then
                    Msg = Msg & "Item " & LocItemNo & " Not found GetThisItemXNdx for " & pOutItemName & vbCrLf
                    GetThisItemNdxEInt = ThisItemNdxNotInQB 'Was -172
                Else
                    If MatchCrit >= 0 Then
                        If LocGOFN > 1 Then
                            fnDebug("Get This Item Ndx more than 1 found. Cnt=" & ItemSubNamesCollection.Count, 5, False, True, True, False, False, False, 2000000, 0, "")
                        End If
                    End If

                    pOutORItemRet = ORItemRet
                    pOutENORItemRet = ORItemRet.ortype

                    If LItemXNDX < 0 Then
                        B = AddItemToARandCollection(pOutItemName, ORItemRet, ItemRet, ENORItemRet, LItemXNDX, pAddToCol, pCol, "")

                        ' retB = 2 marks a name that duplicates an existing entry; the function
                        ' exits with the index it already has.
                        If Not B And retB = 2 Then
                            ' Dup name same as existing one
                            GoTo NormExit
                        End If

                        'Added code 07/02/2014 in 2.0.0.3
                        If LItemXNDX > -1 Then
                            GetThisItemNdxEInt = LItemXNDX
                        Else
                            GetThisItemNdxEInt = ItemXndx - 1
                        End If

                    Else
                        ' For an item already cached, its existing index is passed so that slot is
                        ' refreshed rather than a new one added.
                        If Not AddItemToAR(pOutItemName, ORItemRet, ItemRet, ENORItemRet, False, LItemXNDX, Nothing, pOutReason) Then
                            i = i
                        End If
                        GetThisItemNdxEInt = LItemXNDX
                    End If

                    ' Only a real slot is marked confirmed; a negative index would be out of
                    ' range.
                    If GetThisItemNdxEInt > -1 Then ' Can be -1 if no AddToArray for ReturnVal
                        ItemXConfirmedAR(GetThisItemNdxEInt) = True
                    End If
                    pOutItemRet = ItemRet

                End If

            End If

        End If

NormExit:

        ' Returns the cached full name, not the caller's spelling.
        If GetThisItemNdxEInt > -1 Then
            pOutItemName = ItemXFNAR(GetThisItemNdxEInt)
        End If
        WhereAT = "GTINdx Exit " & GetThisItemNdxEInt & " " & pOutReason & " Out Item Name=" & pOutItemName
        Exit Function
        ' END CHECKS CONFIRMS SD be ok

ErrHandler:

        Ern = Err.Number
        Erd = Err.Description
        Msg = "Get This ItemN dx Err=" & Ern & " " & Erd
        If Err.Number = qbErrNotInVer Then
            Resume Next
        End If

        If MyTesting Then Stop : Resume

        DoErrorsNoReturn(Msg, "INFO" & vbTab & InCnt & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)

        Resume NormExit

    End Function

End Module
