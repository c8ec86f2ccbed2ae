' Builds QuickBooks SDK requests through the shared QBFC session objects of qbCommon.
' PurchaseOrderAddSub copies its string arguments into a purchase-order add request queued in
' RequestMsgSetPurchase and leaves it there without calling DoRequests. CustomerMsgQuerySub sends
' a customer message query at once and gathers the returned records into a collection and their
' names into a string array. Both call QBOpen before touching the request sets. Both send errors
' to a labelled handler that resumes past error numbers qbErrNotInVer and 438, so a field the SDK
' version lacks is skipped rather than aborting.
Imports DialogRes = TransImporter4.My.Resources.Resources
Imports Interop.QBFC16
Imports PlainOlExcel
Imports System.Runtime.InteropServices
Imports Excel = Microsoft.Office.Interop.Excel 'add a COM reference to Excel
Imports TransImporter4.DialogResource

Partial Module qbCommon


    ''' <summary>
    ''' Returns True on the normal path and also after a handled error, so callers learn of a
    ''' failure only through pOutReason, which holds the error message.
    ''' </summary>
    Public Function PurchaseOrderAddSub(Optional pName As String = "", Optional pDate As String = "", Optional pMemo As String = "",
                                        Optional pPending As String = "", Optional pListID As String = "", Optional pTemplate As String = "", Optional pTemplateListid As String = "",
                                        Optional pToPrint As String = "", Optional pToEmail As String = "",
                                        Optional pDueDate As String = "",
                                        Optional pShipMethod As String = "",
                                        Optional pTerms As String = "",
                                        Optional pClass As String = "",
                                        Optional pShipTo As String = "", Optional pMsg As String = "", Optional pRefNo As String = "", Optional pFOB As String = "",
                                        Optional pShipDate As String = "",
                                        Optional pBAddrAR() As String = Nothing, Optional pSAddrAR() As String = Nothing, Optional pOther1 As String = "", Optional pOther2 As String = "",
                                        Optional ByRef pOutReason As String = "") As Boolean
        On Error GoTo localErr
        Dim Cnt As Integer
        Doing = "L"
        pOutReason = ""
        fnDebug("Purchase Order Add Sub " & pName)
        QBOpen("", ENOpenMode.omDontCare, "", False, "")

        ' Clearing first means the set holds only this order; roeStop makes QuickBooks halt the
        ' remaining requests in the set after the first failing one.
        RequestMsgSetPurchase.ClearRequests()
        RequestMsgSetPurchase.Attributes.OnError = ENRqOnError.roeStop
        PurchaseOrderAdd = RequestMsgSetPurchase.AppendPurchaseOrderAddRq

        QBSetVal(PurchaseOrderAdd.TxnDate, pDate)
        QBSetVal(PurchaseOrderAdd.RefNumber, pRefNo)
        QBSetVal(PurchaseOrderAdd.Memo, pMemo)
        QBSetVal(PurchaseOrderAdd.VendorRef.FullName, pName)
        QBSetVal(PurchaseOrderAdd.VendorRef.ListID, pListID)
        QBSetVal(PurchaseOrderAdd.TemplateRef.FullName, pTemplate)
        QBSetVal(PurchaseOrderAdd.TemplateRef.ListID, pTemplateListid)
        QBSetVal(PurchaseOrderAdd.IsToBePrinted, pToPrint)
        QBSetVal(PurchaseOrderAdd.IsToBeEmailed, pToEmail)
        QBSetVal(PurchaseOrderAdd.DueDate, pDueDate)
        QBSetVal(PurchaseOrderAdd.ShipMethodRef.FullName, pShipMethod)
        QBSetVal(PurchaseOrderAdd.FOB, pFOB)
        ' Setting ShipToEntityRef selects the ship-to-entity branch of the OR choice instead of an
        ' inventory site.
        QBSetVal(PurchaseOrderAdd.ORInventorySiteORShipToEntity.ShipToEntityRef.FullName, pShipTo)
        QBSetVal(PurchaseOrderAdd.TermsRef.FullName, pTerms)
        QBSetVal(PurchaseOrderAdd.ClassRef.FullName, pClass)
        QBSetVal(PurchaseOrderAdd.VendorMsg, pMsg)
        QBSetVal(PurchaseOrderAdd.Other1, pOther1)
        QBSetVal(PurchaseOrderAdd.Other2, pOther2)

        Dim MyDate As String = ""
        ' The ship date is normalised by QBFixDate before it becomes ExpectedDate; the second
        ' argument is discarded. An empty pShipDate leaves ExpectedDate untouched.
        If pShipDate <> "" Then
            Dim dummy As String = ""
            MyDate = QBFixDate(pShipDate, dummy)
            QBSetVal(PurchaseOrderAdd.ExpectedDate, MyDate)
        End If

        ' IsArray is False for the Nothing default, so omitted address arrays are skipped. The
        ' array must reach index 13: slots 0 to 3 are address lines and slots 10 to 13 are city,
        ' state, postal code and country, while 4 to 9 are not read here. A shorter array raises
        ' an index error that goes to localErr.
        If IsArray(pBAddrAR) Then
            Cnt = 0
            QBSetVal(PurchaseOrderAdd.VendorAddress.Addr1, pBAddrAR(Cnt))
            Cnt += 1
            QBSetVal(PurchaseOrderAdd.VendorAddress.Addr2, pBAddrAR(Cnt))
            Cnt += 1
            QBSetVal(PurchaseOrderAdd.VendorAddress.Addr3, pBAddrAR(Cnt))
            Cnt += 1
            QBSetVal(PurchaseOrderAdd.VendorAddress.Addr4, pBAddrAR(Cnt))
            Cnt += 1
            QBSetVal(PurchaseOrderAdd.VendorAddress.City, pBAddrAR(10)) 'always look to column 10
            QBSetVal(PurchaseOrderAdd.VendorAddress.State, pBAddrAR(11)) 'always look to column 11
            QBSetVal(PurchaseOrderAdd.VendorAddress.PostalCode, pBAddrAR(12)) 'always look to column 12
            QBSetVal(PurchaseOrderAdd.VendorAddress.Country, pBAddrAR(13)) 'always look to column 13
        End If
        If IsArray(pSAddrAR) Then
            Cnt = 0
            QBSetVal(PurchaseOrderAdd.ShipAddress.Addr1, pSAddrAR(Cnt))
            Cnt += 1
            QBSetVal(PurchaseOrderAdd.ShipAddress.Addr2, pSAddrAR(Cnt))
            Cnt += 1
            QBSetVal(PurchaseOrderAdd.ShipAddress.Addr3, pSAddrAR(Cnt))
            Cnt += 1
            QBSetVal(PurchaseOrderAdd.ShipAddress.Addr4, pSAddrAR(Cnt))
            Cnt += 1
            QBSetVal(PurchaseOrderAdd.ShipAddress.City, pSAddrAR(10)) 'always look to column 10
            QBSetVal(PurchaseOrderAdd.ShipAddress.State, pSAddrAR(11)) 'always look to column 11
            QBSetVal(PurchaseOrderAdd.ShipAddress.PostalCode, pSAddrAR(12)) 'always look to column 12
            QBSetVal(PurchaseOrderAdd.ShipAddress.Country, pSAddrAR(13)) 'always look to column 13
        End If
        ' Outside the US, checking option 15 marks amounts as tax-inclusive. Resume Next guards
        ' against a request version that lacks IsTaxIncluded, and the handler is restored right
        ' after.
        If QBCountry <> "US" Then
            If FormMain.lstOptSettings.GetItemChecked(15) Then
                On Error Resume Next
                PurchaseOrderAdd.IsTaxIncluded.SetValue(True)
                On Error GoTo localErr
            End If
        End If
        PurchaseOrderAddSub = True
