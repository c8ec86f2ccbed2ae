' Resolves account numbers to names and pulls linked-transaction lists from QuickBooks SDK result
' objects; Option Strict Off lets these functions read members of a plain Object at run time. The
' four lookups share one pattern over parallel module arrays: the account-number array gives an
' index and the same index in the matching name array gives the name. Each lookup tries a
' case-sensitive exact match first, then a case-insensitive scan, and passes back the found index
' and a reason through ByRef arguments. Errors jump to L1, which records them in CommonM and shows
' a prompt, then resume at L0, which logs the exit.
Option Strict Off
Option Explicit On

Imports Interop.QBFC16

Partial Module qbCommon
#Region "AR Stuff"
#End Region

    ''' <summary>
    ''' Picks the linked-transaction list or the applied-to list from pRet according to its
    ''' transaction type. It returns True only when the chosen list is not Nothing. Types that match
    ''' no branch, and the check and bill payment branches, return False with both outputs left
    ''' Nothing.
    ''' </summary>
    Public Function GetQBLinksFromRet(ByRef pRet As Object, Optional ByRef pOutLinkedTxnList As ILinkedTxnList = Nothing, Optional ByRef pOutAppliedToTxnList As IAppliedToTxnAddList = Nothing, Optional ByRef pOutReason As String = "") As Boolean
        ' Outputs are cleared first so a caller reusing its variables never sees lists from an
        ' earlier ret.
        pOutReason = ""
        CommonM.WhereAT = "GQBLRR Entry "
        pOutLinkedTxnList = Nothing
        pOutAppliedToTxnList = Nothing
        Dim sNothing As String
        Dim bFound As Boolean
        ' Spaces are removed so a type name written as separate words still matches the one-word
        ' prefixes tested below.
        Dim sType As String = Replace(pRet.Type.GetAsString(), " ", "")
        ' Order matters because StartsWith is a prefix test: BillPaymentCheck and
        ' BillPaymentCreditCard are caught before the Bill branch, so they never take the Bill
        ' path that returns a linked list.
        If sType.StartsWith("PurchaseOrder") Then
            bFound = pRet.LinkedTxnList IsNot Nothing
            pOutLinkedTxnList = pRet.LinkedTxnList
        ElseIf sType.StartsWith("Check") Then
            sNothing = sNothing
        ElseIf sType.StartsWith("BillPaymentCheck") Then
        ElseIf sType.StartsWith("BillPaymentCreditCard") Then
        ElseIf sType.StartsWith("Bill") Then
            bFound = pRet.LinkedTxnList IsNot Nothing
            pOutLinkedTxnList = pRet.LinkedTxnList
        ElseIf sType.StartsWith("ItemReceipt") Then
            bFound = pRet.LinkedTxnList IsNot Nothing
            pOutLinkedTxnList = pRet.LinkedTxnList
        ElseIf sType.StartsWith("VendorCredit") Then
            bFound = pRet.LinkedTxnList IsNot Nothing
            pOutLinkedTxnList = pRet.LinkedTxnList
        ElseIf sType.StartsWith("Invoice") Then
            bFound = pRet.LinkedTxnList IsNot Nothing
            pOutLinkedTxnList = pRet.LinkedTxnList
        ElseIf sType.StartsWith("SalesReceipt") Then
            bFound = pRet.LinkedTxnList IsNot Nothing
            pOutLinkedTxnList = pRet.LinkedTxnList
        ElseIf sType.StartsWith("SalesOrder") Then
            bFound = pRet.LinkedTxnList IsNot Nothing
            pOutLinkedTxnList = pRet.LinkedTxnList
        ElseIf sType.StartsWith("Estimate") Then
            pOutLinkedTxnList = pRet.LinkedTxnList
            bFound = pOutLinkedTxnList IsNot Nothing
        ElseIf sType.StartsWith("Charge") Then
            pOutLinkedTxnList = pRet.LinkedTxnList
            bFound = pOutLinkedTxnList IsNot Nothing
        ElseIf sType.StartsWith("ReceivePayment") Then
            ' Only ReceivePayment and the CreditCard prefix use the applied-to list; every other
            ' matched type uses the linked list.
            bFound = pRet.AppliedToTxnRetList IsNot Nothing
            pOutAppliedToTxnList = pRet.AppliedToTxnRetList
        ElseIf sType.StartsWith("CreditMemo") Then
            bFound = pRet.LinkedTxnList IsNot Nothing
            pOutLinkedTxnList = pRet.LinkedTxnList
        ElseIf sType.StartsWith("CreditCard") Then
            pOutAppliedToTxnList = pRet.AppliedToTxnRetList
            bFound = pOutAppliedToTxnList IsNot Nothing
        End If
        CommonM.fnDebug("Get QuickBooks LInks From Ret Exit " & CStr(bFound) & " " & pOutReason & " Linked nothing=" & CStr(pOutLinkedTxnList IsNot Nothing) & " Applied nothing=" & CStr(pOutAppliedToTxnList IsNot Nothing), 6, False, True, True, False, False, False, 2000000, 0, "")
        Return bFound
    End Function

    ''' <summary>
    ''' Returns the customer full name for an account number, or an empty string. pOutNdx starts at
    ''' -11 and keeps that value unless a match is found, so a caller can test for a negative index
    ''' rather than an empty name.
    ''' </summary>
    Public Function CustomerLookupByAccntNo(ByVal pAccntNo As String, Optional ByVal pReportErr As Boolean = True, Optional ByRef pOutNdx As Integer = -9, Optional ByRef pOutReason As String = "") As String
        Dim iNdx, iLastNdx As Integer
        Dim sUpperAccntNo As String = ""
        CustomerLookupByAccntNo = ""
        On Error GoTo L1
        pOutReason = ""
        pOutNdx = -11
        ' A blank number and a missing or empty array both return "" with a reason, and no search
        ' is run.
        If pAccntNo = "" Then
            pOutReason = "Accnt no is blank"
        ElseIf CustomerAccntNoAR Is Nothing OrElse CustomerAccntNoAR.Length < 1 Then
            pOutReason = "No customer accnt no array"
        Else
            ' IndexOf and LastIndexOf compare exactly, case included. Different results mean the
            ' number appears more than once.
            iNdx = Array.IndexOf(CustomerAccntNoAR, pAccntNo)
            iLastNdx = Array.LastIndexOf(CustomerAccntNoAR, pAccntNo)
            ' Duplicates still return a name: with account numbers {"A1","B2","A1"} and input
            ' "A1", iNdx is 0 and iLastNdx is 2, so CustomerFNAR(0) is returned with the reason
            ' "Multiples found ".
            If iNdx > -1 AndAlso iLastNdx > -1 AndAlso iNdx <> iLastNdx Then
                pOutReason = "Multiples found "
                CustomerLookupByAccntNo = CustomerFNAR(iNdx)
                pOutNdx = iNdx
            ElseIf iNdx > -1 Then
                CustomerLookupByAccntNo = CustomerFNAR(iNdx)
                pOutNdx = iNdx
            Else
                ' This branch runs only after IndexOf returned -1, so the scan always starts at
                ' element 0 and covers the whole array.
                If iNdx < 0 Then
                    iNdx = 0
                End If
                ' Upper-casing both sides lets "ab12" match a stored "AB12". The first such match
                ' wins, and duplicates are not reported here.
                sUpperAccntNo = UCase(pAccntNo)
                For iNdx = iNdx To CustomerAccntNoAR.Length - 1
                    If sUpperAccntNo = UCase(CustomerAccntNoAR(iNdx)) Then
                        pOutNdx = iNdx
                        CustomerLookupByAccntNo = CustomerFNAR(iNdx)
                        Exit For
                    End If
                Next
                ' Only the customer lookup reports a miss to the user. The label is set and
                ' repainted before the prompt so the message is visible while the dialog waits.
                If CustomerLookupByAccntNo = "" Then
                    pOutReason = "Customer account number not found " & pAccntNo
                    aTransImporterM.FormMain.lblMsg.Text = pOutReason
                    aTransImporterM.FormMain.lblMsg.Refresh()
                    ' The logged line carries the current input count from CommonM.InCntWorkingOn,
                    ' so the failing input record can be found in the log.
                    CommonM.DoErrorsNoReturnCancelStop(pOutReason, "ERROR" & vbTab & CStr(CommonM.InCntWorkingOn) & vbTab & pAccntNo & vbTab & pOutReason, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                End If
            End If
        End If
' The normal path and the error path both finish here, so every exit is logged with the name, the
' reason and the index.
L0:
        CommonM.fnDebug("Customer Lookup By Accnt No Exit " & CustomerLookupByAccntNo & "  reason=" & pOutReason & " Out Ndx=" & CStr(pOutNdx), 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function
L1:
        ' The error number and description are copied to CommonM before anything else runs,
        ' because later calls could clear Err.
        CommonM.Ern = Err.Number
        CommonM.Erd = Err.Description
        pOutReason = "Customer Lookup By Accnt No Err=" & CStr(CommonM.Ern) & " " & CommonM.Erd
        ' While testing, execution breaks into the debugger and then continues at L0, so the error
        ' prompt below is skipped.
        If CommonM.MyTesting Then
            Stop
            Resume L0
            Resume
        End If
        CommonM.DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & vbTab & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        ' After the prompt the function returns whatever name had been assigned before the error,
        ' which is "" if the failure came first.
        Resume L0
    End Function

    ''' <summary>
    ''' Same search as the customer lookup, over the vendor arrays. The index starts at -3. A miss
    ''' gives no prompt, and when the case-insensitive scan also fails, both the name and pOutReason
    ''' stay empty.
    ''' </summary>
    Public Function VendorLookupByAccntNo(ByVal pAccntNo As String, Optional ByRef pOutNdx As Integer = -9, Optional ByRef pOutReason As String = "") As String
        Dim iNdx, iLastNdx As Integer
        Dim sUpperAccntNo As String = ""
        VendorLookupByAccntNo = ""
        On Error GoTo L1
        pOutReason = ""
        pOutNdx = -3
        If pAccntNo = "" Then
            pOutReason = "Accnt no is blank"
        ElseIf VendorAccntNOAR Is Nothing OrElse VendorAccntNOAR.Length < 1 Then
            pOutReason = "No Vendor accnt no array"
        Else
            iNdx = Array.IndexOf(VendorAccntNOAR, pAccntNo)
            iLastNdx = Array.LastIndexOf(VendorAccntNOAR, pAccntNo)
            If iNdx > -1 AndAlso iLastNdx > -1 AndAlso iNdx <> iLastNdx Then
                pOutReason = "Multiples found "
                VendorLookupByAccntNo = VendorFNAR(iNdx)
                pOutNdx = iNdx
            ElseIf iNdx > -1 Then
                VendorLookupByAccntNo = VendorFNAR(iNdx)
                pOutNdx = iNdx
            Else
                If iNdx < 0 Then
                    iNdx = 0
                    ' iNdx is always -1 on entry to this branch, so the upper-case key is always
                    ' set before the scan.
                    sUpperAccntNo = UCase(pAccntNo)
                End If
                For iNdx = iNdx To VendorAccntNOAR.Length - 1
                    If sUpperAccntNo = UCase(VendorAccntNOAR(iNdx)) Then
                        VendorLookupByAccntNo = VendorFNAR(iNdx)
                        pOutNdx = iNdx
                        Exit For
                    End If
                Next
            End If
        End If
