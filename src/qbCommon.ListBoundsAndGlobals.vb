' Keeps several sets of module-level parallel arrays (other names, employees, customers, payment
' methods) big enough for the next write, and looks up accounts by name or ListID. Each
' Check…Bounds routine either allocates a fresh set and resets that set's index counter, or grows
' every array in the set together once the index reaches the top bound. AddPaymentMethodType2AR
' appends distinct type names into one of the payment-method arrays. GetThisAccntNdx searches the
' account arrays, may query through AccountQuerySub, appends new accounts, and caches its last
' answer in static locals. The remaining fields are shared settings, format strings and one
' session manager.
Option Strict Off
Option Explicit On

Imports System.Math
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.Security.Cryptography
Imports System.ComponentModel 'for Itypeconverter to change a System datatype to another

Partial Module qbCommon

#Region "Data Declarations for monkeySee"


#End Region ' "Data Declarations for monkeySee"

#Region "Customer, Employee, Vendor, and Account General Utility Code"

	''' <summary>
	''' Returns True when the arrays are ready and False after a trapped error. A positive pVal
	''' replaces OtherNameNdx in the bound test. Example: with OtherNameNdx = 500, UBound 500 and
	''' the default increment, all six arrays are preserved and grown to 600; at index 499 nothing
	''' changes.
	''' </summary>
	Public Function CheckOtherNameBounds(Optional ByRef pNew As Boolean = False, Optional ByRef pInitVal As Integer = 500, Optional ByRef pIncrVal As Integer = 100, Optional ByRef pVal As Integer = -9) As Boolean

		On Error GoTo L1
		Dim i As Integer, n As Integer
		n = OtherNameNdx
		If (pVal > 0) Then : n = pVal : End If
		If pNew OrElse OtherNameFNAR Is Nothing Then
			OtherNameNdx = 0 : i = pInitVal
			ReDim OtherNameFNAR(i)
			ReDim OtherNameNameAR(i)
			ReDim OtherNameListIDAR(i)
			ReDim OtherNameEditSequenceAR(i)
			ReDim OtherNameAccntNoAR(i)
			ReDim OtherNameConfirmedAR(i)
		Else
			' The new size is built from n, not from the current bound, so a large pVal grows the
			' arrays to pVal + pIncrVal in one step.
			i = n + pIncrVal 'Need to pass increment
			' Every array in the set must be resized together so they keep one shared bound and
			' any index valid for one is valid for all.
			If n >= UBound(OtherNameFNAR) Then
				ReDim Preserve OtherNameFNAR(i)
				ReDim Preserve OtherNameNameAR(i)
				ReDim Preserve OtherNameListIDAR(i)
				ReDim Preserve OtherNameEditSequenceAR(i)
				'00183017 ======
				ReDim Preserve OtherNameAccntNoAR(i)
				ReDim Preserve OtherNameConfirmedAR(i)

			End If
		End If
		CheckOtherNameBounds = True
L0:
		Exit Function
