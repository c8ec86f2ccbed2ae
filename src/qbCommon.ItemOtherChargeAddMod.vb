' Creates and modifies QuickBooks Other Charge items through the QBFC request set, opening the
' session before each request. The add routine splits a colon-separated full name into levels and
' recursively adds any missing parent before sending its own add, tracking depth in the shared Cp
' counter. A successful add leaves ListID and EditSequence in shared state, and the modify routine
' takes those two values to build its request. Failures are logged, reported through pOutReason
' and shown in error dialogs that can continue or end the run.
Imports Interop.QBFC16

Partial Module qbCommon


#Region "Collection Class Definitions"

#End Region

    ''' <summary>
    ''' Recursion depth for ItemOtherChargeAddSub: raised once the name is split and lowered at
    ''' PushOutForm, so a nested parent add returns it to the caller's level.
    ''' </summary>
    Dim Cp As Short

    ''' <summary>
    ''' Adds one Other Charge item, first adding missing ancestors with the same description, price,
    ''' accounts, tax code, cost and vendor; returns True only when QuickBooks accepts the add, and
    ''' sets pOutReason on failure.
    ''' </summary>
    Public Function ItemOtherChargeAddSub(Optional ByVal pName As String = "", Optional ByVal pParent As String = "", Optional ByVal pDesc As String = "", Optional ByVal pPrice As String = "", Optional ByVal pAccnt As String = "", Optional ByVal pAccntExpense As String = "", Optional ByVal pTaxCode As String = "", Optional ByVal pCost As String = "", Optional ByVal pMPN As String = "", Optional ByVal pBarCode As String = "", Optional ByVal pVendor As String = "", Optional ByVal pUOM As String = "", Optional ByVal pActiveStr As String = "", Optional ByRef pOutReason As String = "") As Boolean
        Dim sl As Integer

        fnDebug("Item Other Charge Add Sub Entered " & pName & "/" & pParent, 5, False, True, True, False, False, False, 2000000, 0, "")
        Dim Fparent As String
        Dim parAR() As String
        Dim c1 As Short
        Dim ParentStr As String
        Dim d As String
        Dim rc As Integer
        Dim Name As String
        Dim sDesc As String

        Try
            QBOpen("", ENOpenMode.omDontCare, "", False, "")

            Fparent = pParent
            Name = Trim(pName)
            If Len(Trim(pDesc)) = 0 Then Replace(Name, ":", " - ")

            d = Name 'otherwise purchase desc = sales desc
            If Len(sDesc) = 0 Then sDesc = d
            ' The untrimmed pName is what gets split into levels when it is not empty.
            If Len(pName) > 0 Then d = pName

            parAR = Split(d, ":")
            c1 = UBound(parAR)
            ' Handles a split that yields no elements; the row is reported as blank and no request
            ' is sent.
            If c1 < 0 Then
                Msg = "Blank row # " & InCnt
                DoErrorsNoReturn(Msg, "WARNING" & vbTab & InCntWorkingOn & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, vbNo, False, False, True, False, Nothing)
                Cp = 0
                GoTo PushOutForm
            End If
            ' The leaf is taken before the parent is built, because sAR refers to the same array
            ' as parAR and blanking its last slot also blanks parAR's.
            Name = parAR(c1)
            Cp = Cp + 1 'level
            ' Example: "Fees:Shipping:Rush" gives c1 = 2, leaf "Rush"; blanking the last slot
            ' joins to "Fees:Shipping:", and trimming the trailing colon leaves parent
            ' "Fees:Shipping".
            If c1 > 0 Then
                sAR = parAR
                rc = UBound(sAR)
                If rc > 0 Then
                    sAR(rc) = ""
                    ParentStr = Join(sAR, ":")
                    If Right(ParentStr, 1) = ":" Then
                        ParentStr = Left(ParentStr, Len(ParentStr) - 1)
                    End If
                End If
                If ParentStr = "" Then
                    Msg = "Item OtherCharge add sub - Parent is blank err:"
                    pOutReason = Msg
                    DoErrorsNoReturnStd(Msg, "ERROR", "YES to continue, NO to terminate", MsgBoxStyle.YesNo, vbNo, True, False, True, 1, False, Nothing)
                    Cp = 0
                    GoTo PushOutForm
                End If
                Fparent = ParentStr

                ' The parent is added only when ItemQuerySub does not find it; the nested call
                ' repeats this split, so "Fees:Shipping" in turn checks and adds "Fees".
                If Not ItemQuerySub(Fparent, "", "", "", "", "", Nothing, Nothing, Nothing, Nothing, "", False, "", "", "", "", True, 100, Nothing, True, False, True, False, "", "") Then
                    If Not ItemOtherChargeAddSub(Fparent, "", pDesc, pPrice, pAccnt, pAccntExpense, pTaxCode, pCost, "", "", pVendor, "", "", pOutReason) Then
                        Cp = 0
                        GoTo PushOutForm
                    End If
                    ' The nested call lowers Cp on exit, so it normally stands at this call's
                    ' level here; zero or below ends this call without sending its own add.
                    If Cp <= 0 Then
                        pOutReason = "Level < 1 " & Cp
                        GoTo PushOutForm 'this level is already added so we good
                    End If
                    d = Trim(parAR(Cp - 1))
                    sl = sl
                Else
                    sl = sl
                End If
            ElseIf c1 = 0 Then
                d = Trim(parAR(c1))
            End If

            ' Whatever the branches above put in d, the request is named with the leaf only, and
            ' the hierarchy is carried by ParentRef.
            d = Name 'change it back for debugging


            RequestMsgSetI.ClearRequests()
            ' Only one request is appended, so roeContinue versus roeStop makes no difference to
            ' what is sent.
            RequestMsgSetI.Attributes.OnError = ENRqOnError.roeContinue

            'set Quickbooks specific stuff
            ItemOtherChargeAdd = RequestMsgSetI.AppendItemOtherChargeAddRq()
            QBSetVal(ItemOtherChargeAdd.Name, d, False, False, False, "", True, CurrencyPurchaseFormat, "")


            If Len(Fparent) > 0 Then
                ItemOtherChargeAdd.ParentRef.FullName.SetValue(Fparent)
            End If

            ' The sales tax code reference is sent only for a US company file.
            If QBCountry = "US" Then
                QBSetVal(ItemOtherChargeAdd.SalesTaxCodeRef.FullName, pTaxCode, False, False, False, "", True, CurrencyPurchaseFormat, "")
            End If


            ' With the checkbox set, the item gets separate income and expense accounts, a shared
            ' sales and purchase description, a price, a cost and a preferred vendor; otherwise a
            ' single account, description and price are sent.
            If (FormSettings.chkItemSale4Cust.Checked) Then
                QBSetVal(ItemOtherChargeAdd.ORSalesPurchase.SalesAndPurchase.ExpenseAccountRef.FullName, pAccntExpense, False, False, False, "", True, CurrencyPurchaseFormat, "")
                QBSetVal(ItemOtherChargeAdd.ORSalesPurchase.SalesAndPurchase.IncomeAccountRef.FullName, pAccnt, False, False, False, "", True, CurrencyPurchaseFormat, "")
                QBSetVal(ItemOtherChargeAdd.ORSalesPurchase.SalesAndPurchase.PurchaseDesc, pDesc, False, False, False, "", True, CurrencyPurchaseFormat, "")

                QBSetVal(ItemOtherChargeAdd.ORSalesPurchase.SalesAndPurchase.SalesDesc, pDesc, False, False, False, "", True, CurrencyPurchaseFormat, "")
                QBSetVal(ItemOtherChargeAdd.ORSalesPurchase.SalesAndPurchase.SalesPrice, pPrice, False, False, False, "", True, CurrencyPurchaseFormat, "")
                QBSetVal(ItemOtherChargeAdd.ORSalesPurchase.SalesAndPurchase.PurchaseCost, pCost, False, False, False, "", True, CurrencyPurchaseFormat, "")
                QBSetVal(ItemOtherChargeAdd.ORSalesPurchase.SalesAndPurchase.PrefVendorRef.FullName, pVendor, False, False, False, "", True, CurrencyPurchaseFormat, "")

            Else
                QBSetVal(ItemOtherChargeAdd.ORSalesPurchase.SalesOrPurchase.AccountRef.FullName, pAccnt, False, False, False, "", True, CurrencyPurchaseFormat, "")
                QBSetVal(ItemOtherChargeAdd.ORSalesPurchase.SalesOrPurchase.Desc, pDesc, False, False, False, "", True, CurrencyPurchaseFormat, "")
                QBSetVal(ItemOtherChargeAdd.ORSalesPurchase.SalesOrPurchase.ORPrice.Price, pPrice, False, False, False, "", True, CurrencyPurchaseFormat, "")
            End If

            QBSetVal(ItemOtherChargeAdd.BarCode.BarCodeValue, pBarCode, False, False, False, "", True, CurrencyPurchaseFormat, "")

            ' Outside the US, the item is marked tax-inclusive when the option at index 15 of the
            ' main form's settings list is checked.
            If QBCountry <> "US" Then
                If FormMain.lstOptSettings.GetItemChecked(15) Then
                    ItemOtherChargeAdd.IsTaxIncluded.SetValue(True)
                    Ern = Err.Number
                    Erd = Err.Description
                End If
            End If

            ' An empty pActiveStr leaves IsActive unset; otherwise only the first letter counts,
            ' so "Inactive", "False", "No" or "0" make the item inactive and anything else, such
            ' as "Yes", makes it active.
            If pActiveStr <> "" Then
                pActiveStr = UCase(Left(pActiveStr, 1))
                ItemOtherChargeAdd.IsActive.SetValue(pActiveStr <> "I" AndAlso pActiveStr <> "F" AndAlso pActiveStr <> "N" AndAlso pActiveStr <> "0")
            End If

            ResponseMsgSetI = QBSessionManager.DoRequests(RequestMsgSetI)
            ' The set holds a single request, so the first response is its only one.
            Response = ResponseMsgSetI.ResponseList.GetAt(0)
            Msg = Response.Type.GetAsString & " Status: Code = " & Response.StatusCode & ", Message = " & Response.StatusMessage & ", Severity = " & Response.StatusSeverity & vbCrLf

            ItemObj = Nothing
            StatusCode = Response.StatusCode
            StatusMessage = Response.StatusMessage

            'Item may have existed
            If Response.StatusCode = 0 Or (DoingQBOE And Response.StatusCode = 530) Then
                ItemOtherChargeRet = Response.Detail
                ItemObj = ItemOtherChargeRet
                ListID = ItemObj.ListID.getValue
                EditSequence = ItemObj.EditSequence.getValue
                ItemOtherChargeAddSub = True
            Else
                ' On failure, the status line and both XML documents are logged before the user is
                ' asked anything.
                fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
                fnDebug("ResponseXML " & ResponseMsgSetI.ToXMLString, 5, False, True, True, False, False, False, 2000000, 0, "")
                fnDebug("RequestXML " & RequestMsgSetI.ToXMLString, 5, False, True, True, False, False, False, 2000000, 0, "")
                retB = Response.StatusCode
                pOutReason = "QuickBooks Do failed on status code "
                ' A name already in the list ends the call quietly with False and no dialog.
                If InStr(UCase(Msg), "ALREADY IN USE") > 0 AndAlso Response.StatusCode = qbErrAlreadyInList Then
                    Cp = 0
                    GoTo PushOutForm
                Else
                    Msg = pName & vbTab & Msg
                    DoErrorsNoReturn(Msg, "ERROR" & vbTab & InCntWorkingOn & vbTab & pName & vbTab & Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel, vbNo, False, False, True, False, Nothing)
                    ' When retB is 2 after the error dialog, the main form's label shows the run
                    ' as aborted and the same text becomes pOutReason.
                    If retB = 2 Then
                        FormMain.lblMsg.Text = "Operation aborted (DD33)"
                        Cp = 0
                        pOutReason = FormMain.lblMsg.Text
                        GoTo PushOutForm
                    End If
                End If

            End If

        Catch ex As Exception
            ' Exceptions fall through to PushOutForm after the dialog, so the function still
            ' lowers Cp and returns False.
            Ern = Err.Number
            Erd = ex.Message
            pOutReason = "Item OtherCharge Add Sub Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then
                pOutReason = pOutReason & " " & ex.InnerException.Message
            End If
            Right(ex.StackTrace, 10)
            If MyTesting Then Stop
            DoErrorsNoReturn(pOutReason, "ERROR" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, vbNo, False, False, True, False, Nothing)
        End Try
' Every exit path reaches this label, which logs the result and lowers Cp to match the raise made
' after the split.
PushOutForm:
        fnDebug("Item Other Charge Add Sub Exit " & ItemOtherChargeAddSub & " " & pOutReason & " level=" & Cp, 5, False, True, True, False, False, False, 2000000, 0, "")

        Cp = Cp - 1
    End Function

    ''' <summary>
    ''' Updates an existing Other Charge item identified by ListID and EditSequence; field values
    ''' are filled in by DoItemInventoryCommon from TheNdxAR, and the result comes from qbDoRequest.
    ''' </summary>
    Public Function ItemOtherChargeModSub(ByVal pListID As String, ByRef pEditSequence As String, Optional ByVal pName As String = "", Optional ByVal pActiveStr As String = "", Optional ByVal pBarCode As String = "", Optional ByRef pOutReason As String = "") As Boolean
        Dim sl As Integer

        On Error GoTo ErrorHandler
        retB = 0
        pOutReason = ""

        QBOpen("", ENOpenMode.omDontCare, "", False, "")

        'Mod first since no current formmain.chkItemSale4cust
        RequestMsgSetI.ClearRequests()
        '    roeStop = 0        '    roeContinue = 1
        RequestMsgSetI.Attributes.OnError = ENRqOnError.roeStop

        Dim oAddr As IItemOtherChargeMod = RequestMsgSetI.AppendItemOtherChargeModRq()

        oAddr.ListID.SetValue(pListID)
        ' The EditSequence must match QuickBooks' current value for the item, or the modify is
        ' rejected.
        oAddr.EditSequence.SetValue(pEditSequence)

        ' The result of DoItemInventoryCommon does not stop the request; it is sent either way.
        If Not DoItemInventoryCommon(oAddr, TheNdxAR, 1, pActiveStr, pOutReason) Then
            sl = sl
        End If

        ItemOtherChargeModSub = qbDoRequest("Item Other Charge Mod Sub ", False, RequestMsgSetI, ResponseMsgSetI, True, True, Nothing, False, Nothing, Nothing, Nothing, False, "", pOutReason)
PushOutForm:
        fnDebug("Item OtherCharge Mod Sub Exit " & ItemOtherChargeModSub & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function
' Records the error, and while MyTesting is set, breaks and retries the failing statement;
' otherwise it reports the error and resumes at PushOutForm, leaving the result False.
ErrorHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Item OtherCharge Mod Sub Err=" & Ern & " " & Erd
        If MyTesting Then Stop : Resume
        pOutReason = Msg
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, vbNo, False, False, True, False, Nothing)
        Resume PushOutForm
    End Function

End Module
