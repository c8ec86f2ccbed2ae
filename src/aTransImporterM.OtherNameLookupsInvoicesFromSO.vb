Partial Module aTransImporterM

    ''' <summary>
    ''' Members take the default values 0 for ClassEn and 1 for LineClassEn, in declaration order.
    ''' </summary>
    Public Enum lstOptLookupRep
        ClassEn
        LineClassEn
    End Enum

    ''' <summary>
    ''' Returns "" unless an other-name lookup is both requested by the settings and given a
    ''' nonblank account number. pOutNdx is reset to -4 at entry, so callers see -4 whenever no
    ''' lookup runs.
    ''' </summary>
    Public Function OtherNameNameLookups(Optional ByVal pAccntNo As String = "", Optional ByRef pOutNdx As Integer = -4, Optional ByRef pOutReason As String = "") As String
        OtherNameNameLookups = ""

        On Error GoTo ErrorTrap

        pOutReason = ""
        pOutNdx = -4

        Dim ReqOtherName As Boolean = FormMain.lstOptSettingsPro.GetItemChecked(lstOptSettingsCon.OtherListName) _
                            OrElse FormMain.lstOptSettingsPro.GetItemChecked(lstOptSettingsCon.OtherListID)
        ' AndAlso binds tighter than OrElse, so this reads as (blank account AndAlso
        ' OtherListName) OrElse OtherListID. A checked OtherListID requests the lookup even when
        ' an account number is passed, but OtherListName counts only when the account is blank.
        ReqOtherName = If(pAccntNo = "" AndAlso FormMain.lstOptSettingsPro.GetItemChecked(lstOptSettingsCon.OtherListName) _
                            OrElse FormMain.lstOptSettingsPro.GetItemChecked(lstOptSettingsCon.OtherListID), True, False)
        If Not ReqOtherName Then
            ' The employee settings are tried only when the list settings did not request a
            ' lookup, and they follow the same precedence, so OtherEmpID alone is enough.
            ReqOtherName = If(pAccntNo = "" AndAlso FormMain.lstOptSettingsPro.GetItemChecked(lstOptSettingsCon.OtherEmpName) _
                    OrElse FormMain.lstOptSettingsPro.GetItemChecked(lstOptSettingsCon.OtherEmpID), True, False)
        End If
        If ReqOtherName Then
            Dim xNdx As Integer

            ' With no account number passed, GetIfThereEither is given pAccntNo and the AcntSetup
            ' index. The test below then runs the lookup only if pAccntNo is no longer blank.
            If pAccntNo = "" Then
                xNdx = lstACompCon.AcntSetup
                GetIfThereEither(pAccntNo, xNdx, False, Nothing, Nothing, False _
                                 , False, "", 0, True, -4, "", "")
            End If

            ' A blank account number at this point returns "" with pOutReason still empty, since
            ' it was cleared at entry.
            If pAccntNo <> "" Then
                OtherNameNameLookups = OtherNameLookupByAccntNo(pAccntNo, pOutNdx, pOutReason)
            End If
        Else
            pOutReason = "Not requested "
        End If

