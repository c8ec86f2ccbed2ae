' Adds or modifies one QBFC item for the current import row. The name is looked up in item arrays
' held on qbCommon; a missing item goes to PreAddTheItem when adding is enabled, and a found item
' goes to a modify routine chosen by its stored return type. After a successful modify the change
' is logged and counted, then custom fields and, when a price-level column is mapped, price levels
' are written. Failures go through CommonM's error dialogs, and pOutReason carries the message
' text back to the caller.
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.Office.Interop
Imports Interop.QBFC16

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Form Variables"
#End Region

#Region "Add Mod Stuff for import functions"
    ''' <summary>
    ''' Returns True only when the add or modify succeeded and no later price-level step failed.
    ''' pOutReason is ByRef and is cleared on entry, so callers see only this row's reason.
    ''' </summary>
    Public Function PreAddModTheItem(Optional pName As String = "",
                                    Optional pTaxable As String = "",
                                    Optional ByRef pOutReason As String = "") As Boolean
        Dim retBool As Boolean
        Dim LF As String = ""

        Try
            CommonM.fnDebug("Pre Add Mod the Item Enter name=" & pName, 5, False, True, True, False, False, False, 2000000, 0, "")
            CommonM.WhereAT = "PAMTI, Enter"
            pOutReason = ""

            ' Price and cost are loaded into shared qbCommon strings before the name check, so
            ' they are already set when the add or modify routines run.
            CommonHeadingsM.GetIfThereEither(qbCommon.PriceStr, 2, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
            CommonHeadingsM.GetIfThereEither(qbCommon.CostStr, 3, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
            ' A blank name leaves retBool False and exits without an error dialog; only pOutReason
            ' explains the skip.
            If pName = "" Then
                pOutReason = "Item Name is blank "
                Exit Try
            End If
            qbCommon.Desc = GetDesc(0, True, False, "")
            ' The index is -1 when the name is not found. Option 16 is also passed in here, and it
            ' controls the rename to the stored name further down.
            qbCommon.ThisItemNdx = qbCommon.GetThisItemNdx(pName, "", True, True, Nothing, lstOptSettings.GetItemChecked(16), qbCommon.Item, True, Nothing, pOutReason)
            Dim exists As Boolean = qbCommon.ThisItemNdx > -1
            Dim exists_ListID As String
            Dim Exists_EditSeqence As String
            CommonM.WhereAT = "PAMTI, exists " & exists
            ' ListID and EditSequence are taken from the same index as the lookup, so the modify
            ' request targets the record that was found.
            If exists Then
                exists_ListID = qbCommon.ItemXListIDAR(qbCommon.ThisItemNdx)
                Exists_EditSeqence = qbCommon.ItemXEditSequenceAR(qbCommon.ThisItemNdx)
            End If
            If exists = False Then
                ' Only the first character of this column value is kept and handed to
                ' PreAddTheItem.
                CommonHeadingsM.GetIfThereEither(LF, 5, False, aTransImporterM.FormSettings.cboCol, Nothing, False, False, "", 0, True, -4, "", pOutReason)
                LF = Strings.Left(LF, 1)
                If aTransImporterM.FormSettings.chkAddItem.Checked = True Then
                    retBool = PreAddTheItem(pName, pTaxable, "", "", LF, pOutReason)
                End If
                ' The add path ends here and returns PreAddTheItem's result as it is. If adding is
                ' switched off, the result stays False with no dialog.
                Exit Try
            Else
                ' With option 16 set, the stored item name replaces the row's name. It is written
                ' back to column 1 and used by the later price-level and log steps.
                If lstOptSettings.GetItemChecked(16) = True Then
                    qbCommon.Item = qbCommon.ItemXFNAR(qbCommon.ThisItemNdx)
                    If pName <> qbCommon.Item Then
                        CommonHeadingsM.PutIfThereEither(qbCommon.Item, 1, False, Nothing, Nothing, False, False, "", 0, True, -4, pOutReason)
                        pName = qbCommon.Item
                    End If
                    exists_ListID = qbCommon.ItemXListIDAR(qbCommon.ThisItemNdx)
                    Exists_EditSeqence = qbCommon.ItemXEditSequenceAR(qbCommon.ThisItemNdx)
                End If
            End If
            CommonM.WhereAT = "PAMTI, after exists " & exists
            Dim tActiveStr As String = ""
            ' The active flag read here is passed to every modify call on the found-item path.
            CommonHeadingsM.GetIfThereEither(tActiveStr, 10, True, aTransImporterM.FormSettings.cboCol, Nothing, False, False, "", 0, True, -4, "", "")
            If aTransImporterM.FormSettings.chkItemModify.Checked Then
                CommonM.WhereAT = "PAMTI, then true " & qbCommon.ThisItemNdx
                If (qbCommon.ThisItemNdx > -1) Then
                    CommonM.WhereAT = "PAMTI, then true " & qbCommon.ThisItemNdx & " type=" & qbCommon.ItemXTypeAR(qbCommon.ThisItemNdx)
                    ' The branch is chosen by the ENORItemRet type recorded at lookup time. An
                    ' unmatched type leaves retBool False, so the failure dialog further down
                    ' reports it with both the numeric and the text type.
                    If qbCommon.ItemXTypeAR(qbCommon.ThisItemNdx) = ENORItemRet.orirItemInventoryRet Then
                        retBool = qbCommon.ItemInventoryModSub(exists_ListID, Exists_EditSeqence, "", "", "", "", "", "", "", "", "", tActiveStr, pOutReason)
                    ElseIf qbCommon.ItemXTypeAR(qbCommon.ThisItemNdx) = ENORItemRet.orirItemNonInventoryRet Then
                        retBool = qbCommon.ItemNonInventoryModSub(exists_ListID, Exists_EditSeqence, tActiveStr, pOutReason)
                    ElseIf qbCommon.ItemXTypeAR(qbCommon.ThisItemNdx) = ENORItemRet.orirItemServiceRet Then
                        retBool = qbCommon.ItemServiceModSub(exists_ListID, Exists_EditSeqence, "", tActiveStr, pOutReason)
                    ElseIf qbCommon.ItemXTypeAR(qbCommon.ThisItemNdx) = ENORItemRet.orirItemOtherChargeRet Then
                        retBool = qbCommon.ItemOtherChargeModSub(exists_ListID, Exists_EditSeqence, "", tActiveStr, "", pOutReason)
                    ElseIf qbCommon.ItemXTypeAR(qbCommon.ThisItemNdx) = ENORItemRet.orirItemInventoryAssemblyRet Then
                        retBool = qbCommon.ItemInventoryAssemblyModSub(exists_ListID, Exists_EditSeqence, "", "", "", "", "", "", "", "", "", tActiveStr, pOutReason)
                    Else
                        pOutReason = "Item Type unknown " & qbCommon.ItemXTypeAR(qbCommon.ThisItemNdx) & " " & qbCommon.ItemXTypeStrAR(qbCommon.ThisItemNdx)
                    End If
                Else
                    CommonM.WhereAT = "PAMTI, then not item " & qbCommon.ThisItemNdx
                    ' The modify routine here is chosen by the first letter of the template item
                    ' type text: I, N, S or O.
                    If Strings.Left(aTransImporterM.FormSettings.cboTempInvItemType.Text, 1) = "I" Then
                        retBool = qbCommon.ItemInventoryModSub(exists_ListID, Exists_EditSeqence, "", "", "", "", "", "", "", "", "", "", pOutReason)
                    ElseIf Strings.Left(aTransImporterM.FormSettings.cboTempInvItemType.Text, 1) = "N" Then
                        retBool = qbCommon.ItemNonInventoryModSub(exists_ListID, Exists_EditSeqence, "", pOutReason)
                    ElseIf Strings.Left(aTransImporterM.FormSettings.cboTempInvItemType.Text, 1) = "S" Then
                        retBool = qbCommon.ItemServiceModSub(exists_ListID, Exists_EditSeqence, "", "", pOutReason)
                    ElseIf Strings.Left(aTransImporterM.FormSettings.cboTempInvItemType.Text, 1) = "O" Then
                        retBool = qbCommon.ItemOtherChargeModSub(exists_ListID, Exists_EditSeqence, "", "", "", pOutReason)
                    ElseIf qbCommon.ItemXTypeAR(qbCommon.ThisItemNdx) = ENORItemRet.orirItemInventoryAssemblyRet Then
                        retBool = qbCommon.ItemInventoryAssemblyModSub(exists_ListID, Exists_EditSeqence, "", "", "", "", "", "", "", "", "", "", pOutReason)
                    Else
                        pOutReason = "This Item Type unknown " & qbCommon.ItemXTypeAR(qbCommon.ThisItemNdx) & " " & qbCommon.ItemXTypeStrAR(qbCommon.ThisItemNdx)
                    End If
                End If
                CommonM.WhereAT = "PAMTI, after item " & retBool & " ndx=" & qbCommon.ThisItemNdx
                ' The success counter is bumped and the ListID is read from the response detail
                ' through late binding on CObj. The row is then logged as Changed.
                If retBool = True Then
                    CommonM.TheCountsAR(17) += 1
                    If retBool Then qbCommon.ListID = CObj(qbCommon.Response.Detail).ListID.getvalue

                    DoWriteLog("", "", "", "", "Item", qbCommon.ListID, qbCommon.Response.Detail, " Changed", "")

                End If
            Else
                ' An existing item with modify switched off is skipped. The skip is shown on the
                ' status label and logged, and the function returns False without an error dialog.
                If qbCommon.ThisItemNdx > -1 Then
                    pOutReason = "Duplicate item " & pName & " and not set to modify. Skipping Row=" & CommonM.InCntWorkingOn
                    CommonM.LabelUpdate(aTransImporterM.lblMsgCurr, pOutReason, True, False, 5)

                    DoWriteLog("", "", "", "", "Item", "", qbCommon.Response.Detail, " Skipped", "")
                    Exit Try
                End If
            End If
            If retBool Then
                CommonM.WhereAT = "PAMTI, CFs "
                ' A custom-field failure only stops processing when CommonM.retB is 2; otherwise
                ' the code still goes on to price levels.
                If DoCustomFldsLists(qbCommon.Response.Detail, pOutReason) = False Then
                    If CommonM.retB = 2 Then
                        Exit Try
                    End If
                End If
                CommonM.WhereAT = "PAMTI, after CFs "
                ' Price levels run only when column 134 has text. A failure there turns the result
                ' to False, appends the item and record number to the reason, and shows a dialog
                ' unless retB is 2.
                If cboCol(134).Text <> "" Then
                    CommonM.WhereAT = "PAMTI, PLs "
                    If doItemPriceLevels(pName, pOutReason) = False Then
                        If pOutReason = "" Then pOutReason = "Price level failed "
                        pOutReason &= " Item=" & pName & " Record#=" & CommonM.InCntWorkingOn
                        retBool = False
                        If CommonM.retB = 2 Then Exit Try
                        CommonM.DoErrorsNoReturn(pOutReason, "ERROR" & vbTab & CommonM.InCntWorkingOn & vbTab & pName & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                        Exit Try
                    End If
                End If
                CommonM.WhereAT = "PAMTI, after PLs "
            Else
                ' The row context is put before the earlier reason. Line breaks are replaced with
                ' spaces in the tab-separated error record so it stays on one line.
                pOutReason = "Failed to Add / modifify the item " & pName & " on row=" & CommonM.InCntWorkingOn & vbCrLf & vbCrLf & pOutReason
                CommonM.DoErrorsNoReturnCancelStop(pOutReason, "ERROR" & vbTab & CommonM.InCntWorkingOn & vbTab & pName & vbTab & Replace(pOutReason, vbCrLf, " "), "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
            End If
        Catch ex As Exception
            ' The error number and message are saved on CommonM for later use. The inner exception
            ' message is always appended; the stack trace is appended only in testing mode.
            CommonM.Ern = Err.Number
            CommonM.Erd = ex.Message
            pOutReason = "Pre Add Mod Item Err=" & Err.Number & " " & ex.Message
            If ex.InnerException Is Nothing = False Then pOutReason &= " " & ex.InnerException.Message
            If CommonM.MyTesting = True Then If ex.StackTrace Is Nothing = False Then pOutReason &= " " & ex.StackTrace.ToString

            If CommonM.MyTesting = True Then Stop
            CommonM.DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & CommonM.InCntWorkingOn & vbTab & aTransImporterM.TheName & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        End Try
        ' This exit trace runs on every path, including each Exit Try, because it sits after the
        ' Try block.
        CommonM.fnDebug("Pre Add Mod the Item Exit " & retBool & " " & pOutReason & " Item=" & pName, 5, False, True, True, False, False, False, 2000000, 0, "")

        Return retBool
    End Function

#End Region

End Class
