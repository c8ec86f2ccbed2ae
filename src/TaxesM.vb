' Picks a sales tax code and tax item for imported customers, transactions and transaction lines
' from the tax options on the settings forms. DoCustomerSalesTaxBy and DoTransSalesTaxBy first
' copy the selected tax option into OptsTaxesAR. They then either apply a fixed taxable or
' non-taxable default, or build a key from the billing or shipping state, postal code or county
' and resolve it through FindTaxCodeTable or the per-state drop-down rows, falling back to the
' taxable default when tax was collected. TransLineSetTax writes the chosen code onto a line's
' SalesTaxCodeRef, calling DoTransSalesTaxBy, and for tax-included non-US transactions it backs
' the tax out of the line amount and rate. The TaxCodesTab arrays and TaxCodesTabNdx have to be
' filled before any table lookup. Module state such as ThisTaxCodesTabNdx, UseItemTaxCode and
' dTotalTaxSetIn4Line stays behind after each call and is read by later calls.
Option Strict Off
Option Explicit On

Module TaxesM
    '=========================================================================================
    '   Module : TaxesM - sales tax handling for imported transactions
    '=========================================================================================
    Public CustTaxCode As String
    Public CustTaxItem As String
    Public TaxCodeDefaultToQBBol As Boolean
    ''' <summary>
    ''' Holds the line tax amount that TransLineSetTax reads from import field 62 through FixAmt; a
    ''' value above zero enables the "on" option, and a nonzero value can send a non-US line into
    ''' the table lookup.
    ''' </summary>
    Public dTotalTaxSetIn4Line As Double

    Public UseCustTaxCode As String
    Public UseTaxItemNOTUSED As String
    Public UseCustTaxItem As String
    Public CustTaxItemFromFile As String
    Public ItemTaxCode As String
    ''' <summary>
    ''' Carries over between calls: TransLineSetTax sets it from the resolved or zero tax code and
    ''' writes it to the line, and the zero-tax item path reuses whatever an earlier call left here.
    ''' </summary>
    Public UseItemTaxCode As String
    Public CustTaxCodeFromFile As String
    ''' <summary>
    ''' Gets the table row from FindTaxCodeTable, or a negative marker stored just before a lookup,
    ''' so any negative value means no row was chosen; TransLineSetTax uses it to index the shipping
    ''' column.
    ''' </summary>
    Public ThisTaxCodesTabNdx As Short
    ''' <summary>
    ''' Values 0 to 2 index the chkTaxDoLineSetNonTax check boxes in TransLineSetTax; values 3 to 6
    ''' equal the literal OptsTaxesAR indices tested for billing, shipping, both and if-collected.
    ''' </summary>
    Public Const ChksTaxesQBDoesEn As Short = 0
    Public Const ChksTaxesOnEn As Short = 1
    Public Const ChksTaxesOffEn As Short = 2

    Public Const ChksTaxesBillingEn As Short = 3
    Public Const ChksTaxesShippingEn As Short = 4
    Public Const ChksTaxesBillOrShipEn As Short = 5

    Public Const ChksTaxesIfCollectedEn As Short = 6

    'Sort 'em by type of entry - this is for new taxes
    Public OptsTaxesAR() As Boolean
    Public ThisTaxNdx As Short
    ''' <summary>
    ''' DoCustomerSalesTaxBy reads the entry at ThisTaxNdx; any nonzero total makes the customer
    ''' taxable under option 6.
    ''' </summary>
    Public TotalTaxDblAR() As Double
    Public OrigTotalTaxDBLAR() As Double
    Public Const TaxTotalEn As Short = 0
    Public Const TaxGSTEn As Short = 1
    Public Const TaxPSTEn As Short = 2
    'for new taxes
    Public Const TaxMaxEn As Short = 5
    Public Const DiscMaxEn As Short = 3
    'define Tax table info
    Public Const TaxCodeTabKeyEn As Short = 0
    Public Const TaxCodeTabTaxItemEn As Short = 1
    Public Const TaxCodeTabCodeEn As Short = 2
    Public Const TaxCodeTabRateEn As Short = 3
    Public Const TaxCodeTabShippingEn As Short = 4
    Public Const TaxCodeTabMaxEn As Short = 4

    ''' <summary>
    ''' Number of filled rows in the parallel TaxCodesTab arrays; FindTaxCodeTable scans rows 0 to
    ''' TaxCodesTabNdx - 1, and a value below 1 turns every table lookup off.
    ''' </summary>
    Public TaxCodesTabNdx As Integer
    ''' <summary>
    ''' Each key is uppercased and used as the pattern of a Like test, so it may hold wildcards such
    ''' as "9*".
    ''' </summary>
    Public TaxCodesTabKeyAR() As String 'user input key to the table
    Public TaxCodesTabItemAR() As String 'table of Tax Items
    Public TaxCodesTabCodeAR() As String 'table of Tax Codes
    Public TaxCodesTabRateStrAR() As String 'table of Tax Rates not presently used here
    ''' <summary>
    ''' Read only when ItemLogicalType is "S"; a non-empty entry replaces the row's normal tax code
    ''' for that line.
    ''' </summary>
    Public TaxCodesShippingAR() As String 'table of Tax Codes for shipping
    '=====================================================================
    Public Function DoCustomerSalesTaxBy(ByRef pAddModObj As Object, ByRef pOutTaxItem As String, ByRef pOutTaxCode As String, ByRef pTaxAmtNot0TF As String, Optional ByRef pIfTaxAmtTaxIsOn As Boolean = False, Optional ByRef pOutReason As String = "") As Boolean
        '=====================================================================
        '   Description 
        '    Input      
        '       pAddModObj =  Address Object containing BillTo or ShipTo
        '       pTaxAmtNot0TF = T, Y or 1 if tax was collected
        '    Output all or none
        '       pOutTaxItem = final Item for this 
        '       pOutTaxCode = final TaxCode,etc. for this qbtype
        '       pOutReason String name of Tax Code found
        '=====================================================================
        Dim Bts As String
        Dim County As String
        Dim SCounty As String
        Dim CountyPick As String
        Dim CountyKey As String
        Dim Cty As String
        Dim FoundA As Short
        Dim J As Integer
        Dim State As String
        Dim SState As String
        Dim PostStr As String
        Dim TaxCodeStr As String
        Dim TaxItemStr As String
        Dim ZipStr As String
        On Error GoTo DoErr
        ' retB is reset so a value left by an earlier error prompt does not carry over.
        CommonM.retB = 0
        pOutReason = ""

        ' With chkDontUseNewTaxes checked the whole body is skipped and the function returns False
        ' with the outputs untouched.
        If Not frmInternal.chkDontUseNewTaxes.Checked Then
            'we do not need to enter TaxCodeTBL  rates here as we get them from QB'
            PostStr = ""
            Bts = ""
            CountyPick = ""
            ' For any QBCountry other than US or UK the call returns True at once and sets no tax
            ' values.
            If Not ((QBCountry = "US") Or (QBCountry = "UK")) Then
                GoTo NotUSTaxes
            End If
            ' The array has Count + 1 slots but only 0 to Count - 1 are filled, so the last slot
            ' stays False.
            ReDim OptsTaxesAR(aTransImporterM.FormSettings.optTaxesNewCust.Count)
            FoundA = aTransImporterM.FormSettings.optTaxesNewCust.Count() - 1
            For J = 0 To FoundA
                OptsTaxesAR(J) = aTransImporterM.FormSettings.optTaxesNewCust(J).Checked
            Next
            ' Customer tax is assigned only when PaySalesTax is not negative or DoingQBOE is set;
            ' otherwise the call returns True with the outputs unchanged.
            If Not ((PaySalesTax > -1) Or (DoingQBOE)) Then GoTo NotUSTaxes
            ' The fixed choices are tested first, so options 0, 1 and 2 never read the address.
            If OptsTaxesAR(0) Then
                'nothing to do, no Tax Code will be used in Line
                GoTo NotUSTaxes
            ElseIf OptsTaxesAR(2) Then 'Taxes never
                pOutTaxCode = DefaultNonTaxableSalesTaxCode
                pOutTaxItem = aTransImporterM.FormSettings.cboTaxItem.Text
                If pOutTaxCode = "" Then pOutTaxCode = DefaultNonTaxableSalesTaxCode
            ElseIf OptsTaxesAR(1) Then
                pOutTaxCode = DefaultTaxableSalesTaxCode
                pOutTaxItem = aTransImporterM.FormSettings.cboTaxItem.Text
                If pOutTaxCode = "" Then pOutTaxCode = DefaultTaxableSalesTaxCode
            Else
                'collect on any fields if turned on
                GetFldIfThere(County, pgmFBCounty, True, 0)
                GetFldIfThere(SCounty, pgmFSCounty, True, 0)
                If Not pAddModObj.BillAddress Is Nothing Then
                    ' Resume Next lets an address object without a State or Province property
                    ' leave the value blank instead of raising.
                    On Error Resume Next
                    ' The billing state or province goes into Cty and the billing postal code into
                    ' State; the picks below depend on that pairing.
                    QBGetVal(pAddModObj.BillAddress.State, Cty, False, False, False)
                    If Cty = "" Then
                        QBGetVal(pAddModObj.BillAddress.Province, Cty, False, False, False)
                    End If
                    On Error GoTo DoErr
                    QBGetVal(pAddModObj.BillAddress.PostalCode, State, False, False, False)
                End If
                If Not pAddModObj.ShipAddress Is Nothing Then
                    On Error Resume Next
                    QBGetVal(pAddModObj.ShipAddress.State, SState, False, False, False)
                    ' The shipping province fills Cty only when the billing state and province
                    ' were both blank; the shipping state itself goes to SState.
                    If Cty = "" Then
                        QBGetVal(pAddModObj.ShipAddress.Province, Cty, False, False, False)
                    End If
                    On Error GoTo DoErr
                    QBGetVal(pAddModObj.ShipAddress.PostalCode, ZipStr, False, False, False)
                End If
                If OptsTaxesAR(6) Then
                    'taxable if tax was calculated for the line or collected
                    B = False
                    ' Only the first character is checked, case-insensitively, so "yes", "True"
                    ' and "1" count as collected while "0" or "No" do not.
                    If pTaxAmtNot0TF <> "" Then Bts = UCase(Left(pTaxAmtNot0TF, 1)) : B = (Bts = "T") Or (Bts = "Y") Or (Bts = "1")
                    If (TotalTaxDblAR(ThisTaxNdx) <> 0) Or B Then
                        pOutTaxCode = DefaultTaxableSalesTaxCode
                        pOutTaxItem = aTransImporterM.FormSettings.cboTaxItem.Text
                    Else
                        pOutTaxCode = DefaultNonTaxableSalesTaxCode
                        pOutTaxItem = aTransImporterM.FormSettings.cboNonTaxItem.Text
                    End If
                Else
                    'This Option need to get Tax by State or PostalCode
                    If OptsTaxesAR(3) Then
                        'Billing
                        Bts = Cty : If Bts = "" Then Bts = SState
                        PostStr = State : If PostStr = "" Then PostStr = ZipStr
                        CountyPick = County
                    ElseIf OptsTaxesAR(4) Then
                        'Shipping
                        Bts = SState : If Bts = "" Then Bts = Cty
                        PostStr = ZipStr : If PostStr = "" Then PostStr = State
                        CountyPick = SCounty
                    ElseIf OptsTaxesAR(5) Then	'we will use shipping if both fields are the same as billing
                        Bts = (Cty & vbTab) & SState
                        PostStr = (State & vbTab) & ZipStr
                        CountyPick = (County & vbTab) & SCounty
                    End If
                    If QBCountry = "US" Then
                        ' A US postal code that lost its leading zero is restored, for example
                        ' "2134" becomes "02134".
                        If Len(PostStr) = 4 Then
                            PostStr = "0" & PostStr
                        End If
                    End If
                    TaxCodeStr = UCase(Bts)
                    TaxItemStr = UCase(PostStr)
                    CountyKey = UCase(CountyPick)
                    ThisTaxCodesTabNdx = -23939
                    ' The table key is the state by default, or the postal code or county when one
                    ' of those external-file options is checked.
                    If aTransImporterM.FormSettings.optTaxUseStateCodeExternalFile.Checked Or aTransImporterM.FormSettings.optTaxUsePostalCodeExternalFile.Checked Or aTransImporterM.FormSettings.optTaxUseCountyExternalFile.Checked Then
                        ' After a table lookup the code always jumps to SaveCustomer and skips the
                        ' drop-down rows; if no row matched, the outputs keep their incoming
                        ' values.
                        If TaxCodesTabNdx > 0 Then
                            Cty = "" : SState = "" : ZipStr = ""
                            ZipStr = TaxCodeStr
                            If aTransImporterM.FormSettings.optTaxUsePostalCodeExternalFile.Checked Then
                                ZipStr = TaxItemStr
                            ElseIf aTransImporterM.FormSettings.optTaxUseCountyExternalFile.Checked Then
                                ZipStr = CountyKey
                            End If
                            ThisTaxCodesTabNdx = FindTaxCodeTable(ZipStr)
                            If ThisTaxCodesTabNdx > -1 Then
                                pOutTaxCode = TaxCodesTabCodeAR(ThisTaxCodesTabNdx)
                                pOutTaxItem = TaxCodesTabItemAR(ThisTaxCodesTabNdx)
                            End If
                            GoTo SaveCustomer
                        End If
                    End If
                    'Sales Tax Drop Down option
                    If aTransImporterM.FormSettings.optTaxUseDropDown.Checked Then
                        pOutTaxItem = ""
                        pOutTaxCode = ""
                        ' The loop bound comes from cboItemTax, so txtSalesTaxState and cboTaxCode
                        ' need at least that many entries; the first enabled, non-empty state
                        ' equal to the key wins.
                        FoundA = aTransImporterM.FormSettings.cboItemTax.Count() - 1
                        For J = 0 To FoundA
                            If aTransImporterM.FormSettings.txtSalesTaxState(J).Enabled Then
                                If aTransImporterM.FormSettings.txtSalesTaxState(J).Text <> "" Then
                                    If TaxCodeStr = UCase(aTransImporterM.FormSettings.txtSalesTaxState(J).Text) Then
                                        'cboItemTax is Item also  - This is a Tax Group Item that contains various taxing Authoritoies in the above state
                                        pOutTaxItem = aTransImporterM.FormSettings.cboItemTax(J).Text
                                        pOutTaxCode = aTransImporterM.FormSettings.cboTaxCode(J).Text
                                        If pOutTaxCode = "" Then pOutTaxCode = DefaultTaxableSalesTaxCode
                                        Exit For
                                    End If
                                End If
                            End If
                        Next J
                    End If
