' Queries inventory item sites from QuickBooks through QBFC, and adds accounts after first
' creating any missing parent accounts. ItemSitesQuerySub builds one request on the shared
' RequestMsgSet. It sends that request once, or repeatedly through an iterator, and gathers the
' returned sites into the caller's collection. AddTheAccount adjusts the name and type from the
' main form's account type and master boxes, then calls AccountAddSub. AccountAddSub recurses up
' the colon-separated name to add absent ancestors before sending its own add on RequestMsgSetA,
' and leaves the added record in the shared AccountRet, which AddTheAccount then hands to
' AddAccountToARandCollection.
Imports Microsoft.VisualBasic.Compatibility

Partial Module qbCommon



    ''' <summary>
    ''' Returns noErrB, which becomes True only once at least one site has been read. An unsupported
    ''' QuickBooks, an empty result or an error caught by PROC_ERR before any site arrived all give
    ''' False.
    ''' </summary>
    Public Function ItemSitesQuerySub(Optional ByVal pItem As String = "",
                              Optional ByVal pListID As String = "",
                              Optional ByRef pCol As Collection = Nothing,
                              Optional ByVal pFNAR() As String = Nothing,
                              Optional ByVal pActive As Interop.QBFC16.ENActiveStatus = Interop.QBFC16.ENActiveStatus.asAll,
                              Optional ByVal pNameAR() As String = Nothing,
                              Optional ByVal pSiteName As String = "",
                              Optional ByVal pMaxCntInt As Int32 = 0,
                              Optional ByVal pUseIteration As Boolean = True,
                              Optional ByVal pIterationMax As Int16 = 100,
                              Optional ByRef pOutReason As String = "") As Boolean

        On Error GoTo PROC_ERR

        retB = 0
        Dim Ndx As Integer ' 07/06/07
        Dim Idx As Integer
        Dim IteratorIDstr As String
        Dim RemainingCnt As Integer
        pOutReason = ""
        Dim DebugStr As String = "Item Sites Query Sub Entered " + pItem + "/" + pListID
        fnDebug(DebugStr)
        ' The caller's collection is emptied first, so sites from an earlier call never mix with
        ' this result.
        CollectionClear(pCol)


        ReDim pNameAR(0)
        ReDim pFNAR(0)
        QBOpen(, 2)

        Dim iterating As Boolean ' do we have to iterate
        Dim ThisDesc, ThisMeasure, ThisFN, ThisItem As String
        Dim cntA As Integer
        Dim noErrB As Boolean

        ' Exits before any request is built; noErrB is still False and pOutReason explains why.
        If Not (IsItemSitesSupported) Then
            pOutReason = "Item Sites not supported by QuickBooks"
            GoTo PROC_EXIT
        End If


        ' Iteration is used only when the caller allows it, the connection is not QBOE, and
        ' neither an item name nor a ListID narrows the query.
        If pUseIteration And Not (DoingQBOE) Then ' QBOE can not iterate itemSites
            If pItem = "" And pListID = "" Then
                iterating = True
            End If
        End If


        'ListID? == having trouble clearing items request
        RequestMsgSet.ClearRequests()
        ' The shared request set was cleared just before this, so this query is the only request
        ' sent in each pass.
        ItemSitesQuery = RequestMsgSet.AppendItemSitesQueryRq
        RequestMsgSet.Attributes.OnError = 0
        ItemSitesQuery.ActiveStatus.SetValue(pActive)
        ' The site name filter is handed to QBAddVal on every call, whether or not pSiteName is
        ' empty.
        QBAddVal(ItemSitesQuery.ORItemSitesQuery.ItemSitesFilter.ORItemSitesFilter.ItemSiteFilter.SiteFilter.ORSiteFilter.FullNameList, pSiteName, False)

        ' A ListID takes precedence; the item name filter is applied only when no ListID is given.
        If Len(pListID) > 0 Then
            ItemSitesQuery.ORItemSitesQuery.ListIDList.Add(pListID)
        ElseIf pItem <> "" Then
            QBAddVal(CObj(ItemSitesQuery.ORItemSitesQuery.ItemSitesFilter.ORItemSitesFilter.ItemSiteFilter).FullNameList, pItem, False)
        End If

        ' Ern is zeroed before starting the iterator, so a nonzero Ern afterwards turns iteration
        ' off and the query runs as a single request with no page size set.
        If iterating Then
            Ern = 0 ' do iterator called
            ItemSitesQuery.iterator.SetValue(Interop.QBFC16.ENiterator.itStart)
            If Ern = 0 Then
                If Ern = 0 Then
                    ItemSitesQuery.MaxReturned.SetValue(pIterationMax)
                End If
            Else
                iterating = False
            End If

        ElseIf pMaxCntInt > 0 Then
            ' The caller's cap applies only to a non-iterating query; iterating queries use
            ' pIterationMax as the page size instead.
            ItemSitesQuery.MaxReturned.SetValue(pMaxCntInt)
        End If

        IteratorIDstr = ""
        ' Seeding RemainingCnt with 1 guarantees at least one pass; a non-iterating pass leaves
        ' through the Exit Do below, whatever the count.
        RemainingCnt = 1
        Do While Not RemainingCnt = 0

            ResponseMsgSet = QBSessionManager.DoRequests(RequestMsgSet)

            ResponseList = ResponseMsgSet.ResponseList

            ' Responses with a nonzero status, no detail or another response type are skipped
            ' without any message.
            For Idx = 0 To ResponseList.Count - 1

                Response = ResponseList.GetAt(Idx)
                StatusCode = Response.StatusCode 'long
                StatusMessage = Response.StatusMessage 'message text
                StatusSeverity = Response.StatusSeverity 'Info, Warn, Error

                If Response.StatusCode = 0 Then

                    If Not (Response.Detail Is Nothing) Then
                        ResponseType = Response.Type.GetValue

                        If ResponseType = Interop.QBFC16.ENResponseType.rtItemSitesQueryRs Then

                            ItemSitesRetList = Response.Detail

                            ReDim pNameAR(ItemSitesRetList.Count)
                            ReDim pFNAR(ItemSitesRetList.Count)

                            For Ndx = 0 To ItemSitesRetList.Count - 1

                                ' cntA runs across all pages, so the progress text and the exit
                                ' log show the total, not the page size.
                                cntA = cntA + 1

                                ItemSitesRet = ItemSitesRetList.GetAt(Ndx)
                                ' Set per site, so any successfully read site makes the function
                                ' return True.
                                noErrB = True

                                QBGetVal(ItemSitesRet.AssemblyBuildPoint, ThisDesc)

                                QBGetVal(ItemSitesRet.QuantityOnHand, ThisMeasure)

                                QBGetVal(ItemSitesRet.ReorderLevel, ThisFN)

                                QBGetVal(ItemSitesRet.Type, ThisMeasure)

                                QBGetValFN(ItemSitesRet.InventorySiteRef, ThisDesc)

                                QBGetValFN(ItemSitesRet.ORItemAssemblyORInventory.ItemInventoryRef, ThisFN)

                                ' Sites are collected only for name or unfiltered queries, so a
                                ' ListID query can return True while leaving pCol empty.
                                If Len(pListID) = 0 Then
                                    pCol.Add(ItemSitesRet)
                                End If

                            Next

                        End If

                    End If

                End If

            Next

            ' The iterator ID and remaining count come from the last response in the list.
            ' Example: 250 sites with pIterationMax 100 give remaining counts 150, 50 and 0, so
            ' the loop runs three passes and cntA ends at 250.
            If iterating Then
                If Not DoingQBOE Then 'QBOE does not upport iteration
                    IteratorIDstr = Response.iteratorID
                    RemainingCnt = Response.iteratorRemainingCount
                Else ' do not iterator until the structure is fully developed
                    iterating = False
                End If ' DoingQBOE

                ' The same request object is switched to itContinue with the saved ID and resent
                ' on the next pass, which returns the following page.
                ItemSitesQuery.iterator.SetValue(Interop.QBFC16.ENiterator.itContinue)
                ItemSitesQuery.iteratorID.SetValue(IteratorIDstr)
                ItemSitesQuery.MaxReturned.SetValue(pIterationMax)

                If MainComplete = False Then
                    ' Errors while updating the splash label are ignored, so a missing or closed
                    ' form cannot abort the query.
                    On Error Resume Next
                    FormSplash.lblMsg.Text = "Getting Items Cnt=" & VB6.Format(cntA, FormatLarge) & ", togo=" & VB6.Format(RemainingCnt, FormatLarge) & " doing now Item=" & ThisItem
                    On Error GoTo PROC_ERR
                End If

            Else

                Exit Do
            End If
        Loop

PROC_EXIT:
        DebugStr = "Item Sites Query Exit " & noErrB & " " & pOutReason & " Cnt=" & cntA

        fnDebug(DebugStr)

        Return noErrB

PROC_ERR:
        Ern = Err.Number
        Erd = Err.Description

        Msg = "Item Sites Query Err= " & Ern & " " & Erd & " " & WhereAT ' 06/26/09
        ' In testing mode, Stop halts in the debugger and Resume re-runs the failing statement.
        If MyTesting Then Stop : Resume ' 06/26/09

        retB = False

        Msg = "the program had an error get the Inventory Sites from QuickBooks " + vbCrLf + Msg
        pOutReason = Msg

        DoErrorsNoReturn(Msg, "ERROR" + vbTab + vbTab + vbTab + Msg, "YES to continue, NO to terminate")

        ' Control returns to PROC_EXIT, which returns noErrB as it stood; sites gathered before
        ' the error remain in pCol.
        Resume PROC_EXIT   ' 08/27/07

    End Function

    ''' <summary>
    ''' The default pType of -78 marks "no type given"; any negative value is treated the same way
    ''' below.
    ''' </summary>
    Public Function AddTheAccount(pName As String,
                                  Optional pType As Interop.QBFC16.ENAccountType = -78,
                                  Optional pAccNum As String = "",
                                  Optional pDesc As String = "",
                                  Optional pBankNum As String = "",
                                  Optional pOBamount As String = "",
                                  Optional pParent As String = "",
                                  Optional pTypeStr As String = "",
                                  Optional ByRef pOutReason As String = "") As Boolean

        On Error GoTo PROC_ERR
        Dim resp As Boolean

        retB = 0
        pOutReason = ""
        Dim DebugStr As String = "Add the Account Entry " + pName + " Parent=" + pParent + " Num=" + pAccNum + " Desc=" + pDesc + pBankNum +
                                 " TypeStr=" + pTypeStr + " Type=" & pType
        fnDebug(DebugStr)


        Dim msgStr As String = ""
        ' The main form's account type and master settings apply only when thisPV is 8 or more.
        If thisPV >= 8 Then ' 01/18/10
            If aTransImporterM.FormMain.cboAccntType.Text <> "" Then  ' 06/11/10
                ' The chosen account type text, with its spaces removed, becomes the type string
                ' passed to AccountAddSub.
                msgStr = Replace(aTransImporterM.FormMain.cboAccntType.Text, " ", "")
            End If

            If aTransImporterM.FormMain.cboAccntMaster.Text <> "" Then  ' ccMaster 05/13/10 
                ' In lookup mode, MakeReplace maps the name through the expense account tables to
                ' a parent. Example: if it yields "Office", "Paper" becomes "Office:Paper".
                If aTransImporterM.FormMain.cboAccntMaster.Text = aTransImporterM.AccntMasterUseLookupCon Then ' Master = lookup is field"
                    Dim tmpStr As String = aTransImporterM.MakeReplace(pName, aTransImporterM.RepExpenseAccountFndAR, aTransImporterM.RepExpenseAccountAR, aTransImporterM.RepExpenseAccountNdx)
                    pName = tmpStr + ":" + pName

                Else ' 01/10/18      This should fix the ParentRef Problem.
                    ' With a fixed master, the B4DLM part of the master text, without spaces, is
                    ' prefixed. If that part is empty, ":Paper" is trimmed back to "Paper" so no
                    ' blank parent is created.
                    pName = Replace(B4DLM(aTransImporterM.FormMain.cboAccntMaster.Text), " ", "") + ":" + pName
                    If pName.StartsWith(":") Then
                        pName = Mid(pName, 2)
                    End If
                End If

            End If

        End If

        ' Bank is the fallback only when neither the form nor the caller supplied a type. Example:
        ' a call with no pType and an empty type box adds a Bank account.
        If msgStr = "" And pType < 0 Then           ' 06/11/10
            msgStr = "Bank"                         ' 06/11/10
            pType = Interop.QBFC16.ENAccountType.atBank ' 06/11/10
        End If

        ' pParent is not forwarded; the parent comes only from colons inside pName. AccountRet is
        ' read afterwards because AccountAddSub stores the added record there on success.
        If AccountAddSub(pName, pType, pAccNum, pDesc, pBankNum, pOBamount, , msgStr, pOutReason) Then ' 06/11/10
            resp = AddAccountToARandCollection(pName, AccountRet, , , True, AccntCollection, pOutReason)
        End If

PROC_EXIT:
        DebugStr = "Add the Account Exit " & resp & " " & pOutReason
        fnDebug(DebugStr)


        Return resp

PROC_ERR:
        Ern = Err.Number
        Erd = Err.Description

        Msg = "Add the Account Query " & Ern & " " & Erd & " " & WhereAT ' 06/26/09
        If MyTesting Then Stop : Resume ' 06/26/09

        retB = False

        Msg = "the program had an error get the Inventory Sites from QuickBooks " + vbCrLf + Msg
        pOutReason = Msg

        DoErrorsNoReturn(Msg, "ERROR" + vbTab + vbTab + vbTab + Msg, "YES to continue, NO to terminate")

        Resume PROC_EXIT   ' 08/27/07

    End Function

    ''' <summary>
    ''' Adds one account whose full name may contain colon-separated parents, recursively adding
    ''' each missing ancestor first. Returns True only when QuickBooks answers the final add with
    ''' status 0.
    ''' </summary>
    Function AccountAddSub(ByVal pName As String, ByVal pType As Interop.QBFC16.ENAccountType, Optional pAccNum As String = "", Optional pDesc As String = "",
                           Optional pBankNum As String = "", Optional pOBamount As String = "", Optional pParent As String = "",
                           Optional pTypeStr As String = "", Optional ByRef pOutReason As String = "") As Boolean ' 10/2/05
        On Error GoTo PROC_ERR

        ' Level is static, so it counts nesting depth across the recursive parent adds and appears
        ' in each debug line.
        Static Level As Integer

        Dim DebugStr As String
        Dim realAcctName As String
        Dim AcctTypeStr As String
        Dim ParentAcctType As Interop.QBFC16.ENAccountType
        Dim NewListID As String

        If Level < 0 Then GoTo PROC_EXIT

        Level = Level + 1

        Dim FullAcct As String
        AccountAddSub = False


        ' FullAcct is used for splitting and keeps any one-sided spaces around colons; pName drops
        ' those spaces and is used in messages.
        FullAcct = Replace(pName, " : ", ":") ' 07/30/09
        realAcctName = pName ' 06/28/06
        pName = Replace(Replace(pName, " :", ":"), ": ", ":") ' 06/12/06

        Dim AccountParentFN As String = "" ' full parent
        Dim ParentItem As String = pParent
        DoEvents()

        ' A pending stop is honoured before any work: retB is set to 2 and the function returns
        ' False.
        If bStop Then
            bStopIgnore = False
            retB = 2
            GoTo PROC_EXIT
        End If

        Dim FirstColonINT, Counter As Integer
        Dim AccountNameAB() As String
        Dim Top As Integer
        Dim AcctType As Interop.QBFC16.ENAccountType

        ' With no colon the account is top level; AcctType -3 marks a type that still has to be
        ' mapped from the string below.
        FirstColonINT = InStr(FullAcct, ":")        ' discover if there are multiple levels
        If FirstColonINT = 0 Then ' not having those sub parts we are going to add it
            If pTypeStr <> "" Then
                AcctTypeStr = pTypeStr
                AcctType = -3
            End If
        Else
            AccountParentFN = Left(FullAcct, FirstColonINT - 1)

            realAcctName = Trim(Mid(FullAcct, FirstColonINT + 1))

            ' Example: "Expenses:Office:Paper" gives Top 2, realAcctName "Paper" and parent
            ' "Expenses:Office".
            AccountNameAB = Split(FullAcct, ":")
            Top = UBound(AccountNameAB)

            AcctTypeStr = pTypeStr
            ' Missing parents are created as BANK unless the caller passed a type string.
            If AcctTypeStr = "" Then AcctTypeStr = "BANK"

            AcctType = -3

            If Top > 0 Then
                realAcctName = AccountNameAB(Top)
                ReDim Preserve AccountNameAB(Top - 1)
                ParentItem = Join(AccountNameAB, ":")
                AccountParentFN = ParentItem
            End If

            If AccountQuerySub(AccountParentFN, ,
                               "FullName,Name,Desc,AccountType,IsActive,ParentRef,ListID,EditSequence,AccountNumber,") = False Then


                ' The parent is added by a recursive call. Because the parent name still holds
                ' colons, that call adds its own missing ancestors first, so the chain is built
                ' from the top down; if it fails, this add is abandoned.
                ParentAcctType = AccountTypeFromStr(AcctTypeStr, pType)
                'Account Node not there, we have to add it
                If Not AccountAddSub(ParentItem, ParentAcctType, "", "", , , , AcctTypeStr, pOutReason) Then GoTo PROC_EXIT
            Else

                ' When the parent exists, the child takes the parent's type from the shared
                ' AccountRet, overriding any pType from the caller.
                AcctTypeStr = AccountRet.AccountType.GetAsString
                AcctTypeStr = UCase(AcctTypeStr)
                AcctType = AccountRet.AccountType.GetValue  ' in 2012 sdk  is get_AccountType().GetValue(); was   AccountRet.AccountType.GetValue
                ParentAcctType = AcctType
                pType = AcctType

            End If

        End If

        ' A non-negative pType wins; otherwise the -3 marker is replaced by mapping the type
        ' string.
        If pType > -1 Then
            AcctType = pType
        ElseIf AcctType < 0 Then
            AcctType = AccountTypeFromStr(AcctTypeStr, pType)
        End If
        QBOpen(, 2)

        RequestMsgSetA.ClearRequests()
        RequestMsgSetA.Attributes.OnError = 0
        AccountAdd = RequestMsgSetA.AppendAccountAddRq

        If 0 And AccntNameSplit <> "" And AccntNumberSplit <> "" Then ' 05/28/10
            AccountAdd.Name.SetValue(AccntNameSplit)
            QBSetVal(AccountAdd.AccountNumber, AccntNumberSplit)
        Else

            AccountAdd.Name.SetValue(realAcctName)
            QBSetVal(AccountAdd.AccountNumber, pAccNum)
        End If
        ' IsActive is set only for non-QBOE connections.
        If Not DoingQBOE Then
            AccountAdd.IsActive.SetValue(True)
        End If

        ' ParentRef is set only when the name had a colon, linking the new account under its full
        ' parent name.
        If Len(AccountParentFN) > 0 Then AccountAdd.ParentRef.FullName.SetValue(AccountParentFN) ' set the parent

        AccountAdd.AccountType.SetValue(AcctType)

        QBSetVal(AccountAdd.BankNumber, pBankNum)

        QBSetVal(AccountAdd.Desc, pDesc)

        QBSetVal(AccountAdd.OpenBalance, pOBamount)

        ' A stop is checked again just before sending, so a stop raised while parents were being
        ' added prevents this add.
        If bStop Then
            bStopIgnore = False
            GoTo PROC_EXIT
        End If

        ResponseMsgSetA = QBSessionManager.DoRequests(RequestMsgSetA)    ' 08/19/09

        For Counter = 0 To ResponseMsgSetA.ResponseList.Count - 1

            Response = ResponseMsgSetA.ResponseList.GetAt(Counter)

            Msg = "Acccount=" & pName & ", record # = " & InCntWorkingOn & vbCrLf & "Status: Code = " & Response.StatusCode & ", Message = " & Response.StatusMessage & ", Severity = " & Response.StatusSeverity & vbCrLf
            StatusCode = Response.StatusCode
            StatusMessage = Response.StatusMessage

            ' Codes 0, 1, 530 and qbErrAlreadyInList pass this test; any other code shows a dialog
            ' and logs the request and response XML.
            If Response.StatusCode > 1 AndAlso StatusCode <> 530 AndAlso Response.StatusCode <> qbErrAlreadyInList Then

                DoErrorsNoReturnCancel(Msg, Msg + vbTab + Msg,
    "YES to continue, NO to terminate, Cancel to cancel operation")
                pOutReason = Msg

                fnDebug("RequestMsgSet A " + RequestMsgSetA.ToXMLString)

                If ResponseMsgSetA Is Nothing Then
                    fnDebug("ResponseMsgSetA is nothing ")
                Else
                    fnDebug("ResponseMsgSetA " + ResponseMsgSetA.ToXMLString)
                End If

                fnDebug("RequestXML " + RequestMsgSetA.ToXMLString)

                ' retB 2 ends the response loop; any other value moves on to the next response.
                If retB = 2 Then
                    Exit For
                Else
                    Continue For
                End If
            End If

            ' Only status 0 counts as success. Codes 1, 530 and already-in-list raise no dialog
            ' but leave the result False.
            If StatusCode = 0 Then
                AccountAddSub = True ' 06/16/08

                ' Slot 19 of TheCountsAR is incremented once for each account actually added.
                TheCountsAR(19) = TheCountsAR(19) + 1 ' 01/20/06

                DebugStr = "Account Add Sub Exit " & AccountAddSub & " " & pOutReason & " Level=" & Level
                fnDebug(DebugStr)
            End If

        Next

