' Reads QuickBooks company settings over a QBFC session into module-level state that the rest of
' the program shares. GetQBPreferences sends a preferences query through the shared request set
' and session manager, then fills the home currency, personal-data access and sales tax globals,
' falling back to fixed tax codes when no tax preferences come back. GetDataExtentions takes a
' data extension definition response that the caller has already run and rebuilds the custom field
' arrays, sorting names and owners into item, customer and vendor lists. ParseCompanyQueryRs walks
' a company query response and hands each company record to ParseCompanyRet. QBClose ends the
' session and resets the open-file state and the menu caption.
Imports Microsoft.Office.Interop.Excel
Imports Microsoft.VisualBasic.FileIO
Imports System.IO

Imports Microsoft.VisualBasic.Logging
Imports Microsoft.VisualBasic.CallType
Imports Interop

Partial Module qbCommon


#Region "QuickBooks"

    ''' <summary>
    ''' QBClose resets this to -777 when the company file is closed.
    ''' </summary>
    Public QBFileMode As Object
    ''' <summary>
    ''' Holds owner IDs at the same index as the vendor field names in CustFld4VendAR;
    ''' GetDataExtentions resizes it.
    ''' </summary>
    Public CustFld4VendOwnerAR() As String

    ''' <summary>
    ''' Returns True on every path that reaches the end, even when the response status is non-zero
    ''' or no detail came back. It returns False on the QBOE early exit, which also skips the exit
    ''' log line, and after any error the handler does not resume past. pOutReason is only cleared
    ''' here, never filled.
    ''' </summary>
    Function GetQBPreferences(Optional ByRef pOutReason As String = "") As Boolean
        GetQBPreferences = False
        Dim sTmp As String = ""
        Dim sTmpC As String = ""
        Dim ResponseList As QBFC16.IResponseList
        Dim I As Short

        On Error GoTo ErrHandler

        pOutReason = ""


        fnDebug("Get QuickBooks Preferences Entered ", 5, False, True, True, False, False, False, 2000000, 0, "")

        ' Starts as False so that credit card handling stays off unless the returned preferences
        ' grant personal data access.
        bCanDoCC = False

        ' Clears earlier requests before the QBOE check, so the shared request set is emptied even
        ' when no query is sent.
        RequestMsgSetP.ClearRequests()
        If DoingQBOE Then
            Exit Function
        End If
        ' With roeContinue, QuickBooks goes on to the remaining requests after one fails; this set
        ' holds only the preferences query.
        RequestMsgSetP.Attributes.OnError = QBFC16.ENRqOnError.roeContinue
        RequestMsgSetP.AppendPreferencesQueryRq()

        ResponseMsgSetP = QBSessionManager.DoRequests(RequestMsgSetP)

        WhereAT = "GQBref, After Do "

        'Get the PreferencesQuery response

        ResponseList = ResponseMsgSetP.ResponseList
        ' Only index 0 is read because exactly one request was appended.
        Response = ResponseList.GetAt(0)

        ' These negative values record how far parsing got: -33 means no usable response, -11
        ' means preferences came back, -111 means sales tax preferences were missing, and -22
        ' means they were found but PaySalesTax could not be read. For example, a non-zero status
        ' code leaves -33.
        PaySalesTax = -33
        PreferencesRet = Nothing

        If Response.StatusCode = 0 Then
            WhereAT = "GQBref, Status 0 "
            If Not Response.Detail Is Nothing Then
                I = Response.Type.GetValue()
                If I = QBFC16.ENResponseType.rtPreferencesQueryRs Then
                    PreferencesRet = Response.Detail

                    PaySalesTax = -11

                    ' Guards the multicurrency property read. Ern is captured right after the
                    ' test, so a failed read skips the home currency lookup instead of jumping to
                    ' ErrHandler.
                    On Error Resume Next
                    If Not PreferencesRet.MultiCurrencyPreferences Is Nothing Then

                        Ern = Err.Number : Erd = Err.Description
                        On Error GoTo ErrHandler
                        If Ern = 0 Then
                            If PreferencesRet.MultiCurrencyPreferences.IsMultiCurrencyOn.GetValue Then
                                ' Fills CurrencyHomeName only when multicurrency is on; otherwise
                                ' it keeps its earlier value.
                                QBGetValFN(PreferencesRet.MultiCurrencyPreferences.HomeCurrencyRef, CurrencyHomeName, False)
                            End If
                        End If

                    End If

                    WhereAT = "GQBref, B4 sales tax. "

                    'Set the TaxPreferences
                    On Error Resume Next
                    ' Ern from this read, together with the null checks, decides between the
                    ' no-tax branch and the tax branch below.
                    V = Nothing
                    V = PreferencesRet.SalesTaxPreferences

                    Ern = Err.Number : Erd = Err.Description
                    On Error GoTo ErrHandler

                    'first check if we can do CC
                    If Not PreferencesRet Is Nothing AndAlso Not PreferencesRet.CurrentAppAccessRights Is Nothing Then
                        ' bCanDoCC takes the value of IsPersonalDataAccessAllowed.
                        QBGetVal(PreferencesRet.CurrentAppAccessRights.IsPersonalDataAccessAllowed, bCanDoCC, False, False, False)
                        fnDebug("Get QuickBooks Preferences -  Can do=" & CStr(bCanDoCC), 5, False, True, True, False, False, False, 2000000, 0, "")
                    Else
                        sTmpC = ""
                        If PreferencesRet Is Nothing Then
                            sTmpC = " Ret is nothing "
                        End If
                        fnDebug("Get QuickBooks Preferences -  Current App Access rights is nothing " & sTmpC, 5, False, True, True, False, False, False, 2000000, 0, "")
                    End If

                    ' Resetting these to False means a company with missing tax preferences, or a
                    ' blank value, is treated as using tax codes.
                    IsNotUsingCustomerTaxCode = False
                    IsNotUsingVendorTaxCode = False
                    IsNotUsingAmountsIncludeTax = False

                    ' Any of the three conditions sends the company down the no-tax path.
                    If Ern <> 0 OrElse PreferencesRet Is Nothing OrElse
                    PreferencesRet.SalesTaxPreferences Is Nothing Then
                        WhereAT = "GQBref, after sales tax. Not 0 Ern=" & CStr(Ern) & " " & Erd
                        PaySalesTax = -111

                        ' Outside the US the codes fall back to "E" for non-taxable and "S" for
                        ' taxable; for US files the earlier defaults are left as they are.
                        If QBCountry <> "US" Then
                            DefaultNonTaxableSalesTaxCode = "E"
                            DefaultTaxableSalesTaxCode = "S"
                        End If
                        fnDebug("Get QuickBooks Preferences - no tax " & DefaultNonTaxableSalesTaxCode & " " & DefaultTaxableSalesTaxCode, 5, False, True, True, False, False, False, 2000000, 0, "")

                    Else
                        WhereAT = "GQBref, after sales tax 123. Ern=0"
                        If Not PreferencesRet.SalesTaxPreferences Is Nothing Then

                            sTmp = ""
                            ' QBGetVal returns the value as text, and an empty string means no
                            ' value was returned. The flag stores the inverse, so "True" gives
                            ' IsNotUsingCustomerTaxCode = False.
                            QBGetVal(PreferencesRet.SalesTaxPreferences.IsUsingCustomerTaxCode, sTmp, False, False, False)
                            If sTmp <> "" Then
                                IsNotUsingCustomerTaxCode = Not CBool(sTmp)
                            End If
                            sTmp = ""
                            QBGetVal(PreferencesRet.SalesTaxPreferences.IsUsingVendorTaxCode, sTmp, False, False, False)
                            If sTmp <> "" Then
                                IsNotUsingVendorTaxCode = Not CBool(sTmp)
                            End If
                            sTmp = ""
                            QBGetVal(PreferencesRet.SalesTaxPreferences.IsUsingAmountsIncludeTax, sTmp, False, False, False)
                            If sTmp <> "" Then
                                IsNotUsingAmountsIncludeTax = Not CBool(sTmp)
                            End If

                            WhereAT = "GQBref, after Ap Rights. "

                            PaySalesTax = -22
                            'get the stuff from the sales tax preferences

                            WhereAT = "GQBref, after Ap Rights. 22222 "
                            ' These are cleared before the Resume Next block so that a field which
                            ' fails to read ends up empty rather than keeping a value from a
                            ' previously opened company.
                            DefaultItemSalesTax = ""
                            DefaultNonTaxableSalesTaxCode = ""
                            DefaultTaxableSalesTaxCode = ""

                            On Error Resume Next
                            ' Under Resume Next, each failed read leaves its target at the value
                            ' set just above. For example, a missing default item tax reference
                            ' leaves DefaultItemSalesTax as "" and a failed PaySalesTax read
                            ' leaves -22.
                            PaySalesTax = PreferencesRet.SalesTaxPreferences.PaySalesTax.GetValue()
                            DefaultItemSalesTax = PreferencesRet.SalesTaxPreferences.DefaultItemSalesTaxRef.FullName.GetValue()
                            DefaultNonTaxableSalesTaxCode = PreferencesRet.SalesTaxPreferences.DefaultNonTaxableSalesTaxCodeRef.FullName.GetValue()
                            DefaultTaxableSalesTaxCode = PreferencesRet.SalesTaxPreferences.DefaultTaxableSalesTaxCodeRef.FullName.GetValue()

                            HowPaySalesTax = PreferencesRet.SalesTaxPreferences.Type.GetValue()

                            On Error GoTo ErrHandler

                            WhereAT = "GQBref, done"

                        End If
                    End If
                End If
            End If
        End If

        ' Reached after any non-error path through the nested checks.
        GetQBPreferences = True
ExitHere:

        fnDebug("Get QuickBooks Preferences Exit " & CStr(GetQBPreferences) & " " & pOutReason & " Can do CC=" & CStr(bCanDoCC), 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function
ErrHandler:
        Ern = Err.Number : Erd = Err.Description
        Msg = "Get QuickBooks Preferences Err=" & CStr(Ern) & " " & Erd
        ' In testing, execution stops and then retries the failing statement.
        If MyTesting = True Then Stop : Resume
        'COM error 438, object does not support error - just skip returning this field
        If Ern = 438 Or Ern = qbErrNotInVer Then Resume Next
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        Resume ExitHere

    End Function

    ''' <summary>
    ''' Ends the session before closing the connection, the reverse of the open order. Returns True
    ''' only when every step runs; if an exception occurs, the remaining resets are skipped, so
    ''' QBOpened and the file names may still describe the old file.
    ''' </summary>
    Function QBClose(Optional ByRef pOutReason As String = "") As Boolean
        pOutReason = ""
        Try
            fnDebug("QBClose Entered " & QBCompanyName & " file=" & QBCompanyFileNameCurr, 5, False, True, True, False, False, False, 2000000, 0, "")
            QBSessionManager.EndSession()
            QBSessionManager.CloseConnection()
            RequestMsgSet = Nothing
            RequestMsgSetC = Nothing
            ' -777 marks that no company file is open.
            QBFileMode = -777
            QBOpened = False
            ' Puts the menu caption back so that the next click opens a file.
            aTransImporterM.FormMain.mnuCloseOpenQB.Text = "Open QuickBooks"
            QBCompanyName = ""
            QBCompanyFileNameCurr = ""
            QBClose = True
        Catch ex As Exception
            Ern = Err.Number : Erd = ex.Message
            pOutReason = "QB Close Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then pOutReason &= " " & ex.InnerException.Message
            Right(ex.StackTrace, 10)
            If MyTesting = True Then Stop
            DoErrorsNoReturn(pOutReason, "ERROR" & vbTab & CStr(InCntWorkingOn) & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        End Try
        fnDebug("QB Close Exit " & CStr(QBClose) & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
    End Function

    ''' <summary>
    ''' The caller must pass a response set from a data extension definition query it has already
    ''' run. cfNdx is restarted at zero, but cf4Indx, cf4Cndx and cf4Vndx are used as running
    ''' positions and are not reset in this routine.
    ''' </summary>
    Sub GetDataExtentions(ByRef pResponseMsgSet As Object)

        Dim CntNdx As Integer
        Dim ResponseList As QBFC16.IResponseList
        Dim Response As QBFC16.IResponse
        Dim RetCustomFieldList As QBFC16.IDataExtDefRetList
        Dim ResponseType As QBFC16.ENResponseType
        Dim ObjectType As QBFC16.ENObjectType
        Dim Detail As String
        Dim Indx As Short
        Dim Indx2 As Short
        Dim FieldCnt As Integer
        Dim IDA As QBFC16.IDataExtDefRet
        Dim dt As QBFC16.IENAssignToObjectList

        On Error GoTo ErrHandler


        fnDebug("Get Data Extentions Entered ", 5, False, True, True, False, False, False, 2000000, 0, "")

        'qb desktop only - qboe doens't have custom fields

        'get the names of all system wide extentions
        '  Can only get the fields of dx that QBFC has access to that is,
        ' the ones that www also has an access for
        '  Otherwise, the users would miss those fields.
        'This routine used to only get the first 5, but later code was adjusted to
        '  on the same indexes of both the dx and the fields.

        CntNdx = 30

        ' ReDim(30) gives 31 slots, 0 to 30, and discards earlier contents. Doing this before the
        ' checks means a missing or empty response leaves blank arrays rather than fields from
        ' another company.
        ReDim CustFldAR(CntNdx)
        ReDim CustFldUserAR(CntNdx)
        ReDim CustFldOwnerAR(CntNdx)
        ReDim CustFld4ItemsAR(CntNdx) ' keep track if an item field
        ReDim CustFld4ItemsOwnerAR(CntNdx) ' keep track if an item field
        ReDim CustFld4CustAR(CntNdx) ' cust fields
        ReDim CustFld4VendAR(CntNdx)
        ReDim CustFld4CustOwnerAR(CntNdx)
        ReDim CustFld4VendOwnerAR(CntNdx)

        If pResponseMsgSet Is Nothing Then
            'Nothing to do
        ElseIf pResponseMsgSet.ResponseList Is Nothing Then
            'Nothing to do
        ElseIf pResponseMsgSet.ResponseList.count <= 0 Then
            'Nothing to do
        Else
            fnDebug("Get Data Extentions Continue ", 5, False, True, True, False, False, False, 2000000, 0, "")

            'Get the response list obtained by processing the request msgset
            ResponseList = pResponseMsgSet.ResponseList

            Response = ResponseList.GetAt(0) 'First index is always zero

            If Not Response Is Nothing Then

                ' StatusCode is compared as text. Status 1 means no definitions matched, and exits
                ' quietly; any other non-zero status shows the message and exits.
                Select Case Response.StatusCode

                    Case "0"

                    Case "1"
                        GoTo ExitHere
                    Case Else
                        MsgBox("FillDataExts unexpexcted Error - " & Response.StatusMessage)
                        GoTo ExitHere
                End Select

            End If

            If Response Is Nothing Then
                GoTo ExitHere
            ElseIf Response.Type Is Nothing Or Response.Detail Is Nothing Then
                GoTo ExitHere
            ElseIf Response.Detail.Type Is Nothing Then
                GoTo ExitHere
            End If

            ResponseType = Response.Type.GetValue()
            ObjectType = Response.Detail.Type.GetValue()

            'Do a double check if a response is a valid value
            If ResponseType = QBFC16.ENResponseType.rtDataExtDefQueryRs And ObjectType = QBFC16.ENObjectType.otDataExtDef Then
                RetCustomFieldList = Response.Detail

                Detail = ""

                Dim UserTypeString As String
                FieldCnt = RetCustomFieldList.Count
                cfNdx = 0

                ' The arrays are resized to at least 31 slots. For example, 45 definitions gives
                ' ReDim(45), that is indexes 0 to 45, so every definition has a slot.
                CntNdx = FieldCnt
                If CntNdx < 30 Then
                    CntNdx = 30
                End If
                ReDim CustFldAR(CntNdx)
                ReDim CustFldUserAR(CntNdx)
                ReDim CustFldOwnerAR(CntNdx)
                ReDim CustFld4ItemsAR(CntNdx) ' keep track if an item field
                ReDim CustFld4ItemsOwnerAR(CntNdx) ' keep track if an item field
                ReDim CustFld4CustAR(CntNdx) ' cust fields
                ReDim CustFld4VendAR(CntNdx)
                ReDim CustFld4CustOwnerAR(CntNdx)
                ReDim CustFld4VendOwnerAR(CntNdx)


                For Indx = 0 To (FieldCnt - 1)


                    IDA = RetCustomFieldList.GetAt(Indx)

                    If Not (IDA Is Nothing) Then
                        UserTypeString = ""
                        'Get the DataExtName that the user assigned
                        If Not (IDA.DataExtName Is Nothing) Then
                            ' cfNdx advances only when a name is present. The code below relies on
                            ' cfNdx - 1 being the slot just filled for this definition.
                            CustFldAR(cfNdx) = IDA.DataExtName.GetValue()
                            cfNdx += 1
                        End If

                        'Get the DataExt type
                        If Not (IDA.DataExtType Is Nothing) Then
                            UserTypeString = UserTypeString & "  |  " & IDA.DataExtType.GetAsString() & "  |  "
                        End If

                        'Get the AssignToObject list which the user assigned
                        'just lists of the objects, not the data :(

                        dt = IDA.AssignToObjectList

                        ' The user array holds the assigned object names joined without
                        ' separators, at the same index as the field name and owner ID.
                        CustFldUserAR(cfNdx - 1) = ""
                        CustFldOwnerAR(cfNdx - 1) = IDA.OwnerID.GetValue()

                        If Not (dt Is Nothing) Then
                            Dim ent As Short

                            ent = dt.Count
                            For Indx2 = 0 To (ent - 1)
                                Detail = dt.GetAtAsString(Indx2)

                                If Indx2 > 0 Then
                                    CustFldUserAR(cfNdx - 1) &= Detail
                                Else
                                    CustFldUserAR(cfNdx - 1) = Detail
                                End If

                            Next Indx2
                            ' "Item" matches only at the start of the joined text, while "Cust"
                            ' and "Vend" match anywhere. If the list gives "Customer" and
                            ' "Vendor", the text "CustomerVendor" puts the field into both the
                            ' customer list and the vendor list.
                            If Left(CustFldUserAR(cfNdx - 1), 4) = "Item" Then
                                CustFld4ItemsAR(cf4Indx) = CustFldAR(cfNdx - 1)
                                CustFld4ItemsOwnerAR(cf4Indx) = CustFldOwnerAR(cfNdx - 1)
                                cf4Indx += 1
                            End If
                            If InStr(CustFldUserAR(cfNdx - 1), "Cust") > 0 Then
                                CustFld4CustAR(cf4Cndx) = CustFldAR(cfNdx - 1)
                                CustFld4CustOwnerAR(cf4Cndx) = CustFldOwnerAR(cfNdx - 1)
                                cf4Cndx += 1
                            End If
                            If InStr(CustFldUserAR(cfNdx - 1), "Vend") > 0 Then
                                CustFld4VendAR(cf4Vndx) = CustFldAR(cfNdx - 1)
                                CustFld4VendOwnerAR(cf4Vndx) = CustFldOwnerAR(cfNdx - 1)
                                cf4Vndx += 1
                            End If

                        End If
                    End If

                Next Indx

            End If

        End If

ExitHere:
        fnDebug("Get Data Extentions Exit ", 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Sub

' Arrays keep whatever was filled before the error; retB is set to 0 and the user is told the
' custom fields cannot be used.
ErrHandler:
        Ern = Err.Number : Erd = Err.Description
        Msg = "Get Data Extension " & CStr(Ern) & " " & Erd & " " & WhereAT
        If MyTesting = True Then Stop : Resume
        retB = 0
        Msg = "the program had an error getting the customer fields. This cannot be used " & vbCrLf & Msg
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        Resume ExitHere
    End Sub

    ''' <summary>
    ''' Walks every response and returns True only if each one has status 0. pCountry and pOutReason
    ''' go on to ParseCompanyRet, which fills the module-level CompanyRet data. A non-company
    ''' response sets pOutReason but does not stop the loop or the True result.
    ''' </summary>
    Public Function ParseCompanyQueryRs(ByRef pResponseMsgSet As QBFC16.IMsgSetResponse,
                                     ByRef pCountry As String, Optional ByRef pOutReason As String = "") As Boolean

        Dim ResponseList As QBFC16.IResponseList
        Dim Response As QBFC16.IResponse

        Dim i As Integer
        Dim ResponseType As QBFC16.ENResponseType

        On Error GoTo ErrHandler

        fnDebug("Parse Company Query Rs Entered ", 5, False, True, True, False, False, False, 2000000, 0, "")

        'First check that we got a pResponseMsgSet object
        If pResponseMsgSet Is Nothing Then
            pOutReason = "response msg set is nothing"
            GoTo ExitHere
        End If


        'Get the response list
        ResponseList = pResponseMsgSet.ResponseList
        If ResponseList Is Nothing Then
            pOutReason = "Response List is nothing"
            GoTo ExitHere
        End If

        fnDebug("Parse Company Query Rs resp cnt=" & CStr(ResponseList.Count), 5, False, True, True, False, False, False, 2000000, 0, "")

        For i = 0 To ResponseList.Count - 1
            Response = ResponseList.GetAt(i)

            ' A non-zero status asks the user via DoErrorsNoReturnCancel and ends the walk with
            ' False.
            If Response.StatusCode = 0 Then

                fnDebug("Parse Company Query Rs resp Good Return cnt=" & CStr(ResponseList.Count), 5, False, True, True, False, False, False, 2000000, 0, "")
                ' A successful response with no detail is skipped without setting a reason.
                If Response.Detail IsNot Nothing Then

                    ResponseType = Response.Type.GetValue()
                    If ResponseType = QBFC16.ENResponseType.rtCompanyQueryRs Then
                        'Upcast to more specific type here, this is safe because we checked with response.Type check above
                        CompanyRet = Response.Detail

                        ' If parsing a company record fails, the walk stops at once and its reason
                        ' is prefixed here.
                        If Not ParseCompanyRet(CompanyRet, pCountry, pOutReason) Then
                            pOutReason = "Parse Company failed " & pOutReason
                            GoTo ExitHere
                        End If

                    Else
                        ' some other response 
                        pOutReason = "Parse Company Query Rs resp is not a company resp=" & CStr(ResponseType)
                    End If

                End If

            Else
                'statuscode > 0 , error status
                pOutReason = "Parse Company Query Rs bad status code=" & Response.StatusCode & " " & Response.StatusMessage
                DoErrorsNoReturnCancel(pOutReason, "ERROR" & vbTab & vbTab & vbTab & pOutReason, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, Nothing)
                GoTo ExitHere
            End If

        Next i

        ParseCompanyQueryRs = True

ExitHere:
        ' On failure the reason is written to the status label, and Refresh repaints it at once
        ' instead of waiting for the message loop.
        If Not ParseCompanyQueryRs Then
            aTransImporterM.lblMsgCurr.Text = pOutReason
            aTransImporterM.lblMsgCurr.Refresh()
        End If
        fnDebug("Parse Company Query Rs Exit " & CStr(ParseCompanyQueryRs) & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")

        Exit Function

' Unless testing, the error text becomes pOutReason, is reported as critical, and the function
' returns False.
ErrHandler:
        Ern = Err.Number : Erd = Err.Description
        Msg = "Parse Company Query Rs err=" & Err.Number & " " & Erd
        If MyTesting = True Then Stop : Resume
        pOutReason = Msg
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        Resume ExitHere
    End Function

#End Region


End Module
