' Records a customer payment against an invoice that has just been added, and separately cuts item
' names at a configured marker. DoInvoicePayment reads the invoice return object, takes the amount
' from a looked-up value or else the invoice's remaining balance, and compares it to the open
' balance. Amounts within the balance go to qbCommon.ReceivePaymentAddSub, keyed by the invoice
' TxnID. Larger amounts are either spread through DoSalesPayment when partial auto-apply is
' selected, or reported as a warning. CommonM.retB is shared with the warning dialogs: it is reset
' on entry, and a value of 2 after a dialog means cancel.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    Private be() As Double

    ''' <summary>
    ''' Returns False when DoSalesPayment or ReceivePaymentAddSub fails, when the user cancels, or
    ''' after a handled error. Otherwise it returns True, including when nothing is posted;
    ''' pOutReason carries any failure text.
    ''' </summary>
    Private Function DoInvoicePayment(ByRef pTransRet As Object, Optional ByRef pOutReason As String = "") As Boolean
        On Error GoTo ErrorHandler
        Dim RetTxnID As String, OpenBalance As Double, AppliedAmt As Double, InvoiceBalance As String
        Dim PayName As String, PayAccount As String, PayAccountID As String
        Dim LastColumn As String, OSCheckNum As String
        Dim RetBalRem As String
        ' Cleared so that a 2 left over from an earlier row is not read as a cancel by the checks
        ' below.
        CommonM.retB = 0
        pOutReason = ""
        Dim CM As String = "Do Invoice Payment Entered "
        CommonM.fnDebug(CM, 5, False, True, True, False, False, False, 2000000, 0, "")

        ' Filled before the invoice is read; if still empty it later defaults to the invoice ref
        ' number.
        Call GetIfThereEither(OSCheckNum, 60, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")

        PayAccount = ""
        PayAccountID = ""
        If aTransImporterM.FormInternal.optTempInvoicePayment.Checked Then
            ' Only transaction types starting with "I" are handled; any other type, or the option
            ' being off, falls through to FoundPayData and returns True without posting.
            Select Case Strings.Left(pTransRet.Type.GetAsString, 1)
                Case "I"
                    qbCommon.InvoiceRet = pTransRet

                    Call GetIfThereEither(LastColumn, 54, False, Nothing, Nothing, False, CommonM.B, "", 0, True, -4, "", "")
                    If LastColumn = "" Then
                        ' The second lookup runs only when the first gives nothing.
                        Call GetIfThereEither(LastColumn, 136, False, Nothing, Nothing, False, CommonM.B2, "", 0, True, -4, "", "")
                    End If

                    ' Read before the fallback so that an empty amount means paying the whole
                    ' remaining balance.
                    Call qbCommon.QBGetVal(qbCommon.InvoiceRet.BalanceRemaining, RetBalRem, False, False, False)
                    If LastColumn = "" Then
                        LastColumn = RetBalRem
                    End If
                    ' Example: LastColumn empty and RetBalRem "125.50" gives AppliedAmt 125.5,
                    ' which equals OpenBalance, so the normal payment branch is taken.
                    AppliedAmt = CommonM.ValDecSymFun(LastColumn, "")
                    PayName = "" : InvoiceBalance = ""
                    Call GetIfThereEither(InvoiceBalance, 69, False, Nothing, Nothing, False, CommonM.B, "", 0, True, -4, "", "")

                    ' An empty or zero amount only logs a warning row, and the function still
                    ' returns True.
                    If LastColumn <> "" AndAlso AppliedAmt <> 0 Then
                        OpenBalance = CommonM.ValDecSymFun(RetBalRem, "")
                        Call qbCommon.QBGetVal(qbCommon.InvoiceRet.RefNumber, aTransImporterM.TheRefNo, False, False, False)
                        Call qbCommon.QBGetVal(qbCommon.InvoiceRet.TxnDate, aTransImporterM.TheDate, False, False, False)
                        Call qbCommon.QBGetValFN(qbCommon.InvoiceRet.CustomerRef, aTransImporterM.TheName, False)
                        Call qbCommon.QBGetValID(qbCommon.InvoiceRet.CustomerRef, PayName)

                        RetTxnID = qbCommon.InvoiceRet.TxnID.GetValue
                        If OSCheckNum = "" Then OSCheckNum = aTransImporterM.TheRefNo
                        Call qbCommon.QBGetValFN(qbCommon.InvoiceRet.ARAccountRef, PayAccount, False)
                        Call qbCommon.QBGetValID(qbCommon.InvoiceRet.ARAccountRef, PayAccountID)

                        ' Example: applied 150 against open 100 takes this branch; 100 against 100
                        ' does not.
                        If AppliedAmt > OpenBalance Then
                            If chkRPDoPartialPayments.Checked Then
                                If optRPApplyAuto.Checked OrElse optRPApplyAutoBySPL.Checked Then
                                    'Try to Pay up open amounts starting with lowest amt w/ same Name (customer)
                                    DoInvoicePayment = DoSalesPayment(Format(AppliedAmt, "0.00"), OSCheckNum, "", True, "", pOutReason)
                                    ' If DoSalesPayment fails with retB already 2, the cancel was
                                    ' chosen inside it, so no second warning is shown; in every
                                    ' failure case the result stays False.
                                    If Not DoInvoicePayment Then
                                        If CommonM.retB <> 2 Then
                                            CommonM.Msg = "Invoice was created but Payment Could not be auto applied, amount (" & VB6.Format(AppliedAmt, "0.00") & _
                                                    ") > Open amount (" & VB6.Format(OpenBalance, "0.00") & ") on invoice ref#=" & aTransImporterM.TheRefNo & _
                                                    ", Name=" & aTransImporterM.TheName & ", row=" & CommonM.InCntWorkingOn
                                            Call DoErrorsNoReturnCancelStop(CommonM.Msg, "WARNING", "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                                            If CommonM.retB = 2 Then
                                                lblMsg.Text = "Canceled (DSS03058)"
                                                GoTo Display
                                            End If
                                        End If
                                        GoTo Display
                                    End If
                                    GoTo FoundPayData
                                End If
                            End If
                            ' Reached when partial payments are off or the apply mode is not
                            ' automatic, and no payment is posted. Choosing to continue falls
                            ' through to FoundPayData and returns True.
                            CommonM.Msg = "Invoice was created but Payment amount (" & Format(AppliedAmt, "0.00") & ") > Open amount (" & VB6.Format(OpenBalance, "0.00") & _
                                    ") on invoice ref#=" & aTransImporterM.TheRefNo & ", Name=" & aTransImporterM.TheName & ", row=" & CommonM.InCntWorkingOn
                            Call DoErrorsNoReturnCancelStop(CommonM.Msg, "WARNING", "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                            If CommonM.retB = 2 Then
                                lblMsg.Text = "Canceled (DSS03058A)"
                                GoTo Display
                            End If
                        Else
                            ' "BYTXNID" together with RetTxnID ties the payment to this invoice;
                            ' on failure the result stays False.
                            If Not qbCommon.ReceivePaymentAddSub(aTransImporterM.TheName, PayName, aTransImporterM.TheDate, OSCheckNum, Format(AppliedAmt, "0.00"), InvoiceBalance, "", "", False, _
                                                        False, "BYTXNID", RetTxnID, True, True, PayAccount, Nothing, True, pOutReason) Then
                                GoTo Display
                            End If
                        End If
                    Else
                        Call CommonM.WriteErr("WARNING" & vbTab & CommonM.InCntWorkingOn & vbTab & aTransImporterM.TheName & vbTab & "Payment amount not specified  Name=" & aTransImporterM.TheName & " Record#=" & CommonM.InCntWorkingOn, False)
                    End If
            End Select
        End If
FoundPayData:
        DoInvoicePayment = True
' Shared exit for every path, including the error handler, which logs the result and the reason.
Display:
        CM = "Do Invoice Payment  Exit " & DoInvoicePayment & " " & pOutReason
        CommonM.fnDebug(CM, 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function
ErrorHandler:
        CommonM.Ern = Err.Number
        CommonM.Erd = Err.Description
        CommonM.Msg = "Do Invoice Payment Err=" & CStr(CommonM.Ern) & " " & CommonM.Erd & " " & CommonM.WhereAT
        ' When the last two words of WhereAT are "Ignore" and a number equal to the error number,
        ' execution resumes at the next statement. Example: WhereAT ending "Ignore 5" with error
        ' 5.
        Dim wa() As String = Split(CommonM.WhereAT)
        Dim UBND As Int16 = UBound(wa)
        If UBND > 0 Then
            If wa(UBND - 1) = "Ignore" And CommonM.ValDecSymFun(wa(UBND), "") = CommonM.Ern Then
                Resume Next
            End If
        End If
        ' In testing mode the debugger breaks and the failing statement is retried.
        If CommonM.MyTesting Then
            System.Diagnostics.Debugger.Break()
            Resume
        End If

        ' Otherwise retB is reset, the message is passed back through pOutReason, and Resume
        ' Display returns False.
        CommonM.retB = 0
        CommonM.Msg = "the program had an error trying to do a sales trans " & vbCrLf & CommonM.Msg & vbCrLf & "row=" & CommonM.InCntWorkingOn
        pOutReason = CommonM.Msg
        Call CommonM.DoErrorsNoReturn(CommonM.Msg, "ERROR" & vbTab & vbTab & vbTab & CommonM.Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        Resume Display
    End Function
    ''' <summary>
    ''' Returns the trimmed name cut before the first occurrence of the cboItemRemoveAfter text,
    ''' where "~" stands for a space, and only when thisPV is at least 7; pName itself is not
    ''' changed. Example: "Widget - Blue" with setting "~-~" gives " - " at position 7, so the
    ''' result is "Widget". A marker at position 1 yields an empty name.
    ''' </summary>
    Private Function RemoveFrom4ItemName(ByRef pName As String) As String
        Dim RFrom As String = "", PosFrom As Int16, FromPart As String = "", OutName As String = ""
        OutName = Trim(pName)
        RFrom = Replace(Trim(FormSettings.cboItemRemoveAfter.Text), "~", " ")
        If thisPV >= 7 Then
            If Not OutName = "" AndAlso Not RFrom = "" Then
                PosFrom = InStr(OutName, RFrom)
                If PosFrom > 0 Then
                    FromPart = Trim(Strings.Left(OutName, PosFrom - 1))
                    Dim CM As String = "ItemNmRemove " & OutName & " with " & FromPart
                    CommonM.fnDebug(CM, 5, False, True, True, False, False, False, 2000000, 0, "")
                    OutName = Trim(FromPart)
                End If
            End If
        End If
        Return OutName
    End Function
End Class
