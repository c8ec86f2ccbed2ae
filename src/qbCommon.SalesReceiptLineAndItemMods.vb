' Builds QuickBooks requests through the QBFC library. One function appends a line to a sales
' receipt add request. Three functions build and send modify requests for non-inventory, service
' and inventory items. The line function works through shared module state: SalesReceiptAdd, the
' line objects, Doing, and ThisItemNdx with ItemXTypeAR. A receipt header must therefore exist
' before lines are appended to it. Each modify function opens the connection, clears
' RequestMsgSetI, appends one Mod request with ListID and EditSequence, lets DoItemInventoryCommon
' fill the rest, and sends it with qbDoRequest; errors go to DoErrorsNoReturn with a Yes/No
' continue-or-terminate prompt.
Imports Microsoft.Office.Interop

Imports System.Text.RegularExpressions
Imports Interop.QBFC16
Imports Interop.Scripting
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports System.Math
Imports System.Diagnostics.Debugger
Imports System.Reflection

Partial Module qbCommon

    ''' <summary>
    ''' Returns True once a line has been appended to the shared SalesReceiptAdd. On failure it
    ''' returns False and pOutReason carries the reason, which is also written to the exit debug
    ''' line.
    ''' </summary>
    Public Function SalesReceiptLineAddSub(ByRef pName As String,
                              Optional ByRef pDate As String = "",
                              Optional ByRef pItem As String = "",
                              Optional ByRef pMemo As String = "",
                              Optional ByRef pPending As String = "",
                              Optional ByRef pListID As String = "",
                              Optional ByRef pTemplate As String = "",
                              Optional ByRef pTemplateListid As String = "",
                              Optional ByRef pClass As String = "",
                              Optional ByRef pToPrint As String = "",
                              Optional ByRef pToEmail As String = "",
                              Optional ByRef pMsg As String = "",
                              Optional ByRef pRefNo As String = "",
                              Optional ByRef pShipMethod As Object = "",
                              Optional ByRef pQty As String = "",
                              Optional ByRef pPrice As String = "",
                              Optional ByRef pAmt As String = "",
                             Optional ByRef pItemClass As String = "",
                             Optional ByRef pDesc As String = "",
                             Optional ByRef pIsTaxable As String = "",
                             Optional ByRef pServiceDate As Object = "",
                             Optional ByRef pLineClass As Object = "",
                             Optional ByRef pAccnt As String = "",
                             Optional ByRef pDoTax As Boolean = False,
                             Optional ByRef pTaxCode As String = "",
                             Optional pInventorySite As String = "",
                             Optional pUOM As String = "",
                             Optional pBlankLine As Boolean = False,
                             Optional ByRef pOutReason As String = "") As Boolean

        Dim LineObj As Object
        Dim ItemType As ENORItemRet
        Dim Msg As String
        Dim tmpPrice As String
        Dim IsTaxable As String

        Dim Temp As String

        ' Clears the shared return code and the caller's reason, so text from an earlier call
        ' never leaks into this one.
        CommonM.retB = ENRetCodes.RetContinue
        pOutReason = ""
        Try

            Msg = "Sales Receipt LIne Add Sub Entered " & pName & " Do Tax=" & pDoTax & " pIsTaxable=" & pIsTaxable & " Tax Code=" & pTaxCode
            fnDebug(Msg, 5)

            ' Any Doing value other than "L" builds the receipt header first, passing on only
            ' pName, pDate and pShipMethod. Without that call there is no SalesReceiptAdd for the
            ' line to append to.
            If Doing <> "L" Then    '7/29/09 only calls once per group when doing grou pit
                If Not SalesReceiptAddSub(pName, pDate, "", "", "", "", "", "", "", "", "", "", Nothing, Nothing, "", "", pShipMethod, "", "", "", "", "", "", "", Nothing, "", "") Then
                    pOutReason = "Sales Receipt add failed " & pOutReason
                    ' Leaves the Try with the result still False; the exit log line then runs.
                    Exit Try

                End If
            End If

            ' A blank line carries no item, only an empty description. It returns True, and
            ' pOutReason holds a note rather than an error.
            If pBlankLine Then
                pOutReason = "Blank line group "
                orSalesReceiptLineAdd = SalesReceiptAdd.ORSalesReceiptLineAddList.Append
                SalesReceiptLineAdd = orSalesReceiptLineAdd.SalesReceiptLineAdd
                SalesReceiptLineAdd.Desc.SetValue("")
                SalesReceiptLineAddSub = True
                Exit Try
            End If
            tmpPrice = pPrice
            If tmpPrice <> "" Then
                ' A failed numeric check only prefixes pOutReason. It does not stop the line from
                ' being built.
                If Not CheckNumerics(tmpPrice, 0, 99999, False, True, True, 5, False, False, pOutReason) Then
                    pOutReason = "Check Numerics failed " & pOutReason

                End If

            End If


            LineObj = Nothing
            ' -1 marks an unknown item type. ThisItemNdx indexes ItemXTypeAR for the current item,
            ' and a negative index leaves the type unknown.
            ItemType = CType(-1, ENORItemRet)
            If ThisItemNdx >= 0 Then
                ItemType = ItemXTypeAR(ThisItemNdx)
            End If

            tmpPrice = pQty
            If tmpPrice <> "" Then
                If Not CheckNumerics(tmpPrice, 0, 99999, False, True, True, 5, False, False, pOutReason) Then
                    pOutReason = "Check Numerics failed " & pOutReason

                End If

            End If
            ' One entry is appended to the line list. Item groups and sales tax groups fill its
            ' group shape; every other type, including the unknown -1, fills the ordinary line
            ' shape.
            orSalesReceiptLineAdd = SalesReceiptAdd.ORSalesReceiptLineAddList.Append
            If ItemType <> ENORItemRet.orirItemGroupRet AndAlso ItemType <> ENORItemRet.orirItemSalesTaxGroupRet Then
                SalesReceiptLineAdd = orSalesReceiptLineAdd.SalesReceiptLineAdd

                QBSetVal(SalesReceiptLineAdd.ItemRef.FullName, pItem)
                QBSetVal(SalesReceiptLineAdd.ServiceDate, pServiceDate)
                LineObj = SalesReceiptLineAdd
                tmpPrice = pPrice
                If tmpPrice <> "" Then
                    If Not CheckNumerics(tmpPrice, 0, 99999, False, True, True, 5, False, False, pOutReason) Then
                        pOutReason = "Check Numerics failed " & pOutReason
                    End If

                End If

                ' The rate comes from tmpPrice, which was reloaded from pPrice just above and
                ' passed through CheckNumerics before being set.
                QBSetVal(SalesReceiptLineAdd.ORRatePriceLevel.Rate, tmpPrice)
                QBSetVal(SalesReceiptLineAdd.Amount, pAmt, True)
                QBSetVal(SalesReceiptLineAdd.Desc, pDesc)
                QBSetVal(SalesReceiptLineAdd.ClassRef.FullName, pItemClass)
                ' pLineClass is written after pItemClass to the same ClassRef field, so when both
                ' are applied the line class is the one that remains.
                QBSetVal(SalesReceiptLineAdd.ClassRef.FullName, pLineClass)

            Else    'grouped items
                fnDebug("Sales Receipt LIne Add Sub GROUP=" & pName, 5)
                SalesReceiptLineGroupAdd = orSalesReceiptLineAdd.SalesReceiptLineGroupAdd
                QBSetVal(SalesReceiptLineGroupAdd.ItemGroupRef.FullName, pItem)
                QBSetVal(SalesReceiptLineGroupAdd.ServiceDate, pServiceDate)
                LineObj = SalesReceiptLineGroupAdd

            End If

            '7/30/09
            QBSetVal(LineObj.OverrideItemAccountRef, pAccnt)
            QBSetVal(LineObj.Quantity, pQty)
            QBSetVal(LineObj.UnitOfMeasure, pUOM)

            Temp = ""
            ' Only the first letter of pIsTaxable is read. For example, "yes" gives "Y" and the
            ' default taxable code, "False" gives "F" and the non-taxable code, and "0" matches
            ' neither, so Temp stays empty and no code is set.
            If Len(pIsTaxable) > 0 Then
                IsTaxable = UCase(Left(pIsTaxable, 1))
                If IsTaxable = "T" OrElse IsTaxable = "Y" Then
                    Temp = DefaultTaxableSalesTaxCode

                ElseIf IsTaxable = "F" OrElse IsTaxable = "N" Then
                    Temp = DefaultNonTaxableSalesTaxCodeRef
                End If
            End If
            ' The sales tax code is set only on ordinary lines; group lines never get one here.
            If Temp <> "" AndAlso LineObj Is SalesReceiptLineAdd Then QBSetValFN(SalesReceiptLineAdd.SalesTaxCodeRef, Temp)

            ' The tax settings are applied only when the caller asks for tax.
            If pDoTax Then
                TransLineSetTax(LineObj, False, SalesReceiptAdd, pTaxCode, "")    '8.6.16 bug - added false didn't do tax!!!!
            End If

            ' The inventory site is set only for inventory and inventory assembly items, and only
            ' when the company supports inventory sites.
            If ThisItemNdx > -1 Then
                If ItemXTypeAR(ThisItemNdx) = ENORItemRet.orirItemInventoryRet OrElse
                       ItemXTypeAR(ThisItemNdx) = ENORItemRet.orirItemInventoryAssemblyRet Then
                    If IsInventorySitesSupported Then
                        QBSetValFN(LineObj.InventorySiteRef, pInventorySite)
                    End If
                End If
            End If

            ' Reached only after every step above has run without an exception.
            SalesReceiptLineAddSub = True

        Catch ex As Exception
            Ern = Err.Number
            Erd = ex.Message
            ' The reason is built from the error number and message, plus the inner exception's
            ' message when there is one.
            pOutReason = "Sales Receipt Line add sub  Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then pOutReason &= " " & ex.InnerException.Message
            Temp = Right(ex.StackTrace, 10)
            If MyTesting Then
                Break()
            End If

            ' Logs the request built so far as XML, so the partial message can be inspected after
            ' a failure.
            If RequestMsgSet IsNot Nothing Then
                Msg = RequestMsgSet.ToXMLString
                fnDebug(Msg, 5)
            End If

            ' The log line is tab-separated, with InCntWorkingOn and TheName identifying the
            ' record being processed.
            DoErrorsNoReturn(pOutReason, "ERROR" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        End Try

        fnDebug("Sales Receipt Line add sub Exit " & SalesReceiptLineAddSub & " " & pOutReason, 5)
    End Function


    ''' <summary>
    ''' Uses VB On Error handling rather than Try. Unlike the service version, it does not clear
    ''' pOutReason on entry.
    ''' </summary>
    Public Function ItemNonInventoryModSub(ByRef pListID As String, ByRef pEditSequence As String,
                                            Optional pActiveStr As String = "",
                                           Optional ByRef pOutReason As String = "") As Boolean

        ' This local hides any module-level ThisItemNdx inside this function.
        Dim ThisItemNdx As Integer
        On Error GoTo ErrorExceptionHandler


        QBOpen()

        RequestMsgSetI.ClearRequests()
        ' roeStop makes QuickBooks stop processing the message set at its first failing request.
        RequestMsgSetI.Attributes.OnError = ENRqOnError.roeStop

        ItemNonInventoryMod = RequestMsgSetI.AppendItemNonInventoryModRq
        ItemNonInventoryMod.ListID.SetValue(pListID)
        ItemNonInventoryMod.EditSequence.SetValue(pEditSequence)
        ' The Mod request is sent whatever DoItemInventoryCommon returns; its failure only leaves
        ' text in pOutReason.
        If Not DoItemInventoryCommon(ItemNonInventoryMod, TheNdxAR, 1, pActiveStr, pOutReason) Then ThisItemNdx = ThisItemNdx
        ' qbDoRequest sends the request set, and its Boolean becomes the function's result.
        ItemNonInventoryModSub = qbDoRequest("ItemNonInvMOD", False, RequestMsgSetI, ResponseMsgSetI, True,,, False,,,, False,, pOutReason)

' The normal path falls through this label to log and exit; errors jump to ErrorExceptionHandler
' instead.
ErrorHandler:
        fnDebug("Item Non Inventory Mod Sub exit " & ItemNonInventoryModSub & " " & pOutReason, 5)
        Exit Function
ErrorExceptionHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Item Non Inventory Mod Sub Err=" & Ern & " " & Erd
        If MyTesting Then
            Break()
            ' In testing, Resume retries the failing statement after the debugger break.
            Resume
        End If

        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        ' Returns to the exit log with the result still False unless it was set before the error.
        Resume ErrorHandler

    End Function

    ''' <summary>
    ''' Follows the same request pattern as the non-inventory version, but clears pOutReason on
    ''' entry and copies the error message into it on failure.
    ''' </summary>
    Public Function ItemServiceModSub(pListID As String, ByRef pEditSequence As String,
                                      Optional pName As String = "",
                            Optional pActiveStr As String = "",
                                            Optional ByRef pOutReason As String = "") As Boolean

        Dim ItemServiceMod As IItemServiceMod
        Dim ThisItemNdx As Integer
        On Error GoTo ErrorExceptionHandler


        ' Resets the shared return code before any request is built.
        CommonM.retB = ENRetCodes.RetContinue
        pOutReason = ""

        QBOpen()

        RequestMsgSetI.ClearRequests()
        RequestMsgSetI.Attributes.OnError = ENRqOnError.roeStop

        ItemServiceMod = RequestMsgSetI.AppendItemServiceModRq
        ItemServiceMod.ListID.SetValue(pListID)
        ItemServiceMod.EditSequence.SetValue(pEditSequence)
        If Not DoItemInventoryCommon(ItemServiceMod, TheNdxAR, 1, pActiveStr, pOutReason) Then ThisItemNdx = ThisItemNdx
        ItemServiceModSub = qbDoRequest("Item Sv Mod SUb", False, RequestMsgSetI, ResponseMsgSetI, True,,, False,,,, False,, pOutReason)

ErrorHandler:
        fnDebug("Item Service Mod Sub Exit " & ItemServiceModSub & " " & pOutReason, 5)
        Exit Function
ErrorExceptionHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Item Service Mod Sub Err=" & Ern & " " & Erd
        If MyTesting Then
            Break()
            Resume
        End If
        pOutReason = Msg
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        Resume ErrorHandler
    End Function

    Public Function ItemInventoryModSub(pListID As String, pEditSequence As String,
                               Optional pName As String = "",
                               Optional pParent As String = "",
                               Optional pDesc As String = "",
                               Optional pPrice As String = "",
                               Optional pAccnt As String = "",
                               Optional pAccntCOGS As String = "",
                               Optional pAccntAsset As String = "",
                               Optional pTax As String = "",
                               Optional pCost As String = "", Optional pActiveStr As String = "",
                               Optional ByRef pOutReason As String = "") As Boolean

        ' Sets the shared ModName to identify this routine.
        ModName = "Item Inventory Mod Sub "
        Dim ThisItemNdx As Integer
        ItemInventoryModSub = False
        Try

            QBOpen()

            RequestMsgSetI.ClearRequests()
            RequestMsgSetI.Attributes.OnError = ENRqOnError.roeStop

            ItemInventoryMod = RequestMsgSetI.AppendItemInventoryModRq
            ItemInventoryMod.ListID.SetValue(pListID)
            ItemInventoryMod.EditSequence.SetValue(pEditSequence)
            If Not DoItemInventoryCommon(ItemInventoryMod, TheNdxAR, 1, pActiveStr, pOutReason) Then ThisItemNdx = ThisItemNdx
            ' An empty reason argument is passed here, so pOutReason is filled only by
            ' DoItemInventoryCommon or the Catch block, not by qbDoRequest.
            ItemInventoryModSub = qbDoRequest("Item Inventory Mod Sub ", False, RequestMsgSetI, ResponseMsgSetI, True,,, False,,,, False, "", "")
        Catch ex As Exception
            Ern = Err.Number
            Erd = ex.Message
            pOutReason = "Item Inventory Mod Sub Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then pOutReason &= " " & ex.InnerException.Message
            ' The stack trace is appended to the reason only while MyTesting is on.
            If MyTesting AndAlso ex.StackTrace IsNot Nothing Then pOutReason &= " " & ex.StackTrace.ToString
            If MyTesting Then
                Break()
            End If
            ' This routine reports its failures as CRITICAL, where the line routine uses ERROR.
            DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        End Try

        fnDebug("Item Inventory Mod Sub exit " & ItemInventoryModSub & " " & pOutReason, 5)
    End Function

End Module
