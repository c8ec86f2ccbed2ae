' Adds the header of a QuickBooks sales transaction, then a sales-tax line, for whichever
' transaction type is selected on the internal form. LineAddSalesTax first settles the reference
' number. It then calls the matching qbCommon header routine and keeps the matching qbCommon
' member in TheCall. Finally it passes that member and the line fields to TrnsSalesTaxLineAddSub.
' Cancel and stop choices travel through the shared CommonM.retB and aTransImporterM.bStop.
Imports System.Data.OleDb
Imports System.Drawing.Drawing2D
Imports System.Runtime.Remoting
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ToolBar
Imports AaaTeXFTPClient
Imports Renci.SshNet
Imports Interop

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    'Sales Header Stuff

    Public Function LineAddSalesTax(ByRef pCust As String, Optional ByRef pDate As String = "", Optional ByRef pItem As String = "", Optional ByRef pQty As String = "", Optional ByRef pPrice As String = "", Optional ByRef pAmt As String = "", Optional ByRef pDesc As String = "", Optional ByRef pDoTax As Boolean = False, Optional ByRef pShipMethod As String = "", Optional ByRef pTemplate As String = "", Optional ByRef pRep As String = "", Optional ByRef pClass As String = "", Optional ByRef pClassListID As String = "", Optional ByRef pPending As String = "", Optional ByRef pGroup As Boolean = False, Optional ByRef pServiceDate As String = "", Optional ByRef pPONum As String = "", Optional ByRef pMemo As String = "", Optional ByRef pARAccnt As String = "", Optional ByRef pListID As String = "", Optional ByRef pRefNo As String = "", Optional ByRef pOutReason As String = "") As Boolean
        ' Returns True only when the tax-line call succeeds. Every early exit (missing customer,
        ' cancel, unknown type, trapped error) leaves the default False unless a branch set it.
        ' Because pCust and pOutReason are ByRef, the caller sees a customer typed at the prompt
        ' and any failure reason.
        Dim RefNumStr As String
        Dim TheRefNo As String
        Dim RefNoStr As String
        Dim II As Integer

        On Error GoTo LADTerr1

        CommonM.fnDebug("Line Add Sales Tax Entered", 5, False, True, True, False, False, False, 2000000, 0, "")
        CommonM.WhereAT = "LADT, Entered "

        '-------------------
        RefNumStr = pRefNo
        ' A reference number already held by the importer overrides pRefNo. GetRefNo then
        ' processes whichever one was chosen, and RefNumStr keeps that result.
        TheRefNo = aTransImporterM.TheRefNo
        If TheRefNo <> "" Then
            RefNumStr = TheRefNo
        End If
        '---------------

        CommonM.WhereAT = "LADT, test ttt "

        Dim TheCall As Object
        TheCall = Nothing

        RefNumStr = aTransImporterM.GetRefNo(RefNumStr, False, pOutReason)
        RefNoStr = RefNumStr
        ' When option 15 of the settings list is checked, a numeric reference goes through
        ' ValDecSymFun. RefNoStr carries that form to the invoice, sales receipt, sales order and
        ' estimate headers. The credit memo gets RefNumStr without it.
        If aTransImporterM.FormMain.lstOptSettingsPro.GetItemChecked(15) Then
            If IsNumeric(RefNoStr) Then
                RefNoStr = CommonM.ValDecSymFun(RefNoStr, "")
            End If
        End If

        If aTransImporterM.FormInternal.optTempInvoice.Checked Then
            TheCall = qbCommon.InvoiceAdd
            If pCust = "" Then
                II = II
                pOutReason = "The Customer job is missing for invoice row#=" & ExcelStuffM.Row & " (LAST)"
                CommonM.DoErrorsNoReturnCancelStop(pOutReason, "ERROR" & vbTab & pOutReason, "Enter the Customer:job name now?. Yes to enter name now, NO to skip, Cancel to stop Import", MsgBoxStyle.YesNo, -3, False, False, True, False, Nothing)
                ' retB 6 is the Yes result of the message box. An empty entry is recorded as 2,
                ' the Cancel result. Any other answer leaves without adding a header or line.
                If CommonM.retB = 6 Then
                    pCust = InputBox("Enter Customer:Job name exactly as in QuickBooks", "", "")
                    If pCust = "" Then
                        CommonM.retB = 2
                        GoTo LADTexit
                    End If
                Else
                    If CommonM.retB = 2 Then GoTo LADTexit
                    GoTo LADTexit
                End If
            End If
            ' If the invoice header fails, only a Cancel (retB 2) stops here. Otherwise control
            ' still reaches the tax-line call below.
            If Not qbCommon.InvoiceAddSub(pCust, "", pShipMethod, pMemo, pARAccnt, "", "", "", "", "", "", Nothing, Nothing, "", RefNoStr, "", "", "", "", Nothing, "", "", "", "", False, "", Nothing, "", pOutReason) Then
                If CommonM.retB = 2 Then GoTo LADTexit
            End If
        ElseIf aTransImporterM.FormInternal.optTempCreditMemo.Checked Then
            TheCall = qbCommon.CreditMemoAdd
            ' The credit memo header result is stored as the return value, but the outcome of the
            ' tax-line call below replaces it.
            LineAddSalesTax = qbCommon.CreditMemoAddSub(pCust, "", RefNumStr, "", "", "", "", "", pShipMethod, "", "", TemplateSales, Nothing, Nothing, "", "", pMemo, "", "", "", False, "", "", "", Nothing, "")
        ElseIf aTransImporterM.FormInternal.optTempSalesReceipt.Checked Then
            TheCall = qbCommon.SalesReceiptAdd
            ' TheRefNo goes through two GetIfThereEither lookups. It is then passed to
            ' SalesReceiptAddSub in addition to RefNoStr.
            CommonHeadingsM.GetIfThereEither(TheRefNo, 116, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
            CommonHeadingsM.GetIfThereEither(TheRefNo, 50, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
            qbCommon.SalesReceiptAddSub(pCust, "", pMemo, "", "", TemplateSales, "", "", "", "", "", RefNoStr, Nothing, Nothing, "", "", pShipMethod, "", "", "", "", "", TheRefNo, "", Nothing, "", "")
            II = II
        ElseIf aTransImporterM.FormInternal.optTempSalesOrder.Checked Then
            TheCall = qbCommon.SalesOrderAdd
            qbCommon.SalesOrderAddSub(pCust, pShipMethod, pMemo, "", pListID, TemplateSales, "", "", "", "", "", "", RefNoStr, Nothing, Nothing, "", "", "", "", "", "", "", "", "", Nothing, "")
        ElseIf aTransImporterM.FormInternal.optTempEstimate.Checked Then
            TheCall = qbCommon.EstimateAdd
            qbCommon.EstimateAddSub(pCust, pMemo, "", "", "", "", "", "", RefNoStr, "", "", "", Nothing, Nothing, "", "", "", "", "", "", "", Nothing, "", "", "")
        Else
            CommonM.Msg = "Line Add Sales Tax Invalid Trns Type "
            ' An unknown transaction type ends the import whatever the user answers, because retB
            ' is forced to 2 and bStop is raised.
            CommonM.DoErrorsNoReturn(CommonM.Msg, "CRITICAL", "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, True, False, True, False, Nothing)
            CommonM.retB = 2
            aTransImporterM.bStop = True
            GoTo LADTexit
        End If
LADTexit1:
        CommonM.WhereAT = "LADT, do Common "

        ' TheCall tells the line routine which header was chosen above. A failed line add returns
        ' False at once, which skips the exit debug log.
        If Not qbCommon.TrnsSalesTaxLineAddSub(TheCall, pCust, pDate, pItem, pQty, pPrice, pAmt, pDesc, pDoTax, pPending, pShipMethod, pTemplate, pRep, pClass, pClassListID, "", pServiceDate, pGroup, pPONum, "") Then Return False
        LineAddSalesTax = True
        CommonM.WhereAT = "LADT, exit "
LADTexit:

        CommonM.fnDebug("Line Add Sales Tax Exit " & LineAddSalesTax & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")

        Exit Function

LADTerr1:
        CommonM.Ern = Err.Number
        CommonM.Erd = Err.Description
        CommonM.Msg = "Line Add QuickBooks OE Sales Tax err=" & CommonM.Ern & " " & CommonM.Erd
        ' In testing mode the debugger stops, and Resume retries the statement that failed.
        If CommonM.MyTesting = True Then Stop : Resume

        ' After the report, execution resumes at LADTexit. The function then logs and returns the
        ' value set before the error.
        CommonM.DoErrorsNoReturnStdCancel(CommonM.Msg, "ERROR", "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel, 7, False, False, True, 1, False, Nothing)
        If CommonM.retB = 2 Then lblMsg.Text = "Operation Canceled (LASTErrX)"
        Resume LADTexit
    End Function


    Private Function DoCreditMemoRefundStuff(pItem As String, QtyStr As String, LineAmtStr As String, pCust As String, pShipMethod As String, ByRef MyTransLineObj As Object) As Boolean
    End Function

End Class
