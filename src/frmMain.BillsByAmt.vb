Option Strict Off
Option Explicit On

Partial Friend Class frmMain

    ''' <summary>
    ''' Pays a bill of the vendor in TrnsFlds by amount rather than by reference: the vendor's
    ''' unpaid bills (from BackFromBPDate days before FindBillDate when that is set) are added to
    ''' the Trns arrays, and the first one not yet paid whose open balance equals dPayAmt gets the
    ''' payment line. A paid bill is marked with "~" and a negated balance, as the by-number lookup
    ''' does, so a later row cannot pay it again. On a match ItFnd is set, Cnt counts the line,
    ''' PayingTxnID, FindBillDate and ItrxPtr tell which bill, and dPaidAmt adds the amount. A
    ''' payment of zero or less matches no bill. Returns False only when the line cannot be added
    ''' or an error occurs.
    ''' </summary>
    Private Function GetBillsByAmtByVal(ByVal dPayAmt As Double, ByVal Tr As String, ByRef ItFnd As Boolean, ByRef PayingTxnID As String,
                                        ByRef Cnt As Short, ByRef FindBillDate As Date, ByVal BackFromBPDate As Integer, ByRef ItrxPtr As Integer,
                                        ByVal MyDoBPCreditCard As Boolean, ByRef dPaidAmt As Double, ByRef dBillPmtAmt As Double, ByVal iPaid As Integer,
                                        Optional ByRef pOutReason As String = "") As Boolean
        Dim VendorName As String = TrnsFlds(tNdxAR(CommonHeadingsM.pgmFName))
        Dim Vndr As String = ""
        Dim FromDate As String = ""
        Dim BalAmt As Double
        Dim TxnID As String
        Dim n As Integer

        GetBillsByAmtByVal = False
        pOutReason = ""
        Try
            CommonM.fnDebug("Get Bills By Amt Entered " & Tr & " name=" & VendorName & " amt=" & dPayAmt)
            If dPayAmt > 0 Then
                If BackFromBPDate > 0 Then FromDate = CStr(Date.FromOADate(FindBillDate.ToOADate - BackFromBPDate))
                If qbCommon.BillQuerySubFromIIF(VendorName, "", FromDate, "", False, "", 2, True, True, 500, "", Nothing, True, True, "VOID:", Nothing, True, pOutReason) Then
                    For Each qbCommon.BillRet In qbCommon.BillCollection
                        qbCommon.QBGetValFN(qbCommon.BillRet.VendorRef, Vndr, False)
                        If qbCommon.BillRet.OpenAmount Is Nothing Then
                            qbCommon.QBGetVal(qbCommon.BillRet.AmountDue, BalAmt, False, False, False)
                        Else
                            qbCommon.QBGetVal(qbCommon.BillRet.OpenAmount, BalAmt, False, False, False)
                        End If
                        TxnID = qbCommon.BillRet.TxnID.GetValue()
                        ' A bill already in the arrays keeps its entry, and with it any paid mark.
                        If BalAmt > 0 AndAlso UCase(Vndr) = UCase(VendorName) _
                           AndAlso (aTransImporterM.itrnNdx = 0 OrElse Array.IndexOf(aTransImporterM.TrnsIDAR, TxnID, 0, aTransImporterM.itrnNdx) < 0) Then
                            If aTransImporterM.itrnNdx >= UBound(aTransImporterM.TrnsNoAR) Then
                                ReDim Preserve aTransImporterM.TrnsNoAR(aTransImporterM.itrnNdx + 1)
                                ReDim Preserve aTransImporterM.TrnsIDAR(aTransImporterM.itrnNdx + 1)
                                ReDim Preserve aTransImporterM.TrnsBalAmtAR(aTransImporterM.itrnNdx + 1)
                                ReDim Preserve aTransImporterM.TrnsDateAR(aTransImporterM.itrnNdx + 1)
                                ReDim Preserve aTransImporterM.TrnsXNdxAR(aTransImporterM.itrnNdx + 1)
                            End If
                            aTransImporterM.TrnsNoAR(aTransImporterM.itrnNdx) = qbCommon.BillRet.RefNumber.GetValue()
                            aTransImporterM.TrnsIDAR(aTransImporterM.itrnNdx) = TxnID
                            aTransImporterM.TrnsDateAR(aTransImporterM.itrnNdx) = qbCommon.BillRet.TxnDate.GetValue()
                            aTransImporterM.TrnsBalAmtAR(aTransImporterM.itrnNdx) = BalAmt
                            aTransImporterM.itrnNdx += 1
                        End If
                    Next
                End If

                For n = 0 To aTransImporterM.itrnNdx - 1
                    If Strings.Left(aTransImporterM.TrnsNoAR(n), 1) <> "~" AndAlso Math.Abs(aTransImporterM.TrnsBalAmtAR(n) - dPayAmt) < 0.005 Then
                        aTransImporterM.IX += 1
                        If Not qbCommon.BillPaymentLineAddSub(Format(dPayAmt, qbCommon.FormatAmt), aTransImporterM.TrnsIDAR(n),
                                                            "", False, False, False, Nothing, MyDoBPCreditCard) Then
                            Exit Try
                        End If
                        Cnt += 1
                        ItFnd = True
                        PayingTxnID = aTransImporterM.TrnsIDAR(n)
                        FindBillDate = aTransImporterM.TrnsDateAR(n)
                        ItrxPtr = n
                        dPaidAmt += dPayAmt
                        aTransImporterM.TrnsBalAmtAR(n) = -aTransImporterM.TrnsBalAmtAR(n)
                        aTransImporterM.TrnsNoAR(n) = "~" & aTransImporterM.TrnsNoAR(n)
                        Exit For
                    End If
                Next
            End If
            GetBillsByAmtByVal = True
        Catch ex As Exception
            pOutReason = "Get Bills By Amt Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then pOutReason &= " " & ex.InnerException.Message
            If ex.StackTrace IsNot Nothing Then pOutReason &= " " & ex.StackTrace
            If CommonM.MyTesting Then Stop
            CommonM.DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & CommonM.InCntWorkingOn & vbTab & aTransImporterM.TheName & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, vbNo, False, False, True, False, Nothing)
        End Try
        CommonM.fnDebug("Get Bills By Amt Exit " & GetBillsByAmtByVal & " " & pOutReason & " found=" & ItFnd & " TxnId=" & PayingTxnID)
    End Function

End Class
