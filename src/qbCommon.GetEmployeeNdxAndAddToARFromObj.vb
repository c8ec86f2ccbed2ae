' Keeps module-level parallel arrays of QuickBooks employees, other names and vendors in step with
' records returned through QBFC, and finds employees in them. GetEmployeeNdx searches the employee
' arrays by ListID, account number or name, then falls back to a case-insensitive name scan. It
' can also call EmployeeQuerySub to fetch a record from QuickBooks and EmployeeAddToARFromObj to
' append it. Each AddToARFromObj function writes one returned record into the slot given by its
' count variable (EmployeeNdx, OtherNameNdx or VendorNdx) or by an explicit index, and advances
' the count only when appending. GetItemRetObjFromOrItemRet unwraps the concrete item record from
' an item union object.
Option Strict Off
Option Explicit On

Imports Interop.QBFC16

Partial Module qbCommon


    '********************************************************************
    Public Function GetEmployeeNdx(ByVal pName As String, Optional ByVal pDoQueryAlways As Boolean = False,
                       Optional ByVal pDoQueryIfNotInNdx As Boolean = True,
                       Optional ByRef pOutRetObj As Interop.QBFC16.IEmployeeRet = Nothing,
                       Optional ByRef pOutId As String = "", Optional ByRef pOutEditSequence As String = "",
                       Optional pId As String = "", Optional ByRef pOutName As String = "",
                       Optional pAccntNo As String = "",
                       Optional ByRef pOutLastIndex As Integer = -3,
                       Optional ByRef pOutReason As String = "") As Integer
        '---------------------------------------------------------------------------------------
        ' will return index into arrays with Employee info
        ' returns 
        '   -20 passed in Name was blank
        '   -1 if not found
        '---------------------------------------------------------------------------------------
        Dim tempAcctNoSearch As String = ""
        Dim tempIndex As Integer
        Dim WantedIndex As Integer = -3
        On Error GoTo ErrorHandler
        ' pOutLastIndex keeps -4 unless the account-number branch runs; there it gets the last
        ' upper-case match, so a caller can compare it with the returned index to spot duplicate
        ' account numbers.
        pOutLastIndex = -4
        ' Starts at -20 so the blank-input exit below returns -20, the documented blank code.
        WantedIndex = -20
        pOutReason = ""
        pOutRetObj = Nothing
        pOutId = ""
        pOutEditSequence = ""
        pOutName = ""
        CommonM.fnDebug("Get iEmployeeRet Ndx " & pName & " " & pDoQueryAlways & " " & pDoQueryIfNotInNdx, 5, False, True, True, False, False, False, 2000000, 0, "")
        ' Input counts as blank only when name, ListID and account number are all empty; any one
        ' of them is enough to search.
        If pName = "" And pId = "" And pAccntNo = "" Then
            pOutReason = "Blank Name and id"
            GoTo ExitTheFunction
        End If
        If pId <> "" Then
            ' Array.IndexOf throws on a Nothing array, so CheckEmployeeBounds is called first when
            ' the arrays are not set up.
            If EmployeeNameAR Is Nothing Then CheckEmployeeBounds(True, 10, 100, -9)
            ' Exact, case-sensitive ListID match; a miss gives -1, and with no name given the
            ' lookup then ends at the blank-name check below.
            WantedIndex = Array.IndexOf(EmployeeListIDAR, pId)
            ' From here on pName holds the value from EmployeeNameAR at the matched slot, so the
            ' name steps below use that value.
            If WantedIndex >= 0 Then pName = EmployeeNameAR(WantedIndex)
        Else
            'see if searching based on unique account number
            '   each Employee must have unique number
            '   so they say, don't let me catch ya!
            pAccntNo = Trim(pAccntNo)
            ' The account-number search runs only when no name was given; a name plus an account
            ' number goes to the name search and the number is ignored.
            If pAccntNo <> "" And pName = "" And pId = "" Then
                If EmployeeAccntNoAR Is Nothing Then
                    ' With the account-number array not loaded, all employees (any active status)
                    ' are queried with a blank name; on failure, retB of 2 ends the lookup with
                    ' -20, otherwise CheckEmployeeBounds is called.
                    If Not EmployeeQuerySub("", "", "", Interop.QBFC16.ENActiveStatus.asAll, Nothing, Nothing, "", "", "", "", "0", True, 250, True, True, True, Nothing, pOutReason) Then
                        If retB = 2 Then GoTo ExitTheFunction
                        CheckEmployeeBounds(True, 10, 100, -9)
                    End If
                End If
                ' Tries the trimmed number as given, then upper-cased; e.g. "ab12" finds a stored
                ' "AB12" only on the second try.
                WantedIndex = Array.IndexOf(EmployeeAccntNoAR, pAccntNo)
                If WantedIndex < 0 Then WantedIndex = Array.IndexOf(EmployeeAccntNoAR, pAccntNo.ToUpper)
                pOutLastIndex = Array.LastIndexOf(EmployeeAccntNoAR, pAccntNo.ToUpper) 'in case more than 1
            Else
                'see if searching based on exact fully qualified name, don't fool with it, leave everything until the end
                If EmployeeNameAR Is Nothing Then CheckEmployeeBounds(True, 10, 100, -9)
                ' Exact, case-sensitive full-name match; a miss goes on to the case-insensitive
                ' scan.
                WantedIndex = Array.IndexOf(EmployeeNameAR, pName)
            End If
        End If
        If WantedIndex < 0 Then 'don't look for it any other way but by name
            ' With no name to scan for (a ListID or account-number miss), the lookup ends with the
            ' -1 from IndexOf.
            If pName = "" Then GoTo ExitTheFunction
            'didn't find it by fully qualified name, look for it the rest of the way
            '   and update it from what quickbooks has in it
            pName = UCase(pName)
            ' Scans the whole array length, not just the first EmployeeNdx filled slots as the
            ' later scan does.
            For tempIndex = 0 To EmployeeNameAR.Length - 1
                If pName = UCase(EmployeeNameAR(tempIndex)) Then
                    WantedIndex = tempIndex
                    ' With pDoQueryAlways the match is kept and QuickBooks is queried again;
                    ' otherwise outputs come straight from the cached arrays.
                    If pDoQueryAlways Then Exit For
                    pOutId = EmployeeListIDAR(tempIndex) : pOutEditSequence = EmployeeEditSequenceAR(tempIndex) : pOutName = EmployeeNameAR(tempIndex)
                    GoTo ExitTheFunction
                End If
            Next
        End If
        If WantedIndex < 0 Then 'didn't find it
            WantedIndex = Array.IndexOf(EmployeeNameAR, pName)
        End If
        ' A failed forced query returns -500 even when the name is cached; a successful one
        ' refreshes only the cached EditSequence and leaves the record in pOutRetObj.
        If pDoQueryAlways Then
            If Not EmployeeQuerySub(pName, "", "", Interop.QBFC16.ENActiveStatus.asAll, Nothing, Nothing, "", "", "", "", "0", True, 250, True, True, True, pOutRetObj, pOutReason) Then
                WantedIndex = -500 : GoTo ExitTheFunction
            End If
            If WantedIndex > -1 Then EmployeeEditSequenceAR(WantedIndex) = pOutRetObj.EditSequence.GetValue
        End If
        ' Trimmed, upper-cased copy for a scan limited to the EmployeeNdx filled slots; e.g. "
        ' smith " becomes "SMITH" and matches a stored "Smith".
        tempAcctNoSearch = Trim(UCase(pName))
        If tempAcctNoSearch <> "" Then
            For tempIndex = 0 To EmployeeNdx - 1
                If tempAcctNoSearch = UCase(EmployeeNameAR(tempIndex)) Then
                    WantedIndex = tempIndex
                    Exit For
                End If
            Next
            ' Still unmatched: with pDoQueryIfNotInNdx the employee is fetched once and appended;
            ' a failed query returns -1 and a failed append leaves the index negative.
            If WantedIndex < 0 Then 'only query once, don't assume item is just not imported into the program
                If pDoQueryIfNotInNdx Then
                    If Not EmployeeQuerySub(pName, "", "", Interop.QBFC16.ENActiveStatus.asAll, Nothing, Nothing, "", "", "", "", "0", True, 250, True, True, True, pOutRetObj, pOutReason) Then
                        WantedIndex = -1 : GoTo ExitTheFunction
                    End If
                    If Not EmployeeAddToARFromObj(pOutRetObj, -5, pOutReason) Then
                        If retB = 2 Then GoTo ExitTheFunction
                        GoTo ExitTheFunction
                    End If
                    ' After the completed For loop tempIndex equals the old EmployeeNdx, the slot
                    ' just written; e.g. EmployeeNdx 7 scans 0 to 6, leaves tempIndex 7, the
                    ' append fills slot 7 and the count ends at 8 either way.
                    WantedIndex = tempIndex
                    EmployeeNdx = tempIndex + 1
                    GoTo ExitTheFunction
                End If
            End If

        End If
        ' Only reachable with a negative index when pName is all spaces, because an unmatched
        ' non-blank trimmed name has already left above.
        If WantedIndex < 0 AndAlso pDoQueryIfNotInNdx AndAlso pName <> "" Then
            If Not EmployeeQuerySub(pName, "", "", Interop.QBFC16.ENActiveStatus.asAll, Nothing, Nothing, "", "", "", "", "0", True, 250, True, True, True, pOutRetObj, pOutReason) Then
                WantedIndex = -1 : GoTo ExitTheFunction
            End If
            'got it return to begin processing on it
            If Not EmployeeAddToARFromObj(pOutRetObj, -5, pOutReason) Then GoTo ExitTheFunction
            WantedIndex = tempIndex
            EmployeeNdx = tempIndex + 1
        End If
        ' A record returned by a query in this call takes precedence over the cached arrays for
        ' the outputs.
        If WantedIndex > -1 Then
            If Not pOutRetObj Is Nothing Then
                pOutId = pOutRetObj.ListID.GetValue
                pOutEditSequence = pOutRetObj.EditSequence.GetValue
                pOutName = pOutRetObj.Name.GetValue
            Else
                pOutId = EmployeeListIDAR(WantedIndex)  'already assigned employee id# to be passed back
                pOutEditSequence = EmployeeEditSequenceAR(WantedIndex)
                pOutName = EmployeeNameAR(WantedIndex)
            End If
        End If
