' Adds a customer to QuickBooks through a QBFC request set, building it from a colon-separated
' full name and the current check's address, and sends an unknown name to the add routine chosen
' in the settings form. CustomerAddFromCheckSub first makes sure the parent path exists, calling
' itself recursively to add a missing parent. It then sends the add request, retries once with a
' "-C" suffix when the name is already in use, and on a further duplicate falls back to querying
' the existing record. Results travel through shared module state (Response, CustomerRet, ListID,
' EditSequence, StatusCode, Msg) as well as the ByRef out parameters. AddTheName picks the list
' type from the settings options, calls the matching add routine and counts successes in
' TheCountsAR.
Option Strict Off
Option Explicit On

Imports Microsoft.Office.Interop
Imports System.Management
Imports Interop

Partial Module qbCommon
    '*** declarations section ***********************************************


    Public Function CustomerAddFromCheckSub(ByVal pName As String, Optional ByVal pParent As String = "", Optional ByRef pOutNewName As String = Nothing, Optional ByRef pOutListID As String = Nothing, Optional ByRef pOutReason As String = "") As Boolean
        Dim mName As String
        Dim mFullName As String
        Dim mName1stLevel As String
        Dim i As Integer
        i = 0
        ' ModName is copied into WhereAT, and the L6 handler checks WhereAT to decide how to
        ' recover from a runtime error.
        ModName = "Customer Add Sub Com Hdr"
        pOutListID = ""
        pOutReason = ""
        Dim mNameSaved As String
        Dim Names() As String
        Dim mParent As String
        Dim mNameWasTooLong As Boolean = False
        Dim DidName As Integer
        If Not IsNothing(pOutListID) Then
            pOutListID = ""
        End If
        WhereAT = ModName
        QBOpen()

        ' incQuery is Static, so it is shared by the recursive calls and counts how deep they are
        ' nested. Each level uses slot incQuery-1 of aNames to receive the possibly renamed name
        ' of its parent. The counter is lowered again at ExitLblCustAddSub.
        Static incQuery As Int16
        Static aNames(10) As String

        With FormMain
        End With

        fnDebug("Customer Add Sub Com Hdr Entered Name/parent=" & pName & "/" & pParent)
        mParent = ""
        mName = pName
        mFullName = mName
        Names = Split(mFullName, ":")
        iFlds = UBound(Names)
        ' When the split yields no element, the row is reported as blank and the function returns
        ' False. It leaves before incQuery is raised, so the counter stays balanced.
        If iFlds < 0 Then
            Msg = "Blank row # " & InCnt
            DoErrorsNoReturn(Msg, "WARNING" & vbTab & InCnt & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, , , True)
            Exit Function
        Else
            mName1stLevel = Names(iFlds)

            incQuery += 1
            ' A colon means there is a parent part. The loop scans backward to the last colon. For
            ' example, "A:B:Smith" (length 9) stops at i=4, giving mParent = Left(...,3) = "A:B"
            ' and mName1stLevel = "Smith".
            If iFlds > 0 Then 'Must have :, name includes parent part
                i = Len(mFullName)
                Do Until i < 1
                    If Mid(mFullName, i, 1) = ":" Then
                        Exit Do
                    End If
                    i = i - 1
                Loop
                mParent = Left(mFullName, i - 1)
                ' If the parent path is not found, it is added by calling this function with that
                ' path alone. That call recurses again for each missing ancestor. If adding the
                ' parent fails, the function leaves with False.
                If CustomerQuerySub(Nothing, mParent, , Nothing, Nothing, Nothing, Nothing) = False Then
                    '   No need to add parent here, AddTheName add RTNs try again.
                    fnDebug("Customer add sub com hdr, Adding parent=" & mParent)
                    aNames(incQuery - 1) = ""
                    If CustomerAddFromCheckSub(mParent, "", pOutNewName:=aNames(incQuery - 1)) Then
                        If aNames(incQuery - 1) = "" Then
                            mName = Trim(Names(incQuery - 1))
                        Else
                            ' When the parent was stored under a "-C" name, the child is attached
                            ' to that renamed full name instead.
                            mName = aNames(incQuery - 1)
                            If mParent <> "" Then
                                mParent = aNames(incQuery - 1)
                            End If
                        End If
                        i = i
                    Else
                        GoTo ExitLblCustAddSub
                    End If
                Else
                    fnDebug("Customer add sub com hdr, parent found=" & mParent)
                End If
            ElseIf iFlds = 0 Then
                mParent = ""
                mName = Trim(Names(iFlds))
            End If
            ' The leaf segment always becomes the request's Name and overrides what the branches
            ' above set. Only mParent carries on from them.
            mName = mName1stLevel


            RequestMsgSetC.ClearRequests()
            RequestMsgSetC.Attributes.OnError = QBFC16.ENRqOnError.roeStop
            ' From here on, runtime errors jump to L6.
            On Error GoTo L6
            fnDebug("Customer Add Sub Com Hdr Name/parent=" & pName & "/" & mParent)
            CustomerAdd = RequestMsgSetC.AppendCustomerAddRq()

            QBSetVal(CustomerAdd.Name, mName)

            QBSetVal(CustomerAdd.ParentRef.FullName, mParent)
            ' With no parent, this yields a leading colon, for example ":Smith".
            ReturnedFullName = mParent & ":" & mName

            ' The bill address is copied field by field from the check's address, but only when
            ' the check has one. mFullName serves as scratch space.
            If Not IsNothing(CheckAdd.Address) Then
                QBGetVal(CheckAdd.Address.Addr1, mFullName)
                QBSetVal(CustomerAdd.BillAddress.Addr1, mFullName)

                QBGetVal(CheckAdd.Address.Addr2, mFullName)
                QBSetVal(CustomerAdd.BillAddress.Addr2, mFullName)

                QBGetVal(CheckAdd.Address.Addr3, mFullName)
                QBSetVal(CustomerAdd.BillAddress.Addr3, mFullName)

                QBGetVal(CheckAdd.Address.Addr4, mFullName)
                QBSetVal(CustomerAdd.BillAddress.Addr4, mFullName)

                QBGetVal(CheckAdd.Address.City, mFullName)
                QBSetVal(CustomerAdd.BillAddress.City, mFullName)

                QBGetVal(CheckAdd.Address.State, mFullName)
                QBSetVal(CustomerAdd.BillAddress.State, mFullName)

                QBGetVal(CheckAdd.Address.PostalCode, mFullName)
                QBSetVal(CustomerAdd.BillAddress.PostalCode, mFullName)

                QBGetVal(CheckAdd.Address.Country, mFullName)
                QBSetVal(CustomerAdd.BillAddress.Country, mFullName)
            End If

            GetIfThereEither(mFullName, 87)
            QBSetVal(CustomerAdd.ResaleNumber, mFullName)

            ListID = ""
            ' The loop ends in one of three ways: success jumps to L1, an error other than a
            ' duplicate jumps to L0, and a duplicate that cannot be retried leaves through Exit
            ' Do.
            Do
                ResponseMsgSetC = (QBSessionManager).DoRequests(RequestMsgSetC)
                Response = ResponseMsgSetC.ResponseList.GetAt(0)
                Msg = "Status: Code = " & CStr(Response.StatusCode) & ", Message = " & Response.StatusMessage & ", Severity = " & Response.StatusSeverity & ", Rec#=" & InCnt & vbNewLine
                StatusCode = Response.StatusCode
                StatusMessage = Response.StatusMessage
                CustomerRet = Response.Detail

                fnDebug("Customer Add Sub Com Hdr Completed " & StatusCode & " " & StatusMessage)

                ' A status code above 1 is treated as an error. Codes 0 and 1 count as success.
                If Response.StatusCode > 1 Then
                    fnDebug(Msg)
                    fnDebug("ResponseXML " & ResponseMsgSetC.ToXMLString())
                    fnDebug("RequestXML " & RequestMsgSetC.ToXMLString())
                    retB = 6
                    ' On the first duplicate-name error the name gets "-C" and the request is sent
                    ' again. For example, "Smith" under "A" is reported as "A:Smith-C". A second
                    ' duplicate, or DidName not 0, leaves the loop and looks up the existing
                    ' record instead.
                    If StatusCode = qbErrAlreadyInList And InStr(UCase(StatusMessage), "ALREADY IN") > 0 Then
                        mName = CustomerAdd.Name.GetValue
                        fnDebug("Customer Add Sub Com Hdr Already in Use mName=" & mName)
                        If DidName = 0 And mNameWasTooLong = False Then
                            mNameWasTooLong = True
                            mName = mName & "-C"
                            mNameSaved = mName
                            If mParent <> "" Then
                                mNameSaved = mParent & ":" & mName
                            End If
                            If IsNothing(pOutNewName) = False Then
                                pOutNewName = mNameSaved
                            End If
                            ' ListID was cleared before the loop, so this writes an empty string.
                            ' The real ID is set at L1 after a successful retry.
                            If IsNothing(pOutListID) = False Then
                                pOutListID = ListID
                            End If
                            CustomerAdd.Name.SetValue(mName)
                        Else
                            Exit Do
                        End If
                    Else
                        GoTo L0
                    End If
                Else
                    GoTo L1
                End If
            Loop
            ' Reached only after a duplicate that cannot be retried. The full name is rebuilt from
            ' the request's parent and the current name so that the existing record can be looked
            ' up.
            If Not IsNothing(CustomerAdd.ParentRef) Then
                QBGetValFN(CustomerAdd.ParentRef, mParent, False)
                fnDebug("Customer Add Sub Com Hdr Already in Use ParentName=" & mParent)
            End If
            If Len(mParent) > 0 Then
                mFullName = mParent & ":" & mName
            End If
        End If
        fnDebug("Customer Add Sub Com Doing Query for s=" & mFullName)
        '###### By Name
        If CustomerQuerySub(Nothing, mFullName, , Nothing, Nothing, Nothing, Nothing) = False Then
            Msg = "Customer could not be added - Customer add sub ComHdr Query not found rec=" & InCnt & " cust=" & mFullName & vbNewLine
            fnDebug(RequestMsgSetC.ToXMLString)
            fnDebug(ResponseMsgSetC.ToXMLString)
            DoErrorsNoReturn(Msg, "ERROR" & vbTab & InCnt & vbTab & mFullName & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, , , True)
            GoTo ExitLblCustAddSub
        End If
        ' ListID and EditSequence are read twice: first from CustomerRet, then from the first
        ' element of Response.Detail treated as a list. The second read is the one kept.
        ListID = CustomerRet.ListID.GetValue
        EditSequence = CustomerRet.EditSequence.GetValue
        CustomerRetList = Response.Detail
        CustomerRet = CustomerRetList.GetAt(0)
        CustomerAddFromCheckSub = True
        ListID = CustomerRet.ListID.GetValue
        EditSequence = CustomerRet.EditSequence.GetValue
        GoTo L3

