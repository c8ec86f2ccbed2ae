' Converts account-type text to the SDK's account-type enum, looks up other-charge items, and
' fills extra fields on an order add request. The lookup uses the shared request set
' RequestMsgSetD. It clears that set, appends one query, sends it through QBSessionManager and
' reads the first response. It then fills the caller's collection and name array and leaves the
' last item in pOutRetObj. Each function has an error handler that logs and shows the error, and
' for some codes resumes at the next statement.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports VB = Microsoft.VisualBasic
Imports System.Runtime.InteropServices.Marshal
Imports System.Type
Imports System.Runtime.InteropServices
Imports Interop.QBFC16
Partial Module qbCommon
	'==========================================================
	' external declarations
	'==========================================================



    Public Function AccountTypeFromStr(ByVal pTypeStr As String, Optional pDefType As Interop.QBFC16.ENAccountType = ENAccountType.atBank) As Interop.QBFC16.ENAccountType
        'Account Type to Enum
        AccountTypeFromStr = pDefType
        ' Empty text returns the default with no warning.
        If pTypeStr <> "" Then
            ' Only the codes listed here are matched as written; any other text falls to Case
            ' Else.
            Select Case pTypeStr
                Case "INC"
                    AccountTypeFromStr = ENAccountType.atIncome
                Case "BANK"
                    AccountTypeFromStr = ENAccountType.atBank
                Case "EXP"
                    AccountTypeFromStr = ENAccountType.atExpense
                Case "AR"
                    AccountTypeFromStr = ENAccountType.atAccountsReceivable
                Case "AP"
                    AccountTypeFromStr = ENAccountType.atAccountsPayable
                Case "OCASSET"
                    AccountTypeFromStr = ENAccountType.atOtherCurrentAsset
                Case "OASSET"
                    AccountTypeFromStr = ENAccountType.atOtherAsset
                Case "CCARD"
                    AccountTypeFromStr = ENAccountType.atCreditCard
                Case "OCLIAB"
                    AccountTypeFromStr = ENAccountType.atOtherCurrentLiability
                Case "LTLIAB"
                    AccountTypeFromStr = ENAccountType.atLongTermLiability
                ' Both spellings give the same account type.
                Case "COGS", "COSTOFGOODSSOLD"
                    AccountTypeFromStr = ENAccountType.atCostOfGoodsSold
                Case "NONPOSTING"
                    AccountTypeFromStr = ENAccountType.atNonPosting
                Case "EQUITY"
                    AccountTypeFromStr = ENAccountType.atEquity
                Case Else
                    ' The form's type texts with the spaces removed, such as "OtherCurrentAsset",
                    ' are the SDK's own type names.
                    If [Enum].TryParse("at" & pTypeStr, True, AccountTypeFromStr) Then Exit Function
                    ' Reached only when the enum parse fails, for example "Other Current Asset"
                    ' with its spaces. "OtherCurrentAsset" parses to atOtherCurrentAsset because
                    ' case is ignored.
                    Msg = "Unknown Accnt Type " & pTypeStr & " using BANK"
                    DoErrorsNoReturn(Msg, "WARNING" & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                    ' A failed TryParse leaves the enum's zero value in the result, so the default
                    ' has to be assigned again.
                    AccountTypeFromStr = pDefType
            End Select
        End If
    End Function

    ''' <summary>
    ''' Returns True only when the response carries an item list. Leaving early for QBOE, status 1
    ''' or 500, or an error leaves the result False.
    ''' </summary>
    Public Function ItemOtherChargeQuerySub(Optional ByRef pItem As String = "",
                                        Optional ByRef pActive As Object = 2,
                                        Optional ByRef pFromModDate As String = "",
                                        Optional ByRef pToModDate As String = "",
                                        Optional ByRef pFromCreatedDate As String = "",
                                        Optional ByRef pToCreatedDate As String = "",
                                        Optional ByRef pItemType As String = "",
                                        Optional ByRef pListIDAR() As String = Nothing,
                                        Optional ByRef pListID As String = "",
                                        Optional ByRef pReportErr As Boolean = False,
                                        Optional ByRef pCol As Collection = Nothing,
                                        Optional ByRef pAR() As String = Nothing,
                                        Optional ByRef pOutRetObj As Object = Nothing,
                                        Optional ByRef pOutReason As String = "") As Boolean
        On Error GoTo ErrHandler
        Dim ii As Integer
        Dim i As Integer
        Dim ItemOtherChargeQuery As Interop.QBFC16.IItemOtherChargeQuery
        Dim j As Short

        ' Leaves before the outputs are reset, so the caller's collection and array keep their old
        ' contents.
        If DoingQBOE Then Exit Function

        fnDebug("Item OtherCharge QuerySub entered " & pItem, 5, False, True, True, False, False, False, 2000000, 0, "")
        ' Outputs are reset first, so a caller that sees False also sees no stale items. pAR
        ' becomes a single slot holding Nothing.
        CollectionClear(pCol, "")
        pOutRetObj = Nothing
        i = 0
        ReDim pAR(i)

        ' The session must be open before DoRequests further down.
        QBOpen("", ENOpenMode.omDontCare, "", False, "")

        ' The request set is shared, so it is cleared to keep earlier requests from being sent
        ' again. The response is read at index 0, which relies on this being the only request.
        RequestMsgSetD.ClearRequests()
        ' Specify the OnError attribute
        RequestMsgSetD.Attributes.OnError = Interop.QBFC16.ENRqOnError.roeContinue

        ItemOtherChargeQuery = RequestMsgSetD.AppendItemOtherChargeQueryRq()
        ' Owner ID "0" asks for the public custom fields to be returned with each item.
        ItemOtherChargeQuery.OwnerIDList.Add("0")

        ' A full name takes precedence. The active-status filter is set only when neither a name
        ' nor a single list ID is given.
        If Len(pItem) > 0 Then
            ItemOtherChargeQuery.ORListQuery.FullNameList.Add(pItem)
        ElseIf Len(pListID) = 0 Then
            QBSetVal(ItemOtherChargeQuery.ORListQueryWithOwnerIDAndClass.ListWithClassFilter.ActiveStatus, pActive, False, False, False, "", True, CurrencyPurchaseFormat, "")
        End If


        ' A non-empty ID array is used in place of pListID.
        If pListIDAR IsNot Nothing AndAlso pListIDAR.Length > 0 Then
            ii = UBound(pListIDAR)
            For i = 0 To ii
                ItemOtherChargeQuery.ORListQuery.ListIDList.Add(pListIDAR(i))
            Next
        Else
            QBAddVal(ItemOtherChargeQuery.ORListQueryWithOwnerIDAndClass.ListIDList, pListID, False)
        End If
        ' Dates are passed as strings to SetValue; an empty string adds no date filter.
        If Len(pFromModDate) > 0 Then ItemOtherChargeQuery.ORListQuery.ListFilter.FromModifiedDate.SetValue(pFromModDate, True)
        If Len(pToModDate) > 0 Then ItemOtherChargeQuery.ORListQuery.ListFilter.ToModifiedDate.SetValue(pToModDate, True)

        ResponseMsgSetD = QBSessionManager.DoRequests(RequestMsgSetD)
        Response = ResponseMsgSetD.ResponseList.GetAt(0)
        StatusCode = Response.StatusCode
        StatusMessage = Response.StatusMessage
        StatusSeverity = Response.StatusSeverity
        Msg = Response.Type.GetAsString() & " Status: Code = " & StatusCode & ", Message = " & StatusMessage & ", Severity = " & StatusSeverity & vbNewLine
        ItemOtherChargeRetList = Response.Detail
        ResponseType = Response.Type.GetValue()
        ' Status 1 (no match) and 500 are treated as no data, so the function returns False
        ' without a message.
        If StatusCode = 1 Or StatusCode = 500 Then ' EOF means no data - not an error
            Exit Function
        End If
        If Not (StatusCode <> 530 And DoingQBOE And StatusCode > 0) AndAlso ItemOtherChargeRetList IsNot Nothing Then
            ItemOtherChargeQuerySub = True
            i = ItemOtherChargeRetList.Count
            ' The array is sized Count+1, so the last slot stays Nothing. With 3 items, names go
            ' in 0 to 2 and slot 3 stays empty.
            ReDim pAR(i)
            ' j is a Short, so a list longer than 32767 items raises an overflow and goes to
            ' ErrHandler.
            For j = 0 To ItemOtherChargeRetList.Count - 1
                ItemOtherChargeRet = ItemOtherChargeRetList.GetAt(j)
                pCol.Add(ItemOtherChargeRet)
                pAR(j) = ItemOtherChargeRet.FullName.GetValue
                ' After the loop this holds the last item returned.
                pOutRetObj = ItemOtherChargeRet
            Next
        Else
            ' Request and response XML go to the debug log to help diagnose the failed status.
            fnDebug(RequestMsgSetD.ToXMLString(), 5, False, True, True, False, False, False, 2000000, 0, "")
            fnDebug(ResponseMsgSetD.ToXMLString(), 5, False, True, True, False, False, False, 2000000, 0, "")
            ' The pop-up appears only for a lookup by name with pReportErr set. Other failures are
            ' only logged.
            If Len(pItem) > 0 And pReportErr Then
                Msg = "Item (OtherCharge) " & pItem & " could not be retried from QuickBooks" & vbNewLine &
                        "Error = " & StatusCode & " " & StatusMessage
                fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
                retB = MyMsgBox(Msg, MsgBoxStyle.Critical, "TransImporter4", Nothing, Nothing)
            End If
            ItemOtherChargeQuerySub = False
        End If
        fnDebug("Item Other Charge Query Sub Exit " & ItemOtherChargeQuerySub & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function
ErrHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Item OtherCharge Query Sub Err " & Ern & " hex (" & Hex(Ern) & ") " & Erd

        ' In testing mode, execution stops in the debugger and then retries the failing statement.
        If MyTesting Then Stop : Resume
        ' This code is resumed past, so one unsupported field does not stop the query.
        If Ern = qbErrNotInVer Then Resume Next 'ver 4 error like proptxnlist

        fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
        MyMsgBox(Msg, MsgBoxStyle.Critical, "TransImporter4", Nothing, Nothing)
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        ' The outputs keep whatever was filled before the error.
        ItemOtherChargeQuerySub = False

    End Function
    ''' <summary>
    ''' Applies the Other field and custom fields to an add request the caller has already built.
    ''' Returns True when that object exists, even if setting a field failed.
    ''' </summary>
    Public Function OrderAddSub(ByRef pOrderAdd As Object,
                                Optional ByRef pName As String = "",
                                Optional ByRef pDate As String = "",
                                Optional ByRef pMemo As String = "",
                                Optional ByRef pPending As String = "",
                                Optional ByRef pListID As String = "",
                                Optional ByRef pTemplate As String = "",
                                Optional ByRef pTemplateListid As String = "",
                                Optional ByRef pShipMethod As String = "",
                                Optional ByRef pRep As String = "",
                                Optional ByRef pClass As String = "",
                                Optional ByRef pClassListID As String = "",
                                Optional ByRef pPONum As String = "",
                                Optional ByRef pTerms As String = "",
                                Optional ByRef pRefNo As String = "",
                                Optional ByVal pAllowBlankRefNO As Boolean = False,
                                Optional ByRef pOther As String = "",
                                Optional ByRef pCFAR() As String = Nothing,
                                Optional pToEmail As String = "",
                                Optional pToPrint As String = "",
                                Optional ByRef pOutReason As String = "") As Boolean
        'pAllowBlankRefNO indicates if we allow refnumber to be ""
        On Error GoTo ErrHandler
        ' Reset so the abort check at the end sees only a value set during this call's error
        ' handling.
        retB = 0 'reset in case error resume
        pOutReason = ""
        ' i starts False, so a missing add object returns False with a reason.
        Dim i As Boolean

        fnDebug("Order Add Sub " & pName, 5, False, True, True, False, False, False, 2000000, 0, "")

        If pOrderAdd Is Nothing Then
            pOutReason = "Add object is nothing "
        Else
            ' Resume Next lets a late-bound object without an Other property still get its custom
            ' fields.
            On Error Resume Next 'for debug
            QBSetVal(pOrderAdd.other, pOther, False, False, False, "", True, CurrencyPurchaseFormat, "")
            ' Custom fields are added only when line data extensions are supported and an array
            ' was given.
            If bQBLineDEsNotSupported = False AndAlso IsNothing(pCFAR) = False Then
                DEAddSub(pOrderAdd, pCFAR, "")
            End If
            ' Restores the handler so later errors are reported instead of skipped.
            On Error GoTo ErrHandler
            i = True
        End If
        Return i
ErrHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Order Add Sub Err=" & Ern & " " & Erd
        ' Error 438, an object that does not support the property or method, and the listed codes
        ' resume at the next statement.
        If Ern = qbErrNotInVer Or Ern = 438 Or Ern = 1030 Then Resume Next 'InvtListid is a ver 6 item
        If MyTesting Then Stop : Resume
        Msg = "Unable to complete Order add " & vbNewLine & Msg
        DoErrorsNoReturnStd(Msg, "ERROR", "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel, 7, False, False, True, 1, False, Nothing)
        ' Falling through to End Function returns False for errors that are not resumed.
        If retB = 2 Then FormMain.lblMsg.Text = "Operation aborted (AAQ38)"
    End Function

End Module
