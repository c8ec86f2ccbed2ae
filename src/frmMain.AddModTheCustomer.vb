' Adds a new customer, or updates an existing one, from the input row being processed. It reads
' the row's values by field number with GetIfThereEither, settles the customer name (passed in,
' built by MakeCustNm, or found by account number) and checks the job dates, prompting the user on
' bad input. For an update it compares each supplied value with the record already held in
' qbCommon.CustomerRet and calls qbCommon.CustomerModSub only when something differs; otherwise it
' calls qbCommon.CustomerAddSub. It then writes custom field values through the DataExt list calls
' and logs the result. It shares state with the rest of frmMain: retB carries the user's answer to
' each prompt, bStop requests a stop, and the result is True only on success or when an update
' finds nothing to change.
Option Strict Off
Option Explicit On
Imports Microsoft.Win32
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic
Imports System
Imports System.Xml.XPath
Imports System.DBNull
Imports System.Data.DataTable
Imports System.Data.DataView
Imports System.Data.DataRow
Imports System.Data.DataColumn
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports Interop.QBFC16

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    Public Function AddModTheCustomer(Optional ByRef pDoMod As Boolean = False, Optional ByRef pListID As String = "", Optional ByRef pEditSequence As String = "", Optional ByRef pName As String = "", Optional ByRef pOutAddOrMod As String = "", Optional ByVal pReportErr As Boolean = True, Optional ByRef pOutReason As String = "") As Boolean
        Dim I As Integer
        Dim szV As String
        Dim S As String
        Dim DoExtra As Boolean
        Dim MobileNumber As String
        Dim PaymentMethod As String
        Dim CompanyName As String
        Dim LastName As String
        Dim Mark As String
        Dim CreditLimit As String
        Dim Contact As String
        Dim Fax As String
        Dim TeleNumber As String
        Dim AltPhoneNumber As String
        Dim EmailAddress As String
        Dim Website As String
        Dim AltContact As String
        Dim AccountNumber As String
        Dim FirstName As String
        Dim MiddleName As String
        Dim JobTitle As String
        Dim PagerNumber As String
        Dim Salutation As String
        Dim JobStatus As String
        Dim JobDesc As String
        Dim JobStartDate As String
        Dim JobProjectedEndDate As String
        Dim JobEndDate As String
        Dim JobType As String
        Dim sTemp As String
        Dim szName As String = ""
        Dim TStr As String = ""
        Dim szExtName As String = ""
        On Error GoTo ERRHand
        Dim CCExpYear As String
        Dim CCNote As String
        Dim CCAddress As String
        Dim CCNumber As String
        Dim CCPostalCode As String
        Dim CCExpMonth As String
        Dim CCNameOnCard As String
        Dim bChanged As Boolean
        Dim colccf As Short
        Dim NewMemo As String

        ' Trace on entry, with the name and the add/modify flag, so a run can be followed in the
        ' debug log.
        Call fnDebug("Add Mod The Customer Entered " & pName & " DoMod=" & CStr(pDoMod), 5, False, True, True, False, False, False, 2000000, 0, "")

        ' A stop requested elsewhere ends the call before any work is done. It returns False with
        ' the reason "Stopped" and marks bStopIgnore.
        If bStop Then
            bStopIgnore = True
            pOutReason = "Stopped"
            GoTo ExitFunc
        End If

        ' Cleared first so the caller sees an empty value on every early exit. It becomes "A" or
        ' "M" only after the row's fields have been read.
        pOutAddOrMod = "" 'clear
        ' The call runs for its side effects before the addresses are compared and sent. A False
        ' result changes nothing here.
        If MakeAddrArray("") = False Then
            i = i
        End If

        ' Reset so a Cancel check below reflects only prompts raised during this call.
        retB = 0
        ' The account number is read into sAcctNo first because the name lookup below searches by
        ' it.
        Call GetIfThereEither(sAcctNo, pgmfCustAccntNo, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")

        ' On an add the name comes from pName when given, otherwise MakeCustNm builds it from the
        ' row. On a modify szName stays empty here and is set only by the lookup or the
        ' temp-customer field further down.
        If pDoMod = False Then
            If pName <> "" Then
                szName = pName
            End If
            If szName = "" Then
                szName = MakeCustNm(Flds, "", "", lstOptSettingsPremier.GetItemChecked(0), "")
            End If
        End If

        Call GetFldIfThere(szExtName, 140, False, 0)

        ' The first branch is empty on purpose, so its case does nothing: temp customers off, no
        ' name yet, and option 2, 4 or 5 checked. Because AndAlso binds tighter than OrElse, the
        ' ElseIf reads (temp AndAlso (2 OrElse 4)) OrElse 5. Example: temp off, szName "Smith",
        ' only option 5 checked. The first test fails because a name exists, the ElseIf is true
        ' through option 5, and the lookup runs.
        If FormInternal.optTempCustomers.Checked = False AndAlso szName = "" AndAlso (lstOptSettingsPro.GetItemChecked(2) = True OrElse lstOptSettingsPro.GetItemChecked(4) = True OrElse lstOptSettingsPro.GetItemChecked(5)) Then 'if we are using Temp. customer, then we don't have to match these options
        ElseIf FormInternal.optTempCustomers.Checked AndAlso (lstOptSettingsPro.GetItemChecked(2) = True OrElse lstOptSettingsPro.GetItemChecked(4) = True) OrElse lstOptSettingsPro.GetItemChecked(5) Then
            ' Searches for the customer by account number. A zero or positive ThisCustomerNdx
            ' means a match: its list ID is copied from CustomerListIDAR and the returned name
            ' replaces szName. A negative index clears ThisCustomerListID so no stale ID is
            ' carried forward.
            sTemp = aTransImporterM.CustomerNameLookups(sAcctNo, qbCommon.ThisCustomerNdx, pOutReason)

            If qbCommon.ThisCustomerNdx >= 0 Then
                qbCommon.ThisCustomerListID = qbCommon.CustomerListIDAR(qbCommon.ThisCustomerNdx)
                szName = sTemp
            Else
                qbCommon.ThisCustomerListID = ""
            End If
        End If

        ' An add cannot proceed without a name. The user is told, and the call exits with False
        ' whatever the answer. A modify may continue with an empty name.
        If szName = "" Then
            If pDoMod = False Then
                Msg = "There is no customer name which is required to add customers, row=" & InCntWorkingOn
                DoErrorsNoReturnCancel(Msg, "ERROR" & vbTab & Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, Nothing)
                If retB = MsgBoxResult.Cancel Then
                    GoTo ExitFunc
                End If
                GoTo ExitFunc
            End If
        End If
        ' The name is adjusted once, after all the ways of setting it, so every path sends the
        ' same form.
        szName = CustNmAdjust(szName)

        ' Each call fills the named variable from the row by field number. Later code treats an
        ' empty result as "not supplied": it never marks a modify as changed, and it is simply
        ' passed through on an add.
        Call GetIfThereEither(qbCommon.Terms, 41, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
        Call GetIfThereEither(TeleNumber, 76, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
        Call GetIfThereEither(AltPhoneNumber, 77, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
        Call GetIfThereEither(PagerNumber, 89, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
        Call GetIfThereEither(MobileNumber, 88, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
        Call GetIfThereEither(Fax, 75, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
        Call GetIfThereEither(EmailAddress, 74, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
        Call GetIfThereEither(Website, 138, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
        Call GetIfThereEither(Contact, 78, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
        Call GetIfThereEither(AltContact, 79, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
        Call GetIfThereEither(Mark, 87, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
        Call GetIfThereEither(CreditLimit, 85, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
        Call GetIfThereEither(AccountNumber, 18, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
        Call GetIfThereEither(Salutation, 118, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
        Call GetIfThereEither(FirstName, 80, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
        Call GetIfThereEither(LastName, 81, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
        Call GetIfThereEither(MiddleName, 82, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
        Call GetIfThereEither(CompanyName, 83, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
        Call GetIfThereEither(JobTitle, 84, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
        Call GetIfThereEither(PaymentMethod, 69, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
        Call GetIfThereEither(CreditLimit, 85, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
        Call GetIfThereEither(JobType, 131, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
        Call GetIfThereEither(JobStatus, 126, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
        Call GetIfThereEither(JobDesc, 127, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
        Call GetIfThereEither(JobStatus, 126, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
        Call GetIfThereEither(JobProjectedEndDate, 129, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
        Call GetIfThereEither(JobEndDate, 130, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
        Call GetIfThereEither(JobStartDate, 128, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")

        ' A job date that IsDate rejects raises a prompt. Cancel exits with False. Yes blanks the
        ' date and clears SkipSPLs so processing carries on. Any other answer leaves the value as
        ' read. The two following blocks apply the same rule to the projected end date and the end
        ' date.
        If JobStartDate <> "" Then
            If Not IsDate(JobStartDate) Then
                pOutReason = "Invalid Job Start Date " & JobStartDate & " Name=" & TheName & " Record#=" & InCntWorkingOn
                DoErrorsNoReturnCancel(pOutReason, "ERROR" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES, to blank out the date, No to Terminate, Cancel to abort ", MsgBoxStyle.YesNo, 7, False, False, True, Nothing)
                If retB = MsgBoxResult.Cancel Then
                    GoTo ExitFunc
                End If
                If retB = MsgBoxResult.Yes Then
                    JobStartDate = ""
                    SkipSPLs = False
                End If
            End If
        End If
        If JobProjectedEndDate <> "" Then
            If Not IsDate(JobProjectedEndDate) Then
                pOutReason = "Invalid Job Projected End Date " & JobProjectedEndDate & " Name=" & TheName & " Record#=" & InCntWorkingOn
                DoErrorsNoReturnCancel(pOutReason, "ERROR" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES, to blank out the date, No to Terminate, Cancel to abort ", MsgBoxStyle.YesNo, 7, False, False, True, Nothing)
                If retB = MsgBoxResult.Cancel Then
                    GoTo ExitFunc
                End If
                If retB = MsgBoxResult.Yes Then
                    JobProjectedEndDate = ""
                    SkipSPLs = False
                End If
            End If
        End If
        If JobEndDate <> "" Then
            If Not IsDate(JobEndDate) Then
                pOutReason = "Invalid Job End Date " & JobEndDate & " Name=" & TheName & " Record#=" & InCntWorkingOn
                DoErrorsNoReturnCancel(pOutReason, "ERROR" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES, to blank out the date, No to Terminate, Cancel to abort ", MsgBoxStyle.YesNo, 7, False, False, True, Nothing)
                If retB = MsgBoxResult.Cancel Then
                    GoTo ExitFunc
                End If
                If retB = MsgBoxResult.Yes Then
                    JobEndDate = ""
                    SkipSPLs = False
                End If
            End If
        End If

        ' Card fields start empty so nothing from earlier rows is sent. They are read only when
        ' bCanDoCC and option 0 both allow it, and the other card details are read only when a
        ' card number is present.
        CCNumber = ""
        CCNumber = ""
        CCAddress = ""
        CCPostalCode = ""
        CCNote = ""
        CCExpMonth = ""
        CCExpYear = ""
        CCNameOnCard = ""
        If qbCommon.bCanDoCC AndAlso lstOptSettingsPro.GetItemChecked(0) Then
            Call GetIfThereEither(CCNumber, 90, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
            If CCNumber <> "" Then
                Call GetIfThereEither(CCAddress, 95, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
                Call GetIfThereEither(CCPostalCode, 96, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
                Call GetIfThereEither(CCNote, 97, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
                Call GetIfThereEither(CCExpMonth, 91, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
                Call GetIfThereEither(CCExpYear, 92, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
                Call GetIfThereEither(CCNameOnCard, 93, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
            End If
        End If
        i = i

        ' Records for the caller which action is being attempted, whether or not it later
        ' succeeds.
        If pDoMod Then
            pOutAddOrMod = "M"
        Else
            pOutAddOrMod = "A"
        End If

        ' NewMemo starts empty and is passed into CustomerAddSub. After the add, the code uses it
        ' as the new customer's list ID for custom fields and for the retry, so that use relies on
        ' CustomerAddSub filling it.
        NewMemo = ""
        ' Row values override UseCustTaxCode and UseCustTaxItem only when non-empty. Otherwise
        ' those shared values keep whatever they held before this call.
        Call GetIfThereEither(szV, 64, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
        If szV <> "" Then
            UseCustTaxCode = szV
        End If
        Call GetIfThereEither(szV, 65, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
        If szV <> "" Then
            UseCustTaxItem = szV
        End If

        ' DoEvents lets the form handle a Stop click before the slow list calls. A stop seen here
        ' is consumed (bStop reset), retB is set to Cancel for the caller, and the function
        ' returns False.
        DoEvents()
        If bStop Then
            bStop = False
            lblMsg.Text = "Cancelled (AMTC13305) "
            retB = MsgBoxResult.Cancel
            GoTo ExitFunc
        End If

        ' Modify path. With option 20 checked, bChanged starts True and every comparison below is
        ' skipped, so the update is always sent. Otherwise each supplied value is compared with
        ' the stored record, and any difference marks the customer as changed.
        If pDoMod Then
            bChanged = lstOptSettings.GetItemChecked(20) AndAlso pDoMod
            If Not lstOptSettings.GetItemChecked(20) Then
                If TeleNumber <> "" Then
                    qbCommon.QBGetVal(qbCommon.CustomerRet.Phone, S, False, False, False)
                    If TeleNumber <> S Then
                        bChanged = True
                    End If
                End If
                If AltPhoneNumber <> "" Then
                    qbCommon.QBGetVal(qbCommon.CustomerRet.AltPhone, S, False, False, False)
                    If AltPhoneNumber <> S Then
                        bChanged = True
                    End If
                End If
                If AccountNumber <> "" Then
                    qbCommon.QBGetVal(qbCommon.CustomerRet.AccountNumber, S, False, False, False)
                    If AccountNumber <> S Then
                        bChanged = True
                    End If
                End If
                If Contact <> "" Then
                    qbCommon.QBGetVal(qbCommon.CustomerRet.Contact, S, False, False, False)
                    If Contact <> S Then
                        bChanged = True
                    End If
                End If
                If AltContact <> "" Then
                    qbCommon.QBGetVal(qbCommon.CustomerRet.AltContact, S, False, False, False)
                    If AltContact <> S Then
                        bChanged = True
                    End If
                End If
                If CompanyName <> "" Then
                    qbCommon.QBGetVal(qbCommon.CustomerRet.CompanyName, S, False, False, False)
                    If CompanyName <> S Then
                        bChanged = True
                    End If
                End If
                If CreditLimit <> "" Then
                    qbCommon.QBGetVal(qbCommon.CustomerRet.CreditLimit, S, False, False, False)
                    ' The credit limit is compared as numbers, so "500" and "500.00" count as
                    ' equal. A value CDbl cannot convert raises an error that goes to ERRHand.
                    If CDbl(CreditLimit) <> CDbl(S) Then
                        bChanged = True
                    End If
                End If
                If EmailAddress <> "" Then
                    qbCommon.QBGetVal(qbCommon.CustomerRet.Email, S, False, False, False)
                    If EmailAddress <> S Then
                        bChanged = True
                    End If
                End If
                If Fax <> "" Then
                    qbCommon.QBGetVal(qbCommon.CustomerRet.Fax, S, False, False, False)
                    If Fax <> S Then
                        bChanged = True
                    End If
                End If
                If FirstName <> "" Then
                    qbCommon.QBGetVal(qbCommon.CustomerRet.FirstName, S, False, False, False)
                    If FirstName <> S Then
                        bChanged = True
                    End If
                End If
                If LastName <> "" Then
                    qbCommon.QBGetVal(qbCommon.CustomerRet.LastName, S, False, False, False)
                    If LastName <> S Then
                        bChanged = True
                    End If
                End If
                If MiddleName <> "" Then
                    qbCommon.QBGetVal(qbCommon.CustomerRet.MiddleName, S, False, False, False)
                    If MiddleName <> S Then
                        bChanged = True
                    End If
                End If
                If MobileNumber <> "" Then
                    qbCommon.QBGetVal(qbCommon.CustomerRet.Mobile, S, False, False, False)
                    If MobileNumber <> S Then
                        bChanged = True
                    End If
                End If
                If PagerNumber <> "" Then
                    qbCommon.QBGetVal(qbCommon.CustomerRet.Pager, S, False, False, False)
                    If PagerNumber <> S Then
                        bChanged = True
                    End If
                End If
                If PaymentMethod <> "" Then
                    ' Reference fields such as payment method, sales rep and terms are read with
                    ' QBGetValFN rather than QBGetVal before comparing.
                    qbCommon.QBGetValFN(qbCommon.CustomerRet.PreferredPaymentMethodRef, S, False)
                    If PaymentMethod <> S Then
                        bChanged = True
                    End If
                End If
                ' ResaleNumber and qbCommon.Rep are not read in this function. Their values come
                ' from shared state set before the call.
                If ResaleNumber <> "" Then
                    qbCommon.QBGetVal(qbCommon.CustomerRet.ResaleNumber, S, False, False, False)
                    If ResaleNumber <> S Then
                        bChanged = True
                    End If
                End If
                If qbCommon.Rep <> "" Then
                    qbCommon.QBGetValFN(qbCommon.CustomerRet.SalesRepRef, S, False)
                    If qbCommon.Rep <> S Then
                        bChanged = True
                    End If
                End If
                If Salutation <> "" Then
                    qbCommon.QBGetVal(qbCommon.CustomerRet.Salutation, S, False, False, False)
                    If Salutation <> S Then
                        bChanged = True
                    End If
                End If
                If qbCommon.Terms <> "" Then
                    qbCommon.QBGetValFN(qbCommon.CustomerRet.TermsRef, S, False)
                    If qbCommon.Terms <> S Then
                        bChanged = True
                    End If
                End If

                ' Rebuilds the stored bill address in the same 21-slot layout used for the
                ' comparison. Non-empty lines are packed from slot 0 upward, slot 10 holds City
                ' when present and otherwise State, slot 12 holds PostalCode and slot 13 holds
                ' Country. Example: Addr1 "1 Main", Addr2 empty, Addr3 "Suite 4" gives slot 0 "1
                ' Main" and slot 1 "Suite 4". This runs only when a bill address was supplied,
                ' nothing has differed yet, and the record has a bill address.
                ReDim sAR(20)
                iAD = 0
                If Join(BAddrAR, "") <> "" AndAlso Not bChanged AndAlso qbCommon.CustomerRet.BillAddress IsNot Nothing Then
                    qbCommon.QBGetVal(qbCommon.CustomerRet.BillAddress.Addr1, S, False, False, False)
                    If S <> "" Then
                        sAR(iAD) = S
                        iAD = iAD + 1
                    End If
                    qbCommon.QBGetVal(qbCommon.CustomerRet.BillAddress.Addr2, S, False, False, False)
                    If S <> "" Then
                        sAR(iAD) = S
                        iAD = iAD + 1
                    End If
                    qbCommon.QBGetVal(qbCommon.CustomerRet.BillAddress.Addr3, S, False, False, False)
                    If S <> "" Then
                        sAR(iAD) = S
                        iAD = iAD + 1
                    End If
                    qbCommon.QBGetVal(qbCommon.CustomerRet.BillAddress.Addr4, S, False, False, False)
                    If S <> "" Then
                        sAR(iAD) = S
                        iAD = iAD + 1
                    End If
                    ' S is cleared before State so an absent value cannot leave the previous
                    ' address line in S.
                    S = ""
                    qbCommon.QBGetVal(qbCommon.CustomerRet.BillAddress.State, S, False, False, False)
                    If S <> "" Then
                        sAR(10) = S
                    End If
                    ' Cleared again because the Addr5 read runs under Resume Next. If that read
                    ' fails, S stays empty instead of holding the State value.
                    S = ""
                    On Error Resume Next
                    qbCommon.QBGetVal(qbCommon.CustomerRet.BillAddress.Addr5, S, False, False, False)
                    On Error GoTo ERRHand
                    If S <> "" Then
                        sAR(iAD) = S
                        iAD = iAD + 1
                    End If
                    qbCommon.QBGetVal(qbCommon.CustomerRet.BillAddress.City, S, False, False, False)
                    If S <> "" Then
                        sAR(10) = S
                    End If
                    qbCommon.QBGetVal(qbCommon.CustomerRet.BillAddress.PostalCode, S, False, False, False)
                    If S <> "" Then
                        sAR(12) = S
                    End If
                    qbCommon.QBGetVal(qbCommon.CustomerRet.BillAddress.Country, S, False, False, False)
                    If S <> "" Then
                        sAR(13) = S
                    End If
                    ' Compares slot by slot and stops at the first difference. BAddrAR must have
                    ' indexes up to 20; a shorter array raises an error handled by ERRHand.
                    For i = 0 To 20
                        If sAR(i) <> BAddrAR(i) Then
                            bChanged = True
                            Exit For
                        End If
                    Next
                End If

                ' The ship address uses the same layout and comparison. It is checked only when
                ' option 22 is also on and no difference has been found yet.
                ReDim sAR(20)
                iAD = 0
                If Join(SAddrAR, "") <> "" AndAlso lstOptSettings.GetItemChecked(22) AndAlso Not bChanged AndAlso qbCommon.CustomerRet.ShipAddress IsNot Nothing Then
                    qbCommon.QBGetVal(qbCommon.CustomerRet.ShipAddress.Addr1, S, False, False, False)
                    If S <> "" Then
                        sAR(iAD) = S
                        iAD = iAD + 1
                    End If
                    qbCommon.QBGetVal(qbCommon.CustomerRet.ShipAddress.Addr2, S, False, False, False)
                    If S <> "" Then
                        sAR(iAD) = S
                        iAD = iAD + 1
                    End If
                    qbCommon.QBGetVal(qbCommon.CustomerRet.ShipAddress.Addr3, S, False, False, False)
                    If S <> "" Then
                        sAR(iAD) = S
                        iAD = iAD + 1
                    End If
                    qbCommon.QBGetVal(qbCommon.CustomerRet.ShipAddress.Addr4, S, False, False, False)
                    If S <> "" Then
                        sAR(iAD) = S
                        iAD = iAD + 1
                    End If
                    S = ""
                    qbCommon.QBGetVal(qbCommon.CustomerRet.ShipAddress.State, S, False, False, False)
                    If S <> "" Then
                        sAR(10) = S
                    End If
                    S = ""
                    On Error Resume Next
                    qbCommon.QBGetVal(qbCommon.CustomerRet.ShipAddress.Addr5, S, False, False, False)
                    On Error GoTo ERRHand
                    If S <> "" Then
                        sAR(iAD) = S
                        iAD = iAD + 1
                    End If
                    qbCommon.QBGetVal(qbCommon.CustomerRet.ShipAddress.City, S, False, False, False)
                    If S <> "" Then
                        sAR(10) = S
                    End If
                    qbCommon.QBGetVal(qbCommon.CustomerRet.ShipAddress.PostalCode, S, False, False, False)
                    If S <> "" Then
                        sAR(12) = S
                    End If
                    qbCommon.QBGetVal(qbCommon.CustomerRet.ShipAddress.Country, S, False, False, False)
                    If S <> "" Then
                        sAR(13) = S
                    End If
                    For i = 0 To 20
                        If sAR(i) <> SAddrAR(i) Then
                            bChanged = True
                            Exit For
                        End If
                    Next
                End If
            End If

            ' Nothing differs, so no update is sent. The call still returns True, with
            ' pOutAddOrMod left as "M".
            If Not bChanged Then
                AddModTheCustomer = True
                GoTo ExitFunc
            End If

' Also reached from the add path when the add fails because the customer already exists and a list
' ID and edit sequence are available to update it instead.
retryPlease:
            ' With temp customers on, a non-empty value in field 17 becomes the name sent with the
            ' update.
            If FormInternal.optTempCustomers.Checked = True Then
                Call GetFldIfThere(TStr, 17, False, 0)
                If TStr <> "" Then
                    szName = TStr
                End If
            End If

            ' Setting DoExtra here keeps the add path's retry from being taken a second time.
            DoExtra = True
            ' Unless option 16 is checked, the update is sent with an empty name.
            If lstOptSettingsPro.GetItemChecked(16) = False Then
                szName = ""
            End If

            ' Sends the update with the caller's list ID and edit sequence. On failure it returns
            ' False, with the reason from CustomerModSub left in pOutReason.
            If qbCommon.CustomerModSub(pListID, pEditSequence, szName, BAddrAR, SAddrAR, "", qbCommon.Terms, qbCommon.Rep, TeleNumber, AltPhoneNumber, Contact, AltContact, EmailAddress, Fax, CreditLimit, CompanyName, FirstName, LastName, MiddleName, AccountNumber, Mark, JobTitle, MobileNumber, PagerNumber, PaymentMethod, CCNumber, CCAddress, CCPostalCode, CCNote, CCExpMonth, CCExpYear, CCNameOnCard, NewMemo, UseCustTaxCode, UseCustTaxItem, Salutation, JobType, JobStatus, JobStartDate, JobProjectedEndDate, JobEndDate, JobDesc, "", pOutReason) = False Then
                i = i
                GoTo ExitFunc
            End If

            ' Custom fields are written only when update choice 2 or 3 is selected. For each slot
            ' where both a field name and a source column are chosen, the value is read from that
            ' column. Non-empty values are written to the customer's pListID record. A failed
            ' write moves on to the next field unless the user answered Cancel.
            With FormCustomFlds
                If FormCustomFlds.optCFCustomerUpdate(2).Checked Or FormCustomFlds.optCFCustomerUpdate(3).Checked Then
                    For colccf = 0 To FormCustomFlds.cboCFCust.Count - 1
                        If FormCustomFlds.cboCFCust.Item(colccf).Text <> "" Then
                            If FormCustomFlds.cboColCFCust.Item(colccf).Text <> "" Then
                                B = GetIfThereEither(S, colccf, False, FormCustomFlds.cboColCFCust, Nothing, False, False, "", 0, True, -4, "", "")
                                If S <> "" Then
                                    If qbCommon.DataExtModListSub(FormCustomFlds.cboCFCust.Item(colccf).Text, S, pListID, ENListDataExtType.ldetCustomer, "0", False, False, pOutReason) = False Then
                                        i = i
                                        If retB = MsgBoxResult.Cancel Then
                                            GoTo ExitFunc
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next colccf
                End If
            End With

            ' Logs the update against qbCommon.ListID with the text "changed".
            S = "changed"
            Call DoWriteLog("", "", "", "", "Customer", qbCommon.ListID, Nothing, S, "")
            i = i

        Else

            ' Add path. With no terms in the row, the first entry of cboTerms is used as the
            ' default.
            If qbCommon.Terms = "" Then
                qbCommon.Terms = cboTerms(0).Text
            End If

            ' Option 25 blocks adding customers. The call returns False with that reason, and
            ' nothing is sent.
            If lstOptSettings.GetItemChecked(25) = True Then
                pOutReason = "Settings not to add customers "
                GoTo ExitFunc
            End If

            ' Sends the add, with pReportErr passed on to control error reporting. A False result
            ' enters the failure handling below, which always ends the call with False unless the
            ' retry into the modify path is taken.
            If qbCommon.CustomerAddSub(szName, BAddrAR, SAddrAR, "", qbCommon.Terms, qbCommon.Rep, TeleNumber, AltPhoneNumber, Contact, AltContact, EmailAddress, Website, Fax, CreditLimit, CompanyName, FirstName, LastName, MiddleName, AccountNumber, Mark, JobTitle, MobileNumber, PagerNumber, PaymentMethod, CCNumber, CCAddress, CCPostalCode, CCNote, CCExpMonth, CCExpYear, CCNameOnCard, NewMemo, Nothing, UseCustTaxCode, UseCustTaxItem, "", True, pReportErr, "", pEditSequence, Nothing, Salutation, JobType, JobStatus, JobStartDate, JobProjectedEndDate, JobEndDate, JobDesc, True, "", pOutReason) = False Then
                fnDebug("Add Mod the Customer in customer add sub - add failed " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")

                If retB = MsgBoxResult.Cancel Then
                    GoTo ExitFunc
                End If
                ' Status 3100 with "Already in list" is the duplicate-name case. DoExtra is still
                ' False on this path, so the retry is tried once: with option 20 checked and both
                ' a list ID in NewMemo and an edit sequence present, control jumps to retryPlease
                ' and updates that record. Otherwise the reason is prefixed to explain that the
                ' name is taken by another list.
                If (qbCommon.StatusCode = 3100) Then
                    If InStr(pOutReason, "Already in list") > 0 Then
                        i = i

                        If DoExtra = False Then
                            DoExtra = True

                            If lstOptSettings.GetItemChecked(20) = True Then
                                pListID = NewMemo
                                If pListID <> "" Then
                                    If pEditSequence <> "" Then
                                        GoTo retryPlease
                                    End If
                                End If
                            End If

                        End If
                        pOutReason = "This customer name cannot also be a vendor, employee or othername " & pOutReason

                    End If
                End If
                ' Every failed add, including duplicates that were not retried, is logged as INFO,
                ' and the call returns False.
                Msg = "Customer already exists and not set to Update Customer Always on the Settings tab " & pOutReason
                WriteLog("INFO" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & Msg, False, False, "", "", "", "", "", "", "added", "")
                GoTo ExitFunc
            End If

            ' Custom fields for the new customer follow the same selection rules as the modify
            ' path, but are added with DataExtAddListSub against the list ID in NewMemo.
            With FormCustomFlds
                If FormCustomFlds.optCFCustomerUpdate(2).Checked OrElse FormCustomFlds.optCFCustomerUpdate(3).Checked Then
                    For colccf = 0 To .cboCFCust.Count - 1
                        If FormCustomFlds.cboCFCust.Item(colccf).Text <> "" Then
                            If FormCustomFlds.cboColCFCust.Item(colccf).Text <> "" Then
                                Call GetIfThereEither(S, colccf, False, FormCustomFlds.cboColCFCust, Nothing, False, False, "", 0, True, -4, "", "")

                                sTemp = FormCustomFlds.cboCFCust.Item(colccf).Text
                                If S <> "" Then
                                    If qbCommon.DataExtAddListSub(sTemp, S, NewMemo, ENListDataExtType.ldetCustomer, "0", True, False, pOutReason) = False Then
                                        If retB = MsgBoxResult.Cancel Then
                                            GoTo ExitFunc
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next colccf
                End If

                ' The response is stored as the current customer only when its detail type starts
                ' with "CustomerRet", so later code reading qbCommon.CustomerRet sees the added
                ' record. The log entry is written only in that case.
                S = qbCommon.Response.Detail.Type.GetAsString()
                If Strings.Left(S, 11) = "CustomerRet" Then
                    qbCommon.CustomerRet = CType(qbCommon.Response.Detail, ICustomerRet)
                    szV = " Added "
                    If pDoMod Then
                        szV = " Changed "
                    End If
                    Call DoWriteLog("", "", "", "", "Customer", qbCommon.ListID, Nothing, szV, "")
                End If

            End With
        End If

        ' Reached after a successful add, or after a successful update either directly or through
        ' the retry.
        AddModTheCustomer = True

' Common exit for every path, including the error handler. It traces the result and reason so each
' exit is visible in the debug log.
ExitFunc:
        Call fnDebug("Add Mod the customer exit " & CStr(AddModTheCustomer) & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function
' Keeps the error number and text for the message. In testing mode, Stop breaks into the debugger
' and Resume re-runs the failing statement. Otherwise the error is reported with a Yes/No prompt
' and control resumes at ExitFunc, so the function returns whatever result was set, which is False
' unless it had already been set to True.
ERRHand:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Add Mod The Customer Err=" & CStr(Ern) & " " & Erd
        If MyTesting Then
            Stop
            Resume
        End If
        retB = 0
        Msg = "the program had an error trying to process Adding a Customer " & vbNewLine & Msg
        Msg = Msg & vbNewLine & "row=" & InCntWorkingOn
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        Resume ExitFunc
    End Function

End Class
