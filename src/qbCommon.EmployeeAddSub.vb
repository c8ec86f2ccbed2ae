' Builds one QuickBooks employee-add request, sends it through the shared session and reports any
' failure in pOutReason. Field values come either from the address object or from the separate
' name, phone and address-array arguments, never both. The shared RequestMsgSetC is cleared and
' reused, and the status fields, Msg and TheCountsAR are module-level values written here. Every
' path ends at Done and returns True, so callers must check pOutReason or the counts to know
' whether the employee was added.
#Const StopG = (DEBUG And True)
Imports TransImporter4.ExcelI

Partial Module qbCommon

    Public Function EmployeeAddSub(ByRef pName As String, Optional ByRef pAddObj As Object = Nothing, Optional ByRef pAddrAR As Object = Nothing, Optional ByRef pPhone As String = "", Optional ByRef pPhone2 As String = "", Optional ByRef pFName As String = "", Optional ByRef pLName As String = "", Optional ByRef pMName As String = "", Optional ByRef pEmail As String = "", Optional ByRef pFax As String = "", Optional ByRef pSSN As String = "", Optional ByRef pOutReason As String = "") As Boolean 'add employee, call with phone or addobj
        Dim ExpectOut, TmpStr As String, WasOK As Boolean
        Dim AddSLp As Integer = 0
        Dim EmployeeAddRq As Interop.QBFC16.IEmployeeAdd
        Try
            TmpStr = "Employee Add Sub Entered Name=" & pName
            fnDebug(TmpStr, 5)

            ' Setting 36 in the options list stops the add before any QuickBooks session is
            ' opened.
            If aTransImporterM.FormMain.lstOptSettings.GetItemChecked(36) Then 'main option not to add 
                pOutReason = "Main setting is to not to add employees checked " & pName & " not added to QuickBooks" : GoTo Done
            End If

            QBOpen()
            ' The blank-name check runs after QBOpen, so the session is opened even when nothing
            ' is sent.
            If pName = "" Then pOutReason = "Name is blank" : GoTo Done

            ' Earlier requests are cleared so this add is the only one sent, which lets GetAt(0)
            ' below read its response.
            RequestMsgSetC.ClearRequests()
            EmployeeAddRq = RequestMsgSetC.AppendEmployeeAddRq

            With EmployeeAddRq
                .Name.SetValue(pName)
                ' The address object takes precedence; when it has an Address, the name, phone,
                ' email, fax and SSN arguments are ignored.
                If Not pAddObj Is Nothing AndAlso Not pAddObj.Address Is Nothing Then 'AddrAR = glFields.Address.Retrieve this is object Address.Addr1
                    ' ExpectOut is reused for every field, so each QBGetVal result is copied into
                    ' its matching EmployeeAddress field at once.
                    QBGetVal(pAddObj.Address.Addr1, ExpectOut, False) : QBSetVal(.EmployeeAddress.Addr1, ExpectOut, , False)
                    QBGetVal(pAddObj.Address.Addr2, ExpectOut, , False) : QBSetVal(.EmployeeAddress.Addr2, ExpectOut, , False)
                    QBGetVal(pAddObj.Address.Addr3, ExpectOut, , False) : QBSetVal(.EmployeeAddress.Addr3, ExpectOut, , False)
                    QBGetVal(pAddObj.Address.Addr4, ExpectOut, , False) : QBSetVal(.EmployeeAddress.Addr4, ExpectOut, , False)
                    QBGetVal(pAddObj.Address.City, ExpectOut, , False) : QBSetVal(.EmployeeAddress.City, ExpectOut, , False) 'glFields
                    QBGetVal(pAddObj.Address.State, ExpectOut, , False) : QBSetVal(.EmployeeAddress.State, ExpectOut, , False)
                    QBGetVal(pAddObj.Address.PostalCode, ExpectOut, , False) : QBSetVal(.EmployeeAddress.PostalCode, ExpectOut, , False) 'glFields
                    QBGetVal(pAddObj.Address.Country, ExpectOut, , False) : QBSetVal(.EmployeeAddress.Country, ExpectOut, , False)
                Else 'phone only
                    QBSetVal(.FirstName, pFName, , , , "", True, CurrencyPurchaseFormat)
                    QBSetVal(.LastName, pLName, , , , "", True, CurrencyPurchaseFormat)
                    QBSetVal(.MiddleName, pMName, , , , "", True, CurrencyPurchaseFormat)
                    QBSetVal(.Phone, pPhone, , , , "", True, CurrencyPurchaseFormat)
                    QBSetVal(.AltPhone, pPhone2, , , , "", True, CurrencyPurchaseFormat)
                    QBSetVal(.Fax, pFax, , , , "", True, CurrencyPurchaseFormat)
                    QBSetVal(.Email, pEmail, , , , "", True, CurrencyPurchaseFormat)
                    QBSetVal(.SSN, pSSN, , , , "", True, CurrencyPurchaseFormat)

                    If Not pAddrAR Is Nothing AndAlso IsArray(pAddrAR) Then 'use AddrAR
                        AddSLp = 0 : ExpectOut = pAddrAR(AddSLp) : QBSetVal(.EmployeeAddress.Addr1, ExpectOut)
                        AddSLp += 1 : ExpectOut = pAddrAR(AddSLp) : QBSetVal(.EmployeeAddress.Addr2, ExpectOut)
                        AddSLp += 1 : ExpectOut = pAddrAR(AddSLp) : QBSetVal(.EmployeeAddress.Addr3, ExpectOut)
                        AddSLp += 1 : ExpectOut = pAddrAR(AddSLp) : QBSetVal(.EmployeeAddress.Addr4, ExpectOut)
                        AddSLp += 1 : QBSetVal(.EmployeeAddress.City, pAddrAR(10)) : QBSetVal(.EmployeeAddress.State, pAddrAR(11)) : QBSetVal(.EmployeeAddress.PostalCode, pAddrAR(12)) : QBSetVal(.EmployeeAddress.Country, pAddrAR(13))
                    End If
                End If

                ' All queued requests go out in one call, and here that is the single employee
                ' add.
                ResponseMsgSetC = QBSessionManager.DoRequests(RequestMsgSetC)

                Response = ResponseMsgSetC.ResponseList.GetAt(0)
                StatusCode = Response.StatusCode : StatusMessage = Response.StatusMessage : StatusSeverity = Response.StatusSeverity
                Msg = "Status: Code = " & StatusCode & ", Message = " & StatusMessage & ", Severity = " & StatusSeverity & vbCrLf
                ResponseType = Response.Type.GetValue

                ' A status of 0 or 1 counts as added; for example, a warning with code 1 skips
                ' this block and still raises the count.
                If StatusCode > 1 Then '0=ok, 1=warning
                    pOutReason = "Error Adding other name " & pName & vbCrLf & pOutReason : DoErrorsNoReturnCancel(Msg, "WARNING" & vbTab & Row & vbTab & pName & vbTab & pOutReason)
                    ' A retB of 2 from the error dialog means the run was cancelled; Canceled and
                    ' Done mark the same exit point.
                    If retB = 2 Then aTransImporterM.FormMain.lblMsg.Text = "Operation Canceled (ONAS03323)" : GoTo Canceled
                    GoTo Done
                End If
                ' Slot 14 of the counts array tallies employees added, and WasOK is logged on
                ' exit.
                TheCountsAR(14) += 1 : WasOK = True
            End With

        Catch ex As Exception
            Ern = Err.Number : Erd = ex.Message
            ' The inner exception message is appended so the logged reason keeps the underlying
            ' cause.
            pOutReason = "Employee Add Sub Err=" & Err.Number & " " & ex.Message : If Not ex.InnerException Is Nothing Then pOutReason &= " " & ex.InnerException.Message
            TmpStr = Right(ex.StackTrace, 20) : If MyTesting Then Stop
            DoErrorsNoReturn(pOutReason, "ERROR" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason)
        End Try

Canceled:
Done:
        fnDebug("Employee Add Sub Exit " & WasOK & " " & pOutReason & " Name=" & pName, 5)
        Return True
    End Function

End Module
