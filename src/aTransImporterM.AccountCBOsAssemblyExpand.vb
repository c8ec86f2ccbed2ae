' Fills account combo boxes from the cached QuickBooks account list, turns a column-letter combo
' entry into a column number, opens a renewal page, and expands an inventory assembly item into
' its component with a recomputed quantity and unit price. The functions share module-level state
' rather than passing it. AccntCollection holds the queried accounts. Item, ThisItemNdx and the
' parallel ItemX arrays describe the current item, and QtyStr, PriceStr and LineAmtStr hold the
' current line's values. AssemblyExpand rewrites Item and Desc to the component, so callers read
' the expanded line from those globals and its ByRef outputs.
Option Explicit On

Imports Interop.QBFC16

Partial Friend Module aTransImporterM

    ''' <summary>
    ''' Each box gets a blank first entry, then one entry per account: its full name, padding, a
    ''' tilde and the account type text. When a type array is given, box i receives only accounts
    ''' whose type equals element i. With pActiveAll False, accounts the code treats as inactive are
    ''' skipped.
    ''' </summary>
    Public Function PopulateAccountsInCBOs(pCBOAR() As ComboBox, Optional ByVal pCBOAccntTypesAR() As ENAccountType = Nothing, Optional pForm As Object = Nothing,
                                           Optional pActiveAll As Boolean = True, Optional pDoQuery As Boolean = False, Optional ByRef pOutReason As String = "") As Boolean
        Dim myAttribs As String

        Dim ndx As Integer
        Dim i As Integer
        Dim XAN As String
        Dim XAT As String
        Dim iat As Integer
        Dim PadLen As Integer
        Dim XFN As String
        Dim XFTN As ENAccountType
        Dim B2 As Boolean
        Dim MaxNameLen As Integer

        On Error GoTo Err_Renamed

        If pForm IsNot Nothing Then
            pForm = pForm
        End If

        ' retB is shared, so it is reset here; a vbYes left over from an earlier call would
        ' otherwise trigger the query below.
        retB = 0
        pOutReason = ""

        i = 0
        ' Every box is cleared first, so if the query fails each box is left holding only the
        ' blank entry.
        Do While (i <= pCBOAR.Length - 1)
            pCBOAR(i).Items.Clear()
            pCBOAR(i).Items.Add("")
            i += 1
        Loop

        ' Without pDoQuery, the user is asked only when no accounts are cached; answering No skips
        ' the query.
        If pDoQuery = False Then
            If AccntCollection Is Nothing OrElse AccntCollection.Count = 0 Then
                Msg = "Is appears that the Accounts have not been retrieved from QuickBooks.  Do it now?"
                retB = MsgBox(Msg, vbYesNo)
            End If
        End If

        If pDoQuery OrElse retB = vbYes Then
            ' The query refills AccntCollection; on failure control jumps to the exit log, with
            ' the reason left in pOutReason.
            If Not AccountQuerySub("", "", "FullName,Name,Desc,AccountType,IsActive,ParentRef,ListID,EditSequence,AccountNumber,", True, True, "", False, , , pOutReason) Then GoTo Finished
        End If

        For Each AccountRet In AccntCollection
            QBGetVal(AccountRet.IsActive, myAttribs, False, False, False)

            iat = CType(AccountRet.AccountType.GetValue(), ENAccountType)
            XAN = AccountRet.Name.GetValue()
            XFN = AccountRet.FullName.GetValue()
            If XFN = "" Then
                XFN = XAN
            End If
            B2 = True
            B = False
            ' An empty myAttribs is treated as active; anything else leaves B2 False, the inactive
            ' case.
            If myAttribs = "" Then B = True
            If B = False Then B2 = False     ' inactive

            If pActiveAll = True Or B2 = True Then
                XFTN = CType(AccountRet.AccountType.GetValue(), ENAccountType)

                XAT = AccountRet.AccountType.GetAsString()
                AccountRet.FullName.GetValue()

                ' Padding is MaxNameLen minus the name length, floored at zero, so a name longer
                ' than MaxNameLen gets no padding.
                ndx = MaxNameLen - Len(XFN)
                If ndx < 0 Then ndx = 0

                XAT = Space(ndx) & "       ~" & XAT   ' why long TAB??  NO WAY to line up unless Mono-space font

                i = 0
                Do While (i <= pCBOAR.Length - 1)
                    If pCBOAccntTypesAR Is Nothing OrElse pCBOAccntTypesAR.Length = 0 Then
                        pCBOAR(i).Items.Add(XFN & XAT)
                    Else
                        ' Boxes pair with types by index, so the type array must be at least as
                        ' long as the box array; otherwise indexing raises an error and control
                        ' goes to the handler.
                        If XFTN = pCBOAccntTypesAR(i) Then
                            pCBOAR(i).Items.Add(XFN & XAT)
                            ' Only the first matching account is selected automatically; later
                            ' matches leave the selection as it is.
                            If pCBOAR(i).SelectedIndex < 0 Then
                                pCBOAR(i).SelectedIndex = pCBOAR(i).Items.Count - 1
                            End If
                        End If
                    End If
                    i += 1
                Loop
            End If

        Next
