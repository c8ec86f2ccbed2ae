' Builds one sales-type transaction header for a QuickBooks import row and tells the caller
' whether to go on. AddTrnsHdrSales first loads the header through GetHdrData, then resolves and
' optionally modifies the customer. Next it runs a duplicate-reference check that can skip the
' row, warn, or delete the existing transaction before re-adding. It then gathers print, email,
' tax, message and account values from file columns or form defaults, and calls the add routine
' that matches the selected template option button. The add request is kept in TrnsAdd for
' DoCustomFlds. State is shared through form-level globals (retB, bSkipOrder, WhereAT,
' ThisCustomerNdx, TheCountsAR), and the user's answers in retB decide most branches.
Imports System.Net.Mail
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Core
Imports DataTable = System.Data.DataTable
Imports DataSet = System.Data.DataSet
Imports DataRow = System.Data.DataRow
Imports Renci.SshNet
Imports AaaTeXFTPClient
Imports Microsoft.Win32.TaskScheduler

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Returns True when the header was added, and also when the user chose to skip this order
    ''' (bSkipOrder set). It returns False on cancel, on a failed add or after an error. pInOutName
    ''' comes back as the customer full name when the lookup finds one, or as a name typed by the
    ''' user. pOutReason carries the text of the last failure or warning.
    ''' </summary>
    Public Function AddTrnsHdrSales(Optional ByRef pInOutName As String = "", Optional ByRef pShipMethod As String = "", Optional ByRef pOutNxtName As String = "", Optional ByRef pAccntAccntRec As String = "", Optional ByRef pOutReason As String = "") As Boolean

        Dim cName As String = ""
        Dim cMsg As String = ""
        Dim RefNum As String = ""
        Dim sShipToCode As String = ""
        ' Any runtime error after this point jumps to ErrorHandler, which reports it and resumes
        ' at NormalExit, so the function still returns normally.
        On Error GoTo ErrorHandler
        Dim Obj As Object
        Dim JobID As String
        Dim JobEditSequence As String
        Dim i As Integer
        Dim X As Boolean
        Dim nRet As Interop.QBFC16.ICustomerRet
        Dim Y As Boolean
        Dim sName As String, TrnsID As String, QBDocNum As String
        Dim DupOrdRefDate As String
        Dim DateAQB As Date
        Dim qCustFullJobName As String
        Dim bFoundCustFromQB As Boolean
        Dim CustomerMsg As String
        ' Entry trace; the matching exit trace at NormalExit logs the result and pOutReason.
        fnDebug("Add Trns Hdr Entered " + pInOutName + " " + pShipMethod, 5, False, True, True, False, False, False, 2000000, 0, "")
        ' WhereAT is a breadcrumb that is updated at each stage and included in the ErrorHandler
        ' message, so a failure report shows how far processing got.
        WhereAT = "ATH, Init "
        Dim Accnt4QB As String = pAccntAccntRec ' May not need this set later???
        ' TrnsFlds is set from Flds through VB6CopyArray at the start of every header, before any
        ' field is read.
        TrnsFlds = VB6CopyArray(Flds)
        ' Cleared here and set True when the check at the duplicate block begins, so the duplicate
        ' check runs at most once in this call.
        DupOrderChecked = False
        ' If GetHdrData fails, nothing else runs: the function returns False before any customer
        ' lookup or add.
        If Not GetHdrData(pInOutName, pShipMethod, "Sales", "", pOutNxtName, "", "") Then
            GoTo NormalExit
        End If
        TemplateSales = UseTemplateSales  ' default template for this trans type

        'Fix date
        GetIfThereEither(cName, 39, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
        ' The raw value from column 39 is passed through QBFixDate, and the result is later passed
        ' as the due date to each add routine that takes one.
        sDueDate = QBFixDate(cName, "")

        ' With option 25 checked the customer lookup is skipped, so bFoundCustFromQB keeps its
        ' False default and the modify block below does nothing.
        If Not lstOptSettings.GetItemChecked(25) Then
            ' Sentinel index; every later use of the customer arrays tests ThisCustomerNdx > -1,
            ' so while it stays at this value the cached arrays are never indexed.
            ThisCustomerNdx = -9331
            cMsg = UCase(pInOutName)
            ' The Premier option 0 value is first passed into the lookup as an input flag, and is
            ' then replaced by the lookup result.
            bFoundCustFromQB = lstOptSettingsPremier.GetItemChecked(0)
            GetIfThereEither(qCustFullJobName, 58, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
            ' Get customer data
            bFoundCustFromQB = CustomerQueryFromTabOrQB(pInOutName, qCustFullJobName,
                                                        bFoundCustFromQB, True, Nothing, True, False, False, pOutReason)
            ' When no customer is found, only a Cancel answer (retB = 2) ends the function;
            ' otherwise the header continues with the name as given.
            If Not bFoundCustFromQB Then
                If retB = 2 Then GoTo NormalExit
            Else
                ' On a match, the caller's name is replaced by the full name from the cache, so
                ' later add calls use the exact customer name.
                pInOutName = CustomerFNAR(ThisCustomerNdx)
                CustomerNm = CustomerFNAR(ThisCustomerNdx)
                nRet = CustomerRet
            End If
        End If
        ' Option 20 updates an existing customer before the transaction is added; a customer that
        ' was not found is not created here.
        If lstOptSettings.GetItemChecked(20) Then
            'Modify customer 
            If bFoundCustFromQB Then
                ' Customer was found
                JobID = nRet.ListID.GetValue()
                ' A QuickBooks modify request needs both the ListID and the current EditSequence.
                ' Non-empty cached values replace those from the query record, so the newest known
                ' sequence is sent.
                JobEditSequence = nRet.EditSequence.GetValue()
                If ThisCustomerNdx > -1 Then
                    If CustomerEditSequenceAR(ThisCustomerNdx) <> "" Then JobEditSequence = CustomerEditSequenceAR(ThisCustomerNdx)
                    If CustomerListIDAR(ThisCustomerNdx) <> "" Then JobID = CustomerListIDAR(ThisCustomerNdx)
                End If
                ' A failed modify is not fatal. The user is prompted, only Cancel stops, and
                ' otherwise the transaction is still added against the unmodified customer.
                If Not AddModTheCustomer(True, JobID, JobEditSequence, CustomerNm, sShipToCode, True, "") Then
                    If retB = 2 Then GoTo NormalExit
                    Msg = "Unable to modifify customer " + TheName + ", row=" + CStr(InCntWorkingOn)
                    DoErrorsNoReturnStdCancel(Msg, "WARNING",
                                              "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel,
                                              7, False, False, True, 1, False, Nothing)
                    If retB = 2 Then
                        lblMsg.Text = "Operation Canceled (ATHS00342)"
                        GoTo NormalExit
                    End If
                End If
            End If
        End If

        WhereAT = "DSS, Get customer Data 32232 " + CStr(InCntWorkingOn) + " ATHS "
        Dim TxnType As String = "", TrnsCol As Collection = Nothing
        Dim QBLinkedTxns As Interop.QBFC16.ILinkedTxnList
        Dim QBAppliedToTxns As Interop.QBFC16.IAppliedToTxnAddList

        ' --------------- Check for Dup order by Customer and Voiding or Deleting

        Dim NewTxnType As Interop.QBFC16.ENTxnDelType

        ' The duplicate check is skipped when "none" is selected or the check already ran in this
        ' call. Otherwise OrderQuerySub looks for an existing transaction with the same reference
        ' number.
        If Not optDupOrdNone.Checked AndAlso Not DupOrderChecked Then
            DupOrderChecked = True
            ' An empty reference number skips the check entirely, because there is nothing to
            ' match on.
            If Len(sRefNo) > 0 Then
                WhereAT = "Process - Dup order check " + sDocNum
                ' A True result means a transaction with sRefNo exists. On a cache hit, Obj can be
                ' Nothing while sName and DupOrdRefDate still hold the name and date.
                If OrderQuerySub(sRefNo, Obj, TrnsID, DupOrdRefDate, sName, QBDocNum, TrnsCol, "") Then

                    'Compute the new txn type (a cache hit returns no record to take it from)
                    If Obj IsNot Nothing Then
                        TxnType = Obj.Type.GetAsString
                        ' Drops the last three characters of the type string; for example, a
                        ' 10-character value keeps its first 7. A value shorter than three
                        ' characters makes Strings.Left raise, which goes to ErrorHandler.
                        TxnType = Strings.Left(TxnType, Len(TxnType) - 3)
                        NewTxnType = GetENTxnDelTypeFromString(TxnType)
                    End If
                    ' The delete-and-replace mode (checkbox index 3) only applies when thisPV is 7
                    ' or more. Every path through this block ends by jumping to SkipDeleteAnyway
                    ' or NormalExit, so the warn-only code after the Else is never reached from
                    ' here.
                    If chkDupOrdIgnoreIfSame(3).Checked AndAlso thisPV >= 7 Then
                        ' Delete it
                        ' Check if multiple of the same refnumber exist.
                        ' Stop if multiple, if only 1 do the op
                        If TrnsCol IsNot Nothing AndAlso TrnsCol.Count > 1 Then
                            pOutReason = "Multiple transactions with the same reference number (" + sRefNo + ") will not delete them "
                            DoErrorsNoReturn(pOutReason, "WARNING" + vbTab + CStr(InCntWorkingOn) + vbTab + sRefNo + vbTab +
                                             pOutReason, "YES to continue,NO to not delete but duplicate (you can delete manually), CANCEL to abort import ",
                                             MsgBoxStyle.YesNoCancel, -33, False, False, True, False, Nothing)
                            If retB = 2 Then
                                lblMsg.Text = "Import Stopped (PIT3350DS)"
                                GoTo NormalExit
                            ElseIf retB = 7 Then
                                GoTo SkipDeleteAnyway
                            End If
                        End If
                        ' The name compare ignores case, so "Acme" and "ACME" count as the same
                        ' customer and no prompt appears.
                        If UCase(TheName) <> UCase(sName) Then
                            pOutReason = "Existing transaction name (" + sName + ") of the same reference number (" + sRefNo +
                                         ") has a different name (" + TheName + " ) will not delete. Delete Anyway "
                            DoErrorsNoReturn(pOutReason, "WARNING" + vbTab + CStr(InCntWorkingOn) + vbTab + sRefNo + vbTab + pOutReason,
                                             "YES to delete anyway, NO to not to deleete, CANCEL to abort import ",
                                             MsgBoxStyle.YesNoCancel, -33, False, False, True, False, Nothing)
                            If retB = 2 Then
                                lblMsg.Text = "Import Stopped (PIT3350DDN)"
                                GoTo NormalExit
                            ElseIf retB = 7 Then
                                GoTo SkipDeleteAnyway
                            End If
                        End If
                        ' Get Links (if any)
                        QBLinkedTxns = Nothing : QBAppliedToTxns = Nothing
                        ' A True result is treated as the existing record having linked or applied
                        ' transactions. Unlike the two prompts above, both Cancel and No stop the
                        ' import here, and only Yes goes on to delete.
                        If GetQBLinksFromRet(Obj, QBLinkedTxns, QBAppliedToTxns, pOutReason) Then
                            pOutReason = "Existing transaction has links to other transactions reference number (" +
                                         sRefNo + ") name (" + TheName + " ) will not delete.  Delete anyway"
                            DoErrorsNoReturn(pOutReason, "WARNING" + vbTab + CStr(InCntWorkingOn) + vbTab + sRefNo + vbTab + pOutReason,
                                             "YES to delete anyway, NO to not to deleete, CANCEL to abort import ",
                                             MsgBoxStyle.YesNoCancel, -33, False, False, True, False, Nothing)
                            If retB = 2 Then
                                lblMsg.Text = "Import Stopped (PIT3350DDNS)"
                                GoTo NormalExit
                            ElseIf retB = 7 Then
                                lblMsg.Text = "Import Stopped (PIT3350DDNS1)"
                                GoTo NormalExit
                            End If
                        End If

                        ' delete it
                        ' Note:  If type of delete is a different txn type (i.e. sales receipt vs invoice) for same 
                        '        reference number then this may or may not work or cause a problem
                        cName = Obj.txnid.getvalue()

                        ' The delete uses the record's TxnID and the type derived above. A failure
                        ' that is not cancelled still falls through, so the new transaction is
                        ' added next to the old one.
                        If Not TxnDelSub(cName, NewTxnType, pOutReason) Then
                            pOutReason = "Failed to delete ttype " + pOutReason
                            DoErrorsNoReturn(pOutReason, "WARNING" + vbTab + CStr(InCntWorkingOn) + vbTab + sRefNo + vbTab + pOutReason,
                                             "YES to continue,NO to TERMINATE, CANCEL to abort import ", MsgBoxStyle.YesNoCancel, -33,
                                             False, False, True, False, Nothing)
                            If retB = 2 Then
                                lblMsg.Text = "Import Stopped (PIT3350SD2)"
                                GoTo NormalExit
                            End If
                        Else
                            Msg = TxnType + " deleted  ref number=" + sRefNo + " Name=" + sName
                            WriteLog("INFO" + vbTab + CStr(InCntWorkingOn) + vbTab + sRefNo + vbTab + Msg,
                                     False, False, "", "", "", "", "", "", "added", "")
                        End If
                        ' After a delete, or a failed delete that was not cancelled, control skips
                        ' the warn-only checks and goes straight on to add the new transaction.
                        GoTo SkipDeleteAnyway
                    Else
                        ' Checkbox index 0 skips every duplicate without comparing anything. The
                        ' severity label follows the option buttons: ERROR, else WARNING, else
                        ' INFO.
                        If chkDupOrdIgnoreIfSame(0).Checked Then
                            Msg = "Duplicate order being bypassed " + sRefNo
                            cName = "INFO"
                            If optDupOrdErr.Checked Then
                                cName = "ERROR"
                            ElseIf optDupOrdWarn.Checked Then
                                cName = "WARNING"
                            End If
                            DoErrorsNoReturnCancel(Msg,
                                                   cName + vbTab + CStr(InCntWorkingOn) + vbTab + Msg, "YES to continue, NO to terminate, Cancel to cancel operation",
                                                   MsgBoxStyle.YesNo, 7, False, False, True, Nothing)
                            ' Each skip path sets bSkipOrder and bumps the same TheCountsAR slot,
                            ' then leaves with Y still False.
                            bSkipOrder = True '... and go to next order
                            TheCountsAR(30) += 1
                            GoTo NormalExit
                        ElseIf chkDupOrdIgnoreIfSame(1).Checked Then
                            ' Checkbox index 1 skips the row only when the existing transaction
                            ' belongs to the same customer; a different customer falls through to
                            ' the warning below.
                            cName = "" : cMsg = ""
                            ' With the transaction cache report enabled, the name and date come
                            ' from the OrderQuerySub outputs instead of the QuickBooks record.
                            If Not FormSettingsBase.chkCacheTransReportEnabled.Checked Then
                                If Obj IsNot Nothing Then
                                    QBGetValFN(Obj.CustomerRef, cName, False)
                                    QBGetVal(Obj.TxnDate, cMsg, False, False, False)
                                End If
                            Else
                                cName = sName
                                cMsg = DupOrdRefDate
                            End If
                            ' Starts from OADate zero so that a missing or unparsable QuickBooks
                            ' date still leaves DateAQB with a defined value.
                            DateAQB = Date.FromOADate(0)
                            If IsDate(cMsg) Then DateAQB = CDate(cMsg)
                            If UCase(cName) = UCase(TheName) Then
                                Msg = "Skipping Duplicate transaction # " + sRefNo + " for cust=" + TheName +
                                  ", Date=" & TheDate & ", Type=" + TxnType + ", rec#=" + CStr(InCntWorkingOn)
                                WriteLogFormated(TheName, sRefNo, InCntWorkingOn,
                                                 Msg, DoingTrns, "INFO", "", "", "", False)
                                bSkipOrder = True '... and go to next order
                                TheCountsAR(30) += 1
                                GoTo NormalExit
                            End If
                        ElseIf chkDupOrdIgnoreIfSame(2).Checked Then
                            ' Checkbox index 2 is the strictest skip: both the customer name
                            ' (ignoring case) and the transaction date must match the incoming
                            ' row.
                            cName = "" : cMsg = ""
                            If Not FormSettingsBase.chkCacheTransReportEnabled.Checked Then
                                If Obj IsNot Nothing Then
                                    QBGetValFN(Obj.CustomerRef, cName, False)
                                    QBGetVal(Obj.TxnDate, cMsg, False, False, False)
                                End If
                            Else
                                cName = sName
                                cMsg = DupOrdRefDate
                            End If
                            DateAQB = Date.FromOADate(0)
                            If IsDate(cMsg) Then DateAQB = CDate(cMsg)
                            ' AndAlso short-circuits, so CDate(TheDate) is evaluated only when
                            ' the names match. A TheDate that does not parse then raises an error
                            ' and goes to ErrorHandler.
                            If UCase(cName) = UCase(TheName) AndAlso DateAQB = CDate(TheDate) Then
                                Msg = "Skipping Duplicate transaction # " + sRefNo + " for cust=" + TheName +
                                  ", Date=" + TheDate + ", Type=" + TxnType + ", rec#=" + CStr(InCntWorkingOn)
                                WriteLogFormated(TheName, sRefNo, InCntWorkingOn,
                                                 Msg, DoingTrns, "INFO", "", "", "", False)
                                bSkipOrder = True '... and go to next order
                                TheCountsAR(30) += 1
                                GoTo NormalExit
                            End If
                        End If
                    End If
                    ' Reached when a duplicate exists and none of the skip rules applied. The user
                    ' is warned with a severity taken from the option buttons, defaulting to
                    ' WARNING.
                    Msg = "Duplicate transaction Number " + sRefNo + " for cust " + TheName + ", Type=" + TxnType + ", rec#=" + CStr(InCntWorkingOn)
                    cName = "WARNING"
                    If optDupOrdErr.Checked Then
                        cName = "ERROR"
                    ElseIf optDupOrdInfo.Checked Then
                        cName = "INFO"
                    End If
                    DoErrorsNoReturnStd(Msg, cName,
                                        "YES to continue, NO to terminate, Cancel to Stop Import", MsgBoxStyle.YesNoCancel, 7, False, False, True,
                                        1, False, Nothing)
                    If retB = 2 Then
                        lblMsg.Text = "Import Stopped (PIT3350)"
                        GoTo NormalExit
                    ElseIf cName = "ERROR" And Not (retB = 6) Or chkDupsDoNotCreate.Checked Then
                        bSkipOrder = True ' got to next order
                        GoTo NormalExit
                    End If
                Else
                    ' When no duplicate is found, only a Cancel left by the query stops the
                    ' header.
                    If retB = 2 Then GoTo NormalExit
                End If
            End If
        End If
' Target of every path that continues to the add: a completed or attempted delete, or a choice to
' add despite the duplicate.
SkipDeleteAnyway:

        WhereAT = "ATH, opt Temps "

        ' get print on check flag
        Dim bPrintIt As Boolean = lstOptSettings.GetItemChecked(17)
        GetIfThereEither(cName, 72, True, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
        ' The file value can only switch printing on. Its first character must be T, Y or 1 (for
        ' example "Yes" gives "Y"), and "No" or an empty cell leaves the option 17 default.
        If cName <> "" Then
            cName = Strings.Left(cName, 1)
            If cName = "T" OrElse cName = "Y" OrElse cName = "1" Then bPrintIt = True
        End If

        ' get email it flag
        Dim bEmailIt As Boolean = lstOptSettings.GetItemChecked(18)
        GetIfThereEither(cName, 73, True, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
        ' Trimming first lets a value such as " yes" still count as Y for the email flag.
        cName = Trim(cName)
        If cName <> "" Then
            cName = Strings.Left(cName, 1)
            If cName = "T" OrElse cName = "Y" OrElse cName = "1" Then bEmailIt = True
        End If
        ' Handle customer form custom field.
        If FormCustomFlds.cboCFCustSendMethod.Text <> "" Then
            ' The customer's cached send-method custom field is compared, ignoring case, against
            ' the email text first and the print text second. It only ever sets a flag; it never
            ' clears one set above.
            If ThisCustomerNdx > -1 Then
                If FormCustomFlds.txtSendMethodEMail.Text <> "" AndAlso UCase(frmCustomFlds.txtSendMethodEMail.Text) = UCase(CustomerCFSendMethodAR(ThisCustomerNdx)) Then
                    bEmailIt = True
                ElseIf frmCustomFlds.txtSendMethodPrint.Text <> "" AndAlso UCase(frmCustomFlds.txtSendMethodPrint.Text) = UCase(CustomerCFSendMethodAR(ThisCustomerNdx)) Then
                    bPrintIt = True
                End If
            End If
        End If

        ' Get the ship via
        ' handled in common code called earlier for trns headers
        ' Get FOB
        GetIfThereEither(FOB, 47, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
        ' Get Terms from file if there
        GetIfThereEither(Terms, 41, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
        Dim sTaxCodeFromFile As String
        ' X receives the found flag. Column 108 is tried first, and if it is not found, column 6
        ' is read through FormSettings.cboCol. Only a found value overrides the customer and Use
        ' tax codes.
        GetIfThereEither(sTaxCodeFromFile, 108, False, Nothing, Nothing, False, X, "", 0, True, -4, "", "")
        If Not X Then
            GetIfThereEither(sTaxCodeFromFile, 6, False, FormSettings.cboCol, Nothing, False, X, "", 0, True, -4, "", "")
        End If
        If X Then
            CustTaxCodeFromFile = sTaxCodeFromFile
            UseTaxCode = sTaxCodeFromFile
        End If
        Dim sTaxItemFromFile As String
        ' As with the tax code, the three tax-item globals change only when column 65 supplied a
        ' value.
        GetIfThereEither(sTaxItemFromFile, 65, False, Nothing, Nothing, False, X, "", 0, True, -4, "", "")
        If X Then
            CustTaxItemFromFile = sTaxItemFromFile
            UseTaxItem = sTaxItemFromFile
            UseCustTaxItem = sTaxItemFromFile
        End If
        ' Get valid Customer Message for CustMsgRef Name
        If (FormInternal.optTempInvoice.Checked _
           OrElse FormInternal.optTempSalesReceipt.Checked _
           OrElse FormInternal.optTempSalesOrder.Checked _
           OrElse FormInternal.optTempEstimate.Checked _
           OrElse FormInternal.optTempCreditMemo.Checked
           ) Then
            ' The combo text is the default message; a non-empty file value in column 63 replaces
            ' it only after being matched or added.
            CustomerMsg = cboCustMsg.Text
            ' Check if this comes from file
            GetIfThereEither(cMsg, 63, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
            If cMsg <> "" Then
                ' from file
                For i = 0 To UBound(CustomerMsgAR)
                    If Len(CustomerMsgAR(i)) = 0 Then Exit For
                    If UCase(cMsg) = UCase(CustomerMsgAR(i)) Then GoTo CustMsgFound
                Next
                ' Not Found in QB, if add off then give an error
                X = False
                ' Option 28 blocks adding unknown messages. When it is checked, or the add fails,
                ' the row goes on without any customer message unless the user cancels.
                If Not lstOptSettings.GetItemChecked(28) Then X = CustomerMsgAddSub(cMsg, CustomerMsgAR, CustomerMsgCollection)
                If Not X Then
                    Msg = "Customer Msg Not Found " + cMsg + " row=" + CStr(InCntWorkingOn)
                    DoErrorsNoReturnCancel(Msg,
                        "ERROR" + vbTab + Msg,
                        "Hit Yes to continue without the customer msg, No to Terminate, cancel to cancel import ", MsgBoxStyle.YesNo,
                        7, False, False, True, Nothing)
                    If retB = 2 Then
                        lblMsg.Text = "Cancelled (ATHS00584) " + Msg
                        GoTo NormalExit
                    End If
                    cMsg = ""
                End If
CustMsgFound:
                CustomerMsg = cMsg
            End If
        End If

        V = Nothing
        V2 = Nothing
        V3 = Nothing

        If FormInternal.optTempInvoice.Checked _
        OrElse FormInternal.optTempInvoicePayment.Checked Then
            ' Branch, Trans type
            QBTag = "InvoiceAddRs"
            WhereAT = "ATH, opt " & QBTag

            ' AR account resolution runs only when the caller passed no account. A blank column 56
            ' leaves Accnt4QB empty, so the form receivables default is applied below, and that
            ' default also overwrites Accnt3.
            If Accnt4QB = "" Then
                If Chks(13).Checked Then
                    ' Get the AR Account from the row, If Found use this one, else use global value
                    GetIfThereEither(cName, 56, False, Nothing, HdrRowFlds, False, False, "", 0, True, -4, "", "")
                Else
                    GetIfThereEither(cName, 56, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
                End If
                ' cName is passed through B4DLM before it becomes the AR account used for both the
                ' invoice and UsePaymentARAccnt.
                cName = B4DLM(cName, "", "", Nothing)
                V = ""
                V2 = ""
                If Chks(13).Checked Then
                    ' Get the AR Account from the row, If Found use this one, else use global value
                    GetIfThereEither(Accnt3, 56, False, Nothing, HdrRowFlds, False, False, "", 0, True, -4, "", "")
                    Accnt3 = FixAccnt(Accnt3, V, V2, "Num", "")
                Else
                    GetIfThereEither(Accnt3, 56, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
                    Accnt3 = FixAccnt(Accnt3, V, V2, "Num", "")
                End If
                ' Accnt3 falls back to the cboAccnt3Default value only when column 56 yielded
                ' nothing.
                If Accnt3 = "" Then Accnt3 = FixAccnt(cboAccnt3Default.Text, V, V2, "Num", "")
                UsePaymentARAccnt = cName
                Accnt4QB = cName
            End If
            If Accnt4QB = "" Then
                ' So Use default value from form
                Accnt4QB = cboAccntReceivables.Text
                UsePaymentARAccnt = Accnt4QB
                Accnt3 = Accnt4QB
            End If
            ' Invoices need a customer. Yes asks for a name (an empty entry cancels), No skips the
            ' order but returns True, and Cancel returns False.
            If pInOutName = "" Then
                ' Name is required for this transaction type
                i = i
                pOutReason = "Customer job is missing for invoice row#=" + CStr(Row) + "(ATHS)"
                DoErrorsNoReturnCancelStop(pOutReason,
                        "ERROR" + vbTab + pOutReason,
                        "Enter Customer:job name now?. Yes to enter name now, NO to skip, Cancel to stop Import",
                        MsgBoxStyle.YesNo, -3, False, False, True, False, Nothing)
                If retB = 6 Then
                    pInOutName = InputBox("Enter Customer:Job name exactly as in QuickBooks")
                    If pInOutName = "" Then
                        retB = 2
                        GoTo NormalExit
                    End If
                ElseIf retB = 7 Then
                    bSkipOrder = True '... and go to next order
                    Y = True
                    GoTo NormalExit
                Else
                    GoTo NormalExit
                End If
            End If

            RefNum = sRefNo
            ' With Pro option 15 on, a numeric reference is passed through ValDecSymFun and back
            ' to text; a non-numeric reference is sent unchanged.
            If FormMain.lstOptSettingsPro.GetItemChecked(15) _
                        AndAlso IsNumeric(RefNum) Then
                RefNum = CStr(ValDecSymFun(RefNum, ""))
            End If
            Dim sSORefNo As String = ""
            If FormInternal.optTempInvoice.Checked Then
                ' this should eventually be Ok when invoice payment ?????? is supported
                i = i
            End If
            ' Note Pass Trns sales type from sheet (1 per row)
            If Not InvoiceAddSub(pInOutName, sTrnsDate, aTransImporterM.Memo, lstOptSettings.GetItemChecked(19),
                                 "", TemplateSales, "", ClassSales,
                                 CStr(bPrintIt), CStr(bEmailIt), CustomerMsg,
                                 BAddrAR, SAddrAR, PORef, RefNum, pShipMethod,
                                 FOB, Terms, sDueDate, Accnt4QB, ShipDateStr,
                                 Rep, sTaxCodeFromFile, sTaxItemFromFile, False, "", Nothing, "", pOutReason) Then
                GoTo NormalExit
            Else
                ' After the invoice is added, a sales-order reference in column 133 can pull the
                ' whole sales order in when chkFromSalesOrderUseEntire is on.
                If thisPV >= 7 AndAlso DoingTrns = "INVOICE" Then
                    GetFldIfThere(sSORefNo, 133, False, 0)
                    If sSORefNo <> "" AndAlso chkFromSalesOrderUseEntire.Checked Then
                        ' If DoTransFromSO fails, only Cancel stops, and otherwise custom fields
                        ' still run. On success Y is True for answer codes 6, 0 or 1, and any
                        ' answer except 7 returns at once, skipping DoCustomFlds.
                        If Not DoTransFromSO(InvoiceAdd, sSORefNo, TheName, "", Nothing, Nothing, pOutReason) Then
                            If retB = 2 Then GoTo NormalExit
                        Else
                            Y = (retB = 6 OrElse retB = 0 OrElse retB = 1)
                            If retB = 7 Then
                                ' go back and allow user to fix and try again or skip etc.
                            Else
                                GoTo NormalExit
                            End If
                        End If
                    End If
                End If

            End If
            ' TrnsAdd records which add request was built, so DoCustomFlds after the branch
            ' attaches custom fields to the same request.
            TrnsAdd = InvoiceAdd
        ElseIf FormInternal.optTempStatementCharges.Checked Then
            QBTag = "ChargeAddRs"
            If Not ChargeAddSub(pInOutName, "", "", "", "", "", sTrnsDate, ServiceDate, aTransImporterM.Memo,
                                lstOptSettings.GetItemChecked(19), "",
                                TemplateSales, "", ClassSales, bPrintIt, bEmailIt, CustomerMsg,
                                BAddrAR, SAddrAR, PORef, sRefNo, pShipMethod,
                                FOB, Terms, sDueDate, Accnt4QB, Accnt,
                                True, False, "", "", "") Then GoTo NormalExit

            TrnsAdd = ChargeAdd
        ElseIf FormInternal.optTempSalesReceipt.Checked Then
            QBTag = "SalesReceiptAddRs"    ' Sales Receipt
            WhereAT = "ATH, opt " & QBTag
            Dim DepositToQB As String
            ' Column 116 is read first, but with Chks(13) checked column 50 from the header row
            ' overwrites it. Otherwise column 50 is read only when 116 was empty, and the form
            ' default is used last.
            GetIfThereEither(DepositToQB, 116, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
            If Chks(13).Checked Then
                GetIfThereEither(DepositToQB, 50, False, Nothing, HdrRowFlds, False, False, "", 0, True, -4, "", "")
            ElseIf DepositToQB = "" Then
                GetIfThereEither(DepositToQB, 50, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
            End If
            ' No deposit to, use default value
            If DepositToQB = "" Then DepositToQB = B4DLM(cboAccnt2Default.Text, "", "", Nothing)
            ' Convert to number if needed.
            RefNum = sRefNo
            If FormMain.lstOptSettingsPro.GetItemChecked(15) _
                        AndAlso IsNumeric(RefNum) Then
                RefNum = CStr(ValDecSymFun(RefNum, ""))
            End If
            Dim BankCheckNumber As String
            ' The bank check number comes from column 144, and column 60 is used only when 144 is
            ' empty.
            GetFldIfThere(BankCheckNumber, 144, False, 0)
            If BankCheckNumber = "" Then GetFldIfThere(BankCheckNumber, 60, False, 0)
            If Not SalesReceiptAddSub(pInOutName, sTrnsDate,
                                     aTransImporterM.Memo,
                                     lstOptSettings.GetItemChecked(19), "", TemplateSales, "",
                                     ClassSales, CStr(bPrintIt), CStr(bEmailIt),
                                     CustomerMsg, RefNum, BAddrAR, SAddrAR,
                                     PORef, PaymentMethod, pShipMethod,
                                     FOB, ShipDateStr, Rep,
                                     sTaxCodeFromFile, sTaxItemFromFile, DepositToQB, "", Nothing, BankCheckNumber,
                                     pOutReason) Then GoTo NormalExit
            TrnsAdd = SalesReceiptAdd
        ElseIf FormInternal.optTempSalesOrder.Checked Then
            QBTag = "SalesOrderAddRs" ' Sales order
            WhereAT = "ATH, opt " & QBTag
            RefNum = sRefNo
            ' Convert reference number if possible.
            If FormMain.lstOptSettingsPro.GetItemChecked(15) _
                        AndAlso IsNumeric(RefNum) Then
                RefNum = CStr(ValDecSymFun(RefNum, ""))
            End If
            ' The sales-order branch applies the same numeric reference conversion as invoices and
            ' sales receipts, while estimates and credit memos send sRefNo unchanged.
            If Not SalesOrderAddSub(pInOutName, sTrnsDate, aTransImporterM.Memo,
                                    lstOptSettings.GetItemChecked(19), "", TemplateSales, "", ClassSales, bPrintIt, bEmailIt,
                                    CustomerMsg, pShipMethod, RefNum,
                                    BAddrAR, SAddrAR, PORef, aTransImporterM.FOB, Terms, sDueDate, ShipDateStr, Rep,
                                    sTaxCodeFromFile, sTaxItemFromFile,
                                    "", Nothing, pOutReason) Then GoTo NormalExit
            TrnsAdd = SalesOrderAdd
        ElseIf FormInternal.optTempEstimate.Checked Then
            ' Note: 1. ??? No bill to addrress is avaialbe at the current time (14.0) I believe
            '       2. No estimate warnings messages are possible for QB to return to us
            QBTag = "EstimateAddRs"
            WhereAT = "ATH, opt " & QBTag
            If Not EstimateAddSub(pInOutName, "", sTrnsDate, "", lstOptSettings.GetItemChecked(19), TemplateSales, "", ClassSales, sRefNo, Terms,
                                 CustomerMsg, PORef, BAddrAR, SAddrAR, pShipMethod,
                                 aTransImporterM.FOB, sDueDate, Rep, sTaxCodeFromFile, sTaxItemFromFile,
                                 "", Nothing, "", "", pOutReason) Then GoTo NormalExit
            TrnsAdd = EstimateAdd
        ElseIf FormInternal.optTempCreditMemo.Checked Then
            ' Note: 1. ??? No warnings messages are possible for QB to return to us
            QBTag = "CreditMemoAddRs"
            WhereAT = "ATH, opt " & QBTag
            If Not CreditMemoAddSub(pInOutName, sTrnsDate, sRefNo, ClassSales, "", "", bPrintIt, CStr(bEmailIt),
                                  pShipMethod, "", lstOptSettings.GetItemChecked(19), TemplateSales, BAddrAR, SAddrAR,
                                  PORef, "", aTransImporterM.Memo, CustomerMsg, aTransImporterM.FOB, Rep,
                                  False, "", "", "", Nothing, pOutReason) Then
                GoTo NormalExit
            End If
            TrnsAdd = CreditMemoAdd
        ElseIf FormInternal.optTempReceivePayment.Checked Then
            QBTag = "ReceivePaymentAddRs"
            WhereAT = "ATH, opt " & QBTag
            ' Receive-payment headers only set up accounts here; a failure stops the header only
            ' on Cancel.
            If Not DoReceivePaymentAccounts(pOutReason) Then
                If retB = 2 Then GoTo NormalExit
            End If
        Else
            ' With no sales template option selected the import cannot go on: the user is told,
            ' focus moves to the invoice option, and retB = 2 signals a cancel.
            WhereAT = "ATH, No type "
            MsgBox("No Sales Trans type selected", MsgBoxStyle.OkOnly, Nothing)
            optInvoice.Focus()
            retB = 2
            GoTo NormalExit
        End If
        ' Only need to handle custom fields locally here for Item trns
        X = DoCustomFlds(TrnsAdd, Nothing, Nothing, pOutReason)
        If Not X Then
            If retB = 2 Then GoTo NormalExit
        End If
        Y = True
' Every exit, including skips, cancels and errors resumed by the handler, passes through here so
' the exit trace always logs Y and pOutReason.
NormalExit:
        fnDebug("Add Trns Hdr Exit " + CStr(Y) + " " + pOutReason + " CustomerNm=" + CustomerNm, 5, False, True, True, False, False, False, 2000000, 0, "")
        Return Y

ErrorHandler:
        ' Err is read first, because the calls that follow can reset it.
        Ern = Err.Number : Erd = Err.Description
        Msg = "Add Trns Hdr Sales Err=" + CStr(Ern) + " " + Erd + " " + WhereAT
        ' In testing mode the debugger breaks and Resume retries the failing statement.
        If MyTesting Then
            Debugger.Break()
            Resume
        End If
        If MyTesting Then
            Debugger.Break()
            Resume
        End If
        ' The row number is added so the report can be traced to the input row, and the message is
        ' returned through pOutReason.
        Msg = Msg & vbCrLf & "row=" & CStr(InCntWorkingOn)
        pOutReason = Msg
        DoErrorsNoReturn(Msg, "ERROR" + vbTab + vbTab + Msg,
                         "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7,
                         True, False, True, False, Nothing)
        ' Resumes at NormalExit, which returns Y. Y is normally still False here, so the error
        ' counts as a failed header.
        Resume NormalExit
    End Function
End Class