L1:
		Ern = Err().Number : Erd = Err().Description
		Msg = "Check OtherName Bounds Err=" & Ern & " " & Erd & ""
		' Under MyTesting, execution breaks into the debugger and then leaves via L0 without
		' reporting. Otherwise the error is reported and the function returns False, because the
		' result was never set.
		If MyTesting Then Stop : Resume L0 : Resume
		DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
		Resume L0
	End Function 'CheckOtherNameBounds

	''' <summary>
	''' Same allocate-or-grow pattern as the other-name arrays, applied to the ten employee arrays
	''' and keyed on EmployeeNdx.
	''' </summary>
	Public Function CheckEmployeeBounds(Optional ByRef pNew As Boolean = False, Optional ByRef pInitVal As Integer = 500, Optional ByRef pIncrVal As Integer = 100, Optional ByRef pVal As Integer = -9) As Boolean

		On Error GoTo L1
		Dim i As Integer, n As Integer
		n = EmployeeNdx
		If (pVal > 0) Then : n = pVal : End If
		If pNew OrElse EmployeeFNAR Is Nothing Then
			EmployeeNdx = 0 : i = pInitVal
			ReDim EmployeeFNAR(i)
			ReDim EmployeeNameAR(i)
			ReDim EmployeeFNameAR(i)
			ReDim EmployeeLNameAR(i)
			ReDim EmployeeMNameAR(i)
			ReDim EmployeeListIDAR(i)
			ReDim EmployeeEditSequenceAR(i)
			'00183017 ======
			ReDim EmployeeAccntNoAR(i)
			ReDim EmployeeConfirmedAR(i)
			ReDim EmployeeUsesTimeDataAR(i)
		Else
			i = n + pIncrVal 'Need to pass increment
			If n >= UBound(EmployeeFNAR) Then
				ReDim Preserve EmployeeFNAR(i)
				ReDim Preserve EmployeeNameAR(i)
				ReDim Preserve EmployeeFNameAR(i)
				ReDim Preserve EmployeeLNameAR(i)
				ReDim Preserve EmployeeMNameAR(i)
				ReDim Preserve EmployeeListIDAR(i)
				ReDim Preserve EmployeeEditSequenceAR(i)
				'00183017 ======
				ReDim Preserve EmployeeAccntNoAR(i)
				ReDim Preserve EmployeeConfirmedAR(i)
				ReDim Preserve EmployeeUsesTimeDataAR(i)
			End If
		End If
		CheckEmployeeBounds = True
L0:
		Exit Function
