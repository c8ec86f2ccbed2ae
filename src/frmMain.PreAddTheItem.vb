' Checks a spreadsheet row's item and gathers what is needed to create it in QuickBooks.
' PreAddTheItem validates the name and may place it under a configured parent. It returns early
' when that full name is already in the loaded item list. Otherwise it picks a sales tax code,
' reads account and type columns through GetIfThereEither with settings defaults, and passes
' everything to AddTheItem. The result comes back as the Boolean plus the ByRef pOutReason text,
' and shared state such as Item, UseItem, ThisItemNdx, ListID, EditSequence, V2 and CostStr is
' written along the way.
Imports Interop.QBFC16
Imports VB = Microsoft.VisualBasic
Imports System.Runtime.InteropServices

Imports Excel = Microsoft.Office.Interop.Excel
Imports Microsoft.Office.Interop.Excel

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Returns True when the parented name already exists, when AddTheItem succeeds, or when it
    ''' fails with retB at 7. Otherwise it returns False, with pOutReason set where a check supplied
    ''' one. A non-empty pName replaces the shared Item as the name to process.
    ''' </summary>
    Public Function PreAddTheItem(Optional ByRef pName As String = "", Optional ByRef pTaxable As String = "", Optional ByRef pFrom As String = "", Optional ByVal pBarCode As String = "", Optional ByVal pItemType As String = "", Optional ByRef pOutReason As String = "") As Boolean

        Dim Xcnt As Integer
        Dim theItemFound As String
        Dim TName As String
        Dim TPrice As String
        Dim TCost As String
        Dim tIType As String
        Dim TTaxable As String
        Dim UsingCOGS As String
        Dim TmpItem As String
        Dim ItemRetType As Object
        Dim ItemRet As Object
        Dim tmp As String = ""
        Dim ParentItemUsed As String = ""
        Dim tList As String = ""
        pOutReason = ""
        ' retB is reset so an answer left from an earlier prompt cannot trigger the Cancel exit
        ' below or the success override after AddTheItem.
        retB = 0
        Try
            TmpItem = Item
            If pName <> "" Then
                TmpItem = pName
            End If
            fnDebug("Pre Add the Item item=" & TmpItem & "/" & pTaxable, 5, False, True, True, False, False, False, 2000000, 0, "")
            If TmpItem = "" Then
                pOutReason = "Item Blank"
                Exit Try
            End If
            ' Each colon-separated segment is one level of the item hierarchy, so "Parts:Bolts:M6"
            ' gives three segments and is rejected when ItemMaxSubs is 2.
            sAR = Split(TmpItem, ":")
            If sAR.Length > ItemMaxSubs Then
                pOutReason = "Too Many sub-items cnt=" & sAR.Length & " item=" & TmpItem & " row=" & Row
                DoErrorsNoReturnCancelStop(pOutReason, "ERROR" & vbTab & Row & vbTab & TmpItem & vbTab & pOutReason, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                Exit Try
            End If
            ' The length check is skipped when ItemMaxLen is 0 and applies only to a pName without
            ' a colon. After the error prompt, the row stops only when retB is vbCancel; any other
            ' answer lets processing go on.
            If ItemMaxLen > 0 Then
                If Len(pName) > ItemMaxLen Then
                    If InStr(pName, ":") = 0 Then
                        fnDebug("Pre Add the item name exceeds max len=" & Len(pName) & " max=" & ItemMaxLen & " row=" & InCntWorkingOn, 5, False, True, True, False, False, False, 2000000, 0, "")
                        pOutReason = "item name (" & pName & ") exceeds max len=" & Len(pName) & " max=" & ItemMaxLen
                        tmp = "ERROR"
                        DoErrorsNoReturnCancelStop(pOutReason, tmp & vbTab & InCntWorkingOn & vbTab & pName & vbTab & pOutReason, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                        If retB = vbCancel Then
                            Exit Try
                        End If
                    End If
                End If
            End If
            ParentItemUsed = ""
            ' With settings option 3 checked and a parent chosen, an item not already starting
            ' with ParentItemGlobal becomes "Parent:Item". The new name is written back to Item
            ' and UseItem for later steps.
            If FormSettings.lstOptFrmSettingsItem.GetItemChecked(3) Then
                If FormSettings.cboItemsParent.Text <> "" Then
                    If VB.Left(TmpItem, Len(ParentItemGlobal)) <> ParentItemGlobal Then
                        If ParentItemGlobal <> "" Then
                            TmpItem = ParentItemGlobal & ":" & TmpItem
                            Item = TmpItem
                            UseItem = Item
                            ' The match is case-insensitive over the first ItemXndx entries of
                            ' ItemXFNAR. A hit means the item exists, so the method returns True
                            ' with ThisItemNdx pointing at it and adds nothing.
                            theItemFound = UCase(TmpItem)
                            ' When no match is found, this code becomes the item type letter
                            ' handed to AddTheItem.
                            ParentItemUsed = ParentItemGlobalOrTypeCodeStr
                            For Xcnt = 0 To ItemXndx - 1
                                If theItemFound = UCase(ItemXFNAR(Xcnt)) Then
                                    PreAddTheItem = True
                                    ThisItemNdx = Xcnt
                                    ParentItemUsed = VB.Left(ParentItemGlobalOrTypeStr, 1)
                                    If ParentItemGlobalOrType = 4 Then
                                        ParentItemUsed = "A"
                                    End If
                                    Exit Try
                                End If
                            Next Xcnt
                        End If
                    End If
                End If
            End If

            ' PaySalesTax of 0 or more forces the taxable code. Otherwise a pTaxable starting with
            ' "F" (any case) is taxable and anything else is non-taxable. chkItemIsNotTaxable then
            ' overrides to non-taxable.
            TTaxable = DefaultNonTaxableSalesTaxCode
            If PaySalesTax > -1 Then
                TTaxable = DefaultTaxableSalesTaxCode
            ElseIf UCase(VB.Left(pTaxable, 1)) = "F" Then
                TTaxable = DefaultTaxableSalesTaxCode
            ElseIf UCase(VB.Left(pTaxable, 1)) = "N" Then
                TTaxable = DefaultNonTaxableSalesTaxCode
            Else
                TTaxable = DefaultNonTaxableSalesTaxCode
            End If
            If FormSettings.chkItemIsNotTaxable.Checked = True Then
                TTaxable = DefaultNonTaxableSalesTaxCode
            End If
            ' For rows not from QuickBooks, a non-empty column 6 value replaces the chosen tax
            ' code; theItemFound is reused here as the output buffer.
            If pFrom <> "QuickBooks" Then
                GetIfThereEither(theItemFound, 6, False, FormSettings.cboCol, Nothing, False, False, "", 0, True, -4, "", pOutReason)
                If theItemFound <> "" Then
                    TTaxable = theItemFound
                End If
            End If
            ' The column 11 value is passed to AddTheItem as tIType.
            GetIfThereEither(tIType, 11, False, FormSettings.cboCol, Nothing, False, False, "", 0, True, -4, "", "")
            ListID = "" 'for good measure clear it
            EditSequence = ""
            ' FixAccnt below takes V2 as a text; it may still hold the item an inventory row read.
            V2 = Nothing
            fnDebug("Add the Item Entered ", 5, False, True, True, False, False, False, 2000000, 0, "")
            ' Columns 2, 1 and 0 supply the asset, COGS and income accounts. A blank one falls
            ' back to the matching settings combo text, run through FixAccnt with "Num".
            GetIfThereEither(TName, 2, False, FormSettings.cboCol, Nothing, False, False, "", 0, True, -4, "", pOutReason)
            If TName = "" Then
                TName = FormSettings.cboAccntAsset.Text
                TName = FixAccnt(TName, V2, V3, "Num", "")
            End If
            GetIfThereEither(TCost, 1, False, FormSettings.cboCol, Nothing, False, False, "", 0, True, -4, "", pOutReason)
            If TCost = "" Then
                TCost = FormSettings.cboAccntCOGS.Text
                TCost = FixAccnt(TCost, V2, V3, "Num", "")
            End If
            GetIfThereEither(TPrice, 0, False, FormSettings.cboCol, Nothing, False, False, "", 0, True, -4, "", pOutReason)
            If TPrice = "" Then
                TPrice = FormSettings.cboAccntIncome.Text
                TPrice = FixAccnt(TPrice, V2, V3, "Num", "")
            End If

            ' B4DLM runs after the fallbacks, so column values and settings defaults both pass
            ' through it.
            TPrice = B4DLM(TPrice, "")
            TCost = B4DLM(TCost, "")
            TName = B4DLM(TName, "")
            UsingCOGS = TCost

            ' The column 3 value is used only as a fallback when CostStr is empty; tList is then
            ' reused for the item type letter.
            GetIfThereEither(tList, 3, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
            If CostStr = "" Then
                CostStr = tList
            End If
            ' When chkItemNotFoundAsk is checked, nothing is added and the method returns False;
            ' the assignment does nothing.
            If FormSettings.chkItemNotFoundAsk.Checked = True Then
                Xcnt = Xcnt
            Else
                ' Type letter precedence, lowest first: cboTempInvItemType, pItemType,
                ' ParentItemUsed. For example, a setting of "Inventory" and pItemType "Service"
                ' with no parent gives "S".
                tList = VB.Left(FormSettings.cboTempInvItemType.Text, 1)
                If pItemType <> "" Then
                    tList = VB.Left(pItemType, 1)
                End If
                If ParentItemUsed <> "" Then
                    tList = ParentItemUsed
                End If
                PreAddTheItem = AddTheItem(TmpItem, tList, ItemRetType, ItemRet, TPrice, TCost, TName, UsingCOGS, PriceStr, CostStr, TTaxable, "", "", pBarCode, "", tIType, pOutReason)
                If PreAddTheItem = False Then
                    ' A failed add still counts as success when retB holds 7, the value of vbNo.
                    If retB = 7 Then
                        PreAddTheItem = True
                    End If
                End If
            End If
        Catch ex As Exception
            ' The report joins the message, any inner exception message and, under MyTesting, the
            ' stack trace. The return value keeps whatever was set before the exception.
            Ern = Err.Number : Erd = ex.Message
            pOutReason = "Pre Add The mItem Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then pOutReason = pOutReason & " " & ex.InnerException.Message
            If MyTesting = True AndAlso ex.StackTrace IsNot Nothing Then pOutReason = pOutReason & " " & ex.StackTrace.ToString()
            If MyTesting = True Then Stop
            DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        End Try
        ' Runs on every exit path, including the early Exit Try cases and after the Catch.
        fnDebug("Pre add the Item Exit " & PreAddTheItem & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
    End Function
    ''' <summary>
    ''' When DoingQBOE is set, the inventory item type list is cut to the single "Service" choice;
    ''' otherwise it is left unchanged. Every call returns False.
    ''' </summary>
    Function SetUp4QB() As Boolean

        If DoingQBOE = True Then
            FormSettings.cboInvItemType.Items.Clear()
            FormSettings.cboInvItemType.Items.Add("Service")
        End If
        Return False
    End Function
End Class