Finished:
        fnDebug("Populate Accounts In CBO Exit " & PopulateAccountsInCBOs & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")

        Exit Function
Err_Renamed:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Populate Accounts In CBO Err=" & Ern & " hex(" & Hex(Ern) & ") " & Erd
        If MyTesting Then Stop : Resume
        ' These two error numbers are only logged; any other error prompts the user and then
        ' resumes at Finished.
        If Ern = 1030 Or Ern = -2147220725 Then
            fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
        Else
            DoErrorsNoReturnCancel(Msg, "ERROR" & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, Nothing)
            Resume Finished
        End If
    End Function

    ''' <summary>
    ''' Reads the text of element pColEn of pCBOCOL and returns Col2Int's result only for non-empty
    ''' text of one or two characters that does not start with a double quote, such as "C" or "AB".
    ''' Any other text returns -1. Error 340 while WhereAT equals Ignore340Con is logged and returns
    ''' -3; other errors prompt and return -1.
    ''' </summary>
    Public Function GetColNoFromCBONG(ByRef pColEn As Short, ByRef pCBOCOL As Object) As Short
        Dim retColEn As Integer = 0
        On Error GoTo Err_Renamed

        retColEn = -1

        If pCBOCOL(pColEn).Text <> "" Then
            If Len(pCBOCOL(pColEn).Text) < 3 Then
                If Left(pCBOCOL(pColEn).Text, 1) <> """" Then

                    ' this is a column letter - convert to number
                    retColEn = Col2Int(pCBOCOL(pColEn).Text, Nothing, "")
                End If
            End If
        End If
Finished:
        Return retColEn
Err_Renamed:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Get Col No From CBO=" & Ern & " " & Erd
        If Ern = 340 AndAlso WhereAT = Ignore340Con Then
            fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
            Return -3
            Resume Next
        End If
        If MyTesting Then Stop : Resume
        DoErrorsNoReturnStdCancel(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel, 7, False, False, True, 1, False, Nothing)
        Return -1
    End Function

    ''' <summary>
    ''' Takes the level index from thisPV, falls back to ProductDBPV when thisPV is below 2, and
    ''' clamps negatives to 0. It then opens the page through ShellExecute with pvLevelsAR at that
    ''' index appended as a query value. For example, thisPV 1 with ProductDBPV 3 uses
    ''' pvLevelsAR(3).
    ''' </summary>
    Public Sub DoPayForRenewal(Optional ByRef pOutReason As String = "")
        Dim thisPVCk As Integer = thisPV
        Dim url As String = ""

        If thisPVCk < 2 Then thisPVCk = ProductDBPV
        If thisPVCk < 0 Then thisPVCk = 0

        url = "https://www.store.example/ZenCart/index.php?main_page=product_info&cPath=77&products_id=289&opt=" & pvLevelsAR(thisPVCk)
        retB = ShellExecute(0&, vbNullString, url, vbNullString, AaaTeXEXEPath, SW_SHOWNORMAL)
    End Sub

    ''' <summary>
    ''' Runs only when the settings checkbox is ticked. It finds the current Item, confirms it is an
    ''' inventory assembly and takes its first component line. It replaces Item and Desc with that
    ''' component, returns the line quantity times the component quantity, and returns the line
    ''' amount divided by that quantity as the price, rounded to five places.
    ''' </summary>
    Public Function AssemblyExpand(ByRef pOutNewQtyStr As String, ByRef pOutNewPriceStr As String, Optional ByRef pOutReason As String = "") As Boolean
        Dim xItemInventoryAssemblyRet As Object
        Dim tmpItem As String
        Dim myItem As String = ""
        Dim atstr As String = ""
        Dim ndx1 As Short
        Dim NewQtyStr As String
        Dim Qty As Double
        Dim XID As String
        Dim iType As ENORItemRet
        Dim ORix As IORItemRet
        Dim ndx As Integer

        On Error GoTo Err_Renamed

        retB = 0
        pOutReason = ""

        If frmSettings.chkAssemblyExpand1.Checked = True Then

            fnDebug("Assembly Expand Entered, Item=" & Item, 5, False, True, True, False, False, False, 2000000, 0, "")
            WhereAT = "AE,, Entry  "
            myItem = UCase(Item)

            ' A negative ThisItemNdx means the item's slot in the parallel arrays is unknown. The
            ' slot is sought by exact match, then by a case-insensitive scan of full names and
            ' names, and then the assembly is queried by name and added to the arrays.
            If ThisItemNdx < 0 Then
                ndx = Array.IndexOf(ItemXFNAR, Item)
                If ndx = 0 Then ndx = Array.IndexOf(ItemXNameAR, Item)
                If ndx > -1 Then
                    ThisItemNdx = ndx
                Else
                    ndx = 0
                    Do While (ndx <= ItemXndx - 1)
                        If myItem = UCase(ItemXFNAR(ndx)) Or myItem = UCase(ItemXNameAR(ndx)) Then
                            ThisItemNdx = ndx
                            Exit Do
                        End If
                        ndx += 1
                    Loop
                End If

                WhereAT = "AE,, B4 Query  "

                If ItemQuerySub(Item, "", "", "", "", "", Nothing, xItemInventoryAssemblyRet, iType, ORix, "", False, "", "", "", "", True, 100, Nothing, True, False, True, False, "", "") = True Then

                    AddItemToARandCollection(Item, ORix, xItemInventoryAssemblyRet, iType, -9999, False, Nothing, pOutReason)

                Else
                    Msg = "Assm not found in QuickBooks, item=" & Item
                    pOutReason = Msg
                    fnDebug("Assembly Expand - " & Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
                    GoTo Finished
                End If
            Else
                ' With a known slot, the query uses the stored ListID instead of the name.
                If ItemQuerySub(Item, "", "", "", "", "", Nothing, xItemInventoryAssemblyRet, iType, ORix, ItemXListIDAR(ThisItemNdx), False, "", "", "", "", True, 100, Nothing, True, False, True, False, "", pOutReason) = True Then
                    ndx = ndx
                Else
                    Msg = "Assm not found in QuickBooks, item=" & Item
                    pOutReason = Msg
                    fnDebug("Assembly Expand - " & Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
                    GoTo Finished
                End If
            End If

            WhereAT = "AE,, After Query  "
            ' This tests the type stored at ThisItemNdx, not the type the query just returned.
            If ItemXTypeAR(ThisItemNdx) <> ENORItemRet.orirItemInventoryAssemblyRet Then
                pOutReason = "Assembly Expand not assem, Item=" & Item
                fnDebug("Assembly Expand not assem, Item=" & Item, 5, False, True, True, False, False, False, 2000000, 0, "")
                GoTo Finished
            End If

            fnDebug("Assembly Expand - doing Assembly, Item=" & Item, 5, False, True, True, False, False, False, 2000000, 0, "")

            If xItemInventoryAssemblyRet Is Nothing Then
                Msg = "Item Return is nothing item" & Item
                fnDebug("Assembly Expand - doing Assembly My Item Ret is nothing ", 5, False, True, True, False, False, False, 2000000, 0, "")
            End If

            ItemInventoryAssemblyRet = xItemInventoryAssemblyRet
            ItemInventoryAssemblyLineList = xItemInventoryAssemblyRet.ItemInventoryAssemblyLineList
            If ItemInventoryAssemblyLineList IsNot Nothing Then
                ndx = ItemInventoryAssemblyLineList.Count()
                For ndx1 = 0 To ItemInventoryAssemblyLineList.Count - 1
                    QBGetValFN(ItemInventoryAssemblyLineList.GetAt(ndx1).ItemInventoryRef, tmpItem, False)
                    QBGetValID(ItemInventoryAssemblyLineList.GetAt(ndx1).ItemInventoryRef, XID)
                    atstr = UCase(tmpItem)
                    ' -1119 marks a component not found in the arrays; the scan below overwrites
                    ' it with the last matching slot, so only an unmatched component reaches the
                    ' query at the next test.
                    ThisItemNdx = -1119
                    ndx = Array.IndexOf(ItemXFNAR, atstr)
                    ' IndexOf gives -1 when there is no exact match, and the scan then starts at
                    ' 0; an exact hit starts the scan at that slot.
                    If ndx < 0 Then ndx = 0
                    For ndx = ndx To ItemXndx - 1
                        If atstr = UCase(ItemXFNAR(ndx)) Or atstr = UCase(ItemXNameAR(ndx)) Then
                            ThisItemNdx = ndx
                        End If
                    Next ndx

                    If ThisItemNdx < -1 Then
                        ' The component is queried by its ListID, which leaves
                        ' xItemInventoryAssemblyRet holding the component that the description
                        ' lookup below reads.
                        If ItemQuerySub(tmpItem, "", "", "", "", "", Nothing, xItemInventoryAssemblyRet, iType, ORix, XID, False, "", "", "", "", True, 100, Nothing, True, False, True, False, "", "") = True Then
                            AddItemToARandCollection(Item, ORix, xItemInventoryAssemblyRet, iType, -9999, False, Nothing, "")
                        Else
                            Msg = "Assembly Expand - Assm Component not found in QuickBooks should not happen, item=" & Item
                            DoErrorsNoReturnStdCancel(Msg, BeyondErrorCon, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel, 7, False, False, True, 1, False, Nothing)
                            ' retB 2 is the Cancel answer; both branches stop the expansion, and
                            ' Cancel also shows a status message.
                            If retB = 2 Then
                                FormMain.lblMsg.Text = "Canceled (AE05609)"
                                GoTo Finished
                            Else
                                GoTo Finished
                            End If
                        End If

                    End If

                    ' Errors are ignored while the description is read. The lookup tries the sales
                    ' description, then the sales-and-purchase sales description, then the
                    ' sales-or-purchase description, taking the first non-empty one.
                    On Error Resume Next
                    Item = tmpItem
                    QBGetVal(xItemInventoryAssemblyRet.SalesDesc, myItem, False, False, False)
                    If myItem = "" Then
                        QBGetVal(xItemInventoryAssemblyRet.ORSalesPurchase.SalesAndPurchase.SalesDesc, myItem, False, False, False)
                    End If
                    If myItem = "" Then
                        QBGetVal(xItemInventoryAssemblyRet.ORSalesPurchase.SalesOrPurchase.Desc, myItem, False, False, False)
                    End If
                    On Error GoTo Err_Renamed
                    Desc = myItem

                    ' Exit For ends the loop after the first component line, so ndx1 stays 0 and
                    ' only that line's quantity is used below.
                    Exit For

                Next ndx1

                QBGetVal(ItemInventoryAssemblyLineList.GetAt(ndx1).Quantity, NewQtyStr, False, False, False)
                Qty = ValDecSymFun(NewQtyStr, "")
                ' For example, a component quantity of 2 on a line of quantity 3 gives D2 = 6.
                D2 = Qty * ValDecSymFun(QtyStr, "")
                pOutNewQtyStr = D2

                ' Without a line amount, the total is quantity times price. For example, 3 at
                ' 10.00 gives D3 = 30, so the price returned is 30 / 6 = 5.
                If LineAmtStr = "" Then

                    D3 = ValDecSymFun(QtyStr, "") * ValDecSymFun(PriceStr, "")
                Else
                    D3 = ValDecSymFun(LineAmtStr, "")
                End If

                D = 0

                ' A zero quantity leaves pOutNewPriceStr unchanged rather than dividing by zero.
                If D2 <> 0 Then
                    D = Math.Round(D3 / D2, 5)
                    pOutNewPriceStr = D
                End If
            End If
        End If
        ' True is also returned when the checkbox is off or the line list is Nothing; the early
        ' GoTo Finished paths skip this line and return False.
        AssemblyExpand = True

Finished:
        fnDebug("Assembly Expand Exit " & AssemblyExpand & " " & pOutReason & " Item=" & Item & " newPrice=" & pOutNewPriceStr & " new qty=" & pOutNewQtyStr, 5, False, True, True, False, False, False, 2000000, 0, "")

        Exit Function
Err_Renamed:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Assembly Expand err=" & Ern & " " & Erd
        If MyTesting Then Stop : Resume
        pOutReason = Msg
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        ' After the prompt, the function exits through Finished without having reached the True
        ' assignment, so it returns False.
        Resume Finished
    End Function
End Module
