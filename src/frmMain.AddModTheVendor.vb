' Adds or modifies one vendor from the current input row. AddModTheVendor reads the vendor fields
' through GetIfThereEither by heading index. It then takes one of two paths. The modify path needs
' ListID, EditSequence and a name, calls VendorModSub and then updates custom fields. The add path
' calls VendorAddSub and then DoCustomFldsLists. Both paths log through DoWriteLog, and the
' function shares bStop, retB, Msg and qbCommon.Terms with other code. SetCtls switches the main
' controls and cursor, and ResetCBOAccnt restores account combo widths.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when the add or modify path reaches the end; every early exit leaves the
    ''' default False. pOutReason carries the text of any failure from the checks or the called
    ''' subs.
    ''' </summary>
    Public Function AddModTheVendor(Optional ByVal pDoMod As Boolean = False, _
        Optional ByVal pListID As String = "", Optional ByVal pEditSequence As String = "", Optional ByVal pName As String = "", _
        Optional ByRef pOutAddOrMod As String = "", Optional pReportErr As Boolean = True, Optional ByRef pOutReason As String = "") As Boolean
        On Error GoTo ErrHand
        pOutReason = ""
        CommonM.fnDebug("Add mod the Vendor Entered Name=" & pName & " DoMod=" & pDoMod & " ListID=" & pListID & " ES=" & pEditSequence)
        ' Runs before any lookups. BAddrAR, which both VendorModSub and VendorAddSub take, is not
        ' set anywhere else in this function.
        MakeAddrArray("")

        Dim sName As String
        Dim CUStomer, CUStomerAcct, sDueDate, TransNumber, VendorAddress, Accnt, Amount, VendPhone, WebSite, TermsP, _
            VendPOTermsP, Vend1, VendAddr1, VendCity, VendState, CUStomerTaxCodeP, ItemP, VendPostalCode, Memo, VendNote As String
        ' An explicit pName wins. If pName is empty, heading 17 is tried, and heading 19 is tried
        ' only if 17 also gives nothing.
        If pName <> "" Then
            sName = pName
        End If

        If sName = "" Then
            CommonHeadingsM.GetIfThereEither(sName, 17)
        End If

        If sName = "" Then
            CommonHeadingsM.GetIfThereEither(sName, 19)
        End If

        ' The terms go into the shared qbCommon.Terms, not a local. The add path later fills it
        ' from cboTerms(1) when it is still empty.
        CommonHeadingsM.GetIfThereEither(qbCommon.Terms, 41)
        CommonHeadingsM.GetIfThereEither(CUStomer, 76)
        CommonHeadingsM.GetIfThereEither(CUStomerAcct, 77)

        ' A stop request leaves before the remaining lookups. retB = 2 marks the cancel, and the
        ' function returns False.
        If bStop Then bStopIgnore = False : retB = 2 : GoTo ExitNow

        CommonHeadingsM.GetIfThereEither(sDueDate, 75)

        CommonHeadingsM.GetIfThereEither(TransNumber, 74)
        CommonHeadingsM.GetIfThereEither(VendorAddress, 138)
        CommonHeadingsM.GetIfThereEither(Accnt, 78)
        CommonHeadingsM.GetIfThereEither(Amount, 79)

        CommonHeadingsM.GetIfThereEither(VendPhone, 87)
        CommonHeadingsM.GetIfThereEither(WebSite, 85)

        CommonHeadingsM.GetIfThereEither(TermsP, 18)
        CommonHeadingsM.GetIfThereEither(VendPOTermsP, 118)
        CommonHeadingsM.GetIfThereEither(Vend1, 80)
        CommonHeadingsM.GetIfThereEither(VendAddr1, 81)
        CommonHeadingsM.GetIfThereEither(VendCity, 82)
        CommonHeadingsM.GetIfThereEither(VendState, 83)

        CommonHeadingsM.GetIfThereEither(CUStomerTaxCodeP, 5)
        CommonHeadingsM.GetIfThereEither(ItemP, 66)

        'ship to zip instead now
        CommonHeadingsM.GetIfThereEither(VendPostalCode, 84)

        CommonHeadingsM.GetIfThereEither(WebSite, 85)

        Dim i As Integer
        i = i

        ' Set before validation, so the caller knows which path was attempted even when it fails.
        If pDoMod Then
            pOutAddOrMod = "M"
        Else
            pOutAddOrMod = "A"
        End If
        Dim DocNumber As String = ""
        If pDoMod Then
            Dim iii As Boolean = True
            If Not iii Then
                AddModTheVendor = True
                GoTo ExitNow
            End If

            Msg = ""
            ' Messages accumulate. For example, a blank ListID and a blank name on row 5 give
            ' "ListId is blank Vendor Name is blank , row=5".
            If pListID = "" Then Msg = "ListId is blank "
            If pEditSequence = "" Then Msg &= "EditSequence is blank "

            If sName = "" Then Msg &= "Vendor Name is blank "

            If Msg <> "" Then
                Msg &= ", row=" & InCntWorkingOn
                pOutReason = Msg
                CommonM.DoErrorsNoReturnCancel(Msg, "ERROR" & vbTab & Msg, "YES to continue, NO to terminate, Cancel to cancel operation", vbYesNo, 7, False, False, True, Nothing)
                GoTo ExitNow
            End If

            ' With option 17 unchecked, VendorModSub receives an empty name.
            If lstOptSettingsPro.GetItemChecked(17) = False Then sName = ""
            If qbCommon.VendorModSub(pListID, pEditSequence, sName, BAddrAR, Nothing, "", qbCommon.Terms, "", CUStomer, CUStomerAcct, _
                     Accnt, Amount, TransNumber, VendorAddress, sDueDate, WebSite, VendState, Vend1, VendAddr1, VendCity, TermsP, VendPhone, VendPostalCode, "", Memo, VendNote, _
                     DocNumber, "", "", CUStomerTaxCodeP, VendPOTermsP, pOutReason) = False Then
                GoTo ExitNow
            End If
            With frmCustomFlds
                ' Custom fields are written only when option 2 or 3 is chosen. Each pair needs
                ' text in both the field combo and the column combo. A pair whose row value comes
                ' back empty is skipped, and a failed DataExtModListSub does not end the loop or
                ' the function.
                If FormCustomFlds.optCFVendorUpdate(2).Checked = True Or FormCustomFlds.optCFVendorUpdate(3).Checked = True Then
                    For xyz As Int16 = 0 To .cboCFVend.Count - 1
                        If FormCustomFlds.cboCFVend(xyz).Text <> "" And FormCustomFlds.cboColCFVend(xyz).Text <> "" Then
                            Dim xyN As String
                            CommonHeadingsM.GetIfThereEither(xyN, xyz, False, FormCustomFlds.cboColCFVend)
                            Dim xy As String
                            xy = FormCustomFlds.cboCFVend(xyz).Text
                            If xyN <> "" Then
                                If Not qbCommon.DataExtModListSub(xy, xyN, pListID, Interop.QBFC16.ENListDataExtType.ldtVendor, "0", False, False, pOutReason) Then
                                    i = i
                                End If
                            End If
                        End If
                    Next
                End If
            End With 'frmcustomflds

            DoWriteLog(sName, , , , "Vendor", pListID, , "Modified")

        Else
            ' A new vendor always gets terms: the row value if there is one, otherwise the second
            ' terms combo.
            If qbCommon.Terms = "" Then qbCommon.Terms = cboTerms(1).Text

            ' This path clears bStop itself, while the earlier check clears bStopIgnore instead.
            If bStop Then bStop = False : retB = 2 : GoTo ExitNow

            If qbCommon.VendorAddSub(sName, Nothing, BAddrAR, qbCommon.Terms, CUStomer, CUStomerAcct, "", Memo, Accnt, Amount, _
                                     TransNumber, VendorAddress, sDueDate, WebSite, TermsP, VendPostalCode, DocNumber, TaxesM.UseCustTaxCode, TaxesM.UseCustTaxItem, VendPhone, Nothing, "", _
                                     Vend1, VendAddr1, VendCity, VendState, ItemP, CUStomerTaxCodeP, VendPOTermsP, pReportErr, pOutReason) = False Then GoTo ExitNow
            ' The response detail is captured right after the add, because DoCustomFldsLists needs
            ' the new vendor record.
            qbCommon.VendorRet = qbCommon.Response.Detail
            'put the written stuff into the existing Log.
            DoWriteLog(sName, , , , "Vendor", qbCommon.ListID, , "Added")
            ' A custom field failure makes the function return False only when retB is 2;
            ' otherwise the add still counts as a success.
            If DoCustomFldsLists(qbCommon.VendorRet, pOutReason) = False Then
                If retB = 2 Then GoTo ExitNow
            End If

        End If

        AddModTheVendor = True
' Every normal exit passes through here, so the debug log always records the result and the
' reason.
ExitNow:
        CommonM.fnDebug("Add Mod the Vendor Exit " & AddModTheVendor & " " & pOutReason)
        Exit Function
ErrHand:
        ' In testing mode the debugger halts and Resume retries the failing statement. Otherwise
        ' retB is set to 0, CommonM.Msg is shown, and the function returns False.
        CommonM.Ern = Err.Number : CommonM.Erd = Err.Description : CommonM.Msg = "Add The Vendor Err=" & CommonM.Ern & " " & CommonM.Erd
        If MyTesting Then Stop : Resume
        retB = 0
        Msg = "the program had an error trying to process Adding a Vendor " & vbCrLf & Msg
        Msg &= vbCrLf & "row=" & InCntWorkingOn

        CommonM.DoErrorsNoReturn(CommonM.Msg, "ERROR" & vbTab & vbTab & vbTab & CommonM.Msg, "YES to continue, NO to terminate", vbYesNo, 7, False, False, True, False, Nothing)
        Exit Function
    End Function

    ''' <summary>
    ''' True enables the controls and restores the default cursor; False disables them and shows the
    ''' wait cursor. Errors are not raised but returned in pOutReason, with the inner message and
    ''' stack trace appended.
    ''' </summary>
    Public Function SetCtls(ByRef pTF As Boolean, Optional ByRef pOutReason As String = "") As Boolean
        pOutReason = ""
        Try
            'when new file is selected buttons are enabled bypass file of nothing selected
            cmdGo.Enabled = pTF
            filInput.Enabled = pTF


            cmdSaveSettings.Enabled = pTF
            cmdClose.Enabled = pTF


            With frmFTPSettings

                ' The FTP import button is changed only when URL, user and password are all filled
                ' in; otherwise it keeps its current state.
                If .txtFTPURL.Text <> "" And .txtFTPUser.Text <> "" And .txtFTPPw.Text <> "" Then
                    cmdFTPDownloadAndImport.Enabled = pTF
                End If

            End With

            If pTF Then
                Cursor.Current = Cursors.Default
            Else
                Cursor.Current = Cursors.WaitCursor
            End If
        Catch ex As Exception
            pOutReason = "Set Ctls Err=" & Err.Number & " " & ex.Message
            If Not ex.InnerException Is Nothing Then pOutReason &= " " & ex.InnerException.Message
            If Not ex.StackTrace Is Nothing Then pOutReason &= " " & ex.StackTrace.ToString
            If CommonM.MyTesting Then Stop
            CommonM.fnDebug(pOutReason)
        End Try
    End Function

    ''' <summary>
    ''' Item data of entry 0 holds a stored width, which is applied only when positive. On Error
    ''' Resume Next lets a combo without items be skipped instead of stopping the loop.
    ''' </summary>
    Public Function ResetCBOAccnt()
        'autosize boxes sometimes are huge and need to be resized

        On Error Resume Next
        For Each CBO In cboSpecAccnt1
            If VB6.GetItemData(CBO, 0) > 0 Then CBO.Width = VB6.GetItemData(CBO, 0)
        Next
        For Each CBO In cboSpecAccnt2
            If VB6.GetItemData(CBO, 0) > 0 Then CBO.Width = VB6.GetItemData(CBO, 0)
        Next
    End Function

End Class