localExit:
        fnDebug("Purchase Order Add Sub Exit " & CStr(PurchaseOrderAddSub) & " " & pOutReason)
        Return True

' With MyTesting set, execution breaks into the debugger and then retries the failing line. Errors
' qbErrNotInVer and 438 resume at the next statement, so an unsupported field is skipped and the
' rest of the request is still filled. Other errors set pOutReason, are reported and jump to
' localExit.
localErr:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Purchase Order Add Sub Err=" & CStr(Ern) & " " & Erd

        If MyTesting Then Stop : Resume

        If Ern = qbErrNotInVer Or Ern = 438 Then Resume Next
        pOutReason = Msg
        DoErrorsNoReturnStdCancel(Msg, ErrorToString())
        Resume localExit
    End Function

    ''' <summary>
    ''' Returns True when every response is either read or treated as non-fatal, and False on a bad
    ''' status, a missing response list or an unexpected error.
    ''' </summary>
    Public Function CustomerMsgQuerySub(Optional ByRef pCol As Collection = Nothing, Optional ByRef pAR() As String = Nothing) As Boolean

        On Error GoTo localErr
        Dim Cnt As Integer
        Dim Cnt2 As Short

        fnDebug("Customer Msg Query Sub entered")

        If IsNothing(pCol) Then
            CollectionClear(pCol)
        End If
        ' An omitted array becomes a one-slot array, so a query with no results still yields pAR
        ' with upper bound 0.
        If IsNothing(pAR) Then ReDim pAR(0)

        QBOpen("", ENOpenMode.omDontCare, "", False, "")

        RequestMsgSet.ClearRequests()

        RequestMsgSet.AppendCustomerMsgQueryRq()
        ResponseMsgSet = QBSessionManager.DoRequests(RequestMsgSet)
        ResponseList = ResponseMsgSet.ResponseList
        If ResponseList IsNot Nothing Then
            For Cnt = 0 To ResponseList.Count - 1
                Response = ResponseList.GetAt(Cnt)
                StatusCode = Response.StatusCode
                StatusMessage = Response.StatusMessage
                Dim CustomerMsgRetList As ICustomerMsgRetList = Response.Detail

                If StatusCode = 0 Then
                    ' ReDim without Preserve resizes to upper bound Count, one slot more than
                    ' needed. For three messages, slots 0 to 2 get names and slot 3 stays Nothing.
                    ' A later response in the list would discard earlier names, while pCol keeps
                    ' accumulating every record.
                    If Not IsNothing(pAR) Then ReDim pAR(CustomerMsgRetList.Count)
                    For Cnt2 = 0 To CustomerMsgRetList.Count - 1
                        CustomerMsgRet = CustomerMsgRetList.GetAt(Cnt2)
                        pCol.Add(CustomerMsgRet)
                        ' A record without a Name still goes into pCol, but its array slot stays
                        ' Nothing.
                        If CustomerMsgRet.Name IsNot Nothing Then
                            pAR(Cnt2) = CustomerMsgRet.Name.GetValue
                        End If
                    Next
                ElseIf StatusCode = 1 Or StatusCode = 500 Or (DoingQBOE And StatusCode = 1030) Then
                    fnDebug("Customer Msg Query " & ResponseMsgSet.ToXMLString)
                Else
                    Msg = "Bad response from Customer Msg Query - Unable to use CustomerMsgs"
                    fnDebug(Msg)
                    fnDebug(RequestMsgSet.ToXMLString)
                    fnDebug(ResponseMsgSet.ToXMLString)
                    DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & Msg)
                    Return False
                End If
            Next
        Else
            Msg = "Customer Msg Query, Response is nothing"
            DoErrorsNoReturn(Msg, "INFO" & vbTab & Msg)
            Return False
        End If
        fnDebug("Customer Msg Query Sub exit ")
        Return True

' Apart from the resumed error numbers, any error is reported and the function returns False at
' once.
localErr:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Customer Msg Query Sub Err=" & CStr(Ern) & " " & Erd

        If MyTesting Then Stop : Resume

        If Ern = qbErrNotInVer Or Ern = 438 Then Resume Next
        DoErrorsNoReturnStdCancel(Msg, ErrorToString())
        Return False
    End Function

End Module