L1:
		Ern = Err().Number : Erd = Err().Description
		Msg = "Check Employee Bounds Err=" & Ern & " " & Erd & ""
		If MyTesting Then Stop : Resume L0 : Resume
		DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
		Resume L0
	End Function 'CheckEmployeeBounds

	''' <summary>
	''' Same allocate-or-grow pattern for the customer arrays, keyed on CustomerNdx.
	''' </summary>
	Public Function CheckCustomerBounds(Optional ByRef pNew As Boolean = False, Optional ByRef pInitVal As Integer = 500, Optional ByRef pIncrVal As Integer = 100, Optional ByRef pVal As Integer = -9) As Boolean

		On Error GoTo L1
		Dim i As Integer, n As Integer
		n = CustomerNdx
		If (pVal > 0) Then : n = pVal : End If
		If pNew OrElse CustomerFNAR Is Nothing Then
			CustomerNdx = 0 : i = pInitVal
			ReDim CustomerTypeAR(i)
			ReDim CustomerNameAR(i)
			ReDim CustomerFNAR(i)
			ReDim CustomerAccntNoAR(i)
			ReDim CustomerAccntNoUCAR(i)
			ReDim CustomerListIDAR(i)
			ReDim CustomerEditSequenceAR(i)
			' The customer index is the second dimension because ReDim Preserve can only change
			' the last one. The custom-field slot range 0..20 stays fixed on both paths.
			ReDim CustomerCustomFldValuesAR(20, i)
			ReDim CustomerCustomFldNamesAR(20, i)
			ReDim CustomerTaxCodeAR(i)
			ReDim CustomerTaxItemAR(i)
			ReDim CustomerTermsAR(i)
			ReDim CustomerConfirmedAR(i)
			ReDim CustomerCFSendMethodAR(i)
			ReDim CustomerResaleNoAR(i)
		Else
			i = n + pIncrVal 'Need to pass increment
			If n >= UBound(CustomerFNAR) Then
				ReDim Preserve CustomerTypeAR(i)
				ReDim Preserve CustomerNameAR(i)
				ReDim Preserve CustomerFNAR(i)
				ReDim Preserve CustomerAccntNoAR(i)
				ReDim Preserve CustomerAccntNoUCAR(i)
				ReDim Preserve CustomerListIDAR(i)
				ReDim Preserve CustomerEditSequenceAR(i)
				ReDim Preserve CustomerCustomFldValuesAR(20, i)
				ReDim Preserve CustomerCustomFldNamesAR(20, i)
				ReDim Preserve CustomerTaxCodeAR(i)
				ReDim Preserve CustomerTaxItemAR(i)
				ReDim Preserve CustomerTermsAR(i)
				ReDim Preserve CustomerConfirmedAR(i)
				ReDim Preserve CustomerCFSendMethodAR(i)
				ReDim Preserve CustomerResaleNoAR(i)
			End If
		End If
		CheckCustomerBounds = True
L0:
		Exit Function
L1:
		Ern = Err().Number : Erd = Err().Description
		Msg = "Check Customer Bounds Err=" & Ern & " " & Erd & ""
		If MyTesting Then Stop : Resume L0 : Resume
		DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
		Resume L0
	End Function 'Customer Bounds

#End Region ' "Customer, Employee, Vendor, and Account General Utility Code"


#Region "Invoice Customer Refund Functions"

	Public Invoice4CustCMRefundName As String = "" '8/8/06
	Public InvoiceLines2bAddedAR() As Interop.QBFC16.IInvoiceAdd = Nothing

#End Region

#Region "Payment Method Functions"

	''' <summary>
	''' Returns True only when the trimmed name already exists, compared case-insensitively; " visa
	''' " matches a stored "VISA". Blank input and a newly added name both return False. The caller
	''' must have sized PaymentMethodTypesOnlyAR past PaymentMethodTypesOnlyNdx, since no bounds
	''' check happens here.
	''' </summary>
	Public Function AddPaymentMethodType2AR(ByVal pPM As String) As Boolean

		Dim n As Short = 0, PM As String = ""
		PM = UCase(Trim(pPM))
		If PM = "" Then Exit Function 'don't add Blank Entries to PM Types Array 
		For n = 0 To PaymentMethodTypesOnlyNdx - 1
			If PM = UCase(PaymentMethodTypesOnlyAR(n)) Then
				AddPaymentMethodType2AR = True : Exit Function
			End If
		Next n
		' After a full loop, n equals PaymentMethodTypesOnlyNdx, so the trimmed name goes into the
		' next free slot with its original case kept.
		PaymentMethodTypesOnlyAR(n) = Trim(pPM)
		PaymentMethodTypesOnlyNdx += 1
	End Function 'Add Payment Method Type

	Public Function CheckPaymentMethodBounds(Optional ByRef pNew As Boolean = False, Optional ByRef pInitVal As Short = 20, Optional ByRef pIncrVal As Short = 10, Optional ByRef pVal As Short = -33) As Boolean

		Dim n As Short = 0, i As Short = 0
		On Error GoTo L0
		n = PaymentMethodNdx
		' Only a positive pVal overrides the index; the default -33 and zero are both ignored.
		If pVal > -1 AndAlso pVal <> 0 Then n = pVal 'Was 0
		If pNew Or PaymentMethodAR Is Nothing Then
			' A fresh allocation also zeroes the separate type-only counter, so earlier type names
			' are dropped along with the arrays.
			PaymentMethodNdx = 0 : PaymentMethodTypesOnlyNdx = 0 : i = pInitVal
			ReDim PaymentMethodAR(i)
			ReDim PaymentMethodTypeAR(i)
			ReDim PaymentMethodListIDAR(i)
			ReDim PaymentMethodEditSequenceAR(i)
			ReDim PaymentMethodTypesOnlyAR(i)
		ElseIf n >= UBound(PaymentMethodAR) Then 'Only if hit ubound
			i = n + pIncrVal
			ReDim Preserve PaymentMethodAR(i)
			ReDim Preserve PaymentMethodTypeAR(i)
			ReDim Preserve PaymentMethodListIDAR(i)
			ReDim Preserve PaymentMethodEditSequenceAR(i)
			ReDim Preserve PaymentMethodTypesOnlyAR(i)
		End If
		CheckPaymentMethodBounds = True
		Exit Function
L0:
		Ern = Err().Number : Erd = Err().Description
		Msg = "Check Payment Method Bounds Err=" & Ern & " " & Erd & ""
		' Unlike the other bound checks, a test break here retries the failing statement.
		' Otherwise, after the report the function returns False.
		If MyTesting Then Stop : Resume
		DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
	End Function 'CheckPaymentMethodBounds

#End Region

#Region "Account Functions"

	''' <summary>
	''' Returns an index into the account arrays, or a negative value when nothing is found. A
	''' ListID match wins over a name match. With the default pDoQuery True, the account is queried
	''' even when already in the arrays, which fills pOutRet.
	''' </summary>
	Public Function GetThisAccntNdx(ByRef pName As String, Optional ByRef pListID As String = "", Optional ByRef pDoQuery As Boolean = True, Optional ByRef pDoQueryIfNotInArray As Boolean = True, Optional ByRef pOutRet As Interop.QBFC16.IAccountRet = Nothing, Optional ByRef pOutReason As String = "") As Integer

		' These statics persist across every call and are shared by all callers, acting as a
		' one-entry cache.
		Static LastAcctName As String = "", LastLstID As String = ""
		Static LastFound As Integer = -9928
		Dim n As Integer, s As Integer = -333, Reason As String
		Dim i As Integer, CopyOfOutRet As Interop.QBFC16.IAccountRet = Nothing
		Dim AccntType As Interop.QBFC16.ENAccountType
		Dim thisRet As Object
		n = 0
		On Error GoTo L2
		CommonM.retB = 0
		pOutReason = ""
		pOutRet = Nothing
		' A repeated non-empty name or ListID reuses the last result only when the cached index
		' is 0 or more.
		If LastFound > -1 AndAlso (pName = LastAcctName AndAlso pName <> "" OrElse
				pListID = LastLstID AndAlso pListID <> "") Then
			s = LastFound
		ElseIf pName = "" Then
			pOutReason = "No Account "
		Else
			Dim AcctFNU As String = UCase(pName) : s = -2199 : n = -3
			' An exact ListID hit jumps straight to L1, skipping the query, so pOutRet stays
			' Nothing.
			If pListID <> "" Then n = Array.IndexOf(AccntListIDAR, pListID)
			If n < 0 Then
				n = Array.IndexOf(AccntFNAR, pName)
			Else
				s = n
				GoTo L1
			End If
			' An exact-case match gives the scan its starting point; otherwise the scan starts at
			' 0. Example: "SALES" against stored "Sales" at 7 gives IndexOf -1, and the scan finds
			' 7.
			If n < 0 Then n = 0
			For i = n To AccntNdx - 1
				If AcctFNU = UCase(AccntFNAR(i)) Then
					s = i
					If Not pDoQuery Then : i = i : Exit For : End If
					Exit For
				End If
			Next i
			If i = AccntNdx Then i = i
			' A query runs if pDoQuery is set with any key, or if the name was not found and
			' pDoQueryIfNotInArray is set.
			If (pDoQuery AndAlso (pName <> "" OrElse pListID <> "")) OrElse (pDoQueryIfNotInArray AndAlso (s < 0 AndAlso pName <> "")) Then
				If Not AccountQuerySub(pName, "", "FullName,Name,Desc,AccountType,IsActive,ParentRef,ListID,EditSequence,AccountNumber,", True, True, pListID, False, AccntType, CopyOfOutRet, pOutReason) Then
					Msg = Msg & "Account " & Reason & " Not found Account for " & pName & vbCrLf
					s = ThisAccntNdxNotInQB
				Else
					thisRet = CopyOfOutRet
					pOutRet = CopyOfOutRet
					If (s < 0) Then
						' When the account was not in the arrays it is appended. A non-negative s
						' coming back is used as is; otherwise the new entry is taken to be the
						' last one, AccntNdx - 1.
						CommonM.B = AddAccountToARandCollection(pName, thisRet, AccntType, s, False, Nothing, "")
						If s > -1 Then GoTo L1
						s = AccntNdx - 1
					End If
				End If
			End If
		End If
