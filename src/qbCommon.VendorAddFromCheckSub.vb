' Adds a QuickBooks vendor named pName through the QBFC request set and reports back its ListID
' and EditSequence. The vendor's address is copied from the shared CheckAdd object when it has
' one. Its 1099 eligibility comes from heading lookup 5, with the form's 1099 checkbox as the
' fallback, and its tax ID comes from lookup 87. A status code above 1 triggers a continue,
' terminate or cancel prompt. Runtime errors are caught, written into pOutReason and reported.
' Every path ends by logging the result.
Imports Microsoft.VisualBasic.FileIO
Imports Interop.QBFC16

Partial Module qbCommon

    '   General Front End Public Vars

    '' ---------------------------------------------------------------------------------------------------------------
    '' QB

    '' QB Api Vendor Objects

    Public Function VendorAddFromCheckSub(ByRef pName As String, Optional ByRef pAddrAR() As String = Nothing, Optional ByRef pOutListId As String = "", Optional ByRef pOutEditSequence As String = "", Optional ByRef pOutReason As String = "") As Boolean

        Dim lReply As String
        Dim l1099 As Boolean

        On Error GoTo ErrorHandler

        ' Outputs are cleared first so that a caller never sees values left over from an earlier
        ' call when this call fails.
        pOutReason = ""
        pOutEditSequence = ""
        pOutListId = ""

        CommonM.fnDebug("Vendor Add From Check Sub Entered " & pName, 5, False, True, True, False, False, False, 2000000, 0, "")

        QBOpen("", ENOpenMode.omDontCare, "", False, "")

        ' An empty name sends nothing, so the function returns its default of False.
        If pName = "" Then
        Else
            ' Clearing the request set leaves the VendorAdd as its only request, and GetAt(0)
            ' below relies on that.
            RequestMsgSetC.ClearRequests()
            VendorAdd = RequestMsgSetC.AppendVendorAddRq()
            VendorAdd.Name.SetValue(pName)

            ' The address is copied only when CheckAdd already carries one, so CheckAdd must be
            ' filled before this call. lReply is reused for each field in turn.
            If CheckAdd.Address IsNot Nothing Then
                QBGetVal(CheckAdd.Address.Addr1, lReply, False, False, False)
                QBSetVal(VendorAdd.VendorAddress.Addr1, lReply, False, False, False, "", True, CurrencyPurchaseFormat, "")
                QBGetVal(CheckAdd.Address.Addr2, lReply, False, False, False)
                QBSetVal(VendorAdd.VendorAddress.Addr2, lReply, False, False, False, "", True, CurrencyPurchaseFormat, "")
                QBGetVal(CheckAdd.Address.Addr3, lReply, False, False, False)
                QBSetVal(VendorAdd.VendorAddress.Addr3, lReply, False, False, False, "", True, CurrencyPurchaseFormat, "")
                QBGetVal(CheckAdd.Address.Addr4, lReply, False, False, False)
                QBSetVal(VendorAdd.VendorAddress.Addr4, lReply, False, False, False, "", True, CurrencyPurchaseFormat, "")
                QBGetVal(CheckAdd.Address.City, lReply, False, False, False)
                QBSetVal(VendorAdd.VendorAddress.City, lReply, False, False, False, "", True, CurrencyPurchaseFormat, "")
                QBGetVal(CheckAdd.Address.State, lReply, False, False, False)
                QBSetVal(VendorAdd.VendorAddress.State, lReply, False, False, False, "", True, CurrencyPurchaseFormat, "")
                QBGetVal(CheckAdd.Address.PostalCode, lReply, False, False, False)
                QBSetVal(VendorAdd.VendorAddress.PostalCode, lReply, False, False, False, "", True, CurrencyPurchaseFormat, "")
                QBGetVal(CheckAdd.Address.Country, lReply, False, False, False)
                QBSetVal(VendorAdd.VendorAddress.Country, lReply, False, False, False, "", True, CurrencyPurchaseFormat, "")
            End If

            CommonHeadingsM.GetIfThereEither(lReply, 5, True, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
            ' Only the first character decides eligibility. For example, "Yes" becomes "Y" and
            ' gives True, while "No" becomes "N" and gives False.
            lReply = Left(lReply, 1)
            l1099 = lReply = "Y" Or lReply = "1" Or lReply = "T"
            ' An empty lookup result defers to the checkbox on the settings form.
            If lReply = "" Then
                l1099 = aTransImporterM.FormSettings.chkVendor1099.Checked
            End If
            QBSetVal(VendorAdd.IsVendorEligibleFor1099, l1099, False, False, False, "", True, CurrencyPurchaseFormat, "")

            ' lReply is overwritten here, so the 1099 text is no longer available after this line.
            CommonHeadingsM.GetIfThereEither(lReply, 87, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
            QBSetVal(VendorAdd.VendorTaxIdent, lReply, False, False, False, "", True, CurrencyPurchaseFormat, "")

            ResponseMsgSetC = QBSessionManager.DoRequests(RequestMsgSetC)
            Response = ResponseMsgSetC.ResponseList.GetAt(0)
            StatusCode = Response.StatusCode
            StatusMessage = Response.StatusMessage
            StatusSeverity = Response.StatusSeverity
            CommonM.Msg = "Status: Code = " & StatusCode & ", Message = " & StatusMessage & ", Severity = " & StatusSeverity & vbCrLf
            ResponseType = Response.Type.GetValue()

            ' Status codes 0 and 1 both take the success path.
            If StatusCode > 1 Then
                CommonM.Msg = "Error Adding other name " & pName & vbCrLf & CommonM.Msg
                CommonM.DoErrorsNoReturnCancel(CommonM.Msg, "WARNING" & vbTab & ExcelStuffM.Row & vbTab & pName & vbTab & CommonM.Msg, "YES to continue, NO to terminate, Cancel to cancel operation", vbYesNo, 7, False, False, True, Nothing)
                ' When retB is 2 the cancellation is shown on the main form's label, and the
                ' function still returns False.
                If CommonM.retB = 2 Then
                    aTransImporterM.FormMain.lblMsg.Text = "Operation Canceled (ONAS03323)"
                End If
            Else
                VendorRet = Response.Detail
                ' Slot 11 of TheCountsAR counts vendors added successfully.
                CommonM.TheCountsAR(11) += 1
                pOutListId = VendorRet.ListID.GetValue()
                pOutEditSequence = VendorRet.EditSequence.GetValue()
                VendorAddFromCheckSub = True
            End If
        End If

' The success path, the failure path and the error path all arrive here, so each result is logged
' once.
exit_here:
        CommonM.fnDebug("Vendor Add From Check Sub Exit " & VendorAddFromCheckSub & " " & pOutReason & " Name=" & pName, 5, False, True, True, False, False, False, 2000000, 0, "")

        Exit Function

ErrorHandler:
        Ern = Err.Number
        Erd = Err.Description

        pOutReason = "Vendor Add From Check Sub Err=" & Ern & " " & Erd & " " & WhereAT
        If MyTesting Then
            ' In testing mode Stop breaks into the debugger, and Resume then retries the statement
            ' that failed.
            Stop
            Resume
        End If
        DoErrorsNoReturn(pOutReason, "CRITICAL", "YES to continue, NO to terminate", vbYesNo, 7, False, False, True, False, Nothing)

        ' Resuming at exit_here clears the error and logs the exit. The return value stays as it
        ' was, normally False.
        Resume exit_here
    End Function

End Module
