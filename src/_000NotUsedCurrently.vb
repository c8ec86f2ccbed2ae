' Holds two QuickBooks lookup and bill-payment routines and two module-level flags kept for the
' sales-order-to-invoice run. The first sorts a name or account number into customer, vendor,
' employee or other-name results. The second works out a bill's full price from a customer's
' discount percent and adds an expense line for it to a bill payment. Both write a reason string
' to pOutReason for the caller. Both log one debug line on every exit, and both depend on shared
' state from qbCommon, CommonM and FormMain.
Imports Interop.QBFC16

Module _000NotUsedCurrently

    ' From Routines2 Module for future proofing
    Public InvFromSOsWasRunThisCycle As Boolean
    Public InvFromSOsLastAutoRun As Date

    ''' <summary>
    ''' Returns True only when the lookup reaches its end without an early exit or error; every
    ''' ByRef output is reset first, so -9 in an index output means that index was never filled.
    ''' </summary>
    Public Function LookupTheNameOrAccntNOtUsed(ByVal pName As String, Optional pAccntNo As String = "",
        Optional ByRef pOutCustomerFn As String = "", Optional ByRef pOutVendorFn As String = "", Optional ByRef pOutEmployeeFn As String = "",
        Optional ByRef pOutOtherNameFn As String = "",
        Optional ByRef pOutCustomerNdx As Integer = -9, Optional ByRef pOutVendorNdx As Integer = -9, Optional ByRef pOutEmployeeNdx As Integer = -9,
        Optional ByRef pOutOtherNameNdx As Integer = -9,
        Optional ByRef pOutReason As String = "") As Boolean

        ' Look the name up in Customer, Vendor, Employee, then OtherName files.
        ' Or maybe lookup the accnt no. and return all 4 names
        ' Determines what it is.

        Dim ListNm As String = ""

        ' Any runtime error jumps to the handler below, which always resumes at the shared exit
        ' label so the debug line is still written.
        On Error GoTo Lookup_The_Name_ProgramErr

        pOutReason = ""
        pOutCustomerFn = ""
        pOutVendorFn = ""
        pOutEmployeeFn = ""
        pOutOtherNameFn = ""
        pOutCustomerNdx = -9
        pOutVendorNdx = -9
        pOutEmployeeNdx = -9
        pOutOtherNameNdx = -9

        ' At least one of name or account number is needed; with both blank the function returns
        ' False with a reason.
        If pName = "" AndAlso pAccntNo = "" Then
            pOutReason = "name and account no is blank"
            GoTo Lookup_The_Name_Exit
        End If

        ' A name takes priority: when one is given, the account number is ignored and only the
        ' name's entity type decides which index is looked up.
        If pName <> "" Then

            Dim TheName As String = ""
            Dim TheFullNm As String = ""
            Dim TheListID As Object
            Dim TheEntityRet As ENOREntityRet
            Dim TheEntityType As ENOREntityRet

            Dim TheFirstName As String = ""
            Dim TheMidName As String = ""
            Dim TheLastName As String = ""
            Dim IsActive As Boolean = False ' Init it 
            Dim Salutation As String = ""
            Dim CompanyName As String = ""
            Dim StreetNumber As String = ""

            ' EntityQuerySub classifies the name; if it fails the function exits still returning
            ' False.
            If Not qbCommon.EntityQuerySub(pName, TheName, TheFullNm, TheListID, TheEntityRet, TheEntityType,
                ListNm, TheFirstName, TheMidName, TheLastName, IsActive,
                Salutation, CompanyName, StreetNumber) Then
                GoTo Lookup_The_Name_Exit
            End If

            ' Only the customer and vendor types fill an index here; for the employee and
            ' other-name types every output keeps its reset value, yet the function still returns
            ' True.
            If TheEntityType = ENOREntityRet.orerCustomerRet Then
                pOutCustomerNdx = qbCommon.GetCustomerNdx(pName, False, False, False, "", False, Nothing, "", "", pOutReason)

            ElseIf TheEntityType = ENOREntityRet.orerVendorRet Then
                pOutVendorNdx = qbCommon.GetVendorNdx(pName, False, True, "", "", Nothing, "", -3, pOutReason)

            ElseIf TheEntityType = ENOREntityRet.orerEmployeeRet Then

            ElseIf TheEntityType = ENOREntityRet.orerOtherNameRet Then

            End If

        Else

            ' Lookup the accnt no. in each file

            pOutCustomerFn = CustomerNameLookups(pAccntNo, pOutCustomerNdx, pOutReason)
            ' With only an account number, all four lookups run in turn and share pOutReason, so
            ' the reason left behind is the one from the last lookup that wrote to it.
            pOutVendorFn = VendorNameLookups(pAccntNo, pOutVendorNdx, pOutReason)
            pOutEmployeeFn = EmployeeNameLookups(pAccntNo, pOutEmployeeNdx, True, pOutReason)
            pOutOtherNameFn = OtherNameNameLookups(pAccntNo, pOutOtherNameNdx, pOutReason)
        End If

        LookupTheNameOrAccntNOtUsed = True

