' Builds and sends QuickBooks QBFC requests for one module. It reads the description, rate, cost
' and class of a named item back from a transaction add request that has already been built, adds
' payment and ship methods, and adds, modifies or deletes custom data-extension values on list
' records. The functions share module-level state: message sets, Response, retB, msg, StatusCode
' and output strings such as PriceStr and CostStr. Each sending function calls QBOpen and clears
' its message set before appending its single request. The data-ext add and modify functions can
' each fall back on the other, and both put Response back as it was on entry.
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.VisualBasic.Compatibility
Imports QBFC16Lib
Imports DialogX
Imports Scripting

Imports System.IntPtr
Imports System.Threading
Imports System.Windows.Forms
Imports System.Management
Imports Renci.SshNet.Sftp
Imports Renci.SshNet
Imports Renci.SshNet.Common

Partial Module qbCommon
    ''' <summary>
    ''' Scans the line list of the first request in pRequestMsgSet for the line whose ItemRef full
    ''' name matches pItem, ignoring case, and copies that line's fields into the shared Desc,
    ''' PriceStr, CostStr and ClassName. It returns True once the scan ends, match or not. It
    ''' returns False for an unknown type, an inventory adjustment, a line of no known kind, or an
    ''' error sent to Err1.
    ''' </summary>
    Function GetItemData4Name(pItem As String, ByRef pRequestMsgSet As IMsgSetRequest, ByRef pResponse As IResponse) As Boolean
        Dim c As Integer = 0
        Dim TypeAsStr As String = ""
        On Error GoTo Err1
        ' These are cleared so that a caller sees empty strings when no line matches.
        PriceStr = ""
        CostStr = ""
        LineAmtStr = ""
        TypeAsStr = pResponse.Type.GetAsString()

        Dim ORLinesList As Object
        Dim detailL As Object
        Dim RequestDetail As Object = pRequestMsgSet.RequestList.GetAt(0).Detail
        ' The branches test leading characters, so their order matters: "BillP" must come before
        ' "Bill", and the single letters "E" and "P" accept any type that starts with them. For
        ' example, "SalesOrderAddRs" fails the first two tests and "SalesR", then matches
        ' "SalesO".
        If TypeAsStr.StartsWith("Invoice") Then
            Dim detail2 As IInvoiceAdd = pRequestMsgSet.RequestList.GetAt(0).Detail
            Dim detail3 As IORInvoiceLineAddList = RequestDetail.ORInvoiceLineAddList
            ORLinesList = RequestDetail.ORInvoiceLineAddList
        ElseIf Left(TypeAsStr, 1) = "E" Then  'Estimate
            ORLinesList = RequestDetail.OREstimateLineAddList
        ElseIf Left(TypeAsStr, 6) = "SalesR" Then 'SalesReceipt  (Must check bEFORE IR because SalesR is First Part Of "SalesReceipt"
            ORLinesList = RequestDetail.ORSalesReceiptLineAddList
        ElseIf Left(TypeAsStr, 6) = "SalesO" Then 'SalesOrder
            ORLinesList = RequestDetail.ORSalesOrderLineAddList
        ElseIf Left(TypeAsStr, 1) = "P" Then 'PurchaseOrder
            ORLinesList = RequestDetail.ORPurchaseOrderLineAddList
        ElseIf Left(TypeAsStr, 5) = "BillP" Then 'BillPaymentCheck
            ORLinesList = RequestDetail.ORItemLineAddList
        ElseIf Left(TypeAsStr, 4) = "Bill" Then 'Bill
            ORLinesList = RequestDetail.ORItemLineAddList
        ElseIf Left(TypeAsStr, 5) = "ItemR" Then 'Item Receipt
            ORLinesList = RequestDetail.ORItemLineAddList
        ElseIf Left(TypeAsStr, 5) = "Check" Then 'Cash Purchase Check
            ORLinesList = RequestDetail.ORItemLineAddList
        ElseIf TypeAsStr.StartsWith("InventoryAd") Then 'Item Adjustment - Does not have an Item
            Dim detail21 As IInventoryAdjustmentAdd = pRequestMsgSet.RequestList.GetAt(0).Detail
            Exit Function
        Else
            c = c
            msg = "Invalid Type in Get Item data 4 Name" & TypeAsStr
            fnDebug(msg)
            Exit Function
        End If
        c = ORLinesList.count
        Dim I As Short
        For I = 0 To ORLinesList.count - 1
            detailL = ORLinesList.GetAt(I)

            Dim detailA As Object = Nothing

            ' Each line is an OR wrapper, so only the property for its own line kind holds an
            ' object. Resume Next lets the other probes fail silently, and the first non-Nothing
            ' result wins.
            On Error Resume Next 'get rid of constantly poping up empty type
            If detailA Is Nothing Then
                detailA = detailL.InvoiceLineAdd
            End If
            If detailA Is Nothing Then
                detailA = detailL.SalesOrderLineAdd
            End If
            If detailA Is Nothing Then
                detailA = detailL.SalesReceiptLineAdd
            End If
            If detailA Is Nothing Then
                detailA = detailL.EstimateLineAdd
            End If
            If detailA Is Nothing Then
                detailA = detailL.PurchaseOrderLineAdd
            End If
            If detailA Is Nothing Then
                detailA = detailL.ItemLineAdd
            End If
            ' A line of no known kind ends the whole scan with False, even if a later line would
            ' have matched.
            If detailA Is Nothing Then
                Return False
            End If
            ' Restores the normal handler so that errors while reading fields go to Err1.
            On Error GoTo Err1

            ' TypeAsStr is reused here to hold this line's item name, because the response type is
            ' no longer needed once the list has been chosen.
            QBGetValFN(detailA.ItemRef, TypeAsStr, False)

            Dim TheItem As String = UCase(pItem)
            If UCase(TypeAsStr) = TheItem Then
                c = c
                QBGetVal(detailA.Desc, Desc)
                QBGetVal(detailA.OrRatePriceLevel.Rate, PriceStr)
                QBGetVal(detailA.Cost, CostStr)
                QBGetValFN(detailA.ClassRef, ClassName, False)

                ' Only the first matching line is used, so later lines for the same item are
                ' ignored.
                Exit For
            End If
        Next

        c = c

        Return True
Err1:
        Ern = Err.Number
        Erd = Err.Description
        msg = "Get Item Data 4 Name Err=" & Ern & " " & Erd
        ' Error 438 means the object does not support the property, as when a line kind lacks
        ' OrRatePriceLevel or Cost. Resume Next skips just that field, so the remaining fields are
        ' still read.
        If Ern = 438 Then
            Resume Next
        End If
        ' When MyTesting is set, execution breaks into the debugger and then retries the failing
        ' statement.
        If MyTesting Then Stop : Resume
        msg = "Item could not be added due to an internal error" & vbCrLf & vbCrLf & msg

        fnDebug(msg)
        Exit Function

    End Function
    ''' <summary>
    ''' Sends a single PaymentMethodAdd request with stop-on-error. On success it stores the
    ''' returned record in PaymentMethodCollection, if that collection exists, and counts it in
    ''' TheCountsAR(9).
    ''' </summary>
    Function PaymentMethodAddSub(pName As Object,
                                 Optional ByRef pReportErr As Object = True) As Boolean

        On Error GoTo Err1
        QBOpen()
        RequestMsgSetX.ClearRequests()
        'Set the request-level options (version, onError)
        RequestMsgSetX.Attributes.OnError = ENRqOnError.roeStop
        PaymentMethodAdd = RequestMsgSetX.AppendPaymentMethodAddRq
        PaymentMethodAdd.Name.SetValue(pName)
        ResponseMsgSetX = QBSessionManager.DoRequests(RequestMsgSetX)
        Response = ResponseMsgSetX.ResponseList.GetAt(0)
        ' vbYes is the default result; on a reported failure it is overwritten with the status
        ' code.
        retB = vbYes
        ' Status 530 is accepted just like 0. Status 1 falls past both branches and is also
        ' handled as success.
        If Response.StatusCode = 0 Or Response.StatusCode = 530 Then
            'only at end
        ElseIf Response.StatusCode > 1 Then
            msg = "PaymentMethod Add Status: Code = " & Response.StatusCode & ", Message = " & Response.StatusMessage & ", Severity = " & Response.StatusSeverity _
                & vbCrLf & "Rec#=" & InCntWorkingOn & vbCrLf
            DoErrorsNoReturnStd(msg, "WARNING", "YES to continue, NO to terminate")
            retB = Response.StatusCode
            fnDebug(msg)
            Exit Function
        End If

        If Not Response Is Nothing Then
            'possible error, but probably caused by a version issue
            PaymentMethodRet = Response.Detail  'Returns pl Ret 
            If Not (PaymentMethodCollection Is Nothing) Then PaymentMethodCollection.Add(PaymentMethodRet)
        End If


        TheCountsAR(9) += 1


        Return True