' L0 handles errors that are not retryable duplicates. The severity label comes from ErrorToString
' and becomes WARNING when the message says "already in". The result stays False.
L0:
        Msg = "Customer " & pName & vbNewLine & Msg
        mFullName = ErrorToString()
        If InStr(UCase(StatusMessage), "ALREADY IN") > 0 Then
            mFullName = "WARNING"
        End If
        DoErrorsNoReturn(Msg, mFullName & vbTab & pName & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, , , True)
        GoTo L3
' The new record is returned through pOutListID and added to CustomerCollection, and counter 6 is
' raised.
L1:         'Success
        CustomerAddFromCheckSub = True
        WhereAT = "Customer Collection"
        CustomerRet = Response.Detail
        If IsNothing(pOutListID) = False Then
            pOutListID = CustomerRet.ListID.GetValue
        End If
        ' Errors from the collection add are ignored here, so the counter is still raised for a
        ' record that is already in the collection.
        On Error Resume Next 'next added 11/17/13 due to error if dup cust, hopefully won't have list chg col anyway
        CustomerCollection.Add(CustomerRet)
        TheCountsAR(6) = TheCountsAR(6) + 1
        On Error GoTo L6
L2:
        WhereAT = "After Customer Collection"
L3:
        ' The ListID is read from CustomerRet only when no earlier step set it and a record was
        ' returned.
        If Len(ListID) = 0 AndAlso Not IsNothing(CustomerRet) Then
            ListID = CustomerRet.ListID.GetValue
            EditSequence = CustomerRet.EditSequence.GetValue
        End If
        If IsNothing(pOutNewName) = False AndAlso mNameWasTooLong Then
            pOutNewName = mNameSaved
        End If
