' Both functions append one line to the QuickBooks credit memo add request held in module-level
' state (CreditMemoAdd, orCreditMemoLineAdd, CreditMemoLineAdd, CreditMemoLineGroupAdd). Each
' first checks the shared Doing flag and, when it is not "L", builds the credit memo header
' through CreditMemoAddSub before touching the line list. The new ORCreditMemoLineAdd is then
' filled as either an item group line or a regular item line through the QBSetVal helpers.
' Inventory site and quantity handling read ThisItemNdx and ItemXTypeAR, so the caller must have
' set them for the current item before calling. Errors caused by fields the QuickBooks version
' lacks resume at the next statement, so such fields are skipped and the rest of the line is still
' written.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Linq

Imports Interop.QBFC16
Imports Renci.SshNet
Imports Renci.SshNet.Common

Partial Module qbCommon


    ''' <summary>
    ''' Returns True once a line is appended. If header creation fails, it jumps to ExitFunction
    ''' with the result still False and pOutReason as CreditMemoAddSub left it.
    ''' </summary>
    Function CreditMemoLineAddSub(pName As String, Optional pNameListId As String = "", Optional ByRef pDate As String = "", Optional pItem As String = "", Optional pAmt As String = "", Optional pQty As String = "", Optional pAccnt As String = "", Optional pClass As String = "", Optional pClassListId As String = "", Optional pDesc As String = "", Optional pPrice As String = "", Optional pOutLineObj As Object = Nothing, Optional pDoTax As Boolean = True, Optional pTaxCode As String = "", Optional pServiceDate As String = "", Optional pGroup As Boolean = False, Optional pApplyToRefNo As String = "", Optional pApplyToTxnID As String = "", Optional pInventorySite As String = "", Optional pUOM As String = "", Optional pBlankLine As Boolean = False, Optional ByRef pMemo As String = "", Optional ByRef pMsg As String = "", Optional ByRef pFOB As String = "", Optional ByRef pRep As String = "", Optional pAllowBlankRefNO As Boolean = False, Optional pRefNo As String = "", Optional pPONum As String = "", Optional pPending As Boolean = False, Optional pShipMethod As String = "", Optional pTemplate As String = "", Optional pClassTrns As String = "", Optional pAccntTrns As String = "", Optional pToPrint As String = "", Optional pToEmail As String = "", Optional ByRef pOutReason As String = "") As Boolean

        On Error GoTo ErrorHandler
        retB = 0
        pOutReason = ""
        Dim s As String
        Dim lMsg As String
        Dim i As Integer

        ' Only Doing decides whether a header is built. After a successful build, Doing = "L"
        ' makes later calls append lines to the same CreditMemoAdd instead of starting a new memo.
        If CreditMemoAdd Is Nothing OrElse Doing <> "L" Then
            If Doing <> "L" Then

                If Not CreditMemoAddSub(pName, _
             pDate, pRefNo, pClassTrns, pAccntTrns, "", pToPrint, pToEmail, _
             pShipMethod, "", pPending, pTemplate, Nothing, Nothing, pPONum, "", _
             pMemo, pMsg, pFOB, pRep, pAllowBlankRefNO, pClassListId, _
         pNameListId, "", Nothing, pOutReason) Then GoTo ExitFunction
                Doing = "L"
            End If
        End If

        ' A blank line is a regular line whose only value is an empty description. pOutReason
        ' keeps "Blank line " on success.
        If pBlankLine Then
            pOutReason = "Blank line "

            orCreditMemoLineAdd = CreditMemoAdd.ORCreditMemoLineAddList.Append
            CreditMemoLineAdd = orCreditMemoLineAdd.CreditMemoLineAdd
            CreditMemoLineAdd.Desc.SetValue("")

            CreditMemoLineAddSub = True

        Else
            ' Unless option 33 in lstOptSettings is checked, price and amount are stored back as
            ' absolute values. For example, a price parsed as -12.5 becomes the string "12.5"
            ' before it is written.
            If Not FormMain.lstOptSettings.GetItemChecked(33) Then
                If pPrice <> "" Then pPrice = Math.Abs(ValDecSymFun(pPrice, ""))
                If pAmt <> "" Then pAmt = Math.Abs(ValDecSymFun(pAmt, ""))
            End If
            ' Clearing pOutLineObj means the later UOM and tax calls only ever see the line object
            ' built in this call.
            If Not IsNothing(pOutLineObj) Then pOutLineObj = Nothing 'This one is not an out variable because it is needed

            orCreditMemoLineAdd = CreditMemoAdd.ORCreditMemoLineAddList.Append

            s = pQty
            ' The quantity is checked on the copy s, with the bounds 0 and 99999, and s is what
            ' both branches write. An empty quantity skips the check.
            If s <> "" Then CheckNumerics(s, 0, 99999, False, True, True, 5, False, False, lMsg)
            ' A group line receives only the group item, description and quantity. Price, class,
            ' amount, account override, service date and tax are set only on regular lines.
            If pGroup Then
                CreditMemoLineGroupAdd = orCreditMemoLineAdd.CreditMemoLineGroupAdd

                QBSetVal(CreditMemoLineGroupAdd.ItemGroupRef.FullName, pItem, False, False, False, "", True, CurrencyPurchaseFormat, "")
                QBSetVal(CreditMemoLineGroupAdd.Desc, pDesc, False, False, False, "", True, CurrencyPurchaseFormat, "")
                QBSetVal(CreditMemoLineGroupAdd.Quantity, s, False, False, False, "", True, CurrencyPurchaseFormat, "")
                pOutLineObj = CreditMemoLineGroupAdd
            Else

                CreditMemoLineAdd = orCreditMemoLineAdd.CreditMemoLineAdd

                QBSetVal(orCreditMemoLineAdd.CreditMemoLineAdd.ItemRef.FullName, pItem, False, False, False, "", True, CurrencyPurchaseFormat, "")
                QBSetVal(orCreditMemoLineAdd.CreditMemoLineAdd.Desc, pDesc, False, False, False, "", True, CurrencyPurchaseFormat, "")

                QBSetVal(orCreditMemoLineAdd.CreditMemoLineAdd.Quantity, s, False, False, False, "", True, CurrencyPurchaseFormat, "")

                QBSetVal(orCreditMemoLineAdd.CreditMemoLineAdd.ORRatePriceLevel.Rate, pPrice, False, False, False, "", True, CurrencyPurchaseFormat, "")
                QBSetVal(orCreditMemoLineAdd.CreditMemoLineAdd.ClassRef.FullName, pClass, False, False, False, "", True, CurrencyPurchaseFormat, "")
                QBSetVal(orCreditMemoLineAdd.CreditMemoLineAdd.Amount, pAmt, True, False, False, "", True, CurrencyPurchaseFormat, "")
                QBSetVal(orCreditMemoLineAdd.CreditMemoLineAdd.OverrideItemAccountRef.FullName, pAccnt, False, False, False, "", True, CurrencyPurchaseFormat, "")

                QBSetVal(CreditMemoLineAdd.ServiceDate, pServiceDate, False, False, False, "", True, CurrencyPurchaseFormat, "")

                pOutLineObj = CreditMemoLineAdd


                ' Tax is applied only to regular lines, using the header CreditMemoAdd and
                ' pTaxCode.
                If pDoTax Then TransLineSetTax(pOutLineObj, False, CreditMemoAdd, pTaxCode, "")
            End If
            ' UnitOfMeasure is reached by late binding on whichever object pOutLineObj holds,
            ' group or regular, which Option Strict Off permits.
            QBSetVal(pOutLineObj.UnitOfMeasure, pUOM, False, False, False, "", True, CurrencyPurchaseFormat, "")

            If QBCountry = "US" Then

            ElseIf QBCountry = "CA" Then

            End If
            If pApplyToTxnID <> "" Or pApplyToRefNo <> "" Then
                i = i
            End If


            ' The inventory site is set only when ThisItemNdx points at an item whose ItemXTypeAR
            ' type is ENORItemRet value 3 or 4, and only if the QuickBooks version supports sites.
            If ThisItemNdx > -1 Then
                If ItemXTypeAR(ThisItemNdx) = CType(3, ENORItemRet) OrElse _
                            ItemXTypeAR(ThisItemNdx) = CType(4, ENORItemRet) Then
                    If IsInventorySitesSupported Then
                        QBSetValFN(orCreditMemoLineAdd.CreditMemoLineAdd.InventorySiteRef, pInventorySite)
                    End If
                End If
            End If
            CreditMemoLineAddSub = True

        End If


