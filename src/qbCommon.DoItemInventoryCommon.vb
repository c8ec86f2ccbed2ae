' Copies one record's item details onto a QuickBooks SDK (QBFC) item request object that is
' reached by late binding, so one routine serves inventory, assembly, non-inventory, service and
' other-charge items. The routine first formats the purchase cost into the shared CostStr and
' picks an item-type letter. It then branches. When ThisItemNdx points at an existing item, the
' kind stored in ItemXTypeAR decides which fields are filled; otherwise the type letter decides.
' After that, every path that does not exit early sets the bar code, the tax-included flag outside
' the US, the unit-of-measure set and the active flag. Module state such as ThisItemNdx,
' DescPurchase, Desc and retB must be set before the call, and the result and reason come back
' through the return value and pOutReason.
Imports Interop.QBFC16
Imports System.Windows.Forms

Partial Module qbCommon


    ''' <summary>
    ''' Returns True only when every step completes. pObj is typed Object, so a member that the
    ''' actual request type lacks fails at run time, the outer Catch handles it, and the function
    ''' returns False.
    ''' </summary>
    Public Function DoItemInventoryCommon(ByRef pObj As Object, ByRef pNdxAR As Short(), Optional ByRef pLevel As Short = 1, Optional ByVal pActiveStr As String = "", Optional ByRef pOutReason As String = "") As Boolean

        Dim rtn As Boolean = False
        Dim lStr As String = ""
        ' ModName and WhereAT are module-level markers, and WhereAT is reassigned before each
        ' stage, so its last value shows the stage reached when an error is logged.
        ModName = "do Item Inventory Common "
        Dim pItemType As String

        Try
            ' A null request object skips all work and returns False with a reason.
            If pObj Is Nothing Then
                pOutReason = "pObj is nothing "
                GoTo exitIt
            End If

            Dim pTypeObj As Object = pObj.Type.GetAsString
            WhereAT = "DIIC, Enter "
            ' This setting is only read in the no-existing-item path for N and S letters.
            Dim pUseSalesCopy As Boolean = FormSettings.chkItemSale4Cust.Checked

            GetIfThereEither(lStr, 12, True, FormSettings.cboCol, Nothing, False, False, "", 0, True, -4, "", "")
            If lStr <> "" Then
                lStr = Left(lStr, 1)
                If lStr = "Y" OrElse lStr = "T" OrElse lStr = "1" Then

                End If
            End If
            GetIfThereEither(CostStr, 3, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
            ' The cost is parsed and reformatted only when it is non-empty and non-zero, so "0"
            ' stays as typed, while "12.5" parses to 12.5 and is rewritten with FormatPrice.
            CostDbl = FixVal(CostStr, False, True)
            If CostStr <> "" AndAlso CostDbl <> 0 Then CostStr = Format(CostDbl, FormatPrice)
            CostAmtDbl = FixVal(CostAmtStr, False, True)
            If CostAmtStr <> "" AndAlso CostAmtDbl <> 0 Then CostAmtStr = Format(CostAmtDbl, FormatAmt)

            ' The settings combo gives the default type letter. It is not upper-cased, but the
            ' later comparisons against "I", "A", "N" and "S" are case-sensitive.
            pItemType = Left(FormSettings.cboTempInvItemType.Text, 1)

            GetIfThereEither(lStr, 5, False, FormSettings.cboCol, Nothing, False, False, "", 0, True, -4, "", pOutReason)


            ' A value found at index 5 overrides the default, upper-cased, so "service" becomes
            ' "S".
            If lStr <> "" Then
                pItemType = UCase(Left(lStr, 1))
            End If

            WhereAT = "DIIC, 11111 "

            If ThisItemNdx > -1 Then
                WhereAT = "DIIC, Item Ndx=" & ThisItemNdx
                ' An existing item's stored kind takes priority over the type letter.
                If ItemXTypeAR(ThisItemNdx) = ENORItemRet.orirItemInventoryRet OrElse ItemXTypeAR(ThisItemNdx) = ENORItemRet.orirItemInventoryAssemblyRet Then
                    WhereAT = "DIIC, Inventory Item Ndx=" & ThisItemNdx
                    'get data from one file to complete info
                    QBSetValCBO(pObj.SalesDesc, 7, False, False, Nothing)
                    If DescPurchase = "" Then
                        QBSetVal(pObj.PurchaseDesc, DescPurchase, False, False, False, "", True, CurrencyPurchaseFormat, "")
                    Else
                        ' When combo 9 has no text, the purchase description comes from index 7
                        ' instead of 9.
                        If FormSettings.cboCol(9).Text = "" Then
                            QBSetValCBO(pObj.PurchaseDesc, 7, False, False, Nothing)

                        Else
                            QBSetValCBO(pObj.PurchaseDesc, 9, False, False, FormSettings.cboCol)
                        End If
                    End If
                    QBSetValCBO(pObj.SalesPrice, 2, False, False, Nothing)

                    QBSetValCBO(pObj.ManufacturerPartNumber, 61, False, False, Nothing)

                    QBSetVal(pObj.PurchaseCost, CostStr, False, False, False, "", True, CurrencyPurchaseFormat, "")

                    ' The reorder point is set for plain inventory items only, not for assemblies.
                    If ItemXTypeAR(ThisItemNdx) = ENORItemRet.orirItemInventoryRet Then
                        QBSetValCBO(pObj.ReorderPoint, 7, False, False, FormSettings.cboCol)
                    End If

                    QBSetValCBO(pObj.Max, 8, False, False, FormSettings.cboCol)
                    QBSetValCBO(pObj.PrefVendorRef.FullName, 55, False, False, Nothing)

                ElseIf ItemXTypeAR(ThisItemNdx) = ENORItemRet.orirItemNonInventoryRet OrElse ItemXTypeAR(ThisItemNdx) = ENORItemRet.orirItemServiceRet OrElse ItemXTypeAR(ThisItemNdx) = ENORItemRet.orirItemOtherChargeRet Then

                    ' SalesAndPurchaseMod and SalesOrPurchaseMod are alternatives within
                    ' ORSalesPurchaseMod, and the stored flag picks which one is filled.
                    If ItemXSalesAndPurchaseAR(ThisItemNdx) = True Then
                        WhereAT = "DIIC,  AND Item Ndx=" & ThisItemNdx
                        If DescPurchase <> "" Then

                        End If
                        QBSetValCBO(pObj.ORSalesPurchaseMod.SalesAndPurchaseMod.SalesDesc, 7, False, False, Nothing)
                        If FormSettings.cboCol(9).Text = "" Then

                            QBSetValCBO(pObj.ORSalesPurchaseMod.SalesAndPurchaseMod.PurchaseDesc, 9, False, False, FormSettings.cboCol)
                        Else
                            QBSetValCBO(pObj.ORSalesPurchaseMod.SalesAndPurchaseMod.PurchaseDesc, 7, False, False, Nothing)
                        End If
                        QBSetValCBO(pObj.ORSalesPurchaseMod.SalesAndPurchaseMod.SalesPrice, 2, False, False, Nothing)

                        QBSetVal(pObj.ORSalesPurchaseMod.SalesAndPurchaseMod.PurchaseCost, CostStr, False, False, False, "", True, CurrencyPurchaseFormat, "")


                        QBSetValCBO(pObj.ORSalesPurchaseMod.SalesAndPurchaseMod.PrefVendorRef.FullName, 55, False, False, Nothing)
                        QBSetValCBO(ItemNonInventoryAdd.ORSalesPurchase.SalesAndPurchase.PrefVendorRef.FullName, 55, False, False, Nothing)
                    Else
                        WhereAT = "DIIC,  or Item Ndx=" & ThisItemNdx
                        QBSetValCBO(pObj.ORSalesPurchaseMod.SalesOrPurchaseMod.Desc, 7, False, False, Nothing)
                        QBSetValCBO(pObj.ORSalesPurchaseMod.SalesOrPurchaseMod.ORPrice.Price, 2, False, False, Nothing)

                    End If

                    ' The manufacturer part number is filled only for the N letter, whatever the
                    ' stored kind.
                    If Left(pItemType, 1) = "N" Then
                        QBSetValCBO(pObj.ManufacturerPartNumber, 61, False, False, Nothing)
                    End If
                End If

            Else
                ' no item found
                WhereAT = "DIIC, No Item Ndx=" & ThisItemNdx
                ' Without an existing item, only the letters I, A, N and S fill type-specific
                ' fields. Any other letter goes straight to the bar code and later steps.
                If Left(pItemType, 1) = "I" OrElse Left(pItemType, 1) = "A" Then
                    WhereAT = "DIIC, No Item  IA Ndx=" & ThisItemNdx
                    If DescPurchase = "" Then
                        QBSetVal(pObj.PurchaseDesc, DescPurchase, False, False, False, "", True, CurrencyPurchaseFormat, "")
                        ' DescPurchase is backfilled from Desc, so later code sees a non-empty
                        ' purchase description.
                        If DescPurchase = "" Then
                            DescPurchase = Desc
                        End If
                    Else
                        If FormSettings.cboCol(9).Text = "" Then

                            QBSetValCBO(pObj.PurchaseDesc, 7, False, False, Nothing)

                        Else
                            QBSetValCBO(pObj.PurchaseDesc, 9, False, False, FormSettings.cboCol)

                        End If
                    End If
                    QBSetValCBO(pObj.SalesDesc, 7, False, False, Nothing)

                    QBSetValCBO(pObj.SalesPrice, 2, False, False, Nothing)
                    QBSetVal(pObj.PurchaseCost, CostStr, False, False, False, "", True, CurrencyPurchaseFormat, "")

                    QBSetValCBO(pObj.ManufacturerPartNumber, 61, False, False, Nothing)

                    QBSetValCBO(pObj.PrefVendorRef.FullName, 55, False, False, Nothing)

                    If ThisItemNdx > -1 AndAlso ItemXTypeAR(ThisItemNdx) = ENORItemRet.orirItemInventoryRet Then
                        WhereAT = "DIIC, Reorder Item Ndx=" & ThisItemNdx
                        QBSetValCBO(pObj.ReorderPoint, 7, False, False, FormSettings.cboCol)
                    End If
                    WhereAT = "DIIC, No continue Item Ndx=" & ThisItemNdx
                    QBSetValCBO(pObj.Max, 8, False, False, FormSettings.cboCol)
                    QBSetValCBO(pObj.QuantityOnHand, 4, False, False, Nothing)
                    ' retB is shared state. When it equals 2 here, control jumps to exitIt with
                    ' rtn still False, which skips the bar code, tax, unit and active steps.
                    If retB = 2 Then
                        GoTo exitIt
                    End If

                ElseIf Left(pItemType, 1) = "N" OrElse Left(pItemType, 1) = "S" Then
                    WhereAT = "DIIC, NS Ndx=" & ThisItemNdx
                    If DescPurchase <> "" Then
                        QBSetVal(pObj.PurchaseDesc, DescPurchase, False, False, False, "", True, CurrencyPurchaseFormat, "")
                    ElseIf pUseSalesCopy Then
                        WhereAT = "DIIC, NS  4444 Ndx=" & ThisItemNdx
                        If FormSettings.cboCol(9).Text = "" Then
                            QBSetValCBO(pObj.ORSalesPurchaseMod.SalesAndPurchaseMod.PurchaseDesc, 9, False, False, FormSettings.cboCol)

                        Else
                            QBSetValCBO(pObj.ORSalesPurchaseMod.SalesAndPurchaseMod.PurchaseDesc, 7, False, False, Nothing)
                        End If
                        QBSetValCBO(pObj.ORSalesPurchaseMod.SalesAndPurchaseMod.SalesDesc, 7, False, False, Nothing)
                        QBSetValCBO(pObj.ORSalesPurchaseMod.SalesAndPurchaseMod.SalesPrice, 2, False, False, Nothing)
                        QBSetVal(pObj.ORSalesPurchaseMod.SalesAndPurchaseMod.PurchaseCost, CostStr, False, False, False, "", True, CurrencyPurchaseFormat, "")

                    Else
                        QBSetValCBO(pObj.ORSalesPurchaseMod.SalesOrPurchaseMod.Desc, 7, False, False, Nothing)
                        QBSetValCBO(pObj.ORSalesPurchaseMod.SalesOrPurchaseMod.ORPrice.Price, 2, False, False, Nothing)
                    End If
                    ' This is the same early exit as the I/A path, placed before the part number
                    ' is set.
                    If retB = 2 Then
                        GoTo exitIt
                    End If

                    If Left(pItemType, 1) = "N" Then
                        QBSetValCBO(pObj.ManufacturerPartNumber, 61, False, False, Nothing)
                    End If

                End If
            End If

            '11/24/2011 added bar code logic without reading a docs
            WhereAT = "DIIC, BarCode Ndx=" & ThisItemNdx
            QBSetValCBO(pObj.BarCode.BarCodeValue, 132, False, False, Nothing)

            ' The override flag is set only on requests whose type name ends in "Mod", and only
            ' when a bar code value was actually set.
            If pObj.BarCode.BarCodeValue.IsSet AndAlso pObj.Type.GetAsString.EndsWith("Mod") Then pObj.BarCode.AllowOverride.SetValue(True)
            WhereAT = "DIIC, US Check Ndx=" & ThisItemNdx
            If QBCountry <> "US" Then
                ' Tax-included pricing is applied only for non-US files and only when option
                ' setting 15 is checked.
                If FormMain.lstOptSettings.GetItemChecked(15) Then
                    WhereAT = "DIIC, non US Ndx=" & ThisItemNdx
                    ' A failure here is recorded in Ern/Erd but does not stop the routine, so rtn
                    ' can still become True.
                    Try
                        pObj.IsTaxIncluded.SetValue(True)
                    Catch ex As Exception
                        Ern = Err.Number
                        Erd = ex.Message
                    End Try
                End If
            End If

            WhereAT = "DIIC, UOM " & ThisItemNdx
            ' The unit-of-measure failure is also recorded and swallowed, for the same reason.
            Try
                QBSetValCBO(pObj.UnitOfMeasureSetRef.FullName, 102, False, False, Nothing)
            Catch ex As Exception
                Ern = Err.Number
                Erd = ex.Message
                If MyTesting Then Stop
            End Try
            If pActiveStr <> "" Then
                WhereAT = "DIIC, Active " & ThisItemNdx & " active=" & pActiveStr

                pActiveStr = UCase(Left(pActiveStr, 1))
                ' Only the first letter counts: "Inactive", "False", "No" and "0" give False,
                ' while anything else, for example "Yes", gives True.
                pObj.IsActive.SetValue(pActiveStr <> "I" AndAlso pActiveStr <> "F" AndAlso pActiveStr <> "N" AndAlso pActiveStr <> "0")
            End If

            rtn = True

        Catch ex As Exception

            Ern = Err.Number
            Erd = ex.Message
            ' The reason combines the error number, the message and any inner message, plus the
            ' stack trace when testing.
            pOutReason = "Do Item Inventory Common Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then
                pOutReason &= " " & ex.InnerException.Message
            End If
            If MyTesting Then
                If ex.StackTrace IsNot Nothing Then pOutReason &= " " & ex.StackTrace.ToString
            End If
            If MyTesting Then
                Dim s As String = Right(ex.StackTrace, 20)
                Stop
            End If

            ' The record counter and name are passed so the critical error can be tied to the row
            ' being processed.
            DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        End Try

exitIt:

        ' Every path logs here, including the early GoTo exits, with the final result and reason.
        fnDebug("do Item Inventory Common exit " & rtn & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")

        ' The result is returned by assigning to the function name.
        DoItemInventoryCommon = rtn
    End Function

End Module