Err1:
        Ern = Err.Number
        Erd = Err.Description
        msg = "PaymentMethod Add Sub Com Hdr err=" & Ern & " " & Erd & " " & WhereAT
        ' Errors equal to qbErrNotInVer are only logged, and execution resumes after the statement
        ' that raised them.
        If Ern = qbErrNotInVer Then
            fnDebug(msg & " resume next")
            Resume Next
        End If
        If MyTesting Then Stop : Resume
        DoErrorsNoReturnStd(msg, "WARNING", "YES to continue, NO to terminate")
        Exit Function
    End Function
    ''' <summary>
    ''' Adds one ship method through qbDoRequest. The new record is read from the shared Response,
    ''' so it relies on that variable holding this request's reply.
    ''' </summary>
    Function ShipMethodAddSub(pName As Object) As Boolean

        On Error GoTo Err1
        QBOpen()
        RequestMsgSetI.ClearRequests()
        ShipMethodAdd = RequestMsgSetI.AppendShipMethodAddRq
        QBSetVal(ShipMethodAdd.Name, pName, False, False, False, "", True, CurrencyPurchaseFormat, "")
        If Not qbDoRequest("Ship Method" & "add", False, RequestMsgSetI, ResponseMsgSetI) Then Exit Function

        ' The result is set before the reply is read, so a failure in the lines below still leaves
        ' the function returning True.
        ShipMethodAddSub = True
        ShipMethodRet = Response.Detail
        If Not (ShipMethodCollection Is Nothing) Then ShipMethodCollection.Add(ShipMethodRet)

    Exit Function
