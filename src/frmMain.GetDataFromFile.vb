' Reads one import row and the row after it (Flds and nxtFlds) into ByRef outputs and shared form
' fields: names, transaction dates, reference numbers, break values and ship method.
' GetDataFromFile pulls values by mapped column (cboCol entries 17, 35, 36, 37, 67), builds names
' through MakeCustNm, then hands the names to GetDataFromFileLookups. That function picks vendor
' or customer parallel arrays from the importer's option buttons, searches them by account number
' and can fall back to a default name combo. Both share retB, where 2 means the user cancelled and
' stops processing, plus pOutReason, bSkipOrder, TheName and ListID.
Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Returns True once the row's date, reference, break data and lookups are done, or when
    ''' lookups fail without a cancel. It returns False on an invalid current-row date, on a cancel,
    ''' or when the special-record case at the GetTrnsDate check applies.
    ''' </summary>
    Function GetDataFromFile(ByRef pOutThisName As String, ByRef pOutNxtName As String, ByRef pCBOName As ComboBox, Optional ByRef pNxtNameAcctNO As String = "", Optional ByRef pDoJobLookup As Boolean = False, Optional ByRef pOutReason As String = "") As Boolean
        'YES returns True or it Fall through at Nxt rN or could via error and exit then
        Dim Row As String
        On Error GoTo ERH
        Call fnDebug("Get Customer Data From File Entered ", 5, False, True, True, False, False, False, 2000000, 0, "")
        pOutReason = ""
        ShipMethod = ""
        ' Ship method comes from column 37 when mapped; if that cell is empty it falls back to the
        ' ship method combo.
        If cboCol(37).Text <> "" Then GetIfThereEither(ShipMethod, 37, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
        If ShipMethod = "" Then ShipMethod = cboShipMethod.Text
        ' Shared next-row and break values are cleared first so an unmapped column can't carry
        ' values over from the previous row.
        pOutThisName = "" : pOutNxtName = "" : NxtRefNo = "" : Dim sNxtTrnsDate As String = "" : ThisBreakData = "" : NxtBreakData = ""
        'use Name data for name record, pOutThisName = ""
        Dim sColNum As String = cboCol(17).Text
        Call Col2Int(sColNum, Nothing, "")
        GetIfThereEither(pOutThisName, 17, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
        ' Tildes in the prefix become spaces, e.g. prefix "VIP~" and name "Smith" give "VIP
        ' Smith"; an empty name gets no prefix.
        If txtPrefixNames.Text <> "" AndAlso pOutThisName <> "" Then pOutThisName = Replace(txtPrefixNames.Text, "~", " ") & pOutThisName
        ' Passing nxtFlds reads the same column from the following row, so callers can compare
        ' this row's name with the next one's.
        GetIfThereEither(pOutNxtName, 17, False, Nothing, nxtFlds, False, False, "", 0, True, -4, "", "")
        If txtPrefixNames.Text <> "" AndAlso pOutNxtName <> "" Then pOutNxtName = Replace(txtPrefixNames.Text, "~", " ") & pOutNxtName
        ' Both branches replace the column 17 names with MakeCustNm's results. With the premier
        ' option set, it always passes True for the job lookup and an empty row, ignoring
        ' pDoJobLookup.
        If lstOptSettingsPremier.GetItemChecked(0) Then
            Call fnDebug("Get Data From File Nob Lookup - calling Make Cust Nm CustomerNm=" & CustomerNm & " TheName=" & TheName, 5, False, True, True, False, False, False, 2000000, 0, "")
            pOutThisName = MakeCustNm(Flds, "", "", True, "")
            pOutNxtName = MakeCustNm(nxtFlds, "", "", True, "")
        Else
            Call fnDebug("Get Data From File - calling Make Cust Nm CustomerNm=" & CustomerNm & " TheName=" & TheName, 5, False, True, True, False, False, False, 2000000, 0, "")
            pOutThisName = MakeCustNm(Flds, "", Row, pDoJobLookup, "")
            pOutNxtName = MakeCustNm(nxtFlds, "", Row, pDoJobLookup, "")
        End If
        Call fnDebug("Get Data From File - back from Make Cust Nm CustomerNm=" & CustomerNm & " TheName=" & TheName, 5, False, True, True, False, False, False, 2000000, 0, "")
        'if NONE we landed on a FID record, do return TrueA = 1 to get into the loop so we can process the 1st name row
        Dim sFldData As String = GetTrnsDate(Flds, TrnsDate)
        ' When GetTrnsDate gives an empty result and retB is 2, every later step is skipped and
        ' the function returns False.
        If sFldData = "" AndAlso retB = 2 Then
            'GOOOD
        Else
            ' Column 35 is the transaction date; if it is unmapped, both dates become NoDateCon
            ' and both strings are emptied.
            sColNum = cboCol(35).Text : If cboCol(35).Text <> "" Then
                GetIfThereEither(sFldData, 35, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
                If sFldData <> "" Then
                    sTrnsDate = QBFixDate(sFldData, "")
                    ' An empty or unparsable current-row date raises a dialog and exits with
                    ' False. A cancel answer (retB 2) also marks the status label.
                    If sTrnsDate = "" Or Not IsDate(sTrnsDate) Then
                        Msg = "Trns date is invalid (" & sFldData & "), row#=" & InCntWorkingOn : pOutReason = Msg
                        Call DoErrorsNoReturnCancelStop(Msg, "ERROR" & vbTab & InCntWorkingOn & pOutThisName & vbTab & Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                        If retB = 2 Then lblMsg.Text = "Operation Canceled (GCDF1141)"
                        GoTo ExitRoutine
                    Else
                        TrnsDate = CDate(sTrnsDate)
                    End If
                Else
                    ' An empty date cell is allowed and stored as NoDateCon rather than treated as
                    ' an error.
                    TrnsDate = NoDateCon : sTrnsDate = ""
                End If
                GetIfThereEither(sFldData, 35, False, Nothing, nxtFlds, False, False, "", 0, True, -4, "", "")
                If sFldData <> "" Then
                    sNxtTrnsDate = QBFixDate(sFldData, "")
                    ' A bad next-row date raises no dialog. An empty fixed result becomes
                    ' NoDateCon, but a non-empty unparsable one leaves NxtTrnsDate as it was.
                    If sNxtTrnsDate = "" Then
                        NxtTrnsDate = NoDateCon
                    ElseIf IsDate(sNxtTrnsDate) Then
                        NxtTrnsDate = CDate(sNxtTrnsDate)
                    End If
                Else
                    NxtTrnsDate = NoDateCon
                End If
            Else
                sTrnsDate = "" : sNxtTrnsDate = "" : TrnsDate = NoDateCon : NxtTrnsDate = NoDateCon
            End If
            ' Reference numbers for this row and the next come from column 36; both stay empty
            ' when it is unmapped.
            sRefNo = "" : NxtRefNo = "" : If cboCol(36).Text <> "" Then sColNum = cboCol(36).Text : GetIfThereEither(sRefNo, 36, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "") : GetIfThereEither(NxtRefNo, 36, False, Nothing, nxtFlds, False, False, "", 0, True, -4, "", "")
            ' Break data comes from column 67. It keeps the values cleared at the start when that
            ' column is unmapped.
            If cboCol(67).Text <> "" Then sColNum = cboCol(67).Text : GetIfThereEither(ThisBreakData, 67, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "") : GetIfThereEither(NxtBreakData, 67, False, Nothing, nxtFlds, False, False, "", 0, True, -4, "", "")
            'MORE LOOKUPS
            sAcctNo = ""
            ' A failed lookup only stops here when retB is 2 (cancel). Any other failure, such as
            ' a declined default name, still reaches the True result below.
            If Not GetDataFromFileLookups(pOutThisName, pOutNxtName, pCBOName, pNxtNameAcctNO, "", pOutReason) Then If retB = 2 Then GoTo ExitRoutine
            GetDataFromFile = True
        End If
    ExitRoutine:
        Call fnDebug("Get Data from File exit " & GetDataFromFile & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function
ERH:
        Ern = Err.Number : Erd = Err.Description : Msg = "Get Customer Data From File Err=" & Ern & " " & Erd
        ' In testing mode Stop breaks into the debugger and Resume re-runs the statement that
        ' failed.
        If MyTesting Then Stop : Resume
        ' retB is cleared so the caller doesn't read a stale cancel. The dialog then resumes at
        ' ExitRoutine, so the function returns False.
        retB = 0
        Msg = "the program had an error trying to Get Customer Data from file, around row=" & InCntWorkingOn & vbCrLf & Msg
        Msg = Msg & vbCrLf & "row=" & InCntWorkingOn : pOutReason = Msg
        Call DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        Resume ExitRoutine
    End Function
    ''' <summary>
    ''' Resolves pOutThisName and pOutNxtName through account-number lookups or the default name
    ''' combo. It returns True on success, on a not-found that the user continued past, or when no
    ''' lookup applies.
    ''' </summary>
    Private Function GetDataFromFileLookups(ByRef pOutThisName As String, ByRef pOutNxtName As String, ByRef pCBOName As ComboBox,
    ByRef pNxtNameAcctNo As String, Optional ByVal pForceTypeStr As String = "", Optional ByRef pOutReason As String = "") As Boolean
        'YES returns True or it Fall through at Nxt rN or exits any other path
        'C/B/I/CC or blank to do 3 at once easier for purchases only chks
        Dim i As Integer, sCFValue As String
        ' retB is reset so later "= 2" checks react only to dialogs raised inside this call.
        Dim sARAcct As String = "" : Dim sActNO As String = "" : retB = 0 : pOutReason = "" : On Error GoTo ERH
        Dim DoingAnyLookUp As Boolean, UseLookUp As Boolean, sLookUpAcct As String, LkUps() As String, ARs() As String, ListIDs() As String, LookUpFnd As Boolean,
        CdeVendorCust As Boolean = aTransImporterM.FormInternal.optTempVendorCredit.Checked OrElse
            aTransImporterM.FormInternal.optTempBillPaymentCheck.Checked OrElse aTransImporterM.FormInternal.optTempBill.Checked OrElse
            aTransImporterM.FormInternal.optTempItemReceipt.Checked OrElse ChksARs(5).Checked, CdeCustomer As Boolean = Not aTransImporterM.FormInternal.optTempSalesNone.Checked OrElse (
            pForceTypeStr <> "" AndAlso pForceTypeStr = "C")
        ' Forcing "C" selects customer arrays even when a vendor-side template is chosen.
        If pForceTypeStr <> "" AndAlso pForceTypeStr = "C" Then CdeCustomer = True : CdeVendorCust = Not CdeCustomer
        ' The three copies stay index-aligned: the account number at index i belongs to the name
        ' and list ID at the same index.
        If CdeVendorCust Then LkUps = VB6CopyArray(VendorAccntNOAR) : ARs = VB6CopyArray(VendorNameAR) : ListIDs = VB6CopyArray(VendorListIDAR) Else LkUps = VB6CopyArray(CustomerAccntNoAR) : ARs = VB6CopyArray(CustomerFNAR) : ListIDs = VB6CopyArray(CustomerListIDAR)
        'YES - WE ARE LOOKING IT UP BASED ON A VALUE - GET IT
        DoingAnyLookUp = pOutThisName = "" AndAlso lstOptSettingsPro.GetItemChecked(2) OrElse
        lstOptSettingsPro.GetItemChecked(3) 'VENDOR
        Dim CdeBills As Boolean = aTransImporterM.FormInternal.optTempVendors.Checked OrElse
            aTransImporterM.FormInternal.optTempBill.Checked OrElse
            aTransImporterM.FormInternal.optTempItemReceipt.Checked OrElse
            aTransImporterM.FormInternal.optTempBillPaymentCheck.Checked OrElse
            (Not aTransImporterM.FormInternal.optTempPurchaseNeither.Checked AndAlso aTransImporterM.FormInternal.Chks(1).Checked)
        ' Bill-type templates repeat the pattern: item 6 needs an empty name, item 7 does not.
        If Not DoingAnyLookUp Then If CdeBills Then DoingAnyLookUp = pOutThisName = "" AndAlso (lstOptSettingsPro.GetItemChecked(6)) OrElse (lstOptSettingsPro.GetItemChecked(7))
        ' For customer or sales templates, item 4 needs an empty name; if that gives False, item 5
        ' alone decides.
        If Not DoingAnyLookUp Then If aTransImporterM.FormInternal.optTempCustomers.Checked OrElse Not aTransImporterM.FormInternal.optTempSalesNone.Checked OrElse CdeCustomer Then DoingAnyLookUp = (lstOptSettingsPro.GetItemChecked(4)) AndAlso (pOutThisName = "") : If Not DoingAnyLookUp Then DoingAnyLookUp = lstOptSettingsPro.GetItemChecked(5)
        If Not DoingAnyLookUp Then DoingAnyLookUp = aTransImporterM.FormCustomFlds.cboCFCustomerLookUp.Text <> ""
        UseLookUp = DoingAnyLookUp OrElse aTransImporterM.FormCustomFlds.cboCFCustomerLookUp.Text <> ""
        Call fnDebug("Get Data From File use Accnt Look UP=" & DoingAnyLookUp & "/" & pOutThisName & "/" & UseLookUp, 5, False, True, True, False, False, False, 2000000, 0, "")
        If Not DoingAnyLookUp AndAlso aTransImporterM.FormCustomFlds.cboCFCustomerLookUp.Text <> "" Then
            Call GetIfThereEither(sCFValue, 17, True, Nothing, Nothing, False, False, "", 0, True, -4, "", "") : Call fnDebug("Get Data From File use MyCdeRawNm=" & sCFValue, 5, False, True, True, False, False, False, 2000000, 0, "")
            If sCFValue <> "" Then
                sLookUpAcct = UCase(aTransImporterM.FormCustomFlds.cboCFCustomerLookUp.Text)
                For CtrB As Short = 0 To CustomerNdx - 1 'THROUGH CUSTOMERS
                    For CtrA As Short = 0 To UBound(CustomerCustomFldNamesAR) - 1 'THROUGH CustomerCustomField
                        If CustomerCustomFldNamesAR(CtrA, CtrB) <> "" AndAlso sLookUpAcct = UCase(CustomerCustomFldNamesAR(CtrA, CtrB)) Then
                            If sCFValue = UCase(CustomerCustomFldValuesAR(CtrA, CtrB)) Then
                                LookUpFnd = True : pOutThisName = CustomerNameAR(CtrB) : ListID = CustomerListIDAR(CtrB) : GoTo CheckOtherwise
                            Else : Exit For 'search next CtrB
                            End If
                        End If
                    Next CtrA
                Next CtrB
            End If
        ElseIf DoingAnyLookUp AndAlso cboCol(18).Text <> "" Then
            ' Reads the account number for this row into sAcctNo and for the next row into the
            ' caller's pNxtNameAcctNo.
            GetIfThereEither(sAcctNo, 18, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "") : If cboCol(18).Text = "" Then pNxtNameAcctNo = "" Else GetIfThereEither(pNxtNameAcctNo, 18, False, Nothing, nxtFlds, False, False, "", 0, True, -4, "", "")
            sActNO = UCase(sAcctNo)
            If sActNO <> "" AndAlso Not LkUps Is Nothing Then
                ' IndexOf tries the raw value, then the upper-cased one, to jump straight to an
                ' exact match; if neither is found, the scan starts at 0.
                i = Array.IndexOf(LkUps, sAcctNo) : If i < 0 Then i = Array.IndexOf(LkUps, sActNO) : If i < 0 Then i = 0
                ' The scan compares upper-cased values, so "ab12" matches "Ab12" at index 3 after
                ' checking indexes 0 to 2. Empty entries never match.
                For i = i To UBound(LkUps)
                    ' A match sets the name, TheName and ListID from the same index and ends the
                    ' scan.
                    sARAcct = UCase(LkUps(i)) : If sARAcct <> "" AndAlso sARAcct = sActNO Then pOutThisName = ARs(i) : TheName = pOutThisName : ListID = ListIDs(i) : LookUpFnd = True : Exit For
                Next : If Not LookUpFnd Then pOutReason = "Lookup value not found " & sAcctNo
            End If
        End If
