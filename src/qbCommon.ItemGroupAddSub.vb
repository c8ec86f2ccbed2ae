' Adds an inventory group item through a QBFC request set held at module level, either sending it
' at once or queuing it for a later send. A call with pExecOnly False builds one ItemGroupAdd
' request in RequestMsgSetIA; pClear decides whether earlier queued requests are dropped first,
' and pDoNow decides whether DoRequests runs now. A later call with pExecOnly True skips building
' and only sends what is queued. Success is judged from the first response alone, and its detail
' is left in ItemGroupRet for the caller.
Imports Interop.QBFC16

Partial Module qbCommon



    Dim cn As Integer
    Dim co As Boolean



    Public Function ItemGroupAddSub(Optional ByVal pName As String = "", Optional ByVal pParent As String = "",
                                   Optional ByVal pDesc As String = "", Optional ByVal pPrice As String = "",
                                   Optional ByVal pAccnt As String = "", Optional ByVal pAccntCOGS As String = "", Optional ByVal pAccntAsset As String = "",
                                   Optional ByVal pTaxCode As Object = "", Optional ByVal pCost As String = "", Optional ByVal pDoNow As Boolean = True, Optional ByVal pClear As Boolean = True, Optional ByVal pExecOnly As Boolean = False,
                                   Optional ByVal pVendor As String = "",
                                   Optional ByVal pUOM As String = "", Optional ByVal pBarCode As String = "",
                                   Optional ByVal pActiveStr As String = "",
                                   Optional ByRef pOutReason As String = "") As Boolean

        ItemGroupAddSub = False

        Dim S As String
        Dim oldName As String

        Dim FORM As Windows.Forms.Form = aTransImporterM.FormMain
        Dim errorString As String

        fnDebug("Item Group Add Sub Entered ", 5, False, True, True, False, False, False, 2000000, 0, "")

        Call QBOpen("", ENOpenMode.omDontCare, "", False, "")

        If pExecOnly = False Then
            oldName = Trim(pName)
            S = Trim(pDesc)
            ' With no description, the full name is used with its colon separators made readable,
            ' so "Kits:Deluxe" becomes "Kits - Deluxe".
            If Len(S) = 0 Then S = Replace(oldName, ":", " - ")

            If co = True Then co = False : cn = cn - 1
            ' The handler is armed only on this build path, so with pExecOnly True a failure
            ' inside DoRequests is not routed to ErrorHandler.
            On Error GoTo ErrorHandler

            If pClear Then
                ' Clearing drops any requests queued by earlier calls made with pDoNow False.
                ' roeContinue lets the remaining requests in a batch still run when one of them
                ' fails.
                RequestMsgSetIA.ClearRequests()
                'Specify the desired value for the OnError attribute for the request message
                RequestMsgSetIA.Attributes.OnError = ENRqOnError.roeContinue
            End If

            ItemGroupAdd = RequestMsgSetIA.AppendItemGroupAddRq

            'Set field value for Name
            ItemGroupAdd.Name.SetValue(oldName)
            'Set field value for ItemDesc
            ItemGroupAdd.ItemDesc.SetValue(S)
            'Set field value for BarCodeValue
            QBSetVal(ItemGroupAdd.BarCode.BarCodeValue, pBarCode, False, False, False, "", True, CurrencyPurchaseFormat, "")

            ' An empty string leaves IsActive unset. Otherwise only the first letter counts: "I",
            ' "F", "N" or "0" mark the item inactive, so "No" gives False, while "Yes" or "Active"
            ' gives True.
            If pActiveStr <> "" Then
                pActiveStr = UCase(Left(pActiveStr, 1))
                ItemGroupAdd.IsActive.SetValue((pActiveStr <> "I") And (pActiveStr <> "F") And (pActiveStr <> "N") And (pActiveStr <> "0"))
            End If
        End If

        If pDoNow Or pExecOnly Then

            ResponseMsgSetIA = QBSessionManager.DoRequests(RequestMsgSetIA)
            ' Only the first response is read, so when several requests were queued, the status of
            ' the later ones is not checked here.
            Response = ResponseMsgSetIA.ResponseList.GetAt(0)

            S = "Status: " & _
                    "Code = " & Response.StatusCode & _
                    ", Message = " & Response.StatusMessage & _
                    ", Severity = " & Response.StatusSeverity & vbCrLf

            StatusCode = Response.StatusCode
            StatusMessage = Response.StatusMessage

            ' Status 530 is accepted as success alongside 0, and the item's returned detail is
            ' kept in ItemGroupRet.
            If StatusCode = 0 Or (StatusCode = 530 And Not Response Is Nothing) Then

                ItemGroupRet = Response.Detail

                ItemGroupAddSub = True

            Else
                ' A duplicate name, matched both by the message text and by qbErrAlreadyInList,
                ' skips the dialog and the logs and leaves the result False.
                If InStr(UCase(S), "ALREADY IN USE") > 0 Then
                    If Response.StatusCode = qbErrAlreadyInList Then
                        GoTo lExit
                    End If
                End If

                errorString = ErrorToString()
                DoErrorsNoReturnStdCancel(S, errorString, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel,
                    7, False, False, True, 1, False, Nothing)


                ' When retB, set by the dialog, equals 2, it is taken as a cancel. Exit Function
                ' then returns False and skips the exit log at lExit.
                If retB = 2 Then
                    aTransImporterM.FormMain.lblMsg.Text = "Operation Aborted (IIAAS6057)"
                    Exit Function
                End If

                fnDebug(S, 5, False, True, True, False, False, False, 2000000, 0, "")

                If RequestMsgSetIA IsNot Nothing Then
                    fnDebug("RequestXML " + RequestMsgSetIA.ToXMLString(), 5, False, True, True, False, False, False, 2000000, 0, "")
                Else
                    fnDebug("RequestXML is nothing ", 5, False, True, True, False, False, False, 2000000, 0, "")
                End If

                If ResponseMsgSetIA IsNot Nothing Then
                    fnDebug("ResponseXML " + ResponseMsgSetIA.ToXMLString(), 5, False, True, True, False, False, False, 2000000, 0, "")
                Else
                    fnDebug("ResponseXML is nothing ", 5, False, True, True, False, False, False, 2000000, 0, "")
                End If

            End If

        Else

            ' With pDoNow False the request is only queued, so True here means it was appended,
            ' not that the item exists yet.
            ItemGroupAddSub = True

        End If

