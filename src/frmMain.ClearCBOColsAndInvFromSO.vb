' Resets the column-mapping dropdowns, runs invoice creation from open sales orders by hand or on
' an automation timer, keeps the timer status labels current, warns about risky folder-monitoring
' rename patterns, and converts sales price, amount and quantity by a unit-of-measure factor.
' ClearCBOCols is the entry point for the reset and calls ClearRegCBOCols, ClearCBOTrnsTypeCols,
' ClearcboSpecCols and ClearCBOCustomFldsCols in that order. The shared MainComplete flag is
' cleared by ClearRegCBOCols while it repopulates, and DoSetupInvFromSORun does nothing unless it
' is set. DoSetupInvFromSORun sets the timerFunctions interval, and DoLblTimerFunctionsUpdate
' reads that interval back to build its status text.
Imports Microsoft.VisualBasic.FileIO
Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills every combo in cboCol and cboColItemExtra with a blank entry followed by ColNames(1)
    ''' to ColNames(ColsAZMax), selects the blank entry, and empties each txtItemExtra box. Errors
    ''' are logged and returned in pOutReason, but the function still returns True.
    ''' </summary>
    Private Function ClearRegCBOCols(Optional ByRef pOutReason As String = "") As Boolean
        pOutReason = ""

        Dim i As Short
        Dim lCnt As Short
        Dim lMainComplete As Boolean
        Dim lTotH As Short
        Dim lCboName As String

        Try
            lCnt = 0
            ' MainComplete is saved and set to False so that handlers which check it skip their
            ' work while items and SelectedIndex change below. The saved value is restored once
            ' all the combos are refilled.
            lMainComplete = MainComplete
            MainComplete = False

            For Each CBO In cboCol
                lCboName = CBO.Name
                CBO.Items.Clear()
                ' The blank entry sits at index 0 and ColNames starts at 1, so combo index n
                ' matches column n. With ColsAZMax = 3 the items are "", ColNames(1), ColNames(2),
                ' ColNames(3).
                CBO.Items.Add("")
                lTotH = ColsAZMax
                For i = 1 To lTotH
                    CBO.Items.Add(ColNames(i))
                Next i
                ' Index 0 is the blank entry, so after this no column is mapped.
                CBO.SelectedIndex = 0
                lCnt += 1
            Next

            For Each CBO In cboColItemExtra
                CBO.Items.Clear()
                CBO.Items.Add("")
                lTotH = ColsAZMax
                For i = 1 To lTotH
                    CBO.Items.Add(ColNames(i))
                Next i
                CBO.SelectedIndex = 0
            Next

            For Each txt In txtItemExtra
                txt.Text = ""
            Next

            MainComplete = lMainComplete
            lblMsg.Text = "Main Column Dropdowns cleared "
            lblMsg.Refresh()

        Catch ex As Exception
            pOutReason = "Clear Reg CBO Cols Err=" & Err.Number & " " & ex.Message
            If Not (ex.InnerException Is Nothing) Then
                pOutReason &= " " & ex.InnerException.Message
            End If
            If Not (ex.StackTrace Is Nothing) Then
                pOutReason = pOutReason & " " & ex.StackTrace.ToString
            End If
            If MyTesting Then
                Stop
            End If
            fnDebug(pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")

        End Try

        ' Set after the Try block, so an exception still yields True.
        ClearRegCBOCols = True

    End Function

    ''' <summary>
    ''' Resets every column dropdown group and the special-action combos. ClearCBOTrnsTypeCols and
    ''' ClearcboSpecCols have no handler of their own, so their exceptions land in this Catch and
    ''' leave the result False. The results and reasons of the other two helpers are not checked.
    ''' </summary>
    Public Function ClearCBOCols(Optional ByRef pOutReason As String = "") As Boolean

        ClearCBOCols = False
        pOutReason = ""
        Try
            Dim lTmpS As String = ""

            ClearRegCBOCols(lTmpS)
            ClearCBOTrnsTypeCols()
            ClearcboSpecCols()

            ' Special-action combos get only a blank entry and "Reverse" rather than column names,
            ' and no selection is set.
            For Each CBO In cboSpecAction
                CBO.Items.Clear()
                CBO.Items.Add("")
                CBO.Items.Add("Reverse")
            Next

            lTmpS = ""
            ClearCBOCustomFldsCols(lTmpS)
            lblMsg.Text = "Column Dropdowns clearned "

            ClearCBOCols = True

        Catch ex As Exception
            pOutReason = "Clear CBO Cols Err=" & Err.Number & " " & ex.Message
            If Not (ex.InnerException Is Nothing) Then
                pOutReason &= " " & ex.InnerException.Message
            End If
            If Not (ex.StackTrace Is Nothing) Then
                pOutReason = pOutReason & " " & ex.StackTrace.ToString
            End If
            If MyTesting Then
                Stop
            End If

            ' A failure here is reported as CRITICAL with a Yes/No continue-or-terminate prompt.
            DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate", vbYesNo, 7, False, False, True, False, Nothing)

        End Try
        ' Logged on both the success path and the error path, with the final result and reason.
        fnDebug("Clear CBO Cols Exit " & ClearCBOCols & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")

    End Function
    ''' <summary>
    ''' The menu item and the button below both run the same setup with the confirmation prompt on.
    ''' </summary>
    Private Sub mnuCreateInvoicesFromSOs_Click(sender As Object, e As EventArgs) Handles mnuCreateInvoicesFromSOs.Click
        Dim lTmpS As String = ""
        SetupCreateInvoicesFromSalesOrders(True, lTmpS)

    End Sub
    Private Sub cmdCreateInvoicesFromSalesOrders_Click(sender As Object, e As EventArgs) Handles cmdCreateInvoicesFromSalesOrders.Click
        Dim lTmpS As String = ""
        SetupCreateInvoicesFromSalesOrders(True, lTmpS)
    End Sub
    ''' <summary>
    ''' Builds the date and text filters from the FormMain settings, then calls
    ''' DoInvoicesFromSalesOrders. It only runs when thisPV is 8 or more. Every path, including a
    ''' declined prompt or a lower thisPV, ends at ExitFunction, which writes the "Complete" message
    ''' and re-enables the button.
    ''' </summary>
    Private Function SetupCreateInvoicesFromSalesOrders(Optional pDoMsgBox As Boolean = True, Optional ByRef pOutReason As String = "") As Boolean

        Dim lMustStartWith As String = ""
        Dim lGetSOsFromdate As String = ""

        ' Keeps the button from starting a second run while this one is in progress. It is
        ' re-enabled at the end.
        cmdCreateInvoicesFromSalesOrders.Enabled = False
        Dim lDisplayReport As Boolean = FormMain.chkInvoiceFromSODisplayReport.Checked

        fnDebug("Setup Crete Invoices from Sales Orders ", 5, False, True, True, False, False, False, 2000000, 0, "")
        If thisPV >= 8 Then

            If pDoMsgBox Then
                retB = MsgBox("Please confirm you want to create invoices from Open Sales Orders ", vbYesNo)
                If retB <> vbYes Then
                    GoTo ExitFunction
                End If
            End If

            lMustStartWith = FormMain.txtInvoiceFromSOMustContain.Text

            ' A days-back value of 7 gives Today minus 7 days, formatted as yyyy-MM-dd. A value of
            ' 0 leaves lGetSOsFromdate as the empty string.
            If FormMain.nudInvFromSOBacksBack.Value > 0 Then
                Dim lGetSOsFromdateDate = DateAdd(DateInterval.Day, -FormMain.nudInvFromSOBacksBack.Value, Today)
                lGetSOsFromdate = lGetSOsFromdateDate.ToString("yyyy-MM-dd")
            End If

            LabelUpdate(FormMain.lblMsg, "Creating Invoices from Open Sales Orders Started from Date=" & lGetSOsFromdate & " containing " & lMustStartWith, True, False, 5)

            ' On failure, the returned reason is prefixed, shown in lblMsg, and passed to
            ' DoErrorsNoReturn with a continue/terminate prompt.
            If Not DoInvoicesFromSalesOrders(lMustStartWith, lGetSOsFromdate, lDisplayReport, pOutReason) Then
                pOutReason = "Failed To created invoices From Sales Orders " & pOutReason
                FormMain.lblMsg.Text = pOutReason
                DoErrorsNoReturn(pOutReason, "ERROR" & vbTab & vbTab & vbTab & pOutReason, "YES to continue, NO to terminate", vbYesNo, 7, False, False, True, False, Nothing)
            End If

        End If

' Reached both by falling through and by the GoTo when the user answers No.
ExitFunction:
        LabelUpdate(FormMain.lblMsg, "Creating Invoices from Open Sales Orders Complete from Date=" & lGetSOsFromdate & " containing " & lMustStartWith, True, False, 5)

        cmdCreateInvoicesFromSalesOrders.Enabled = True

    End Function
    ''' <summary>
    ''' Opens the Automation page by selecting the outer settings tab first and then the inner tab
    ''' within it.
    ''' </summary>
    Private Sub mnuAutomation_Click(sender As Object, e As EventArgs) Handles mnuAutomation.Click

        SSTab1.SelectTab(TabSettings)
        TabControlSettings.SelectTab(tabpAutomation)
        TabSettings.Focus()
        tabpAutomation.Focus()


    End Sub
    ' Closing validates the active control only (Validate), as on Windows; Mono's close calls
    ' ValidateChildren, which would run the Validating of every control, touched or not.
    Public Overrides Function ValidateChildren() As Boolean
        Return Validate(True)
    End Function
    ''' <summary>
    ''' A change to the run time or to the run frequency below reschedules the automation timer
    ''' through DoSetupInvFromSORun.
    ''' </summary>
    Private Sub dtpInvFromSO_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles dtpInvFromSO.Validating
        Dim lTmpS As String = ""
        DoSetupInvFromSORun(lTmpS)
    End Sub
    Private Sub cboInvFromSORunEvery_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboInvFromSORunEvery.SelectedIndexChanged
        Dim lTmpS As String = ""
        DoSetupInvFromSORun(lTmpS)
    End Sub
    ''' <summary>
    ''' Acts only when MainComplete is set, so changes made while the form is loading or dropdowns
    ''' are refilling are ignored. A frequency starting with "-" stops the timer and clears the
    ''' next-run values. One starting with "Day" schedules it from DoCalcInv2SONextSecs. Any other
    ''' text leaves the timer unchanged but still returns True.
    ''' </summary>
    Private Function DoSetupInvFromSORun(Optional ByRef pOutReason As String = "") As Boolean
        pOutReason = ""

        If MainComplete Then
            Try
                L = 0

                ' Below edition 8 the user is told and the function jumps to ExitFunction,
                ' returning False.
                If thisPV < 8 Then
                    MsgBox("This function is only available in Platinum Edition or Better")
                    GoTo ExitFunction
                End If
                If cboInvFromSORunEvery.Text.StartsWith("-") Then
                    timerFunctions.Enabled = False
                    lblMsg.Text = "Automation Timer disabled "
                    timerFunctionsNextMins = 0
                    timerFunctionsTime = Nothing

                ElseIf cboInvFromSORunEvery.Text.StartsWith("Day") Then
                    ' L is a count of seconds, and the next-run time is counted from midnight
                    ' today. For L = 3600, timerFunctionsNextMins is 60, timerFunctionsTime is
                    ' 01:00 today, and the interval becomes 3,600,000 ms.
                    L = DoCalcInv2SONextSecs(Now.Date, dtpInvFromSO.Value, pOutReason)
                    timerFunctionsNextMins = L / 60
                    timerFunctionsTime = DateAdd(DateInterval.Second, L, Now.Date)
                    ' The cap applies only to the value used for the interval; the minutes and
                    ' time above were already computed from the uncapped L.
                    If L > Integer.MaxValue Then
                        L = Integer.MaxValue
                    End If
                    ' A zero or negative L leaves the timer's enabled state and interval
                    ' unchanged.
                    If L > 0 Then
                        timerFunctions.Interval = L * 1000
                        timerFunctions.Enabled = True
                        lblMsg.Text = "Automation Timer Started to run at =" & dtpInvFromSO.Value
                    End If
                End If
                DoSetupInvFromSORun = True

            Catch ex As Exception
                pOutReason = "xxx Err=" & Err.Number & " " & ex.Message
                If Not (ex.InnerException Is Nothing) Then
                    pOutReason = pOutReason & " " & ex.InnerException.Message
                End If
                If Not (ex.StackTrace Is Nothing) Then
                    pOutReason = pOutReason & " " & ex.StackTrace.ToString
                End If
                If MyTesting Then
                    Stop
                End If
                DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate", vbYesNo, 7, False, False, True, False, Nothing)

            End Try
' The exit log below runs even when MainComplete is not set.
ExitFunction:
        End If
        fnDebug("CBool Inv From SO Run Every Selected Index Changed Exit " & lblMsg.Text, 5, False, True, True, False, False, False, 2000000, 0, "")

    End Function
    Private Sub lblTimerFunctions_Click(sender As Object, e As EventArgs) Handles lblTimerFunctions.Click

        DoLblTimerFunctionsUpdate()
    End Sub


    ''' <summary>
    ''' Rebuilds both status labels from the live timer. The small lblInvFromSOAuto label is hidden
    ''' whenever the timer is off.
    ''' </summary>
    Private Sub DoLblTimerFunctionsUpdate()
        If timerFunctions.Enabled Then
            ' Interval / 1000 gives seconds, and the text divides by 60 again. An interval of
            ' 7,200,000 ms gives 7200, which is shown as 120.
            Dim lMins As Integer = timerFunctions.Interval / 1000
            lblTimerFunctions.Text = "Will run in " & (lMins / 60).ToString("#,##0") & " minutes"
            lblInvFromSOAuto.Visible = True
            lblInvFromSOAuto.Text = "SO Automation In " & (lMins / 60).ToString("#,##0") & "M"
        Else
            lblTimerFunctions.Text = "SO Automation Not Enabled "
            lblInvFromSOAuto.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' The timer is disabled during the update and re-enabled afterwards so that ticks cannot pile
    ''' up while labels repaint.
    ''' </summary>
    Private Sub tmrStatus_Tick(sender As Object, e As EventArgs) Handles tmrStatus.Tick
        tmrStatus.Enabled = False

        DoLblTimerFunctionsUpdate()
        tmrStatus.Enabled = True
        Exit Sub

    End Sub
    ''' <summary>
    ''' A double-click jumps to the Automation settings, and a single click below only refreshes the
    ''' label text.
    ''' </summary>
    Private Sub lblInvFromSOAuto_DoubleClick(sender As Object, e As EventArgs) Handles lblInvFromSOAuto.DoubleClick
        SSTab1.SelectTab(TabSettings)
        TabControlSettings.SelectTab(tabpAutomation)

    End Sub

    Private Sub lblInvFromSOAuto_Click(sender As Object, e As EventArgs) Handles lblInvFromSOAuto.Click
        DoLblTimerFunctionsUpdate()
    End Sub

    ''' <summary>
    ''' Refills the customer, item and vendor column combos on frmCustomFlds with a blank entry plus
    ''' every column name. No selection is set. Errors are logged to pOutReason, and the function
    ''' still returns True.
    ''' </summary>
    Private Function ClearCBOCustomFldsCols(Optional ByRef pOutReason As String = "") As Boolean
        pOutReason = ""

        Try

            Dim i As Short
            Dim lTotH As Short

            For Each CBO In frmCustomFlds.cboColCFCust
                CBO.Items.Clear()
                CBO.Items.Add("")
                lTotH = ColsAZMax
                For i = 1 To lTotH
                    CBO.Items.Add(ColNames(i))
                Next i
            Next

            For Each CBO In frmCustomFlds.cboColCFItem
                CBO.Items.Clear()
                CBO.Items.Add("")
                lTotH = ColsAZMax
                For i = 1 To lTotH
                    CBO.Items.Add(ColNames(i))
                Next i
            Next

            For Each CBO In frmCustomFlds.cboColCFVend
                CBO.Items.Clear()
                CBO.Items.Add("")
                lTotH = ColsAZMax
                For i = 1 To lTotH
                    CBO.Items.Add(ColNames(i))
                Next i
            Next

        Catch ex As Exception
            pOutReason = "Clear CBO Custom Flds Cols Err=" & Err.Number & " " & ex.Message
            If Not (ex.InnerException Is Nothing) Then
                pOutReason &= " " & ex.InnerException.Message
            End If
            If Not (ex.StackTrace Is Nothing) Then
                pOutReason = pOutReason & " " & ex.StackTrace.ToString
            End If
            If MyTesting Then
                Stop
            End If
            fnDebug(pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")

        End Try

        ClearCBOCustomFldsCols = True

    End Function
    ''' <summary>
    ''' CheckedChanged also fires on uncheck, so each rename option runs the pattern check only when
    ''' it becomes the checked one.
    ''' </summary>
    Private Sub optDispRenameFileWithPrefixDT_CheckedChanged(sender As Object, e As EventArgs) Handles optDispRenameFileWithPrefixDT.CheckedChanged
        If optDispRenameFileWithPrefixDT.Checked Then
            DoOptDispRenameCheck()
        End If
    End Sub
    ''' <summary>
    ''' Warns when renamed files could still match the monitoring pattern and so be imported again.
    ''' The pattern is split on "." and checked two ways. For "*.csv", the part before the first dot
    ''' is "*", so it warns. For "IN*.csv" with prefix "in", the pattern starts with the prefix,
    ''' ignoring case, so it also warns.
    ''' </summary>
    Private Sub DoOptDispRenameCheck()

        'Check if could have a file match on a filename w/o extension
        If Not optDispRenameFileDont.Checked Then
            sAR = txtPattern.Text.Split(".")
            If sAR(0) = "*" _
                OrElse txtPattern.Text.ToUpper.StartsWith(txtDispRenameFileWithPrefix.Text.ToUpper) Then
                MsgBox("Folder Monitoring - File pattern access any filename less extension and this can result in reimporting the file over and over. Pattern=" & txtPattern.Text)
            End If
        End If

    End Sub
    Private Sub optDispRenameFileWithPrefix_CheckedChanged(sender As Object, e As EventArgs) Handles optDispRenameFileWithPrefix.CheckedChanged
        If optDispRenameFileWithPrefix.Checked Then
            DoOptDispRenameCheck()
        End If
    End Sub
    Private Sub optDispRenameFile_CheckedChanged(sender As Object, e As EventArgs) Handles optDispRenameFile.CheckedChanged
        If optDispRenameFile.Checked Then
            DoOptDispRenameCheck()
        End If
    End Sub
    ''' <summary>
    ''' Same fill as the other column combos, with no selection set. There is no Try block, so
    ''' errors go to the caller.
    ''' </summary>
    Private Function ClearCBOTrnsTypeCols() As Boolean

        Dim i As Short
        Dim lTotH As Short

        For Each CBO In cboTrnsTypeCol
            CBO.Items.Clear()
            CBO.Items.Add("")
            lTotH = ColsAZMax
            For i = 1 To lTotH
                CBO.Items.Add(ColNames(i))
            Next i
        Next
        ' Refresh repaints the label at once, while the UI thread is still busy refilling combos.
        lblMsg.Text = "Dynamic Trans Main Column Dropdowns clearned "
        lblMsg.Refresh()
        ClearCBOTrnsTypeCols = True
    End Function
    Private Function ClearcboSpecCols() As Boolean

        Dim i As Short
        Dim lTotH As Short

        ' The same fill as the combos above, applied to cboSpecCol, again with no selection set
        ' and no Try block.
        For Each CBO In cboSpecCol
            CBO.Items.Clear()
            CBO.Items.Add("")
            lTotH = ColsAZMax
            For i = 1 To lTotH
                CBO.Items.Add(ColNames(i))
            Next i
        Next
        lblMsg.Text = "Main Special Column Dropdowns clearned "
        lblMsg.Refresh()
        ClearcboSpecCols = True
    End Function
    ''' <summary>
    ''' Converts item sales values by unit of measure. The price and amount are divided by the
    ''' conversion factor into the shared D and D2, and the shared QtyStr is multiplied by it. It
    ''' returns True only when a UOM record is found and the quantity is converted. With a factor of
    ''' 12, a price of "24" and QtyStr "1", D becomes 2 and QtyStr becomes "12".
    ''' </summary>
    Public Function DoSalesUOM(ByRef pPriceStr As String, ByRef pAmtStr As String, ByVal pQtyStr As String, Optional pOffSet As Integer = 0, Optional ByRef pOutReason As String = "") As Boolean

        Dim lUOM As String
        Dim lFNdx As Integer

        retB = 0

        Try

            fnDebug("Do Sales UOM Entered " & pPriceStr & "\" & pAmtStr & "\" & pQtyStr & "\" & pOffSet, 5, False, True, True, False, False, False, 2000000, 0, "")

            ' With neither a price nor an amount there is nothing to convert, and the result stays
            ' False.
            If pPriceStr = "" And pAmtStr = "" Then Exit Try
            ' With a negative ThisItemNdx there is no item row to read a UOM set name from.
            ' UOMName is still read so the exit log can show it.
            If ThisItemNdx < 0 Then
                pOutReason = "Do Sales UOM this item ndx is negative " & ThisItemNdx
                CommonM.fnDebug(pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
                Call GetIfThereEither(UOMName, 102, False, Nothing, Nothing, False, False, "", pOffSet, True, -4, "", "")
                Exit Try
            End If
            lUOM = ItemXUOMSetNameAR(ThisItemNdx)
            If lUOM = "" Then Exit Try
            Call GetIfThereEither(UOMName, 102, False, Nothing, Nothing, False, False, "", pOffSet, True, -4, "", "")

            ' UOMFind matches the UOMName just read against the item's set name. A result of -1
            ' means there is no match and leaves every value unconverted.
            lFNdx = UOMFind(UOMName, lUOM)
            If lFNdx > -1 Then
                ' The related unit name is preferred, and the base name is used when it is empty.
                UOMName = UOMRelNameAR(lFNdx)
                If UOMName = "" Then
                    UOMName = UOMBaseNameAR(lFNdx)
                End If
                Dim lUOMConv As Double = UOMConversionAR(lFNdx)
                ' A stored factor of 0 is treated as 1, so the division returns the value
                ' unchanged rather than a Double Infinity.
                If lUOMConv = 0 Then
                    lUOMConv = 1
                End If

                D = ValDecSymFun(pPriceStr, "") / lUOMConv
                D2 = ValDecSymFun(pAmtStr, "") / lUOMConv
                If QtyStr <> "" Then
                    ' Only a quantity of 1 is scaled. Any other quantity exits with False after D
                    ' and D2 are already set.
                    If ValDecSymFun(QtyStr, "") <> 1 Then
                        Exit Try
                    End If
                End If
                QtyStr = ValDecSymFun(QtyStr, "") * lUOMConv
                ' When FormatQty is set, the scaled quantity is re-formatted with it.
                If FormatQty <> "" Then
                    QtyStr = Format(Val(QtyStr), FormatQty)
                End If
                DoSalesUOM = True
            End If
        Catch ex As Exception
            ' The error number and message are also kept in the shared Ern and Erd.
            Ern = Err.Number
            Erd = ex.Message
            pOutReason = "Do Sales UOM Err=" & Err.Number & " " & ex.Message
            If Not (ex.InnerException Is Nothing) Then
                pOutReason &= " " & ex.InnerException.Message
            End If
            Dim Stmp As String = Strings.Right(ex.StackTrace, 20)
            If MyTesting Then
                Stop
            End If
            DoErrorsNoReturn(pOutReason, "ERROR" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate", vbYesNo, 7, False, False, True, False, Nothing)

        End Try
        ' Logged on every path, including the early exits, with the set name and the resolved
        ' UOMName.
        fnDebug("Do Sales UOM Exit " & DoSalesUOM & " " & pOutReason & " set name=" & lUOM & " UOM Name=" & UOMName, 5, False, True, True, False, False, False, 2000000, 0, "")

    End Function


End Class
