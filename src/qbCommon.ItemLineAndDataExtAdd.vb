' Builds QuickBooks SDK (QBFC) request content: item lines and data-extension entries on a
' transaction add object, plus cleanup of account strings. ItemLineAddSub appends an item or
' item-group line and can first try to fill a bill from a purchase order. DEAddSub walks an array
' of tab-separated name/value entries and writes either the "Other" fields or appended DataExt
' entries. Both line builders share module-level state (retB, WhereAT, Ern, Erd, V, sAR, DataExt)
' and report failures through a ByRef out-reason string and labelled error handlers. FixAccnt
' splits an account string at a middle dot into number and name.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports Renci.SshNet
Imports System.Management
Imports Interop.QBFC16

Imports Interop.Excel

Partial Module qbCommon


    '10/01/09
    Public Function ItemLineAddSub(ByRef pItem As String, ByRef pObj As Object, Optional ByRef pQty As String = "", Optional ByRef pAmt As String = "", Optional ByRef pDesc As String = "", Optional ByVal pTaxCode As String = "", Optional ByVal pTaxAmt As String = "", Optional ByRef pClass As String = "", Optional ByRef pCost As String = "", Optional ByRef pCust As String = "", Optional ByRef pGroup As Boolean = False, Optional ByRef pAccnt As String = "", Optional ByRef pBillable As String = "", Optional ByVal pInventorySite As String = "", Optional ByVal pPOTxnID As String = "", Optional ByVal pInventorySiteLocation As String = "", Optional ByRef pOutReason As String = "") As Boolean
        ' Returns True only when control reaches the assignment at label L2's line above. Every
        ' early exit and every handled error leaves the result False, with pOutReason set.
        Dim ORItemLineAdd As IORItemLineAdd
        Dim ThisLineAdd As IItemLineAdd
        Dim ThisGroupLineAdd As IItemGroupLineAdd
        Dim xType As String
        Dim formMI As frmMain = FormMain
        '07/09/10
        Dim AcctNo As String = ""

        On Error GoTo L3

        ORItemLineAdd = pObj.ORItemLineAddList.Append
        xType = pObj.Type.getasstring

        ' pGroup selects an item-group line, which carries only item, description and quantity, or
        ' a normal item line with the full set of fields.
        If pGroup = False Then
            ' With no PO transaction ID, a temporary bill in a product version of 7 or above can
            ' be built from the purchase order named in field 43. That happens only when the "use
            ' entire" option is off.
            If pPOTxnID = "" Then
                '10/26/09
                If thisPV >= 7 Then
                    With FormInternal
                        If .optTempBill.Checked Then
                            If FormMain.chkFromPurchaseOrderUseEntire.Checked = False Then
                                ''03/20/13
                                Call GetFldIfThere(AcctNo, 43, False, 0)
                                If AcctNo <> "" Then
                                    If DoTransFromPO(BillAdd, AcctNo, "", "", ItemLineAdd, pOutReason) = False Then
                                        ' retB of 2 means the user chose to stop, so the function
                                        ' leaves with False.
                                        If retB = 2 Then GoTo L2
                                        pOutReason = "Failed to create transaction from Purchase Order Line " & pOutReason & " Name=" & TheName & " RefNo=" & TheRefNo & " Record#=" & InCntWorkingOn
                                        formMI.lblMsg.Text = pOutReason
                                        ' If the "don't create" option is checked, the user
                                        ' decides. Cancel leaves with False, and any other answer
                                        ' goes on to add the line normally at L0. Otherwise a
                                        ' warning is logged and the line is skipped.
                                        If FormMain.chkFromPurchaseOrderDontCreateIf.Checked Then
                                            Call DoErrorsNoReturnCancelStop(pOutReason, "ERROR" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate, Cancel to cancel operation")
                                            If retB = 2 Then
                                                GoTo L2
                                            Else
                                                GoTo L0
                                            End If
                                        Else
                                            '06/04/14
                                            Call WriteLog("WARNING" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & "Could NOT link from Purchase order " & pOutReason, False, False, "", "", "", "", "", "", "added")
                                            GoTo L2
                                        End If
                                    End If
                                    ' After a successful link the item is cleared, and because
                                    ' pItem is ByRef the caller also sees the empty value.
                                    pItem = ""
                                End If
                            End If
                        End If
                    End With
                End If
L0:
                Call QBSetValFN(ItemLineAdd.ItemRef, pItem)
            Else
                Call QBSetVal(ItemLineAdd.LinkToTxn.TxnID, pPOTxnID, , , , , , CurrencyPurchaseFormat)
            End If
            ThisLineAdd = ORItemLineAdd.ItemLineAdd
            Call QBSetValFN(ThisLineAdd.ItemRef, pItem)
            Call QBSetVal(ThisLineAdd.Quantity, pQty, , , , , , CurrencyPurchaseFormat)
            Call QBSetVal(ThisLineAdd.Amount, pAmt, , , , , , CurrencyPurchaseFormat)
            Call QBSetValFN(ThisLineAdd.ClassRef, pClass)
            Call QBSetVal(ThisLineAdd.Cost, pCost, , , , , , CurrencyPurchaseFormat)
            Call QBSetValFN(ThisLineAdd.CustomerRef, pCust)
            Call QBSetVal(ThisLineAdd.Desc, pDesc, , , , , , CurrencyPurchaseFormat)
            Call QBSetValFN(ThisLineAdd.OverrideItemAccountRef, pAccnt)
            ' Maps the first letter of pBillable, in any case, to a status. For example "not
            ' billable" becomes bsNotBillable. Any other letter, or an empty input, leaves V
            ' empty.
            V = ""
            If pBillable <> "" Then
                If UCase(Left(pBillable, 1)) = "B" Then
                    V = ENBillableStatus.bsBillable
                ElseIf UCase(Left(pBillable, 1)) = "N" Then
                    V = ENBillableStatus.bsNotBillable
                ElseIf UCase(Left(pBillable, 1)) = "H" Then
                    V = ENBillableStatus.bsHasBeenBilled
                End If
            End If
            Call QBSetVal(ThisLineAdd.BillableStatus, V, , , , , , CurrencyPurchaseFormat)
            ' From here until the handler is restored, errors in the tax and site steps are
            ' ignored instead of aborting the line.
            On Error Resume Next
            Call QBGetVal(ThisLineAdd.TaxAmount, pTaxAmt, , , False)
            Call QBSetValFN(ThisLineAdd.SalesTaxCodeRef, pTaxCode)

            ' A site and location are set only if sites are supported, the request is not a
            ' purchase order, and the current item index is valid. The item must also be an
            ' inventory or inventory-assembly item.
            If IsInventorySitesSupported Then
                If xType.StartsWith("PurchaseOrder") = False Then
                    '9/6/2012
                    If ThisItemNdx > -1 Then
                        If ItemXTypeAR(ThisItemNdx) = ENORItemRet.orirItemInventoryRet OrElse ItemXTypeAR(ThisItemNdx) = ENORItemRet.orirItemInventoryAssemblyRet Then
                            Call QBSetValFN(ThisLineAdd.InventorySiteRef, pInventorySite)
                            Call QBSetValFN(ThisLineAdd.InventorySiteLocationRef, pInventorySiteLocation)
                        End If
                    End If
                End If
            End If
            On Error GoTo L3

        Else    '9/13/2010
            ' Group lines are reached through late binding (CObj) for the item reference.
            ThisGroupLineAdd = ORItemLineAdd.ItemGroupLineAdd
            Call QBSetValFN(CObj(ThisGroupLineAdd).ItemRef, pItem)
            Call QBSetVal(ThisGroupLineAdd.Desc, pDesc, , , , , , CurrencyPurchaseFormat)
            Call QBSetVal(ThisGroupLineAdd.Quantity, pQty, , , , , , CurrencyPurchaseFormat)
        End If

        ItemLineAddSub = True
L2:
        Call fnDebug("Item Line Add Sub Exit " & ItemLineAddSub & " " & pOutReason & " type=" & xType)
        Exit Function

L3:
        ' In testing mode the debugger stops and Resume retries the failing statement. Otherwise
        ' the error is shown and the function exits through L2 with False.
        Ern = Err.Number
        Erd = Err.Description
        pOutReason = "Item Line Add Sub Err=" & Ern & " " & Erd & " " & WhereAT & " Record#=" & InCntWorkingOn
        If MyTesting Then
            Stop
            Resume
        End If
        Call DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & pOutReason, "YES to continue, NO to terminate")
        Resume L2

    End Function

    ''' <summary>
    ''' Returns True when it finishes or has nothing to do. It also returns True on an unreadable
    ''' array, but False for a non-line object, the company-name check or a handled error.
    ''' </summary>
    Public Function DEAddSub(ByVal pObj As Object, ByRef pCFAR() As String, Optional ByRef pOutReason As String = "") As Boolean
        Dim ct As Integer
        Dim cn As Integer
        Dim cs As Short
        Dim ThisDE As String
        Dim dn As String
        Dim dv As String
        Dim did As String
        Dim DEObj As Object = pObj

        On Error GoTo L2
        retB = 0
        pOutReason = ""

        ' For one particular company name, nothing is added and the function returns False.
        If InStr(UCase(QBCompanyName), "NORTHWIND CARGO LINES") > 0 Then GoTo L1

        '10/10/13
        If bQBLineDEsNotSupported Then GoTo L0

        ' An unsupported SDK, a null or empty array, or a missing object count as success with
        ' nothing added.
        If pCFAR Is Nothing Then GoTo L0
        If pCFAR.Length <= 0 Then GoTo L0
        If DEObj Is Nothing Then GoTo L0

        ThisDE = DEObj.Type.GetAsString
        ' Only objects whose type string contains "Line" take line data extensions.
        If InStr(ThisDE, "Line") = 0 Then
            pOutReason = "Not suppored "
            GoTo L1
        End If

        If IsArray(pCFAR) Then
            ' Reads UBound under Resume Next so that an unusable array becomes an out reason
            ' instead of a handler jump.
            On Error Resume Next
            ct = UBound(pCFAR)
            Ern = Err.Number
            Erd = Err.Description
            On Error GoTo L2
            If pCFAR Is Nothing OrElse Ern <> 0 Then
                pOutReason = "DE Add Sub Bad Array ern=" & Ern & " " & Erd
                Call fnDebug("DE Add Sub Bad Array ern=" & Ern & " " & Erd)
                DEAddSub = True
                GoTo L1
            End If

            Call fnDebug("DE Add Sub Doing Line Data Ext ")

            For cs = 0 To CShort(UBound(pCFAR))
                dn = ""
                dv = ""
                did = ""

                ThisDE = pCFAR(cs)
                WhereAT = "DEADS,  111111 loop " & cs
                If ThisDE = "" Then GoTo nextcs

                ' Each entry is name TAB value, optionally followed by two more fields. Index 3 is
                ' the owner ID and index 2 is ignored. For example "Color\tRed\t\t7" gives cn=3
                ' and did "7". An entry with no tab makes sAR(1) raise an error handled at L2.
                sAR = Split(ThisDE, vbTab)
                cn = UBound(sAR)
                dn = sAR(0)
                dv = sAR(1)
                If cn > 2 Then
                    did = sAR(3)
                End If

                WhereAT = "DEADS,  22222 loop " & cs

                ' Entries with an empty name or value are skipped.
                If dn = "" Then GoTo nextcs
                If dv = "" Then GoTo nextcs

                WhereAT = "DEADS,  33333 loop " & cs

                ' An owner ID of "0" is used when none is given.
                If did = "" Then did = "0"

                ' Names beginning "OTHER" in any case go to the built-in fields by their last
                ' character: "Other1" goes to Other1, "Other2" to Other2, and any other ending to
                ' Other. Values are cut to DataExtMaxLen.
                If dn.ToUpper.StartsWith("OTHER") Then
                    WhereAT = "DEADS,  22222 loop " & cs & " " & dn
                    If dn.EndsWith("1") = True Then
                        Call QBSetVal(DEObj.Other1, Left(dv, DataExtMaxLen), , , , , , CurrencyPurchaseFormat)
                    ElseIf dn.EndsWith("2") = True Then
                        Call QBSetVal(DEObj.Other2, Left(dv, DataExtMaxLen), , , , , , CurrencyPurchaseFormat)
                    Else
                        Call QBSetVal(DEObj.Other, Left(dv, DataExtMaxLen), , , , , , CurrencyPurchaseFormat)
                    End If
                Else
                    ' Other names append a new DataExt entry to the object's list.
                    DataExt = DEObj.DataExtList.Append
                    DataExt.DataExtName.SetValue(dn)
                    DataExt.DataExtValue.SetValue(Left(dv, DataExtMaxLen))
                    DataExt.OwnerID.SetValue(did)
                End If
