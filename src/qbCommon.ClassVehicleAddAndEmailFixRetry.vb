' Creates QuickBooks list entries and transactions through QBFC request sets: classes (including
' their missing parent levels), vehicles and vehicle mileage records, plus a prompt that strips
' the email flag from a rejected transaction's XML so it can be resent. Each adder clears a
' module-level request set, appends one add request, fills it through QBSetVal or QBSetValFN, and
' sends it with qbDoRequest or DoRequests directly. The shared retB holds the answer from the last
' error dialog, and callers read it right after a prompt to decide between continue, skip and
' cancel. Errors leave through each function's EarlyExit or ExitTrue label, so the cleanup there
' runs on every path.
Imports Interop.QBFC16

Partial Module qbCommon

    ''' <summary>
    ''' Current recursion depth of ClassAddSub: raised on entry, lowered at EarlyExit, and shown in
    ''' the exit debug line.
    ''' </summary>
    Private nTabs As Short
    ''' <summary>
    ''' Keeps the make-this-the-default prompt in DoEmailFixRetry to its first Yes; once set it
    ''' stays True for the rest of the run.
    ''' </summary>
    Private EmailResetOk As Boolean

    ''' <summary>
    ''' Adds one class to QuickBooks; for a colon path it first makes sure every parent level
    ''' exists, calling itself for any missing parent. Returns True only when the add request
    ''' succeeds, and then also returns the new record and its ListID.
    ''' </summary>
    Public Function ClassAddSub(ByVal pName As String, Optional ByVal pParent As String = "", Optional ByVal pActive As String = "", Optional ByRef pCol As Collection = Nothing, Optional ByRef pOutAR() As String = Nothing, Optional ByRef pOutRetObj As Object = Nothing, Optional ByRef pOutListID As String = Nothing, Optional ByRef pOutReason As String = "") As Boolean
        Dim i As Integer
        Dim sParent As String
        Dim sName As String
        Dim y As Integer
        Dim sL As String
        Dim s1AR() As String
        Dim sList As String = ""
        Dim sA As String = ""
        On Error GoTo ErrHandler
        ' Clears the shared dialog answer so the Cancel check in ErrHandler sees only a choice
        ' made during this call.
        retB = 0
        pOutReason = ""
        nTabs += 1
        If pName = "" Then
            pOutReason = "Class name is blank"
            GoTo EarlyExit
        End If
        QBOpen("", ENOpenMode.omDontCare, "", False, "")
        pOutRetObj = Nothing
        pOutListID = ""
        'Get or add ParentClass
        sParent = pParent
        sName = Trim(pName)
        If pCol Is Nothing Then pCol = New Collection 'coll added for sublevel
        sList = sName
        s1AR = Split(sList, ":")
        y = UBound(s1AR)
        sL = s1AR(y)
        ' For "Dept:Sales:West", y is 2 and sL is "West"; blanking the last slot and joining gives
        ' "Dept:Sales:", and trimming the trailing colon leaves parent "Dept:Sales".
        If y > 0 Then 'we have sublevel class  make sure the parent exists or add it if not
            sAR = VB6CopyArray(s1AR)
            y = UBound(sAR)
            If y > 0 Then 'there is parent and it has at least 1 level
                sAR(y) = ""
                sA = Join(sAR, ":")
                If Right(sA, 1) = ":" Then sA = Left(sA, Len(sA) - 1)
            End If
            If sA = "" Then
                Msg = "Item Inventory add sub - Parent is blank err:"
                DoErrorsNoReturnStd(Msg, "ERROR", "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, True, False, True, 1, False, Nothing)
                GoTo EarlyExit
            End If
            sParent = sA
            ' A missing parent is added by recursion, which in turn checks its own parent, so
            ' "Dept" is created before "Dept:Sales" and that before "West".
            If Not ClassQuerySub(sParent, "", Nothing, Nothing, "", Nothing, pOutReason) Then
                If Not ClassAddSub(sParent, "", "", Nothing, Nothing, Nothing, Nothing, pOutReason) Then GoTo EarlyExit
                sName = Trim(s1AR(nTabs - 1))
                i = i  'to quiet warning
            End If  '=True is already in QB
        ElseIf y = 0 Then
            sParent = "" : sName = Trim(s1AR(y))
        End If
        'We have Parent and sublevel class name
        sName = sL     'put back the last level name
        RequestMsgSetX.ClearRequests()
        ClassAdd = RequestMsgSetX.AppendClassAddRq
        QBSetVal(ClassAdd.Name, sName, False, False, False, "", True, CurrencyPurchaseFormat, "")
        QBSetVal(ClassAdd.ParentRef.FullName, sParent, False, False, False, "", True, CurrencyPurchaseFormat, "")
        QBSetVal(ClassAdd.IsActive, pActive, False, False, False, "", True, CurrencyPurchaseFormat, "")

        If Not qbDoRequest("ClassAdd", False, RequestMsgSetX, ResponseMsgSetX, False, True, Nothing, False, Nothing, Nothing, Nothing, False, "", pOutReason) Then GoTo EarlyExit
        'the add was successful
        ClassRet = Response.Detail
        pCol.Add(pName)
        ' pOutAR always keeps one empty slot at its end: the name fills the current last slot and
        ' the array then grows by one for the next caller.
        If Not IsNothing(pOutAR) Then
            i = UBound(pOutAR)
            pOutAR(i) = pName
            ReDim Preserve pOutAR(i + 1)
        End If
        pOutRetObj = ClassRet
        pOutListID = ClassRet.ListID.GetValue
        sList = pName
        ' The log path is built from the pParent argument, not the derived sParent, so a colon
        ' path passed with no pParent is logged as pName alone.
        If pParent <> "" Then sList = pParent & ":" & pName
        Call CreditMemoFromIIFI.DoWriteLog(sList, "", "", "", "Class", pOutListID, Nothing, "Added")
        TheCountsAR(21) += 1
        ClassAddSub = True
EarlyExit:
        fnDebug("Class Add Sub Exit " & ClassAddSub & " " & pOutReason & " level=" & nTabs, 5, False, True, True, False, False, False, 2000000, 0, "")
        ' Every exit, including blank names and errors resumed here, passes this line, which keeps
        ' nTabs balanced with the increment at entry.
        nTabs -= 1
        Exit Function

ErrHandler:
        Ern = Err.Number : Erd = Err.Description
        Msg = "Class Add Sub err=" & Ern & " " & Erd & vbCrLf & WhereAT
        If MyTesting Then Stop : Resume
        ' A field not supported by the connected QuickBooks version is skipped and the request is
        ' built without it.
        If Err.Number = qbErrNotInVer Then Resume Next
        pOutReason = Msg
        DoErrorsNoReturnStd(Msg, "ERROR", "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel, 7, False, False, True, 1, False, Nothing)
        ' A retB of 2 is Cancel in the error dialog; the function still returns False through
        ' EarlyExit.
        If retB = 2 Then aTransImporterM.FormMain.lblMsg.Text = "Operation Canceled (CAS1231)"
        Resume EarlyExit
    End Function

    ''' <summary>
    ''' Asks whether to clear the email flag on a transaction QuickBooks rejected. It returns True
    ''' with the rewritten XML in pOutXML only on Yes; for No or Cancel it returns False, and the
    ''' caller tells them apart through retB.
    ''' </summary>
    Public Function DoEmailFixRetry(ByVal pXML As String, ByVal pMsg As String, Optional ByRef pOutXML As String = "", Optional ByRef pOutMsg As String = "", Optional ByRef pOutReason As String = "") As Boolean
        Dim s1 As String = ""
        DoEmailFixRetry = False
        pOutMsg = "Do you want to turn off the Set To Email flag for this transaction?" & vbCrLf & vbCrLf & pMsg & vbCrLf
        ' When option 4 of the Premier settings list is checked, Yes is assumed and no dialog is
        ' shown.
        If aTransImporterM.FormMain.lstOptSettingsPremier.GetItemChecked(4) Then
            retB = vbYes
        Else
            DoErrorsNoReturnCancelStop(pOutMsg, "ERROR" & vbTab & vbTab & pOutMsg, "Hit Yes to retry the Transaction without the Set To Email flag, " & vbCrLf & "No to not turn it the email flag off but you will fix in QuickBooks or to skip transaction - will ask later, " & vbCrLf & "Cancel to cancel import", MsgBoxStyle.YesNoCancel, -3, False, False, True, False, Nothing)
        End If
        If retB = vbYes Then
            ' Only the literal text "<IsToBeEmailed>1" is rewritten; other spellings of the flag
            ' stay as they are.
            pOutXML = Replace(pXML, "<IsToBeEmailed>1", "<IsToBeEmailed>0")
            fnDebug("Do Email FixRetry Retry ", 5, False, True, True, False, False, False, 2000000, 0, "")
            ' The first accepted fix offers to check option 4 so later failures retry silently;
            ' the setting lasts only for the session unless the settings are saved.
            If EmailResetOk = False Then
                EmailResetOk = True
                retB = DoErrorsNoReturnCancelStop("Change the default to always turn off email flag for invalid/missing email addresses?" & vbCrLf & "Must save the settings to make 'permanent'", 4, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                If retB = vbYes Then aTransImporterM.FormMain.lstOptSettingsPremier.SetItemChecked(4, True)
                fnDebug("Do Email Fix Retry - turning email off", 5, False, True, True, False, False, False, 2000000, 0, "")
                ' retB is restored to Yes so the caller still sees the retry answer after the user
                ' replies to the default prompt.
                retB = vbYes
            End If
            DoEmailFixRetry = True
            GoTo EarlyExit
        ElseIf retB = vbCancel Then
            GoTo EarlyExit
        End If
        ' Only No reaches this second prompt. Yes and Cancel skip it.
        pOutMsg = pMsg
        s1 = "Hit YES after you fix the email address in QuickBooks, No to SKIP this transaction, Cancel to Cancel Import" & vbCrLf
        DoErrorsNoReturnCancelStop(pOutMsg, "ERROR" & vbTab & pOutMsg, s1, MsgBoxStyle.YesNo, -4, False, False, True, False, Nothing)
EarlyExit:
    End Function

    ''' <summary>
    ''' Builds and sends one vehicle mileage record. It returns True only when qbDoRequest succeeds;
    ''' a failed or cancelled request returns False.
    ''' </summary>
    Public Function VehicleMileageAddSub(ByVal pVehicle As String, ByVal pVehicleListID As String, ByVal pItem As String, ByVal pQty As Double, ByVal pDateStart As Date, ByVal pDateEnd As Date, Optional ByVal pCust As String = "", Optional ByVal pRate As String = "", Optional ByVal pOdoAR() As Double = Nothing, Optional ByVal pClass As String = "", Optional ByVal pNotes As String = "", Optional pBillableStatus As Object = "", Optional ByRef pOutReason As String = "") As Boolean
        Dim sMemoAR As String
        Dim FixOnlyThis As Boolean = False
        On Error GoTo ErrHandler
        fnDebug("Vehicle Mileage Add Add Sub Entered ", 5, False, True, True, False, False, False, 2000000, 0, "")
        QBOpen("", ENOpenMode.omDontCare, "", False, "")

        RequestMsgSetVM.ClearRequests()
        VehicleMileageAdd = RequestMsgSetVM.AppendVehicleMileageAddRq()
        QBSetValFN(VehicleMileageAdd.ClassRef, pClass)
        QBSetValFN(VehicleMileageAdd.CustomerRef, pCust)

        B = False
        ' Odometer readings, when passed, take precedence over pQty; they are read from indexes 1
        ' and 2, so index 0 of pOdoAR is not used.
        If pOdoAR IsNot Nothing AndAlso pOdoAR.Length > 0 Then
            VehicleMileageAdd.ORVehicleMileageAdd.OdometerReadingAdd.OdometerStart.SetValue(pOdoAR(1))
            VehicleMileageAdd.ORVehicleMileageAdd.OdometerReadingAdd.OdometerEnd.SetValue(pOdoAR(2))
        Else
            VehicleMileageAdd.ORVehicleMileageAdd.TotalMiles.SetValue(pQty)
        End If
        QBSetVal(VehicleMileageAdd.CustomerRef.FullName, pCust, False, False, False, "", True, CurrencyPurchaseFormat, "")
        QBSetValFN(VehicleMileageAdd.ItemRef, pItem)
        QBSetVal(VehicleMileageAdd.Notes, pNotes, False, False, False, "", True, CurrencyPurchaseFormat, "")
        ' Rate is reached late-bound through CObj, so the member is resolved at run time rather
        ' than checked against the interface.
        QBSetVal(CObj(VehicleMileageAdd).Rate, pRate, False, False, False, "", True, CurrencyPurchaseFormat, "")

        VehicleMileageAdd.TripStartDate.SetValue(pDateStart)
        VehicleMileageAdd.TripEndDate.SetValue(pDateEnd)

        ' Only the first character decides the status, so "Billable" and "B" both map to
        ' ebsBillable.
        sMemoAR = Left(CStr(pBillableStatus), 1) 'just do the 1st letter
        ' An empty status leaves BillableStatus unset, so QuickBooks applies its own default.
        If pBillableStatus = "" Then
            'do nothing; it is empty
        ElseIf DoingQBOE Then
            If FixOnlyThis And MyTesting And IsNumeric(pBillableStatus) Then
                VehicleMileageAdd.BillableStatus.SetValue(CInt(sMemoAR))
            ElseIf sMemoAR = "0" Then
                VehicleMileageAdd.BillableStatus.SetValue(ENBillableStatus.ebsNotBillable)
            ElseIf sMemoAR = "2" Then
                ' With QuickBooks Online, "2" is translated through the number entered in the
                ' has-been-billed settings box when that box is filled.
                If frmSettingsBase.txtQBOETimeTrackHasBeenBilled.Text <> "" Then
                    VehicleMileageAdd.BillableStatus.SetValue(CInt(frmSettingsBase.txtQBOETimeTrackHasBeenBilled.Text))
                Else
                    VehicleMileageAdd.BillableStatus.SetValue(CInt(sMemoAR))
                End If
            ElseIf sMemoAR = "N" Then
                VehicleMileageAdd.BillableStatus.SetValue(ENBillableStatus.ebsNotBillable)
            ElseIf sMemoAR = "B" Then
                VehicleMileageAdd.BillableStatus.SetValue(ENBillableStatus.ebsBillable)
            ElseIf sMemoAR = "H" Then
                VehicleMileageAdd.BillableStatus.SetValue(ENBillableStatus.ebsHasBeenBilled)
            ElseIf IsNumeric(sMemoAR) Then
                VehicleMileageAdd.BillableStatus.SetValue(CInt(ValDecSymFun(sMemoAR, ""))) ' not set from text file
            Else
                ' With QuickBooks Online, any other first letter is treated as billable.
                Call VehicleMileageAdd.BillableStatus.SetValue(ENBillableStatus.ebsBillable)
            End If
        Else
            ' For desktop QuickBooks a first character that is neither a digit nor N, B or H
            ' leaves the status unset.
            If IsNumeric(sMemoAR) Then
                VehicleMileageAdd.BillableStatus.SetValue(CInt(sMemoAR))
            ElseIf sMemoAR = "N" Then
                VehicleMileageAdd.BillableStatus.SetValue(ENBillableStatus.ebsNotBillable)
            ElseIf sMemoAR = "B" Then
                VehicleMileageAdd.BillableStatus.SetValue(ENBillableStatus.ebsBillable)
            ElseIf sMemoAR = "H" Then
                VehicleMileageAdd.BillableStatus.SetValue(ENBillableStatus.ebsHasBeenBilled)
            ElseIf IsNumeric(sMemoAR) Then
                VehicleMileageAdd.BillableStatus.SetValue(CInt(ValDecSymFun(sMemoAR, ""))) ' not set from text file
            End If
        End If

        If Not qbDoRequest("VehicleMileage Add Add", False, RequestMsgSetVM, ResponseMsgSetVM, True, True, Nothing, False, Nothing, Nothing, Nothing, False, "", pOutReason) Then
            If retB = vbCancel Then GoTo ExitTrue
        Else
            VehicleMileageAddSub = True
        End If

ExitTrue:
        fnDebug("Vehicle Mileage Add Sub Exit " & VehicleMileageAddSub & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function

ErrHandler:
        Ern = Err.Number : Erd = Err.Description : Msg = "Vehicle Mileage Add Add Sub err=" & Err.Number & " " & Erd
        If MyTesting Then Stop : Resume
        pOutReason = Msg
        ' pOutReason is filled before Resume Next, so it can hold a message even when the function
        ' later returns True.
        If Ern = qbErrNotInVer Then Resume Next
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        Resume ExitTrue
    End Function

    ''' <summary>
    ''' Adds a vehicle by name and checks every response in the reply. It returns False on the first
    ''' response that counts as an error. Unlike the other adders it sends with DoRequests directly
    ''' and doesn't call QBOpen first.
    ''' </summary>
    Public Function VehicleAddSub(ByVal pName As String, Optional ByRef pAR() As String = Nothing, Optional ByRef pCol As Collection = Nothing, Optional ByRef pOutReason As String = "") As Boolean
        Dim i As Integer
        Dim sName As String
        On Error GoTo ErrHandler
        pOutReason = ""
        RequestMsgSetC.ClearRequests()
        Dim VehicleAdd As IVehicleAdd
        VehicleAdd = RequestMsgSetC.AppendVehicleAddRq()
        ' Colons are swapped for dashes because ClassAddSub and QuickBooks full names treat a
        ' colon as a level separator; "Truck:1" is sent as "Truck-1".
        sName = Replace(pName, ":", "-")
        QBSetVal(VehicleAdd.Name, sName, False, False, False, "", True, CurrencyPurchaseFormat, "")
        ResponseMsgSetC = QBSessionManager.DoRequests(RequestMsgSetC)

        WhereAT = "CMAS, Do QuickBooks return"
        For i = 0 To ResponseMsgSetC.ResponseList.Count - 1
            Response = ResponseMsgSetC.ResponseList.GetAt(i)
            Msg = "Customer Msg Add  Status: Code = " & Response.StatusCode & ", Message = " & Response.StatusMessage & ", Severity = " & Response.StatusSeverity & vbCrLf & "Rec#=" & InCnt

            WhereAT = "CMAS, responses=" & ResponseMsgSetC.ResponseList.Count
            ' A response is an error only if its code is neither 0 nor 530 and its severity isn't
            ' Info; code 530 and Info-level messages are accepted as success.
            If Response.StatusCode <> 0 And Response.StatusCode <> 530 And Response.StatusSeverity <> "Info" Then  'warning but OK
                DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                GoTo EarlyExit
            Else
                ' pAR and pCol are filled only when passed. pAR records pName as
                ' given, not the dash-replaced name.
                If Not IsNothing(pAR) Then pAR(UBound(pAR)) = pName : ReDim Preserve pAR(UBound(pAR) + 1)
                ' pCol collects the returned vehicle record from Response.Detail, whereas
                ' ClassAddSub stores the name.
                If pCol IsNot Nothing Then pCol.Add(Response.Detail)
            End If
        Next i

        VehicleAddSub = True
EarlyExit:
        Exit Function

ErrHandler:
        Ern = Err.Number : Erd = Err.Description : Msg = "Customer Msg Add Err=" & Ern & " " & Erd
        If MyTesting Then Stop : Resume
        pOutReason = Msg
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        Resume EarlyExit
    End Function

End Module