Lookup_The_Name_Exit:
        Dim msg As String

        ' Logs the result, the reason and the account number on every path, including after the
        ' error handler resumes here.
        msg = "OtherName Name Lookups Exit " & LookupTheNameOrAccntNOtUsed & " reason=" & pOutReason & " AccntNo=" & pAccntNo
        CommonM.fnDebug(msg)
        Exit Function

        '
        '   Program error handling
        '
Lookup_The_Name_ProgramErr:
        ' The error number and description are kept in Ern and Erd and folded into pOutReason with
        ' the current record count InCnt.
        Ern = Err.Number
        Erd = Err.Description
        pOutReason = "Lookup The Name Or Accnt err " & Ern & " " & Erd & "rec#=" & InCnt
        ' In testing mode execution stops for the debugger and then jumps straight to the exit,
        ' skipping the error report below.
        If MyTesting Then Stop : Resume Lookup_The_Name_Exit
        DoErrorsNoReturnCancel(pOutReason, "ERROR" & vbTab & vbTab & vbTab & pOutReason)
        If MyTesting Then Stop : Resume
        Resume Lookup_The_Name_Exit

    End Function

    ''' <summary>
    ''' Returns True only when an expense line for the full amount is added to pBillPaymentAdd;
    ''' otherwise pOutReason says which check stopped it.
    ''' </summary>
    Public Function DoBillPaymentDiscountCalcsNotUsed(ByVal pDiscountedAmt As Decimal,
       ByVal pBillRet As IBillRet, ByRef pOutExpenseLine As IExpenseLineAdd, ByRef pBillPaymentAdd As IBillPaymentCheckAdd,
       Optional ByRef pOutFullAmt As Decimal = Nothing,
       Optional ByRef pOutReason As String = "") As Boolean

        ' Purpose to track this feature after it has been dropped Sept 2015
        ' This does not do all needful

        ' Handles discounts
        ' Check Premier flag
        ' Check Pay Bill windows for discount account being present
        ' Check customer for discount percent
        ' Find discout and full price
        ' Find amt of discount 

        Dim BillRefNo As String = ""
        Dim CustomerNm As String = ""
        Dim ItemInvNm As String = ""
        Dim AccntID As String
        Dim DiscountPercent As String = ""
        Dim RefNums As String = ""

        Dim VendNm As String = ""
        Dim msg As String

        Dim ExpenseMemo As String = ""

        pOutReason = ""
        retB = 0
        pOutExpenseLine = Nothing
        pOutFullAmt = Nothing

        Try

            msg = "Do Bill Paymnet Discount Calcs Entered " & " Discounted Amt=" & pDiscountedAmt
            CommonM.fnDebug(msg)

            ' Item 8 of the Premier options list switches the feature on; unchecked means nothing
            ' is calculated.
            If Not FormMain.lstOptSettingsPremier.GetItemChecked(8) Then
                pOutReason = "Not Active"
                GoTo Do_Bill_Payment_Discount_Calcs_Exit
            End If

            If Not FormMain.lstOptSettingsPremier.GetItemChecked(8) Then
                pOutReason = "Not Active"
                GoTo Do_Bill_Payment_Discount_Calcs_Exit
            End If

            ' Both dropdowns are needed: the discount account names the expense account, and the
            ' custom-field dropdown names the customer field that holds the percent.
            If FormMain.cboAccntDiscount.Text = "" OrElse FormMain.cboCFCustDiscountPC.Text = "" Then
                pOutReason = "One of the dropdowns is blank"
                GoTo Do_Bill_Payment_Discount_Calcs_Exit
            End If

            ' The assumption is that the Bill has a payment, or that money will be 
            ' given back??


            If pBillRet.OpenAmount.GetValue = pDiscountedAmt Then
                pOutReason = "Not Discounted"
                GoTo Do_Bill_Payment_Discount_Calcs_Exit
            End If

            VendNm = pBillRet.VendorRef.FullName.GetValue

            ThisVendorNdx = GetVendorNdx(VendNm, False, True, "", "", Nothing, "", -3, "")

            Dim lll1 As Integer
            Dim itm As IORItemLineRet
            Dim ll2 As Integer
            Dim il As IItemLineRet

            Dim lill As Integer

            ' Only plain item lines are examined; lines where ItemLineRet is Nothing are skipped.
            lll1 = pBillRet.ORItemLineRetList.Count

            For lill = 0 To lll1 - 1

                itm = pBillRet.ORItemLineRetList.GetAt(lill)

                If Not itm.ItemLineRet Is Nothing Then

                    il = itm.ItemLineRet
                    If il.CustomerRef IsNot Nothing Then
                        CustomerNm = il.CustomerRef.FullName.GetValue
                        AccntID = il.CustomerRef.ListID.GetValue
                    Else
                        CustomerNm = ""
                    End If

                    If CustomerNm <> "" Then

                        ' The customer is found by name and ListID, and CustomerRet is then read
                        ' for its custom fields.
                        ThisCustomerNdx = GetCustomerNdx(CustomerNm, False, True, False, AccntID, False, CustomerRet, "", "", pOutReason)
                        If CustomerRet.DataExtRetList Is Nothing Then
                            pOutReason = "Customer has no custom fields"
                            GoTo Do_Bill_Payment_Discount_Calcs_Exit
                        End If

                        ' Field names are matched without regard to case, and the first matching
                        ' field supplies the percent.
                        For ll2 = 0 To CustomerRet.DataExtRetList.Count - 1
                            ItemInvNm = CustomerRet.DataExtRetList.GetAt(ll2).DataExtName.GetValue
                            If UCase(ItemInvNm) = FormMain.cboCFCustDiscountPC.Text.ToUpper Then
                                DiscountPercent = CustomerRet.DataExtRetList.GetAt(ll2).DataExtValue.GetValue
                                Exit For
                            End If
                        Next
                        ' A value such as "125 %" becomes "125"; a blank or non-numeric value
                        ' gives Val 0 and ends the run. A later line whose customer lacks the
                        ' field keeps the percent found earlier.
                        DiscountPercent = Replace(DiscountPercent, "%", "").Trim
                        If Val(DiscountPercent) = 0 Then
                            pOutReason = "Customer has no discount PC"
                            GoTo Do_Bill_Payment_Discount_Calcs_Exit
                        End If
                    End If
                End If

            Next

            ' PC is 125, so full price is amt/1.25

            If Val(DiscountPercent) = 0 Then
                pOutReason = "Customer has no discount PC"
                GoTo Do_Bill_Payment_Discount_Calcs_Exit
            End If

            ' Worked example: a discounted amount of 250 with a percent of 125 gives 250 / 1.25 =
            ' 200.
            pOutFullAmt = pDiscountedAmt / (Val(DiscountPercent) / 100)

            ' The full amount, formatted with FormatAmt, is passed as the memo of the expense line
            ' posted to the discount account.
            ExpenseMemo = pOutFullAmt.ToString(FormatAmt)
            If Not ExpenseLineAddSub(ExpenseMemo, pBillPaymentAdd, "", FormMain.cboAccntDiscount.Text, RefNums, qbCommon.CustomerNm, "", "", "", Nothing, "", pOutReason) Then
            Else
                DoBillPaymentDiscountCalcsNotUsed = True
            End If

        Catch ex As Exception
            ' The reason gathers the message, any inner message and the stack trace before being
            ' reported as CRITICAL.
            pOutReason = "Do Bill Payment Discount Calcs Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then pOutReason &= " " & ex.InnerException.Message
            If ex.StackTrace IsNot Nothing Then pOutReason &= " " & ex.StackTrace.ToString
            If MyTesting Then Stop
            DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason)
        End Try

' Reached by early exits and also after the Catch block, so the summary line is written on every
' path.
Do_Bill_Payment_Discount_Calcs_Exit:
        msg = "Do Bill Paymnet Discount Calcs Exit " & DoBillPaymentDiscountCalcsNotUsed & " " & pOutReason & " FullAmt=" & pOutFullAmt & " DiscPC=" & DiscountPercent & " Vendor=" & VendNm & " Bill#=" & BillRefNo & " Customer=" & CustomerNm
        CommonM.fnDebug(msg)
        Exit Function

    End Function

End Module
