' Holds QuickBooks SDK (QBFC) helpers for the shared qbCommon module: choosing connection flags by
' country, querying ship methods, modifying a customer and checking credit card expiry data. The
' query and modify routines use module-level request and response objects, so each clears its
' request set before appending a new request. Both of those routines need QBOpen to succeed first.
' Results flow back through ByRef parameters and module globals such as ListID, EditSequence and
' the per-customer edit-sequence array. Failures go to the shared DoErrors dialog routines, and
' their retB result decides whether work stops.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility

Partial Module qbCommon

  ''' <summary>
  ''' Sets the connection flags from QBCountry. bUseQBFC always ends True. US, CA and UK turn on
  ''' only the M-container flag, and AU, NZ and SN clear all three XMLRP flags. Any other country
  ''' leaves the XMLRP flags as they were.
  ''' </summary>
  Public Function SetQBSDKMode() 'Note: as of 9.1 always use EDC
    Dim MyFunction As Object
    '
    fnDebug("Set QBSDK Mod Entered ")
    With FormMain 'Note: as of 9.1 always use EDC

      bUseQBFC = True

      Select Case QBCountry
        Case "US", "CA", "UK"

          bUseQBFC = True
          bUseXMLRP1 = False 'v6 World Connection Server
          bUseXMLRP2 = False 'v7 World Connection Server
          bUseXMLRP2Conn2 = True 'v7 World Connection Server with M container
        Case "AU", "NZ", "SN"

          bUseQBFC = True
          bUseXMLRP1 = False 'v6 World Connection Server
          bUseXMLRP2 = False 'v7 World Connection Server
          bUseXMLRP2Conn2 = False 'v7 World Connection Server with M container
        Case Else

      End Select

      fnDebug("Set QBSDK Mod exit " & Country & "/" & bUseQBFC & "/" & bUseXMLRP1 & "/" & bUseXMLRP2 & "/" & bUseXMLRP2Conn2)

      Return MyFunction
    End With
  End Function
  ''' <summary>
  ''' Runs one ship method query and returns the matching names in pAR and the ship method records
  ''' in pCol. Returns False when QuickBooks cannot be opened or an error is trapped, otherwise
  ''' True.
  ''' </summary>
  Public Function ShipMethodQuerySub( _
       Optional ByRef pName As String = "", _
       Optional ByRef pListID As String = "", _
       Optional ByRef pActive As String = "", _
       Optional ByRef pAR As String() = Nothing, _
       Optional ByRef pCol As Microsoft.VisualBasic.Collection = Nothing) _
      As Boolean

    'v6 SMQX dr4
    Dim Mycurr As Object
    On Error GoTo DoErr
    Dim i As Integer

    Dim ErrString As String
    Dim Cnt As Short
    Dim SMCntr As Short
    Dim Name As String
    fnDebug("Ship Method Query Sub Entered " & pName & ", " & pListID)

    ShipMethodQuerySub = False

    ' pAR is reset to a single slot before any early exit, so callers get an array even when
    ' QuickBooks is not open.
    ReDim pAR(0)
    CollectionClear(pCol)
    '
    If Not QBOpen() Then

      Exit Function
    End If
    '
    RequestMsgSet.ClearRequests()

    ShipMethodQuery = RequestMsgSet.AppendShipMethodQueryRq

    ' A ListID takes priority and is the only filter sent. Otherwise the query is by full name,
    ' and the active-status filter is set only when no name is given, so an empty call lists every
    ' ship method with the requested status.
    If Len(pListID) = 0 Then
      If Len(pName) = 0 Then
        Call QBSetVal(ShipMethodQuery.ORListQuery.ListFilter.ActiveStatus, pActive)
      End If
      Call QBAddVal(ShipMethodQuery.ORListQuery.FullNameList, pName, False)
    Else
      Call QBAddVal(ShipMethodQuery.ORListQuery.ListIDList, pListID, False)
    End If

    '
    ResponseMsgSet = QBSessionManager.DoRequests(RequestMsgSet)
    Response = ResponseMsgSet.ResponseList.GetAt(0)

    Msg = Response.Type.GetAsString & " Status: Code = " _
          & Response.StatusCode _
          & ", Message = " & Response.StatusMessage _
          & ", Severity = " & Response.StatusSeverity & vbNewLine

    StatusCode = Response.StatusCode
    StatusMessage = Response.StatusMessage
    ' Only the first response is checked here. Status 1 and 300 never raise the dialog, and other
    ' codes raise it only when StatusCode is not 1030 and DoingQBOE is set.
    If Response.StatusCode <> 0 Then 'error
      If Response.StatusCode <> 1 And Response.StatusCode <> 300 And (StatusCode <> 1030 And DoingQBOE) Then
        fnDebug(Msg)
        fnDebug("ResponseXML " & ResponseMsgSet.ToXMLString)
        fnDebug("RequestXML " & RequestMsgSet.ToXMLString)
        DoErrorsNoReturn(Msg & vbNewLine & "YES to continue, NO to terminate", "ERROR" & vbTab & pName & vbTab & Msg, "YES to continue, NO to terminate")
      End If
    End If 'error

    With ResponseMsgSet.ResponseList

      For i = 0 To .Count - 1

        Response = .GetAt(i)
        ' Only responses with status 0 or 530 are read, and any other status is skipped without a
        ' message.
        If Response.StatusCode = 0 Or Response.StatusCode = 530 Then


          If Not Response.Detail Is Nothing Then
            Cnt = Response.Type.GetValue
            Select Case Cnt
              Case 1036

                ShipMethodRetList = Response.Detail
                If Not IsNothing(pAR) Then
                  ' The array is sized to Count rather than Count - 1, so it ends with one empty
                  ' slot: three ship methods fill pAR(0) to pAR(2) and leave pAR(3) blank.
                  ReDim pAR(ShipMethodRetList.Count)
                End If

                For SMCntr = 0 To ShipMethodRetList.Count - 1
                  ShipMethodRet = ShipMethodRetList.GetAt(SMCntr)
                  ' ListID and EditSequence are module globals, so after the loop they hold the
                  ' values of the last ship method returned.
                  ListID = ShipMethodRet.ListID.GetValue
                  EditSequence = ShipMethodRet.EditSequence.GetValue
                  QBGetVal(ShipMethodRet.Type, Mycurr)
                  Name = ShipMethodRet.Name.GetValue
                  If Not IsNothing(pCol) Then _
                    pCol.Add(ShipMethodRet)
                  If Not IsNothing(pAR) Then _
                    pAR(SMCntr) = Name
                  '
                Next SMCntr
            End Select 'Cnt
          Else

          End If 'If Not Response.Detail Is Nothing Then


        Else
        End If

      Next i
    End With 'ResponseMsgSet.ResponseList

    Return True