' Both the table path and the drop-down path end here; taxable defaults are set only when both
' outputs are blank, tax was collected and pIfTaxAmtTaxIsOn is True.
SaveCustomer:
                    Bts = UCase(Left(pTaxAmtNot0TF, 1))
                    B = (Bts = "T") Or (Bts = "Y") Or (Bts = "1")
                    If (pOutTaxCode = "") And (pOutTaxItem = "") Then
                        If B Then
                            If pIfTaxAmtTaxIsOn Then
                                pOutTaxCode = DefaultTaxableSalesTaxCode
                                pOutTaxItem = aTransImporterM.FormSettings.cboTaxItem.Text
                            End If
                        End If
                    End If
                End If
            End If
NotUSTaxes:
            DoCustomerSalesTaxBy = True
        End If
DoExit:
        Exit Function
' The two listed error numbers resume at the next statement so that the address reads can
' continue; any other error is reported and the function returns False through DoExit.
DoErr:
        Ern = Err.Number : Erd = Err.Description
        Msg = "Do Customer Sales Tax By Err=" & CStr(Ern) & " " & Erd
        If MyTesting Then
            If Ern = 438 Or Ern = -2147220725 Then Resume Next
            Stop : Resume
        End If
        If Ern = 438 Or Ern = -2147220725 Then Resume Next
        If MyTesting Then Stop : Resume
        DoErrorsNoReturn(Msg, "INFO" & vbTab & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        Resume DoExit
    End Function
    '=====================================================================
    Public Function DoTransSalesTaxBy(ByRef pTransAdd As Object, ByRef pOutTaxItem As String, ByRef pOutTaxCode As String, ByRef pTaxAmtNot0TF As String, Optional ByRef pIfTaxAmtTaxIsOn As Boolean = False, Optional ByRef pWhere As String = "", Optional ByRef pOutReason As String = "") As Boolean
        '=====================================================================
        '   Description 
        '    Input      
        '       pTransAdd =  The Trans Address Object
        '       pTaxAmtNot0TF = T, Y or 1 if tax was collected
        '    Output 
        '       pOutTaxItem = final Item for this 
        '       pOutTaxCode = final TaxCode,etc. for this qbtype
        '       pOutReason String error text
        '=====================================================================
        Dim J As Integer
        Dim Ndx As Integer
        Dim FoundA As Integer
        Dim Bts As String
        Dim BState As String
        Dim BZip As String
        Dim SState As String
        Dim SZip As String
        Dim TransCountryB As String
        Dim TransCountryS As String
        Dim StatePick As String
        Dim ZipPick As String
        Dim CountryPick As String
        Dim TaxCodeStr As String
        Dim TaxItemStr As String
        Try
            fnDebug("Do Trans Sales Tax By Entered New Taxes=" & CStr(aTransImporterM.FormInternal.chkDontUseNewTaxes.Checked) & "/" & pTaxAmtNot0TF & "/" & CStr(pIfTaxAmtTaxIsOn) & " PaySalesTax=" & CStr(PaySalesTax), 5, False, True, True, False, False, False, 2000000, 0, "")
            If Not aTransImporterM.FormInternal.chkDontUseNewTaxes.Checked Then
                ' OptsTaxesAR is rebuilt here, so this call overwrites the options array that the
                ' customer routine filled.
                ReDim OptsTaxesAR(aTransImporterM.FormSettings.optTaxesNewCust.Count)
                FoundA = aTransImporterM.FormSettings.optTaxesNewCust.Count() - 1
                For J = 0 To FoundA
                    OptsTaxesAR(J) = aTransImporterM.FormSettings.optTaxesNewCust(J).Checked
                Next
                pOutTaxItem = ""
                pOutTaxCode = ""
                ' A negative PaySalesTax returns True with both outputs blank.
                If PaySalesTax < 0 Then DoTransSalesTaxBy = True : GoTo EndIt
                ZipPick = "" : StatePick = "" : CountryPick = ""
                ' A non-empty field 108 value is used as the tax code exactly as imported, and the
                ' tax item stays blank.
                GetIfThereEither(Bts, 108, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
                If Bts <> "" Then
                    pOutTaxCode = Bts
                    DoTransSalesTaxBy = True
                    GoTo EndIt
                ElseIf OptsTaxesAR(0) Then
                    'nothing to do, no Tax Code will be used in Line
                    DoTransSalesTaxBy = True
                    GoTo EndIt
                ElseIf OptsTaxesAR(2) Then 'Taxes never
                    pOutTaxCode = DefaultNonTaxableSalesTaxCode
                    DoTransSalesTaxBy = True
                    ' The non-taxable item comes from import field 65 when present, else from
                    ' cboTaxItem.
                    GetIfThereEither(pOutTaxItem, 65, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
                    If pOutTaxItem = "" Then pOutTaxItem = aTransImporterM.FormSettings.cboTaxItem.Text
                    If pOutTaxCode = "" Then pOutTaxCode = DefaultNonTaxableSalesTaxCode
                    GoTo EndIt
                ElseIf OptsTaxesAR(1) Then 'Taxes always
                    pOutTaxCode = DefaultTaxableSalesTaxCode
                    pOutTaxItem = aTransImporterM.FormSettings.cboTaxItem.Text
                    If pOutTaxCode = "" Then pOutTaxCode = DefaultTaxableSalesTaxCode
                    DoTransSalesTaxBy = True
                    GoTo EndIt
                Else
                    'collect on any fields if there is a Bill address
                    If pTransAdd.BillAddress IsNot Nothing Then
                        If Trim(BState) = "" Then
                            Try
                                QBGetVal(pTransAdd.BillAddress.State, BState, False, False, False)
                            Catch ex As Exception
                                J = J
                            End Try
                            Try
                                If BState = "" Then  ' Try it as a PROVINCE
                                    QBGetVal(pTransAdd.BillAddress.Province, BState, False, False, False)
                                End If
                            Catch ex As Exception
                                J = J
                            End Try
                        End If
                        ' The postal code and country reads are outside the inner Try blocks, so a
                        ' failure there ends the call in the outer Catch.
                        QBGetVal(pTransAdd.BillAddress.PostalCode, BZip, False, False, False)
                        QBGetVal(pTransAdd.BillAddress.Country, TransCountryB, False, False, False)
                    End If
                    'collect on any fields if there is a Ship address
                    If pTransAdd.ShipAddress IsNot Nothing Then
                        If Trim(SState) = "" Then
                            Try
                                QBGetVal(pTransAdd.ShipAddress.State, SState, False, False, False)
                            Catch ex As Exception
                                J = J
                            End Try
                            Try
                                If SState = "" Then  ' Try it as a PROVINCE
                                    QBGetVal(pTransAdd.ShipAddress.Province, SState, False, False, False)
                                End If
                            Catch ex As Exception
                                J = J
                            End Try
                        End If
                        QBGetVal(pTransAdd.ShipAddress.PostalCode, SZip, False, False, False)
                        QBGetVal(pTransAdd.ShipAddress.Country, TransCountryS, False, False, False)
                    End If
                    ' The picks mirror the customer routine, but the country is also chosen; in
                    ' both-addresses mode the country prefers shipping.
                    If OptsTaxesAR(3) Then
                        'Billing
                        StatePick = BState : If StatePick = "" Then StatePick = SState
                        ZipPick = BZip : If ZipPick = "" Then ZipPick = SZip
                        CountryPick = TransCountryB : If CountryPick = "" Then CountryPick = TransCountryS
                    ElseIf OptsTaxesAR(4) Then
                        'Shipping
                        StatePick = SState : If StatePick = "" Then StatePick = BState
                        ZipPick = SZip : If ZipPick = "" Then ZipPick = BZip
                        CountryPick = TransCountryS : If CountryPick = "" Then CountryPick = TransCountryB
                    ElseIf OptsTaxesAR(5) Then	'we will use shipping if both fields are the same as billing
                        StatePick = BState & vbTab & SState
                        ZipPick = BZip & vbTab & SZip
                        CountryPick = TransCountryS : If CountryPick = "" Then CountryPick = TransCountryB
                    Else
                        'no field pick - use shipping
                        StatePick = SState
                        ZipPick = SZip
                        CountryPick = TransCountryS : If CountryPick = "" Then CountryPick = TransCountryB
                    End If
                    TaxCodeStr = UCase(StatePick)
                    TaxItemStr = UCase(ZipPick)
                    ' A country that does not match QBCountry, compared case-insensitively,
                    ' presets the non-taxable code and item; a table or drop-down match later can
                    ' still replace them.
                    If UCase(CountryPick) <> UCase(QBCountry) Then 'most Countries that are not US have a NON Tax Code
                        pOutTaxCode = DefaultNonTaxableSalesTaxCode
                        pOutTaxItem = aTransImporterM.FormSettings.cboNonTaxItem.Text
                    End If
                    ThisTaxCodesTabNdx = -11231
                    'lookup Tax Codes in the Tax Code table
                    If aTransImporterM.FormSettings.optTaxUseStateCodeExternalFile.Checked Or aTransImporterM.FormSettings.optTaxUsePostalCodeExternalFile.Checked Then
                        If TaxCodesTabNdx > 0 Then
                            BState = "" : SState = "" : SZip = ""
                            SZip = TaxCodeStr
                            If aTransImporterM.FormSettings.optTaxUsePostalCodeExternalFile.Checked Then
                                SZip = TaxItemStr
                            End If
                            Ndx = FindTaxCodeTable(SZip)
                            ThisTaxCodesTabNdx = Ndx
                            If Ndx > -1 Then
                                pOutTaxCode = TaxCodesTabCodeAR(Ndx)
                                pOutTaxItem = TaxCodesTabItemAR(Ndx)
                            End If
                            GoTo SaveTrans
                        End If
                    End If
                    'Sales Tax Drop Down option
                    FoundA = aTransImporterM.FormSettings.cboItemTax.Count() - 1
                    For J = 0 To FoundA
                        ' Both outputs are cleared on every pass for a home-country transaction.
                        ' After the loop they hold the matching row's item and code, or else any
                        ' non-taxable code set above for a foreign country.
                        If UCase(CountryPick) = UCase(QBCountry) Then pOutTaxItem = "" : pOutTaxCode = ""
                        If aTransImporterM.FormSettings.txtSalesTaxState(J).Enabled Then
                            If aTransImporterM.FormSettings.txtSalesTaxState(J).Text <> "" Then
                                If TaxCodeStr = UCase(aTransImporterM.FormSettings.txtSalesTaxState(J).Text) Then
                                    'cboItemTax is Item also  - This is a Tax Group Item that contains various taxing Authoritoies in the above state
                                    pOutTaxItem = aTransImporterM.FormSettings.cboItemTax(J).Text
                                    pOutTaxCode = aTransImporterM.FormSettings.cboTaxCode(J).Text
                                    If pOutTaxCode = "" Then pOutTaxCode = DefaultTaxableSalesTaxCode
                                    Exit For
                                End If
                            End If
                        End If
                    Next J
' When both outputs are blank and the first character of pTaxAmtNot0TF is T, Y or 1, the taxable
' default is applied; unlike the customer routine this does not depend on pIfTaxAmtTaxIsOn.
SaveTrans:
                    Bts = UCase(Left(pTaxAmtNot0TF, 1))
                    B = (Bts = "T") Or (Bts = "Y") Or (Bts = "1")
                    If (pOutTaxCode = "") And (pOutTaxItem = "") Then
                        If B Then
                            pOutTaxCode = DefaultTaxableSalesTaxCode
                            GetIfThereEither(pOutTaxItem, 65, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
                            If pOutTaxItem = "" Then pOutTaxItem = aTransImporterM.FormSettings.cboTaxItem.Text
                        End If
                    End If
                End If
            End If 'new taxes are set
        Catch ex As Exception
            ' The function result stays False; pOutReason gets the message and any inner exception
            ' message for the caller.
            Ern = Err.Number : Erd = ex.Message
            pOutReason = "Do Trans Sales Tax By Err=" & CStr(Err.Number) & " " & ex.Message
            If Not ex.InnerException Is Nothing Then
                pOutReason = pOutReason & " " & ex.InnerException.Message
            End If
            If MyTesting Then Stop
            DoErrorsNoReturn(pOutReason, "ERROR" & vbTab & CStr(InCntWorkingOn) & vbTab & aTransImporterM.TheName & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        End Try
' Reached from every GoTo and from the normal end, so each exit is logged with the final code and
' item.
EndIt:
        fnDebug("Do Trans Sales Tax By Exit " & CStr(DoTransSalesTaxBy) & " " & pOutReason & " TaxCode=" & pOutTaxCode & "/" & pOutTaxItem, 5, False, True, True, False, False, False, 2000000, 0, "")
    End Function
    '=====================================================================
    Public Function SetTaxStuffForTransQBOEOnlin(ByRef pWhere As String, Optional ByRef pTaxCode As String = "") As Boolean
        '=====================================================================
        'not really usefull or used.
        '   Description  Set Tax Stuff
        '=====================================================================
        On Error GoTo DoErr

        SetTaxStuffForTransQBOEOnlin = True
DoExit:
        fnDebug("Set Tax Stuff Code/Item=" & UseCustTaxCode & "/" & UseCustTaxItem, 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function
DoErr:
        Ern = Err.Number : Erd = Err.Description
        Msg = "Set Tax Stuff Err=" & CStr(Ern) & " " & Erd
        If MyTesting Then Stop : Resume
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        Resume DoExit
    End Function
    '=====================================================================
    Public Function FindTaxCodeTable(ByRef pkey As Object) As Integer
        '=====================================================================
        '   Description  look a key up in the Tax Code table
        '   Input: pkey we are looking for, several keys may be separated by tabs
        '   Output: the index that it was found at -2 if not found -1 for error
        '=====================================================================
        Dim I As Integer
        Dim J As Integer
        Dim K As Integer
        Dim M As Integer
        Dim MyKey As String
        Dim MyLine As String
        Dim MyLiAR() As String

        ' Returns -1 for an empty table or an empty key, not only on error.
        FindTaxCodeTable = -1
        On Error GoTo DoErr
        ' Splitting on tabs lets one call test several candidate keys, such as a billing and a
        ' shipping state.
        MyKey = UCase(Trim(pkey))
        MyLiAR = Split(MyKey, vbTab)
        If TaxCodesTabNdx < 1 Then Exit Function
        If MyKey = "" Then Exit Function
        'we have to go through the whole table, the table keys may hold wildcards
        M = TaxCodesTabNdx - 1
        For J = 0 To M
            MyLine = UCase(TaxCodesTabKeyAR(J))
            If MyLine <> "" Then
                'we may have a user multiChoice here - have to look for all of them
                K = UBound(MyLiAR)
                For I = 0 To K
                    MyKey = MyLiAR(I)
                    If MyKey <> "" Then
                        ' The table row is the pattern: row "9*" matches key "90210", and "?", "#"
                        ' and "[...]" act as pattern characters too.
                        If MyKey Like MyLine Then 'we found it
                            FindTaxCodeTable = J
                            Exit Function
                        End If
                    End If
                Next
            End If
        Next
        FindTaxCodeTable = -2
        Exit Function
' The two listed error numbers resume at the next statement; any other error is reported and
' leaves the result at -1.
DoErr:
        Ern = Err.Number : Erd = Err.Description
        Msg = "Find Tax Code Table Err=" & CStr(Ern) & " " & Erd
        If MyTesting Then Stop : Resume
        If Ern = 438 Or Ern = -2147220725 Then Resume Next
        DoErrorsNoReturn(Msg, "INFO" & vbTab & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
    End Function
    '=====================================================================
    Public Function TransLineSetTax(ByRef pLineObj As Object, Optional ByRef pWasSetOn As Boolean = False, Optional ByRef pAddObj As Object = Nothing, Optional ByRef pTaxCode As String = "", Optional ByRef pOutReason As String = "") As Boolean
        '=====================================================================
        '   Description  Set the Sales Tax Code of a transaction line
        '   Input:   pLineObj the line, pAddObj the transaction, pTaxCode the Tax Code to use
        '   Output:  pWasSetOn True if a Tax Code was set, pOutReason error text
        '=====================================================================
        Dim J As Short
        Dim Ndx As Short
        Dim Dec3 As Short 'decimal point size to use with Amount size
        Dim ErrStr As String = ""
        Dim BSetOn As Boolean
        Dim BIsTaxed As Boolean
        Dim Bts As String
        Dim Cty As String
        Dim State As String
        Dim County As String
        Dim CountryStr As String
        Dim ItemStr As String
        Dim ItemTaxable As String
        Dim AmtStr As String
        Dim CodeStr As String
        Dim TaxCodeStr As String
        Dim TaxItemStr As String
        Dim BaseTaxCodeStr As String
        Dim RateStrOL As String
        Dim PriceDecStr As String = ""
        Dim PriceStr As String = ""
        Dim LineQtyStr As String = ""
        Dim OrTaxAmt As Double = 0
        Dim HDec As Double = 0
        Dim AmtDec As Double = 0
        Dim UnitDec As Double = 0
        Dim PriceDec As Double = 0
        Dim QtyDec As Double
        ' Price decimals outside 2 to 9 fall back to 5; for example "12" gives 5.
        Dec3 = ValDecSymFun(aTransImporterM.FormSettings.txtPriceDecimals.Text, ErrStr)
        If (Dec3 < 2) Or (Dec3 > 9) Then Dec3 = 5
        On Error GoTo DoErr
        retB = 0

        pOutReason = ""
        If Not frmInternal.chkDontUseNewTaxes.Checked Then
            ErrStr = "Trans Line Set Tax Entry "
            fnDebug(ErrStr, 5, False, True, True, False, False, False, 2000000, 0, "")

            WhereAT = "Trans Line Set Tax 593 "
            ' Reads the line tax amount from field 62; the stored value decides the "on" option,
            ' the non-US lookup and the zero-code choice below.
            GetIfThereEither(Bts, 62, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")

            'the amount is forced to two digits at least
            dTotalTaxSetIn4Line = FixAmt(Bts, False, True)
            Bts = "" 'release this memory
            'Okay first check if a zero Tax Code Item was selected
            If QBCountry <> "US" Then
                WhereAT = "Trans Line Set Tax 603 "
                If (ThisItemNdx > -1) Then
                    If ItemLogicalType = "" Then
                        ' The item's tax code is compared only over the length of the zero-code
                        ' text, case-insensitively; with zero code "Z", item codes "Z" and "ZR"
                        ' both match.
                        If UCase(Left(ItemXTaxCodeAR(ThisItemNdx), Len(aTransImporterM.FormSettings.cboTaxCodeZero.Text))) = UCase(aTransImporterM.FormSettings.cboTaxCodeZero.Text) Then
                            ' UseItemTaxCode here is whatever an earlier call left; when it is
                            ' blank nothing is written to the line.
                            If UseItemTaxCode <> "" Then
                                J = J : CodeStr = UseItemTaxCode
                                QBSetVal(pLineObj.SalesTaxCodeRef.FullName, CodeStr, False, False, False, "", True, "0.00", "")
                                ' Jumps to DoNoSales return True but leave pWasSetOn unchanged,
                                ' because it is not assigned on this path.
                                GoTo DoNoSales
                            Else
                                GoTo DoNoSales
                            End If
                        End If
                    End If
                End If
                ThisTaxCodesTabNdx = -11231
                Cty = ""
                CountryStr = "" : ItemStr = ""
                AmtStr = pLineObj.Type.GetAsString
                AmtStr = Left(AmtStr, Len(AmtStr) - 3) 'take _TYPE off for Discount Line Item Rate Types
                'the Tax Codes may be looked up through a Tax Code table
                If Not pAddObj.ShipAddress Is Nothing Then
                    QBGetVal(pAddObj.ShipAddress.Country, CountryStr, False, False, False)
                    QBGetVal(pAddObj.ShipAddress.State, ItemStr, False, False, False)
                End If
                If CountryStr = "" Then QBGetVal(pAddObj.BillAddress.Country, CountryStr, False, False, False)
                WhereAT = "Trans Line Set Tax 631 "
                ' A known foreign country gets the zero code, or the taxable default when that box
                ' is empty, and the line is finished.
                If (CountryStr <> QBCountry) And CountryStr <> "" Then
                    CodeStr = aTransImporterM.FormSettings.cboTaxCodeZero.Text
                    On Error Resume Next
                    If CodeStr = "" Then CodeStr = DefaultTaxableSalesTaxCode
                    WhereAT = "Trans Line Set Tax 636 "
                    QBSetVal(pLineObj.SalesTaxCodeRef.FullName, CodeStr, False, False, False, "", True, "0.00", "")
                    On Error GoTo DoErr
                    BSetOn = True : pWasSetOn = BSetOn : GoTo DoNoSales
                End If
                ' The state or province is the table key; the billing state is read only when
                ' shipping gave none.
                If ItemStr = "" Then QBGetVal(pAddObj.BillAddress.State, ItemStr, False, False, False)
                WhereAT = "Trans Line Set Tax 648 "  'this Is a Tax table - codes are selected by the state or province of the site
                County = UCase(ItemStr)
                If County <> "" Then
                    Ndx = FindTaxCodeTable(County)
                    ThisTaxCodesTabNdx = Ndx
                    If Ndx > -1 Then
                        CodeStr = TaxCodesTabCodeAR(Ndx)
                        If ItemLogicalType = "S" Then 'use shipping Tax Code
                            If TaxCodesShippingAR(ThisTaxCodesTabNdx) <> "" Then CodeStr = TaxCodesShippingAR(ThisTaxCodesTabNdx)
                        End If
                        On Error Resume Next
                        If CodeStr = "" Then CodeStr = DefaultTaxableSalesTaxCode
                        WhereAT = "Trans Line Set Tax 667 "
                        QBSetVal(pLineObj.SalesTaxCodeRef.FullName, CodeStr, False, False, False, "", True, "0.00", "")
                        On Error GoTo DoErr
                        BSetOn = True : pWasSetOn = BSetOn
                        GoTo DoNoSales
                    End If
                End If
            End If
            ' BIsTaxed needs TaxCodeDefaultToQBBol to be False and the item-taxable field to be
            ' exactly "Y", "T" or "1"; "y" or "Yes" do not match here.
            BIsTaxed = False
            If Not (TaxCodeDefaultToQBBol) Then
                GetFldIfThere(ItemTaxable, pgmFItemIsTaxable, True, 0)
                If ItemTaxable = "Y" Or ItemTaxable = "T" Or ItemTaxable = "1" Then BIsTaxed = True
            End If
            ' The Off box or a taxed item writes pTaxCode or the taxable default; the QBDoes box
            ' on an untaxed item writes the non-taxable default without setting BSetOn; the On box
            ' needs a positive line tax amount.
            If (aTransImporterM.FormSettings.chkTaxDoLineSetNonTax(ChksTaxesOffEn).Checked) Or (BIsTaxed) Then
                If (PaySalesTax > -1) Then
                    On Error Resume Next
                    TaxCodeStr = pTaxCode
                    If TaxCodeStr = "" Then TaxCodeStr = DefaultTaxableSalesTaxCode
                    WhereAT = "Trans Line Set Tax 694 "
                    QBSetVal(pLineObj.SalesTaxCodeRef.FullName, TaxCodeStr, False, False, False, "", True, "0.00", "")
                    On Error GoTo DoErr
                    BSetOn = True
                End If
            ElseIf (aTransImporterM.FormSettings.chkTaxDoLineSetNonTax(ChksTaxesQBDoesEn).Checked) And (Not (BIsTaxed)) Then
                If (PaySalesTax > -1) Then
                    TaxCodeStr = pTaxCode
                    If TaxCodeStr = "" Then TaxCodeStr = DefaultTaxableSalesTaxCode
                    On Error Resume Next
                    QBSetVal(pLineObj.SalesTaxCodeRef.FullName, DefaultNonTaxableSalesTaxCode, False, False, False, "", True, "0.00", "")
                    On Error GoTo DoErr
                End If
            ElseIf (aTransImporterM.FormSettings.chkTaxDoLineSetNonTax(ChksTaxesOnEn).Checked) And (dTotalTaxSetIn4Line > 0) And (Not (BIsTaxed)) Then
                If (PaySalesTax > -1) And (dTotalTaxSetIn4Line > 0) Then
                    TaxCodeStr = pTaxCode
                    If TaxCodeStr = "" Then TaxCodeStr = DefaultTaxableSalesTaxCode
                    On Error Resume Next
                    QBSetVal(pLineObj.SalesTaxCodeRef.FullName, TaxCodeStr, False, False, False, "", True, "0.00", "")
                    On Error GoTo DoErr
                    BSetOn = True
                End If
            End If
            WhereAT = "Trans Line Set Tax 723 "
            TaxItemStr = ""
            BaseTaxCodeStr = ""
            ' CStr(True) is "True", whose first letter "T" counts as collected, so
            ' DoTransSalesTaxBy falls back to the taxable default when nothing else matches; the
            ' cboTaxCodeNZ preset survives only if that call returns before clearing its outputs.
            If (QBCountry <> "US") And Not (BSetOn) Then
                BaseTaxCodeStr = aTransImporterM.FormSettings.cboTaxCodeNZ.Text
                WhereAT = "Trans Line Set Tax 727 "
                If Not DoTransSalesTaxBy(pAddObj, TaxItemStr, BaseTaxCodeStr, CStr(True), False, "", "") Then
                    J = J
                End If
                If BaseTaxCodeStr <> "" Then
                    'when Tax Code was found code grabbed
                    pLineObj.IsTaxable.setValue(True)
                    On Error Resume Next
                    pLineObj.SalesTaxCodeRef.FullName.setValue(BaseTaxCodeStr)
                    On Error GoTo DoErr
                Else 'Code not found
                    BaseTaxCodeStr = aTransImporterM.FormSettings.cboTaxCodeNZ.Text
                End If
            End If
            WhereAT = "Trans Line Set Tax 741 "
            'We get item Tax stuff here from the generic tables
            GetIfThereEither(TaxCodeStr, 108, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
            If TaxCodeStr = "" Then
                GetIfThereEither(TaxCodeStr, 6, False, aTransImporterM.FormSettings.cboCol, Nothing, False, False, "", 0, True, -4, "", "")
            End If
            CodeStr = TaxCodeStr
            If TaxCodeStr <> "" Then
                QBSetVal(pLineObj.SalesTaxCodeRef.FullName, TaxCodeStr, False, False, False, "", True, "0.00", "")
            End If

            ' Taxed items, and non-US lines with tax but no code yet, are resolved through
            ' DoTransSalesTaxBy here; all other lines go to the Else branch, which always writes
            ' UseItemTaxCode.
            If BIsTaxed Or ((QBCountry <> "US") And (dTotalTaxSetIn4Line <> 0) And (Not (BSetOn))) Then
                WhereAT = "Trans Line Set Tax 778 "
                BaseTaxCodeStr = aTransImporterM.FormSettings.cboTaxCodeNZ.Text
                If Not DoTransSalesTaxBy(pAddObj, TaxItemStr, BaseTaxCodeStr, CStr(True), False, "", "") Then
                    J = J
                End If
                If BaseTaxCodeStr <> "" Then
                    'when Tax Code was found code grabbed
                    pLineObj.IsTaxable.setValue(True)
                    On Error Resume Next
                    pLineObj.SalesTaxCodeRef.FullName.setValue(BaseTaxCodeStr)
                    On Error GoTo DoErr
                Else 'Code not found and Needs to be set to 0 
                    ' If no code was found and the line has no tax, the zero code is chosen;
                    ' otherwise UseItemTaxCode gets the blank result, and neither choice is
                    ' written to the line in this branch.
                    If dTotalTaxSetIn4Line = 0 Then
                        BaseTaxCodeStr = aTransImporterM.FormSettings.cboTaxCodeZero.Text
                        BSetOn = True
                        UseItemTaxCode = aTransImporterM.FormSettings.cboTaxCodeZero.Text
                        J = J
                    Else
                        UseItemTaxCode = BaseTaxCodeStr
                        J = J
                    End If
                    J = J
                End If
            Else
                ' Fields 65 and 108 prefill the item and code; Cty and State are reused as
                ' buffers, and the results are copied back only when DoTransSalesTaxBy returns
                ' True and they are not blank, so the prefill stays when the lookup finds nothing.
                If TaxItemStr = "" Then
                    GetIfThereEither(TaxItemStr, 65, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
                End If
                If BaseTaxCodeStr = "" Then
                    GetIfThereEither(BaseTaxCodeStr, 108, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
                End If
                Cty = TaxItemStr
                State = BaseTaxCodeStr
                ' The collected flag is "True" when the line tax is nonzero and "False" otherwise,
                ' and only the first letter is tested.
                If Not DoTransSalesTaxBy(pAddObj, Cty, State, CStr(Not (dTotalTaxSetIn4Line = 0)), False, "", "") Then
                    J = J
                Else
                    If State <> "" Then BaseTaxCodeStr = State
                    If Cty <> "" Then TaxItemStr = Cty
                End If
                ' A blank code becomes the zero code, a code equal to the zero code stays zero,
                ' and any other code marks the transaction tax-included.
                If BaseTaxCodeStr = "" Then
                    BaseTaxCodeStr = aTransImporterM.FormSettings.cboTaxCodeZero.Text
                    UseItemTaxCode = aTransImporterM.FormSettings.cboTaxCodeZero.Text
                    J = J
                ElseIf BaseTaxCodeStr <> aTransImporterM.FormSettings.cboTaxCodeZero.Text Then
                    UseItemTaxCode = BaseTaxCodeStr
                    'following is the key statement
                    WhereAT = "Trans Line Set Tax 778 "
                    pAddObj.IsTaxIncluded.SetValue(True)
                    J = J
                    If Not pAddObj Is Nothing Then pAddObj.IsTaxIncluded.getValue = True
                    'get percentage amount use decimal point to create Unit Price 
                    PriceDecStr = Trim(aTransImporterM.FormSettings.txtSalesTaxRate.Text)
                    RateStrOL = PriceDecStr
                    PriceDecStr = Replace(PriceDecStr, "%", "")
                    ' Amounts are changed only for non-US companies with
                    ' chkQBBugChangeAmtsTaxIncluded checked and a numeric rate.
                    If (QBCountry <> "US") And (aTransImporterM.FormSettingsBase.chkQBBugChangeAmtsTaxIncluded.Checked) Then
                        If IsNumeric(PriceDecStr) Then
                            If InStr(RateStrOL, "%") > 0 Then
                                OrTaxAmt = ValDecSymFun(PriceDecStr, "") / 100
                            Else
                                OrTaxAmt = ValDecSymFun(PriceDecStr, "")
                            End If
                            ' Dividing by 1 + rate removes the included tax; at 0.13, an amount of
                            ' 113.00 gives 100.00, and with quantity 2 the unit rate becomes 50.
                            HDec = 1 / (1 + OrTaxAmt)
                            QBGetVal(pLineObj.Amount, PriceStr, False, False, False)
                            AmtDec = ValDecSymFun(PriceStr, "") 'Make number complete
                            QBGetVal(pLineObj.OrRatePriceLevel.Rate, UnitDec, False, False, False)
                            QBGetVal(pLineObj.Quantity, LineQtyStr, False, False, False)
                            ' A blank line quantity is taken from import field 4 and formatted by
                            ' FixAmt, and defaults to "1" when that is blank as well.
                            If LineQtyStr = "" Then
                                GetIfThereEither(LineQtyStr, 4, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
                                qbCommon.QtyStr = GetQty(qbCommon.Item, False, "", 0, 0, pOutReason)
                                If LineQtyStr <> "" Then LineQtyStr = FixAmt(LineQtyStr, False, True)
                            End If
                            If LineQtyStr = "" Then LineQtyStr = "1"
                            ' With no line amount, the gross amount is rebuilt as unit rate times
                            ' quantity; for example 56.5 × 2 = 113.
                            If PriceStr = "" Then
                                AmtDec = UnitDec * ValDecSymFun(LineQtyStr, "")
                            End If
                            'take the tax out of the amount
                            PriceDec = Math.Round(AmtDec * HDec, Dec3)
                            J = J
                            QBSetVal(pLineObj.Amount, CStr(Math.Round(PriceDec, 2)), False, False, False, "", True, "0.00", "")
                            QtyDec = ValDecSymFun(LineQtyStr, "")
                            ' A zero quantity leaves the unit rate as it was read and avoids
                            ' dividing by zero.
                            If QtyDec <> 0 Then UnitDec = Math.Round(PriceDec / QtyDec, Dec3)
                            QBSetVal(pLineObj.OrRatePriceLevel.Rate, UnitDec, False, False, False, "", True, "0.00", "")
                        End If
                    End If
                Else
                    BaseTaxCodeStr = aTransImporterM.FormSettings.cboTaxCodeZero.Text
                    UseItemTaxCode = aTransImporterM.FormSettings.cboTaxCodeZero.Text
                End If
                ' Every outcome of this branch writes UseItemTaxCode to the line and counts as
                ' set.
                BSetOn = True
                QBSetVal(pLineObj.SalesTaxCodeRef.FullName, UseItemTaxCode, False, False, False, "", True, "0.00", "")
                J = J
            End If

            pWasSetOn = BSetOn
            WhereAT = "Trans Line Set Tax 880 "
DoNoSales:
            TransLineSetTax = True
        End If
DoExit:
        fnDebug("Trans Line Set Tax Exit " & CStr(TransLineSetTax) & " " & pOutReason & " Was Set On=" & CStr(BSetOn) & " mTaxCode=" & BaseTaxCodeStr & " UseItemTaxCode=" & UseItemTaxCode, 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function

' The two listed error numbers resume at the next statement; any other error fills pOutReason and
' prompts, and a cancel answer (retB = 2) also shows a message, with the function returning False
' either way.
DoErr:
        Ern = Err.Number : Erd = Err.Description
        Msg = "Trans Line Set Tax Err=" & CStr(Ern) & " " & Erd
        fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
        If MyTesting Then
            If Ern = 438 Or Ern = -2147220725 Then Resume Next
            Stop
            If Ern = 438 Or Ern = -2147220725 Then Resume Next
            Resume
        End If
        If Ern = 438 Or Ern = -2147220725 Then Resume Next
        Msg = "Trans Line Set has failed" & vbCrLf & vbCrLf & Msg
        pOutReason = (Msg)
        DoErrorsNoReturnStd(Msg, "ERROR", "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel, 7, False, False, True, 1, False, Nothing)
        If retB = 2 Then
            frmMain.lblMsg.Text = "Operation Canceled (DSP2275)"
            GoTo DoExit
        End If
        Resume DoExit
    End Function
    ''' <summary>
    ''' Looks the item up through GetThisItemNdx and stores the index in the module-wide
    ''' ThisItemNdx, which TransLineSetTax reads later. It returns True only on an exact,
    ''' case-sensitive match with pZedCode (default "Z"), so "z" does not match, and it returns
    ''' False for an unknown item or after an error.
    ''' </summary>
    Public Function IsItCAZedTaxCode(ByRef pItem As String, Optional ByRef pZedCode As String = "Z") As Boolean
        '=====================================================================
        '   Description  Is the Tax Code of the Item the Zed Tax code?
        '   Input:   pItem the Item, pZedCode the Zed Tax Code
        '   Output:  True if the Item has the Zed Tax Code
        '=====================================================================
        Dim ItemI As Short
        On Error GoTo DoErr

        ThisItemNdx = GetThisItemNdx(pItem, "", True, True, Nothing, False, "", True, Nothing, "")
        ItemI = ThisItemNdx
        If ItemI > -1 Then
            If ItemXTaxCodeAR(ItemI) = pZedCode Then IsItCAZedTaxCode = True
        End If
DoExit:
        Exit Function

DoErr:
        Ern = Err.Number : Erd = Err.Description
        Msg = "Is It CA Zed Tax Code Err=" & CStr(Ern) & " " & Erd
        fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
        If MyTesting Then Stop : Resume
        DoErrorsNoReturnStd(Msg, "ERROR", "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel, 7, False, False, True, 1, False, Nothing)
        If retB = 2 Then
            frmMain.lblMsg.Text = "Operation Canceled (DSP2275)"
        End If
        GoTo DoExit
    End Function
End Module
