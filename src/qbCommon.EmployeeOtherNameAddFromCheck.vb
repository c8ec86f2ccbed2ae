Option Strict Off
Option Explicit On
Imports DialogResult = System.Windows.Forms.DialogResult
Imports Interop.QBFC16
Partial Module qbCommon
    'These are Employee Global variables------------------------------------------------------
    'so we can use them anywhere in the process without passing them around
    'We have to use the next 4 for checks to clear the payee error
    ''' -------------------------------------------------------------------------
    ''' <summary>Employe Add From Check</summary>
    ''' <param name="pName">Name to add</param>
    ''' <param name="pFName">First Name</param>
    ''' <param name="pLName">Last Name</param>
    ''' <param name="pMName">Middle Name</param>
    ''' <param name="pAddrAR">Address Array Check</param>
    ''' <param name="pOutReason">Out Reason for failure</param>
    Public Function EmployeeAddFromCheckSub(ByRef pName As String, Optional ByRef pFName As String = "", Optional ByRef pLName As String = "", Optional ByRef pMName As String = "", Optional ByRef pAddrAR As Object = Nothing, Optional ByRef pOutReason As String = "") As Boolean
        'Set defaults for certain
        Dim ShortLine As String
        On Error GoTo ERRORHERE
        pOutReason = ""
        Dim EmployeeAddX As Interop.QBFC16.IEmployeeAdd
        Dim x As String
        x = "Employee Name Add From Check Sub Entered "
        fnDebug(x, 5, False, True, True, False, False, False, 2000000, 0, "")
        'Set up the query to QB
BACKFROMERROR:
        QBOpen("", ENOpenMode.omDontCare, "", False, "")