ExitTheFunction:
        CommonM.fnDebug("Get iEmployeeRet Ndx exit " & WantedIndex & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
        GetEmployeeNdx = WantedIndex
        Exit Function
ErrorHandler:
        ' Outside testing the error is reported and the index found so far is returned, with the
        ' error text in pOutReason.
        Ern = Err.Number : Erd = Err.Description
        pOutReason = "Get Employee Ndx Err=" & Ern & " " & Erd
        If MyTesting Then
            ' L is set to 0 before the Stop so it can be changed in the debugger: 0 retries the
            ' failing statement, 1 returns the current index, 2 continues with the next statement.
            L = 0 'to resume
            Stop
            If L = 0 Then Resume
            If L = 1 Then GetEmployeeNdx = WantedIndex : Exit Function
            If L = 2 Then Resume Next
        End If
        DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & vbTab & vbTab & pOutReason, "YES to continue, NO to terminate", vbYesNo, 7, False, False, True, False, Nothing)
        GetEmployeeNdx = WantedIndex
    End Function

    '***************************************************************************
    Public Function EmployeeAddToARFromObj(ByVal pEmployeeRet As Interop.QBFC16.IEmployeeRet,
                                           Optional ByVal pNdx As Integer = -5, Optional ByRef pOutReason As String = "") As Boolean
        '---------------------------------------------------------------------------------------
        Dim Ndx As Integer = EmployeeNdx
        ' A pNdx of zero or more overwrites that slot; the default -5 appends at EmployeeNdx.
        If pNdx > -1 Then Ndx = pNdx
        Dim retL As Boolean
        Dim tempInt As Short
        Dim tempInt32 As Short
        Try
            pOutReason = ""
            CheckEmployeeBounds(False, 500, 100, -9)
            EmployeeConfirmedAR(Ndx) = True
            EmployeeNameAR(Ndx) = pEmployeeRet.Name.GetValue
            EmployeeFNAR(Ndx) = EmployeeNameAR(Ndx)
            EmployeeListIDAR(Ndx) = pEmployeeRet.ListID.GetValue()
            EmployeeEditSequenceAR(Ndx) = pEmployeeRet.EditSequence.GetValue
            QBGetVal(pEmployeeRet.AccountNumber, EmployeeAccntNoAR(Ndx), False, False, True)
            QBGetVal(pEmployeeRet.FirstName, EmployeeFNameAR(Ndx), False, False, False)
            QBGetVal(pEmployeeRet.LastName, EmployeeLNameAR(Ndx), False, False, False)
            QBGetVal(pEmployeeRet.MiddleName, EmployeeMNameAR(Ndx), False, False, False)
            ' Set only when payroll info and its time-data flag exist, True when the flag reads
            ' UseTimeData; otherwise the slot keeps its previous value, which matters when pNdx
            ' overwrites an entry.
            If Not pEmployeeRet.EmployeePayrollInfo Is Nothing AndAlso Not pEmployeeRet.EmployeePayrollInfo.UseTimeDataToCreatePaychecks Is Nothing Then
                EmployeeUsesTimeDataAR(Ndx) = pEmployeeRet.EmployeePayrollInfo.UseTimeDataToCreatePaychecks.GetAsString = "UseTimeData"
            End If
            ' Each custom field is read into the shared DataExtRet, DataExtName and DataExtValue;
            ' none is stored in the employee arrays, and afterwards they hold the last field's
            ' values.
            If Not pEmployeeRet.DataExtRetList Is Nothing Then
                tempInt = pEmployeeRet.DataExtRetList.Count : tempInt32 = pEmployeeRet.DataExtRetList.Count - 1
                For tempInt = 0 To tempInt32
                    DataExtRet = pEmployeeRet.DataExtRetList.GetAt(tempInt)
                    DataExtName = DataExtRet.DataExtName.GetValue
                    DataExtValue = DataExtRet.DataExtValue.GetValue
                Next
            End If
            ' The count moves only on append; e.g. with EmployeeNdx 4, pNdx -5 writes slot 4 and
            ' makes the count 5, while pNdx 2 rewrites slot 2 and leaves it at 4.
            If pNdx < 0 Then EmployeeNdx = EmployeeNdx + 1
            retL = True
        Catch ex As Exception
            ' Failure returns False after reporting; fields written before the failure stay in the
            ' slot and the count is not advanced.
            pOutReason = "Employee Add to AR From Obj Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then pOutReason &= " " & ex.InnerException.Message
            If MyTesting Then Stop
            DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate", vbYesNo, 7, False, False, True, False, Nothing)
        End Try
        fnDebug("Employee Add to AR From Obj Exit " & retL & ", Reason=" & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
        Return retL
    End Function

    '***************************************************************************
    Public Function OtherNameAddToARFromObj(ByVal pObj As Interop.QBFC16.IOtherNameRet,
                                            Optional ByVal pNdx As Integer = -5, Optional ByRef pOutReason As String = "") As Boolean
        '---------------------------------------------------------------------------------------
        Dim Ndx As Integer = OtherNameNdx
        ' Same slot rule as the employee version: pNdx of zero or more overwrites, the default
        ' appends at OtherNameNdx.
        If pNdx > -1 Then Ndx = pNdx
        Dim retL As Boolean
        Dim tempInt As Short
        Dim tempInt32 As Short
        Try
            pOutReason = ""
            CheckOtherNameBounds(False, 500, 100, -9)
            OtherNameConfirmedAR(Ndx) = True
            OtherNameNameAR(Ndx) = pObj.Name.GetValue
            OtherNameFNAR(Ndx) = OtherNameNameAR(Ndx)
            OtherNameListIDAR(Ndx) = pObj.ListID.GetValue()
            OtherNameEditSequenceAR(Ndx) = pObj.EditSequence.GetValue
            QBGetVal(pObj.AccountNumber, OtherNameAccntNoAR(Ndx), False, False, True)
            ' Custom fields are only read into the shared DataExt variables; none is stored for
            ' other names.
            If Not pObj.DataExtRetList Is Nothing Then
                tempInt = pObj.DataExtRetList.Count : tempInt32 = pObj.DataExtRetList.Count - 1
                For tempInt = 0 To tempInt32
                    DataExtRet = pObj.DataExtRetList.GetAt(tempInt)
                    DataExtName = DataExtRet.DataExtName.GetValue
                    DataExtValue = DataExtRet.DataExtValue.GetValue
                Next
            End If
            ' OtherNameNdx advances only on append, so an explicit pNdx never changes the count.
            If pNdx < 0 Then OtherNameNdx = OtherNameNdx + 1
            retL = True
        Catch ex As Exception
            pOutReason = "Other Name Add to AR From Obj Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then pOutReason &= " " & ex.InnerException.Message
            If MyTesting Then Stop
            DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate", vbYesNo, 7, False, False, True, False, Nothing)
        End Try
        fnDebug("OtherName Add to AR From Obj Exit " & retL & ", Reason=" & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
        Return retL
    End Function

    ''' <summary>
    ''' Fills one vendor slot from an IVendorRet with the same append-or-overwrite rule, adding
    ''' currency, vendor type and one custom field.
    ''' </summary>
    Public Function VendorAddToARFromObj(ByVal pObj As Interop.QBFC16.IVendorRet,
                                         Optional ByVal pNdx As Integer = -5,
                                         Optional ByRef pOutReason As String = "") As Boolean
        '---------------------------------------------------------------------------------------
        Dim Ndx As Integer = VendorNdx : If pNdx > -1 Then Ndx = pNdx
        Dim retL As Boolean
        pOutReason = ""
        Try
            CheckVendorBounds(False, 500, 100, -9, False)
            VendorConfirmedAR(Ndx) = True
            VendorNameAR(Ndx) = pObj.Name.GetValue
            VendorFNAR(Ndx) = VendorNameAR(Ndx)
            VendorListIDAR(Ndx) = pObj.ListID.GetValue()
            VendorEditSequenceAR(Ndx) = pObj.EditSequence.GetValue
            QBGetVal(pObj.AccountNumber, VendorAccntNOAR(Ndx), False, False, True)
            QBGetValFN(pObj.CurrencyRef, VendorCurrencyNameAR(Ndx), False)
            QBGetValFN(pObj.VendorTypeRef, VendorTypeAR(Ndx), False)
            If Not pObj.DataExtRetList Is Nothing Then
                For tempInt As Int16 = 0 To pObj.DataExtRetList.Count - 1
                    DataExtRet = pObj.DataExtRetList.GetAt(tempInt)
                    DataExtName = DataExtRet.DataExtName.GetValue
                    DataExtValue = DataExtRet.DataExtValue.GetValue
                    ' The kept custom field is the first whose name matches
                    ' FormCustomFlds.cboCFCustSendMethod's text case-insensitively; with that box
                    ' blank, nothing is stored.
                    If FormCustomFlds.cboCFCustSendMethod.Text <> "" Then
                        If UCase(DataExtName) = UCase(FormCustomFlds.cboCFCustSendMethod.Text) Then
                            VendorCFSendMethodAR(Ndx) = DataExtValue : Exit For
                        End If
                    End If
                Next
            End If
            ' VendorNdx advances only on append, as in the other two functions.
            If pNdx < 0 Then VendorNdx = VendorNdx + 1
            retL = True
        Catch ex As Exception
            pOutReason = "Vendor Add To AR from Object Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then pOutReason = pOutReason & " " & ex.InnerException.Message
            ' Unlike the other two, the reason also carries the stack trace, and no debug line is
            ' written on exit.
            If ex.StackTrace IsNot Nothing Then pOutReason = pOutReason & " " & ex.StackTrace.ToString
            If MyTesting Then Stop
            DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate", vbYesNo, 7, False, False, True, False, Nothing)
        End Try
        Return retL
    End Function

    ''' <summary>
    ''' Returns the concrete item record inside an IORItemRet chosen by its ortype, typed as Object,
    ''' so the caller casts it to the matching Ret interface.
    ''' </summary>
    Public Function GetItemRetObjFromOrItemRet(ByRef pOrObj As Interop.QBFC16.IORItemRet, Optional ByRef pOutOrir As Interop.QBFC16.ENORItemRet = Nothing) As Object
        '----------------------------------------------
        ' need to be set in each program that uses it
        '   such as ItemInventoryRet and ItemServiceRet
        ' to select the correct object from the returned object
        '---------------------------------------------
        Dim tempO As Object
        Dim I As Integer
        On Error GoTo ErrorHandler
        ' WhereAT is appended to the error message to show where the failure happened.
        WhereAT = "GITTSFO starting"
        With pOrObj
            Dim tOrir As Interop.QBFC16.ENORItemRet = .ortype
            ' pOutOrir is an enum value, so IsNothing is never true for it and the type is always
            ' copied out.
            If Not IsNothing(pOutOrir) Then pOutOrir = .ortype
            tempO = Nothing
            Select Case tOrir
                Case Interop.QBFC16.ENORItemRet.orirItemInventoryRet : tempO = .ItemInventoryRet
                Case Interop.QBFC16.ENORItemRet.orirItemInventoryAssemblyRet : tempO = .ItemInventoryAssemblyRet
                Case Interop.QBFC16.ENORItemRet.orirItemNonInventoryRet : tempO = .ItemNonInventoryRet
                Case Interop.QBFC16.ENORItemRet.orirItemServiceRet : tempO = .ItemServiceRet
                Case Interop.QBFC16.ENORItemRet.orirItemSubtotalRet : tempO = .ItemSubtotalRet
                Case Interop.QBFC16.ENORItemRet.orirItemSalesTaxRet : tempO = .ItemSalesTaxRet
                Case Interop.QBFC16.ENORItemRet.orirItemSalesTaxGroupRet : tempO = .ItemSalesTaxGroupRet
                Case Interop.QBFC16.ENORItemRet.orirItemPaymentRet : tempO = .ItemPaymentRet
                Case Interop.QBFC16.ENORItemRet.orirItemGroupRet : tempO = .ItemGroupRet
                Case Interop.QBFC16.ENORItemRet.orirItemOtherChargeRet : tempO = .ItemOtherChargeRet
                Case Interop.QBFC16.ENORItemRet.orirItemDiscountRet : tempO = .ItemDiscountRet
                Case Interop.QBFC16.ENORItemRet.orirItemFixedAssetRet : tempO = .ItemFixedAssetRet
                ' Unlisted ortype values fall through with tempO still Nothing, so the function
                ' returns Nothing.
                Case Else : I = I
            End Select
        End With
        ' In testing, a Nothing result breaks into the debugger before returning.
        If MyTesting Then If tempO Is Nothing Then Stop
        Return tempO
ErrorHandler:
        Ern = Err.Number : Erd = Err.Description
        Msg = "Get Item Type String From Orir Err=" & Ern & " " & Erd & " " & WhereAT
        ' Both Stop and Resume sit inside the single-line If, so in testing the failing statement
        ' is retried after the break; otherwise the error is reported and the function returns
        ' Nothing.
        If MyTesting Then Stop : Resume
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", vbYesNo, 7, False, False, True, False, Nothing)
    End Function

End Module