' Both success and failure end here, so every call logs its result and pOutReason.
ExitFunction:

        fnDebug("Credit Memo Line Add Sub Exit " & CreditMemoLineAddSub & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function

ErrorHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Credit Memo Line Add Sub Err=" & Ern & " " & Erd
        ' For qbErrNotInVer, only the failing statement is skipped. Any other error is reported
        ' through DoErrorsNoReturn, the result is set to False, and execution resumes at
        ' ExitFunction so the exit log still runs.
        If Err.Number = qbErrNotInVer Then Resume Next
        If MyTesting Then Stop
        pOutReason = Msg
        DoErrorsNoReturn(Msg, "INFO" & vbTab & InCnt & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        CreditMemoLineAddSub = False
        Resume ExitFunction

    End Function

    ''' <summary>
    ''' Takes its arguments ByVal. It passes fewer header fields to CreditMemoAddSub, and adds item
    ''' ListIDs, percentage prices, line class ListIDs and custom data from pCFAR. It returns True
    ''' on normal completion; a failed header exits with False.
    ''' </summary>
    Function CreditMemoLineAddSubEInt(ByVal pName As String, Optional ByVal pDate As String = "", _
        Optional ByVal pServiceDate As String = "", Optional ByVal pItem As String = "", Optional ByVal pQty As String = "", Optional ByVal pPrice As String = "", Optional ByVal pAmt As String = "", _
        Optional ByVal pDesc As String = "", Optional ByVal pDoTax As Boolean = True, Optional ByVal pPending As String = "", Optional ByVal pShipMethod As String = "", _
        Optional ByVal pTemplate As String = "", Optional ByVal pRep As String = "", Optional ByVal pClass As String = "", Optional ByVal pClassListID As String = "", _
        Optional ByVal pLineClass As String = "", Optional ByVal pLineClassListID As String = "", Optional ByVal pGroup As Boolean = False, Optional ByVal pPONum As String = "", Optional ByVal pMemo As String = "", _
        Optional ByVal pListID As String = "", Optional ByVal pBlanksOK As Boolean = False, Optional ByVal pRefNo As String = "", Optional ByRef pCFAR As Object = Nothing, _
        Optional ByVal pItemListID As String = "", Optional ByVal pTaxCode As String = "", Optional ByVal pApplyToRefNo As String = "", Optional ByVal pApplyToTxnID As String = "", _
        Optional ByVal pAllowBlankRefNO As Boolean = False, Optional ByVal pInventorySite As String = "", Optional ByRef pOutReason As String = "") As Boolean

        Dim i As Integer = 0
        Dim sServiceDate As String = ""
        Dim s1 As String = ""
        On Error GoTo ErrorHandler
        Dim s As String = "CreditMemo Line Add Sub entered " & pName & "," & pServiceDate & "," & pItem

        fnDebug(s, 5, False, True, True, False, False, False, 2000000, 0, "")
        ' This function builds the header when Doing is not "L" but never sets Doing itself.
        If Doing <> "L" Then
            s = ""
            If Not CreditMemoAddSub(pName, _
                pDate, pRefNo, pClass, s, "", "", _
                "", pShipMethod, "", pPending, pTemplate, Nothing, Nothing, pPONum, "", _
                "", "", "", pRep, pAllowBlankRefNO, pClassListID, _
                pListID, "", Nothing, pOutReason) Then Exit Function
        End If

        fnDebug("CreditMemo Line Add Sub  2 entered " & pName & "," & pDate & "," & pItem, 5, False, True, True, False, False, False, 2000000, 0, "")

        orCreditMemoLineAdd = CreditMemoAdd.ORCreditMemoLineAddList.Append
        If pQty = "" And pItem <> "Shipping" And InStr(pItem, "Tax") = 0 Then
            i = i

        End If

        If pGroup Then
            CreditMemoLineGroupAdd = orCreditMemoLineAdd.CreditMemoLineGroupAdd
            QBSetVal(orCreditMemoLineAdd.CreditMemoLineGroupAdd.ItemGroupRef.FullName, pItem, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(orCreditMemoLineAdd.CreditMemoLineGroupAdd.Quantity, pQty, False, False, False, "", True, CurrencyPurchaseFormat, "")

        Else
            CreditMemoLineAdd = orCreditMemoLineAdd.CreditMemoLineAdd

            ' An item ListID takes precedence over the item full name.
            If pItemListID <> "" Then
                CreditMemoLineAdd.ItemRef.ListID.SetValue(pItemListID)
            Else
                QBSetVal(CreditMemoLineAdd.ItemRef.FullName, pItem, False, False, False, "", True, CurrencyPurchaseFormat, "")
            End If


            ' Quantity is written only for a non-empty item, and only when ThisItemNdx is -1 or
            ' the item type matches an entry of SupQtyTypesAR that comes before the first empty
            ' entry. For example, with entries {A, "", B}, the scan stops at index 1, so type B
            ' gets no quantity.
            If pItem <> "" Then
                If ThisItemNdx > -1 Then
                    For i = 0 To UBound(SupQtyTypesAR)
                        If VB.Len(SupQtyTypesAR(i)) = 0 Then
                            GoTo SkipSetQ
                        End If
                        If ItemXTypeAR(ThisItemNdx) = SupQtyTypesAR(i) Then

                            GoTo SetQ
                        End If
                    Next i
                    GoTo SkipSetQ
                End If
' A ThisItemNdx of -1 reaches this label directly, so quantity is set without any type check.
SetQ:
                QBSetVal(CreditMemoLineAdd.Quantity, pQty, False, False, False, "", True, CurrencyPurchaseFormat, "")
                ' The inventory site is set only on the path that writes the quantity, and only
                ' for ENORItemRet types 3 or 4.
                If IsInventorySitesSupported Then
                    If ThisItemNdx > -1 Then
                        If ItemXTypeAR(ThisItemNdx) = CType(3, ENORItemRet) OrElse ItemXTypeAR(ThisItemNdx) = CType(4, ENORItemRet) Then
                            QBSetValFN(CreditMemoLineAdd.InventorySiteRef, pInventorySite)
                        End If
                    End If
                End If
            End If
SkipSetQ:

            ' A time part is cut off at the first space, or failing that at the first "T". For
            ' example, "<date>T<time>" keeps only "<date>".
            sServiceDate = pServiceDate
            i = InStr(sServiceDate, " ")
            If i = 0 Then i = InStr(sServiceDate, "T")

            If i > 0 Then sServiceDate = Trim(Left(sServiceDate, i - 1))
            QBSetVal(CreditMemoLineAdd.ServiceDate, sServiceDate, False, False, False, "", True, CurrencyPurchaseFormat, "")


            ' A price ending in "%" goes to RatePercent with the sign removed, so "10%" is written
            ' as "10". Any other price goes through QBSetValRate.
            If VB.Right(pPrice, 1) <> "%" Then
                QBSetValRate(CreditMemoLineAdd, pPrice, False, False, False)
            Else
                QBSetValRatePC(CreditMemoLineAdd.ORRatePriceLevel.RatePercent, Replace(pPrice, "%", ""), False, False, False)
            End If
            ' The amount is written only when it is non-empty and not a percentage, after being
            ' reformatted with CurrencyPurchaseFormat.
            If Len(pAmt) > 0 And VB.Right(pAmt, 1) <> "%" Then
                s1 = Format(ValDecSymFun(pAmt, ""), CurrencyPurchaseFormat)
                QBSetVal(CreditMemoLineAdd.Amount, s1, False, False, False, "", True, CurrencyPurchaseFormat, "")
            End If

            QBSetVal(CreditMemoLineAdd.Desc, pDesc, False, pBlanksOK, False, "", True, CurrencyPurchaseFormat, "")

            ' The line class is set by ListID when one is given, otherwise by full name.
            If Len(pLineClassListID) = 0 Then
                QBSetVal(CreditMemoLineAdd.ClassRef.FullName, pLineClass, False, False, False, "", True, CurrencyPurchaseFormat, "")
            Else
                QBSetVal(CreditMemoLineAdd.ClassRef.ListID, pLineClassListID, False, False, False, "", True, CurrencyPurchaseFormat, "")
            End If

            If pDoTax Then TransLineSetTax(CreditMemoLineAdd, False, CreditMemoAdd, pTaxCode, "")
        End If

        ' Custom data in pCFAR is attached to the group or the regular line, whichever was built,
        ' unless line data extensions are flagged as unsupported.
        If Not bQBLineDEsNotSupported Then
            If Not IsNothing(pCFAR) Then
                If pGroup Then
                    DEAddSub(CreditMemoLineGroupAdd, pCFAR, "")
                Else
                    DEAddSub(CreditMemoLineAdd, pCFAR, "")
                End If
            End If
        End If


SkipSetLine:
ExitFunction:
        ' Reached only on normal completion. The error path leaves through Exit Function with the
        ' result still False.
        CreditMemoLineAddSubEInt = True
        Exit Function
ErrorHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "CreditMemo Add Line Sub Err=" & Ern & " " & Erd
        ' For qbErrNotInVer, or VB error 438 (object does not support the property or method), the
        ' statement is skipped and the line continues. Other errors offer Yes, No or Cancel; a
        ' retB of 2 only changes the status label before the function exits.
        If Ern = qbErrNotInVer Or Ern = 438 Then
            If MyTesting Then Stop
            Resume Next
        End If
        If MyTesting Then Stop : Resume
        Msg = "Unable to complete CreditMemo Line Add " & vbCrLf & Msg
        DoErrorsNoReturnStd(Msg, "ERROR", "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel, 7, False, False, True, 1, False, Nothing)
        If retB = 2 Then
            FormMain.lblMsg.Text = "Operation aborted (ILA38)"
            Exit Function
        End If

        Exit Function

    End Function


End Module