L0:
        ' Unlike the customer lookup, this exit log leaves out the index.
        CommonM.fnDebug("Vendor Lookup By Accnt No Exit " & VendorLookupByAccntNo & "  reason=" & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function
L1:
        CommonM.Ern = Err.Number
        CommonM.Erd = Err.Description
        pOutReason = "Vendor Lookup By Accnt No Err=" & CStr(CommonM.Ern) & " " & CommonM.Erd
        If CommonM.MyTesting Then
            Stop
            Resume L0
            Resume
        End If
        CommonM.DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & vbTab & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        Resume L0
    End Function

    ''' <summary>
    ''' Employee version of the same search. The index starts at -11, and a miss returns "" without
    ''' a prompt or a reason.
    ''' </summary>
    Public Function EmployeeLookupByAccntNo(ByVal pAccntNo As String, Optional ByRef pOutNdx As Integer = -9, Optional ByRef pOutReason As String = "") As String
        Dim iNdx, iLastNdx As Integer
        Dim sUpperAccntNo As String = ""
        EmployeeLookupByAccntNo = ""
        On Error GoTo L1
        pOutReason = ""
        pOutNdx = -11
        If pAccntNo = "" Then
            pOutReason = "Accnt no is blank"
        ElseIf EmployeeAccntNoAR Is Nothing OrElse EmployeeAccntNoAR.Length < 1 Then
            pOutReason = "No Employee accnt no array"
        Else
            iNdx = Array.IndexOf(EmployeeAccntNoAR, pAccntNo)
            iLastNdx = Array.LastIndexOf(EmployeeAccntNoAR, pAccntNo)
            If iNdx > -1 AndAlso iLastNdx > -1 AndAlso iNdx <> iLastNdx Then
                pOutReason = "Multiples found "
                EmployeeLookupByAccntNo = EmployeeFNAR(iNdx)
                pOutNdx = iNdx
            ElseIf iNdx > -1 Then
                EmployeeLookupByAccntNo = EmployeeFNAR(iNdx)
                pOutNdx = iNdx
            Else
                If iNdx < 0 Then
                    iNdx = 0
                    sUpperAccntNo = UCase(pAccntNo)
                End If
                For iNdx = iNdx To EmployeeAccntNoAR.Length - 1
                    If sUpperAccntNo = UCase(EmployeeAccntNoAR(iNdx)) Then
                        EmployeeLookupByAccntNo = EmployeeFNAR(iNdx)
                        pOutNdx = iNdx
                        Exit For
                    End If
                Next
            End If
        End If
L0:
        CommonM.fnDebug("Employee Lookup By Accnt No Exit " & EmployeeLookupByAccntNo & "  reason=" & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function
L1:
        CommonM.Ern = Err.Number
        CommonM.Erd = Err.Description
        pOutReason = "Employee Lookup By Accnt No Err=" & CStr(CommonM.Ern) & " " & CommonM.Erd
        If CommonM.MyTesting Then
            Stop
            Resume L0
            Resume
        End If
        CommonM.DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & vbTab & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        Resume L0
    End Function

    ''' <summary>
    ''' Other-name version of the same search. The index starts at -33, which tells its miss apart
    ''' from the other lookups' defaults.
    ''' </summary>
    Public Function OtherNameLookupByAccntNo(ByVal pAccntNo As String, Optional ByRef pOutNdx As Integer = -9, Optional ByRef pOutReason As String = "") As String
        Dim iNdx, iLastNdx As Integer
        Dim sUpperAccntNo As String = ""
        OtherNameLookupByAccntNo = ""
        On Error GoTo L1
        pOutReason = ""
        pOutNdx = -33
        If pAccntNo = "" Then
            pOutReason = "Accnt no is blank"
        ElseIf OtherNameAccntNoAR Is Nothing OrElse OtherNameAccntNoAR.Length < 1 Then
            pOutReason = "No OtherName accnt no array"
        Else
            iNdx = Array.IndexOf(OtherNameAccntNoAR, pAccntNo)
            iLastNdx = Array.LastIndexOf(OtherNameAccntNoAR, pAccntNo)
            If iNdx > -1 AndAlso iLastNdx > -1 AndAlso iNdx <> iLastNdx Then
                pOutReason = "Multiples found "
                OtherNameLookupByAccntNo = OtherNameFNAR(iNdx)
                pOutNdx = iNdx
            ElseIf iNdx > -1 Then
                OtherNameLookupByAccntNo = OtherNameFNAR(iNdx)
                pOutNdx = iNdx
            Else
                If iNdx < 0 Then
                    iNdx = 0
                    sUpperAccntNo = UCase(pAccntNo)
                End If
                For iNdx = iNdx To OtherNameAccntNoAR.Length - 1
                    If sUpperAccntNo = UCase(OtherNameAccntNoAR(iNdx)) Then
                        OtherNameLookupByAccntNo = OtherNameFNAR(iNdx)
                        pOutNdx = iNdx
                        Exit For
                    End If
                Next
            End If
        End If
L0:
        CommonM.fnDebug("OtherName Lookup By Accnt No Exit " & OtherNameLookupByAccntNo & "  reason=" & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function
L1:
        CommonM.Ern = Err.Number
        CommonM.Erd = Err.Description
        pOutReason = "OtherName Lookup By Accnt No Err=" & CStr(CommonM.Ern) & " " & CommonM.Erd
        If CommonM.MyTesting Then
            Stop
            Resume L0
            Resume
        End If
        CommonM.DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & vbTab & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        Resume L0
    End Function

    ''' <summary>
    ''' Tries customer, employee, vendor and other name in that fixed order and stops at the first
    ''' index above -1. pOutRetObj and pOutName come from the call that succeeded. The return value
    ''' alone does not say which kind matched.
    ''' </summary>
    Public Function GetEntityTypeFromAccntNoNdxNotUsed(ByVal pAccntNo As String, Optional ByRef pOutRetObj As Object = Nothing, Optional ByRef pOutName As String = "", Optional ByVal pDoCust As Boolean = True, Optional ByVal pDoEmp As Boolean = True, Optional ByVal pDoVend As Boolean = True, Optional ByVal pDoOthr As Boolean = True, Optional ByRef pOutReason As String = "") As Integer
        Dim iNdx As Integer = -9
        pOutReason = ""
        ' Cleared first so no value from an earlier call remains.
        CommonM.retB = 0
        pOutName = ""
        pOutRetObj = Nothing
        ' Each enabled kind overwrites iNdx and pOutReason. If none match, the result is the index
        ' and reason of the last kind tried, and if every flag is False, the result is -9.
        If pDoCust Then
            iNdx = GetCustomerNdx("", False, False, False, "", False, pOutRetObj, pOutName, pAccntNo, pOutReason)
            If iNdx > -1 Then
                GoTo L0
            End If
        End If
        If pDoEmp Then
            ' The account number is passed in a different argument position for each kind, so
            ' these calls must follow each callee's own parameter order.
            iNdx = GetEmployeeNdx("", False, True, pOutRetObj, "", "", "", pOutName, pAccntNo, -3, pOutReason)
            If iNdx > -1 Then
                GoTo L0
            End If
        End If
        If pDoVend Then
            iNdx = GetVendorNdx("", False, True, "", pAccntNo, pOutRetObj, pOutName, -3, pOutReason)
            If iNdx > -1 Then
                GoTo L0
            End If
        End If
        If pDoOthr Then
            iNdx = GetOtherNameNdx("", False, True, "", pAccntNo, pOutRetObj, pOutName, -3, pOutReason)
            If iNdx > -1 Then
                GoTo L0
            End If
        End If
L0:
        CommonM.fnDebug("Get Entity Type from AccntNo Ndx Exit " & CStr(iNdx) & ", Reason=" & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
        ' A caller may only treat a value above -1 as a hit. Negative values come from the callees
        ' or from the -9 default.
        Return iNdx
    End Function
End Module