NOERROR:
        ' A blank name returns False with a reason before any request is built, but the session is
        ' already opened above.
        If pName = "" Then
            pOutReason = "Name is blank"
            GoTo EndEarly
        End If
        ' The shared request set is cleared so it carries only this add, which is why GetAt(0)
        ' below is its response.
        RequestMsgSetC.ClearRequests()
        EmployeeAddX = RequestMsgSetC.AppendEmployeeAddRq()
        EmployeeAddX.PrintAs.SetValue(pName)
        ' The split is used when either part is missing; a middle name is only sent when both
        ' first and last are given.
        If pFName = "" Or pLName = "" Then
            'actually we know the name is individual but we just don't have the name split out
            ShortLine = Replace(Replace(Replace(pName, "    ", " "), "   ", " "), "  ", " ")
            sAR = Split(ShortLine, ",")
            sarCnt = UBound(sAR)
            sAR2 = Split(ShortLine, " ")
            sar2Cnt = UBound(sAR2)
            ' A comma means "Last,First": the piece after the last comma is the first name and the
            ' piece before the first comma is the last name, so "Doe,Jane" gives Jane Doe and any
            ' middle pieces in "A,B,C" are dropped.
            If sarCnt > 0 Then
                EmployeeAddX.FirstName.SetValue(Trim(sAR(sarCnt)))
                EmployeeAddX.LastName.SetValue(Trim(sAR(0)))
            Else
                ' With no comma the first word is the first name and the rest is the last name, so
                ' "John Q Smith" gives John / "Q Smith"; a single word leaves the last name empty.
                EmployeeAddX.FirstName.SetValue(sAR2(0))
                sAR2(0) = ""
                ' Blanking element 0 leaves a leading space after Join, which Trim removes.
                ShortLine = Trim(Join(sAR2, " "))
                EmployeeAddX.LastName.SetValue(ShortLine)
            End If
        Else
            QBSetVal(EmployeeAddX.FirstName, pFName, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(EmployeeAddX.LastName, pLName, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(EmployeeAddX.MiddleName, pMName, False, False, False, "", True, CurrencyPurchaseFormat, "")
        End If
        'We could get Employee addr lines from Address or AddressBlck - -- we don't have those only addr1 - addr3
        'there might not be a ShipAddress -- we'll always have addr1
        If CheckAdd.Address IsNot Nothing Then
            '~Addr1
            QBGetVal(CheckAdd.Address.Addr1, ShortLine, False, False, False)
            ' The address comes from the module-level CheckAdd, so CheckAdd must hold the cheque
            ' being imported before this is called.
            QBSetVal(EmployeeAddX.EmployeeAddress.Addr1, ShortLine, False, False, False, "", True, CurrencyPurchaseFormat, "")
            '~Addr2
            QBGetVal(CheckAdd.Address.Addr2, ShortLine, False, False, False)
            QBSetVal(EmployeeAddX.EmployeeAddress.Addr2, ShortLine, False, False, False, "", True, CurrencyPurchaseFormat, "")
            '~Addr3
            QBGetVal(CheckAdd.Address.Addr3, ShortLine, False, False, False)
            QBSetVal(EmployeeAddX.EmployeeAddress.Addr3, ShortLine, False, False, False, "", True, CurrencyPurchaseFormat, "")
            '~Addr4
            QBGetVal(CheckAdd.Address.Addr4, ShortLine, False, False, False)
            QBSetVal(EmployeeAddX.EmployeeAddress.Addr4, ShortLine, False, False, False, "", True, CurrencyPurchaseFormat, "")

            QBGetVal(CheckAdd.Address.City, ShortLine, False, False, False)
            QBSetVal(EmployeeAddX.EmployeeAddress.City, ShortLine, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBGetVal(CheckAdd.Address.State, ShortLine, False, False, False)
            QBSetVal(EmployeeAddX.EmployeeAddress.State, ShortLine, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBGetVal(CheckAdd.Address.PostalCode, ShortLine, False, False, False)
            QBSetVal(EmployeeAddX.EmployeeAddress.PostalCode, ShortLine, False, False, False, "", True, CurrencyPurchaseFormat, "")
            '~Country
            QBGetVal(CheckAdd.Address.Country, ShortLine, False, False, False)
            QBSetVal(EmployeeAddX.EmployeeAddress.Country, ShortLine, False, False, False, "", True, CurrencyPurchaseFormat, "")
        End If
        '=======================================================v=========================================
        '                                        ADD IT
        '=========================================================================^=========================
        ResponseMsgSetC = QBSessionManager.DoRequests(RequestMsgSetC)
        'Get a response
        Response = ResponseMsgSetC.ResponseList.GetAt(0)
        'Retrieve the status code

        StatusCode = Response.StatusCode
        'Retrieve the status message
        StatusMessage = Response.StatusMessage
        'Retrieve the status severity and show status
        StatusSeverity = Response.StatusSeverity
        ' ERRORHERE appends Msg to its cancel text, so Msg holds the status built here or by an
        ' earlier call.
        Msg = "Status: " + "Code = " & StatusCode & ", Message = " & StatusMessage & ", Severity = " & StatusSeverity & vbNewLine
        '-------------------------------------------
        ResponseType = Response.Type.GetValue()
        ' Only a code above 1 with severity "Error" counts as a failure; any other response is
        ' counted as an add and its Detail is read as an IEmployeeRet.
        If StatusCode > 1 And StatusSeverity = "Error" Then
            pOutReason = "Error Adding Employee name " & pName & vbCrLf & StatusCode
            Dim TMsg As String = CStr(StatusCode)
            Dim LMsg As String = "WARNING" & vbTab & Row & vbTab & pName & vbTab & CStr(StatusCode)
            x = "YES to continue, NO to terminate, Cancel to cancel operation"
            DoErrorsNoReturnCancel(TMsg, LMsg, x, MsgBoxStyle.YesNo, 7, False, False, True, Nothing)
            StatusCode = CInt(TMsg)
            ' Cancel only changes the label; the function still returns False either way.
            If retB = vbCancel Then
                FormMain.lblMsg.Text = "Operation Canceled (ONAS03323)"
            End If
        Else
            ' Slot 14 of TheCountsAR counts employee adds; slot 13 counts other-name adds.
            TheCountsAR(14) += 1 'Employee adds
            ' Kept in the module variable so callers can read the new employee after a True
            ' return.
            EmployeeRet = CType(Response.Detail, Interop.QBFC16.IEmployeeRet)
            EmployeeAddFromCheckSub = True
        End If
EndEarly:
        x = "Employee Add From Check Sub Exit " & EmployeeAddFromCheckSub & " " & pOutReason & " Name=" & pName
        fnDebug(x, 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function
ERRORHERE:
        Ern = Err.Number : Erd = Err.Description : pOutReason = "Employee Add From Check Sub Err=" & Ern & " " & Erd & " " & WhereAT
        ' Under MyTesting, Stop breaks into the debugger and Resume retries the line that failed.
        If MyTesting = True Then Stop : Resume
        DoErrorsNoReturnCancel(pOutReason, "ERROR" & pOutReason, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, Nothing)
        If retB = vbCancel Then
            FormMain.lblMsg.Text = "Cancelled (EAS004193) " & Msg
        End If
        ' Resuming at EndEarly clears the error and still writes the exit debug line; the result
        ' stays False.
        Resume EndEarly
    End Function
    ''' <summary>Other Name Add From Check</summary>
    ''' <param name="pName">Name to add</param>
    ''' <param name="pAddrAR">Object Address to get date from blank nor given</param>
    Public Function OtherNameAddFromCheckSub(ByRef pName As Object, Optional ByRef pAddrAR As Object = Nothing) As Boolean
        'Set defaults for certain
        Dim ShortLine As String
        On Error GoTo ERRORHERE
        Dim x As String
        x = "Other Name Add Sub Entered "
        fnDebug(x, 5, False, True, True, False, False, False, 2000000, 0, "")
        'Set up the query to QB
        QBOpen("", ENOpenMode.omDontCare, "", False, "")
        ' A blank name returns False with no message, after the session is opened.
        If pName = "" Then
            Exit Function
        End If
        RequestMsgSetC.ClearRequests()
        OtherNameAdd = RequestMsgSetC.AppendOtherNameAddRq()
        ' pName is an Object here, so it is converted to text before being set.
        OtherNameAdd.Name.SetValue(CStr(pName))
        'We could get Customer addr lines from Address or AddressBlck - -- we don't have those only addr1 - addr3
        'there might not be a ShipAddress -- we'll always have addr1
        If CheckAdd.Address IsNot Nothing Then
            '~Addr1
            QBGetVal(CheckAdd.Address.Addr1, ShortLine, False, False, False)
            QBSetVal(OtherNameAdd.OtherNameAddress.Addr1, ShortLine, False, False, False, "", True, CurrencyPurchaseFormat, "")
            '~Addr2
            QBGetVal(CheckAdd.Address.Addr2, ShortLine, False, False, False)
            QBSetVal(OtherNameAdd.OtherNameAddress.Addr2, ShortLine, False, False, False, "", True, CurrencyPurchaseFormat, "")
            '~Addr3
            QBGetVal(CheckAdd.Address.Addr3, ShortLine, False, False, False)
            QBSetVal(OtherNameAdd.OtherNameAddress.Addr3, ShortLine, False, False, False, "", True, CurrencyPurchaseFormat, "")
            '~Addr4
            QBGetVal(CheckAdd.Address.Addr4, ShortLine, False, False, False)
            QBSetVal(OtherNameAdd.OtherNameAddress.Addr4, ShortLine, False, False, False, "", True, CurrencyPurchaseFormat, "")
            '~Addr5 not allowed
            QBGetVal(CheckAdd.Address.City, ShortLine, False, False, False)
            QBSetVal(OtherNameAdd.OtherNameAddress.City, ShortLine, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBGetVal(CheckAdd.Address.State, ShortLine, False, False, False)
            QBSetVal(OtherNameAdd.OtherNameAddress.State, ShortLine, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBGetVal(CheckAdd.Address.PostalCode, ShortLine, False, False, False)
            QBSetVal(OtherNameAdd.OtherNameAddress.PostalCode, ShortLine, False, False, False, "", True, CurrencyPurchaseFormat, "")
            '~Country
            QBGetVal(CheckAdd.Address.Country, ShortLine, False, False, False)
            QBSetVal(OtherNameAdd.OtherNameAddress.Country, ShortLine, False, False, False, "", True, CurrencyPurchaseFormat, "")
        End If
        '=======================================================v=========================================
        '                                        ADD IT
        '=========================================================================^=========================
        ResponseMsgSetC = QBSessionManager.DoRequests(RequestMsgSetC)
        'Get a response
        Response = ResponseMsgSetC.ResponseList.GetAt(0)
        'Retrieve the status code

        StatusCode = Response.StatusCode
        'Retrieve the status message
        StatusMessage = Response.StatusMessage
        'Retrieve the status severity and show status
        StatusSeverity = Response.StatusSeverity
        Msg = "Status: " + "Code = " & StatusCode & ", Message = " & StatusMessage & ", Severity = " & StatusSeverity & vbNewLine
        '-------------------------------------------
        ResponseType = Response.Type.GetValue()
        ' Unlike the employee add, any code above 1 is treated as an error whatever the severity.
        If StatusCode > 1 Then
            Msg = "Error Adding other name " & pName & vbCrLf & Msg
            DoErrorsNoReturnCancel(Msg, "WARNING" & vbTab & Row & vbTab & pName & vbTab & Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, Nothing)
            If retB = vbCancel Then
                FormMain.lblMsg.Text = "Operation Canceled (ONAS03323)"
                ' Both Cancel and the other answers leave the function returning False.
                Exit Function
            End If
        Else
            ' Slot 13 of TheCountsAR counts other-name adds.
            TheCountsAR(13) += 1
            ' Kept in the module variable so callers can read the new name after a True return.
            OtherNameRet = CType(Response.Detail, Interop.QBFC16.IOtherNameRet)
            OtherNameAddFromCheckSub = True
        End If
        Exit Function

ERRORHERE:
        Ern = Err.Number : Erd = Err.Description : Msg = "Other Name Add From Check Sub Err=" & Ern & " " & Erd & " " & WhereAT
        If MyTesting = True Then Stop : Resume
        ' This handler does not resume, so the function ends here and returns False.
        DoErrorsNoReturn(Msg, "CRITICAL", "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
    End Function


End Module