L1:
		' Failures are cached too. A later call with the same name or ListID looks again because the
		' cache check needs a non-negative index.
		LastAcctName = pName : LastLstID = pListID : LastFound = s
		fnDebug("Get This Account Ndx exit " & s & " " & pOutReason & " Account=" & pName, 5, False, True, True, False, False, False, 2000000, 0, "")
		Return s
L2:
		Ern = Err().Number : Erd = Err().Description
		Msg = "Get This Account Err=" & Ern & " " & Erd & ""
		' Errors numbered qbErrNotInVer are skipped by resuming at the next statement. Other
		' errors are reported, and the function exits through L1 so the current s is still cached
		' and returned.
		If Err().Number = qbErrNotInVer Then
			Resume Next
		ElseIf MyTesting Then
			Stop : Resume
		End If
		DoErrorsNoReturn(Msg, "INFO" & vbTab & InCnt & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
		Resume L1
	End Function 'Get This Account Ndx

#End Region 'Account Functions

#Region "QB non-specific Stuff"

	Private DoTransFromSOLastRefNo As String = ""
	Private DoTransFromSOSLastCust As String = ""
	Public Err3175Retries As Integer = 20
	Public QBOEOECon As String = "OE"
	Public QBNL As String = ControlChars.NewLine 'vbCrLf
	Public QBTab As String = ControlChars.Tab ' vbTab
	Public QBCR As String = ControlChars.Cr ' vbCr
	Public QBLF As String = ControlChars.Lf ' vbLf
	Public QBInitComplete1 As Boolean = True
	Public UOMSetNamesMaxCnt As Integer = 200
	''' <summary>
	''' The custom format keeps 2 to 5 decimals, matching PriceDecimals. 1.5 gives "1.50" and
	''' 1.234567 gives "1.23457".
	''' </summary>
	Public FormatPrice As String = "0.00###"
	Public FormatAmt As String = "0.00"
	Public FormatCost As String = "0.00###"
	''' <summary>
	''' Rounds quantities to whole numbers, so 2.6 formats as "3".
	''' </summary>
	Public FormatQty As String = "0"
	''' <summary>
	''' Adds group separators: 1234.5 gives "1,234.50".
	''' </summary>
	Public FormatAmtC As String = "#,###,##0.00" 'formatted currency Qb style
	Public PriceDecimals As Short = 5 'max decimal positions for pricing -- Upped to 5 due to error in Qb Web connect Query Sub (deleted 05/02/2012)
	Public QBInitComplete2 As Boolean = True

	Public QBInitComplete3 As Boolean = True

	Public QBInitComplete4 As Boolean = True

	Public QBInitComplete5 As Boolean = True
	Public ThisCustomerListID As String = ""
	Public ThisCustomerEditSequence As String = ""
	Public CustType As String = ""
	Public ThisVendorNdx As Integer = -4
	Public ThisVendorNdxZero As Integer = 0

	Public QBInitComplete6 As Boolean = True
	''' <summary>
	''' The declared upper bound 1 gives two elements, at 0 and 1.
	''' </summary>
	Public TheGroupDiffItemListIDAR(1) As String
	Public ItemMaxSubs As Integer = 5
	Public DataExtMaxLen As Short = 30
	Public ThisItemSubtotalCollectionNdx As Integer = -3
	Public ThisItemSubtotalListID As String = ""
	Public QtyStr As String = ""
	Public QtyOrigStr As String = ""
	''' <summary>
	''' One session manager is created when the module initializes and is shared through this public
	''' field.
	''' </summary>
	Public QBSessionManager As New Interop.QBFC16.QBSessionManager

	Public QBInitComplete As Boolean = True


#End Region ' QB non-specific Stuff"

End Module
