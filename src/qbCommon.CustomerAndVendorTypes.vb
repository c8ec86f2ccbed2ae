' Adds and queries customer types and vendor types in QuickBooks through QBFC request and response
' message sets. Every function reuses the shared RequestMsgSetX, ResponseMsgSetX and Response.
' Each clears the request set before appending its own single request, so calls must not overlap.
' The add functions call QBOpen first and then append each returned record to a module-level
' collection that builds up across calls. The query functions send their request without calling
' QBOpen, so they rely on a session that is already open. They fill the caller's collection with
' every record returned and report success only if at least one record came back.
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.Compatibility.VB6

Partial Module qbCommon

    ''' <summary>
    ''' Holds the query request appended by CustomerTypeQuerySubNew. It is replaced on each call.
    ''' </summary>
    Public CustomerTypeQuery As Interop.QBFC16.ICustomerTypeQuery

    ''' <summary>
    ''' Holds the add request appended by VendorTypeAddSub. It is replaced on each call.
    ''' </summary>
    Public VendorTypeAdd As Interop.QBFC16.IVendorTypeAdd
    ''' <summary>
    ''' The response being handled, shared by all four functions. After any of them returns, it
    ''' still holds the last response read.
    ''' </summary>
    Public Response As Interop.QBFC16.IResponse

    ''' <summary>
    ''' Sends a single CustomerTypeAdd request named pName. Returns True unless the status check or
    ''' the error handler ends the function early. pOutReason carries the error text when a runtime
    ''' error occurs. Status failures leave pOutReason empty and put the code in retB instead.
    ''' </summary>
    Public Function CustomerTypeAddSub(ByVal pName As String,
                                     Optional ByVal pReportErr As Boolean = True,
                                     Optional ByRef pOutReason As String = "") As Boolean
        On Error GoTo SubErr

        pOutReason = ""
        fnDebug("Customer Type Add Sub Entered " & pName, 5, False, True, True, False, False, False, 2000000, 0, "")
        QBOpen("", Interop.QBFC16.ENOpenMode.omDontCare, "", False, "")

        ' RequestMsgSetX is shared, so it must be cleared here. Otherwise requests left by an
        ' earlier call would be sent again with this one.
        RequestMsgSetX.ClearRequests()
        RequestMsgSetX.Attributes.OnError = Interop.QBFC16.ENRqOnError.roeStop

        CustomerTypeAdd = RequestMsgSetX.AppendCustomerTypeAddRq()
        CustomerTypeAdd.Name.SetValue(pName)

        ResponseMsgSetX = QBSessionManager.DoRequests(RequestMsgSetX)
        ' Only one request was appended, so the response at index 0 is its result.
        Response = ResponseMsgSetX.ResponseList.GetAt(0)
        ' retB is 6 on the normal path. On a status failure it takes the status code.
        retB = 6
        Select Case Response.StatusCode
            ' Codes 0 and 530 fall through to storing the result, and so do 1 and anything below
            ' it. Only codes of 2 or more other than 530 are treated as failures.
            Case 0, 530
            Case Is > 1
                Msg = "CustomerType Add Status: " _
                & "Code = " & Response.StatusCode & ", " _
                & "Message = " & Response.StatusMessage & ", " _
                & "Severity = " & Response.StatusSeverity & vbCrLf _
                & "Rec#=" & InCnt - 1 & vbCrLf
                If pReportErr Then DoErrorsNoReturnStd(Msg, "WARNING", "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, 1, False, Nothing)
                retB = Response.StatusCode
                fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
                GoTo SubEnd
        End Select

        If Not Response Is Nothing Then
            ' The Detail of a successful add is the new record. The collection is created on first
            ' use, so successive adds keep piling up in it until something else resets it.
            CustomerTypeRet = Response.Detail
            If CustomerTypeCollection Is Nothing Then CustomerTypeCollection = New Collection
            CustomerTypeCollection.Add(CustomerTypeRet)
        End If

        CustomerTypeAddSub = True
SubEnd:
        fnDebug("Customer Type Add Sub Exit " & CStr(CustomerTypeAddSub) & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function

SubErr:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "CustomerType Add Sub Com Hdr err=" & Ern & " " & Erd & " " & WhereAT
        ' For qbErrNotInVer the error is only logged. Resume Next continues at the statement after
        ' the failing one, so the function can still return True.
        If Ern = qbErrNotInVer Then
            fnDebug(Msg & " resume next", 5, False, True, True, False, False, False, 2000000, 0, "")
            Resume Next
        End If

        ' Under MyTesting the debugger stops and Resume retries the failing statement. Otherwise
        ' the error is shown if pReportErr is set, and the function returns False.
        If MyTesting Then Stop : Resume

        ' pOutReason gets the error text, and the function returns False because the flag was
        ' never set.
        pOutReason = Msg
        If pReportErr Then DoErrorsNoReturnStd(Msg, "WARNING", "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, 1, False, Nothing)
        Resume SubEnd

    End Function
    ''' <summary>
    ''' Runs one CustomerTypeQuery and fills pColl with every record in the response. Returns True
    ''' when at least one record is found, and False when nothing matches, when the status is
    ''' non-zero, or when an error occurs.
    ''' </summary>
    Public Function CustomerTypeQuerySubNew(Optional ByVal pName As String = "",
                                        Optional ByVal pListID As String = "",
                                        Optional ByRef pActive As Interop.QBFC16.ENActiveStatus = Interop.QBFC16.ENActiveStatus.asAll,
                                        Optional ByRef pColl As Collection = Nothing,
                                        Optional ByRef pOutReason As String = "") As Boolean



        On Error GoTo SubErr

        Dim iItem As Integer, iSubItem As Int16
        retB = 0
        pOutReason = ""
        RequestMsgSetX.ClearRequests()
        RequestMsgSetX.Attributes.OnError = Interop.QBFC16.ENRqOnError.roeStop

        CustomerTypeQuery = RequestMsgSetX.AppendCustomerTypeQueryRq
        ' pActive defaults to asAll, so both active and inactive types are returned unless the
        ' caller narrows it.
        QBSetVal(CustomerTypeQuery.ORListQuery.ListFilter.ActiveStatus, pActive, False, False, False, "", True, CurrencyPurchaseFormat, "")

        ' Both filter values go through QBAddVal, even at their empty defaults.
        QBAddVal(CustomerTypeQuery.ORListQuery.ListIDList, pListID, False)
        QBAddVal(CustomerTypeQuery.ORListQuery.FullNameList, pName, False)

        ' The caller's collection is cleared before the request, so it ends up holding only this
        ' query's results.
        CollectionClear(pColl, "")

        ResponseMsgSetX = QBSessionManager.DoRequests(RequestMsgSetX)
        ResponseList = ResponseMsgSetX.ResponseList

        For iItem = 0 To ResponseList.Count - 1
            Response = ResponseList.GetAt(iItem)

            Select Case Response.StatusCode
                Case 0
                    If Not Response.Detail Is Nothing Then
                        ResponseType = Response.Type.GetValue
                        CustomerTypeRetList = Response.Detail

                        ' iSubItem is an Int16, so this loop's range is bounded by 32767. The
                        ' result flag turns True on the first record, which means an empty list
                        ' leaves the function False without any error.
                        For iSubItem = 0 To CustomerTypeRetList.Count - 1
                            CustomerTypeQuerySubNew = True
                            CustomerTypeRet = CustomerTypeRetList.GetAt(iSubItem)

                            CustomerTypeRet.Name.GetValue()
                            CustomerTypeRet.FullName.GetValue()


                            pColl.Add(CustomerTypeRet)

                        Next
                    End If
                ' On a non-zero status the status message, the request XML and the response XML
                ' are all written to the debug log. No records are added for that response.
                Case Else
                    Msg = Response.StatusMessage
                    fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
                    Msg = RequestMsgSetX.ToXMLString
                    fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
                    If Not ResponseMsgSetX Is Nothing Then
                        Msg = ResponseMsgSetX.ToXMLString
                        fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
                    Else
                        Msg = "Response Msg Set X is nothing "
                        fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
                    End If

            End Select
        Next

