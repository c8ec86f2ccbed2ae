' Loads QuickBooks customers into the customer combo boxes, runs FTP downloads (alone or followed
' by an import), lists the sheets of a selected spreadsheet, and keeps running totals of
' transaction amounts per transaction type. Long operations disable the form's entry controls with
' SetCtls(False, …) and re-enable them with SetCtls(True, …). The FTP methods set
' FormFTPSettings.ReturnNow to True while a download runs and back to False on each later exit
' path. Amount totals live in three parallel shared arrays indexed by transaction type:
' zTransNamesAR, TheAmtsInFileAR and TheAmtsThisExecAR.
#Region "Imports"
Imports Interop.QBFC16
#End Region 'Imports

Partial Friend Class frmMain
  Inherits System.Windows.Forms.Form

#Region "Public variables"
  ''' <summary>
  ''' Error latch for AddAmtsToArray. Its error handler sets it, and from then on every call returns
  ''' False at once. Nothing here resets it.
  ''' </summary>
  Private bg As Boolean
#End Region 'Public variables

#Region "Controls"
#End Region 'Controls


#Region "frmMain methods"

#Region "Get Customers and Populate CBOs"

  '========================================================================================================
  Function GetCustomersPopulateCBOs(Optional ByRef pOutReason As String = "") As Boolean
    '========================================================================================================
    Dim CntAR As Integer
    Dim II As Integer
    Dim AcctNum As String
    Dim Customer As String
    Dim bRetB As Boolean

    ' Stays False on every path except full success, where it is set to True after both combos
    ' have been filled.
    GetCustomersPopulateCBOs = False
    Try

      bRetB = False
      AcctNum = ""
      SetCtls(bRetB, AcctNum)      'Disable Form Entry controls while working

      ' AcctNum is reused here as scratch text for the debug log, not as an account number.
      AcctNum = "Get Customers Populate CBOs "
      fnDebug(AcctNum)

      Me.lblMsg.Text = "Gettings Customers from QuickBooks"
      Me.lblMsg.Refresh()

      ' CustomerQuerySub fills CustomerCollection and the parallel name, account number and ListID
      ' arrays. Iteration is turned on only when txtIterationMax parses to a value above zero, and
      ' that same value is passed as the limit. On failure pOutReason holds the detail, which is
      ' prefixed below.
      If Not CustomerQuerySub(CustomerRet2, "", True, CustomerCollection, CustomerNameAR, CustomerAccntNoAR, CustomerListIDAR,
                              "", "", "", "", "", "",
                              ValDecSymFun(FormSettingsBase.txtIterationMax.Text, "") > 0, ValDecSymFun(FormSettingsBase.txtIterationMax.Text, ""), CustomerNdx, True, False,
                              "", "", pOutReason) Then
        pOutReason = "Customer Query Failed status=" & pOutReason
      Else
        ' CustomerAccntNoUCAR must be at least as long as CustomerAccntNoAR. A shorter array
        ' throws, and control goes to the Catch block.
        For II = 0 To CustomerAccntNoAR.Length - 1
          CustomerAccntNoUCAR(II) = CustomerAccntNoAR(II)
        Next

        ' UBound is the highest index, not the count. Three names give 2, but a single-element
        ' array gives 0, which skips filling the combos.
        CntAR = UBound(CustomerNameAR)
        AcctNum = "GL, CustAR Cnt=" & CntAR
        fnDebug(AcctNum)

        If CntAR > 0 Then
          If CustomerNameAR(0) <> "" Then
            For II = 0 To UBound(CustomerNameAR)
              ' The arrays can be padded past the real data, so the first empty name ends the
              ' fill.
              If Len(CustomerNameAR(II)) = 0 Then Exit For
              ' The emptiness test uses CustomerNameAR, but the displayed text comes from
              ' CustomerFNAR at the same index.
              Customer = CustomerFNAR(II)
              cboCustomer(0).Items.Add(Customer)
              ' The second combo is filled only when thisPV is 5 or higher.
              If thisPV >= 5 Then cboCustomer(1).Items.Add(Customer)
            Next
          End If
        End If

        ' Send-method values are collected only when a custom-field name has been chosen for them.
        If FormCustomFlds.cboCFCustSendMethod.Text <> "" Then
          II = 0
          ' II counts customers in collection order, so CustomerCFSendMethodAR(II) lines up with
          ' the other customer arrays only if the query filled them in that same order.
          For Each CustomerRet In CustomerCollection
            With CustomerRet
              If .DataExtRetList IsNot Nothing Then

                Dim ig As Short = .DataExtRetList.Count
                For i As Short = 0 To (.DataExtRetList.Count - 1)
                  DataExtRet = .DataExtRetList.GetAt(i)
                  DataExtName = DataExtRet.DataExtName.GetValue
                  DataExtValue = DataExtRet.DataExtValue.GetValue

                  ' Both sides are upper-cased, so the match ignores case. If several entries
                  ' match, the last one wins.
                  If DataExtName.ToUpper = UCase(FormCustomFlds.cboCFCustSendMethod.Text) Then
                    CustomerCFSendMethodAR(II) = DataExtValue
                  End If
                Next
              End If
            End With
            ' II is advanced for every customer, including those with no data extensions, which
            ' keeps the indexes aligned.
            II += 1
          Next

        End If

        If cboCustomer(0).Items.Count > 0 Then cboCustomer(0).SelectedIndex = 0
        If cboCustomer(1).Items.Count > 0 Then cboCustomer(1).SelectedIndex = 0

        GetCustomersPopulateCBOs = True
      End If

    Catch ex As Exception
      pOutReason = "Get Customers Populate CBOs Err=" & Err.Number & " " & ex.Message
      If ex.InnerException IsNot Nothing Then pOutReason = pOutReason & " " & ex.InnerException.Message
      If ex.StackTrace IsNot Nothing Then pOutReason = pOutReason & " " & ex.StackTrace.ToString

      If MyTesting Then Stop
      Dim TT As String
      TT = "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason
      ' DoErrorsNoReturn shows the message with a Yes/No choice and handles the outcome itself.
      ' The function result stays False.
      DoErrorsNoReturn(pOutReason, TT, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
    End Try
    ' This runs after the Try block, so the controls are re-enabled on both success and failure.
    bRetB = True
    AcctNum = ""
    SetCtls(bRetB, AcctNum)

    AcctNum = "Get Customers Populate CBOs Exit " & GetCustomersPopulateCBOs & " " & pOutReason
    fnDebug(AcctNum)
  End Function

#End Region 'Get Customers and Populate CBOs 

#Region "FTP Settings"
  Private Sub FTPSettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FTPSettingsToolStripMenuItem.Click
    ' The settings dialog opens only if its load step returns True.
    If frmFTPSettings.Logical_Form_Load(Nothing) Then
      frmFTPSettings.ShowDialog()
    End If
  End Sub
#End Region 'FTP Settings

#Region "Open and FTP Download"
  Private Sub cmdOpen_Click(sender As Object, e As EventArgs) Handles cmdOpen.Click
    DoOpenForSheets(True)
  End Sub

  ''' <summary>
  ''' Only the first selected file is used. It is opened, its sheet names are listed after a blank
  ''' entry, and the method returns. With pClose False the workbook stays open for the caller. If
  ''' openSS fails, cboSheet keeps its old contents.
  ''' </summary>
  Private Sub DoOpenForSheets(Optional ByVal pClose As Boolean = True)
    Dim II As Integer
    Dim I As Integer
    Dim sFile As String

    Dim OKB As Boolean

    II = 0
    I = 0
    sFile = ""
    For II = 0 To (Me.filInput.Items.Count - 1)
      If Me.filInput.GetSelected(II) Then

        ' Builds the full path from the list's folder and the selected entry.
        sFile = SlashAdd(Me.filInput.Path, "\") & Me.filInput.Items(II).ToString
        OKB = openSS(sFile, WB, WS, "1", False, "O", Nothing, True, "")
        If Not OKB Then
          Exit Sub
        End If

        cboSheet.Items.Clear()
        cboSheet.Items.Add("")
        ' Iteration through each sheet in the workbook
        For I = 0 To WB.Sheets.Count - 1
          ' The sheet collection is indexed from 1, so the loop counter is shifted by one.
          cboSheet.Items.Add(WB.Sheets(I + 1).Name)
        Next

        ' Index 0 is the blank entry, so index 1 selects the first sheet name.
        If cboSheet.Items.Count >= 1 Then cboSheet.SelectedIndex = 1

        If Not pClose Then Exit Sub
        closeSS()
        Exit Sub
      End If
    Next


    Exit Sub
  End Sub

  '==========================================================================================================
  Private Sub cmdFTPDownloadAndImport_Click(sender As Object, e As EventArgs) Handles cmdFTPDownloadAndImport.Click
    '==========================================================================================================
    Dim Reason As String
    Dim bRetB As Boolean

    bRetB = False
    Reason = ""
    ' Controls are disabled here and re-enabled at the end of this handler whatever the result.
    ' DoCmdFTPDownloadAndImport skips re-enabling on its early exits.
    Me.SetCtls(bRetB, Reason)      'Disable Form Entry controls while working

    LabelUpdate(lblMsgCurr, "Staring FTP Download and Import", True, False, 5)
    Reason = ""
    Call DoCmdFTPDownloadAndImport(Reason)

    LabelUpdate(lblMsgCurr, "FTP Download and Import complete", True, False, 5)
    bRetB = True
    Reason = ""
    Me.SetCtls(bRetB, Reason)
  End Sub

  '==========================================================================================================
  Private Function DoCmdFTPDownloadAndImport(Optional ByRef pOutReason As String = "") As Boolean
    '==========================================================================================================
    Dim bRetB As Boolean
    Dim II As Integer
    ' retB is a shared status. It is reset here and set to 2 when a pending stop cancels the run.
    retB = 0
    pOutReason = ""
    ' The feature needs edition level 7 or higher.
    If thisPV < 7 Then
      pOutReason = "Not supported in the " & pvLevelsAR(thisPV) & " Edition, requires Gold Edition or Better "
      FormFTPSettings.ReturnNow = False
      GoTo ExitFunc
    End If

    Dim AcctNum As String
    Dim bReturn As Boolean

    bReturn = False
    AcctNum = ""
    SetCtls(bReturn, AcctNum)      'Disable Form Entry controls while working

    AcctNum = "cmd FTP Download and Import Entered "
    fnDebug(AcctNum)
    DoEvents()

    ' A stop that is already pending cancels the run before any download, and bStopIgnore is
    ' cleared.
    If bStop Then
      bStopIgnore = False
      retB = 2
      GoTo ExitFunc
    End If

    ' DoingFTPRun is set True for the whole run and cleared on both the success and ExitFunc
    ' paths.
    DoingFTPRun = True

    FormFTPSettings.ReturnNow = True

    'fix for FTP pattern
    Me.txtPattern.Text = Trim$(Me.txtPattern.Text)

    If Not FormFTPSettings.DoCmdDownloadAll(Me.txtPattern.Text, pOutReason) Then
      lblMsg.Text = pOutReason
      FormFTPSettings.ReturnNow = False
      GoTo ExitFunc
    End If

    II = II
    ' For plain FTP the file list is replaced by the downloaded (checked) names, all selected; for
    ' an SFTP URL the current list and selection are kept.
    If Not FormFTPSettings.txtFTPURL.Text.ToLower.StartsWith("sftp.") AndAlso Not FormFTPSettings.txtFTPURL.Text.ToLower.StartsWith("sftp:") Then

      Me.filInput.Items.Clear()
      For II = 0 To FormFTPSettings.lstFTPFileIn.CheckedItems.Count - 1
        Me.filInput.Items.Add(FormFTPSettings.lstFTPFileIn.CheckedItems(II).ToString)
        ' The list was just cleared, so each added item's index equals II and selecting by II
        ' marks that item.
        Me.filInput.SetSelected(II, True)
      Next
    End If

    'Use the list or items we just downlaoded
    If Me.filInput.SelectedItems.Count = 0 Then

      'Nothing to import
      pOutReason = "Nothing to import "
      lblMsg.Text = pOutReason

      FormFTPSettings.ReturnNow = False

      GoTo ExitFunc
    End If

    AcctNum = "cmdFTPDownloadAndImport download complete "
    fnDebug(AcctNum)
    ' The clipboard is treated as disabled if either the settings checkbox or optStopOnNone is
    ' checked.
    bClipBoardDisabled = FormSettingsBase.chkClipboardDisabled.Checked OrElse optStopOnNone.Checked

    bReturn = False
    AcctNum = ""
    SetCtls(bReturn, AcctNum)      'Disable Form Entry controls while working

    ' An empty start row defaults to row 1 before the import.
    If txtRowStart.Text = "" Then txtRowStart.Text = "1"

    ' PreDoIt runs the import for the selected files. On failure, pOutReason carries its reason.
    If Not PreDoIt(pOutReason) Then

      FormFTPSettings.ReturnNow = False

      GoTo ExitFunc
    End If

    ' The spreadsheet is closed only after a successful import.
    closeSS()
    FormFTPSettings.ReturnNow = False
    DoCmdFTPDownloadAndImport = True

    bReturn = True
    AcctNum = ""
    SetCtls(bReturn, AcctNum)

    DoingFTPRun = False
    ' The success path leaves here, so only failures and early exits reach the exit debug log
    ' below.
    Exit Function

' Failure and early-exit path. Controls are not re-enabled here; the click handler does that.
ExitFunc:
    DoingFTPRun = False
    AcctNum = "Do Cmd FTP Download and Import Exit " & DoCmdFTPDownloadAndImport & " " & pOutReason
    fnDebug(AcctNum)
  End Function

  '========================================================================================================
  Private Sub cmdFTPDownloadOnly_Click(sender As Object, e As EventArgs) Handles cmdFTPDownloadOnly.Click
    '========================================================================================================
    Dim Reason As String
    Dim bR As Boolean

    Reason = ""
    ' This handler ignores the outcome, and the controls are re-enabled afterwards whatever the
    ' result.
    Call DoFTPDownloadONly(Reason)

    bR = True
    Reason = ""
    SetCtls(bR, Reason)
  End Sub

  Private Sub DoFTPDownloadONly(Optional ByRef pOutReason As String = "")
    Dim II As Integer
    retB = 0
    pOutReason = ""
    ' Local success flag. It is used only in the exit debug log and stays False on any early exit.
    Dim DoCmdFTPDownloadOnly As Boolean
    Dim bRetB As Boolean

    Dim AcctNum As String

    AcctNum = "cmdFTPDownloadAndImport Entered "
    fnDebug(AcctNum)

    If thisPV < 7 Then
      pOutReason = "Not supported in the " & pvLevelsAR(thisPV) & " Edition, requires Gold Edition or Better "
      FormFTPSettings.ReturnNow = False
      GoTo ExitSub
    End If
    frmFTPSettings.ReturnNow = True

    ' No pattern is passed for a download-only run.
    If Not frmFTPSettings.DoCmdDownloadAll(Nothing, pOutReason) Then
      lblMsg.Text = pOutReason
      GoTo ExitSub
    End If

    'Use the list or items we just downlaoded
    For II = 0 To Me.filInput.Items.Count - 1
      Me.filInput.SetSelected(II, True)
    Next


    If Me.filInput.SelectedItems.Count = 0 Then

      'Nothing to import

      lblMsg.Text = "Nothing to import "
    Else
      II = II
    End If

    frmFTPSettings.ReturnNow = False
    DoCmdFTPDownloadOnly = True

' Both the success and failure paths end here, so ReturnNow is reset and the controls are
' re-enabled every time.
ExitSub:
    frmFTPSettings.ReturnNow = False
    bRetB = True
    AcctNum = ""
    SetCtls(bRetB, AcctNum)


    AcctNum = "Do Cmd FTP Download Only Exit " & DoCmdFTPDownloadOnly & " " & pOutReason
    fnDebug(AcctNum)
  End Sub

#End Region 'Open and FTP DownLoad

#Region "Refresh FILES"
  Private Sub cmdRefresh_Click(sender As Object, e As EventArgs) Handles cmdRefresh.Click
    ' Applies the typed pattern to the file list before reloading it.
    Me.filInput.Pattern = txtPattern.Text
    Me.filInput.Refresh()
  End Sub
#End Region 'Refresh FILES

#Region "Invoices Helper Functions"

#Region "Add Amounts to Array for output logging"
  '============================================================================================
  Function AddAmtsToArray(ByVal pResponseList As IResponseList, Optional ByRef pOutReason As String = "") As Boolean
    '============================================================================================

    AddAmtsToArray = False

    ' For each response with status 0, adds its amount to the per-file and per-execution totals of
    ' its transaction type. A type not seen before gets the next free slot. The result is True
    ' only if at least one response was added.
    Dim StatusCode As Integer
    Dim iAR As List(Of String)
    Dim cnt As Short
    Dim nndx As Integer
    Dim MyResponse As IResponse
    Dim qbResponseDetailType As Integer

    On Error GoTo Err_
    ' After an earlier error has set bg, the method does nothing and returns False.
    If bg Then Exit Function

    iAR = New List(Of String)
    WhereAT = "Add Amts to Array Enter "

    nndx = 0
    Dim TransAmt As Double
    TransAmt = 0
    Dim TransType As String
    TransType = ""

    If pResponseList Is Nothing Then
      pOutReason = "p Response List detail = nothing "
      Exit Function
    End If

    cnt = 0
    TransAmt = 0
    TransType = ""
    WhereAT = "Add Amts to Array for Loop "
    ' cnt is a Short, so a list with more than 32767 responses would overflow it and jump to Err_.
    For cnt = 0 To pResponseList.Count - 1
      WhereAT = "Add Amts to Array for Loop cnt=" & cnt
      MyResponse = pResponseList.GetAt(cnt)
      StatusCode = MyResponse.StatusCode

      ' Responses with a non-zero status are skipped and add nothing.
      If StatusCode = 0 Then

        WhereAT = "Add Amts to Array for Loop status code=" & StatusCode & " cnt=" & cnt
        Dim ResponseDetail As Object = MyResponse.Detail
        If ResponseDetail Is Nothing Then
          pOutReason = "My Response detail = nothing "
          ' This stops processing the remaining responses. The result may already be True from
          ' earlier ones.
          Exit For
        End If

        qbResponseDetailType = ResponseDetail.type.getvalue
        TransType = ResponseDetail.type.getasstring
        ' Drops the last three characters so the name can be compared with "Invoice", "SalesOrder"
        ' and "VendorCredit" below. A type string shorter than three characters makes Left throw
        ' and goes to Err_.
        TransType = Strings.Left(TransType, Len(TransType) - 3)

        ' -22 means "not found yet"; any value below zero is treated that way below.
        zThisTransNdx = -22
        WhereAT = "Add Amts to Array for Loop status code=" & StatusCode & " cnt=" & cnt

        If zTransNamesAR Is Nothing Then
          pOutReason = "z Trans Names AR = nothing "
          Exit For
        End If

        ' After this loop nndx is the matching slot, the first empty slot, or UBound + 1 when the
        ' array is full. With names {"Invoice","SalesOrder","",…} and type "VendorCredit", the
        ' loop stops at nndx 2 and the new type is stored in slot 2.
        For nndx = 0 To UBound(zTransNamesAR)
          If zTransNamesAR(nndx) = "" Then Exit For
          If TransType = zTransNamesAR(nndx) Then
            zThisTransNdx = nndx
            Exit For

          End If
        Next

        ' Amount arrays that do not exist yet are created large enough to hold index nndx.
        If TheAmtsInFileAR Is Nothing Then ReDim TheAmtsInFileAR(nndx + 10)
        If TheAmtsThisExecAR Is Nothing Then ReDim TheAmtsThisExecAR(nndx + 10)

        If zThisTransNdx < 0 Then
          'we didn't find it, so we will add it
          If nndx > UBound(zTransNamesAR) Then
            ' The arrays grow only when every name slot is taken, keeping their existing totals.
            ReDim Preserve zTransNamesAR(nndx + 10)
            ReDim Preserve TheAmtsInFileAR(nndx + 10)
            ReDim Preserve TheAmtsThisExecAR(nndx + 20)
          End If

          zTransNamesAR(nndx) = TransType
          zThisTransNdx = nndx
          ' TheAmtsNdx is updated only when a new type is added.
          TheAmtsNdx = nndx
        End If

        WhereAT = "AATA - check types " & TransType
        TransAmt = 0
        ' The shared working amounts are cleared for each response, so values from the previous
        ' response are not carried over.
        D = 0
        D1 = 0
        D2 = 0
        D3 = 0
        Dim MyInvRet As IInvoiceRet = Nothing
        Dim MySORet As ISalesOrderRet = Nothing

        If TransType = "Invoice" Then
          ' Resume Next lets a missing sales-tax total be detected through Err instead of jumping
          ' to Err_.
          On Error Resume Next
          MyInvRet = ResponseDetail
          QBGetVal(MyInvRet.Subtotal, TransAmt, False, False, False)
          D = MyInvRet.SalesTaxTotal.GetValue
          ' Err is captured before the next On Error statement, because that statement clears it.
          Ern = Err.Number
          Erd = Err.Description
          On Error GoTo Err_
          If Ern <> 0 Then
            Dim TT As String
            TT = "Add Amts to Array sales tax failed " & Ern & " " & Erd

            fnDebug(TT)
            If DoingQBOE Then
              ' If reading the tax total failed on QBOE, the sales-tax line amount is read into D1
              ' instead.
              If MyInvRet.SalesTaxLineRet IsNot Nothing Then
                QBGetVal(MyInvRet.SalesTaxLineRet.ORSalesTaxLineRet.Amount, D1, False, False, False)
              End If
            End If
          End If


          WhereAT = "AATA - check QBO " & TransType & " " & DoingQBOE
          If DoingQBOE Then

            StatusCode = StatusCode

            On Error Resume Next

            QBGetVal(MyInvRet.DiscountLineRet.ORDiscountLineRet.Amount, D2, False, False, False)
            QBGetVal(MyInvRet.ShippingLineRet.Amount, D3, False, False, False)
            On Error Resume Next
            ' On QBOE the extra amount is tax + tax-line amount + shipping − discount. For
            ' example, if the tax read fails (D 0) and D1 is 8, with shipping 5, discount 10 and
            ' subtotal 100, then D = 0 + 8 + 5 − 10 = 3 and TransAmt becomes 103.
            D += D1 + D3 - D2
          End If

          TransAmt = TransAmt + D
        ElseIf TransType = "SalesOrder" Then
          On Error Resume Next
          MySORet = ResponseDetail
          QBGetVal(MySORet.Subtotal, TransAmt, False, False, False)
          D = MySORet.SalesTaxTotal.GetValue
          Ern = Err.Number
          Erd = Err.Description
          On Error GoTo Err_
          If Ern <> 0 Then
            Dim TT As String
            TT = "Add Amts to Array sales tax failed " & Ern & " " & Erd
            fnDebug(TT)
            If DoingQBOE Then
              ' CObj makes this a late-bound call to SalesTaxLineRet.
              If CObj(MySORet).SalesTaxLineRet IsNot Nothing Then
                QBGetVal(CObj(MySORet).SalesTaxLineRet.ORSalesTaxLineRet.Amount, D1, False, False, False)
              End If
            End If
          End If


          WhereAT = "AATA - check QBO " & TransType & " " & DoingQBOE
          If DoingQBOE Then
          End If

          ' For sales orders the amount is the subtotal plus the sales-tax total, or the subtotal
          ' alone if the tax read failed.
          TransAmt = TransAmt + D
        ElseIf TransType = "VendorCredit" Then
          ' Vendor credits use CreditAmount through late binding. Any other type adds 0 but still
          ' takes a name slot.
          QBGetVal(ResponseDetail.CreditAmount, TransAmt, False, False, False)
        End If
        WhereAT = "AATA - check types done " & TransType
        ' The same amount goes into the per-file and the per-execution totals at the same type
        ' index.
        TheAmtsInFileAR(zThisTransNdx) += TransAmt
        TheAmtsThisExecAR(zThisTransNdx) += TransAmt
        AddAmtsToArray = True

      End If

      WhereAT = "Add Amts to Array end Loop=" & StatusCode & " cnt=" & cnt
    Next

    WhereAT = "Add Amts to Array exit=" & StatusCode & " cnt=" & cnt
    Exit Function

    '=== INIT error 
Err_:
    Ern = Err.Number
    Erd = Err.Description
    Msg = "Add Amts To Array Err=" & Ern & " " & Erd & " " & WhereAT
    ' When MyTesting is set, execution breaks into the debugger and then resumes at the next
    ' statement.
    If MyTesting Then
      Stop
      Resume Next
      Resume
    End If

    Dim TT2 As String
    TT2 = "ERROR" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & Msg
    DoErrorsNoReturn(Msg, TT2, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)

    ' Sets the latch so that every later call returns False without doing any work.
    bg = True

    Return False

  End Function

#End Region 'Add Amounts to Array for output logging

#End Region 'Invoices Helper Functions  
#End Region 'frmMain methods

#Region "Form Events"
  '================================================================================================
  Private Sub chkInventoryAdjustments_CheckedChanged(sender As Object, e As EventArgs) Handles chkInventoryAdjustments.CheckedChanged
    '================================================================================================
    If chkInventoryAdjustments.Checked Then
      ' Unchecking the other box fires its handler, but that handler does nothing when unchecked,
      ' so the two handlers do not loop.
      chkInventoryTransfer.Checked = False
    End If
  End Sub

  '================================================================================================
  Private Sub chkInventoryTransfer_CheckedChanged(sender As Object, e As EventArgs) Handles chkInventoryTransfer.CheckedChanged
    '================================================================================================
    If chkInventoryTransfer.Checked Then
      ' Keeps inventory adjustments and transfers mutually exclusive, the same way as the handler
      ' above.
      chkInventoryAdjustments.Checked = False
    End If
  End Sub

#End Region 'Form Events

End Class
