' Decides whether a received payment may be linked automatically to a deposit, and with which
' account, using the deposit options on FormMain. It also records qualifying payments and fills
' item and vendor combo boxes from query results. AddToPay2Dep calls IsPay2DepEligible with the
' module-level PaymentMethod and, on success, appends to four parallel arrays that share the index
' Payment2DepTxnNdx. Both combo fillers show progress on the lblMsg label of FormMain or of a
' passed form, run a query routine, then copy names from module-level arrays into the combos after
' a blank first entry.
Imports TransImporter4.CommonM
Imports TransImporter4.qbCommon
Imports Interop.QBFC16
Partial Module aTransImporterM
    ''' <summary>
    ''' Returns True and sets pBank when the method passes the include or exclude rules. A rejection
    ''' leaves the result False and usually sets pOutReason, except when include-by-type mode gets
    ''' an empty method.
    ''' </summary>
    Public Function IsPay2DepEligible(ByVal pPaymentMethod As String,
                                                 ByRef pBank As String,
                                                Optional ByRef pOutReason As String = "") As Boolean
        Const cSub As String = "Receive Payments Link To Deposits"
        On Error GoTo Hell
        ' Negative sentinel. It is set only when an include pattern matches; otherwise the first
        ' deposit account is used at foundIt.
        Dim pmIDX As Integer = -3
        Dim pmN As String
        Dim pmTypeStr As String
        Dim I As Integer

        Dim pPaymentMethodUCase As String

        ' Both the method and every pattern are upper-cased before comparison, so matching ignores
        ' case.
        pPaymentMethodUCase = UCase(Trim(pPaymentMethod))

        With FormMain
            If thisPV < 7 Then
                pOutReason = "Not supported in edition " & thisPV

            ElseIf .optDepositAutoOff.Checked Then
                pOutReason = "Not Active"
            Else
                fnDebug("Is Pay 2 Dep Eligible Check " & pPaymentMethod _
                        & " InclPM=" & .cboDepositAutoPaymentPM.Text _
                        & " InclPMType=" & .cboDepositAutoPaymentPMType.Text _
                        & " include=" & .optDepositAutoInclude.Checked)
                ' Include mode: a method must match a listed name, or its type must match a listed
                ' type. When both lists are blank, control falls through to foundIt and every
                ' method is eligible.
                If .optDepositAutoInclude.Checked Then
                    'if PM is populated and if type is populated ignore type
                    If .cboDepositAutoPaymentPM.Text <> "" Then
                        If pPaymentMethodUCase = "" Then
                            pOutReason = "No PM"
                            GoTo ExitFun
                        Else
                            ' sAR, sarCnt and sar2Cnt are not local, so each call overwrites their
                            ' values.
                            sAR = Split(UCase(.cboDepositAutoPaymentPM.Text), ",")
                            sarCnt = UBound(sAR)


                            For I = 0 To sarCnt
                                pmN = UCase(B4DLM(sAR(I)))
                                ' Like allows wildcards. For example, the pattern "CHECK*" matches
                                ' "CHECKS", and the index of the matching pattern later picks the
                                ' bank account.
                                If pPaymentMethodUCase Like pmN Then
                                    pmIDX = I
                                    GoTo foundIt
                                End If

                            Next
                            pOutReason = "No Match"
                            GoTo ExitFun
                        End If
                    Else
                        If .cboDepositAutoPaymentPMType.Text <> "" Then
                            If pPaymentMethodUCase = "" Then
                                ' An empty method is rejected here without a reason.
                                GoTo ExitFun
                            Else
                                sAR = Split(.cboDepositAutoPaymentPMType.Text, ",")
                                sarCnt = UBound(sAR)
                                pmTypeStr = ""
                                ' The method's type comes from the first payment method whose
                                ' upper-cased name the method matches with Like.
                                For Each PaymentMethodRet In PaymentMethodCollection
                                    pmN = PaymentMethodRet.Name.GetValue
                                    If pPaymentMethodUCase Like UCase(pmN) Then
                                        pmTypeStr = PaymentMethodRet.PaymentMethodType.GetAsString()
                                        Exit For
                                    End If
                                Next PaymentMethodRet
                                If pmTypeStr = "" Then
                                    pOutReason = "No Match Type Blank "

                                    GoTo ExitFun
                                End If
                                pmTypeStr = UCase(pmTypeStr)
                                For I = 0 To sarCnt
                                    ' Include mode compares types with plain equality, so
                                    ' wildcards in the type list have no effect here.
                                    If pmTypeStr = UCase(sAR(I)) Then
                                        pmIDX = I
                                        GoTo foundIt
                                    End If
                                Next
                                pOutReason = "No Match on type "
                                GoTo ExitFun
                            End If
                        End If
                    End If
                Else
                    ' Exclude mode: an empty method is eligible, and a method is rejected only
                    ' when it matches an entry in the list.
                    If .cboDepositAutoPaymentPM.Text <> "" Then
                        If pPaymentMethodUCase = "" Then
                            GoTo foundIt
                        Else
                            pmN = B4DLM(.cboDepositAutoPaymentPM.Text)
                            sAR = Split(pmN, ",")
                            sarCnt = UBound(sAR)
                            For I = 0 To sarCnt
                                pmN = UCase(B4DLM(sAR(I)))
                                If pPaymentMethodUCase Like pmN Then
                                    pmIDX = I
                                    ' A match in exclude mode rejects the method; falling out of
                                    ' the loop makes it eligible.
                                    pOutReason = "No Excl " & pPaymentMethodUCase

                                    GoTo ExitFun
                                End If
                            Next
                        End If
                    Else
                        If .cboDepositAutoPaymentPMType.Text <> "" Then
                            If pPaymentMethodUCase = "" Then
                                GoTo foundIt
                            Else
                                sAR = Split(.cboDepositAutoPaymentPMType.Text, ",")
                                sarCnt = UBound(sAR)
                                pmTypeStr = ""
                                For Each PaymentMethodRet In PaymentMethodCollection
                                    pmN = PaymentMethodRet.Name.GetValue
                                    If pPaymentMethodUCase Like UCase(pmN) Then
                                        pmTypeStr = PaymentMethodRet.PaymentMethodType.GetAsString()
                                        Exit For
                                    End If
                                Next PaymentMethodRet
                                If pmTypeStr = "" Then
                                    ' A method with no known type cannot match an excluded type,
                                    ' so it stays eligible.
                                    GoTo foundIt
                                End If
                                pmTypeStr = UCase(pmTypeStr)
                                For I = 0 To sarCnt
                                    ' Unlike the include branch, exclude types use Like, so
                                    ' wildcard patterns apply.
                                    If pmTypeStr Like UCase(sAR(I)) Then
                                        pmIDX = I
                                        pOutReason = "No Excl Type " & pmTypeStr
                                        GoTo ExitFun
                                    End If
                                Next
                            End If
                        End If
                    End If
                End If
' Exclude-mode passes reach here with pmIDX still -3, so they always get the first account.
foundIt:
                sAR = Split(.cboDepositAutoAccnt.Text, ";")
                sar2Cnt = UBound(sAR)
                I = 0

                ' The Nth pattern maps to the Nth ";" account. For example, with patterns
                ' "CASH,CHECK" and accounts "A;B", CHECK gives index 1 and "B". Index 0, or an
                ' index past the last account, gives the first account.
                If pmIDX > 0 AndAlso pmIDX <= sar2Cnt Then
                    I = pmIDX
                End If


                pBank = B4DLM(sAR(I))
                IsPay2DepEligible = True


ExitFun:
            End If
        End With
        fnDebug("Receive Payments Link To Deposits  Exit " & IsPay2DepEligible & " " & pOutReason _
                    & " bank=" & pBank)
        Exit Function
' Falls back to the default False return after reporting, and leaves pBank as it was.
Hell:
        Ern = Err.Number
        Erd = Err.Description
        Msg = cSub & " Err=" & Ern & " " & Erd
        If MyTesting Then Stop : Resume
        Call DoErrorsNoReturn(Msg, cSub & vbTab & vbTab & vbTab & Msg, pTermOn:=7)
        Exit Function
    End Function
    Public Function AddToPay2Dep(ByVal pReceivePaymentRet As IReceivePaymentRet,
                                     Optional ByRef pOutReason As String = "") As Boolean

        Const cSub As String = "Receive Payments Link To Deposits"
        On Error GoTo Hell

        Dim pBank As String
        ' The field is looked up only when PaymentMethod is still empty, so a value set earlier is
        ' kept.
        If PaymentMethod = "" Then GetFldIfThere(PaymentMethod, 69)

        If Not IsPay2DepEligible(PaymentMethod, pBank, pOutReason) Then
            GoTo ExitFun
        End If

        With pReceivePaymentRet
            ' Only the TxnID array's bound is checked, so all four arrays must keep equal lengths.
            ' For example, with index 10 and bound 9, each is resized to 40.
            If Payment2DepTxnNdx > UBound(Payment2DepTxnIDAR) Then
                ReDim Preserve Payment2DepTxnIDAR(Payment2DepTxnNdx + 30)
                ReDim Preserve Payment2DepPMAR(Payment2DepTxnNdx + 30)
                ReDim Preserve Payment2DepEntityAR(Payment2DepTxnNdx + 30)
                ReDim Preserve Payment2DepBankAR(Payment2DepTxnNdx + 30)
            End If

            Payment2DepBankAR(Payment2DepTxnNdx) = pBank
            Payment2DepPMAR(Payment2DepTxnNdx) = PaymentMethod
            Payment2DepTxnIDAR(Payment2DepTxnNdx) = .TxnID.GetValue
            Payment2DepEntityAR(Payment2DepTxnNdx) = .CustomerRef.FullName.GetValue
            ' The index always points at the next free slot, so it equals the count of queued
            ' payments.
            Payment2DepTxnNdx += 1
            AddToPay2Dep = True
        End With


ExitFun:
        fnDebug("Receive Payments Link To Deposits  Exit " & AddToPay2Dep & " " & pOutReason)
        Exit Function
Hell:
        Ern = Err.Number
        Erd = Err.Description
        Msg = cSub & " Err=" & Ern & " " & Erd
        If MyTesting Then Stop : Resume
        pOutReason = Msg
        Call DoErrorsNoReturn(Msg, cSub & vbTab & vbTab & vbTab & Msg, pTermOn:=7)
        Exit Function
    End Function

    Public Function GetItemsAndPopulateCBO(ByVal pCBO As Object,
                                           Optional pDoItemQuery As Boolean = True,
                                           Optional pForm As Object = Nothing,
                                           Optional ByRef pOutReason As String = "") As Boolean
        Const cSub As String = "Get Items and Populate CBO"
        On Error GoTo Hell

        ' retB stays 0 unless a stop request is seen, which sets it to 2.
        retB = 0
        pOutReason = ""

        Dim iii As Integer
        Dim ItemStrAboveHyphen As String
        Dim ItemCnt As String
        Dim oFrm As Object = FormMain
        If pForm IsNot Nothing Then
            oFrm = pForm
        End If
        ' A pending stop ends the call before any query runs, and the result stays False.
        If bStop Then
            bStopIgnore = False
            retB = 2
            GoTo ExitFun
        End If
        fnDebug("Get Items Populate CBO Entry ")
        oFrm.lblMsg.Text = "Gettings items from QuickBooks"
        oFrm.lblMsg.Refresh()
        Call CheckItemXBounds()
        'need to run it just to make sure that we have it for sure
        If ItemCollection Is Nothing OrElse ItemCollection.Count = 0 OrElse pDoItemQuery Then
            If Not ItemQuerySub("", "", "", "", "", "", Nothing, Nothing, Nothing, Nothing,
                                "", True, "", "", "", "", True, 100, Nothing,
                                True, True, False, False, "", pOutReason) Then
                GoTo ExitFun
            End If

            ' ItemXndx is reset to the last slot of the refreshed item array.
            ItemXndx = UBound(ItemXFNAR)
        End If
        chkBypassItemQueryLogical = False

        If FormMain.GetItems(pOutReason:=pOutReason) Then

        End If
        If pCBO IsNot Nothing Then
            pCBO.Items.Clear()
            ' The blank first entry lets the user choose no item.
            pCBO.Items.Add("")
        End If
        If pCBO IsNot Nothing Then
            For iii = 0 To UBound(ItemXFNAR)

                ItemStrAboveHyphen = ItemXTypeStrAR(iii)

                If ItemXFNAR(iii) <> "" Then
                    ' Type strings longer than nine characters lose their last three. For example,
                    ' "ItemServiceRet" becomes "ItemService" and can match a case below.
                    If Len(ItemStrAboveHyphen) > 9 Then
                        ItemStrAboveHyphen = Left(ItemXTypeStrAR(iii), Len(ItemXTypeStrAR(iii)) - 3)
                    End If
                    Select Case ItemStrAboveHyphen

                        ' Only these item types are listed, and entries with empty names are
                        ' skipped.
                        Case "ItemInventory",
                                                "ItemNonInventory",
                                                "ItemService",
                                                "ItemOtherChg",
                                                 "ItemGroup",
                                                "ItemInventoryAssemblyAddSub"
                            pCBO.Items.Add(ItemXFNAR(iii))

                        Case Else
                    End Select


                End If

            Next
        End If


        GetItemsAndPopulateCBO = True
        oFrm.lblMsg.Text = "Gettings items from QuickBooks complete count=" & Format(ItemCollection.Count, FormatLarge)

ExitFun:
        If ItemCollection IsNot Nothing Then
            ItemCnt = Format(ItemCollection.Count, FormatLarge)
        Else
            ItemCnt = "none "
        End If
        fnDebug("Get Items and Polulate CBO exit " & GetItemsAndPopulateCBO & " " & pOutReason _
                & " count=" & ItemCnt)
        Exit Function
Hell:
        Ern = Err.Number
        Erd = Err.Description
        Msg = cSub & " Err=" & Ern _
                & " hex(" & Hex(Ern) & ") " & Erd
        If MyTesting Then Stop : Return False : Resume
        ' These two codes are only logged, and the function then returns False without showing an
        ' error.
        If Ern = 1030 Or Ern = -2147220725 Then
            'item cancelled operation
            fnDebug(Msg)
        Else
            Call DoErrorsNoReturnCancel(Msg, cSub & vbTab & vbTab & vbTab & Msg, pTermOn:=7)
            ' Other errors are reported, then resume at ExitFun so the exit line is still logged.
            Resume ExitFun
        End If
        Exit Function
    End Function

    Public Function GetVendorsPopulateCBOs(ByVal pCBOListOf As List(Of ComboBox),
                                           Optional pForm As Form = Nothing,
                                           Optional ByRef pOutReason As String = "") As Boolean
        pOutReason = ""
        Dim oFrm As Object = FormMain
        Dim I As Integer

        Try

            If pForm IsNot Nothing Then
                oFrm = pForm
            End If
            fnDebug("Get Vendors Populate CBOs ", 5, False, True, True, False, False, False, 2000000, 0, "")
            oFrm.lblMsg.Text = "Gettings vendors from QuickBooks"
            oFrm.lblMsg.Refresh()
            Call CheckVendorBounds(True, 0, 100, -9, False)
            ' The vendor collection is emptied before the query, so a failed query leaves no stale
            ' vendors.
            CollectionClear(VendorCollection, "")
            For Each CBO In pCBOListOf
                CBO.Items.Clear()
                CBO.Items.Add("")
            Next

            ' Iteration is turned on only when the setting is above zero, and that value becomes
            ' the iteration size.
            If VendorQuerySub("", "", "", CType(-1, ENActiveStatus), VendorCollection, Nothing,
                              "", "", "", "", "0",
                              ValDecSymFun(FormSettingsBase.txtIterationMax.Text, "") > 0,
                              CInt(ValDecSymFun(FormSettingsBase.txtIterationMax.Text, "")),
                              True, True, True, pOutReason) Then
                For Each CBO In pCBOListOf
                    For I = 0 To UBound(VendorNameAR)
                        ' Copying stops at the first empty name, so names after a gap in the array
                        ' are not added.
                        If Len(VendorNameAR(I)) = 0 Then Exit For
                        CBO.Items.Add(VendorNameAR(I))
                    Next
                    ' Index 0 selects the blank entry, so no vendor is chosen by default.
                    CBO.SelectedIndex = 0
                Next

                oFrm.lblMsg.Text = "Gettings vendors from QuickBooks complete count=" & Format(VendorCollection.Count, FormatLarge)
                GetVendorsPopulateCBOs = True


            End If
        Catch ex As Exception
            ' The message, inner message and stack trace are joined into pOutReason, which also
            ' serves as the error text shown to the user.
            pOutReason = "Get Vendors Populate CBOs Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then
                pOutReason &= " " & ex.InnerException.Message
            End If
            If ex.StackTrace IsNot Nothing Then
                pOutReason &= " " & ex.StackTrace.ToString()
            End If
            If MyTesting Then Stop
            Call DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason,
                                  "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        End Try

        ' Runs after both success and a caught error, so every call logs its result and reason.
        fnDebug("Get Vendors Populate CBOs exit " & GetVendorsPopulateCBOs & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
    End Function

End Module