PROC_EXIT:
        ' Level is decremented on every exit path and never goes below zero.
        If Level > 0 Then Level = Level - 1

        DebugStr = "Account Add Sub Exit " & AccountAddSub & " " & pOutReason & " Level=" & Level
        fnDebug(DebugStr)

        ' On success, the detail of the last processed Response is stored in the shared AccountRet
        ' for the caller, and its ListID is logged.
        If AccountAddSub Then ' now make item notes 06/19/09

            Dim AccountRetD As Interop.QBFC16.IAccountRet = Nothing

            If Response Is Nothing Then
                DebugStr = "Account Add Sub exiting - Response is nothing  "
                fnDebug(DebugStr)
                GoTo XP
            End If

            AccountRetD = Response.Detail : AccountRet = AccountRetD
            If AccountRetD Is Nothing Then
                DebugStr = "Account Add Sub - My Accnt Ret is nothing  "
                fnDebug(DebugStr)
                GoTo XP
            End If

            NewListID = AccountRetD.ListID.GetValue  ' 06/19/09

            ' The logged name is parent:name; for a top-level account the leading colon left by
            ' the empty parent is removed.
            Dim tmpstr As String = ParentItem + ":" + realAcctName
            If tmpstr.StartsWith(":") Then
                tmpstr = Mid(tmpstr, 2)
            End If
            CreditMemoFromIIFI.DoWriteLog(tmpstr, , "", , "Account", NewListID, , "Added")

XP:
        End If

        Return AccountAddSub


PROC_ERR:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Account Add Sub Err=" & Ern & " " & Erd
        ' In testing mode, the function stops in the debugger and then returns its current result
        ' without showing a dialog.
        If MyTesting Then Stop : Return AccountAddSub ' 12/10/05

        ' An error equal to qbErrNotInVer resumes at the next statement, so the add continues
        ' without the failing step.
        If Err.Number = qbErrNotInVer Then Resume Next ' 08/01/08

        Msg = "An internal error has prevented this account add from working " + Msg ' 06/25/09
        DoErrorsNoReturnCancel(Msg, "CRITICAL" + Msg, "YES to continue, NO to terminate, Cancel to cancel operation")

        If retB = 2 Then
            aTransImporterM.FormMain.lblMsg.Text = "Cancelled (AAS006117)" '07/22/08
        End If

        ' The depth counter restarts at zero after an error; the guard at PROC_EXIT keeps outer
        ' frames from driving it negative.
        Level = 0

        Resume PROC_EXIT   ' 08/27/07

    End Function

End Module
