' Reads the header fields of the record being imported (ship-to address, rep, terms, PO reference,
' ship date, class, memo, account, reference number, transaction date and templates) into shared
' form fields, and resolves the customer or vendor name when none was supplied. GetIfThereEither
' fills each value from a numbered source, and the QBFC customer, sales-rep and class data held in
' qbCommon check or replace it. A missing name either falls back to a default from the customer or
' vendor combo boxes or raises a prompt through DoErrorsNoReturn. The caller reads the results
' from the ByRef parameters and from fields such as bSkipOrder, retB, sRefNo and Accnt.
Imports System.Data.OleDb
Imports Interop.QBFC16
Imports DataTable = System.Data.DataTable

Partial Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Common Code"

    ''' <summary>
    ''' Returns True only when it reaches the end of the Try block. A user cancel (retB = 2) or an
    ''' exception returns False. A missing name that the user chooses to continue past still returns
    ''' True, but sets bSkipOrder so the record can be skipped. pInOutName is both input and output:
    ''' when blank on entry it may be filled with a default or a column-derived name, and
    ''' pOutNxtName then receives the same value.
    ''' </summary>
    Private Function GetHdrData(Optional ByRef pInOutName As String = "", Optional ByRef pShipMethod As String = "", Optional ByRef pType As String = "Sales", Optional ByRef pTrnsType As String = "", Optional ByRef pOutNxtName As String = "", Optional ByRef pOutMsg As String = "", Optional ByRef pOutReason As String = "") As Boolean
        GetHdrData = False
        Dim ColVal As String
        Dim i As Integer = 0
        Dim j As Integer = 0
        ' Cleared here so the retB = 2 checks below only react to what this call's prompts or the
        ' stop check set.
        retB = 0
        pOutReason = ""
        Dim RepName As String
        Dim TheStr As String
        Dim NameOptional As Boolean
        Try
            ' The result does not stop processing; header reading continues whether or not the
            ' address array was built.
            If Not MakeAddrArray() Then
                i = i
            End If

            'ship to name, and its address from the customer's ship-to list
            Dim ShipToName As String = ""
            GetIfThereEither(ShipToName, 143, True, Nothing, Nothing, False, B4, "", 0, True, -4, "", "")
            If ShipToName <> "" Then
                Dim ShipToList As IShipToAddressList = Nothing
                Dim ShipTo As IShipToAddress = Nothing
                ' The customer is looked up by the shared TheName rather than pInOutName. The
                ' returned index in i is discarded, because the loop below reuses i. Only
                ' qbCommon.CustomerRet, filled by the call, is used.
                i = qbCommon.GetCustomerNdx(TheName, True, False, False, "", False, qbCommon.CustomerRet, "", "", pOutReason)
                If qbCommon.CustomerRet IsNot Nothing AndAlso qbCommon.CustomerRet.ShipToAddressList IsNot Nothing Then
                    ShipToList = qbCommon.CustomerRet.ShipToAddressList
                    For i = 0 To ShipToList.Count - 1
                        ShipTo = ShipToList.GetAt(i)
                        ' Only the QuickBooks side is upper-cased, so the value read for
                        ' ShipToName must already be upper case to match. The first matching entry
                        ' wins because of the Exit For.
                        If ShipTo.Name.GetValue.ToUpper = ShipToName Then
                            ' ReDim without Preserve discards any address from an earlier record.
                            ' Address lines are packed into the lowest free slots, while city,
                            ' state, postal code and note go to fixed slots 10, 11, 12 and 14. For
                            ' example, with only Addr1 and Addr3 present, they land in slots 0 and
                            ' 1, and slots 2 to 4 stay empty.
                            ReDim SAddrAR(20)
                            j = 0
                            If ShipTo.Addr1 IsNot Nothing Then
                                SAddrAR(j) = ShipTo.Addr1.GetValue
                                j = j + 1
                            End If
                            If ShipTo.Addr2 IsNot Nothing Then
                                SAddrAR(j) = ShipTo.Addr2.GetValue
                                j = j + 1
                            End If
                            If ShipTo.Addr3 IsNot Nothing Then
                                SAddrAR(j) = ShipTo.Addr3.GetValue
                                j = j + 1
                            End If
                            If ShipTo.Addr4 IsNot Nothing Then
                                SAddrAR(j) = ShipTo.Addr4.GetValue
                                j = j + 1
                            End If
                            If ShipTo.Addr5 IsNot Nothing Then
                                SAddrAR(j) = ShipTo.Addr5.GetValue
                                j = j + 1
                            End If
                            If ShipTo.City IsNot Nothing Then
                                SAddrAR(10) = ShipTo.City.GetValue
                                j = j + 1
                            End If
                            If ShipTo.State IsNot Nothing Then
                                SAddrAR(11) = ShipTo.State.GetValue
                                j = j + 1
                            End If
                            If ShipTo.PostalCode IsNot Nothing Then
                                SAddrAR(12) = ShipTo.PostalCode.GetValue
                                j = j + 1
                            End If
                            If ShipTo.Note IsNot Nothing Then
                                SAddrAR(14) = ShipTo.Note.GetValue
                                j = j + 1
                            End If
                            Exit For
                        End If
                    Next
                End If
            End If

            qbCommon.Rep = ""
            qbCommon.Terms = ""
            UseClass = ""
            ClassSales = ""
            ClassPurchase = ""
            GetIfThereEither(qbCommon.Rep, 38, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
            ' Rep values of five characters or fewer are kept as they are. Longer ones are
            ' compared case-insensitively with each rep's full name and replaced by that rep's
            ' initials. If none matches, the full text stays.
            If Len(qbCommon.Rep) > 5 AndAlso qbCommon.SalesRepCollection IsNot Nothing AndAlso thisPV >= 5 Then
                'a full rep name is replaced by the rep's initials
                TheStr = UCase(qbCommon.Rep)
                ' qbCommon.SalesRepRet is the loop variable itself, so after the loop it holds the
                ' matched rep or the last one examined.
                For Each qbCommon.SalesRepRet In qbCommon.SalesRepCollection
                    RepName = UCase(qbCommon.SalesRepRet.SalesRepEntityRef.FullName.GetValue)
                    If TheStr = RepName Then
                        qbCommon.Rep = qbCommon.SalesRepRet.Initial.GetValue
                        Exit For
                    End If
                Next
            End If
            GetIfThereEither(qbCommon.Terms, 41, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
            i = i
            WhereAT = "ATH, SPO "
            GetIfThereEither(PORef, 43, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
            ' When this option is checked, commas are stripped from the PO reference, for example
            ' "12,345" becomes "12345". The reference number gets the same treatment further down.
            If ChksARs(7).Checked Then
                PORef = Replace(PORef, ",", "")
            End If
            WhereAT = "ATH, Line Amt "
            GetIfThereEither(PaymentMethod, 69, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
            GetIfThereEither(ShipDateStr, 40, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
            If ShipDateStr <> "" Then
                ' The date is normalised by QBFixDate before CDate. An unparseable result makes
                ' CDate throw, which lands in the Catch block and makes the function return False.
                TheStr = QBFixDate(ShipDateStr, "")
                ShipDateStr = TheStr
                ShipDate = CDate(TheStr)
            End If
            ' The class starts as the combo box default and is overridden by a non-empty column
            ' value. That value can then be mapped through the rep-class replacement lists. If
            ' GetClassNdx finds it, the stored full name from ClassFNAR replaces it.
            ClassSales = cboClassSales.Text
            GetIfThereEither(ColVal, 46, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
            If ColVal <> "" Then
                ClassSales = ColVal
                If FormSettings.lstOptLookupRep.GetItemChecked(0) Then
                    ClassSales = MakeReplace(ClassSales, RepClassFndAR, RepClassAR, RepCLNdx, Nothing, "", False, Nothing, False, "", -4, False, "")
                End If
            End If
            L3 = GetClassNdx(ClassSales)
            If L3 > -1 Then
                ClassSales = qbCommon.ClassFNAR(L3)
            End If
            GetIfThereEither(Memo, 44, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")

            WhereAT = "ATH, name "
            NameOptional = lstOptSettingsPro.GetItemChecked(2) OrElse lstOptSettingsPro.GetItemChecked(3)
            ' This assignment determines NameOptional from here on. Option 2 makes the name
            ' optional only when it arrived blank, and option 3 makes it optional unconditionally.
            ' The vendor-credit and customer templates add their own pairs of options (6/7 and
            ' 4/5) only when it is still False.
            NameOptional = (pInOutName = "" AndAlso lstOptSettingsPro.GetItemChecked(2)) OrElse lstOptSettingsPro.GetItemChecked(3)
            If Not NameOptional AndAlso FormInternal.optTempVendorCredit.Checked Then
                NameOptional = (pInOutName = "" AndAlso lstOptSettingsPro.GetItemChecked(6)) OrElse lstOptSettingsPro.GetItemChecked(7)
            End If
            If Not NameOptional AndAlso FormInternal.optTempCustomers.Checked Then
                NameOptional = lstOptSettingsPro.GetItemChecked(4) AndAlso pInOutName = ""
                If Not NameOptional Then
                    NameOptional = lstOptSettingsPro.GetItemChecked(5)
                End If
            End If
            ' Any text in the custom-field customer lookup combo makes the name optional.
            NameOptional = NameOptional OrElse FormCustomFlds.cboCFCustomerLookUp.Text <> ""

            If Accnt = "" Then
                GetIfThereEither(Accnt, 49, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
            End If
            ' An account already set before this call is kept instead of being read again.
            ' Whatever is found is normalised by FixAccnt. If that yields nothing, the default
            ' account combo text, cut at its delimiter, is tried.
            Accnt = qbCommon.FixAccnt(Accnt, V2, V3, "Num", "")
            If Accnt = "" Then
                Accnt = qbCommon.FixAccnt(B4DLM(cboAccnt1Default.Text, "", "", Nothing), V2, V3, "Num", "")
            End If

            If pInOutName = "" Then
                WhereAT = "GHD, name blank "
                fnDebug("Get Hdr Data - cbo Custs " + cboCustomer(0).Text + "/" + cboCustomer(1).Text + " sort=" + CStr(chkCustomerSorted.CheckState), 5, False, True, True, False, False, False, 2000000, 0, "")
                If Strings.Left(pType, 1) = "S" OrElse pType = "" Then
                    ' The CheckState of the sorted checkbox (0 or 1) chooses which of the two
                    ' customer combo boxes supplies the default customer.
                    If cboCustomer(chkCustomerSorted.CheckState).Text = "" Then
                        TheStr = cboCol(17).Text
                        If TheStr = "" Then
                            TheStr = MakeCustNm(Flds, "", "", lstOptSettingsPremier.GetItemChecked(0), "")
                        End If
                        WhereAT = "GHD, name blank get either " + CStr(71)
                        GetIfThereEither(ColVal, 71, False, Nothing, Nothing, False, B2, "", 0, True, -4, "", "")
                        ' The missing-customer error is considered only outside the
                        ' receive-payment template. It is then suppressed when all of these hold:
                        ' the transaction is ReceivePayment with no name, option 1 is checked, and
                        ' the value read via 71 is non-empty.
                        If Not FormInternal.optTempReceivePayment.Checked AndAlso (Not (DoingTrns = "ReceivePayment" And TheStr = "") OrElse Not lstOptSettingsPro.GetItemChecked(1) OrElse ColVal = "") Then
                            If FormInternal.optTempSalesNone.Checked Then
                                i = i
                            ElseIf TheStr = "" AndAlso Not NameOptional Then
                                Msg = "No customer for record at row=" + CStr(InCntWorkingOn) + " and there is no default customer"
                                pOutReason = Msg
                                DoErrorsNoReturn(Msg, "ERROR" + vbTab + CStr(InCntWorkingOn) + vbTab + vbTab + Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel, 7, False, False, True, False, Nothing)
                                ' A return of 2 (Cancel) jumps past the success assignment, so the
                                ' function returns False. Yes or No fall through and only flag the
                                ' record to be skipped.
                                If retB = 2 Then
                                    lblMsg.Text = "Operation Canceled (22)"
                                    GoTo GetOut
                                End If
                                bSkipOrder = True
                            End If
                        End If
                    Else
                        WhereAT = "ATH, No Cust 111 "
                        Msg = "No customer for record at row=" + CStr(InCntWorkingOn) + " use default customer (" + cboCustomer(chkCustomerSorted.CheckState).Text + ")"
                        ' The default customer becomes the name for this record, and the caller is
                        ' also given it through pOutNxtName.
                        pInOutName = cboCustomer(chkCustomerSorted.CheckState).Text
                        pOutNxtName = pInOutName
                        If pInOutName = "" Then
                            Msg = "Customer name is missing"
                            bSkipOrder = True
                        End If
                    End If
                    WhereAT = "GHD, name blank end "
                ElseIf Strings.Left(pType, 1) = "P" AndAlso Strings.Left(pTrnsType, 1) = "P" Then
                    If cboVendors(qbCommon.ThisVendorNdxZero).Text = "" Then
                        TheStr = cboCol(17).Text
                        If TheStr = "" Then
                            Msg = "No Name for record at row=" + CStr(InCntWorkingOn) + " and there is no default Vendor name or column specified "
                            pOutReason = Msg
                            DoErrorsNoReturn(Msg, "ERROR" + vbTab + CStr(InCntWorkingOn) + vbTab + vbTab + Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel, 7, False, False, True, False, Nothing)
                            If retB = 2 Then
                                lblMsg.Text = "Operation Canceled (22)"
                                GoTo GetOut
                            End If
                            bSkipOrder = True
                        Else
                            i = i
                        End If
                    Else
                        WhereAT = "ATH, No Vend 111 "
                        Msg = "No Vendor for record at row=" + CStr(InCntWorkingOn) + " use default Vendor (" + cboVendors(qbCommon.ThisVendorNdxZero).Text + ")"
                        pOutReason = Msg
                        If True Or retB = 6 Then
                            pOutNxtName = pInOutName
                            pInOutName = cboVendors(qbCommon.ThisVendorNdxZero).Text
                            pOutNxtName = pInOutName
                            If pInOutName = "" Then
                                Msg = "Vendor name is missing"
                            End If
                        End If
                    End If
                ElseIf pTrnsType = "CREDITCARDCHARGE" Then
                    WhereAT = "GHD, name blank type " + pTrnsType + CStr(qbCommon.ThisVendorNdx)
                    ' A negative vendor index is clamped to 0 before the vendor combo box is used.
                    If qbCommon.ThisVendorNdx < 0 Then
                        qbCommon.ThisVendorNdx = 0
                    End If
                    If cboVendors(qbCommon.ThisVendorNdxZero).Text = "" Then
                        ' The name is read via 55 and, failing that, via 17. A non-empty name gets
                        ' the prefix box text with "~" turned into spaces, for example prefix
                        ' "CC~" and name "Store" give "CC Store".
                        GetIfThereEither(pInOutName, 55, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
                        If pInOutName = "" Then
                            GetIfThereEither(pInOutName, 17, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
                        End If
                        If txtPrefixNames.Text <> "" And pInOutName <> "" Then
                            pInOutName = Replace(txtPrefixNames.Text, "~", " ") + pInOutName
                        End If
                    Else
                        pInOutName = cboVendors(qbCommon.ThisVendorNdxZero).Text
                    End If
                ElseIf Strings.Left(pType, 1) = "P" Then
                    If cboVendors(qbCommon.ThisVendorNdxZero).Text = "" Then
                        TheStr = cboCol(17).Text
                        If TheStr = "" Then
                            Msg = "No Name for record at row=" + CStr(InCntWorkingOn) + " and there is no default Vendor"
                            pOutReason = Msg
                            ' The prompt and the skip flag are raised unless option 6 is checked
                            ' while option 7 is not. In that case a blank vendor name passes
                            ' silently.
                            If Not FormMain.lstOptSettingsPro.GetItemChecked(6) OrElse FormMain.lstOptSettingsPro.GetItemChecked(7) Then
                                DoErrorsNoReturn(Msg, "ERROR" + vbTab + CStr(InCntWorkingOn) + vbTab + vbTab + Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel, 7, False, False, True, False, Nothing)
                                If retB = 2 Then
                                    lblMsg.Text = "Operation Canceled (22)"
                                    GoTo GetOut
                                End If
                                bSkipOrder = True
                            End If
                        Else
                            i = i
                        End If
                    Else
                        WhereAT = "ATH, No Vend 111 "
                        Msg = "No Vendor for record at row=" + CStr(InCntWorkingOn) + " use default Vendor (" + cboVendors(qbCommon.ThisVendorNdxZero).Text + ")"
                        pOutReason = Msg
                        pInOutName = cboVendors(qbCommon.ThisVendorNdxZero).Text
                        pOutNxtName = pInOutName
                        If pInOutName = "" Then
                            Msg = "Vendor name is missing"
                        End If
                        If txtPrefixNames.Text <> "" And pInOutName <> "" Then
                            pInOutName = Replace(txtPrefixNames.Text, "~", " ") + pInOutName
                        End If
                    End If
                End If
                WhereAT = "ATH, sTrnsDate "
            End If

            sTrnsDate = GetTrnsDate(Flds, TrnsDate)
            ' DoEvents lets a pending Stop click run and set bStop. The check below then ends the
            ' call as a cancel, with retB = 2 and a False return.
            DoEvents()
            If bStop Then
                bStopIgnore = False
                retB = 2
                lblMsg.Text = "User Cancelled (GHD000573)"
                GoTo GetOut
            End If

            WhereAT = "ATH, sRefNo "
            sRefNo = ""
            TheRefNoRaw = sRefNo
            ' GetRefNo supplies the reference number first, and a value read via 36 may replace
            ' it. TheRefNoRaw keeps the number before any comma stripping.
            sRefNo = GetRefNo(B, False, pOutReason)
            GetIfThereEither(sRefNo, 36, False, Nothing, Nothing, False, B2, "", 0, True, -4, "", "")
            TheRefNoRaw = sRefNo
            If ChksARs(7).Checked Then
                sRefNo = Replace(sRefNo, ",", "")
            End If

            ' During dynamic transactions the sales and purchase template values set elsewhere are
            ' left untouched.
            If Not DoingDynaTrns Then
                UseTemplateSales = B4DLM(cboTemplateSales.Text, "", "", Nothing)
            End If
            ClassPurchase = B4DLM(cboClassPurchase.Text, "", "", Nothing)
            TemplatePurchase = B4DLM(cboTemplatePurchase.Text, "", "", Nothing)

            ' A purchase template already chosen is kept. Otherwise the combo box text before its
            ' delimiter is tried, then the value read via 45.
            If UseTemplatePurchase = "" Then
                If Not DoingDynaTrns Then
                    UseTemplatePurchase = B4DLM(cboTemplatePurchase.Text, "       ~", "", Nothing)
                End If
                If UseTemplatePurchase = "" Then
                    GetIfThereEither(UseTemplatePurchase, 45, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
                End If
            End If
            If Not DoingDynaTrns Then
                TemplatePurchase = UseTemplatePurchase
            End If

            GetHdrData = True

        Catch ex As Exception
            ' The reason collects the error number, message, inner message and stack trace, and is
            ' then prefixed with the row number. It is reported as CRITICAL with a Yes/No prompt,
            ' and the function returns False.
            pOutReason = "Get Hdr Data Err=" + CStr(Err.Number) + " " + ex.Message
            If ex.InnerException IsNot Nothing Then
                pOutReason = pOutReason + " " + ex.InnerException.Message
            End If
            If ex.StackTrace IsNot Nothing Then
                pOutReason = pOutReason + " " + ex.StackTrace.ToString
            End If
            If MyTesting Then
                Debugger.Break()
            End If
            pOutReason = "A problem in processing is preventing this record from being imported row=" + CStr(InCntWorkingOn) + vbCrLf + pOutReason
            DoErrorsNoReturn(pOutReason, "CRITICAL" + vbTab + CStr(InCntWorkingOn) + vbTab + TheName + vbTab + pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)

        End Try
' Every exit path, including the cancel jumps, passes here, so the debug log always records the
' final result.
GetOut:
        fnDebug("Get Hdr Data Exit " + CStr(GetHdrData), 5, False, True, True, False, False, False, 2000000, 0, "")
    End Function

#End Region

End Class
