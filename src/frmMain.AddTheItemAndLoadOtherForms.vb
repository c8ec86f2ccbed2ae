' Adds one item per call through the QBFC add helpers, and loads and hides the program's secondary
' forms. AddTheItem works out the tax code, part number, barcode, class flag and description from
' its arguments, the current row and the settings form. It then picks an add helper by the first
' letter of the item type and reads the created item back from the shared Response. Its outcome
' travels through shared state as well as its return value: CommonM.retB holds the dialog answer,
' CommonM.bSkipLine marks the row to skip, and ListID, EditSequence and the typed item fields keep
' the new item. LoadOtherFormsB4QB and LoadOtherFormsAfterQB each load a fixed set of forms and
' report failures through the shared error dialog.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports Renci.SshNet

Imports Interop.QBFC16

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True when the item was added and registered, or when the add was refused with status
    ''' 3100 and a message containing "already in". pOutOrItemType is set before the add call, so
    ''' the caller sees the chosen type even when the add fails. pOutReason collects the text of any
    ''' failure.
    ''' </summary>
    Public Function AddTheItem(ByRef pItem As String, ByRef pItemType As Object, ByRef pOutOrItemType As ENORItemRet, ByRef pOutObj As Object, ByRef pAI As String, ByRef pAC As String, ByRef pAA As String, ByRef pAE As String, ByRef pPrice As String, ByRef pCost As String, ByRef pTaxCode As String, Optional ByRef pTaxable As String = "", Optional ByRef pMPN As String = "", Optional ByRef pBarCode As String = "", Optional pVendor As String = "", Optional pUOMSet As String = "", Optional ByRef pOutReason As String = "") As Boolean
        Dim Tmp As String = "" 'generic variables
        Dim strTmp1 As String = ""

        Dim tmpVendor As String

        Dim i As Integer
        Dim bRetB As Boolean
        Dim pItemO As Object = Nothing
        Dim pItemStr As String
        Dim ItemClassStr As String
        Dim cItemType As String
        Dim cErr As String = ""
        Dim cStAns As String = ""
        ' The row's own description, put back at the end: the one built below is the new item's.
        Dim DescRow As String = Desc
        Try

            Tmp = "Pre Add The Item/Type/pTaxCode/Taxable " & pItem & "/" & pItemType & "/" & pTaxCode & "/" & pTaxable & " AI" & pAI & " AE=" & pAE & " AC=" & pAC & " AA=" & pAA

            CommonM.fnDebug(Tmp, 5, False, True, True, False, False, False, 2000000, 0, "")

            ' The part number passed to the add comes from pMPN if given, else MfgNo, and is only
            ' looked up in the row when both are empty.
            tmpVendor = MfgNo
            If pMPN <> "" Then tmpVendor = pMPN
            If tmpVendor = "" Then GetIfThereEither(tmpVendor, 11 + 50, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")


            If pBarCode = "" Then
                GetIfThereEither(pBarCode, 120 + 12, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
            End If

            pItemStr = pItem
            ItemClassStr = ""
            ' The colon-split of the name is stored in the shared CommonM fields rather than in
            ' locals.
            CommonM.sAR = Split(pItem, ":")
            CommonM.sarCnt = CommonM.sAR.GetUpperBound(0)
            ' The length limit is checked only for names without a colon. When option 12 is
            ' checked the long name goes to the add unreported. Otherwise only a Cancel answer
            ' stops here, and any other answer carries on to the add.
            If ItemMaxLen > 0 And Len(pItemStr) > ItemMaxLen And InStr(pItemStr, ":") = 0 Then
                If lstOptSettingsPro.GetItemChecked(12) = False Then
                    Tmp = "Add the item name exceeds max len=" & CStr(Len(pItemStr)) & " max=" & CStr(ItemMaxLen)
                    CommonM.fnDebug(Tmp, 5, False, True, True, False, False, False, 2000000, 0, "")
                    pOutReason = "Item name (" & pItemStr & ") exceeds QuickBooks's max len=" & CStr(Len(pItemStr)) & " max=" & CStr(ItemMaxLen) & "row=" & CStr(CommonM.InCntWorkingOn)
                    cErr = "ERROR"
                    cStAns = "YES to continue, NO to terminate, Cancel to cancel operation"
                    Tmp = cErr & vbTab & CommonM.InCntWorkingOn & vbTab & pItem & vbTab & pOutReason
                    CommonM.DoErrorsNoReturnCancelStop(pOutReason, Tmp, cStAns, MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                    If CommonM.retB = MsgBoxResult.Cancel Then
                        GoTo RoutExit
                    End If
                End If
            End If

            ' An explicit pTaxCode wins. Example: pTaxCode "", pTaxable "yes" and PaySalesTax 0
            ' give DefaultTaxableSalesTaxCode, while "no" gives the non-taxable code. The settings
            ' checkbox below overrides both cases.
            cItemType = pTaxCode
            If pTaxCode = "" AndAlso pTaxable <> "" AndAlso PaySalesTax > -1 Then
                If UCase(Microsoft.VisualBasic.Left(pTaxable, 1)) = "T" OrElse UCase(Microsoft.VisualBasic.Left(pTaxable, 1)) = "Y" Then
                    cItemType = DefaultTaxableSalesTaxCode
                Else
                    cItemType = DefaultNonTaxableSalesTaxCode
                End If
            End If
            If FormSettings.chkItemIsNotTaxable.Checked Then
                cItemType = DefaultNonTaxableSalesTaxCode
            End If

            strTmp1 = pCost
            bRetB = False
            pOutObj = Nothing

            Dim cClass = ""
            ' strTmp1 starts as pCost but may be replaced from the row. Its first character
            ' becomes cClass as the text of a Boolean: "Yes" gives "True", "No" gives "False", and
            ' an empty value leaves cClass "". Only the non-inventory and service adds receive it.
            GetIfThereEither(strTmp1, 12, True, FormSettings.cboCol, Nothing, False, False, "", 0, True, -4, "", "")
            If strTmp1 <> "" Then
                strTmp1 = Microsoft.VisualBasic.Left(strTmp1, 1)
                cClass = CStr(strTmp1 = "T" OrElse strTmp1 = "Y" OrElse strTmp1 = "1")
            End If


            GetIfThereEither(Vendor, 55, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")

            ' GetDesc runs only for an empty description and only while option 35 is unchecked.
            ' The trademark sign is then blanked in every case.
            If Desc = "" Then
                If lstOptSettings.GetItemChecked(35) = False Then Desc = GetDesc(0, True, False, pOutReason)
            End If
            Desc = Replace(Desc, "™", " ")

            ' With item option 1 checked, the description is forced to the item name (option 0) or
            ' to DescOrig, discarding anything built above.
            If FormSettings.lstOptFrmSettingsItem.GetItemChecked(1) = True Then
                If FormSettings.lstOptFrmSettingsItem.GetItemChecked(0) = True Then
                    Desc = pItem
                Else
                    Desc = DescOrig
                End If
            End If

            Dim ItemActiveStr = ""
            GetIfThereEither(ItemActiveStr, 10, False, FormSettings.cboCol, Nothing, False, False, "", 0, True, -4, "", "")

            ' Only the first letter of the type counts, upper-cased, so "inventory" and "Item"
            ' both take this branch. Any letter other than I, A, N, S, O or G falls to the
            ' unknown-type dialog.
            If UCase(Microsoft.VisualBasic.Left(pItemType, 1)) = "I" Then 'ItemInventory
                pOutOrItemType = ENORItemRet.orirItemInventoryRet
                bRetB = ItemInventoryAddSub(pItemStr, "", Desc, DescPurchase, pPrice,
                                            pAI, pAC, pAA, cItemType, pCost, tmpVendor, pBarCode,
                                            pVendor, pUOMSet, ItemActiveStr, pOutReason)
                ' A Cancel answer (retB 2) leaves without marking the row. A No answer (7), a zero
                ' retB or a missing Response or Detail marks the row skipped and leaves, which
                ' also bypasses the failure dialog further down. A False result with any other
                ' answer but a present Detail still stores it and then reaches the failure block.
                If bRetB = False And CommonM.retB = 2 Then
                    GoTo RoutExit
                End If
                If bRetB = False And CommonM.retB = 7 Then
                    CommonM.bSkipLine = True
                    GoTo RoutExit
                ElseIf bRetB = False And CommonM.retB = 0 Then
                    CommonM.bSkipLine = True
                    GoTo RoutExit
                ElseIf Response Is Nothing Then
                    CommonM.bSkipLine = True
                    GoTo RoutExit
                ElseIf Response.Detail Is Nothing Then
                    CommonM.bSkipLine = True
                    GoTo RoutExit
                End If
                ' Response.Detail is left by the add helper; it is kept both in the typed field
                ' and in pOutObj for the caller.
                ItemInventoryRet = Response.Detail
                pOutObj = ItemInventoryRet
            ElseIf UCase(Microsoft.VisualBasic.Left(pItemType, 1)) = "A" Then

                pOutOrItemType = ENORItemRet.orirItemInventoryAssemblyRet
                bRetB = ItemInventoryAssemblyAddSub(pItemStr, ItemClassStr, Desc, pPrice,
                                                    pAI, pAC, pAA, cItemType, pCost,
                                                    True, True, False, Vendor, "", pUOMSet, pBarCode,
                                                    ItemActiveStr, DescPurchase, pOutReason)
                If bRetB = False And CommonM.retB = 2 Then
                    GoTo RoutExit
                End If
                If bRetB = False And CommonM.retB = 7 Then
                    CommonM.bSkipLine = True
                    GoTo RoutExit
                ElseIf bRetB = False And CommonM.retB = 0 Then
                    CommonM.bSkipLine = True
                    GoTo RoutExit
                ElseIf Response Is Nothing Then
                    CommonM.bSkipLine = True
                    GoTo RoutExit
                ElseIf Response.Detail Is Nothing Then
                    CommonM.bSkipLine = True
                    GoTo RoutExit
                End If
                ItemInventoryAssemblyRet = Response.Detail
                pOutObj = ItemInventoryAssemblyRet
            ElseIf UCase(Microsoft.VisualBasic.Left(pItemType, 1)) = "N" Then 'item non inventory
                pOutOrItemType = ENORItemRet.orirItemNonInventoryRet
                bRetB = ItemNonInventoryAddSub(pItemStr, ItemClassStr, Desc, PriceStr, pAI,
                                               pAE, cItemType, pCost, tmpVendor, pBarCode,
                                               pVendor, pUOMSet, ItemActiveStr, DescPurchase, cClass,
                                               pOutReason)
                If bRetB = False And CommonM.retB = 2 Then
                    GoTo RoutExit
                End If
                If bRetB = False And CommonM.retB = 7 Then
                    CommonM.bSkipLine = True
                    GoTo RoutExit
                ElseIf bRetB = False And CommonM.retB = 0 Then
                    CommonM.bSkipLine = True
                    GoTo RoutExit
                ElseIf Response Is Nothing Then
                    CommonM.bSkipLine = True
                    GoTo RoutExit
                ElseIf Response.Detail Is Nothing Then
                    CommonM.bSkipLine = True
                    GoTo RoutExit
                End If
                ItemNonInventoryRet = Response.Detail
                pOutObj = ItemNonInventoryRet
            ElseIf UCase(Microsoft.VisualBasic.Left(pItemType, 1)) = "S" Then
                pOutOrItemType = ENORItemRet.orirItemServiceRet
                bRetB = ItemServiceAddSub(pItemStr, Desc, pPrice, pAI, pAE, ItemClassStr,
                                          cItemType, pCost, pVendor, pUOMSet, pBarCode,
                                          ItemActiveStr, DescPurchase, cClass, pOutReason)
                If bRetB = False And CommonM.retB = 2 Then
                    GoTo RoutExit
                End If
                If bRetB = False And CommonM.retB = 7 Then
                    CommonM.bSkipLine = True
                    GoTo RoutExit
                ElseIf bRetB = False And CommonM.retB = 0 Then
                    CommonM.bSkipLine = True
                    GoTo RoutExit
                ElseIf Response Is Nothing Then
                    CommonM.bSkipLine = True
                    GoTo RoutExit
                ElseIf Response.Detail Is Nothing Then
                    CommonM.bSkipLine = True
                    GoTo RoutExit
                End If
                ItemServiceRet = Response.Detail
                pOutObj = ItemServiceRet
            ElseIf UCase(Microsoft.VisualBasic.Left(pItemType, 1)) = "O" Then
                pOutOrItemType = ENORItemRet.orirItemOtherChargeRet
                bRetB = ItemOtherChargeAddSub(pItemStr, ItemClassStr, Desc, pPrice, pAI, pAE, cItemType,
                                               pCost, "", pBarCode,
                                               pVendor, "", ItemActiveStr, pOutReason)
                If bRetB = False And CommonM.retB = 2 Then
                    GoTo RoutExit
                End If
                If bRetB = False And CommonM.retB = 7 Then
                    CommonM.bSkipLine = True
                    GoTo RoutExit
                ElseIf bRetB = False And CommonM.retB = 0 Then
                    CommonM.bSkipLine = True
                    GoTo RoutExit
                ElseIf Response Is Nothing Then
                    CommonM.bSkipLine = True
                    GoTo RoutExit
                ElseIf Response.Detail Is Nothing Then
                    CommonM.bSkipLine = True
                    GoTo RoutExit
                End If
                ItemOtherChargeRet = Response.Detail
                pOutObj = ItemOtherChargeRet
            ElseIf UCase(Microsoft.VisualBasic.Left(pItemType, 1)) = "G" Then
                pOutOrItemType = ENORItemRet.orirItemGroupRet
                bRetB = ItemGroupAddSub(pItemStr, "", Desc, "", "", "", "", "", "", True, True, False,
                                        "", "", pBarCode, ItemActiveStr, pOutReason)
                ' Unlike the other branches, a failed group add leaves without setting
                ' CommonM.bSkipLine.
                If bRetB = False And CommonM.retB = 2 Then
                    GoTo RoutExit
                End If
                If bRetB = False And CommonM.retB = 7 Then
                    GoTo RoutExit
                ElseIf bRetB = False And CommonM.retB = 0 Then
                    GoTo RoutExit
                ElseIf Response Is Nothing Then
                    GoTo RoutExit
                ElseIf Response.Detail Is Nothing Then
                    GoTo RoutExit
                End If
                ItemGroupRet = Response.Detail
                pOutObj = ItemGroupRet
            Else
                CommonM.Msg = "Unknown Item Type in Pre Add The Item=" & pItemType
                ' bRetB is forced False, so after this dialog control reaches the failure block
                ' below unless the answer was Cancel.
                DoErrorsNoReturnStdCancel(CommonM.Msg, ErrorToString(), "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel, 7, False, False, True, 1, False, Nothing)
                If CommonM.retB = 2 Then
                    lblMsg.Text = "Operation Canceled (DTIA5332)"
                End If
                bRetB = False
            End If

            If bRetB = False Then
                ' Cancel from any earlier dialog ends here without a second message.
                If bRetB = False And CommonM.retB = 2 Then
                    GoTo RoutExit
                End If
                cStAns = "ERROR"
                ' This refusal is treated as success: it is only logged with the "added" tag and
                ' the function returns True without any dialog.
                If StatusCode = 3100 And InStr(StatusMessage, "already in") > 0 Then ' this is darned picky quickbooks
                    cStAns = "INFO"
                    CommonM.Msg = "Add Item failed rec#=" & CStr(CommonM.InCntWorkingOn) & " " & pItem & vbCrLf & CStr(StatusCode) & " " & StatusMessage
                    CommonM.WriteLog(CommonM.Msg, False, False, "", "", "", "", "", "", "added", "")
                    bRetB = True
                    GoTo RoutExit
                Else
                    ' The message prefers the QBFC status. With StatusCode 0 it uses the last
                    ' error number and text kept in CommonM.
                    If StatusCode <> 0 Then
                        cErr = CStr(StatusCode) & " " & StatusMessage
                    Else
                        cErr = CStr(CommonM.Ern) & " " & CommonM.Erd
                    End If
                    CommonM.Msg = "Add Item failed rec#=" & CStr(CommonM.InCntWorkingOn) & " " & pItem & vbCrLf & cErr
                    Tmp = cStAns & vbTab & CommonM.InCntWorkingOn & vbTab & pItem & vbTab & CommonM.Msg
                    DoErrorsNoReturn(CommonM.Msg, Tmp, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel, 7, False, False, True, False, Nothing)
                    If CommonM.retB = 2 Then
                        lblMsg.Text = "Operation Stopped (DTIA5341)"
                        GoTo RoutExit
                    Else
                        ' cStAns is "ERROR" on this path, so bRetB stays False after any answer
                        ' other than Cancel.
                        bRetB = cStAns = "INFO"
                    End If
                End If
            Else
                strTmp1 = ""
                If pOutObj Is Nothing Then
                    lblMsg.Text = "Do The Item Add - pOutObj is nothing " & pItem
                    CommonM.fnDebug(lblMsg.Text, 5, False, True, True, False, False, False, 2000000, 0, "")
                Else
                    ' ListID is read late-bound, which works for each of the six typed results
                    ' because Option Strict is Off.
                    strTmp1 = pOutObj.ListID.getValue
                End If
                ' Slot 10 of TheCountsAR counts added items; it grows only on the success path.
                TheCountsAR(10) = TheCountsAR(10) + 1

                Dim ItemRet As Object
                ItemRet = Response.Detail
                If ItemRet IsNot Nothing Then 'add item to collection of imported items
                    ' A custom-field failure stops the add only when the user chose Cancel;
                    ' otherwise the item is still registered.
                    If Not DoCustomFldsLists(ItemRet, pOutReason) AndAlso CommonM.retB = 2 Then
                        GoTo RoutExit
                    End If

                    ' ListID and EditSequence are form-level fields, so later code that edits or
                    ' links this item reads them from here.
                    ListID = ItemRet.ListID.getValue
                    EditSequence = ItemRet.EditSequence.getValue

                    ' The registration result becomes the return value, so a successful add can
                    ' still return False.
                    bRetB = AddItemToARandCollection(pItem, pItemO, pOutObj, pOutOrItemType, -9999, False, Nothing, pOutReason)
                Else
                    'messed up in quickbooks, can't get the item back after the add
                    i = i
                End If
                ' If Detail came back empty, ListID still holds whatever the previous item left in
                ' it when the log is written.
                DoWriteLog(pItemStr, "", "", "", "Item", ListID, Nothing, "Added", "")
            End If
        Catch ex As Exception

            ' The return value keeps whatever bRetB held when the exception was thrown. The stack
            ' trace is added to the reason only in testing runs.
            CommonM.Ern = Err.Number
            CommonM.Erd = ex.Message
            pOutReason = "Add The Item  Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then
                pOutReason = pOutReason & " " & ex.InnerException.Message
            End If
            If MyTesting Then
                If ex.StackTrace IsNot Nothing Then
                    pOutReason = pOutReason & " " & ex.StackTrace.ToString
                End If
            End If
            If MyTesting Then System.Diagnostics.Debugger.Break()
            DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & CommonM.InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        End Try
RoutExit:
        ' Every exit, including the Catch path and the early GoTo jumps, passes here, so the row's
        ' description is always restored.
        Desc = DescRow
        Tmp = "Add the Item Exit " & bRetB & " " & pOutReason & " item=" & pItem
        CommonM.fnDebug(Tmp, 5, False, True, True, False, False, False, 2000000, 0, "")
        Return bRetB

    End Function

    ''' <summary>
    ''' Returns True only when no exception was raised. The forms' own load failures are ignored,
    ''' apart from the settings form, whose failure goes to CloseWmsg.
    ''' </summary>
    Private Function LoadOtherFormsAfterQB(Optional ByRef pOutReason As String = "") As Boolean
        Dim ReturnValue As Boolean
        Dim L As Integer = 0

        ' Cleared first so a reason from an earlier call cannot be mistaken for a failure now. The
        ' custom-fields load below may fill it.
        pOutReason = ""
        Try
            L = FormSettings.Left
            If Not FormSettings.Logical_Form_Load(Nothing, "") Then
                CloseWmsg("Cannot start frm Settings ")

            End If
            ' The settings form is loaded but kept hidden; only its controls and values are needed
            ' here.
            FormSettings.Visible = False

            If Not frmImportResults.Logical_Form_Load("") Then
                L = L
            End If

            L = frmCustomFlds.Left
            'I think we want this 
            If Not frmCustomFlds.Logical_Form_Load(pOutReason) Then
                L = L
            End If
            ' The custom-fields form is hidden in two ways after loading, so it is ready for
            ' internal use without being shown.
            frmCustomFlds.Visible = False  ' Want to be ready for it internally.
            frmCustomFlds.Hide()


            ' The FTP settings are loaded only when thisPV is at least 5. The two FTP buttons are
            ' enabled only when URL, user and password are all non-empty, and they are never
            ' disabled here.
            If thisPV >= 5 Then
                If Not frmFTPSettings.Logical_Form_Load(Nothing) Then
                    L = L
                Else
                    With frmFTPSettings
                        If .txtFTPURL.Text <> "" And .txtFTPUser.Text <> "" And .txtFTPPw.Text <> "" Then
                            cmdFTPDownloadAndImport.Enabled = True
                            cmdFTPDownloadOnly.Enabled = True
                        End If
                    End With
                End If
            End If
            ReturnValue = True
        Catch ex As Exception
            pOutReason = "Load Other Forms After QuickBooks Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then
                pOutReason = pOutReason & " " & ex.InnerException.Message
            End If
            ' Unlike in AddTheItem, the stack trace is always appended here, not only in testing
            ' runs.
            If ex.StackTrace IsNot Nothing Then
                pOutReason = pOutReason & " " & ex.StackTrace.ToString
            End If
            If MyTesting Then System.Diagnostics.Debugger.Break()
            DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & CommonM.InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        End Try
        Return ReturnValue
    End Function
    ''' <summary>
    ''' Uses On Error rather than Try, so any failure jumps to L1 and the function returns False
    ''' because the True result has not yet been set.
    ''' </summary>
    Private Function LoadOtherFormsB4QB() As Boolean
        Dim L As Integer = 0
        On Error GoTo L1

        L = FormInternal.Left
        ' The internal form is hidden both before and after its load so it never appears during
        ' startup.
        FormInternal.Visible = False
        If Not FormInternal.Logical_Form_Load Then
            L = L
        End If
        If FormInternal.txtDebugLevel.Text <> "" Then
            ' The debug level is updated only when the box has text. A value outside the Short
            ' range raises an overflow and ends up in L1.
            DebugLevel = CShort(ValDecSymFun(FormInternal.txtDebugLevel.Text, ""))
        End If
        FormInternal.Visible = False

        FormSettingsBase.Visible = False
        If Not FormSettingsBase.Logical_Form_Load() Then
            L = L
        End If
        FormSettingsBase.Visible = False


        LoadOtherFormsB4QB = True
L0:
        Exit Function


L1:
        CommonM.Ern = Err.Number
        CommonM.Erd = Err.Description
        CommonM.Msg = "Load Other Forms B4 QBs Err=" & CStr(CommonM.Ern) & " " & CommonM.Erd
        ' In testing runs Resume retries the failing statement after the debugger break. Otherwise
        ' the error is reported and Resume L0 leaves the function.
        If MyTesting Then
            System.Diagnostics.Debugger.Break()
            Resume
        End If
        DoErrorsNoReturn(CommonM.Msg, "ERROR" & vbTab & vbTab & vbTab & vbTab, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        Resume L0
    End Function


End Class
