' Finishes one purchase transaction and prepares the main form at startup. DoBreakPurchase adds
' optional shipping and discount lines to the pending QBFC request set. It sends the set when at
' least one line was counted, records the result, then resets the per-order flags and accumulation
' arrays so the next vendor's rows start a fresh transaction. It shares state with its helpers
' through fields, chiefly retB, which holds the answer to the latest prompt and is read right
' after each prompt to decide on cancelling. Form load runs Main first, publishes form references,
' resets combo boxes, and retries after a QBFC load failure when GetQBFC succeeds.
#If DEBUG_ Then
#Const DebugOn = True

#Else
#Const DebugOn = False
#End If

Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports Microsoft.Office.Interop

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form


	Private Function DoBreakPurchase(ByRef pVendor As String, Optional ByRef pOutReason As String = "") As Boolean 'break or finish
		Dim lInc As Integer
		Dim TheFld As String
		Dim incretb As Integer = 1
		Dim RetValue As Boolean

		On Error GoTo PROC_ERR

		' retB is cleared so a stale answer from an earlier prompt cannot be read as Cancel by the
		' checks below.
		retB = 0

		pOutReason = ""
        ' With the first option setting checked, incretb is -1 and negates the shipping amount at
        ' the Format step, so shipping "12.50" is added as -12.50; the discount amount is not
        ' multiplied.
        If lstOptSettings.GetItemChecked(0) Then incretb = -1
		
		L = Len(RequestMsgSetPurchase.ToXMLString)
		' A request set longer than MinReqSize already holds something beyond its empty envelope;
		' with no lines counted the user is prompted, unless lines are being skipped or the
		' transaction type is ignored, in which case it only goes to the debug log.
		If Len(RequestMsgSetPurchase.ToXMLString) > MinReqSize Then
			If iLineCntThisOrder = 0 Then
                Msg = "Purchase Transaction (" & DoingTrns & ") has no lines for Vendor=" & pVendor & " row=" & InCntWorkingOn & VB.vbCrLf & VB.vbCrLf & "Perhaps the lines were skipped because of blank amounts and qty or a previous error"
                If Not SkipSPLs AndAlso DoingTrns <> "--IGNORE--" Then
                    Dim lpstrSev As String = "WARNING"
                    ' A VOID vendor or a zero amount lowers the severity from WARNING to INFO.
                    If UCase(pVendor) = "VOID" Or FixVal(TheAmt, False, True) = 0 Then lpstrSev = "INFO"
                    DoErrorsNoReturn(Msg, lpstrSev & vbTab & InCntWorkingOn & vbTab & pVendor & vbTab & Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel, 7, False, False, True, False, Nothing)
                    ' DoErrorsNoReturn leaves the user's answer in retB; Cancel re-enables the
                    ' controls and returns False.
                    If retB = MsgBoxResult.Cancel Then
                        lblMsg.Text = "Operation Terminated (DPS898)" : SetCtls(True, "") : GoTo PROC_EXIT
                    End If
                Else
                    fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
                End If
			End If
		End If

		Dim Amt As String
		L2 = Len(RequestMsgSetPurchase.ToXMLString)
		lInc = lInc
		' Shipping and discount lines are added only when thisPV is 7 or higher, and never for
		' checks.
		If thisPV >= 7 Then
			If DoingTrns <> "CHECK" Then

				' Add the Shipping

				GetIfThereEither(TheFld, 120, False, Nothing, Nothing, False, B, "", 0, True, -4, "", "")
				' Shipping comes from field 120 and is added only when it parses to nonzero and a
				' shipping item is chosen in cboItemExtraShipping.
				If ValDecSymFun(TheFld, "") <> 0 Then
					If cboItemExtraShipping.Text <> "" Then

						Amt = FixAmt(TheFld, B2, True)
						' FixAmt reports through B2 whether the text was numeric; after a failure
						' Cancel returns False, otherwise the line is still added from what FixAmt
						' returned.
						If Not B2 Then
							pOutReason = "Invalid numerics for shipping amount (" & TheFld & ")  name=" & TheName & " row=" & Row & ""
                            DoErrorsNoReturnCancelStop(pOutReason, "ERROR" & vbTab & Row & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                            If retB = MsgBoxResult.Cancel Then GoTo PROC_EXIT
						End If
						Amt = Format(incretb * ValDecSymFun(Amt, ""), FormatAmt)
						If Not DoingQBOE Then If Not LineAdd(pVendor, "", cboItemExtraShipping.Text, "", "", Amt, "", True, "", "", "", "", "", False, False, "", "", "", "", "", "", "", "", False, False, "", "", "", pOutReason) Then lInc = lInc

					End If
				End If

                ' Add the discount


				GetIfThereEither(TheFld, 121, False, Nothing, Nothing, False, B, "", 0, True, -4, "", "")
				' Unlike shipping, any non-empty text in field 121, even "0", adds a discount line
				' when a discount item is chosen.
				If TheFld <> "" Then
					If cboItemExtraDiscount.Text <> "" Then

						Amt = FixAmt(TheFld, B2, True)
						If Not B2 Then
							pOutReason = "Invalid numerics for Discount amount (" & TheFld & ")  name=" & TheName & " row=" & Row & ""
                            DoErrorsNoReturnCancelStop(pOutReason, "ERROR" & vbTab & Row & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                            If retB = MsgBoxResult.Cancel Then GoTo PROC_EXIT
						End If
						If Not DoingQBOE Then If Not LineAdd(pVendor, "", cboItemExtraDiscount.Text, "", "", Amt, "", True, "", "", "", "", "", False, False, "", "", "", "", "", "", "", "", True, False, "", "", "", pOutReason) Then lInc = lInc
					End If
				End If
			End If
		End If

		' The request is sent only when it has content, the order is not skipped and at least one
		' line was counted.
		If Len(RequestMsgSetPurchase.ToXMLString) > MinReqSize And bSkipOrder = False And iLineCntThisOrder > 0 Then
			bDoHdrPurchase = True
			bSkipOrder = False
			SkipSPLs = False
			RetValue = qbDoRequest(QBTag & " XML", False, RequestMsgSetPurchase, ResponseMsgSetPurchase, False, True, Nothing, True, Nothing, Nothing, Nothing, False, "", pOutReason)
			' For thisPV 1 or 2 each sent transaction counts against pvTrialMaxAR(0), and a limit
			' of 0 or less means no limit. The count follows the send, so the transaction that
			' crosses the limit was already submitted; leaving here skips every reset below and
			' returns False with retB set to Cancel.
			If thisPV = 1 OrElse thisPV = 2 Then
				FreeTransCnt = FreeTransCnt + 1
				If FreeTransCnt > pvTrialMaxAR(0) And pvTrialMaxAR(0) > 0 Then
					lblMsg.Text = "Max Lite/Free/Trial Transactions reached "
					MsgBox(lblMsg.Text)
					retB = MsgBoxResult.Cancel
					GoTo PROC_EXIT
				End If
			End If

			DynaNotDoneThisRow = False
			RPTotalSoFarDbl = 0
			' Per-order state is cleared whether the send succeeded or failed, so a failed
			' transaction is not resent along with the next vendor's lines.
			RequestMsgSetPurchase.ClearRequests()
			iLineCntThisOrder = 0
			bDoHdr = True : TemplatePurchase = "" : UseTemplatePurchase = ""

			' After a failed send, a Cancel answer ends the call; otherwise WriteRedo runs when
			' option 8 is checked.
			If Not RetValue Then
				If retB = MsgBoxResult.Cancel Then GoTo PROC_EXIT
				If ChksARs(8).Checked Then Call WriteRedo()
				lInc = lInc

			Else
				TheCountsAR(4) = TheCountsAR(4) + ResponseList.Count
                AddAmtsToArray(ResponseMsgSetPurchase.ResponseList, "")

                DoWriteLog("", "", "", "", "TRNS", "", Nothing, "Added", "")

                ' When clearing is enabled, a cleared-field value of T, Y, X or 1 marks the new
                ' transaction cleared through DoClearedStatus, using TxnID and the response
                ' detail.
                If FormInternal.chkEnabledClearing.Checked Then
                    Dim lDetail As Object = Response.Detail
                    GetFldIfThere(TheFld, pgmFCleared, True, 0)
                    If TheFld = "T" Or TheFld = "Y" Or TheFld = "X" Or TheFld = "1" Then If Not DoClearedStatus(TxnID, lDetail, "", Interop.QBFC16.ENClearedStatus.csCleared) Then lInc = lInc
                End If

			End If
		End If
		' A skipped order's queued requests are discarded instead of carried into the next order.
		If bSkipOrder Then RequestMsgSetPurchase.ClearRequests()
		bDoHdrPurchase = True
		bSkipOrder = False
		bSkipLine = False
		SkipSPLs = False
		saveNdx = 0
		' saveAR restarts with 21 slots (0 to 20) and each accumulation array with the single slot
		' 0.
		ReDim saveAR(saveNdx + 20)
		AccumByNdx = 0
		ReDim AccumByAccntBolAR(AccumByNdx)
		ReDim AccumByAmtAR(AccumByNdx)
		ReDim AccumByCostPriceAR(AccumByNdx)
		ReDim AccumByNameAR(AccumByNdx)
		ReDim AccumByQtyAR(AccumByNdx)

        ' True is set only on this path; the exits to PROC_EXIT above and the error handler leave
        ' the result False.
        DoBreakPurchase = True
PROC_EXIT:
		fnDebug("Do Break Purchase exit " & DoBreakPurchase & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
		Exit Function
		
PROC_ERR:
        ' In testing, Stop breaks into the debugger and Resume reruns the failing statement;
        ' otherwise the message with the row goes to pOutReason and the function returns False.
        Ern = Err.Number : Erd = Err.Description : Msg = "Do Break Purchase Err=" & Ern & " " & Erd
        If MyTesting Then
            Stop
            Resume
        End If
        Msg = Msg & vbCrLf & "row=" & InCntWorkingOn
        pOutReason = Msg
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        Resume PROC_EXIT
		End Function
	
	Private Sub filProfiles_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles filProfiles.SelectedIndexChanged
		' Change events raised before MainComplete is set are ignored.
		If Not (MainComplete) Then Exit Sub
		
		On Error GoTo PROC_ERR
		
		
PROC_EXIT: 
		Exit Sub
		
PROC_ERR: 
        Ern = Err.Number : Erd = Err.Description : Msg = "fil Profiles Click Err=" & Ern & " " & Erd
        If MyTesting Then
            Stop
            Resume
        End If
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
		Resume Next
	End Sub


	''' <summary>
	''' Fills cboProfiles from filProfiles, keeping each name up to its first dot, so "Daily.xml"
	''' and "Daily.old.xml" both become "Daily". The leading blank entry shifts every index by one,
	''' hence the +1 when copying the selection. It always returns True and has no error handler, so
	''' errors reach the caller.
	''' </summary>
	Private Function LoadCBOProfiles() As Boolean
        Dim ndx, Dot As Short
        Dim lFil As String
        cboProfiles.Items.Clear()
        cboProfiles.Items.Add("")
        For ndx = 0 To filProfiles.Items.Count - 1
            lFil = filProfiles.Items(ndx)
            Dot = InStr(lFil, ".")
            If Dot > 0 Then
                lFil = Trim(VB.Left(lFil, Dot - 1))
            End If
            cboProfiles.Items.Add(Trim(lFil))
        Next
        If filProfiles.SelectedIndex > -1 Then
            cboProfiles.SelectedIndex = filProfiles.SelectedIndex + 1
        End If
        fnDebug("Load CBO Profiles Count=" & filProfiles.Items.Count, 5, False, True, True, False, False, False, 2000000, 0, "")
        LoadCBOProfiles = True

    End Function

    Private Sub frmMain_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Dim Detail As String = ""

        On Error GoTo frmMain_LoadERR

        ' WhereAT records the last completed step so the error message shows how far loading got.
        Call Main("")

        WhereAT = "Main Load after main "
        Call CreateCtlCollection(Me, -3)

        lblWorkingFolder.Text = "Working Folder (Double Click to explore) =" & ProdPath & ". Don't forget to back it up"

        WhereAT = "Main Load after Create Coll "
        FormQBCompany = Me
        FormMain = Me
        FormSettings = frmSettings
        ' cmdUnattended clicks are routed to the settings form's handler.
        AddHandler cmdUnattended.Click, AddressOf FormSettings.cmdUnattended_Click
        FormFTPSettings = frmFTPSettings
        FormCustomFlds = frmCustomFlds
        FormSettingsBase = frmSettingsBase
        FormInternal = frmInternal
        FormSplash = Me
        FormPickList = frmPickList
        FormSpecial = frmSpecial

        lblMsgCurr = lblMsg

        DesignerExtensions()

        pnlPlacementFileStuffExpert.Top = pnlFileStuff.Top
        pnlPlacementFileStuffExpert.Left = pnlFileStuff.Left

        WhereAT = "Main Load after Designer Extensions "

        cboInvFromSORunEvery.SelectedIndex = 0
        cboCreditLookNotFoundSeverity.Text = "ERROR"

        If MyTesting Then
            Call OpenErrLog("OUTPUT", True, True, "")
        Else

            Call OpenErrLog("OUTPUT", True, True, "")

        End If

        ' ReDim takes an upper bound, so OrigLblTipsAR gets lblCboCols.Count + 1 slots.
        ReDim OrigLblTipsAR(lblCboCols.Count)

        cmdMapping.Item(1).Left = 3240
        cmdMapping.Item(1).Top = 1440

        ' Each customer and vendor combo is reduced to one selected blank entry, so nothing is
        ' chosen until the lists are loaded.
        For Each CBO In cboCustomer
            CBO.Items.Clear()
            CBO.Items.Add("")
            CBO.SelectedIndex = 0
        Next

        For Each CBO In cboVendors
            CBO.Items.Clear()
            CBO.Items.Add("")
            CBO.SelectedIndex = 0
        Next

        cboItem.Items.Clear()
        cboItem.Items.Add("")
        cboItem.SelectedIndex = 0

        If MyTesting Then
            FormSplash = Me
        End If

        ' The tabs stay disabled; the timer cannot tick until Load returns and the message loop
        ' runs.
        SSTab1.Enabled = False

        Timer1.Interval = 50
        Timer1.Enabled = True

        Call SetCtls(False, "")

frmMain_LoadEXIT:
        Exit Sub

frmMain_LoadERR:
        Ern = Err.Number : Erd = Err.Description : Msg = "frm main Err=" & Ern & " " & Erd & " " & WhereAT
        If MyTesting Then Stop
        ' A failure in the qbCommon type initializer (error 5) or a missing QBFC interop file
        ' (error 53) calls GetQBFC; when that returns True and the answer was Yes, Resume retries
        ' the failing statement.
        If (Ern = 5 AndAlso Erd.Contains("type initializer for TransImporter4.qbCommon")) OrElse
            (Ern = 53 AndAlso Erd.Contains("Interop.QBFC")) Then
            If GetQBFC(5, True, Detail) = True Then
                If retB = MsgBoxResult.Yes Then Resume
            End If
            Msg = Msg & vbCrLf & vbCrLf & Detail
            ' Otherwise No ends the process at once; any other answer shows the message again and
            ' calls CloseEnd.
            retB = MsgBox(Msg, MsgBoxStyle.YesNoCancel)
            If retB = MsgBoxResult.No Then End
            MsgBox(Msg)
            Call CloseEnd()
        ElseIf (Ern = 5 AndAlso Erd.Contains("type initializer")) Then 'type initializer for TransImporter4.qbCommon
            Msg = "It appears that a required component may not have been installed " & vbCrLf & vbCrLf & Msg
            If GetQBFC(5, True, Detail) = True Then
                If retB = MsgBoxResult.Yes Then Resume
            End If
            MsgBox(Msg)
            Call CloseEnd()
        End If
        ' Every error reaching here gets a final Yes/No prompt: No ends the process, Yes logs it
        ' as CRITICAL and leaves Load, skipping the remaining steps.
        retB = MsgBox(Msg, MsgBoxStyle.YesNo)
        If retB = MsgBoxResult.No Then
            End
        End If
        retB = 0
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        Resume frmMain_LoadEXIT

    End Sub

	
End Class