Err1:
    Ern = Err.Number
    Erd = Err.Description
    msg = "Ship Method Add Sub Err=" & Ern & " " & Erd & " " & WhereAT
    If Ern = qbErrNotInVer Then
        fnDebug(msg & " resume next")
        Resume Next
    End If
    If MyTesting Then Stop : Resume
    DoErrorsNoReturnStd(msg, "WARNING", "YES to continue, NO to terminate")
End Function
    ''' <summary>
    ''' Sets one data-extension field on a list record. An empty pData with pBlanksOK deletes the
    ''' field instead, while an empty pData without it sends nothing and returns False. If the
    ''' modify fails, retB is not 2 and pDoAddIfFails is set, an add is tried. That add is called
    ''' with its own fallback off, so the two functions cannot recurse endlessly.
    ''' </summary>
    Function DataExtModListSub(pField As String, pData As String, pListID As String,
                                       Optional pType As ENListDataExtType = ENListDataExtType.ldetCustomer, Optional pOwner As String = "0",
                               Optional pDoAddIfFails As Boolean = False,
                                       Optional pBlanksOK As Boolean = False,
                               Optional ByRef pOutReason As String = "") As Boolean
        ' The caller's Response is saved here so that it can be restored at exit, whatever
        ' requests run in between.
        Dim ResponseA As IResponse = Response 'Back this up when you need to
        Dim aOK As Boolean
        If pData <> "" OrElse pBlanksOK Then
            If pData = "" Then
                aOK = DataExtDelListSub(pField, pListID, pType, pOwner)
            Else
                ' retB is zeroed so that the test against 2 below reflects only this request.
                retB = 0
                pOutReason = ""
                QBOpen()
                RequestMsgSetDE.ClearRequests()
                Dim dataExtMod As IDataExtMod = RequestMsgSetDE.AppendDataExtModRq
                dataExtMod.OwnerID.SetValue(pOwner)
                dataExtMod.DataExtName.SetValue(pField)
                dataExtMod.ORListTxn.ListDataExt.ListObjRef.ListID.SetValue(pListID)
                dataExtMod.ORListTxn.ListDataExt.ListDataExtType.SetValue(pType)
                ' The value is cut to DataExtMaxLen characters; if that limit were 5, "ABCDEFG"
                ' would be stored as "ABCDE".
                dataExtMod.DataExtValue.SetValue(Left$(pData, DataExtMaxLen))

                If Not qbDoRequest("Data Ext Mod", False, RequestMsgSetDE, ResponseMsgSetDE, , , , , , , , , , pOutReason) Then
                    If retB <> 2 Then
                        If pDoAddIfFails Then
                            If DataExtAddListSub(pField, pData, pListID, pType, pOwner, False, False, pOutReason) Then
                                aOK = True
                            ElseIf retB <> 2 Then
                                aOK = False
                            End If
                        End If
                    End If
                Else
                    aOK = True
                End If
            End If
        End If
        Response = ResponseA
        fnDebug("Data Ext Mod list Sub Exit " & aOK & " " & pOutReason)
        Return aOK
    End Function
    ''' <summary>
    ''' Mirrors the modify function. An empty pData sends nothing and returns False. On failure,
    ''' when retB is not 2 and pDoModIfFails is set, it tries a modify with that function's add
    ''' fallback turned off.
    ''' </summary>
    Function DataExtAddListSub(pField As String, pData As String, pListID As String,
                               Optional pType As ENListDataExtType = ENListDataExtType.ldetCustomer, Optional pOwner As String = "0",
                               Optional pDoModIfFails As Boolean = False,
                               Optional pBlanksOK As Boolean = False,
                               Optional ByRef pOutReason As String = "") As Boolean
        Dim ResponseA As IResponse = Response 'Back this up when you need to
        Dim aOK As Boolean

        If Len(pData) <> 0 Then
            QBOpen()
            RequestMsgSetDE.ClearRequests()
            Dim dataExtadd As IDataExtAdd = RequestMsgSetDE.AppendDataExtAddRq
            dataExtadd.OwnerID.SetValue(pOwner)
            dataExtadd.DataExtName.SetValue(pField)
            dataExtadd.ORListTxnWithMacro.ListDataExt.ListObjRef.ListID.SetValue(pListID)
            dataExtadd.ORListTxnWithMacro.ListDataExt.ListDataExtType.SetValue(pType)
            dataExtadd.DataExtValue.SetValue(Left$(pData, DataExtMaxLen))
            If Not qbDoRequest("Data Add List Add", False, RequestMsgSetDE, ResponseMsgSetD, False, Not pDoModIfFails, , , , , , , , pOutReason) Then
                If retB <> 2 Then
                    If pDoModIfFails Then
                        If DataExtModListSub(pField, pData, pListID, pType, pOwner, False, pBlanksOK) Then
                            aOK = True
                        ElseIf retB <> 2 Then
                            aOK = False
                        End If
                    End If
                End If
            Else
                aOK = True
            End If
        End If
        Response = ResponseA
        fnDebug("Data Ext Add List Sub Exit " & aOK & " " & pOutReason)
        Return aOK
    End Function
    ''' <summary>
    ''' Deletes one data-extension field from a list record using stop-on-error. Status 3175 is
    ''' retried after a one-second pause until WhichRetry reaches Err3175Retries, and after that the
    ''' user is asked whether to retry. Any other failure returns False without a prompt.
    ''' </summary>
    Function DataExtDelListSub(ByRef pField As String, ByRef pListID As String,
                               Optional ByRef pListType As ENListDataExtType = ENListDataExtType.ldetCustomer, Optional ByRef pOwner As String = "0") As Boolean
        Dim WhichRetry As Integer
        On Error GoTo Err1
        Dim aOK As Boolean
        fnDebug("Data Ext Del List Sub " & pField & "," & pListID)
        QBOpen()
        RequestMsgSetD.ClearRequests()
        'Below sets QB option to error out if things aren't kosher
        RequestMsgSetD.Attributes.OnError = ENRqOnError.roeStop
        Dim dataExtDel As IDataExtDel = RequestMsgSetD.AppendDataExtDelRq
        dataExtDel.ORListTxn.ListDataExt.ListObjRef.ListID.SetValue(pListID)
        dataExtDel.OwnerID.SetValue(pOwner)
        dataExtDel.DataExtName.SetValue(pField)
        dataExtDel.ORListTxn.ListDataExt.ListDataExtType.SetValue(pListType)
