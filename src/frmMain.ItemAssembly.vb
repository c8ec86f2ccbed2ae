Option Strict Off
Option Explicit On

Partial Friend Class frmMain

    ''' <summary>
    ''' One row of the Item Assemblies template. The assembly's name, description, price and cost
    ''' are read from the cells named on the settings form (txtItemAssmbCell 0 to 3); each row adds
    ''' one component, the item in the item column with the quantity in the qty column. The first
    ''' row starts the assembly add in RequestMsgSet with the settings form's income, COGS and
    ''' asset accounts; ProcessInput sends it after the last row. A row without an item adds
    ''' nothing. Returns False when the assembly has no name, or on an error.
    ''' </summary>
    Private Function DoItemAssemblyRow(Optional ByRef pOutReason As String = "") As Boolean
        Dim AssmName As String = "", AssmDesc As String = "", AssmPrice As String = "", AssmCost As String = ""
        Dim CompItem As String = ""
        Dim CompQty As String = ""
        Dim AssmLine As Object

        DoItemAssemblyRow = False
        pOutReason = ""
        Try
            If Len(RequestMsgSet.ToXMLString) <= MinReqSize Then
                With FormSettings
                    GetIfThereEither(AssmName, -3, False, Nothing, Nothing, False, False, "", 0, True, -4, .txtItemAssmbCell(0).Text, pOutReason)
                    GetIfThereEither(AssmDesc, -3, False, Nothing, Nothing, False, False, "", 0, True, -4, .txtItemAssmbCell(1).Text, pOutReason)
                    GetIfThereEither(AssmPrice, -3, False, Nothing, Nothing, False, False, "", 0, True, -4, .txtItemAssmbCell(2).Text, pOutReason)
                    GetIfThereEither(AssmCost, -3, False, Nothing, Nothing, False, False, "", 0, True, -4, .txtItemAssmbCell(3).Text, pOutReason)
                End With
                If AssmName = "" Then
                    pOutReason = "Item Assembly name is blank in cell " & FormSettings.txtItemAssmbCell(0).Text
                    DoErrorsNoReturnCancelStop(pOutReason, "ERROR" & vbTab & InCntWorkingOn & vbTab & vbTab & pOutReason, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, vbNo, False, False, True, False, Nothing)
                    Exit Try
                End If
                If AssmDesc = "" Then AssmDesc = Replace(AssmName, ":", " - ")

                TrnsAdd = RequestMsgSet.AppendItemInventoryAssemblyAddRq
                TrnsAdd.Name.SetValue(AssmName)
                QBSetVal(TrnsAdd.SalesDesc, AssmDesc)
                QBSetVal(TrnsAdd.PurchaseDesc, AssmDesc)
                If AssmPrice <> "" Then QBSetVal(TrnsAdd.SalesPrice, Format(FixVal(AssmPrice, False, True), "0.00###"))
                If AssmCost <> "" Then QBSetVal(TrnsAdd.PurchaseCost, Format(FixVal(AssmCost, False, True), "0.00###"))
                QBSetValFN(TrnsAdd.IncomeAccountRef, B4DLM(FormSettings.cboAccntIncome.Text, ""))
                QBSetValFN(TrnsAdd.COGSAccountRef, B4DLM(FormSettings.cboAccntCOGS.Text, ""))
                QBSetValFN(TrnsAdd.AssetAccountRef, B4DLM(FormSettings.cboAccntAsset.Text, ""))
            End If

            GetIfThereEither(CompItem, cboColsItemNoEn, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
            If CompItem <> "" Then
                GetIfThereEither(CompQty, cboColsQtyEn, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
                AssmLine = TrnsAdd.ItemInventoryAssemblyLineList.Append
                QBSetValFN(AssmLine.ItemInventoryRef, CompItem)
                QBSetVal(AssmLine.Quantity, CompQty)
                iLineCntThisOrder += 1
            End If
            DoItemAssemblyRow = True
        Catch ex As Exception
            pOutReason = "Do Item Assembly Row Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then pOutReason &= " " & ex.InnerException.Message
            If MyTesting Then Stop
            DoErrorsNoReturnCancelStop(pOutReason, "ERROR" & vbTab & InCntWorkingOn & vbTab & vbTab & pOutReason, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, vbNo, False, False, True, False, Nothing)
        End Try
        fnDebug("Do Item Assembly Row Exit " & DoItemAssemblyRow & " " & pOutReason & " item=" & CompItem & " qty=" & CompQty)
    End Function

End Class