lExit:
        fnDebug("Item Group Add Sub Exit " & ItemGroupAddSub & " " & pOutReason &
                     " Item=" & pName & "  parent=" & pParent, 5, False, True, True, False, False, False, 2000000, 0, "")

        Exit Function

ErrorHandler:

        Ern = Err.Number
        Erd = Err.Description
        S = "Item Group AddSub ErrX " & Ern & " " & Erd
        If MyTesting Then
            ' Under MyTesting, Stop breaks into the debugger, and Resume retries the statement
            ' that failed.
            Stop
            Resume
        End If

        If Ern < 0 Then
            ' A negative error number gets a plain data-problem message placed before the
            ' technical text.
            S = "There was an error with the data and the item could not be added. Something may be missing item=" & pName & vbCrLf + S
        End If

        ' An error equal to qbErrNotInVer resumes at the next statement. The field that raised it
        ' stays unset, and no dialog is shown.
        If Err.Number = qbErrNotInVer Then Resume Next

        If RequestMsgSetIA IsNot Nothing Then
            fnDebug("RequestXML " + RequestMsgSetIA.ToXMLString(), 5, False, True, True, False, False, False, 2000000, 0, "")
        Else
            fnDebug("RequestXML is nothing ", 5, False, True, True, False, False, False, 2000000, 0, "")
        End If

        If ResponseMsgSetIA IsNot Nothing Then
            fnDebug("ResponseXML " + ResponseMsgSetIA.ToXMLString(), 5, False, True, True, False, False, False, 2000000, 0, "")
        Else
            fnDebug("ResponseXML is nothing ", 5, False, True, True, False, False, False, 2000000, 0, "")
        End If

        errorString = ErrorToString()
        DoErrorsNoReturnStdCancel(S, errorString, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel, 7, False, False, True, 1, False, Nothing)

        If retB = 2 Then
            aTransImporterM.FormMain.lblMsg.Text = "Operation Aborted (IIAAGS11765)"
        End If

        ' pOutReason is filled only on this path, so the caller can read why the add failed.
        ' Resume lExit then writes the exit log.
        pOutReason = S

        Resume lExit

    End Function


End Module