' The request is built once above this label, so every retry resends the same message set.
tryagnDataExtDelListSub:
        aOK = qbDoRequest("Data Ext List Del fld=" & pField, False, RequestMsgSetD, ResponseMsgSetD)
        If Not aOK Then
            WhichRetry += 1
            ' WhichRetry is never reset. With Err3175Retries = 3, failures one and two pause and
            ' retry, and the third prompts the user. After the user answers YES, every further
            ' 3175 prompts again at once.
            If StatusCode = 3175 AndAlso WhichRetry < Err3175Retries Then  'Object is being deleted and audited may want to pause or something
                fnDebug("Data Ext Add List Sub Retry due to Lock " & StatusCode & " " & StatusMessage)
                Sleep(1000)
                GoTo tryagnDataExtDelListSub
            ElseIf StatusCode = 3175 Then
                CommonM.Msg = "QuickBooks Message: " & StatusCode & " " & StatusMessage
                DoErrorsNoReturnCancelStop(msg, "ERROR", "Hit YES to retry, No to Continue, Cancel to ABORT import")
                If retB = vbYes Then
                    GoTo tryagnDataExtDelListSub
                End If

            End If
        End If
        fnDebug("Data Ext Del Txn Sub exit " & aOK & " Field=" & pField)
        Return aOK
' Errors are shown to the user and the function returns False.
Err1:
    Ern = Err.Number
    Erd = Err.Description
    msg = "Data Ext del List err=" & Ern & " " & Erd
    If MyTesting Then Stop : Resume
    DoErrorsNoReturn(msg, "ERROR" & vbTab & vbTab & vbTab & vbTab & msg, "YES to continue, NO to terminate")
End Function

End Module