SubEnd:
        fnDebug("Customer Type Query Sub Exit " & CStr(CustomerTypeQuerySubNew) & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function

SubErr:

        Ern = Err.Number
        Erd = Err.Description
        Msg = "Customer Type Query Sub Err=" & Ern & " " & Erd
        ' Under MyTesting the debugger stops and Resume retries the failing statement.
        If MyTesting Then Stop : Resume

        pOutReason = Msg

        ' Error 1030 is treated as success: the function returns True without showing an error.
        ' pOutReason still holds the message.
        If Ern = 1030 Then CustomerTypeQuerySubNew = True : Resume SubEnd

        ' Unlike the add functions, this one has no pReportErr switch, so any other error is
        ' always shown.
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)

        Resume SubEnd
    End Function
    ''' <summary>
    ''' Works the same way as CustomerTypeAddSub but sends a VendorTypeAdd request. It uses the same
    ''' status rules: codes 0, 530, 1 and below continue, and codes of 2 or more fail into retB.
    ''' </summary>
    Public Function VendorTypeAddSub(ByVal pName As String,
                                    Optional ByVal pReportErr As Boolean = True,
                                    Optional ByRef pOutReason As String = "") As Boolean
        On Error GoTo SubErr
        pOutReason = ""

        fnDebug("Vendor Type Add Sub Entered " & pName, 5, False, True, True, False, False, False, 2000000, 0, "")
        QBOpen("", Interop.QBFC16.ENOpenMode.omDontCare, "", False, "")

        RequestMsgSetX.ClearRequests()
        RequestMsgSetX.Attributes.OnError = Interop.QBFC16.ENRqOnError.roeStop

        VendorTypeAdd = RequestMsgSetX.AppendVendorTypeAddRq
        VendorTypeAdd.Name.SetValue(pName)

        ResponseMsgSetX = QBSessionManager.DoRequests(RequestMsgSetX)
        ' The single appended request means index 0 holds its response.
        Response = ResponseMsgSetX.ResponseList.GetAt(0)
        retB = 6
        Select Case Response.StatusCode
            Case 0, 530
            Case Is > 1
                Msg = "VendorType Add Status: " _
                & "Code = " & Response.StatusCode & ", " _
                & "Message = " & Response.StatusMessage & ", " _
                & "Severity = " & Response.StatusSeverity & vbCrLf _
                & "Rec#=" & InCnt - 1 & vbCrLf
                If pReportErr Then DoErrorsNoReturnStd(Msg, "WARNING", "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, 1, False, Nothing)
                retB = Response.StatusCode
                fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
                GoTo SubEnd
        End Select

        If Not Response Is Nothing Then
            ' The new vendor type record is added to VendorTypeCollection, which is created on
            ' first use and keeps growing across calls.
            VendorTypeRet = Response.Detail
            If VendorTypeCollection Is Nothing Then VendorTypeCollection = New Collection
            VendorTypeCollection.Add(VendorTypeRet)
        End If

        VendorTypeAddSub = True
SubEnd:
        fnDebug("Vendor Type Add Sub Exit " & CStr(VendorTypeAddSub) & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function

SubErr:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "VendorType Add Sub Com Hdr err=" & Ern & " " & Erd & " " & WhereAT
        ' A qbErrNotInVer error is logged and skipped, and execution continues at the next
        ' statement.
        If Ern = qbErrNotInVer Then
            fnDebug(Msg & " resume next", 5, False, True, True, False, False, False, 2000000, 0, "")
            Resume Next
        End If

        If MyTesting Then Stop : Resume

        ' Any other error leaves the result False, with the message in pOutReason and shown only
        ' when pReportErr is set.
        pOutReason = Msg
        If pReportErr Then DoErrorsNoReturnStd(Msg, "WARNING", "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, 1, False, Nothing)
        Resume SubEnd

    End Function
    ''' <summary>
    ''' Works the same way as CustomerTypeQuerySubNew but for vendor types. pColl is cleared and
    ''' then filled, and the function returns True only if at least one record was found.
    ''' </summary>
    Public Function VendorTypeQuerySub(Optional ByVal pName As String = "",
                                    Optional ByVal pListID As String = "",
                                    Optional ByRef pActive As Interop.QBFC16.ENActiveStatus = Interop.QBFC16.ENActiveStatus.asAll,
                                    Optional ByRef pColl As Collection = Nothing,
                                    Optional ByRef pOutReason As String = "") As Boolean
        On Error GoTo SubErr
        Dim iItem As Integer, iSubItem As Int16
        retB = 0
        pOutReason = ""
        RequestMsgSetX.ClearRequests()
        RequestMsgSetX.Attributes.OnError = Interop.QBFC16.ENRqOnError.roeStop

        VendorTypeQuery = RequestMsgSetX.AppendVendorTypeQueryRq
        ' The active-status filter defaults to asAll, which includes inactive vendor types.
        QBSetVal(VendorTypeQuery.ORListQuery.ListFilter.ActiveStatus, pActive, False, False, False, "", True, CurrencyPurchaseFormat, "")

        QBAddVal(VendorTypeQuery.ORListQuery.ListIDList, pListID, False)
        QBAddVal(VendorTypeQuery.ORListQuery.FullNameList, pName, False)


        CollectionClear(pColl, "")

        ResponseMsgSetX = QBSessionManager.DoRequests(RequestMsgSetX)
        ResponseList = ResponseMsgSetX.ResponseList

        For iItem = 0 To ResponseList.Count - 1
            Response = ResponseList.GetAt(iItem)
            Select Case Response.StatusCode
                Case 0
                    If Not Response.Detail Is Nothing Then
                        ResponseType = Response.Type.GetValue
                        VendorTypeRetList = Response.Detail
                        ' The Int16 counter bounds this loop at 32767. The result flag is set on
                        ' the first record found.
                        For iSubItem = 0 To VendorTypeRetList.Count - 1
                            VendorTypeQuerySub = True
                            VendorTypeRet = VendorTypeRetList.GetAt(iSubItem)

                            VendorTypeRet.Name.GetValue()
                            VendorTypeRet.FullName.GetValue()


                            pColl.Add(VendorTypeRet)

                        Next
                    End If
                ' A failing status logs the message and both XML sets, and adds nothing to pColl.
                Case Else
                    Msg = Response.StatusMessage
                    fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
                    Msg = RequestMsgSetX.ToXMLString
                    fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
                    If Not ResponseMsgSetX Is Nothing Then
                        Msg = ResponseMsgSetX.ToXMLString
                        fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
                    Else
                        Msg = "Response Msg Set X is nothing "
                        fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
                    End If

            End Select
        Next

SubEnd:
        fnDebug("Vendor Type Query Sub Exit " & CStr(VendorTypeQuerySub) & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function

SubErr:

        Ern = Err.Number
        Erd = Err.Description
        Msg = "Vendor Type Query Sub Err=" & Ern & " " & Erd
        If MyTesting Then Stop : Resume

        pOutReason = Msg

        ' As in the customer query, error 1030 returns True with no error shown.
        If Ern = 1030 Then VendorTypeQuerySub = True : Resume SubEnd

        ' Every other error is shown to the user, and the function returns whatever result flag it
        ' had already set.
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)

        Resume SubEnd
    End Function
End Module
