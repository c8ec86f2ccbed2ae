' These are the main form's handlers for combo boxes and check boxes. They fill the column combo
' boxes from the saved name map, and load customer, item and vendor lists when a dropdown opens.
' They also restart the program after a company or profile switch, and keep groups of check boxes
' from being checked together. Most handlers do nothing until MainComplete is True, and some clear
' it briefly so their own changes to other controls are not handled as user input. Loaders turn
' controls off with SetCtls(False) while they work and back on with SetCtls(True). Restart
' handlers save settings, close connections, start a new process with Shell, then call CloseEnd.
Option Strict Off
Option Explicit On

Imports QBFC16Lib
Imports System.Runtime.InteropServices

Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports System
Imports System.IO
Imports System.Math


Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

	''' <summary>
	''' Goes through each non-empty entry of PgmNamesAR whose TheNdxAR value is not -1, and compares
	''' its upper-cased name with the upper-cased label heading of every combo in cboCol. At the
	''' first match, that combo's text becomes ColNames(TheNdxAR(cNdx)). Returns True after the full
	''' pass. A runtime error jumps to DoErr, and the result then stays at the Boolean default of
	''' False.
	''' </summary>
	Function SetCBOsFromMap() As Boolean
		On Error GoTo DoErr
		Dim iNdx As Integer = 0
        Dim s As String
		' Clearing first means any combo that no name matches stays cleared, rather than keeping a
		' value from an earlier map.
		ClearCBOCols("")
        iNdx = iNdx
        Dim cNdx As Short
        Dim cBONdx As Short
        Dim sBP As String
        Dim sH As String
        Dim ColHeading As String
        For cNdx = 0 To UBound(PgmNamesAR)
            If PgmNamesAR(cNdx) <> "" And TheNdxAR(cNdx) > -1 Then
                sH = UCase(PgmNamesAR(cNdx))
                iNdx = iNdx
                If cNdx > 47 Then
                    iNdx = iNdx
                End If
                For Each CBO In cboCol
                    cBONdx = GetIndex(CBO)
                    ' Some combo indexes have no label, so the read runs under Resume Next. The
                    ' error number is kept in Ern so the code below can build a heading from the
                    ' index instead. When the read fails, sBP keeps the previous combo's value.
                    On Error Resume Next
                    sBP = UCase(Trim(lblCboCols(cBONdx).Text))
                    Ern = Err.Number
                    Erd = Err.Description
                    On Error GoTo DoErr
                    ColHeading = sBP
                    If sBP = "REF#" Or (cBONdx = 36 And cNdx = 60) Then
                        iNdx = iNdx
                    End If
                    ' If the label could not be read, the heading is built from the combo index. A
                    ' combo whose heading cannot be built keeps Ern nonzero and is skipped.
                    If Ern <> 0 Then
                        iNdx = iNdx
                        If sBP = "DESC" Then
                            ' Here s is the last heading read without error. For example, with s =
                            ' "DESC" and cBONdx = 9, the heading is "DESC" & (9 - 7 + 1) =
                            ' "DESC3".
                            ColHeading = s & CStr(cBONdx - 7 + 1)
                            iNdx = iNdx
                            Ern = 0
                        ElseIf Strings.Left(sBP, 5) = "SHIP " Or (cBONdx >= 27 And cBONdx <= 34) Then
                            If cBONdx >= 27 And cBONdx <= 30 Then
                                ColHeading = "SHIP ADDR" & CStr(cBONdx - 27 + 1)
                            ElseIf cBONdx = 31 Then
                                ColHeading = "SHIP CITY"
                            ElseIf cBONdx = 32 Then
                                ColHeading = "SHIP STATE"
                            ElseIf cBONdx = 33 Then
                                ColHeading = "SHIP POST CODE"
                            ElseIf cBONdx = 34 Then
                                ColHeading = "SHIP COUNTRY"
                            ElseIf cBONdx = 26 Then
                                ColHeading = "SHIP COUNTY"
                            End If
                            Ern = 0
                        End If
                    Else
                        ' Remembers the last heading read from a label, which becomes the prefix
                        ' for built "DESC" headings.
                        s = sBP
                    End If
                    If cNdx >= 0 And (ColHeading = "NAME" Or sH = "xBREAKON") And Ern = 0 Then
                        iNdx = iNdx
                    End If
                    If Ern = 0 Then
                        If False And Strings.Left(sH, 5) = "ACCNT" And Strings.Left(ColHeading, 5) = "ACCNT" And Strings.Right(sH, 4) <> "TYPE" Then
                            CBO.Text = ColNames(TheNdxAR(cNdx))
                        ElseIf False And sH = "CLASS" And InStr(ColHeading, "CLASS") > 0 Then
                            CBO.Text = ColNames(TheNdxAR(cNdx))
                        ElseIf sH = ColHeading Then
                            If Strings.Left(ColHeading, 4) = "DESC" Then
                                iNdx = iNdx
                            End If
                            CBO.Text = ColNames(TheNdxAR(cNdx))
                            Exit For
                        End If
                    Else
                        iNdx = iNdx
                    End If
                Next
                iNdx = iNdx
            End If
        Next
        SetCBOsFromMap = True
        Exit Function
' Records the error and the WhereAT location. When MyTesting is set, Stop breaks into the debugger
' and Resume retries the failing line. Otherwise the message, with the row in InCntWorkingOn
' added, goes to DoErrorsNoReturn with a Yes/No choice to continue or terminate.
DoErr:
		Ern = Err.Number
        Erd = Err.Description
        Msg = "Add Purchase Trns Err=" & CStr(Ern) & " " & Erd & " " & WhereAT
        If MyTesting Then
            Stop
            Resume
        End If
        Msg = Msg & vbCrLf & "row=" & CStr(InCntWorkingOn)
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, True, False, True, False, Nothing)
	End Function
	''' <summary>
	''' After startup, a column combo needs an edition level from GetPVLevel. If that level is above
	''' thisPV and a non-empty value was picked, the user is told, the tooltip text names the
	''' feature, and the combo is reset to item 0.
	''' </summary>
	Private Sub cboCol_TextChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Short = GetIndex(eventSender)
		If MainComplete Then
            Dim sPVL As String
            If GetPVLevel(cboCol(Index), sPVL) > thisPV Then
                If cboCol(Index).Text <> "" Then
                    Dim sToolTip As String = ToolTip1.GetToolTip(cboCol(Index)).ToString
                    Msg = "This feature (column) " & sToolTip & " is not available at the " & sPVL & " edition or better"
                    MsgBox(Msg)
                    cboCol(Index).SelectedIndex = 0
                End If
            End If
		End If
	End Sub
	
    ''' <summary>
    ''' Runs only after startup and when thisPV is at least 9. Any answer but Yes leaves the current
    ''' company in place.
    ''' </summary>
    Private Sub cboCompanyCurr_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles cboCompanyCurr.SelectedIndexChanged
        Dim Index As Short = GetIndex(eventSender)
        If Not MainComplete Then Exit Sub
        If thisPV < 9 Then Exit Sub
        Dim newAUSTax As Boolean = chkOnlineEdition.Checked
        If MainComplete = False Then Exit Sub
        Msg = "Program must be restarted to switch copmanies. Restart now?"
        retB = MyMsgBox(Msg, MsgBoxStyle.YesNoCancel, "TransImporter4", Nothing, Nothing)
        If retB <> MsgBoxResult.Yes Then
            Exit Sub
        End If
        ' Builds the path of the running program from AppPath, adding a trailing backslash if
        ' needed, plus the assembly name.
        Dim sfn As String = AppPath
        If Strings.Right(sfn, 1) <> "\" Then
            sfn = sfn & "\"
        End If
        sfn = sfn & My.Application.Info.AssemblyName
        If retB = MsgBoxResult.Cancel Then
            Exit Sub
        ElseIf retB = MsgBoxResult.Yes Then
            ' Settings are saved and closeSS and QBClose run before the new process starts, so the
            ' new instance reads the saved settings.
            iniChanged = True
            SaveSettings(Nothing, False, "", "", True, True, 5, "")
            closeSS()
            QBClose("")
            Dim baseFn As String = AppPath
            If Strings.Right(baseFn, 1) <> "\" Then
                baseFn = baseFn & "\"
            End If
            Dim str As String
            On Error Resume Next
            str = ""
            ' Passes the current profile on as a /PROFILE= argument when one is selected. Errors
            ' from here on are ignored under Resume Next.
            If cboProfiles.Text <> "" Then
                str = "/PROFILE=" & cboProfiles.Text
            End If
            Dim cmd As String = sfn & " " & str & " restarting" & str
            fnDebug("Cbo Company Curr, Shelling " & cmd, 5, False, True, True, False, False, False, 2000000, 0, "")
            Shell(cmd, AppWinStyle.NormalFocus)
            CloseEnd()
            Exit Sub
        End If
    End Sub
	''' <summary>
	''' Offers to load customers only when CustomerCollection is Nothing or empty. Otherwise retB
	''' stays 0 and the dropdown opens as it is.
	''' </summary>
	Private Sub cboCustomer_DropDown(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs)
		Dim Index As Short = GetIndex(eventSender)
		Dim Reason As String = ""
        If MainComplete Then
            retB = 0
            If CustomerCollection Is Nothing Then
                retB = MyMsgBox("It appears that the customers were not yet loaded. Load then now?", MsgBoxStyle.YesNo, "", Nothing, Nothing)
            ElseIf CustomerCollection.Count = 0 Then
                retB = MyMsgBox("It appears that the customers were not yet loaded or there where no customers. Load then now?", MsgBoxStyle.YesNo, "", Nothing, Nothing)
            End If
            If retB = MsgBoxResult.Yes Then
                SetCtls(False, "")
                If Not GetCustomersPopulateCBOs(Reason) Then
                    ' A reason containing "did not find a matching" is reported as an empty
                    ' customer list, not as a failure text.
                    If Reason.Contains("did not find a matching") Then
                        lblMsg.Text = "No customers found in QuickBooks"
                    Else
                        lblMsg.Text = Reason
                    End If

                Else
                    lblMsg.Text = "Customers loaded count=" & VB6.Format(CustomerCollection.Count, FormatLarge)
                End If
            End If
            ' Runs whether or not a load happened, so controls are always turned back on.
            SetCtls(True, "")
        End If
	End Sub

    ''' <summary>
    ''' Fills the opened control through DoItemDropDown. It then fills every other txtItemExtra
    ''' control with GetItemsAndPopulateCBO, passing False for the query flag, skipping the one at
    ''' CTLIndex and showing progress in lblMsg.
    ''' </summary>
    Private Sub txtItemExtra_DropDown(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs)
        Dim Reason As String = ""
        DoItemDropDown(eventSender, True, "")
        Dim i As Integer = 0
        CTLIndex = GetCTLIndex(eventSender)
        For i = 0 To txtItemExtra.Count - 1
            If i = CTLIndex Then Continue For
            lblMsg.Text = "Populating items in control " & i
            lblMsg.Refresh()
            SetCtls(False, "")
            If Not GetItemsAndPopulateCBO(txtItemExtra(i), False, Nothing, Reason) Then
                i = i
            End If
        Next
        lblMsg.Text = "Items Populated into dropdowns"
        SetCtls(True, "")
    End Sub
    Private Sub cboItem_DropDown(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles cboItem.DropDown
        DoItemDropDown(eventSender, True)
    End Sub
    ''' <summary>
    ''' Shared by the item dropdowns. It prompts only when ItemCollection is Nothing or empty.
    ''' pDoItemQuery goes straight to GetItemsAndPopulateCBO. pOutReason is cleared first and then
    ''' receives the loader's reason through ByRef.
    ''' </summary>
    Private Sub DoItemDropDown(ByRef pCBO As Object, Optional ByVal pDoItemQuery As Boolean = True, Optional ByRef pOutReason As String = "")
        If MainComplete Then
            retB = 0
            pOutReason = ""
            If ItemCollection Is Nothing Then
                retB = MyMsgBox("It appears that the items were not yet loaded. Load then now?", MsgBoxStyle.YesNo, "", Nothing, Nothing)
            ElseIf ItemCollection.Count = 0 Then
                retB = MyMsgBox("It appears that the items were not yet loaded or there where no items. Load then now?", MsgBoxStyle.YesNo, "", Nothing, Nothing)
            End If
            If retB = MsgBoxResult.Yes Then
                SetCtls(False, "")
                If Not GetItemsAndPopulateCBO(pCBO, pDoItemQuery, Nothing, pOutReason) Then
                    lblMsg.Text = "Items failed to load "
                Else
                    lblMsg.Text = "Items loaded count=" & VB6.Format(ItemCollection.Count, FormatLarge)
                End If
            End If
            SetCtls(True, "")
        End If
    End Sub

    ''' <summary>
    ''' Follows the same prompt pattern for vendors, filling the cboVendors group through
    ''' GetVendorsPopulateCBOs and showing the loaded count or a failure text.
    ''' </summary>
    Private Sub cboVendors_DropDown(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Short = GetCTLIndex(eventSender)
        If MainComplete Then
            retB = 0
            If VendorCollection Is Nothing Then
                retB = MyMsgBox("It appears that the vendors were not yet loaded. Try loading then now?", MsgBoxStyle.YesNo, "", Nothing, Nothing)
            ElseIf VendorCollection.Count = 0 Then
                retB = MyMsgBox("It appears that the vendors were not yet loaded or there where no vendors. Try loading then now?", MsgBoxStyle.YesNo, "", Nothing, Nothing)
            End If
            If retB = MsgBoxResult.Yes Then
                Dim Reason As String = ""
                If Not GetVendorsPopulateCBOs(cboVendors, Nothing, Reason) Then
                    lblMsg.Text = "Vendors failed to load "
                Else
                    lblMsg.Text = "Vendors loaded count=" & VB6.Format(VendorCollection.Count, FormatLarge)
                End If
            End If
            SetCtls(True, "")
        End If
    End Sub

    ''' <summary>
    ''' After startup, switches the active profile when the selected name differs from ProfileName,
    ''' ignoring case. Unchanged selections go straight to the exit log. A No at the first prompt
    ''' leaves without logging.
    ''' </summary>
    Private Sub cboProfiles_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles cboProfiles.SelectedIndexChanged
        Dim Index As Short = GetIndex(eventSender)
        Dim rv As Boolean
        Dim I As Integer = 0
        Dim n As String
        Dim s2 As String = ""
        If MainComplete Then
            fnDebug("cbo Profiles Select Index Changed entered after check f or main completed  Profile=" & ProfileName & " fn=" & iniFn & " iniFFn=" & iniFFn, 5, False, True, True, False, False, False, 2000000, 0, "")
            If UCase(cboProfiles.Text) = UCase(ProfileName) Then GoTo ExitLog
            Dim sTst As String = "No Profile"
            If ProfileName = cboProfiles.Text Then GoTo ExitLog
            If cboProfiles.Text <> "" Then
                sTst = cboProfiles.Text
            End If
            retB = MsgBox("Change profile to " & sTst, MsgBoxStyle.YesNo)
            If retB = MsgBoxResult.No Then Exit Sub ' get out
            Dim sUCase As String = UCase(sTst)
            Dim fnd As Boolean = False
            If cboProfiles.Text <> "" Then
                ' Each file name loses its last extension before comparing. For example,
                ' "Sales.ini" splits into two parts, sarCnt is 1, the array shrinks to one part
                ' and joins to "SALES". A name without a dot is compared whole.
                For I = 0 To filProfiles.Items.Count - 1
                    sAR = Split(filProfiles.Items.Item(I), ".")
                    sarCnt = UBound(sAR)
                    n = UCase(filProfiles.Items.Item(I))
                    If sarCnt > 0 Then
                        ReDim Preserve sAR(sarCnt - 1)
                    End If
                    n = UCase(Join(sAR, "."))
                    If sUCase = UCase(n) Then
                        fnd = True
                        Exit For
                    End If
                Next
                ' An unknown profile can still be chosen if the user agrees to create it.
                ' Answering No leaves through ExitLog with no change.
                If Not fnd Then
                    retB = MsgBox("File not found. Create new? " & sUCase, MsgBoxStyle.YesNo)
                    If retB = MsgBoxResult.No Then GoTo ExitLog
                End If
                ' The settings are saved, then the ini file name becomes the profile name plus
                ' ".ini".
                ProfileName = Trim(sTst)
                iniChanged = True
                SaveSettings(Nothing, False, "", "", True, True, 5, "")
                iniFn = ProfileName & ".ini"
            Else
                ' An empty selection returns to the default ini file and puts the combo back on
                ' item 0.
                ProfileName = ""
                iniChanged = True
                SaveSettings(Nothing, False, "", "", True, True, 5, "")
                iniFn = "TransImporter4.ini"
                cboProfiles.SelectedIndex = 0
            End If
            ' iniFFn is the full path, made by putting ProdPath in front of the ini file name.
            iniFFn = ProdPath & iniFn
            lblMsg.Text = "Profile set to " & ProfileName
            retB = MsgBox("the program must be restarted for this to take effect. Restart now?", MsgBoxStyle.YesNo)
            If retB = MsgBoxResult.Yes Then
                Dim sfn As String = SlashAdd(AppPath, "\") & My.Application.Info.AssemblyName & ".exe"
                Dim str As String = " restarting"
                If cboProfiles.Text <> "" Then
                    str = str & "/PROFILE=" & cboProfiles.Text
                End If
                Dim cmd As String = sfn & " " & str & " restarting" & str
                fnDebug("Cbo profiles, Shelling " & cmd, 5, False, True, True, False, False, False, 2000000, 0, "")
                Shell(cmd, AppWinStyle.NormalFocus)
                CloseEnd()
            End If
            ' rv is True only when this point is reached. Jumps to ExitLog log False.
            rv = True
ExitLog:
            fnDebug("cbo Profiles Select Index Changed Exit " & rv & " " & s2 & " Profile=" & ProfileName & " fn=" & iniFn & " iniFFn=" & iniFFn, 5, False, True, True, False, False, False, 2000000, 0, "")
        End If
    End Sub

    ''' <summary>
    ''' The first time, the combo's width is stored in item 0's ItemData while it is still zero. The
    ''' text then becomes three times that stored value, so a width of 120 gives "360". Item 0 must
    ''' exist for GetItemData to work.
    ''' </summary>
    Private Sub cboSpecAccnt1_TextChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Short = GetIndex(eventSender)
        If MainComplete Then
            If VB6.GetItemData(cboSpecAccnt1(Index), 0) = 0 Then
                VB6.SetItemData(cboSpecAccnt1(Index), 0, cboSpecAccnt1(Index).Width)
            End If
            cboSpecAccnt1(Index).Text = VB6.GetItemData(cboSpecAccnt1(Index), 0) * 3
        End If
    End Sub

    ''' <summary>
    ''' Works the same way as cboSpecAccnt1_TextChanged, for the second group of special account
    ''' combos.
    ''' </summary>
    Private Sub cboSpecAccnt2_TextChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Short = GetIndex(eventSender)
        If MainComplete Then
            If VB6.GetItemData(cboSpecAccnt2(Index), 0) = 0 Then
                VB6.SetItemData(cboSpecAccnt2(Index), 0, cboSpecAccnt2(Index).Width)
            End If
            cboSpecAccnt2(Index).Text = VB6.GetItemData(cboSpecAccnt2(Index), 0) * 3
        End If
    End Sub

    ''' <summary>
    ''' Calls ResetCBOAccnt and hands Cancel back unchanged, so validation never keeps focus in the
    ''' combo.
    ''' </summary>
    Private Sub cboSpecAccnt1_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs)
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim Index As Short = GetIndex(eventSender)
        ResetCBOAccnt()
        eventArgs.Cancel = Cancel
    End Sub
    ''' <summary>
    ''' Works the same way as cboSpecAccnt1_Validating, for the second group.
    ''' </summary>
    Private Sub cboSpecAccnt2_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs)
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim Index As Short = GetIndex(eventSender)
        ResetCBOAccnt()
        eventArgs.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' Does nothing below level 5. When sorted is checked, cboCustomer(1) is shown in place of
    ''' cboCustomer(0), and the reverse when it is cleared.
    ''' </summary>
    Private Sub chkCustomerSorted_CheckStateChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles chkCustomerSorted.CheckStateChanged
        If thisPV < 5 Then Exit Sub
        If chkCustomerSorted.Checked Then
            cboCustomer(0).Visible = False
            cboCustomer(1).Visible = True
        Else
            cboCustomer(0).Visible = True
            cboCustomer(1).Visible = False
        End If
    End Sub
	''' <summary>
	''' Checking one box clears all the others, so at most one stays checked. Clearing a box leaves
	''' the rest alone. The Static flag and the brief MainComplete = False stop each change the loop
	''' makes from running this loop again.
	''' </summary>
	Private Sub chkDupOrdIgnoreIfSame_CheckStateChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs)
		Static chkDupOrdIgnoreIfSameInWork As Boolean
		Dim Index As Short = GetIndex(eventSender)
		If MainComplete Then
			If Not chkDupOrdIgnoreIfSameInWork Then
				CHK = chkDupOrdIgnoreIfSame(Index)
				If chkDupOrdIgnoreIfSame(Index).Checked Then
					For Each CHK In chkDupOrdIgnoreIfSame
                        If GetIndex(CHK) <> GetIndex(eventSender) Then
                            MainComplete = False
                            chkDupOrdIgnoreIfSameInWork = True
                            CHK.Checked = False
                            MainComplete = True
                        End If
                    Next
                End If
                chkDupOrdIgnoreIfSameInWork = False
            End If
        End If
	End Sub

    ''' <summary>
    ''' Works like a radio group: checking one box clears the others. Each cleared box runs this
    ''' handler again, but it is unchecked there, so nothing more happens.
    ''' </summary>
    Private Sub chkPaymentARAccnt_CheckStateChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Short = GetIndex(eventSender)
        If chkPaymentARAccnt(Index).Checked Then
            Dim i As Short
            For i = 0 To chkPaymentARAccnt.Count - 1
                If i <> Index Then
                    chkPaymentARAccnt(i).Checked = False
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' The shared flag makes the changes this handler makes to other boxes return at once, so the
    ''' rules below apply once per user click. The flag is cleared on both exit paths.
    ''' </summary>
    Private Sub chks_CheckStateChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Short = GetIndex(eventSender)
        Dim PadCnt As Integer = 0
        If chks_CheckStateChanged_chks_bInHere Then Exit Sub
        chks_CheckStateChanged_chks_bInHere = True
        ToolTip1.GetToolTip(Chks(Index))
        Dim sPVL As String
        PadCnt = GetPVLevel(Chks(Index), sPVL)
        ' If the box's edition level is above thisPV, the user is told and the box is cleared.
        If PadCnt > thisPV Then
            MsgBox("This feature is supported at the " & sPVL & " version or better")
            If Chks(Index).Checked Then Chks(Index).Checked = False
            chks_CheckStateChanged_chks_bInHere = False
            Exit Sub
        End If
        ' The rules are: checking 6 clears 4, 11 and 20. Checking 4 clears 6 and 20. Checking 11
        ' checks 4 and clears 6. Clearing 4 clears 11. Checking 20 clears 6, 4 and 11.
        If Index = 6 And Chks(6).Checked Then
            Chks(4).Checked = False
            Chks(11).Checked = False
            Chks(20).Checked = False
        ElseIf Index = 4 And Chks(Index).Checked Then
            Chks(6).Checked = False
            Chks(20).Checked = False
        ElseIf Index = 11 And Chks(Index).Checked Then
            Chks(6).Checked = False
            Chks(4).Checked = True
        ElseIf Index = 4 And Chks(Index).Checked = False Then
            Chks(11).Checked = False
        ElseIf Index = 11 And Chks(Index).Checked Then
            Chks(6).Checked = False
            Chks(4).Checked = True
        ElseIf Index = 20 And Chks(Index).Checked Then
            Chks(6).Checked = False
            Chks(4).Checked = False
            Chks(11).Checked = False
        ElseIf Index = 18 Then
            Chks(0).Checked = True
        ElseIf Index = 19 Then
            If Chks(19).Checked Then
                cmdFixFields.Visible = True
            Else
                cmdFixFields.Visible = False
            End If
        End If
        If Chks(6).Checked = False And Chks(Index).Checked = False Then
        End If
        chks_CheckStateChanged_chks_bInHere = False
    End Sub

End Class
