' Builds indexed lists of the form's numbered controls so other code can reach them by position,
' and reads the transaction date for the row being imported. PopulateListOFs fills each list in
' one of three ways: through CommonM.MakeCtlArray, by searching the control tree for names made
' from a prefix and an index, or by adding named fields one at a time. It then calls
' CommonM.CopySameAs and AddHandlers, so both run only after every list is built. Failures are
' reported through pOutReason and CommonM.DoErrorsNoReturn. GetTrnsDate takes the date from the
' file column, falls back to the dtpTrnsDate picker, and returns the date text while writing the
' parsed date to pOutTrnsDate.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports DataTable = System.Data.DataTable

Partial Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' pOutReason is written only inside the Catch, so it stays empty when every list is built
    ''' without an exception.
    ''' </summary>
    Private Sub PopulateListOFs(Optional ByRef pOutReason As String = "")

        Dim i As Integer
        Dim Ctl As String = ""
        Dim var As String = ""
        ' Clearing the reason first means an empty value after return tells the caller that no
        ' exception was caught.
        pOutReason = ""

        Try

            'fill a list of controls that are an array
            CommonM.MakeCtlArray(_txtNextNo_0, txtNextNo, 20, Me)
            CommonM.MakeCtlArray(_cboItemExtraType_0, cboItemExtraType, 20, Me)
            CommonM.MakeCtlArray(_fraBase_0, fraBase, 20, Me)
            CommonM.MakeCtlArray(_chks_0, Chks, 22, Me)

            '####################################################################

            CommonM.MakeCtlArray(_chkBPAutoLUAlpha_0, chkBPAutoLUAlpha, 2, Me)
            CommonM.MakeCtlArray(_chkSpecPerRowCombine_0, chkSpecPerRowCombine, 3, Me)
            CommonM.MakeCtlArray(_chkSpecPerRow_0, chkSpecPerRow, 3, Me)
            CommonM.MakeCtlArray(_chkSpecMatchCase_0, chkSpecMatchCase, 3, Me)
            CommonM.MakeCtlArray(_cboCol_0, cboCol, 200, Me)
            ' The count passed is one more than whatever cboCol holds after the previous line, so
            ' this call must stay after the cboCol call.
            CommonM.MakeCtlArray(_lblCboCols_0, lblCboCols, cboCol.Count + 1, Me)
            CommonM.MakeCtlArray(_chkTrnsTypeActive_0, chkTrnsTypeActive, 20, Me)
            CommonM.MakeCtlArray(_chkTrnsTypeAny_0, chkTrnsTypeAny, 20, Me)
            CommonM.MakeCtlArray(_chkTrnsTypeMatchCase_0, chkTrnsTypeMatchCase, 20, Me)
            CommonM.MakeCtlArray(_optCCExpiredErr_0, optCCExpiredErr, 4, Me)
            CommonM.MakeCtlArray(_cmdMapping_0, cmdMapping, 2, Me)
            CommonM.MakeCtlArray(_txtTrnsType_0, txtTrnsType, 20, Me)
            CommonM.MakeCtlArray(_txtExtraSpaceLines_0, txtExtraSpaceLines, 4, Me)
            CommonM.MakeCtlArray(_txtSpec_0, txtSpec, 3, Me)
            CommonM.MakeCtlArray(_lblTrnsType_0, lblTrnsType, 5, Me)

            lbl = New List(Of Label)
            Ctl = "lbl"
            ' Controls.Find with True also searches nested containers. Indices with no matching
            ' control are skipped rather than padded, so a list position can differ from the name
            ' suffix. For example, if _lbl_3 is absent, _lbl_4 ends up at index 3.
            For i = 0 To 110
                var = "_lbl_" & i
                Dim C As System.Windows.Forms.Control() = Me.Controls.Find(var, True)

                If C IsNot Nothing AndAlso C.Length > 0 Then
                    ' CommonM.lblCtl is a shared holder that is reused on each pass, so after the
                    ' loop it still points at the last label found.
                    CommonM.lblCtl = C(0)
                    lbl.Add(CommonM.lblCtl)
                End If
            Next i

            fraTrans = New List(Of GroupBox)
            Ctl = "fraTrans"
            For i = 0 To 15
                ' The search name is built from Ctl, so the value set on the line above decides
                ' which controls are collected, here _fraTrans_0 through _fraTrans_15.
                var = "_" & Ctl & "_" & i
                Dim C As System.Windows.Forms.Control() = Me.Controls.Find(var, True)

                If C IsNot Nothing AndAlso C.Length > 0 Then
                    CommonM.FRA = C(0)
                    fraTrans.Add(CommonM.FRA)
                End If
            Next i

            fraMappnig = New List(Of GroupBox)
            Ctl = "fraMappnig"
            For i = 0 To 15
                ' The spelling "fraMappnig" is part of the searched name and must match the
                ' designer's control names exactly, or this list stays empty.
                var = "_" & Ctl & "_" & i
                Dim C As System.Windows.Forms.Control() = Me.Controls.Find(var, True)
                If C IsNot Nothing AndAlso C.Length > 0 Then
                    CommonM.FRA = C(0)
                    If CommonM.FRA IsNot Nothing Then
                        fraMappnig.Add(CommonM.FRA)
                    End If
                End If
            Next i
            '#################################################################

            chkPaymentARAccnt = New List(Of CheckBox)
            ' Fixed lists are filled field by field, so the order of the Add calls sets each
            ' control's index.
            chkPaymentARAccnt.Add(_chkPaymentARAccnt_0)
            chkPaymentARAccnt.Add(_chkPaymentARAccnt_1)

            chkSpecActive = New List(Of CheckBox)
            chkSpecActive.Add(_chkSpecActive_0)
            chkSpecActive.Add(_chkSpecActive_1)
            chkSpecActive.Add(_chkSpecActive_2)

            CommonM.MakeCtlArray(_chkDupOrdIgnoreIfSame_0, chkDupOrdIgnoreIfSame, 10, Me)

            cboSpecTrnsType = New List(Of ComboBox)
            cboSpecTrnsType.Add(_cboSpecTrnsType_0)
            cboSpecTrnsType.Add(_cboSpecTrnsType_1)
            cboSpecTrnsType.Add(_cboSpecTrnsType_2)

            chkSpecAny = New List(Of CheckBox)
            chkSpecAny.Add(_chkSpecAny_0)
            chkSpecAny.Add(_chkSpecAny_1)
            chkSpecAny.Add(_chkSpecAny_2)

            cboSpecIf = New List(Of ComboBox)
            cboSpecIf.Add(_cboSpecIf_0)
            cboSpecIf.Add(_cboSpecIf_1)
            cboSpecIf.Add(_cboSpecIf_2)

            cboAccnt = New List(Of ComboBox)
            cboAccnt.Add(_cboAccnt_0)
            cboAccnt.Add(_cboAccnt_1)
            cboAccnt.Add(_cboAccnt_2)
            cboAccnt.Add(_cboAccnt_3)
            cboAccnt.Add(_cboAccnt_4)

            cboTerms = New List(Of ComboBox)
            cboTerms.Add(_cboTerms_0)
            cboTerms.Add(_cboTerms_1)

            CommonM.MakeCtlArray(_cboTrnsTypeIf_0, cboTrnsTypeIF, 30, Me)
            CommonM.MakeCtlArray(_cboTrnsTypeCol_0, cboTrnsTypeCol, 20, Me)
            CommonM.MakeCtlArray(_cboTrnsType_0, cboTrnsType, 20, Me)

            cboSpecCol = New List(Of ComboBox)
            cboSpecCol.Add(_cboSpecCol_0)
            cboSpecCol.Add(_cboSpecCol_1)
            cboSpecCol.Add(_cboSpecCol_2)

            cboSpecAction = New List(Of ComboBox)
            cboSpecAction.Add(_cboSpecAction_0)
            cboSpecAction.Add(_cboSpecAction_1)
            cboSpecAction.Add(_cboSpecAction_2)

            cboSpecAccnt1 = New List(Of ComboBox)
            cboSpecAccnt1.Add(_cboSpecAccnt1_0)
            cboSpecAccnt1.Add(_cboSpecAccnt1_1)
            cboSpecAccnt1.Add(_cboSpecAccnt1_2)

            cboSpecAccnt2 = New List(Of ComboBox)
            cboSpecAccnt2.Add(_cboSpecAccnt2_0)
            cboSpecAccnt2.Add(_cboSpecAccnt2_1)
            cboSpecAccnt2.Add(_cboSpecAccnt2_2)

            cboDynaTrnsClass = New List(Of ComboBox)
            cboDynaTrnsClass.Add(_cboDynaTrnsClass_0)
            cboDynaTrnsClass.Add(_cboDynaTrnsClass_1)
            cboDynaTrnsClass.Add(_cboDynaTrnsClass_2)
            cboDynaTrnsClass.Add(_cboDynaTrnsClass_3)
            cboDynaTrnsClass.Add(_cboDynaTrnsClass_4)
            cboDynaTrnsClass.Add(_cboDynaTrnsClass_5)

            cboDynaTemplate = New List(Of ComboBox)
            cboDynaTemplate.Add(_cboDynaTemplate_0)
            cboDynaTemplate.Add(_cboDynaTemplate_1)
            cboDynaTemplate.Add(_cboDynaTemplate_2)
            cboDynaTemplate.Add(_cboDynaTemplate_3)
            cboDynaTemplate.Add(_cboDynaTemplate_4)
            cboDynaTemplate.Add(_cboDynaTemplate_5)

            cboTrnsTypeListOf = New List(Of ComboBox)
            ' This list holds the same _cboTrnsType_ controls that the MakeCtlArray call for
            ' cboTrnsType starts from, but it is built separately and always lists exactly 0
            ' through 15.
            cboTrnsTypeListOf.Add(_cboTrnsType_0)
            cboTrnsTypeListOf.Add(_cboTrnsType_1)
            cboTrnsTypeListOf.Add(_cboTrnsType_2)
            cboTrnsTypeListOf.Add(_cboTrnsType_3)
            cboTrnsTypeListOf.Add(_cboTrnsType_4)
            cboTrnsTypeListOf.Add(_cboTrnsType_5)
            cboTrnsTypeListOf.Add(_cboTrnsType_6)
            cboTrnsTypeListOf.Add(_cboTrnsType_7)
            cboTrnsTypeListOf.Add(_cboTrnsType_8)
            cboTrnsTypeListOf.Add(_cboTrnsType_9)
            cboTrnsTypeListOf.Add(_cboTrnsType_10)
            cboTrnsTypeListOf.Add(_cboTrnsType_11)
            cboTrnsTypeListOf.Add(_cboTrnsType_12)
            cboTrnsTypeListOf.Add(_cboTrnsType_13)
            cboTrnsTypeListOf.Add(_cboTrnsType_14)
            cboTrnsTypeListOf.Add(_cboTrnsType_15)

            CommonM.MakeCtlArray(_chkHorizontalItems_0, chkHorizontalItems, 100, Me)
            CommonM.MakeCtlArray(_cboColItemExtra_0, cboColItemExtra, 10, Me)
            CommonM.MakeCtlArray(_txtItemExtra_0, txtItemExtra, 20, Me)
            CommonM.MakeCtlArray(_chkExtraIaAccnt_0, chkExtraIaAccnt, 20, Me)

            cboVendors = New List(Of ComboBox)
            cboVendors.Add(_cboVendors_0)

            cboCustomer = New List(Of ComboBox)
            cboCustomer.Add(_cboCustomer_0)
            cboCustomer.Add(_cboCustomer_1)

            ' Runs after cboItemExtraType was filled near the top, so the list it receives is
            ' already populated.
            CommonM.CopySameAs(cboItemExtraType)

            ' Called last, once every list above exists.
            AddHandlers("")

        Catch ex As Exception
            ' Joins the VB error number, the exception message, any inner message and the stack
            ' trace into one reason string for the caller.
            pOutReason = "Populate List OFs (main) Err=" & VB.Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then
                pOutReason &= " " & ex.InnerException.Message
            End If
            If ex.StackTrace IsNot Nothing Then
                pOutReason &= " " & ex.StackTrace.ToString
            End If

            If CommonM.MyTesting Then Stop
            ' The exception is not rethrown. The user's choice is left to DoErrorsNoReturn, and
            ' the caller still gets pOutReason.
            CommonM.DoErrorsNoReturn(pOutReason,
                    "CRITICAL" & vbTab & CommonM.InCntWorkingOn & vbTab & TheName & vbTab & pOutReason,
                    "YES to continue, NO to terminate",
                    MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the date as text and sets pOutTrnsDate only when that text parses. If the user
    ''' cancels, it exits before assigning a result, so it returns Nothing and leaves pOutTrnsDate
    ''' unchanged.
    ''' </summary>
    Private Function GetTrnsDate(ByRef pFlds As Object, ByRef pOutTrnsDate As Date) As String

        On Error GoTo ErrorHandler

        Dim C As Integer
        Dim Temp As String = ""

        ' CommonM.B is tested right after this lookup to choose between the file value in Temp and
        ' the date picker.
        CommonHeadingsM.GetIfThereEither(Temp, 35, False, Nothing, Nothing, False, CommonM.B, "", 0, True, -4, "", Nothing)

        If CommonM.B Then
            If Temp <> "" Then
                ' A zero-time value is cleared, so the later Temp = "" branch replaces it with the
                ' picker date.
                If Temp = "00:00.0" OrElse Temp = "00:00:00" Then 'vb 6 for sure, .Net?
                    Temp = ""
                ElseIf Not IsDate(Temp) Then
                    ' Text that is not a date gets one repair attempt through QBFixDate. The user
                    ' is asked only if the repaired text still fails IsDate.
                    Temp = aTransImporterM.QBFixDate(Temp, "")
                    If Not IsDate(Temp) Then
                        CommonM.Msg = "Invalid Transaction Date, file data=" & Temp & ", row=" & ExcelStuffM.Row & vbCrLf & "Possible mapping error " & vbCrLf
                        CommonM.DoErrorsNoReturn(CommonM.Msg,
                              "ERROR" & vbTab & CommonM.InCntWorkingOn & vbTab & TheName & vbTab & CommonM.Msg,
                              "YES to continue, NO to terminate, Cancel to cancel operation",
                              MsgBoxStyle.YesNoCancel, 7, False, False, True, False, Nothing)
                        ' A retB of 2 is treated as cancel. If the user continues instead, the
                        ' invalid Temp reaches the check below and the user is asked a second
                        ' time.
                        If CommonM.retB = 2 Then
                            lblMsg.Text = "Operation Canceled (GHD0204)"
                            Exit Function
                        End If
                    End If
                End If
            End If

            'just extra
            If Temp <> "" Then
                If Not IsDate(Temp) Then
                    CommonM.Msg = "Trns date-2 (" & Temp & ") is invalid, row=" & CommonM.InCntWorkingOn
                    CommonM.DoErrorsNoReturn(CommonM.Msg,
                          "ERROR" & vbTab & CommonM.InCntWorkingOn & vbTab & TheName & qbCommon.CustomerNm & vbTab & CommonM.Msg,
                          "YES to continue, NO to terminate, Cancel to cancel operation",
                          MsgBoxStyle.YesNoCancel, 7, False, False, True, False, Nothing)
                    If CommonM.retB = 2 Then
                        lblMsg.Text = "Operation Canceled (GHD0210)"
                        Exit Function
                    End If
                    ' Marks the current order to be skipped when the user continues past an
                    ' invalid date. Nothing in this function clears the flag again.
                    CommonM.bSkipOrder = True
                Else
                    Dim CheckDate As Date = Temp
                End If
            Else
                ' The picker's Date is turned into text here, which can include a time part that
                ' the space check below trims off.
                Temp = dtpTrnsDate.Value 'TrnsDate
                Dim CheckDate As Date = dtpTrnsDate.Value 'TrnsDate
            End If
        Else
            Temp = dtpTrnsDate.Value 'TrnsDate
            Dim CheckDate As Date = dtpTrnsDate.Value 'TrnsDate
        End If


        ' An unparseable Temp leaves pOutTrnsDate holding whatever value the caller passed in.
        If IsDate(Temp) Then
            pOutTrnsDate = Temp
        End If

        ' The returned text keeps only what comes before the first space when that part is a date
        ' by itself, so a value like "d/m/y h:mm" comes back as "d/m/y". pOutTrnsDate still holds
        ' the full date and time.
        C = InStr(Temp, " ")

        ' When Temp has no space, C is 0 and the full text is returned unchanged.
        If C > 0 AndAlso IsDate(Trim(VB.Left(Temp, C - 1))) Then
            Temp = Trim(VB.Left(Temp, C - 1))
        End If

        GetTrnsDate = Temp

ExitFunction:
        Exit Function

ErrorHandler:
        ' The error number and description are copied first, before any later call can reset Err.
        CommonM.Ern = Err.Number
        CommonM.Erd = Err.Description
        CommonM.Msg = "Get Trns Date Err=" & CommonM.Ern & " " & CommonM.Erd
        If CommonM.MyTesting Then
            Stop
            ' Only in testing, Resume retries the failing statement after the break.
            Resume
        End If

        CommonM.DoErrorsNoReturn(CommonM.Msg,
                "ERROR" & vbTab & CommonM.InCntWorkingOn & vbTab & TheName & vbTab & CommonM.Msg,
             "YES to continue, NO to terminate",
             MsgBoxStyle.YesNo,
             7, False, False, True, False, Nothing)
        ' Returning through ExitFunction after an error skips the assignment of GetTrnsDate, so
        ' the result is Nothing.
        Resume ExitFunction
    End Function


End Class
