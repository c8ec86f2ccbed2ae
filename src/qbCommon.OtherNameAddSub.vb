' Adds one name record to QuickBooks through the shared QBFC request set and session manager,
' taking the address from an address object when one is given and otherwise from loose contact
' parameters and an address array. Control runs through the blank-name check, the option-setting
' check, building the request, DoRequests and a status check. Only a clean response raises the
' shared count and returns True. Failures come back through pOutReason and the shared error dialog
' helpers, and the module-level retB, Msg and status variables are overwritten along the way.
Imports System.Data.OleDb
Imports system.math

Imports DataTable = System.Data.DataTable
Imports DataRow = System.Data.DataRow
Imports System.Data.SqlClient
Imports Interop.QBFC16

Partial Module qbCommon

    ''' <summary>
    ''' Returns False unless the code reaches the success line, so every early Exit Try and the
    ''' Catch path leave the default False.
    ''' </summary>
    Public Function OtherNameAddSub(ByRef pName As Object,
                                    ByRef pAddObj As Object,
                                    Optional ByRef pAddrAR As Object = Nothing,
                                    Optional ByRef pPhone As String = "",
                                    Optional ByRef pPhone2 As String = "",
                                    Optional ByRef pFax As String = "",
                                    Optional ByRef pContact As String = "",
                                    Optional ByRef pContact2 As String = "",
                                    Optional ByRef pFName As String = "",
                                    Optional ByRef pMName As String = "",
                                    Optional ByRef pLName As String = "",
                                    Optional ByRef pCompany As String = "",
                                    Optional ByRef pAccntNo As String = "",
                                    Optional ByRef pEmail As String = "",
                                    Optional ByRef pNotes As String = "",
                                    Optional ByRef pOutReason As String = "") As Boolean

        Dim Address As String
        Dim i As Integer = 0

        pOutReason = ""       '1-20-2017 
        ' retB is cleared so that the later test for 2 only sees a value set during this call.
        retB = 0

        Try

            fnDebug("Other Name Add Sub Entered Name=" & pName)

            ' The session is opened before the blank-name check, so even a rejected call goes
            ' through QBOpen.
            QBOpen()

            If pName = "" Then
                pOutReason = "Name is blank"
                Exit Try
            End If

            ' Item 37 of the main settings list turns off adding these names, and the call returns
            ' False without any dialog.
            If aTransImporterM.FormMain.lstOptSettings.GetItemChecked(37) = True Then  '9-17-2012
                pOutReason = "Main settings not to add Other Names to QuickBooks Name=" & pName
                Exit Try
            End If

            ' Clearing the shared set keeps earlier requests from being sent again and lets
            ' GetAt(0) below read this request's response.
            RequestMsgSetC.ClearRequests()  '10-03-2019
            OtherNameAdd = RequestMsgSetC.AppendOtherNameAddRq                '10-03-2019

            OtherNameAdd.Name.SetValue(pName)

            'get the address

            If Not pAddObj Is Nothing AndAlso Not pAddObj.Address Is Nothing Then        '10-08-2024


                ' With an address object, each field is read into the Address buffer by QBGetVal
                ' and copied onto the request, and the contact parameters are not used.
                QBGetVal(pAddObj.Address.Addr1, Address)
                QBSetVal(OtherNameAdd.OtherNameAddress.Addr1, Address)

                QBGetVal(pAddObj.Address.Addr2, Address)
                QBSetVal(OtherNameAdd.OtherNameAddress.Addr2, Address)

                QBGetVal(pAddObj.Address.Addr3, Address)
                QBSetVal(OtherNameAdd.OtherNameAddress.Addr3, Address)

                QBGetVal(pAddObj.Address.Addr4, Address)
                QBSetVal(OtherNameAdd.OtherNameAddress.Addr4, Address)

                QBGetVal(pAddObj.Address.City, Address)
                QBSetVal(OtherNameAdd.OtherNameAddress.City, Address)

                QBGetVal(pAddObj.Address.State, Address)
                QBSetVal(OtherNameAdd.OtherNameAddress.State, Address)

                QBGetVal(pAddObj.Address.PostalCode, Address)
                QBSetVal(OtherNameAdd.OtherNameAddress.PostalCode, Address)

                QBGetVal(pAddObj.Address.Country, Address)
                QBSetVal(OtherNameAdd.OtherNameAddress.Country, Address)


            Else   '11-11-2015

                ' This branch runs only when no address object with an Address is supplied, and
                ' the contact fields come from the optional parameters.
                QBSetVal(OtherNameAdd.AccountNumber, pAccntNo)
                QBSetVal(OtherNameAdd.Contact, pContact)
                QBSetVal(OtherNameAdd.AltContact, pContact2)

                QBSetVal(OtherNameAdd.Phone, pPhone)
                QBSetVal(OtherNameAdd.AltPhone, pPhone2)

                QBSetVal(OtherNameAdd.CompanyName, pCompany)

                QBSetVal(OtherNameAdd.Email, pEmail)
                QBSetVal(OtherNameAdd.Fax, pFax)

                QBSetVal(OtherNameAdd.FirstName, pFName)
                QBSetVal(OtherNameAdd.MiddleName, pMName)
                QBSetVal(OtherNameAdd.LastName, pLName)
                QBSetVal(OtherNameAdd.Notes, pNotes)

                If Not pAddrAR Is Nothing AndAlso IsArray(pAddrAR) Then      '10-14-2015

                    i = 0
                    Address = pAddrAR(i)
                    QBSetVal(OtherNameAdd.OtherNameAddress.Addr1, Address)
                    i = i + 1
                    Address = pAddrAR(i)
                    QBSetVal(OtherNameAdd.OtherNameAddress.Addr2, Address)
                    i = i + 1
                    Address = pAddrAR(i)
                    QBSetVal(OtherNameAdd.OtherNameAddress.Addr3, Address)
                    i = i + 1
                    Address = pAddrAR(i)
                    QBSetVal(OtherNameAdd.OtherNameAddress.Addr4, Address)
                    i = i + 1
                    QBSetVal(OtherNameAdd.OtherNameAddress.City, pAddrAR(10))
                    QBSetVal(OtherNameAdd.OtherNameAddress.State, pAddrAR(11))
                    QBSetVal(OtherNameAdd.OtherNameAddress.PostalCode, pAddrAR(12))
                    QBSetVal(OtherNameAdd.OtherNameAddress.Country, pAddrAR(13))

                End If

            End If

            ' The set holds only this add request, so the response list is read at index 0.
            ResponseMsgSetC = QBSessionManager.DoRequests(RequestMsgSetC)         '10-03-2019  

            Response = ResponseMsgSetC.ResponseList.GetAt(0)
            StatusCode = Response.StatusCode
            StatusMessage = Response.StatusMessage
            StatusSeverity = Response.StatusSeverity
            Msg = "Status: Code = " & StatusCode & ", Message = " & StatusMessage & ", Severity = " & StatusSeverity & vbCrLf
            ResponseType = Response.Type.GetValue

            ' Status codes 0 and 1 count as accepted, and a code of 2 or more shows a warning and
            ' returns False.
            If StatusCode > 1 Then

                Msg = "Error Adding other name " & pName & vbCrLf & Msg
                DoErrorsNoReturnCancel(Msg, "WARNING" & vbTab & CStr(Row) & vbTab & pName & vbTab & Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, vbNo, 0, 0, 1)

                ' A retB of 2 after the dialog means the user cancelled, and the main form's label
                ' shows it.
                If retB = 2 Then      ' 10-13-2016    
                    aTransImporterM.FormMain.lblMsg.Text = "Operation Canceled (ONAS03323)"
                End If

                Exit Try

            End If

            ' Element 13 of the shared counts array counts names added successfully.
            TheCountsAR(13) += 1

            OtherNameAddSub = True

        Catch ex As Exception

            ' The error number and message are also kept in the module-level Ern and Erd.
            Ern = Err.Number
            Erd = ex.Message

            pOutReason = "Other Name Add Sub Err=" & Err.Number & " " & ex.Message

            If ex.InnerException IsNot Nothing Then
                pOutReason &= " " & ex.InnerException.Message
            End If

            If MyTesting = True Then
                Debugger.Break()
            End If

            ' The error line uses the module-level InCntWorkingOn and TheName, not pName.
            DoErrorsNoReturn(pOutReason, "ERROR" & vbTab & CStr(InCntWorkingOn) & vbTab & TheName & vbTab & pOutReason, _
                             "YES to continue, NO to terminate", MsgBoxStyle.YesNo, vbNo, 0, 0, 1)

        End Try

        ' This runs after End Try, so every path logs the result and the reason, including early
        ' exits.
        fnDebug("Other Name Add Sub Exit " & CStr(OtherNameAddSub) & " " & pOutReason)

    End Function



End Module