ExitLblCustAddSub:
        ' Every path that raised incQuery passes through here, including the failed parent add and
        ' the L6 handler.
        incQuery -= 1
        fnDebug("Customer Add From Check Sub Exit " & CustomerAddFromCheckSub & " " & pOutReason & " Name=" & pName)
        Exit Function
L6:
        Ern = Err.Number
        Erd = Err.Description
        pOutReason = "Customer Add Sub iif err=" & Ern & " " & Erd
        ' In testing mode the handler stops in the debugger and then retries the failing
        ' statement.
        If MyTesting Then Stop : Resume
        If Ern = 438 Then Resume Next
        fnDebug(Msg)
        ' An error raised while WhereAT is "Customer Collection" (set at L1) clears the collection
        ' and reloads it from Response.Detail. Execution then resumes at L2, which skips the
        ' counter update.
        If WhereAT = "Customer Collection" Then
            CollectionClear(CustomerCollection)
            CustomerCollection.Add(Response.Detail)
            On Error GoTo 0 : Resume L2
        End If
        ' A qbErrNotInVer error skips the failing statement and continues.
        If Err.Number = qbErrNotInVer Then
            Resume Next
        End If
        'Not really a critical error, rather a msg to the user
        DoErrorsNoReturnCancelStop(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & vbTab & pOutReason, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, , , True)

        ' All other errors are reported, and the function leaves through the exit label so
        ' incQuery stays balanced. pOutReason carries the error number and text.
        Resume ExitLblCustAddSub
    End Function
    ''' <summary>
    ''' Tries to create pName in the list type selected in FormSettings and returns whether that
    ''' routine succeeded.
    ''' </summary>
    Public Function AddTheName(ByRef pName As String, ByRef pAddObj As Object, Optional ByRef pOutReason As String = "") As Boolean
        fnDebug("Add The Name Entered " & pName)
        pOutReason = ""
        ' When optAddIfErrNone is checked, nothing is attempted and the result is False with an
        ' empty pOutReason.
        If Not FormSettings.optAddIfErrNone.Checked Then
            If FormSettings.optAddIfErrOther.Checked Then
                AddTheName = OtherNameAddSub(pName, pAddObj)
                If AddTheName Then TheCountsAR(13) = TheCountsAR(13) + 1
            ElseIf FormSettings.optAddIfErrVendor.Checked Then
                AddTheName = VendorAddSub(pName, pAddObj, , , , , , , , , , , , , , , , , , , , , , , , , , , , True)
                If AddTheName Then TheCountsAR(11) = TheCountsAR(11) + 1
            ElseIf FormSettings.optAddIfErrEmployee.Checked Then
                AddTheName = EmployeeAddSub(pName, pAddObj)
                If AddTheName Then TheCountsAR(14) = TheCountsAR(14) + 1
            ElseIf FormSettings.optAddIfErrCustomer.Checked Then  'Looks like cust add is cust add from check, by name not by full name
                ' Unlike the other branches, a successful customer add raises no TheCountsAR
                ' counter here.
                AddTheName = CustomerAddSub(pName, , , , , , , , , , , , , , , , , , , , , , , , , , , , , , , , pAddObj)
            Else
                ' When no option is checked, the result stays False and the reason names the
                ' unhandled name.
                pOutReason = "Add The Name unknown type " & pName
            End If
        End If
        fnDebug("Add The Name Exit " & AddTheName & " " & pOutReason)
    End Function
End Module