nextcs:
            Next
        End If

        WhereAT = "DEADS,  done "

L0:
        DEAddSub = True
L1:
        Exit Function

L2:
        ' Error qbErrNotInVer resumes at the next statement, so a field the SDK version lacks is
        ' skipped. Any other error is reported as a warning and the function returns False. In
        ' testing mode it stops and returns False.
        Ern = Err.Number
        Erd = Err.Description
        Msg = "DE Add Sub Err=" & Ern & " " & Erd
        If MyTesting Then
            Stop
            Return False
            Resume
        End If

        If Ern = qbErrNotInVer Then Resume Next
        pOutReason = Msg
        Call DoErrorsNoReturn(Msg, "WARNING" & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate")
        Resume L1

    End Function

    '04/01/09 11/4/2010
    Public Function FixAccnt(ByVal pAccnt As String, ByRef pOutNo As String, ByRef pOutName As String, Optional ByRef pGet As String = "Num", Optional ByRef pOutReason As String = "") As String
        ' The outputs are empty unless a middle dot is found. pGet compared case-insensitively to
        ' "NUM" (the default) returns the number, and any other value returns the name. For
        ' example "4000 · Sales : Parts" gives pOutNo "4000" and pOutName "Sales : Parts". It
        ' returns "4000", or "Sales:Parts" when the name is asked for.
        Dim lc As Short
        Dim lch As String
        Dim retFA As String = ""
        Dim tAcnt As String
        Dim sep As String

        retB = 0
        pOutReason = ""
        pOutNo = ""
        pOutName = ""

        tAcnt = pAccnt
        sep = ""
        lch = ""
        ' The input first passes through B4DLM with an empty separator and character. Everything
        ' below works on its result.
        tAcnt = B4DLM(tAcnt, sep, lch, Nothing)

        retFA = tAcnt

        lc = CShort(InStr(tAcnt, "·"))
        If lc > 0 Then
            pOutNo = Trim(Left(tAcnt, (lc - 1)))
            pOutName = Trim(Mid(tAcnt, (lc + 1)))
            If UCase(pGet) = "NUM" Then
                retFA = pOutNo
            Else
                retFA = pOutName
            End If
        End If

        ' Collapses single spaces around colons, as in "A : B", "A :B" and "A: B", each becoming
        ' "A:B". The spacing of account paths then matches whether or not a separator was found.
        FixAccnt = Replace(Replace(Replace(retFA, " : ", ":"), " :", ":"), ": ", ":")

    End Function

End Module