DoErr:
    Ern = Err.Number
    Erd = Err.Description
    Msg = "Ship Method Query Sub Err=" & Ern & " " & Erd
    ' When MyTesting is set, the debugger breaks and Resume retries the failing statement instead
    ' of reporting it.
    If MyTesting Then
      Stop
      Resume
    End If
    DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate")

    ' Leaves with the False that was set at entry.
    Exit Function
  End Function
  ''' <summary>
  ''' Sends a CustomerMod request for the customer identified by pListID and pEditSequence. All
  ''' field population is handed to CustomerCommonAddModSub, and its result becomes the return
  ''' value.
  ''' </summary>
  Public Function CustomerModSub(ByRef pListID As String, _
         ByRef pEditSequence As Object, _
         ByRef pName As String, _
         Optional ByRef pBAddrAR() As String = Nothing, _
         Optional ByRef pSAddrAR() As String = Nothing, _
         Optional ByRef pShipMethod As String = "", _
       Optional ByRef pTerms As String = "", _
       Optional ByRef pRep As String = "", _
       Optional ByRef pPhone As String = "", _
       Optional ByRef pPhone2 As String = "", _
       Optional ByRef pContact As String = "", _
       Optional ByRef pContact2 As String = "", _
       Optional ByRef pEmail As String = "", _
       Optional ByRef pFax As String = "", _
       Optional ByRef pLimit As String = "", _
       Optional ByRef pCompany As String = "", _
       Optional ByRef pFName As String = "", _
       Optional ByRef pLName As String = "", _
       Optional ByRef pMI As String = "", _
       Optional ByRef pAccntNo As String = "", _
        Optional ByRef pResaleNo As String = "", _
       Optional ByRef pType As String = "", _
       Optional ByRef pMobile As String = "", _
       Optional ByRef pPager As String = "", _
     Optional ByRef pPaymentMethod As String = "", _
       Optional ByRef pCreditCard As String = "", _
       Optional ByRef pCreditCardName As String = "", _
       Optional ByRef pCreditCardAddr As String = "", _
       Optional ByRef pCreditCardPostal As String = "", _
       Optional ByRef pCreditCardDate As String = "", _
       Optional ByRef pCreditCardMM As String = "", _
       Optional ByRef pCreditCardYYYY As String = "", _
       Optional ByRef pOutListID As Object = Nothing, _
       Optional ByRef pTaxCode As String = "", _
       Optional ByRef pTaxItem As String = "", _
       Optional ByVal pSalutation As String = "", _
           Optional ByVal pNotes As String = "", _
               Optional ByVal pJobStatus As String = "", _
              Optional ByVal pJobStartDate As String = "", _
              Optional ByVal pJobProjectedEndDate As String = "", _
               Optional ByVal pJobEndDate As String = "", _
                Optional ByVal pJobDesc As String = "", _
      Optional ByVal pPriceLevel As String = "", _
      Optional ByRef pOutReason As String = "") As Boolean

    'v6 CST3
    Dim tmpVar As Object
    Dim Cnt As Integer
    Dim tmpBool As Boolean
    Dim TmpV As Object
    '
    On Error GoTo DoErr
    With FormMain
      '
      WhereAT = "CMSCH - Init"
      fnDebug("Customer mod Sub " & pName & ",")
      If Not QBOpen() Then
        Exit Function
      End If
      '
      If pName = "" Then
        Cnt = Cnt
      End If

      RequestMsgSetC.ClearRequests()
      ' roeContinue tells QuickBooks to keep processing the remaining requests in the set if one
      ' fails.
      RequestMsgSetC.Attributes.OnError = Interop.QBFC16.ENRqOnError.roeContinue

      If Not IsNothing(pOutListID) Then
        pOutListID = ""
      End If
      City = ""
      State = ""
      PostalCode = ""
      Dim MyCustomerMod As Interop.QBFC16.ICustomerMod = RequestMsgSetC.AppendCustomerModRq
      MyCustomerMod.ListID.SetValue(pListID)
      ' QuickBooks rejects the modify unless this edit sequence matches the customer's current
      ' one, so a stale value from an earlier read makes the update fail.
      MyCustomerMod.EditSequence.SetValue(pEditSequence)
      tmpBool = CustomerCommonAddModSub(MyCustomerMod, pName, Nothing, pBAddrAR, pSAddrAR, pShipMethod, _
                          pTerms, pRep, pPhone, pPhone2, pContact, _
                        pContact2, pEmail, "", pFax, pLimit, _
                          pCompany, pFName, pLName, pMI, pAccntNo, _
                        pResaleNo, pType, pMobile, pPager, pPaymentMethod, _
                              "", "", pCreditCard, pCreditCardName, pCreditCardAddr, _
                           pCreditCardPostal, pCreditCardDate, pCreditCardMM, _
                            pCreditCardYYYY, pOutListID, Nothing, pTaxCode, pTaxItem, _
            "", True, "", pSalutation, "", pNotes, _
            pJobStatus, pJobStartDate, pJobProjectedEndDate, pJobEndDate, _
            pJobDesc, True, pPriceLevel, pOutReason)


      CustomerModSub = tmpBool

      ' On success, the changed-customer counter in TheCountsAR(7) is bumped. The new edit
      ' sequence from CustomerRet is saved at ThisCustomerNdx so a later modify of the same
      ' customer uses the current value. An index of -1 skips the save.
      If CustomerModSub Then  'success!!!
        TheCountsAR(7) = TheCountsAR(7) + 1
        WriteErr("INFO" & vbTab & "Customer " & TheName & " Changed")
        If ThisCustomerNdx > -1 Then
          CustomerEditSequenceAR(ThisCustomerNdx) = CustomerRet.EditSequence.GetValue
        End If
      End If 'If CustomerModSub Then 'success!!!


    End With
Skip1:

    ' Reached both on normal exit and through Resume Skip1 from the error handler, so the exit is
    ' always logged.
    fnDebug("Customer Mod Sub Exit " & CustomerModSub & " " & pOutReason)
    Exit Function

DoErr:
    Ern = Err.Number
    Erd = Err.Description
    Msg = "Customer Mod Sub Err=" & Ern & " " & Erd
    If MyTesting Then
      Stop
      Resume
    End If
    Msg = "An internal error has prevented the update of the customer " & vbNewLine & Msg
    DoErrorsNoReturnStdCancel(Msg, "WARNING", "YES to continue, NO to terminate, Cancel to cancel operation")
    ' When retB is 2 after the dialog, the main form label shows the operation as cancelled. The
    ' function still returns False.
    If retB = 2 Then
      FormMain.lblMsg.Text = "Operations Canceled (CMS05835)"
    End If
    Resume Skip1
  End Function
  ''' <summary>
  ''' Derives the card expiry month, two- and four-digit year and combined date from either
  ''' pCreditCardDate or the separate month and year. Returns True only when bCanDoCC is set, a date
  ''' is present and it has not expired. On failure, pOutError names the reason.
  ''' </summary>
  Public Function GetCCInfo(ByRef pOutMM As Object, ByRef pOutYY As Object, ByRef pOutYYYY As Object, ByRef pCreditCard As Object, ByRef pCreditCardName As Object, ByRef pCreditCardAddr As Object, ByRef pCreditCardPostal As Object, ByRef pCreditCardDate As Object, ByRef pCreditCardMM As Object, ByRef pCreditCardYYYY As Object, Optional ByRef pOutMMYY As Object = Nothing, Optional ByRef pOutError As Object = Nothing) As Boolean

    Dim CCDate As String
    Dim Mylng As String
    Dim MyReturn As Object
    Dim MyReasonTooltip As Object
    Dim MyCCName As Object
    Dim lTmp As Integer = 0
    Dim MyOMsg As Object
    Dim S As String
    Dim AddrNdx As Object
    Dim i As Integer
    Dim TMPYYYY As String = ""
    Dim ss As String
    Dim Temp As String = ""
    Dim tmpN As Object
    Dim tmpVar As Short
    '

    Dim OutMM As String
    ' FixedLengthString pads shorter values with spaces and cuts longer ones, which is why the
    ' later blank checks use Trim.
    Dim OutYYYY As New VB6.FixedLengthString(4)
    Dim OutYY As New VB6.FixedLengthString(2)

    On Error GoTo DoErr

    If Not IsNothing(pOutError) Then
      pOutError = ""
    End If

    If Not bCanDoCC Then
      If Not IsNothing(pOutError) Then
        pOutError = "Authorization"
      End If
      Return False
    End If
    '
    'have full credit card data
    Temp = pCreditCardDate
    ' With no full date, month and year are combined into MMYYYY. Month "3" and year "2027" give
    ' "032027". Year "27" gives OutYY "27", OutYYYY "2027" and the same Temp.
    If Temp = "" Then
      If pCreditCardMM <> "" And pCreditCardYYYY <> "" Then
        TMPYYYY = pCreditCardYYYY

        If Len(TMPYYYY) = 4 Then
          OutYYYY.Value = TMPYYYY
          TMPYYYY = VB.Right(TMPYYYY, 2)
          OutYY.Value = TMPYYYY
        Else
          OutYY.Value = TMPYYYY
          TMPYYYY = VB.Right(TMPYYYY, 2)
          OutYYYY.Value = "20" & TMPYYYY
        End If
        Temp = Format(ValDecSymFun(pCreditCardMM), "00") & Format(ValDecSymFun(OutYYYY.Value), "0000")

      End If
    End If
    ' Neither a full date nor both a month and a year were supplied.
    If Temp = "" Then
      If Not IsNothing(pOutError) Then
        pOutError = "Invalid Date"
      End If
      Return False


    End If

    ' The outputs are cleared here, so every later failing exit leaves them empty.
    pOutMM = ""
    pOutYY = ""
    pOutYYYY = ""
    S = ""
    ss = ""
    '
    If Temp = "" Then
      Temp = pCreditCardMM
      TMPYYYY = pCreditCardYYYY
      If Temp = "" Or TMPYYYY = "" Then
        Return False
      End If
      ''MM
      If Len(Temp) = 1 Then
        Temp = "0" & Temp
      End If
      '
      'Year part of the 4 year segment
      If TMPYYYY <> "" Then
        If Len(TMPYYYY) = 2 Then
          TMPYYYY = "20" & TMPYYYY
          OutYYYY.Value = TMPYYYY
        ElseIf Len(TMPYYYY) = 1 Then
          TMPYYYY = "200" & TMPYYYY
        ElseIf Len(TMPYYYY) = 4 Then
          'ok
          'Need the four year value to determine 2 digit year, else GetCCDate() does not function correctly when century increments
        Else
          If Not IsNothing(pOutError) Then
            pOutError = "Invalid"
          End If
          Msg = "CC Expiration year is invalid " & vbNewLine & TMPYYYY & " for cust " & TheName & ", rec#" & InCnt
          DoErrorsNoReturn(Msg, "WARNING" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & vbTab & TheRefNo & vbTab & Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel, 7, False, False, True, False)

          If retB = 2 Then
            FormMain.lblMsg.Text = "Operations Stopped (22111)"
            Exit Function
          End If
        End If
        S = Temp
        ss = TMPYYYY
      End If
    End If
    If Trim(OutYYYY.Value) = "" Then
      OutYYYY.Value = TMPYYYY
    End If
    If Trim(OutYY.Value) = "" Then
      OutYY.Value = VB.Right(OutYYYY.Value, 2)
    End If

    WhereAT = "GCCI - after CC"
    If Len(Temp) > 0 Then
      CCDate = GetCCDate(S, ss, Temp)
      lTmp = lTmp
      ' A four-digit year is cut to two digits by subtracting 2000 (2027 becomes 27) before it is
      ' compared with iCurrYY.
      tmpVar = CShort(ValDecSymFun(ss)) 'get yy from yyyy
      If tmpVar >= 100 Then
        tmpVar = tmpVar - 2000
      End If
      ' The card counts as expired when GetCCDate returned nothing, the year is before iCurrYY, or
      ' the year matches and the month is before iCurrMM.
      If VB.Len(CCDate) = 0 Or tmpVar < iCurrYY Or (tmpVar = iCurrYY And ValDecSymFun(S) < iCurrMM) Then
        Msg = "Customer Credit card has expired exp=" & Temp & ", rec#=" & InCnt
        If Not IsNothing(pOutError) Then
          pOutError = "Expired"
        End If
        ' Option 0 suppresses the dialog. Options 1 to 3 pick ERROR, WARNING or INFO as the
        ' severity, with WARNING as the default. TMPYYYY is reused to carry that severity into
        ' pOutError and the log.
        If Not FormMain.optCCExpiredErr(0).Checked Then
          If FormMain.optCCExpiredErr(1).Checked Then
            TMPYYYY = "ERROR"
          ElseIf FormMain.optCCExpiredErr(2).Checked Then
            TMPYYYY = "WARNING"
          ElseIf FormMain.optCCExpiredErr(3).Checked Then
            TMPYYYY = "INFO"
          Else
            TMPYYYY = "WARNING"
          End If
          If Not IsNothing(pOutError) Then
            pOutError = TMPYYYY
          End If
          DoErrorsNoReturnStd(Msg, TMPYYYY, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel, 7, False, False, True, 1, False)
          If retB = 2 Then
            FormMain.lblMsg.Text = "Operation Aborted (A343)"
            FormMain.SetCtls(True)
            Exit Function
          End If
        End If
        ' Every expired path exits without setting the result, so the function returns False. With
        ' option 1 the clearing below is skipped, but the outputs are already empty.
        If FormMain.optCCExpiredErr(1).Checked Then
          Exit Function
        End If
        S = ""
        ss = "" 'take it out
        OutYYYY.Value = ss
        Exit Function
      Else
        OutYYYY.Value = ss
      End If
    End If
    ' The two-digit year is always rebuilt from the four-digit one so the two agree.
    OutYY.Value = VB.Right(OutYYYY.Value, 2)
    pOutMM = S
    pOutYY = OutYY.Value
    pOutYYYY = OutYYYY.Value
    If Not IsNothing(pOutMMYY) Then pOutMMYY = CCDate

    Return True

DoErr:
    Ern = Err.Number
    Erd = Err.Description
    If MyTesting Then
      Stop
      Resume
    End If

    Msg = "Unable to get cc info" & vbNewLine & "Err=" & Ern & " " & Erd
    ' After the dialog the function falls through to End Function and returns False.
    DoErrorsNoReturnStd(Msg, "WARNING", "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, 1, False)

  End Function

End Module
