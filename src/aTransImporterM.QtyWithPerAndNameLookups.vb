' Scales an imported quantity by an item's units-per custom field read from QuickBooks item data
' through QBFC, and resolves customer, vendor and employee names from an account number. GetQtyOld
' reads the quantity from the current input record, passes it to GetQtyWithPer, then reformats the
' result. GetQtyWithPerOld does the same scaling with a looser prompt and no cache update. The
' quantity routines share module state: they record QtyOrigStr, add to QtyOrigTotalDbl, set D, D1,
' ThisItemNdx and DataExtRet, and read retB after the error dialog. Each name lookup checks the
' pro settings checklist, fills a blank account number from the current record, calls its
' ByAccntNo lookup, and sends errors through a handler that reports and still returns.
Imports Interop.QBFC16

Partial Module aTransImporterM


    ''' <summary>
    ''' Returns pQtyStr multiplied by the absolute value of the item's units-per custom field,
    ''' formatted with FormatQty. Every early exit returns the incoming quantity unchanged. Example:
    ''' pQtyStr "3" and a field value "-12" give 3 * 12 = 36, returned as Format(36, FormatQty),
    ''' with pOutCFUnitsPerStr "-12" and pOutCFUnitsPerDbl 12.
    ''' </summary>
    Public Function GetQtyWithPer(pItem As String, pQtyStr As String,
                                  ByRef pOutCFUnitsPerStr As String, ByRef pOutCFUnitsPerDbl As Double,
                                   Optional ByRef pOutReason As String = "") As String
        Dim CFUnitsPer As String = UCase(FormSettings.cboCFItemUnitsPer.Text)
        Dim Qty As String = pQtyStr
        Dim i As Integer = 0
        Dim ORObject As Object = Nothing
        ' D3 holds the incoming quantity as a number, and the final product is built from it, not
        ' from the Qty text.
        Dim D3 As Double = ValDecSymFun(Qty, "")
        Dim ThisInvUntChgStr As String
        Dim ItmRet As IORItemRet
        ' The custom field name is the settings combo text in upper case, and field names are
        ' upper-cased before comparing, so the match ignores case on both sides.
        Dim ThisInvUntsPerStr As String = UCase(FormSettings.cboCFItemUnitsPer.Text)

        pOutCFUnitsPerStr = ""
        ' -8888 means no units-per value was taken. Any value read from a field ends non-negative
        ' after Math.Abs, so it can't be mistaken for this marker.
        pOutCFUnitsPerDbl = -8888

        If pItem = "" Then
            pOutReason = "Item is blank "
            GoTo get_out
        End If

        ' These are recorded before the blank and numeric checks, so QtyOrigTotalDbl grows on
        ' every call with a non-blank item, even when the quantity then passes through unscaled.
        QtyOrigStr = pQtyStr
        QtyOrigTotalDbl += ValDecSymFun(pQtyStr, "")

        ItmRet = Nothing
        If Qty = "" Then GoTo get_out
        If Not IsNumeric(Qty) Then GoTo get_out

        ' Scaling needs thisPV of at least 8 and a configured custom field name; otherwise the
        ' quantity is returned as given.
        D = ValDecSymFun(Qty, "")
        'work above with QtyOrig not pQty
        If thisPV < 8 Then GoTo get_out
        If ThisInvUntsPerStr = "" Then GoTo get_out

        ' Only a non-negative index is used. ItmRet goes in as Nothing and is read after the call
        ' to reach the item's data extensions, and pOutReason is passed through so the lookup's
        ' message can reach the caller.
        ThisItemNdx = GetThisItemNdx(pItem, "", True, True, ItmRet, False, "", True, Nothing, pOutReason)   'just get ndx to this item
        If ThisItemNdx > -1 Then
            ' ORObject is declared Object, so DataExtRetList is resolved late, at run time, on
            ' whatever item type the wrapper holds.
            ORObject = GetOrObjFromItemRet(ItmRet)
            If ORObject.DataExtRetList IsNot Nothing Then   '   (checks ItemNonInventoryMod ItemInventoryMod ItemOtherChargeMod ItemserviceMod oks)
                i = ORObject.DataExtRetList.Count
                ' Only the first data extension whose name matches is used; the loop exits after
                ' handling it.
                For i = 0 To ORObject.DataExtRetList.Count - 1
                    DataExtRet = ORObject.DataExtRetList.GetAt(i)
                    If UCase(DataExtRet.DataExtName.GetValue) = ThisInvUntsPerStr Then    'if find a custom field named ??CASE DOES NOT MATTER 
                        pOutCFUnitsPerStr = DataExtRet.DataExtValue.GetValue
                        pOutCFUnitsPerDbl = ValDecSymFun(pOutCFUnitsPerStr, "")
                        ' A parsed factor of zero opens the error dialog. The value 6 tested below
                        ' is the MsgBox Yes result.
                        If pOutCFUnitsPerDbl = 0 Then
                            pOutReason = "Units Per (" & pOutCFUnitsPerStr & ") is blank or invalid for item=" & pItem & " Enter value?"
                            DoErrorsNoReturnCancel(pOutReason, "ERROR" & vbTab & Row & vbTab & pItem & vbTab & pOutReason,
                                                   "Hit YES to enter a value for this transaction, NO to terminage, Cancel to abort import",
                                                   MsgBoxStyle.YesNo, 7,
                                                   False, False, True, Nothing)
                            ThisInvUntChgStr = ""
                            If retB = 6 Then
                                ' The box repeats until the text is numeric and parses above zero.
                                ' A blank answer sets retB to 2 and jumps to get_out, returning
                                ' the original quantity.
                                While Not IsNumeric(ThisInvUntChgStr) OrElse Not (ValDecSymFun(ThisInvUntChgStr, "") > 0)   'if value is not numeric or not >0 in both cases back to input box 
                                    ThisInvUntChgStr = InputBox(pOutReason & " Enter new numeric value > 0 or blank to cancel import for item=" & pItem, "", "1")
                                    If ThisInvUntChgStr = "" Then
                                        retB = 2    'done with this file, go on to next file 
                                        GoTo get_out
                                    End If
                                End While
                                pOutReason = "New Per Container value entered " & ThisInvUntChgStr & " " & pOutReason
                                ' The entered value is logged as INFO against the record counter
                                ' and item before it replaces the outputs.
                                WriteLog("INFO" & vbTab & InCntWorkingOn & vbTab & qbCommon.Item & vbTab & pOutReason, False, False, "", "", "", "", "", "", "added", "")
                                pOutCFUnitsPerStr = ThisInvUntChgStr
                                pOutCFUnitsPerDbl = ValDecSymFun(pOutCFUnitsPerStr, "")
                                'ensure item cust fld value updated for future uses of this same item
                                For XCustFldNum As Integer = 0 To ItemXCustomFldValuesAR.GetLength(0) - 1
                                    If UCase(ItemXCustomFldNamesAR(XCustFldNum, ThisItemNdx)) = ThisInvUntsPerStr Then
                                        ItemXCustomFldValuesAR(XCustFldNum, ThisItemNdx) = pOutCFUnitsPerStr
                                        Exit For
                                    End If
                                Next XCustFldNum
                            End If
                        End If  ' if units per >0
                        pOutCFUnitsPerDbl = Math.Abs(pOutCFUnitsPerDbl)   ' Examples 1:40.0000, 40:1.0000   - big value calc small value by either * Or /
                        ' Example: D3 2.5 with a factor of 40 gives D1 = 100, which then becomes
                        ' Qty through FormatQty.
                        D1 = D3 * pOutCFUnitsPerDbl
                        Qty = Format(D1, FormatQty)
                        fnDebug("Get Qty With " & Qty & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
                        If retB = 2 Then
                            Exit For
                        End If
                        Exit For
                    End If
                Next i
            End If  'none in list
        End If  'no item
get_out:
        Return Qty
    End Function

    ''' <summary>
    ''' Reads the current record's quantity into Qty through GetIfThereEither, scales it with
    ''' GetQtyWithPer when both quantity and item are present, then reformats it. pOutItExists and
    ''' pOffset are passed straight to GetIfThereEither.
    ''' </summary>
    Public Function GetQtyOld(pItem As String, Optional ByRef pOutItExists As Boolean = False,
                                   Optional ByRef pOutCFUnitsPerStr As String = "", Optional ByRef pOutCFUnitsPerDbl As Double = 0,
                                   Optional pOffset As Integer = 0,
                                   Optional ByRef pOutReason As String = "") As String
        Dim CFUnitsPer As String = UCase(FormSettings.cboCFItemUnitsPer.Text)
        Dim Qty As String = ""

        pOutCFUnitsPerStr = ""
        ' -6665 remains only when GetQtyWithPer is not reached. Once called, it resets the
        ' units-per outputs to "" and -8888 before doing anything else.
        pOutCFUnitsPerDbl = -6665

        'REM GET ANY qty field that exists, prefer true qty then qty 

        GetIfThereEither(Qty, 4, False, Nothing, Nothing, False, pOutItExists, "", pOffset, True, -4, "Qty in No3 If Blank", "")

        ' A blank quantity or blank item returns Qty exactly as read, without formatting.
        If Qty <> "" AndAlso pItem <> "" Then

            If IsNumeric(Qty) Then
                D = ValDecSymFun(Qty, "")
                If thisPV >= 8 Then
                    Qty = GetQtyWithPer(pItem, Qty, pOutCFUnitsPerStr, pOutCFUnitsPerDbl, pOutReason)
                    ' D is parsed again from the scaled text so the Format below uses the scaled
                    ' value rather than the one read from the record.
                    D = ValDecSymFun(Qty, "")
                End If
            End If

            ' A numeric quantity is formatted even when no scaling happened; non-numeric text is
            ' returned as read.
            If FormatQty <> "" AndAlso IsNumeric(Qty) Then
                Qty = Format(D, FormatQty)
            End If
        End If
        Return Qty
    End Function

    ''' <summary>
    ''' Same lookup and scaling as GetQtyWithPer, with three differences: the prompt accepts any
    ''' numeric entry, nothing is logged, and the cached custom-field values are left alone. When
    ''' the dialog result isn't 6, Qty keeps pQtyStr.
    ''' </summary>
    Public Function GetQtyWithPerOld(pItem As String, pQtyStr As String,
                                  ByRef pOutCFUnitsPerStr As String, ByRef pOutCFUnitsPerDbl As Double,
                                   Optional ByRef pOutReason As String = "") As String
        Dim CFUnitsPer As String = UCase(FormSettings.cboCFItemUnitsPer.Text)
        Dim Qty As String = pQtyStr
        Dim i As Integer = 0
        Dim ORObject As Object = Nothing
        Dim D3 As Double = ValDecSymFun(Qty, "")
        Dim ThisInvUntChgStr As String
        Dim ItmRet As IORItemRet
        Dim ThisInvUntsPerStr As String = UCase(FormSettings.cboCFItemUnitsPer.Text)

        pOutCFUnitsPerStr = ""
        pOutCFUnitsPerDbl = -8888

        If pItem = "" Then
            pOutReason = "Item is blank "
            GoTo get_out
        End If

        QtyOrigStr = pQtyStr
        QtyOrigTotalDbl += ValDecSymFun(pQtyStr, "")

        ItmRet = Nothing
        If Qty = "" Then GoTo get_out
        If Not IsNumeric(Qty) Then GoTo get_out

        D = ValDecSymFun(Qty, "")
        'work above with QtyOrig not pQty
        If thisPV < 8 Then GoTo get_out
        If ThisInvUntsPerStr = "" Then GoTo get_out

        ThisItemNdx = GetThisItemNdx(pItem, "", True, True, ItmRet, False, "", True, Nothing, pOutReason)   'just get ndx to this item
        If ThisItemNdx > -1 Then
            ORObject = GetOrObjFromItemRet(ItmRet)
            If ORObject.DataExtRetList IsNot Nothing Then   '   (checks ItemNonInventoryMod ItemInventoryMod ItemOtherChargeMod ItemserviceMod oks)
                i = ORObject.DataExtRetList.Count
                For i = 0 To ORObject.DataExtRetList.Count - 1
                    DataExtRet = ORObject.DataExtRetList.GetAt(i)
                    If UCase(DataExtRet.DataExtName.GetValue) = ThisInvUntsPerStr Then    'if find a custom field named ??CASE DOES NOT MATTER 
                        pOutCFUnitsPerStr = DataExtRet.DataExtValue.GetValue
                        pOutCFUnitsPerDbl = ValDecSymFun(pOutCFUnitsPerStr, "")
                        If pOutCFUnitsPerDbl = 0 Then
                            pOutReason = "Units Per (" & pOutCFUnitsPerStr & ") is blank or invalid for item=" & pItem & " Enter value?"
                            DoErrorsNoReturnCancel(pOutReason, "ERROR" & vbTab & Row & vbTab & pItem & vbTab & pOutReason,
                                                   "Hit YES to enter a value for this transaction, NO to terminage, Cancel to abort import",
                                                   MsgBoxStyle.YesNo, 7,
                                                   False, False, True, Nothing)
                            ThisInvUntChgStr = ""
                            If retB = 6 Then
                                ' Any numeric text ends the loop. An entry of 0 gives a quantity
                                ' of 0, and a negative entry is made positive by Math.Abs.
                                While Not IsNumeric(ThisInvUntChgStr)
                                    ThisInvUntChgStr = InputBox(pOutReason & " Enter new numeric value or blank to cancel import for item=" & pItem, "", "1")
                                    If ThisInvUntChgStr = "" Then
                                        retB = 2    'done with this file, go on to next file 
                                        GoTo get_out
                                    End If
                                End While
                                pOutCFUnitsPerStr = ThisInvUntChgStr
                                pOutCFUnitsPerDbl = ValDecSymFun(pOutCFUnitsPerStr, "")
                                D1 = D3 * Math.Abs(pOutCFUnitsPerDbl)
                                Qty = Format(D1, FormatQty)
                            End If
                        Else    'units per exists and >0
                            ' A negative field value also arrives here, because only exactly zero
                            ' takes the prompt branch; Math.Abs turns it positive.
                            pOutCFUnitsPerDbl = Math.Abs(pOutCFUnitsPerDbl)   ' Examples 1:40.0000, 40:1.0000   - big value calc small value by either * Or /
                            D1 = D3 * pOutCFUnitsPerDbl
                            Qty = Format(D1, FormatQty)
                            fnDebug("Get Qty With " & Qty & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
                            If retB = 2 Then
                                Exit For
                            End If

                        End If
                        Exit For
                    End If
                Next i
            End If  'none in list
        End If  'no item
get_out:
        Return Qty
    End Function

    ''' <summary>
    ''' Returns the customer name found for an account number, or "" when the lookup isn't enabled,
    ''' no account number is available, or an error occurs. pOutNdx starts at -4 and any other value
    ''' comes from CustomerLookupByAccntNo.
    ''' </summary>
    Public Function CustomerNameLookups(Optional pAccntNo As String = "", Optional ByRef pOutNdx As Integer = -4, Optional ByRef pOutReason As String = "") As String
        Dim ANamePossAvail As Boolean

        CustomerNameLookups = ""
        On Error GoTo err_handler
        pOutReason = ""
        pOutNdx = -4

        ANamePossAvail = FormMain.lstOptSettingsPro.GetItemChecked(2) OrElse FormMain.lstOptSettingsPro.GetItemChecked(3)
        ' Net effect of the assignments: the lookup is enabled when checklist item 3 or 5 is
        ' checked, when the customer lookup combo has text, or when the account number is blank
        ' and item 2 or 4 is checked. Example: pAccntNo "A100", only item 2 checked and the combo
        ' empty gives False, so the reason becomes "Not requested ".
        ANamePossAvail = If(pAccntNo = "" AndAlso FormMain.lstOptSettingsPro.GetItemChecked(2), True,
                            FormMain.lstOptSettingsPro.GetItemChecked(3))
        'from page column choiceses at settings page      Item3flr()                 Item3Flr2()  
        If Not ANamePossAvail Then ANamePossAvail = If(FormMain.lstOptSettingsPro.GetItemChecked(4) AndAlso pAccntNo = "", True,
                                                        FormMain.lstOptSettingsPro.GetItemChecked(5))

        ANamePossAvail = If(ANamePossAvail OrElse FormCustomFlds.cboCFCustomerLookUp.Text <> "",
                            True,
                            FormMain.lstOptSettingsPro.GetItemChecked(5))

        If ANamePossAvail Then
            If pAccntNo = "" Then
                ' A blank account number is filled from the current record. pAccntNo is ByVal, so
                ' the filled value stays local and shows up only in the exit debug line.
                GetIfThereEither(pAccntNo, 18, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
            End If
            If pAccntNo <> "" Then
                ' True is passed as the second argument here; the vendor and employee lookups take
                ' no such argument.
                CustomerNameLookups = CustomerLookupByAccntNo(pAccntNo, True, pOutNdx, pOutReason)
            End If
        Else
            REM tell as yet unuse why can;t do work:
            pOutReason = "Not requested "
        End If

get_out:
        ' Both the normal path and the error handler pass through here, so the name, reason and
        ' account number are always written to the debug log.
        fnDebug("Customer Name Lookups Exit " & CustomerNameLookups & " reason=" & pOutReason & " AccntNo=" & pAccntNo, 5, False, True, True, False, False, False, 2000000, 0, "")
        Return CustomerNameLookups

' A run-time error jumps here with whatever the function has set so far. Outside MyTesting,
' DoErrorsNoReturnCancel reports it, and execution resumes at get_out so the caller still gets a
' result and the reason.
err_handler:
        Ern = Err.Number
        Erd = Err.Description
        pOutReason = "Customer Name Lookups err " & Ern & " " & Erd & "rec#=" & InCnt
        If MyTesting Then
            Stop
            Resume get_out
            Resume
        End If
        DoErrorsNoReturnCancel(pOutReason, "ERROR" & vbTab & vbTab & vbTab & pOutReason,
                               "YES to continue, NO to terminate, Cancel to cancel operation",
                               MsgBoxStyle.YesNo, 7, False, False, True, Nothing)
        If MyTesting Then
            Stop
            Resume
        End If
        Resume get_out

    End Function


    ''' <summary>
    ''' Same flow as CustomerNameLookups with a different check. It is enabled by item 3, or item 2
    ''' with a blank account. Failing that, and only when the temporary vendor credit option is
    ''' checked, item 7 or item 6 with a blank account enables it. The lookup combo text is not
    ''' consulted.
    ''' </summary>
    Public Function VendorNameLookups(Optional pAccntNo As String = "", Optional ByRef pOutNdx As Integer = -4, Optional ByRef pOutReason As String = "") As String
        Dim ANamePossAvail As Boolean

        VendorNameLookups = ""
        On Error GoTo err_handler
        pOutReason = ""
        pOutNdx = -4

        ANamePossAvail = FormMain.lstOptSettingsPro.GetItemChecked(2) OrElse FormMain.lstOptSettingsPro.GetItemChecked(3)
        ANamePossAvail = If(pAccntNo = "" AndAlso FormMain.lstOptSettingsPro.GetItemChecked(2), True,
                            FormMain.lstOptSettingsPro.GetItemChecked(3))
        If Not ANamePossAvail AndAlso frmInternal.optTempVendorCredit.Checked Then
            ANamePossAvail = If(pAccntNo = "" AndAlso FormMain.lstOptSettingsPro.GetItemChecked(6), True,
                            FormMain.lstOptSettingsPro.GetItemChecked(7))
        End If

        If ANamePossAvail Then
            If pAccntNo = "" Then
                GetIfThereEither(pAccntNo, 18, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
            End If
            If pAccntNo <> "" Then
                ' VendorLookupByAccntNo sets pOutNdx and pOutReason through the same ByRef
                ' arguments the caller passed in.
                VendorNameLookups = VendorLookupByAccntNo(pAccntNo, pOutNdx, pOutReason)
            End If
        Else
            REM tell as yet unuse why can;t do work:
            pOutReason = "Not requested "
        End If

get_out:
        fnDebug("Vendor Name Lookups Exit " & VendorNameLookups & " reason=" & pOutReason & " AccntNo=" & pAccntNo, 5, False, True, True, False, False, False, 2000000, 0, "")
        Return VendorNameLookups

' Same error path as the customer lookup, with the message prefixed for the vendor lookup and
' carrying the InCnt record number.
err_handler:
        Ern = Err.Number
        Erd = Err.Description
        pOutReason = "Vendor Name Lookups err " & Ern & " " & Erd & "rec#=" & InCnt
        If MyTesting Then
            Stop
            Resume get_out
            Resume
        End If
        DoErrorsNoReturnCancel(pOutReason, "ERROR" & vbTab & vbTab & vbTab & pOutReason,
                               "YES to continue, NO to terminate, Cancel to cancel operation",
                               MsgBoxStyle.YesNo, 7, False, False, True, Nothing)
        If MyTesting Then
            Stop
            Resume
        End If
        Resume get_out

    End Function
    ''' <summary>
    ''' pLevelAny defaults to True and enables the lookup outright. When False, item 3 or 19 enables
    ''' it, or item 2 or 18 when the account number is blank. pOutNdx starts at -5 here rather than
    ''' -4.
    ''' </summary>
    Public Function EmployeeNameLookups(Optional pAccntNo As String = "", Optional ByRef pOutNdx As Integer = -4, Optional pLevelAny As Boolean = True, Optional ByRef pOutReason As String = "") As String
        Dim EmpNAmePossAvail As Boolean

        EmployeeNameLookups = ""
        On Error GoTo err_handler
        pOutReason = ""
        pOutNdx = -5

        EmpNAmePossAvail = pLevelAny OrElse FormMain.lstOptSettingsPro.GetItemChecked(2) OrElse FormMain.lstOptSettingsPro.GetItemChecked(3)
        EmpNAmePossAvail = pLevelAny OrElse If(pAccntNo = "" AndAlso FormMain.lstOptSettingsPro.GetItemChecked(2), True,
                            FormMain.lstOptSettingsPro.GetItemChecked(3))
        If Not EmpNAmePossAvail Then EmpNAmePossAvail = If(pAccntNo = "" AndAlso FormMain.lstOptSettingsPro.GetItemChecked(18), True,
                                                        FormMain.lstOptSettingsPro.GetItemChecked(19))


        If EmpNAmePossAvail Then
            If pAccntNo = "" Then
                ' As in the other lookups, field 18 of the current record supplies the account
                ' number when none was passed.
                GetIfThereEither(pAccntNo, 18, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
            End If
            If pAccntNo <> "" Then
                EmployeeNameLookups = EmployeeLookupByAccntNo(pAccntNo, pOutNdx, pOutReason)
            End If
        Else
            REM tell as yet unuse why can;t do work:
            pOutReason = "Not requested "
        End If

get_out:
        fnDebug("Employee Name Lookups Exit " & EmployeeNameLookups & " reason=" & pOutReason & " AccntNo=" & pAccntNo, 5, False, True, True, False, False, False, 2000000, 0, "")
        Return EmployeeNameLookups

' Same error path as the other two lookups; the message names the employee lookup and includes
' InCnt.
err_handler:
        Ern = Err.Number
        Erd = Err.Description
        pOutReason = "Employee Name Lookups err " & Ern & " " & Erd & "rec#=" & InCnt
        If MyTesting Then
            Stop
            Resume get_out
            Resume
        End If
        DoErrorsNoReturnCancel(pOutReason, "ERROR" & vbTab & vbTab & vbTab & pOutReason,
                               "YES to continue, NO to terminate, Cancel to cancel operation",
                               MsgBoxStyle.YesNo, 7, False, False, True, Nothing)
        If MyTesting Then
            Stop
            Resume
        End If
        Resume get_out

    End Function


End Module
