' Copies the company record from a QBFC company query into module-level company fields and runs a
' licence and expiry gate before it. Control goes from the sample/name checks, through the
' address, legal-address and contact blocks, to the custom-field list, then to the shared
' EndFunction exit. Properties that aren't on the interface are reached late-bound through CObj,
' and error 438 or qbErrNotInVer resumes at the next line, so a missing field is skipped rather
' than ending the parse. The result is a Boolean returned as Object: True only when the record was
' present.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility

Imports TransImporter4.CommonM
Partial Module qbCommon
	
	'----------------------------------------------------------------
	' Common Variables used throughout the program
	'----------------------------------------------------------------
	
	' Declarations for AddressInfo fields
	
	Private Function ParseCompanyRet(ByRef pCompanyRet As QBFC16Lib.ICompanyRet, ByRef pCountry As String, Optional ByRef pOutReason As String = "") As Object
		' Defaults to False, so any exit before the end of the Else block reports failure.
		Dim myreturn As Boolean
		On Error GoTo ErrorHandler
		Dim myDataArrayIndex As Integer
		Dim thisIndex As Short
		Dim myDebug As String
		Dim myValue As String
		Dim myProvince As Object
		
		myDebug = "Parse Company Ret Entered "
		Call fnDebug(myDebug, 5, False, True, True, False, False, False, 2000000, 0, "")
		
		' A missing record sets only the reason text and falls through to EndFunction, returning
		' False.
		If pCompanyRet Is Nothing Then
			
			pOutReason = "Company ret is nothing"
			
		Else
			If Not pCompanyRet.IsSampleCompany Is Nothing Then
				' When the record has no IsSampleCompany value, the module-level flag keeps
				' whatever value it had before this call.
				IsSampleCompany = pCompanyRet.IsSampleCompany.GetValue()
			End If
			
			If Not pCompanyRet.CompanyName Is Nothing Then
				' Trimmed so the uppercase InStr name tests below and the licence message work on
				' the bare name.
				QBCompanyName = VB.Trim(pCompanyRet.CompanyName.GetValue())
			End If
			
			myDebug = "Opening company " & QBCompanyName & " s=" & CStr(IsSampleCompany)
			Call fnDebug(myDebug, 5, False, True, True, False, False, False, 2000000, 0, "")
			
			' Names containing either of these two fixed strings take empty branches and skip the
			' whole sample and expiry block.
			If InStr(UCase(QBCompanyName), "ROCK CASTLE") > 0 Then
				
			ElseIf InStr(UCase(QBCompanyName), "LORVETOR") > 0 Then 
			Else
				' A sample company clears pvTrial and sets thisPV to 7 without any date check.
				If IsSampleCompany Then
					pvTrial = False
					thisPV = 7
				Else
					' The expiry test runs only outside testing mode and only when MyDate holds a
					' value; an empty MyDate skips it.
					If Not MyTesting And Len(MyDate) > 0 Then
						If Today > CDate(MyDate) Then
							Call CloseWmsg(" Expired ")
						End If
						For myDataArrayIndex = 0 To UBound(MyCustAR) - 1
							If Len(UCase(MyCustAR(myDataArrayIndex))) = 0 Then Exit For
						Next 
						Msg = "TransImporter4 is not licensed for use for this company (" & QBCompanyName & ")." & vbCrLf & "Please contact LorveTor.com for licensing information"
					End If
					' This second date test runs even in testing mode; once today is past MyDate
					' it logs, shows a critical box and calls CloseEnd.
					If Len(MyDate) > 0 Then
						If Today > CDate(MyDate) Then
							Msg = "Invalid date format"
							Call fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
							MsgBox(Msg, MsgBoxStyle.Critical, "TransImporter4")
							Call CloseEnd()
						End If
					End If
				End If
			End If
			
			If Not pCompanyRet.LegalCompanyName Is Nothing Then
				CompanyLegalName = pCompanyRet.LegalCompanyName.GetValue()
			End If
			
			If Not pCompanyRet.Address Is Nothing Then
				If Not pCompanyRet.Address.Addr1 Is Nothing Then
					CompanyAddr1 = pCompanyRet.Address.Addr1.GetValue()
				End If
				If Not pCompanyRet.Address.Addr2 Is Nothing Then
					CompanyAddr2 = pCompanyRet.Address.Addr2.GetValue()
				End If
				If Not pCompanyRet.Address.Addr3 Is Nothing Then
					CompanyAddr3 = pCompanyRet.Address.Addr3.GetValue()
				End If
				If Not pCompanyRet.Address.Addr4 Is Nothing Then
					CompanyAddr4 = pCompanyRet.Address.Addr4.GetValue()
				End If
				If Not pCompanyRet.Address.City Is Nothing Then
					CompanyCity = pCompanyRet.Address.City.GetValue()
				End If
				' Cleared first so a Province from an earlier call can't survive when the
				' late-bound read below raises 438 and is resumed past.
				myProvince = Nothing
				' Province isn't read through the typed interface; CObj makes the access
				' late-bound, which Option Strict Off permits.
				myProvince = CObj(pCompanyRet.Address).Province
				If Not myProvince Is Nothing Then
					CompanyProvince = myProvince.getValue()
					' CompanyState is seeded from the province and then overwritten if a State
					' value exists. For example, an address with Province "ON" and no State leaves
					' CompanyState = "ON".
					CompanyState = CompanyProvince
				End If
				If Not pCompanyRet.Address.State Is Nothing Then
					CompanyState = pCompanyRet.Address.State.GetValue()
				End If
				If Not pCompanyRet.Address.PostalCode Is Nothing Then
					CompanyPostalCode = pCompanyRet.Address.PostalCode.GetValue()
				End If
				If Not pCompanyRet.Address.Country Is Nothing Then
					CompanyCountry = pCompanyRet.Address.Country.GetValue()
				End If
			End If
			
			If Not pCompanyRet.LegalAddress Is Nothing Then
				If Not pCompanyRet.LegalAddress.Addr1 Is Nothing Then
					CompanyLegalAddr1 = pCompanyRet.LegalAddress.Addr1.GetValue()
				End If
				If Not pCompanyRet.LegalAddress.Addr2 Is Nothing Then
					CompanyLegalAddr2 = pCompanyRet.LegalAddress.Addr2.GetValue()
				End If
				If Not pCompanyRet.LegalAddress.Addr3 Is Nothing Then
					CompanyLegalAddr3 = pCompanyRet.LegalAddress.Addr3.GetValue()
				End If
				If Not pCompanyRet.LegalAddress.Addr4 Is Nothing Then
					CompanyLegalAddr4 = pCompanyRet.LegalAddress.Addr4.GetValue()
				End If
				If Not pCompanyRet.LegalAddress.City Is Nothing Then
					CompanyLegalCity = pCompanyRet.LegalAddress.City.GetValue()
				End If
				' Only "CA" reads the legal province and only "US" reads the legal state; any
				' other country code reads neither.
				If pCountry = "CA" Then
					If Not CObj(pCompanyRet.LegalAddress).Province Is Nothing Then
						CompanyLegalProvince = CObj(pCompanyRet.LegalAddress).Province.getValue()
					End If
				End If
				If pCountry = "US" Then
					If Not pCompanyRet.LegalAddress.State Is Nothing Then
						CompanyLegalState = pCompanyRet.LegalAddress.State.GetValue()
					End If
				End If
				If Not pCompanyRet.LegalAddress.PostalCode Is Nothing Then
					CompanyLegalPostalCode = pCompanyRet.LegalAddress.PostalCode.GetValue()
				End If
				If Not pCompanyRet.LegalAddress.Country Is Nothing Then
					Call pCompanyRet.LegalAddress.Country.GetValue()
				End If
			End If
			
			If Not pCompanyRet.CompanyAddressForCustomer Is Nothing Then
				If Not pCompanyRet.CompanyAddressForCustomer.Addr1 Is Nothing Then
					Call pCompanyRet.CompanyAddressForCustomer.Addr1.GetValue()
				End If
				If Not pCompanyRet.CompanyAddressForCustomer.Addr2 Is Nothing Then
					Call pCompanyRet.CompanyAddressForCustomer.Addr2.GetValue()
				End If
				If Not pCompanyRet.CompanyAddressForCustomer.Addr3 Is Nothing Then
					Call pCompanyRet.CompanyAddressForCustomer.Addr3.GetValue()
				End If
				If Not pCompanyRet.CompanyAddressForCustomer.Addr4 Is Nothing Then
					Call pCompanyRet.CompanyAddressForCustomer.Addr4.GetValue()
				End If
				If Not pCompanyRet.CompanyAddressForCustomer.City Is Nothing Then
					Call pCompanyRet.CompanyAddressForCustomer.City.GetValue()
				End If
				If pCountry = "CA" Then
					If Not CObj(pCompanyRet.CompanyAddressForCustomer).Province Is Nothing Then
						myValue = CObj(pCompanyRet.CompanyAddressForCustomer).Province.getValue()
					End If
				End If
				If pCountry = "US" Then
					If Not pCompanyRet.CompanyAddressForCustomer.State Is Nothing Then
						Call pCompanyRet.CompanyAddressForCustomer.State.GetValue()
					End If
				End If
				If Not pCompanyRet.CompanyAddressForCustomer.PostalCode Is Nothing Then
					Call pCompanyRet.CompanyAddressForCustomer.PostalCode.GetValue()
				End If
				If Not pCompanyRet.CompanyAddressForCustomer.Country Is Nothing Then
					Call pCompanyRet.CompanyAddressForCustomer.Country.GetValue()
				End If
			End If
			
			If Not pCompanyRet.Phone Is Nothing Then
				CompanyPhone = pCompanyRet.Phone.GetValue()
			End If
			
			If Not pCompanyRet.Fax Is Nothing Then
				CompanyFax = pCompanyRet.Fax.GetValue()
			End If
			
			If Not pCompanyRet.Email Is Nothing Then
				CompanyEmail = pCompanyRet.Email.GetValue()
			End If
			If Not pCompanyRet.CompanyEmailForCustomer Is Nothing Then
				Call pCompanyRet.CompanyEmailForCustomer.GetValue()
			End If
			
			If Not pCompanyRet.CompanyWebSite Is Nothing Then
				Call pCompanyRet.CompanyWebSite.GetValue()
			End If
			
			If Not pCompanyRet.FirstMonthFiscalYear Is Nothing Then
				Call pCompanyRet.FirstMonthFiscalYear.GetValue()
			End If
			
			If Not pCompanyRet.FirstMonthIncomeTaxYear Is Nothing Then
				Call pCompanyRet.FirstMonthIncomeTaxYear.GetValue()
			End If
			
			If Not pCompanyRet.CompanyType Is Nothing Then
				Call pCompanyRet.CompanyType.GetValue()
			End If
			
			If pCountry = "CA" Then
				If Not CObj(pCompanyRet).BusinessNumber Is Nothing Then
					myValue = CObj(pCompanyRet).BusinessNumber.getValue()
				End If
			End If
			
			If pCountry = "US" Then
				If Not pCompanyRet.EIN Is Nothing Then
					Call pCompanyRet.EIN.GetValue()
				End If
			End If
			If Not pCompanyRet.DataExtRetList Is Nothing Then
				' thisIndex is a Short and the loop runs from 0 to Count - 1, so an empty list
				' (Count 0) runs no passes.
				For thisIndex = 0 To pCompanyRet.DataExtRetList.Count - 1
					Dim dataEx As QBFC16Lib.IDataExtRet = pCompanyRet.DataExtRetList.GetAt(thisIndex)
					If Not dataEx.OwnerID Is Nothing Then
						Call dataEx.OwnerID.GetValue()
					End If
					Call dataEx.DataExtName.GetValue()
					Call dataEx.DataExtType.GetValue()
					Call dataEx.DataExtValue.GetValue()
				Next 
			End If
			
			' Reached only when the record was present and no error redirected control to
			' EndFunction.
			myreturn = True
		End If
		
' Shared exit for the normal path and for errors sent here by Resume EndFunction; it logs the
' outcome and reason before returning.
EndFunction: 
		myDebug = "Parse Company ret Exit " & myreturn & " " & pOutReason
		Call fnDebug(myDebug, 5, False, True, True, False, False, False, 2000000, 0, "")
		ParseCompanyRet = myreturn
		Exit Function
		
ErrorHandler: 
		Ern = Err.Number
		Erd = Err.Description
		Msg = "Parse Company Query Ret err=" & Err.Number & " " & Erd
		
		' Error 438 (the late-bound member isn't supported) and qbErrNotInVer resume at the next
		' statement, so an absent field leaves its variable unchanged and parsing continues.
		If Ern = 438 Or Ern = qbErrNotInVer Then
			Resume Next
		End If
		
		' In testing mode, Stop breaks into the debugger and Resume re-runs the line that failed.
		If MyTesting Then
			Stop
			Resume
		End If
		
		' Any other error is reported through DoErrorsNoReturn and then leaves through
		' EndFunction, returning False because myreturn is only set at the end.
		Call DoErrorsNoReturn(Msg, "ERROR" & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
		Resume EndFunction
	End Function
End Module