ExitNow:
        fnDebug("OtherName Name Lookups Exit " & OtherNameNameLookups & " reason=" & pOutReason & " AccntNo=" & pAccntNo _
                , 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function

' The result keeps whatever was assigned before the error, normally the "" set at entry.
' pOutReason carries the error number, its text and the current InCnt record count.
ErrorTrap:
        Ern = Err.Number
        Erd = Err.Description
        pOutReason = "OtherName Name Lookups err " & Ern & " " & Erd & "rec#=" & InCnt
        ' Under MyTesting the debugger stops, and execution then continues at ExitNow without
        ' showing the dialog.
        If MyTesting Then
            Stop
            Resume ExitNow
            Resume
        End If

        DoErrorsNoReturnCancel(pOutReason, "ERROR" & vbTab & vbTab & vbTab & pOutReason _
                               , "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, Nothing)
        If MyTesting Then
            Stop
            Resume
        End If
        ' After the dialog, the exit is still logged through ExitNow.
        Resume ExitNow
    End Function


    ''' <summary>
    ''' Returns the seconds from now until the next daily run at the time of day in pDTPDate. When
    ''' the run-every box is not "Day", nothing is computed and 0 is returned. pOutReason is only
    ''' logged, never set.
    ''' </summary>
    Public Function DoCalcInv2SONextSecs(pNow As Date, pDTPDate As Date, Optional ByRef pOutReason As String = "") As Integer
        Dim rsecs As Integer
        Dim intVal As Integer

        Dim LastRunTime As Date = Now                 'the current time
        Dim multiplier As String = LastRunTime.ToString
        multiplier = FormMain.dtpInvFromSO.Value.ToString
        ' Only the "Day" schedule turns on the status timer and the auto label.
        If FormMain.cboInvFromSORunEvery.Text = "Day" Then
            FormMain.tmrStatus.Enabled = True
            FormMain.lblInvFromSOAuto.Visible = True
            ' multi is the day-of-month gap between the target and today, not a full date
            ' difference.
            Dim multi As Integer = pDTPDate.Day - Now.Day
            ' A target at or before now moves one day later. A target whose day of the month is
            ' two or more ahead of today is pulled back so it falls one day after today. For
            ' example, with today the 10th and the target the 14th, multi is 4 and the target
            ' moves by -3 to the 11th.
            If pDTPDate <= Now Then
                pDTPDate = DateAdd(DateInterval.Day, 1, pDTPDate)
            ElseIf multi > 1 Then
                pDTPDate = DateAdd(DateInterval.Day, (-1 * multi) + 1, pDTPDate)
            End If

            Dim EndTime As Date = pDTPDate
            Dim IntervalInSeconds As Integer = ((LastRunTime.Hour * 3600) + (LastRunTime.Minute * 60) + LastRunTime.Second)
            Dim SecondsToNextRun As Integer
            Dim EndTimeInSeconds As Integer = ((EndTime.Hour * 3600) + (EndTime.Minute * 60) + EndTime.Second)
            SecondsToNextRun = 86400 - IntervalInSeconds
            SecondsToNextRun = 86400 - EndTimeInSeconds

            ' intVal is the whole seconds from now to the target. For example, now 08:00 with the
            ' target at 09:00 tomorrow gives 90000.
            intVal = DateDiff(DateInterval.Second, LastRunTime, EndTime)
            L = DateDiff(DateInterval.Hour, LastRunTime, EndTime)
            Dim RL = DateDiff(DateInterval.Second, EndTime, LastRunTime)

            ' A target still earlier than now gives a negative intVal. VB's Mod keeps the
            ' dividend's sign, so adding 86400 brings it into one day. For example, -90000 Mod
            ' 86400 is -3600, and adding 86400 gives 82800.
            If LastRunTime > EndTime Then
                rsecs = (intVal Mod 86400) + 86400
            Else
                rsecs = intVal
            End If
        End If

ExitNow:
        fnDebug("Do Calc Inv 2 SO Next Secs exit " & rsecs & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
        Return rsecs

    End Function

    ''' <summary>
    ''' Runs a General Detail report and creates one invoice per distinct transaction ID. The ID is
    ''' found in the report's last column, and each invoice is linked to it. Lines can be filtered
    ''' by item name or description. Returns True once any invoice is added, and a later failure
    ''' does not reset it, except through the Catch block.
    ''' </summary>
    Public Function DoInvoicesFromSalesOrders(Optional ByVal pLineDescMustHave As String = "", Optional ByVal pStartDate As String = "" _
                            , Optional ByVal pDisplay As Boolean = False, Optional ByRef pOutReason As String = "") As Boolean
        'Purpose:   To go thru the General Detail Report to get a list of the Sales Orders and create an Invoice from each of them

        Dim rCode As Boolean
        Dim InvoicesForSalesOrdersCnt As Integer = 0
        Dim Cnt As Integer = 0
        Dim InvoicesAddedCnt As Integer = 0
        Dim SONoInvoiceList As New List(Of String)
        Dim ErCode As String
        Dim MyDate As String

        '===========================================================================================
        'Report Heading Lines Constants
        'Only a few of these Column Headings are required for this function:
        'These Columns Are Actually needed for DoInvoicesFromSO: (For each Transaction Line Recording) 
        '(Every Line will have the CustName, SO NO (called Num by this report), SO Date, Item, and Desc)
        Dim CustCol As Integer
        Dim SONoCol As Integer
        Dim DateCol As Integer
        Dim ItemCol As Integer
        Dim DescCol As Integer

        'Parameters to pass along to:   qbCommon.GeneralDetailReportQuerySub()
        Dim pHeadingColArray() As String
        Dim pTableArray(,) As String
        Dim pRowArrayParam(,) As String
        Dim pORGeneralDetailReportTypeFilter As Interop.QBFC16.ENGeneralDetailReportType = CType(18, Interop.QBFC16.ENGeneralDetailReportType)

        '********The Num column in the General Detail reports reports Header with the Sales Order Number 
        '					when the transaction line is for Invoice Line or a line Details under an Invoice Line

        Dim RowColLastNdx As Integer

        Dim ListTxnID As String = ""
        Dim pSONo As String = ""
        Dim ErrString As String
        Dim pOutTxnID As String = ""

        ' String literals are interned, so every SyncLock on this same literal shares one lock,
        ' and runs of this body do not overlap.
        SyncLock "TransImporter4"

            Try
                ' The run time and flag are set before any QuickBooks work, so they are recorded
                ' even when the report query fails.
                InvFromSOsLastAutoRun = Now
                InvFromSOsWasRunThisCycle = True

                ListTxnID = ""
                pOutTxnID = ""
                pSONo = ""
                ErrString = ""
                If Not QBOpened Then qbCommon.QBOpen("", Interop.QBFC16.ENOpenMode.omDontCare, "", False, "")

                ' The heading, table and row arrays are filled by this query. On failure the
                ' function exits with the query's pOutReason.
                rCode = GeneralDetailReportQuerySub(pHeadingColArray, pTableArray, pRowArrayParam, "", "", "", "", pORGeneralDetailReportTypeFilter _
                                                    , pDisplay, 2, True, Nothing, Interop.QBFC16.ENReportDetailLevelFilter.rdlfAllExceptSummary _
                                                    , Nothing, Nothing, pOutReason)
                If Not rCode Then GoTo ExitNow

                'Get the Column Numbers of the Headings that we are looking for
                For ColNdx As Integer = 0 To pHeadingColArray.Length - 1                     'Get all the "General Detail Report" column heading names
                    If UCase(pHeadingColArray(ColNdx)) = "NAME" Then
                        CustCol = ColNdx
                    ElseIf UCase(pHeadingColArray(ColNdx)) = "NUM" Then
                        SONoCol = ColNdx
                    ElseIf UCase(pHeadingColArray(ColNdx)) = "DATE" Then
                        DateCol = ColNdx
                    ElseIf UCase(pHeadingColArray(ColNdx)) = "ITEM" Then
                        ItemCol = ColNdx
                    ElseIf UCase(pHeadingColArray(ColNdx)) = "ITEM DESCRIPTION" Then
                        DescCol = ColNdx
                    End If
                Next

                ErrString = ""
                ' The transaction ID is read from the column at the last heading index.
                RowColLastNdx = pHeadingColArray.Length - 1                  'Either the last text column (highest number) of every report Row0 or Highest Numbered Report Column
                ' Row 0 of the table is skipped, so the scan starts at index 1.
                For RowNdx As Integer = 1 To pTableArray.GetLength(0) - 1
                    ListTxnID = pTableArray(RowNdx, RowColLastNdx)
                    If ListTxnID <> "" Then             'Could be a group total row in the report or some other row that is not to be importing from
                        ' Every row with an ID is counted, including later lines of the same
                        ' transaction.
                        InvoicesForSalesOrdersCnt = InvoicesForSalesOrdersCnt + 1                        'count of regular lines in the report file (esitmated # Invoices from Sales Orders QB file has)
                        ' An ID is recorded only once its line passes the filter. A rejected line
                        ' therefore does not stop a later line of the same transaction from being
                        ' tried.
                        If Not SONoInvoiceList.Contains(ListTxnID) Then
                            TheName = pTableArray(RowNdx, CustCol)
                            pSONo = pTableArray(RowNdx, SONoCol)
                            MyDate = pTableArray(RowNdx, DateCol)

                            Item = pTableArray(RowNdx, ItemCol)
                            Desc = pTableArray(RowNdx, DescCol)

                            Dim LineDescMustHaveAcceptable As Boolean = True
                            ' A blank pLineDescMustHave accepts every line. When neither the item
                            ' option nor the description option is checked, every line is also
                            ' accepted.
                            If pLineDescMustHave <> "" Then
                                If FormMain.optInvoiceFromSOMustContainInItemName.Checked Then
                                    If FormMain.chkInvoiceFromSOIfBlank.Checked And Item = "" Then
                                        LineDescMustHaveAcceptable = True
                                    Else
                                        LineDescMustHaveAcceptable = If(UCase(Item) Like UCase(pLineDescMustHave), True, False)
                                    End If
                                ElseIf FormMain.optInvoiceFromSOMustContainInItemDesc.Checked Then
                                    ' And and Or here evaluate both sides. The pattern is a Like
                                    ' pattern compared in upper case, so a value such as
                                    ' "*WIDGET*" matches any description containing that word.
                                    LineDescMustHaveAcceptable = If((FormMain.chkInvoiceFromSOIfBlank.Checked And Desc = "") Or UCase(Desc) Like UCase(pLineDescMustHave), True, False)
                                End If
                            End If

                            If LineDescMustHaveAcceptable Then
                                SONoInvoiceList.Add(ListTxnID)
                                ListID = ""
                                Dim pInvRefNo As String = ""
                                If FormMain.chkInvoiceFromSORefNoIsSO.Checked Then pInvRefNo = pSONo
                                Dim pInvMemo As String = ""
                                ' The trimmed memo is written back to the box. Then "~" becomes a
                                ' space and "%sono%" becomes the sales order number. For example,
                                ' "SO~%sono%" with number 1001 gives "SO 1001".
                                FormMain.txtInvoiceFromSOMemo.Text = Trim(FormMain.txtInvoiceFromSOMemo.Text)
                                If FormMain.txtInvoiceFromSOMemo.Text <> "" Then pInvMemo = Replace(Replace(FormMain.txtInvoiceFromSOMemo.Text, "~", " "), "%sono%", pSONo)
                                'Add this Invoice
                                If ListTxnID = "" Or TheName = "" Then
                                    ' A row with a blank customer name adds no invoice, though its
                                    ' ID is already recorded as handled.
                                    Cnt = Cnt
                                Else
                                    If Not InvoiceAddSub(TheName, CStr(Today.ToString), pInvMemo, "", ListID _
                                            , "", "", "", "" _
                                            , "", "", Nothing, Nothing _
                                            , "", pInvRefNo, "" _
                                            , "", "", "", Nothing, _
                                            "", "", "", "", False, "", Nothing, ListTxnID, pOutReason) Then
                                        ' retB = 2 means the user chose to stop, so the whole run
                                        ' ends. Other failures skip this row via CloseRequest.
                                        If retB = 2 Then GoTo ExitNow
                                        pOutReason = "Unable to Add Invoice from Sales Order (" & pSONo & ") for customer (" & TheName & ") " & pOutReason
                                        DoErrorsNoReturnCancelStop(pOutReason, "ERROR" & vbTab & vbTab & pSONo & vbTab & pOutReason _
                                                                   , "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                                        If retB = 2 Then GoTo ExitNow
                                        GoTo CloseRequest
                                    End If

                                    ErrString = ""
                                    ' The invoice request built above is sent here.
                                    rCode = qbDoRequest(ErrString, False, Nothing, Nothing, True, True, Nothing, False, Nothing, Nothing, Nothing, False, "", pOutReason)
                                    If Not rCode Then
                                        If retB = 2 Then GoTo ExitNow
                                        ErCode = BeyondErrorCon
                                        ' Messages saying the order is empty or fully invoiced are
                                        ' shown as warnings, not as errors.
                                        If pOutReason.Contains("is empty") Or pOutReason.Contains("order has been fully invoiced") Then
                                            ErCode = "WARNING"
                                            pOutReason = "Sales Order may now longer be open (" & pSONo & ") for customer (" & TheName & ") " & pOutReason
                                        Else
                                            pOutReason = "Unable to create Invoice from Sales Order (" & pSONo & ") for customer (" & TheName & ") " & pOutReason
                                        End If
                                        DoErrorsNoReturnCancelStop(pOutReason, ErCode & vbTab & vbTab & pSONo & vbTab & pOutReason _
                                                                   , "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                                        If retB = 2 Then GoTo ExitNow
                                        GoTo CloseRequest
                                    End If

                                    ' These counters and the True result are reached only after
                                    ' the request succeeds.
                                    TheCountsAR(TheCountsConAR.AddOK) += 1
                                    InvoicesAddedCnt = InvoicesAddedCnt + 1
                                    FormMain.AddAmtsToArray(ResponseList, "")
                                    RPTotalSoFarDbl = 0
                                    CreditMemoFromIIFI.DoWriteLog("", "", "", "", "TRNS", "", Nothing, "Added")

                                    DoInvoicesFromSalesOrders = True

' Both success and per-row failure reach this label, so the request set is emptied before the next
' row builds its invoice.
CloseRequest:
                                    RequestMsgSet.ClearRequests()
                                    LabelUpdate(FormMain.lblMsg, "Doing Sales Order Number=" & pSONo & " TxnID=" & ListTxnID _
                                                         & " Sales Order Count=" & pSONo & " Invoices Count=" & InvoicesAddedCnt, True, False, 5)
                                End If

                            End If
                        End If
                    End If
                Next
                ' The list is created at the start and is never Nothing, so this reports the case
                ' where no row was accepted.
                If SONoInvoiceList Is Nothing OrElse SONoInvoiceList.Count = 0 Then
                    pOutReason = "Nothing in file " & pOutReason
                End If

            Catch ex As Exception
                ' An exception returns False even if earlier rows already added invoices.
                DoInvoicesFromSalesOrders = False
                pOutReason = "Do Invoices From Sales Orders Err=" & Err.Number & " " & ex.Message _
                            & If(ex.InnerException Is Nothing, "", " " & ex.InnerException.Message) _
                            & If(ex.StackTrace Is Nothing, "", " " & ex.StackTrace.ToString)
                If MyTesting Then Stop
                DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason _
                                 , "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                GoTo ExitNow
            End Try

        End SyncLock

ExitNow:
        ' A GoTo from inside the SyncLock leaves it and releases the lock first. The request set
        ' is then cleared on every exit path.
        RequestMsgSet.ClearRequests()
        fnDebug("DO Invoices From Sales Orders Exit " & DoInvoicesFromSalesOrders & " " & pOutReason _
                         & " SO Cnt=" & InvoicesForSalesOrdersCnt & " InvCnt=" & InvoicesAddedCnt _
                         , 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function

    End Function


    ''' <summary>
    ''' Changes pTxt in place. The text is wrapped in up to four digits of the timer before and five
    ''' after, and then each character code is raised by its 1-based position.
    ''' </summary>
    Public Sub DoTxtPW(ByRef pTxt As String)

        Dim Ndx As Integer
        Dim Len1 As Integer = Len(pTxt)
        Dim LeadingJunk As Integer = DateAndTime.Timer
        ' The pause lasts three times the number formed by the last two characters of the timer
        ' text, in milliseconds, so the trailing stamp is taken later than the leading one.
        Sleep((CDbl(Right(CStr(DateAndTime.Timer), 2)) * 3))
        Dim TrailingJunk As Integer = DateAndTime.Timer
        ' DateAndTime.Timer counts seconds since midnight, rounded here to whole seconds. Right
        ' returns fewer digits when the value is shorter than four or five digits.
        pTxt = Right(CStr(LeadingJunk), 4) & pTxt & Right(CStr(TrailingJunk), 5)
        Dim Asc1 As String
        Dim OrigTxt As String = pTxt
        Dim temp As String = ""
        For Ndx = 1 To Len(OrigTxt)
            Asc1 = Asc(Mid(OrigTxt, Ndx, 1))
            ' Each code rises by its position. For example, "A" (65) at position 1 becomes "B"
            ' (66), and "A" at position 3 becomes "D" (68).
            Asc1 = CDbl(Asc1) + Ndx
            temp = temp + Chr(Asc1)
            ' pTxt holds the shifted prefix after each pass. After the last character it is the
            ' fully shifted text.
            pTxt = temp
        Next

    End Sub

End Module
