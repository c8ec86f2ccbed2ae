' Adds a QuickBooks non-inventory item through the QBFC request and session objects, first
' creating any missing ancestor items. A colon-separated name is split: the last segment becomes
' the item name and the rest becomes its parent's full name. If ItemQuerySub does not find that
' parent, the function calls itself with the parent path, one level up per call, until an existing
' parent or a single-segment name is reached. The module-level ItemNonInventorAddSub_Level rises
' on entry and falls at the exit label, and error paths set it to zero so outer calls unwind. On
' success the added item is kept in ItemObj and ItemNonInventoryRet, with its ListID and
' EditSequence copied out; failures return False and give the reason in pOutReason.
Option Strict Off
Option Explicit On
Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic.Compatibility
Imports VB = Microsoft.VisualBasic
Imports Interop.QBFC16

Partial Module qbCommon

	'handling EU customers
	
	
	Public ItemObj As Object
	
	' QBSDK response fields used for the current attempted function.
	
	Function ItemNonInventoryAddSub(Optional ByVal pName As String = "", Optional ByVal pParent As String = "", Optional ByVal pDesc As String = "", Optional ByVal pPrice As String = "", Optional ByVal pAccnt As String = "", Optional ByVal pAccntExpense As String = "", Optional ByVal pTaxCode As String = "", Optional ByVal pCost As String = "", Optional ByVal pMPN As String = "", Optional ByVal pBarCode As String = "", Optional ByVal pVendor As String = "", Optional ByVal pUOMSet As String = "", Optional ByVal pActiveStr As String = "", Optional ByVal pDescPurchase As String = "", Optional ByVal pResaleStr As String = "", Optional ByRef pOutReason As String = "") As Boolean
        'ItemNonInventoryAddSub:  Call Item Non-Inventory add, first by creating Parent:SubParent1:SubParent2
        '                         then add the item and the parent.

        'pName = Parent1:Parent2:.....:SubLstItem
        'pParent = Parent
        'pDesc = Description Line
        'pPrice = Sales Price
        'pAccnt = Account NAme
        'pAccntExpense = Expense account
        'pTax Code = Tax Code Sales
        'pCost = Cost
        'pMPN = Manufacture part #
        'pBarCode = Universal Product Code
        'pVendor = Preferred Vendor
        'pUOMSet = Unit of measure set
        'pActiveStr = convert to IsActive, "yes", "1", "y", "t" are True
        'pDescPurchase = Purchase description
        'pResaleStr = "T", "Y" or "1" use sales and purchase accounts

        Dim sName As String
        Dim i As Integer
        Dim bCF3 As Boolean
        Dim iNoOp As Integer
        Dim sNameParsed As String = ""
        Dim sItemPartName As String
        Dim sParent As String
        Dim s() As String
        Dim UBsAR As Short
        Dim sParseName As String
        Dim sDesc As String
        Dim retL As Boolean
        Dim ErrorString As String

        ' pOutReason is ByRef and is passed into the recursive parent call, so each call starts it
        ' empty and only reports reasons it sets itself.
        pOutReason = ""

        Try

            ErrorString = "Item Non Inventory Add Sub Entered " & pName & " Parent=" & pParent & " Price=" & pPrice & " Cost=" & pCost & " Accnt=" & pAccnt & " AE=" & pAccntExpense & " Vendor=" & pVendor
            fnDebug(ErrorString)
            ' In testing mode the name "1" is rejected at once, before QuickBooks is opened and
            ' before the depth counter is raised; Return skips the exit label.
            If MyTesting Then
                If pName = "1" Then
                    iNoOp = iNoOp
                    Return False
                End If
            End If
            ErrorString = "Item NonInventory AddSub Entered " & pName & "/" & pParent
            fnDebug(ErrorString)

            ' A stop request ends the call before any QuickBooks work, with retB set to 2 and a
            ' False result.
            If bStop Then
                bStopIgnore = False
                retB = 2
                GoTo ItemNonInventoryAddSubExit
            End If

            QBOpen()

            sParent = pParent

            sItemPartName = Trim(pName)

            If Len(Trim(pDesc)) = 0 Then
                'Replace ":" with " - "
                Replace(sItemPartName, ":", " - ")
            End If

            sName = sItemPartName

            If Len(sDesc) = 0 Then
                sDesc = sName
            End If

            If Len(pName) > 0 Then
                sName = pName
            End If

            ' Example: "Parts:Bolts:Hex" splits into three segments, so sParseName becomes "Hex"
            ' and the parent path built below becomes "Parts:Bolts".
            s = Split(sName, ":")

            UBsAR = UBound(s)

            If UBsAR < 0 Then
                Msg = "Blank row # " & InCnt

                DoErrorsNoReturn(Msg, "WARNING" & vbTab & InCntWorkingOn & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo)
                ItemNonInventorAddSub_Level = 0
                GoTo ItemNonInventoryAddSubExit
            End If

            sParseName = s(UBsAR)

            ' Raised once per call, to match the single decrement at the exit label.
            ItemNonInventorAddSub_Level = ItemNonInventorAddSub_Level + 1

            If UBsAR > 0 Then

                sAR = s
                i = UBound(sAR)

                ' Blanking the last element and re-joining leaves a trailing colon, such as
                ' "Parts:Bolts:" for the example above, which the next line strips.
                If i > 0 Then
                    sAR(i) = ""
                    sNameParsed = VB.Join(sAR, ":")
                    If Right(sNameParsed, 1) = ":" Then sNameParsed = Left(sNameParsed, Len(sNameParsed) - 1)
                End If

                ' This happens when every parent segment is blank. For example, ":Hex" joins to
                ' ":" and trims to "", so no parent can be created.
                If sNameParsed = "" Then
                    Msg = "Item NonInventory add sub - Parent is blank err:"
                    pOutReason = Msg
                    '----assume the error should terminate the execution of the importer
                    DoErrorsNoReturnStd(Msg, "ERROR", "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, True, False)
                    ItemNonInventorAddSub_Level = 0
                    GoTo ItemNonInventoryAddSubExit
                End If
                sParent = sNameParsed
                ' Recursion happens only for a missing parent. The inner call receives the parent
                ' path as its name and copies the description, price, accounts, tax code, cost,
                ' vendor and purchase description. It does not pass the part number, bar code,
                ' unit set, active flag or resale flag, so the parent gets their defaults.
                retL = ItemQuerySub(sParent)
                If retL = False Then
                    'item add sub calling item add sub
                    If ItemNonInventoryAddSub(sParent, , pDesc, pPrice, pAccnt, pAccntExpense, pTaxCode, pCost, , , pVendor, , , pDescPurchase, , pOutReason) = False Then
                        ' Zeroing the counter after a failed parent add also keeps every outer
                        ' level from decrementing it again at its exit.
                        ItemNonInventorAddSub_Level = 0
                        DoErrorsNoReturnCancel(pOutReason, "ERROR" & vbTab & InCntWorkingOn & vbTab & sParent & vbTab & pOutReason, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo)
                        GoTo ItemNonInventoryAddSubExit
                    End If
                    If ItemNonInventorAddSub_Level < 0 Then
                        pOutReason = "ItemNonInventorAddSub_Level < 1 " & ItemNonInventorAddSub_Level
                    Else
                        If ItemNonInventorAddSub_Level - 1 < 0 Then
                            pOutReason = "Unable to process request for NonInventory Add - not found"
                            GoTo ItemNonInventoryAddSubExit
                        Else
                            sName = Trim(s(ItemNonInventorAddSub_Level - 1))
                        End If
                    End If
                    iNoOp = iNoOp
                End If
            ElseIf UBsAR = 0 Then
                sName = Trim(s(UBsAR))
            End If

            ' Whatever the branches above chose, the request is named with the leaf segment only.
            ' sParent holds either the derived ancestor path or, for a single-segment name,
            ' pParent as given.
            sName = sParseName

            ' The request set is cleared here, after any recursive parent add has used it, so it
            ' holds only this item's add request.
            RequestMsgSetI.ClearRequests()
            RequestMsgSetI.Attributes.OnError = CType(1, ENRqOnError)

            ItemNonInventoryAdd = RequestMsgSetI.AppendItemNonInventoryAddRq

            'set the field if the value is not an empty string
            QBSetVal(ItemNonInventoryAdd.Name, sName, False, False, False, "")
            ' The parent reference is set only when a parent exists, so a top-level item is added
            ' without one.
            If Len(sParent) <> 0 Then
                'ParentRef.FullName holds the parent item
                ItemNonInventoryAdd.ParentRef.FullName.SetValue(sParent)
            End If

            QBSetVal(ItemNonInventoryAdd.SalesTaxCodeRef.FullName, pTaxCode, False, False, False, "")

            '=== item and item line ===========================================================

            bCF3 = False

            'resale flag for this item add
            bCF3 = False
            ' Explicit resale text wins. Any value starting with T or Y in either case, or exactly
            ' "1", selects the combined sales-and-purchase form, and other non-blank text such as
            ' "No" selects the single-account form. Only blank text falls back to the settings
            ' checkbox.
            If pResaleStr <> "" Then
                If pResaleStr <> "" Then
                    bCF3 = False
                    If pResaleStr.ToUpper().StartsWith("T") _
                        OrElse pResaleStr.ToUpper().StartsWith("Y") _
                        OrElse pResaleStr = "1" Then
                        bCF3 = True
                    End If
                End If
            Else
                If FormSettings.chkItemSale4Cust.Checked = True Then
                    bCF3 = True
                End If
            End If


            ' The combined form uses pAccnt as income account and pAccntExpense as expense
            ' account, plus the purchase fields. The single-account form uses only pAccnt, pDesc
            ' and pPrice, so cost, vendor, expense account and purchase description are not sent.
            If bCF3 = True Then

                QBSetVal(ItemNonInventoryAdd.ORSalesPurchase.SalesAndPurchase.ExpenseAccountRef.FullName, pAccntExpense, False, False, False, "")
                QBSetVal(ItemNonInventoryAdd.ORSalesPurchase.SalesAndPurchase.IncomeAccountRef.FullName, pAccnt, False, False, False, "")
                QBSetVal(ItemNonInventoryAdd.ORSalesPurchase.SalesAndPurchase.PurchaseDesc, pDescPurchase, False, False, False, "")
                QBSetVal(ItemNonInventoryAdd.ORSalesPurchase.SalesAndPurchase.SalesDesc, pDesc, False, False, False, "")
                QBSetVal(ItemNonInventoryAdd.ORSalesPurchase.SalesAndPurchase.SalesPrice, pPrice, False, False, False, "")
                QBSetVal(ItemNonInventoryAdd.ORSalesPurchase.SalesAndPurchase.PurchaseCost, pCost, False, False, False, "")
                QBSetVal(ItemNonInventoryAdd.ORSalesPurchase.SalesAndPurchase.PrefVendorRef.FullName, pVendor, False, False, False, "")

            Else

                QBSetVal(ItemNonInventoryAdd.ORSalesPurchase.SalesOrPurchase.AccountRef.FullName, pAccnt, False, False, False, "")
                QBSetVal(ItemNonInventoryAdd.ORSalesPurchase.SalesOrPurchase.Desc, pDesc, False, False, False, "")
                QBSetVal(ItemNonInventoryAdd.ORSalesPurchase.SalesOrPurchase.ORPrice.Price, pPrice, False, False, False, "")

            End If

            QBSetVal(ItemNonInventoryAdd.ManufacturerPartNumber, pMPN, False, False, False, "")

            QBSetVal(ItemNonInventoryAdd.BarCode.BarCodeValue, pBarCode, False, False, False, "")

            'EU
            If QBCountry <> "US" Then
                ' Outside the US, option 15 of the main form's option list marks the item price as
                ' including tax, and the Err values are copied to Ern and Erd.
                If FormMain.lstOptSettings.GetItemChecked(15) Then
                    ItemNonInventoryAdd.IsTaxIncluded.SetValue(True)
                    Ern = Err.Number
                    Erd = Err.Description
                End If
            End If

            'unit of measure set by FullName
            QBSetValFN(ItemNonInventoryAdd.UnitOfMeasureSetRef, pUOMSet)

            If pActiveStr <> "" Then
                pActiveStr = UCase(Left(pActiveStr, 1))
                ItemNonInventoryAdd.IsActive.SetValue((pActiveStr <> "I") AndAlso (pActiveStr <> "F") AndAlso (pActiveStr <> "N") AndAlso (pActiveStr <> "0"))
            End If

            Dim Nerrs As Integer
            Nerrs = 0

            ' Each pass resends the same request set and reads only the first response, which
            ' belongs to the single add request appended above.
            Do
                ResponseMsgSetI = QBSessionManager.DoRequests(RequestMsgSetI)

                Response = ResponseMsgSetI.ResponseList.GetAt(0)

                'QB write
                Msg = Response.Type.GetAsString() & " Status: Code = " & Response.StatusCode & ", Message = " & Response.StatusMessage & ", Severity = " & Response.StatusSeverity & vbCrLf
                ItemObj = Nothing

                StatusCode = Response.StatusCode
                StatusMessage = Response.StatusMessage

                ' Status 0 is success, and only this path sets the function's result to True.
                If Response.StatusCode = 0 Then

                    ItemNonInventoryRet = Response.Detail
                    ItemObj = ItemNonInventoryRet

                    ListID = ItemObj.ListID.getValue
                    EditSequence = ItemObj.EditSequence.getValue

                    ItemNonInventoryAddSub = True
                    GoTo ItemNonInventoryAddSubExit

                End If

                ' Nerrs counts failed attempts, and the loop condition retries only while retB
                ' equals vbYes and fewer than four attempts have failed.
                Nerrs = Nerrs + 1

                fnDebug(Msg)

                ' Both the response and request XML are logged, so the rejected field values can
                ' be compared with the status message.
                ErrorString = "ResponseXML " & ResponseMsgSetI.ToXMLString
                fnDebug(ErrorString)
                ErrorString = "RequestXML " & RequestMsgSetI.ToXMLString
                fnDebug(ErrorString)

                ' retB holds the status code until the prompt below, and the checks after the
                ' prompt compare retB with dialog results.
                retB = StatusCode
                pOutReason = "QuickBooks Do failed on status code " & StatusCode & " " & StatusMessage

                ' A duplicate name ends the call without a prompt, returning False with the status
                ' text in pOutReason.
                If InStr(UCase(Msg), "ALREADY IN USE") > 0 AndAlso Response.StatusCode = qbErrAlreadyInList Then
                    ItemNonInventorAddSub_Level = 0
                    GoTo ItemNonInventoryAddSubExit
                End If

                With FormMain
                End With

                Msg = pName & vbTab & Msg
                Msg = "Could not add this Inventory Item " & Msg & " Row=" & InCntWorkingOn

                DoErrorsNoReturnCancel(Msg, "ERROR" & vbTab & InCntWorkingOn & vbTab & pName & vbTab & Msg, "Yes to Retry, No to Skip, Cancel to cancel import", MsgBoxStyle.YesNoCancel, -4, False, False, True)

                ' Cancel, or a retB of 0, aborts and reports the label's text as the reason.
                If retB = vbCancel OrElse retB = 0 Then
                    FormMain.lblMsg.Text = "Operation aborted (DD33)"

                    ItemNonInventorAddSub_Level = 0
                    pOutReason = FormMain.lblMsg.Text
                    GoTo ItemNonInventoryAddSubExit
                End If


            Loop While retB = vbYes AndAlso Nerrs < 4


            ' Reached after a skip or after the fourth failed attempt, and the function returns
            ' False.
            ItemNonInventorAddSub_Level = 0

            GoTo ItemNonInventoryAddSubExit

        Catch ex As Exception
            ' Any exception is reported through pOutReason, with the inner exception's message
            ' added when present, and control falls through to the exit label with a False result.
            Ern = Err.Number
            Erd = ex.Message
            pOutReason = "Item Non Inventory Add Sub  Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then
                pOutReason &= " " & ex.InnerException.Message
            End If

            Dim sStack As String

            sStack = Right(ex.StackTrace, 10)

            If MyTesting Then Stop

            DoErrorsNoReturn(pOutReason, "ERROR" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo)


        End Try

' Every path reaches here, including the Catch, so the depth counter is lowered once per call, never below zero.
ItemNonInventoryAddSubExit:
        ' Logs the result, the reason and the depth before the decrement below.
        fnDebug("Item Non Inventory Add Sub Exit " & ItemNonInventoryAddSub & " " & pOutReason & " pre-1 ItemNonInventorAddSub_Level=" & ItemNonInventorAddSub_Level)
        If ItemNonInventorAddSub_Level > 0 Then ItemNonInventorAddSub_Level -= 1

    End Function

End Module
