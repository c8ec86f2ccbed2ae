' Keeps a set of parallel module-level arrays, one slot per account, in step with a Collection of
' QBFC IAccountRet objects. CheckAccntBounds creates or grows all the arrays together.
' PopulateAccountARs rebuilds every slot from AccntCollection in collection order.
' AddAccountToARandCollection records a colon-separated account path at a slot and hands any
' account object to AddAccntToAR, which may place the object in a collection and then copies its
' fields into the slot. The shared cursors AccntNdx and ThisAccntNdx tie the three together, and
' WhereAT marks progress for the error handlers.
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports Microsoft.Office.Interop

Partial Module qbCommon

    ''' <summary>
    ''' Its upper bound is the one CheckAccntBounds tests to decide whether every parallel array
    ''' needs to grow.
    ''' </summary>
    Public AccntNameAR() As String

    ''' <summary>
    ''' The slot is pNdx when it is 0 or more, else the cursor AccntNdx. Without an account object
    ''' it returns True only if ThisAccntNdx was already 0 or more from earlier calls.
    ''' </summary>
    Public Function AddAccountToARandCollection(ByRef pAccount As String, Optional ByRef pObjRet As Object = Nothing,
             Optional ByRef pAccntType As Interop.QBFC16.ENAccountType = -3, Optional pNdx As Integer = -9999,
             Optional pAddToCol As Boolean = False, Optional ByRef pCol As Collection = Nothing,
             Optional ByRef pOutReason As String = "") As Boolean
        Dim lOR As Object, sMSg As String
        Dim bOK As Boolean, bX As Boolean


        Dim sMType As String = ""
        Dim sMT As String = ""

        On Error GoTo CATCH_EXCEPTION

        Dim lNdx As Integer = AccntNdx
        If pNdx > -1 Then lNdx = pNdx

        Dim sQBEditSeq As String, sQBListID As String
        sQBListID = ListID
        sQBEditSeq = EditSequence
        ' A margin of 30 past the target slot is passed as pVal. For example, with an upper bound
        ' of 2000 and lNdx 1975, iX is 2005, so the arrays are preserved and grown to 3005.
        Dim iX As Integer = lNdx + 30
        CheckAccntBounds(, , , iX)

        lOR = pObjRet
        WhereAT = "After Accounts"

        ' The last path segment becomes the short name. For example, "Expenses:Office:Supplies"
        ' gives sarCnt 2 and the name "Supplies", while the full path goes to AccntFNAR.
        sAR = Split(pAccount, ":")
        sarCnt = UBound(sAR)
        sMSg = pAccount : If sarCnt > -1 Then sMSg = sAR(sarCnt)

        AccntNameAR(lNdx) = sMSg
        AccntFNAR(lNdx) = pAccount

        If Not (lOR Is Nothing) Then
            ' AddAccntToAR reads ThisAccntNdx when its own pNdx is negative. Setting it to lNdx in
            ' the cursor case makes that call write the same slot written just above.
            ThisAccntNdx = lNdx - 1
            If pNdx < 0 Then ThisAccntNdx = lNdx : iX = iX
            ' bX records that the delegate call has run, so the block after End If does not call
            ' it a second time.
            bX = True
            bOK = AddAccntToAR(pAccount, lOR, pAccntType, pAddToCol, pNdx, pCol, pOutReason)
            If bOK = False Then iX = iX : GoTo EXITP

            WhereAT = "After Accounts 222"
            ' lOR is late-bound Object, so a missing Type property raises error 438, which the
            ' handler skips with Resume Next.
            sMSg = lOR.Type.GetAsString : sMT = lOR.Type.GetValue
            WhereAT = "After Accounts 222111"
            ' A negative type value is reported and the function leaves at once. bOK still holds
            ' the result of AddAccntToAR. Cancel (retB 2) differs only by setting the status
            ' label.
            If CDbl(sMT) < 0 Then
                Msg = "Process it - bad Orir Type=" & sMSg
                pOutReason = Msg : DoErrorsNoReturnStd(Msg, "ERROR", "YES to continue, NO to terminate, Cancel to cancel operation",
                MsgBoxStyle.YesNoCancel, 7)
                If retB = 2 Then
                    FormMain.lblMsg.Text = "Operation canceled (AITC 120)" : GoTo EXITP
                Else : GoTo EXITP
                End If
            End If

            WhereAT = "After Accounts 222112"
            ' A caller-supplied type (0 or more; the default is -3) overrides the type
            ' AddAccntToAR stored for this slot.
            If pAccntType > -1 Then
                AccntTypeAR(lNdx) = pAccntType
            ElseIf Not (pObjRet Is Nothing) Then
                AccntTypeAR(lNdx) = pObjRet.ortype.getvalue
            End If

            On Error GoTo CATCH_EXCEPTION

            WhereAT = "After Accounts 222113"

            ' Replaces the description AddAccntToAR derived with the module-level DescPurchase
            ' value.
            AccntDescAR(lNdx) = DescPurchase

            WhereAT = "After Accounts 222114"

        End If ' not lOR is nothing

        If ThisAccntNdx > -1 Then
            WhereAT = "after Accounts 222555"
            ' With an object, bX is already True, so this only reports success. Without one,
            ' success depends solely on ThisAccntNdx.
            If bX = False And Not (lOR Is Nothing) Then
                bOK = AddAccntToAR(pAccount, lOR, pAccntType, False)
            Else
                bOK = True
            End If
        End If