CheckOtherwise:
        ' DoEvents lets the form process a stop request before the result is acted on.
        Call fnDebug("Get Data From File DoingAnyLookUp and LookUpFnd=" & UseLookUp & LookUpFnd, 5, False, True, True, False, False, False, 2000000, 0, "") : DoEvents()
        ' A stop from the form is reported as a cancel (retB 2) and returns False.
        If bStop Then bStopIgnore = False : retB = 2 : GoTo ExitRoutine 'stop from the form
        If UseLookUp AndAlso LookUpFnd Then
            ' The next-row name is set to the found name so both rows resolve to the same account.
            pOutNxtName = pOutThisName
            If pOutThisName <> "" Then GoTo CheckDefaultName
            ' A match with an empty name and no default combo value skips the transaction through
            ' bSkipOrder and returns False. A cancel also updates the label.
            If pCBOName.Text = "" Then
                Msg = "No account found for record at row=" & InCntWorkingOn & ", accnt=" & sAcctNo : pOutReason = Msg
                Call DoErrorsNoReturnCancelStop(Msg, "ERROR" & vbTab & InCntWorkingOn & vbTab & vbTab & Msg, "YES to Continue skipping transaction, No to terminate TheProgram, Cancel to cancel import", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                If retB = 2 Then lblMsg.Text = "Canceled (GDFF02076)" : GoTo ExitRoutine
                bSkipOrder = True : GoTo ExitRoutine
            End If
            ' When a default name exists, the user is asked whether to use it instead.
            Msg = "No account found for record at row=" & InCntWorkingOn & ", accnt=" & sAcctNo & vbCrLf & "Use default customer (" & pCBOName.Text & ")" : pOutReason = Msg
            Call DoErrorsNoReturn(Msg, "ERROR" & vbTab & InCntWorkingOn & vbTab & vbTab & Msg, "Yes to continue using default customer, No to terminate, Cancel to skip transaction", MsgBoxStyle.YesNoCancel, 7, False, False, True, False, Nothing)
            ' 6 is the Yes result: both names take the default and the call succeeds. Any other
            ' answer skips the transaction.
            If retB = 6 Then pOutThisName = pCBOName.Text : pOutNxtName = pOutThisName : GetDataFromFileLookups = True : GoTo ExitRoutine
            bSkipOrder = True : GoTo ExitRoutine
        End If
        ' After the not-found dialog, any answer but cancel falls through and returns True. The
        ' name read from the file is kept, because the default below only applies without a
        ' lookup.
        If UseLookUp AndAlso Not LookUpFnd Then 'If the lookup did not find anything, we should produce an error that we could not find an account to assign it to
            sARAcct = "None" : If Not LkUps Is Nothing Then sARAcct = LkUps.Length
            Call fnDebug("Get Data From File doing lookup and NOT FOUND len of AR=" & sARAcct, 5, False, True, True, False, False, False, 2000000, 0, "")
            'did not find a match
            If DoingAnyLookUp AndAlso Not LookUpFnd Then
                pOutReason = "Customer account number not found " & sAcctNo & " Record#=" & InCntWorkingOn : aTransImporterM.FormMain.lblMsg.Text = pOutReason : aTransImporterM.FormMain.lblMsg.Refresh()
                Call DoErrorsNoReturnCancelStop(pOutReason, "ERROR" & vbTab & InCntWorkingOn & vbTab & sAcctNo & vbTab & pOutReason, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                If retB = 2 Then GoTo ExitRoutine
            End If
        End If
CheckDefaultName:
        ' Without a lookup, the default combo fills only whichever of the two names is empty.
        If Not UseLookUp AndAlso pCBOName.Text <> "" Then
            If pOutNxtName = "" Then pOutNxtName = pCBOName.Text
            If pOutThisName = "" Then pOutThisName = pCBOName.Text
        End If
        GetDataFromFileLookups = True
ExitRoutine:
        Call fnDebug("Get Data from File Lookups exit " & GetDataFromFileLookups & " " & pOutReason & " name=" & pOutThisName & " NxtName=" & pOutNxtName & " NxtAcctNo=" & pNxtNameAcctNo, 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function
ERH:
        Ern = Err.Number : Erd = Err.Description : Msg = "Get Customer Data From File Lookups Err=" & Ern & " " & Erd
        ' Unlike GetDataFromFile there is no Resume after Stop. The handler shows the error and
        ' leaves through ExitRoutine, so the function returns False.
        If MyTesting Then Stop
        retB = 0
        Msg = "the program had an error trying to Get Customer Data from file lookups, around row=" & InCntWorkingOn & vbCrLf & Msg
        Msg = Msg & vbCrLf & "row=" & InCntWorkingOn : pOutReason = Msg
        Call DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        Resume ExitRoutine
    End Function
End Class
