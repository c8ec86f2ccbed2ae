' Imports one record's time-tracking entries into QuickBooks through the QBFC16 interop types. The
' record may hold several items laid out side by side. The method first works out the worker's
' name, from the name field, an account-number lookup or separate name parts. It then loops once
' per horizontal item, reading each item's fields at an offset into the record and converting the
' quantity into a time array. It calls qbCommon.TimeTrackingAddSub for each kept item. Shared
' state such as CommonM.retB, aTransImporterM.bStop, qbCommon.Item and the form's options drives
' the skip, stop and exit decisions.
Imports Interop.QBFC16

Partial Friend Class frmMain
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when the item loop finishes or an early successful exit is taken. Exit Try
    ''' and GoTo exit_function on the stop, cancel and limit paths leave retval False. pOutReason is
    ''' cleared on entry and carries the error or not-found text back to the caller.
    ''' </summary>
    Function DoTimeTrackingTrans(Optional ByRef pOutReason As String = "") As Boolean '9-26-13
        Dim retval As Boolean = False
        Dim Amt As String, ItemDesc As String, Qty As String
        Dim sS As String
        Dim TimeArray() As Int16
        Dim NegTimeFlg As Boolean
        Dim OutReason As String = ""
        Dim RowNdx As Int32
        Dim RowCnt As Int32
        Dim FuncName As String
        Dim RetMsg As String = ""
        Dim TransDate As String
        Dim APAcctG As String
        Dim ClassName As String
        Dim hdr1 As String
        Dim LastNm As String
        Dim Nm1 As String

        pOutReason = ""
        ' retB is reset here because later code treats retB = 2 as the signal to stop. That
        ' includes the value left by the dialog helpers and by TimeTrackingAddSub.
        CommonM.retB = 0

        Try
            FuncName = "Do Time Tracking Trans Entered "
            CommonM.fnDebug(FuncName, 5, False, True, True, False, False, False, 2000000, 0, "")

            CommonM.DoEvents()

            ' A stop requested before any work clears the flag so the next record is not stopped
            ' too. It sets retB = 2 for the caller and returns False.
            If aTransImporterM.bStop Then
                aTransImporterM.bStop = False
                CommonM.retB = 2
                lblMsg.Text = "User Stopped"
                GoTo exit_function
            End If

            Dim ChrCntPerItem As Int16
            ' ChrCntPerItem becomes the upper bound of the item loop, so it is one less than the
            ' entered count. For example, "3" gives 2 and the loop runs for items 0, 1 and 2. When
            ' the box is blank or not numeric, it stays 0 and only one item is read.
            If txtHorizontalMax.Text <> "" AndAlso IsNumeric(txtHorizontalMax.Text) Then
                ChrCntPerItem = ValDecSymFun(txtHorizontalMax.Text, "") - 1
            End If

            ' Header fields are captured once, when none are stored yet and the row-header setting
            ' is 1. An upper-cased copy is kept alongside the original, and a second copy is
            ' stored on aTransImporterM.
            If CommonM.HdrFlds Is Nothing OrElse CommonM.HdrFlds.Length = 0 Then '1-30-19
                If txtRowHeader.Text <> "" AndAlso ValDecSymFun(txtRowHeader.Text, "") = 1 Then
                    CommonM.HdrFlds = CommonM.VB6CopyArray(CommonM.nxtFlds)

                    CommonM.hdrUCFlds = CType(CommonM.HdrFlds.Clone, String())
                    For RowNdx = 0 To CommonM.hdrUCFlds.Count - 1
                        CommonM.hdrUCFlds(RowNdx) = UCase(CommonM.hdrUCFlds(RowNdx))
                    Next

                    aTransImporterM.HdrRowFlds = CommonM.VB6CopyArray(CommonM.nxtFlds)
                End If
            End If

            Dim Nm As String = ""
            Dim StartingRowNdx As Int32 = 17
            Dim UseRowCData As Boolean = False
            Dim rowCColAR As List(Of System.Windows.Forms.ComboBox) = Nothing
            Dim rowCFndAR() As String = Nothing
            Dim IncludeCellWithBlank As Boolean = False
            Dim NoColCOk As Boolean = False
            Dim FuncRetV As String = ""
            Dim HdrRowNdx As Int32 = 0
            Dim HdrColNdx As Int32 = -4

            ' The same local variables are passed in swapped positions across these calls, so the
            ' names do not tell their role; position does. The second argument is the field number
            ' (17 here, 18 for the account number, 80/81/82 for the name parts). The ninth is the
            ' offset, and the eleventh is -4. The first argument receives the value read.
            Call GetIfThereEither(Nm, StartingRowNdx, UseRowCData, rowCColAR,
                rowCFndAR, IncludeCellWithBlank, NoColCOk, FuncRetV,
                HdrRowNdx, True, HdrColNdx,
                "", pOutReason)

            ' A tilde in the prefix stands for a space. For example, prefix "Emp~" and name
            ' "Smith" give "Emp Smith". The prefix is added only when a name was actually read.
            If txtPrefixNames.Text <> "" AndAlso Nm <> "" Then
                Nm = Replace(txtPrefixNames.Text, "~", " ") & Nm
            End If


            Dim AcctNo As String = ""
            HdrColNdx = 18
            NoColCOk = False
            rowCColAR = Nothing
            rowCFndAR = Nothing
            IncludeCellWithBlank = False
            UseRowCData = False
            StartingRowNdx = -4
            FuncRetV = ""

            Call GetIfThereEither(AcctNo, HdrColNdx, NoColCOk, rowCColAR,
                rowCFndAR, IncludeCellWithBlank, UseRowCData, FuncRetV,
                HdrRowNdx, True, StartingRowNdx,
                "", "")


            ' With an account number, the employee list is searched first. A returned index that
            ' differs from RowCnt is logged as several matches, and the first is used. The
            ' other-name list is tried only if no name came back.
            If AcctNo <> "" Then
                If True Then '4-28-14
                    qbCommon.ThisEmployeeNdx = qbCommon.GetEmployeeNdx("", False, True, Nothing, "", "", "", Nm, AcctNo, RowCnt, pOutReason)
                    If qbCommon.ThisEmployeeNdx <> RowCnt Then
                        OutReason = "INFO" & vbTab & InCntWorkingOn & vbTab & AcctNo &
                    vbTab & "Multiple employee accounts numbers found. Using the first." &
                    " AcctNo=" & AcctNo & " name=" & Nm & " Ndx=" & qbCommon.ThisEmployeeNdx & "/" & RowCnt
                        Call WriteLog(OutReason, False, False, "", "", "", "", "", "", "added", "")
                    End If
                End If

                If Nm = "" Then
                    qbCommon.ThisOtherNameNdx = qbCommon.GetOtherNameNdx("", False, True, "", AcctNo,
                                Nothing, Nm, RowCnt, pOutReason)

                    If qbCommon.ThisOtherNameNdx <> RowCnt Then
                        OutReason = "INFO" & vbTab & InCntWorkingOn & vbTab & AcctNo &
                    vbTab & "Multiple OtherName accounts numbers found. Using the first." &
                    " AcctNo=" & AcctNo & " name=" & Nm & " Ndx=" & qbCommon.ThisOtherNameNdx & "/" & RowCnt
                        Call WriteLog(OutReason, False, False, "", "", "", "", "", "", "added", "")
                    End If
                End If
            End If


            ' When no name was found, the name is built from parts at fields 80, 81 and 82. The
            ' account-number lookups are then repeated, in the order employee, other name, vendor.
            If Nm = "" Then
                HdrColNdx = 80
                NoColCOk = False
                rowCColAR = Nothing
                rowCFndAR = Nothing
                IncludeCellWithBlank = False
                UseRowCData = False
                StartingRowNdx = -4
                FuncRetV = ""

                Call GetIfThereEither(Nm, HdrColNdx, NoColCOk, rowCColAR,
                    rowCFndAR, IncludeCellWithBlank, UseRowCData, FuncRetV,
                    HdrRowNdx, True, StartingRowNdx,
                    "", "")

                StartingRowNdx = 81
                UseRowCData = False
                rowCColAR = Nothing
                rowCFndAR = Nothing
                IncludeCellWithBlank = False
                NoColCOk = False
                FuncRetV = ""
                HdrRowNdx = 0
                HdrColNdx = -4

                Call GetIfThereEither(LastNm, StartingRowNdx, UseRowCData, rowCColAR,
                    rowCFndAR, IncludeCellWithBlank, NoColCOk, FuncRetV,
                    HdrRowNdx, True, HdrColNdx,
                    "", "")


                HdrColNdx = 82
                NoColCOk = False
                rowCColAR = Nothing
                rowCFndAR = Nothing
                IncludeCellWithBlank = False
                UseRowCData = False
                StartingRowNdx = -4
                FuncRetV = ""

                Call GetIfThereEither(Nm1, HdrColNdx, NoColCOk, rowCColAR,
                    rowCFndAR, IncludeCellWithBlank, UseRowCData, FuncRetV,
                    HdrRowNdx, True, StartingRowNdx,
                    "", "")


                ' The parts are joined only when both Nm and LastNm are present. For example, with
                ' last "Doe", first "John" and Nm1 "Q", the name is "Doe, John Q" in
                ' last-comma-first mode and "John Q Doe" otherwise. Trim removes only the outer
                ' space left when Nm1 is blank.
                If Nm <> "" AndAlso LastNm <> "" Then
                    If chkNameLastCommaFirst.Checked Then
                        Nm = LastNm & ", " & Nm & " " & Nm1
                    Else
                        Nm = Nm & " " & Nm1 & " " & LastNm
                    End If
                    Nm = Trim(Nm)
                End If

                If Nm = "" AndAlso AcctNo <> "" Then
                    qbCommon.ThisEmployeeNdx = qbCommon.GetEmployeeNdx("", False, True, Nothing, "", "", "", Nm, AcctNo, RowCnt, pOutReason)
                    If qbCommon.ThisEmployeeNdx <> RowCnt Then
                        OutReason = "INFO" & vbTab & InCntWorkingOn & vbTab & AcctNo &
                    vbTab & "Multiple employee accounts numbers found. Using the first." &
                    " AcctNo=" & AcctNo & " name=" & Nm & " Ndx=" & qbCommon.ThisEmployeeNdx & "/" & RowCnt
                        Call WriteLog(OutReason, False, False, "", "", "", "", "", "", "added", "")
                    End If

                    If Nm = "" Then
                        qbCommon.ThisOtherNameNdx = qbCommon.GetOtherNameNdx("", False, True, "", AcctNo,
                                    Nothing, Nm, RowCnt, pOutReason)

                        If qbCommon.ThisOtherNameNdx <> RowCnt Then
                            OutReason = "INFO" & vbTab & InCntWorkingOn & vbTab & AcctNo &
                        vbTab & "Multiple OtherName accounts numbers found. Using the first." &
                        " AcctNo=" & AcctNo & " name=" & Nm & " Ndx=" & qbCommon.ThisOtherNameNdx & "/" & RowCnt
                            Call WriteLog(OutReason, False, False, "", "", "", "", "", "", "added", "")
                        End If
                    End If

                    If Nm = "" Then
                        qbCommon.ThisVendorNdx = qbCommon.GetVendorNdx("", False, True, "", AcctNo,
                                Nothing, Nm, RowCnt, pOutReason)

                        If qbCommon.ThisVendorNdx <> RowCnt Then
                            OutReason = "INFO" & vbTab & InCntWorkingOn & vbTab & AcctNo &
                        vbTab & "Multiple vendor accounts numbers found. Using the first." &
                        " AcctNo=" & AcctNo & " name=" & Nm & " Ndx=" & qbCommon.ThisVendorNdx & "/" & RowCnt
                            Call WriteLog(OutReason, False, False, "", "", "", "", "", "", "added", "")
                        End If
                    End If

                    ' Failing all three lookups raises a Yes/No/Cancel dialog. When retB comes
                    ' back as 2, Exit Try skips retval = True, so the record fails. Otherwise the
                    ' method goes on with an empty name.
                    If Nm = "" Then
                        pOutReason = "Employee/Vendor/OtherName Account Number (" & AcctNo & ") not found in QuickBooks Record#=" & InCntWorkingOn

                        Call DoErrorsNoReturnStdCancel(pOutReason, "ERROR", "YES to continue, NO to terminate, Cancel to cancel operation",
                            MsgBoxStyle.YesNoCancel, 7, False, False, True, 1, False, Nothing)
                        If retB = 2 Then Exit Try
                    End If
                End If
            End If

            Dim ItemFldCnt As Int16
            txtHorizontalFldCnt.Text = Trim(txtHorizontalFldCnt.Text)
            ' ItemFldCnt is the number of fields each horizontal item takes. It scales the
            ' per-item offset below.
            ItemFldCnt = ValDecSymFun(txtHorizontalFldCnt.Text, "")

            Dim StartFld As Int16
            Dim ItemNdx As Int16
            For ItemNdx = 0 To ChrCntPerItem
                ' The split index is reset for every item so each item starts its own sub-splits
                ' from zero.
                aTransImporterM.ItemSplitNdx = 0
                If aTransImporterM.bStop Then
                    aTransImporterM.bStop = False
                    lblMsg.Text = "Stopped"
                    retB = 2
                    Exit Try
                End If

                ' The offset of item ItemNdx is ItemNdx times the field count. For example, 5
                ' fields per item and ItemNdx 2 give StartFld 10.
                StartFld = ItemNdx * ItemFldCnt

                Dim StartFld_ As Integer = StartFld
                ' Trial limits are checked only on the first item, so FreeTransCnt counts records,
                ' not items. Passing the row limit returns without setting retB. Passing the
                ' transaction limit sets retB = 2.
                If ItemNdx = 0 Then
                    If (thisPV = 1 OrElse thisPV = 2) Then '9-30-22
                        If ExcelStuffM.Row - ExcelStuffM.RowStart > pvTrialMaxAR(1) And pvTrialMaxAR(1) > 0 Then
                            MsgBox("Max Free/Trial rows reached ")
                            GoTo exit_function
                        End If

                        FreeTransCnt += 1
                        If FreeTransCnt > pvTrialMaxAR(0) AndAlso pvTrialMaxAR(0) > 0 Then
                            lblMsg.Text = "Max Lite/Free/Trial Transactions reached "
                            MsgBox(lblMsg.Text)
                            retB = 2
                            GoTo exit_function
                        End If
                    End If '4-5-23
                End If
                ' When option 21 is unchecked, the offset is 0, so every item reads these fields
                ' from the same place. Item description and quantity are always read at StartFld.
                ' With item names in the header, HdrFlds is passed as the fifth argument.
                StartFld_ = If(chkHorizontalItems(21).Checked, StartFld, 0)
                If chkItemNamesInHeaderTime.Checked Then
                    Call GetIfThereEither(qbCommon.Item, 1, False, Nothing, CommonM.HdrFlds, False, False, "",
                        StartFld_, True, -4, "", "")
                Else
                    Call GetIfThereEither(qbCommon.Item, 1, False, Nothing, Nothing, False, False, "",
                        StartFld_, True, -4, "", "")
                End If

                StartFld_ = If(chkHorizontalItems(21).Checked, StartFld, 0)
                If chkItemNamesInHeaderTime.Checked Then
                    Call GetIfThereEither(ItemDesc, 86, False, Nothing, CommonM.HdrFlds, False, False, "",
                        StartFld, True, -4, "", "")
                Else
                    Call GetIfThereEither(ItemDesc, 86, False, Nothing, Nothing, False, False, "",
                        StartFld, True, -4, "", "")
                End If

                ' For thisPV 5 with lookup option 2 checked, the item description is run through
                ' the item replace tables.
                If thisPV = 5 AndAlso aTransImporterM.FormSettings.lstOptLookupRep.GetItemChecked(2) Then '6-4-18
                    ItemDesc = aTransImporterM.MakeReplace(ItemDesc, aTransImporterM.RepItemFndAR, aTransImporterM.RepItemAR,
                        aTransImporterM.RepItemNdx, Nothing, "", False, aTransImporterM.RepItemListIDAR, False, "",
                                    -4, False, "")
                End If

                StartFld_ = StartFld
                Call GetIfThereEither(Qty, 4, False, Nothing, Nothing, False, False, "",
                    StartFld, True, -4, "", "")

                StartFld_ = If(chkHorizontalItems(21).Checked, StartFld, 0)
                Call GetIfThereEither(Amt, 2, False, Nothing, Nothing, False, False, "",
                    StartFld_, True, -4, "", "")

                ' These two skip options only log the item and fall through to Next. The item is
                ' not added, and the blank-field-count exit further down is not reached for it.
                If lstOptSettings.GetItemChecked(4) AndAlso Amt = "" Then
                    Msg = "Do Time Tracking - Skipping blank amt name=" & Nm &
                        " Record#=" & InCntWorkingOn & vbNewLine
                    CommonM.fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
                    RetMsg &= Msg & vbNewLine
                ElseIf lstOptSettings.GetItemChecked(6) AndAlso Qty = "" Then
                    Msg = "Do Time Tracking - Skipping blank Qty  name=" & Nm &
                        " Record#=" & InCntWorkingOn & ", Item=" & qbCommon.Item & "/" & ItemDesc & " row=" & InCntWorkingOn
                    fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
                    RetMsg &= Msg & vbNewLine
                Else
                    ' Option 2 drops any item whose quantity evaluates to zero and moves straight
                    ' to the next item.
                    If lstOptSettings.GetItemChecked(2) Then
                        If ValDecSymFun(Qty, "") = 0 Then
                            OutReason = "Do Time Tracking - Skipping blank/zero Qty  name=" & Nm & " Record#=" & InCntWorkingOn & ", Item=" & qbCommon.Item & "/" & ItemDesc & " row=" & InCntWorkingOn
                            CommonM.fnDebug(OutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
                            Call fnDebug(OutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
                            RetMsg &= OutReason & vbNewLine
                            Continue For
                        End If
                    End If

                    ' A blank quantity under option 3 with a zero amount, or under option 2, ends
                    ' the whole record as a success. Any remaining items are not read.
                    If Qty = "" Then
                        If lstOptSettings.GetItemChecked(3) Then
                            If ValDecSymFun(Amt, "") = 0 Then
                                retval = True
                                GoTo exit_function
                            End If
                        End If

                        If lstOptSettings.GetItemChecked(2) Then
                            retval = True
                            GoTo exit_function
                        End If
                    End If

                    NegTimeFlg = False
                    ' The sign is removed before parsing, so the parts below are all positive. The
                    ' flag is kept for slot 3.
                    If Microsoft.VisualBasic.Left(Qty, 1) = "-" Then
                        NegTimeFlg = True
                        Qty = Mid(Qty, 2)
                    End If
                    ' Clock-style quantities split on colons. For example, "8:30" gives parts 8
                    ' and 30, and sLen 1.
                    sAR = Split(Qty, ":")
                    Dim sLen As Int32
                    Dim UndLayNdx As Int32
                    sLen = UBound(sAR)
                    ' A quantity without colons but with a dot is read as decimal hours, and the
                    ' fraction is turned into minutes. For example, "7.5" gives 5/10*60 = 30,
                    ' "7.25" gives 25/100*60 = 15, and "7.050" gives .050*60 = 3, formatted "03".
                    If sLen = 0 AndAlso InStr(Qty, ".") > 0 Then

                        sLen = InStr(Qty, ".")
                        sAR = Split(Qty, ".")
                        sLen = UBound(sAR)
                        Dim CentCnt As Int32
                        CentCnt = Len(sAR(1))
                        If CentCnt = 1 Then
                            sS = Format(ValDecSymFun(sAR(1) / 10, "") * 60, "00")
                            sAR(1) = sS
                        ElseIf CentCnt = 2 Then
                            ' 25/100 = 1/4 hour = 60*1/4 = 15 minutes
                            sS = Format(ValDecSymFun(sAR(1) / 100, "") * 60, "00")
                            sAR(1) = sS
                        ElseIf CentCnt > 2 Then
                            sS = "." & sAR(1)
                            sS = Format(ValDecSymFun(sS, "") * 60, "00")
                            sAR(1) = sS
                        End If
                    Else
                        sLen = sLen
                    End If

                    ' Each part becomes one Int16 slot. A part above 32767 cannot fit and raises
                    ' an exception, which is handled by the Catch below.
                    ReDim TimeArray(sLen)
                    For UndLayNdx = 0 To sLen
                        TimeArray(UndLayNdx) = ValDecSymFun(sAR(UndLayNdx), "")
                    Next

                    ' The array is padded to four slots so slots 2 and 3 always exist for the
                    ' writes below. For example, "8:30" becomes 8, 30, 0, 0.
                    If sLen < 3 Then
                        ReDim Preserve TimeArray(3)
                    End If
                    If Qty <> "" Then
                        ' For decimal quantities, of the values computed here only slot 2 reaches
                        ' TimeTrackingAddSub, and it is reset to 0. So "7.5" is passed as 7, 30, 0
                        ' plus the sign slot.
                        If InStr(Qty, ".") > 0 Then
                            Dim DecFlds As Double
                            Dim HrMinFlds As String
                            Dim MinFlds As Int32
                            Dim HrsFlds As Int32
                            DecFlds = Math.Round(FixVal(Qty, False, True) * 60, 2)
                            HrMinFlds = CInt(DecFlds)

                            HrsFlds = FixVal(Qty, False, True)
                            MinFlds = DecFlds Mod 60
                            TimeArray(2) = "0"
                        End If

                        ' Slot 3 is set whenever Qty is not empty, so a whole number of hours such
                        ' as "-8" also stores the flag. The Boolean goes into an Int16, so True
                        ' is stored as -1 by the VB conversion.
                        TimeArray(3) = NegTimeFlg
                        sLen = sLen
                    End If

                    StartFld_ = If(chkHorizontalItems(21).Checked, StartFld, 0)
                    Call GetIfThereEither(TransDate, 35, False, Nothing, Nothing, False, False, "",
                        StartFld_, True, -4, "", "")
                    ' The date falls back in order: field 35 at the item offset, field 42 at
                    ' offset 0, then the form's date picker.
                    If TransDate = "" Then
                        Call GetIfThereEither(TransDate, 42, False, Nothing, Nothing, False, False, "",
                            0, True, -4, "", "")

                    End If
                    If TransDate = "" Then TransDate = dtpTrnsDate.Text

                    StartFld_ = If(chkHorizontalItems(21).Checked, StartFld, 0)
                    Call GetIfThereEither(qbCommon.CustNm, 98, False, Nothing, Nothing, False, False, "",
                        StartFld_, True, -4, "", "")
                    If qbCommon.CustNm = "" Then
                        ' A blank customer field falls back to one of the customer combo boxes.
                        ' Which box is chosen depends on the sort checkbox's CheckState value (0,
                        ' 1 or 2).
                        qbCommon.CustNm = cboCustomer(chkCustomerSorted.CheckState).Text
                    End If

                    StartFld_ = StartFld
                    StartFld_ = If(chkHorizontalItems(21).Checked, StartFld, 0)
                    Call GetIfThereEither(APAcctG, 59, False, Nothing, Nothing, False, False, "",
                        StartFld_, True, -4, "", "")

                    StartFld_ = If(chkHorizontalItems(21).Checked, StartFld, 0)
                    Call GetIfThereEither(ClassName, 46, False, Nothing, Nothing, False, False, "",
                        StartFld_, True, -4, "", "")

                    ' hdr1 (field 70) is read with the offset set just above. It becomes the class
                    ' when the class field, after any replacement, is blank.
                    Call GetIfThereEither(hdr1, 70, False, Nothing, Nothing, False, False, "",
                        StartFld_, True, -4, "", "")


                    ' Class names are run through the class replace tables only when lookup option
                    ' 0 is checked.
                    If aTransImporterM.FormSettings.lstOptLookupRep.GetItemChecked(0) Then
                        ClassName = aTransImporterM.MakeReplace(ClassName, aTransImporterM.RepClassFndAR, aTransImporterM.RepClassAR,
                            aTransImporterM.RepCLNdx, Nothing, "", False, Nothing, False, "",
                             -4, False, "")

                    End If
                    If ClassName = "" Then ClassName = hdr1

                    ' The description comes from GetDesc first, and field 44 is read only when
                    ' that returns blank.
                    qbCommon.Desc = GetDesc(0, True, False, "")

                    StartFld_ = If(chkHorizontalItems(21).Checked, StartFld, 0)
                    If qbCommon.Desc = "" Then
                        Call GetIfThereEither(qbCommon.Desc, 44, False, Nothing, Nothing, False, False, "",
                            StartFld_, True, -4, "", "")
                    End If

                    ' A failed add continues with the next item unless retB was set to 2. In that
                    ' case the function returns with retval False.
                    If Not qbCommon.TimeTrackingAddSub(Nm, qbCommon.Item, TimeArray, TransDate, Amt, qbCommon.CustNm, ClassName, qbCommon.Desc,
                                        ItemDesc, APAcctG, "", "Employee", "") Then
                        sLen = sLen
                        If retB = 2 Then GoTo exit_function
                    Else
                        ' The running count in slot 4 grows by the number of responses, and the
                        ' detail is taken as the time-tracking return for the log entry.
                        TheCountsAR(4) += qbCommon.ResponseList.Count

                        Dim EntRet As ITimeTrackingRet

                        EntRet = qbCommon.Response.Detail

                        DoWriteLog(Nm, TransDate, "", "", "TRNS", "Time", EntRet, "Added", "")
                    End If

                    ' A blank field-count box means a single item per record, so the loop ends
                    ' after the first item that reaches this point.
                    If txtHorizontalFldCnt.Text = "" Then Exit For

                End If

            Next

            ' Reached only when the loop ends normally. Exit Try jumps past this line, so those
            ' paths still return False.
            retval = True

        Catch ex As Exception
            ' The error number and message are kept in Ern and Erd, and pOutReason receives them
            ' along with any inner exception text.
            Ern = Err.Number : Erd = ex.Message
            pOutReason = "Do Time Tracking Trans Entered Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then
                pOutReason &= " " & ex.InnerException.Message
            End If

            Dim DebugInnerStackTrace As String
            ' The last 20 characters of the stack trace are kept for inspection while debugging.
            DebugInnerStackTrace = Microsoft.VisualBasic.Right(ex.StackTrace, 20)

            ' In testing mode, the debugger breaks here before the error dialog is shown.
            If MyTesting Then Stop
            Call DoErrorsNoReturn(pOutReason, "ERROR" & vbTab & InCntWorkingOn & vbTab & aTransImporterM.TheName & vbTab & pOutReason,
                "YES to continue, NO to terminate",
                MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)

        End Try
' Every GoTo and Exit Try path ends here, so the exit log line always records the final result and
' reason.
exit_function:
        FuncName = "Do Time Tracking Trans Exit " & retval & " " & pOutReason
        CommonM.fnDebug(FuncName, 5, False, True, True, False, False, False, 2000000, 0, "")
        Return retval
    End Function

End Class