EXITP:
        fnDebug("Add Account To AR and Collection Exit " & bOK & " " & pOutReason & " Account=" & pAccount & " " & ThisAccntNdx)
        Return bOK

CATCH_EXCEPTION:

        Ern = Err.Number : Erd = Err.Description
        Msg = "Add Account To AR and Collection err=" & Ern & " " & Erd & " " & WhereAT
        ' Errors 438 and qbErrNotInVer skip the failing line, so properties an account type or
        ' version lacks do not abort the add.
        If Ern = 438 Or Ern = qbErrNotInVer Then Resume Next
        If MyTesting Then Stop : Resume
        DoErrorsNoReturnStd(Msg, "ERROR", "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7)
        Resume EXITP
    End Function

    ''' <summary>
    ''' Does two jobs when pAddToORCol is True: it puts the object into pCol, or into
    ''' AccntCollection when pCol is Nothing. It then copies the object's fields into one slot: pNdx
    ''' if 0 or more, else ThisAccntNdx if 0 or more, else AccntNdx.
    ''' </summary>
    Public Function AddAccntToAR(ByRef pAccnt As String, Optional ByRef pAccntObj As Interop.QBFC16.IAccountRet = Nothing,
                Optional ByRef pAccntType As Interop.QBFC16.ENAccountType = -3,
                Optional ByRef pAddToORCol As Boolean = False, Optional pNdx As Integer = -99999,
                Optional ByRef pCol As Collection = Nothing, Optional ByRef pOutReason As String = "") As Boolean

        Dim bOK As Boolean
        Dim lNdx As Integer, lC As Integer

        On Error GoTo CATCH_EXCEPTION

        retB = 0 : pOutReason = ""
        If pAccntObj Is Nothing Then If MyTesting Then Stop

        Dim sMSg As String, bRemove As Boolean

        WhereAT = "ACTAR, Enter "
        If pAddToORCol = True Then ' remove it, if the collection already exists, then re-add it at the end o the collection
            bRemove = False
            ' Collections are 1-based, so slot n is item n+1. For example, pNdx 3 with a count of
            ' 10 removes item 4. The count tested is always AccntCollection's, even when pCol is
            ' the one trimmed.
            If pNdx > -1 Then If Not (AccntCollection Is Nothing) Then If pNdx + 1 < AccntCollection.Count Then bRemove = True
            If bRemove Then
                If AccntCollection Is Nothing Then
                Else
                    If pCol Is Nothing Then
                        AccntCollection.Remove(pNdx + 1)
                    Else
                        pCol.Remove(pNdx + 1)
                    End If
                End If
            End If
            Dim sAccntName As String = ""
            ' With no AccntCollection, a missing pCol creates AccntCollection holding only this
            ' object. A supplied pCol is cleared and given only this object, and AccntCollection
            ' stays Nothing.
            If AccntCollection Is Nothing Then
                If pCol Is Nothing Then
                    AccntCollection = New Collection
                    AccntCollection.Add(pAccntObj)
                Else
                    CollectionClear(pCol)
                    If Not pAccntObj Is Nothing Then pCol.Add(pAccntObj)
                End If
            Else
                Dim f As String
                Dim cnt As Integer
                Dim collectionbeingworkedon As Collection
                If pCol Is Nothing Then
                    cnt = AccntCollection.Count : collectionbeingworkedon = AccntCollection
                Else
                    cnt = pCol.Count : collectionbeingworkedon = pCol
                End If

                ' The scan starts at the exact-match position of pAccnt in AccntFNAR, or at 0 when
                ' it is not found. The name comparison itself ignores case.
                Dim lStart As Integer = System.Array.IndexOf(AccntFNAR, pAccnt)
                If lStart < 0 Then lStart = 0
                For lC = lStart To cnt - 1
                    WhereAT = "AA2AR, 22222  " & lC
                    Dim fIRef As Interop.QBFC16.IAccountRet = CType(collectionbeingworkedon.Item(lC + 1), Interop.QBFC16.IAccountRet)
                    ' Errors while reading FullName are ignored, so f keeps whatever value it held
                    ' before.
                    On Error Resume Next
                    f = UCase(fIRef.FullName.GetValue())
                    If f = UCase(pAccnt) Then

                        If Not (AccntCollection Is Nothing) Then
                            ' A match at lC above 0 is replaced in place. For example, with 5
                            ' items and lC 2, item 3 is removed, then the new object is inserted
                            ' before item 3. With lC 4, item 5 is removed and the new object is
                            ' appended. A match at lC 0 is only logged and left in place.
                            If lC > 0 Then
                                If lC <= collectionbeingworkedon.Count Then
                                    WhereAT = "AA2AR, 333333A " & lC
                                    collectionbeingworkedon.Remove(lC + 1)
                                    On Error GoTo CATCH_EXCEPTION
                                    WhereAT = "AA2AR, 333333B" & lC
                                    If lC + 1 > collectionbeingworkedon.Count Then
                                        collectionbeingworkedon.Add(pAccntObj)
                                    Else
                                        collectionbeingworkedon.Add(pAccntObj, , lC + 1)
                                    End If
                                    GoTo FINISH_THIS_OFF
                                End If
                            End If
                            sMSg = ""
                        Else
                            sMSg = " Accnt Coll is nothing"
                        End If
                        If Not (AccntCollection Is Nothing) Then
                            sMSg = " Accnt Col Cnt=" & AccntCollection.Count
                        End If
                        fnDebug("Add Accnt to AR invalid ***** " & f & " i=" & lC & sMSg)
                        GoTo FINISH_THIS_OFF
                    End If
                Next lC
                WhereAT = "AITAR, 444444  " & lC

                ' No match was found, so the object is appended. When pCol is used, a Nothing
                ' object is not added.
                If pCol Is Nothing Then
                    AccntCollection.Add(pAccntObj)
                Else
                    If Not pAccntObj Is Nothing Then pCol.Add(pAccntObj)
                End If

            End If
        End If 'pAddToORCol = True 

Finish_This_Off:
        On Error GoTo CATCH_EXCEPTION
        WhereAT = "AA2TAR, after Check Accnt XBounds  "

        If pNdx < 0 Then
            If ThisAccntNdx > -1 Then lNdx = ThisAccntNdx Else lNdx = AccntNdx
        Else : lNdx = pNdx
        End If

        ' Passing -33 makes the bounds check use AccntNdx rather than lNdx.
        CheckAccntBounds(, , , -33)

        ' This needs a non-Nothing pAccntObj; otherwise the handler takes over. An empty full name
        ' falls back to the short name.
        AccntNameAR(lNdx) = pAccntObj.Name.GetValue()
        AccntFNAR(lNdx) = pAccntObj.FullName.GetValue()
        If AccntFNAR(lNdx) = "" Then AccntFNAR(lNdx) = AccntNameAR(lNdx)
        AccntListIDAR(lNdx) = pAccntObj.ListID.GetValue()

        ' -99 remains only if no type is supplied and no object is present.
        AccntTypeAR(lNdx) = -99
        If pAccntType > -1 Then
            AccntTypeAR(lNdx) = pAccntType
        Else
            If Not (pAccntObj Is Nothing) Then
                AccntTypeAR(lNdx) = pAccntObj.AccountType.GetValue()
            End If
        End If
        AccntEditSequenceAR(lNdx) = pAccntObj.EditSequence.GetValue()

        AccntDescAR(lNdx) = ""

        If pAccntType < 0 Then AccntTypeAR(lNdx) = pAccntObj.AccountType.GetValue()
        ' Three description sources are tried through late binding. Each one that fails with 438
        ' is skipped, so the last readable one wins, and the description stays "" if none is
        ' readable.
        AccntDescAR(lNdx) = CObj(pAccntObj).SalesDesc.getValue()
        AccntDescAR(lNdx) = CObj(pAccntObj).ORSalesPurchase.SalesAndPurchase.SalesDesc.getValue
        AccntDescAR(lNdx) = CObj(pAccntObj).ORSalesPurchase.SalesOrPurchase.Desc.getValue

        ' AccntNdx ends at least one past the slot just written. For example, writing slot 7 sets
        ' ThisAccntNdx to 7 and AccntNdx to 8.
        If pNdx < 0 Then
            If ThisAccntNdx < 0 Then
                ThisAccntNdx = lNdx
                lNdx += 1
                AccntNdx = lNdx
            Else
                ThisAccntNdx = lNdx
                AccntNdx = lNdx + 1
            End If
        Else
            ' An explicit index only moves AccntNdx forward. For example, pNdx 3 with AccntNdx 10
            ' leaves it at 10, while pNdx 12 sets it to 13.
            If lNdx + 1 > AccntNdx Then AccntNdx = lNdx + 1
            ThisAccntNdx = pNdx
        End If

Finish_It_UP:
        WhereAT = "ACTAR, fall thru   "
        bOK = True

EXITP:
        fnDebug("Add Accnt To AR Exit " & bOK & " " & pOutReason)
        WhereAT = "AA2AR, exit   "

        Return bOK

CATCH_EXCEPTION:

        Ern = Err.Number : Erd = Err.Description
        pOutReason = "Add Accnt to AR err=" & Ern & " " & Erd & " " & WhereAT
        ' Unlike AddAccountToARandCollection, the testing stop comes before the 438 and
        ' qbErrNotInVer skip. bOK stays False on this exit path because it is set only at
        ' Finish_It_UP.
        If MyTesting Then Stop : Resume
        If Ern = 438 Or Ern = qbErrNotInVer Then Resume Next
        pOutReason = "Error occurred attempting to add an Accnt" & vbCrLf & pOutReason
        DoErrorsNoReturnStd(pOutReason, "CRITICAL" & vbTab & pOutReason, "YES to continue, NO to terminate",
                         MsgBoxStyle.YesNo, 7)
        Resume EXITP

    End Function

    ''' <summary>
    ''' Rebuilds every slot from AccntCollection. The arrays are reallocated with an upper bound
    ''' equal to the collection count, and AccntNdx is reset to 0. For example, receivable, bank and
    ''' payable accounts end with AccntNdx 3, AccntARNdx 1 and AccntAPNdx 1.
    ''' </summary>
    Public Sub PopulateAccountARs(Optional ByRef pOutReason As String = "")
        Dim bOK As Boolean = Nothing


        On Error GoTo CATCH_EXCEPTION

        If AccntCollection Is Nothing Then pOutReason = "Accnt Collection is nothing " : GoTo EXITP

        CheckAccntBounds(True, AccntCollection.Count)

        ' The receivable and payable lists are filled compactly with their own counters, apart
        ' from AccntNdx.
        AccntARNdx = 0 : AccntAPNdx = 0

        For Each AccountRet In AccntCollection  ' Loop through the collection of AccountRet objects.

            AccntListIDAR(AccntNdx) = AccountRet.ListID.GetValue()
            AccntEditSequenceAR(AccntNdx) = AccountRet.EditSequence.GetValue()
            AccntNameAR(AccntNdx) = AccountRet.Name.GetValue()
            AccntFNAR(AccntNdx) = AccountRet.FullName.GetValue()
            AccntTypeAR(AccntNdx) = AccountRet.AccountType.GetValue()

            QBGetVal(AccountRet.AccountNumber, AccntNoAR(AccntNdx))

                ' Every slot filled from the collection is marked confirmed.
                AccntConfirmedAR(AccntNdx) = True
                If AccntTypeAR(AccntNdx) = Interop.QBFC16.ENAccountType.atAccountsReceivable Then
                    AccntARAR(AccntARNdx) = AccntFNAR(AccntNdx) : AccntARNdx += 1
                ElseIf AccntTypeAR(AccntNdx) = Interop.QBFC16.ENAccountType.atAccountsPayable Then
                    AccntAPAR(AccntAPNdx) = AccntFNAR(AccntNdx) : AccntAPNdx += 1
                End If
                AccntNdx += 1
        Next

EXITP:
        fnDebug("Populate Account ARs Exit " & bOK & " " & pOutReason)
        Exit Sub

CATCH_EXCEPTION:

        Ern = Err.Number : Erd = Err.Description
        pOutReason = "Add Accnt to AR err=" & Ern & " " & Erd & " " & WhereAT
        If MyTesting Then Stop : Resume
        If Ern = 438 Or Ern = qbErrNotInVer Then Resume Next
        pOutReason = "Error occurred attempting to add an Accnt" & vbCrLf & pOutReason
        DoErrorsNoReturnStd(pOutReason, "CRITICAL" & vbTab & pOutReason, "YES to continue, NO to terminate",
                         MsgBoxStyle.YesNo, 7)
        Resume EXITP

    End Sub

    ''' <summary>
    ''' Keeps all eleven account arrays at one size. pNew, or arrays not yet created, discards their
    ''' contents, allocates pInitVal (default 2000) as the upper bound and resets AccntNdx.
    ''' Otherwise, once the target index reaches the upper bound, it preserves and grows to index
    ''' plus pIncrVal. For example, index 2000 against an upper bound of 2000 grows to 3000.
    ''' </summary>
    Public Function CheckAccntBounds(Optional ByRef pNew As Boolean = False, Optional ByRef pInitVal As Integer = 2000,
        Optional ByRef pIncrVal As Integer = 1000, Optional ByRef pVal As Integer = -33) As Boolean
        Dim bOK As Boolean

        On Error GoTo CATCH_EXCEPTION
        Dim lNdx As Integer = AccntNdx
        ' A pVal of 0 or below falls back to AccntNdx as the target index.
        If pVal > -1 Then
            If Not pVal = 0 Then lNdx = pVal
        End If
        Dim lNBVal As Integer
        ' The empty branches only route. A target index below the upper bound needs no change and
        ' skips straight to success.
        If pNew = True Then
        ElseIf AccntNameAR Is Nothing Then
        ElseIf lNdx < UBound(AccntNameAR) Then
            GoTo Finish_It_UP
        Else
        End If
        If pNew = True Or AccntNameAR Is Nothing Then
            AccntNdx = 0 : lNBVal = pInitVal
            ReDim AccntNameAR(lNBVal), AccntFNAR(lNBVal), AccntTypeAR(lNBVal), AccntARAR(lNBVal),
                AccntAPAR(lNBVal), AccntBanksAR(lNBVal),
                AccntListIDAR(lNBVal), AccntEditSequenceAR(lNBVal),
                AccntConfirmedAR(lNBVal), AccntNoAR(lNBVal), AccntDescAR(lNBVal)
            AccntNdx = 0
        ElseIf lNdx >= UBound(AccntNameAR) Then
            lNBVal = lNdx + pIncrVal
            ReDim Preserve AccntNameAR(lNBVal), AccntFNAR(lNBVal), AccntTypeAR(lNBVal), AccntARAR(lNBVal),
                AccntAPAR(lNBVal), AccntBanksAR(lNBVal),
                AccntListIDAR(lNBVal), AccntEditSequenceAR(lNBVal),
                AccntConfirmedAR(lNBVal), AccntNoAR(lNBVal), AccntDescAR(lNBVal)
        End If

Finish_It_UP:
        bOK = True
EXITP:
        Return bOK

CATCH_EXCEPTION:

        Ern = Err.Number : Erd = Err.Description
        Msg = "Check Accnt Bounds Err=" & Ern & " " & Erd
        If MyTesting Then Stop : Resume
        ' Any error returns False after the dialog.
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & vbTab & vbTab & Msg, _
                      "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7)
        Resume EXITP
    End Function

End Module
