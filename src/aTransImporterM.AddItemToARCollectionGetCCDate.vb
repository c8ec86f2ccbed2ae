' Matches an item name against a collection of QBFC item query results and, on a match, replaces
' the entry at that position in the module-level ItemCollection with a caller-supplied object
' keyed by its ListID. It also turns credit-card expiry input into an MMYY string.
' AddItemToARDoWeHaveItem scans myCol, reads each entry's name and ListID from whichever item-type
' result is populated, and passes the 0-based position of the match to AddItemToARRepInCol. That
' position is applied to ItemCollection, so the two collections are expected to line up entry for
' entry. Both functions record progress in the shared WhereAT and report failures through
' DoErrorsNoReturnStd.
Option Explicit On

Imports System.Data.SqlClient
Imports Interop.QBFC16
Imports Scripting
Imports System.Collections.Generic
Imports System.Runtime.CompilerServices
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports Scripting.FileSystemObject

Partial Module aTransImporterM

    ''' <summary>
    ''' Returns True when an entry whose name equals pItem, ignoring case, is found. pOutUCItemFN
    ''' and pOutListID then hold that entry's uppercased name and ListID; otherwise both come back
    ''' empty. ColCount is the upper bound of the scan.
    ''' </summary>
    Private Function AddItemToARDoWeHaveItem(ByRef pItem As String, ByRef ColCount As Integer, ByRef myCol As Collection, ByRef pItemObj As Object, ByRef pOutUCItemFN As String, ByRef pOutListID As String, Optional ByRef pOutReason As String = "") As Boolean
        Dim xIdx As Integer
        Dim z As Integer

        On Error GoTo ErrorHandler

        AddItemToARDoWeHaveItem = False

        pOutReason = ""

        fnDebug("Add Item To AR DO We Have item=" & pItem)

        pOutUCItemFN = ""
        ' The item's index in ItemXFNAR is where the scan starts, so earlier entries are not
        ' checked. If the item is at index 5, the scan begins with myCol item 6. A missing item
        ' (-1) starts the scan at the beginning.
        xIdx = Array.IndexOf(ItemXFNAR, pItem)
        If xIdx < 0 Then
            xIdx = 0
        End If
        For z = xIdx To ColCount - 1

            WhereAT = "AITARDWHI, 22222  " & z
            ' VB Collection items are 1-based, so the 0-based z is shifted by one.
            ORItemRet = myCol.Item(z + 1)

            ' Both outputs are cleared for each entry so values from the previous entry cannot
            ' carry over and every empty check below starts fresh.
            pOutUCItemFN = ""
            pOutListID = ""

            ' Only the first populated item-type result supplies the name. Subtotal, group, sales
            ' tax, sales tax group, fixed asset and payment results use Name, and the other types
            ' use FullName.
            If (pOutUCItemFN = "") Then

                If (Not (ORItemRet.ItemInventoryRet Is Nothing)) Then
                    pOutUCItemFN = UCase(ORItemRet.ItemInventoryRet.FullName.GetValue())
                End If
            End If

            If (pOutUCItemFN = "") Then

                If (Not (ORItemRet.ItemNonInventoryRet Is Nothing)) Then
                    pOutUCItemFN = UCase(ORItemRet.ItemNonInventoryRet.FullName.GetValue())
                End If
            End If

            If (pOutUCItemFN = "") Then

                If (Not (ORItemRet.ItemServiceRet Is Nothing)) Then
                    pOutUCItemFN = UCase(ORItemRet.ItemServiceRet.FullName.GetValue())
                End If
            End If

            If (pOutUCItemFN = "") Then

                If (Not (ORItemRet.ItemInventoryAssemblyRet Is Nothing)) Then
                    pOutUCItemFN = UCase(ORItemRet.ItemInventoryAssemblyRet.FullName.GetValue())
                End If
            End If

            If (pOutUCItemFN = "") Then

                If (Not (ORItemRet.ItemDiscountRet Is Nothing)) Then
                    pOutUCItemFN = UCase(ORItemRet.ItemDiscountRet.FullName.GetValue())
                End If
            End If

            If (pOutUCItemFN = "") Then

                If (Not (ORItemRet.ItemSubtotalRet Is Nothing)) Then
                    pOutUCItemFN = UCase(ORItemRet.ItemSubtotalRet.Name.GetValue())
                End If
            End If

            If (pOutUCItemFN = "") Then

                If (Not (ORItemRet.ItemGroupRet Is Nothing)) Then
                    pOutUCItemFN = UCase(ORItemRet.ItemGroupRet.Name.GetValue())
                End If
            End If

            If (pOutUCItemFN = "") Then

                If (Not (ORItemRet.ItemSalesTaxRet Is Nothing)) Then
                    pOutUCItemFN = UCase(ORItemRet.ItemSalesTaxRet.Name.GetValue())
                End If
            End If

            If (pOutUCItemFN = "") Then

                If (Not (ORItemRet.ItemSalesTaxGroupRet Is Nothing)) Then
                    pOutUCItemFN = UCase(ORItemRet.ItemSalesTaxGroupRet.Name.GetValue())
                End If
            End If

            If (pOutUCItemFN = "") Then

                If (Not (ORItemRet.ItemFixedAssetRet Is Nothing)) Then
                    pOutUCItemFN = UCase(ORItemRet.ItemFixedAssetRet.Name.GetValue())
                End If
            End If

            If (pOutUCItemFN = "") Then

                If (Not (ORItemRet.ItemOtherChargeRet Is Nothing)) Then
                    pOutUCItemFN = UCase(ORItemRet.ItemOtherChargeRet.FullName.GetValue())
                End If
            End If

            If (pOutUCItemFN = "") Then

                If (Not (ORItemRet.ItemPaymentRet Is Nothing)) Then
                    pOutUCItemFN = UCase(ORItemRet.ItemPaymentRet.Name.GetValue())
                End If
            End If


            ' The ListID comes from the first populated result, checked in the same order as the
            ' name, and is uppercased as well.
            If (pOutListID = "") Then

                If (Not (ORItemRet.ItemInventoryRet Is Nothing)) Then
                    pOutListID = UCase(ORItemRet.ItemInventoryRet.ListID.GetValue())
                End If
            End If

            If (pOutListID = "") Then

                If (Not (ORItemRet.ItemNonInventoryRet Is Nothing)) Then
                    pOutListID = UCase(ORItemRet.ItemNonInventoryRet.ListID.GetValue())
                End If
            End If

            If (pOutListID = "") Then

                If (Not (ORItemRet.ItemServiceRet Is Nothing)) Then
                    pOutListID = UCase(ORItemRet.ItemServiceRet.ListID.GetValue())
                End If
            End If

            If (pOutListID = "") Then

                If (Not (ORItemRet.ItemInventoryAssemblyRet Is Nothing)) Then
                    pOutListID = UCase(ORItemRet.ItemInventoryAssemblyRet.ListID.GetValue())
                End If
            End If

            If (pOutListID = "") Then

                If (Not (ORItemRet.ItemDiscountRet Is Nothing)) Then
                    pOutListID = UCase(ORItemRet.ItemDiscountRet.ListID.GetValue())
                End If
            End If

            If (pOutListID = "") Then

                If (Not (ORItemRet.ItemSubtotalRet Is Nothing)) Then
                    pOutListID = UCase(ORItemRet.ItemSubtotalRet.ListID.GetValue())
                End If
            End If

            If (pOutListID = "") Then

                If (Not (ORItemRet.ItemGroupRet Is Nothing)) Then
                    pOutListID = UCase(ORItemRet.ItemGroupRet.ListID.GetValue())
                End If
            End If

            If (pOutListID = "") Then

                If (Not (ORItemRet.ItemSalesTaxRet Is Nothing)) Then
                    pOutListID = UCase(ORItemRet.ItemSalesTaxRet.ListID.GetValue())
                End If
            End If

            If (pOutListID = "") Then

                If (Not (ORItemRet.ItemSalesTaxGroupRet Is Nothing)) Then
                    pOutListID = UCase(ORItemRet.ItemSalesTaxGroupRet.ListID.GetValue())
                End If
            End If

            If (pOutListID = "") Then

                If (Not (ORItemRet.ItemFixedAssetRet Is Nothing)) Then
                    pOutListID = UCase(ORItemRet.ItemFixedAssetRet.ListID.GetValue())
                End If
            End If

            If (pOutListID = "") Then

                If (Not (ORItemRet.ItemOtherChargeRet Is Nothing)) Then
                    pOutListID = UCase(ORItemRet.ItemOtherChargeRet.ListID.GetValue())
                End If
            End If

            If (pOutListID = "") Then

                If (Not (ORItemRet.ItemPaymentRet Is Nothing)) Then
                    pOutListID = UCase(ORItemRet.ItemPaymentRet.ListID.GetValue())
                End If
            End If


            ' Both sides are uppercased, so the match ignores case. Exit For leaves z on the
            ' matched position, and that position is passed on below.
            If (pOutUCItemFN = UCase(pItem)) Then

                AddItemToARDoWeHaveItem = True
                Exit For
            End If
        Next z

        If (AddItemToARDoWeHaveItem = False) Then
            pOutUCItemFN = ""
            pOutListID = ""
        Else
            WhereAT = "AI2ARDWHI, do add item to AR Rep In Col"
            ' z is passed as the 0-based myColPtr. A False result with the shared retB equal to 2
            ' jumps straight to the exit log.
            If (AddItemToARRepInCol(pItem, pOutListID, z, myCol, pItemObj, pOutUCItemFN, pOutReason) = False) Then
                If (retB = 2) Then
                    GoTo ExitHere
                End If

                AddItemToARDoWeHaveItem = True
            End If
        End If

ExitHere:
        fnDebug("Add Item to AR Do We Have Item Exit " & AddItemToARDoWeHaveItem & " " & pOutReason & " Out Item=" & pOutUCItemFN & " Listid=" & pOutListID)
        Exit Function

ErrorHandler:
        Ern = Err.Number
        Erd = Err.Description

        pOutReason = "Add Item To AR DO We Have item err=" & Ern & " " & Erd & " " & WhereAT
        ' With MyTesting set, Stop breaks into the debugger and Resume retries the failing
        ' statement.
        If (MyTesting = True) Then Stop : Resume
        ' These two error codes resume at the next statement. Error 438 is raised when an object
        ' lacks the property or method, so a missing property on one entry skips that step instead
        ' of ending the search.
        If Ern = 438 Or Ern = -2147220725 Then
            Resume Next
        End If

        pOutReason = "Error occurred attempting to process the item " & pItem & vbCrLf & pOutReason

        ' After the user is notified, control returns to ExitHere so the outcome is still logged.
        DoErrorsNoReturnStd(pOutReason, "CRITICAL" & vbTab & pOutReason, "YES to continue, NO to terminate", vbYesNo, 7, False, False, True, 1, False)
        Resume ExitHere

    End Function

    ''' <summary>
    ''' Replaces the ItemCollection entry at 0-based myColPtr with pItemObj under the key pListID.
    ''' Returns True when the object is inserted, and also when the names match but ItemCollection
    ''' is missing or myColPtr is out of range (pOutReason explains which). Returns False when the
    ''' key already exists or the names differ.
    ''' </summary>
    Private Function AddItemToARRepInCol(ByRef pItem As String _
                                        , ByVal pListID As String _
                                        , ByVal myColPtr As Integer _
                                        , ByRef myCol As Collection _
                                        , ByRef pItemObj As Object _
                                        , ByRef pUCItemFN As String _
                                        , Optional ByRef pOutReason As String = "") As Boolean

        Dim LMsg As String
        Dim Lwhat2 As String

        On Error GoTo ErrorHandler

        AddItemToARRepInCol = False
        LMsg = ""

        pOutReason = ""

        fnDebug("Add Item To AR AddToCol=" & pItem & " myColPtr=" & myColPtr & " Item=" & pUCItemFN)

        ' The swap happens only when the names match and myColPtr lies between 0 and
        ' ItemCollection.Count - 1.
        If (pUCItemFN = UCase(pItem) AndAlso Not (ItemCollection Is Nothing) AndAlso myColPtr >= 0 AndAlso myColPtr < ItemCollection.Count) Then

            WhereAT = "AITAR, 333333A " & myColPtr
            ' Removing first means an old entry stored under the same ListID no longer blocks the
            ' key check. For example, with 4 entries and myColPtr 1, item 2 is removed, leaving 3,
            ' and the new object is added before position 2.
            ItemCollection.Remove(myColPtr + 1)
            On Error GoTo ErrorHandler '*** my error handler

            WhereAT = "AITAR, 333333B" & myColPtr
            ' Contains tests the collection key, so a ListID already held by another entry is
            ' logged and nothing is inserted.
            If (ItemCollection.Contains(pListID) = False) Then

                ' Inserting before myColPtr + 1 after the removal puts the new object into the
                ' vacated slot; when the last entry was removed, the object is appended instead.
                If (myColPtr < ItemCollection.Count) Then
                    ItemCollection.Add(pItemObj, pListID, myColPtr + 1)
                Else
                    ItemCollection.Add(pItemObj, pListID)
                End If
                AddItemToARRepInCol = True
            Else
                fnDebug("Add item to AR Rep In Col - Item already in the item collection " & pItem & " " & pListID)
            End If

        Else

            If (pUCItemFN = UCase(pItem)) Then
                ' This branch is reached only when the names match, so here the failure was caused
                ' by the collection or the index.
                If (ItemCollection Is Nothing OrElse myColPtr < 0 OrElse myColPtr >= ItemCollection.Count) Then

                    If (ItemCollection Is Nothing) Then
                        Lwhat2 = " Item Coll is nothing"
                    Else
                        Lwhat2 = " Item Col Cnt=" & ItemCollection.Count
                    End If

                    pOutReason = "Add Item to AR invalid ***** " & pUCItemFN & " MyColPtr=" & myColPtr & Lwhat2
                    AddItemToARRepInCol = True
                    GoTo ExitHere
                End If

            End If

            ' The names differ, so nothing is changed and the function returns False.
            pOutReason = "Fell Thru " & pUCItemFN & " MyColPtr=" & myColPtr
        End If

ExitHere:
        fnDebug("Add Item To AR Rep In Col Exit " & AddItemToARRepInCol & " " & pOutReason)
        Exit Function

ErrorHandler:
        Ern = Err.Number
        Erd = Err.Description

        pOutReason = "Add Item To AR Rep In Col err=" & Ern & " " & Erd & " " & WhereAT
        If (MyTesting = True) Then Stop : Resume
        If Ern = 438 Or Ern = -2147220725 Then
            Resume Next
        End If

        pOutReason = "Error occurred attempting to add an item" & vbCrLf & pOutReason

        DoErrorsNoReturnStd(pOutReason, "CRITICAL" & vbTab & pOutReason, "YES to continue, NO to terminate", vbYesNo, 7, False, False, True, 1, False)
        Resume ExitHere
    End Function


    ''' <summary>
    ''' Produces MMYY from pFrom and sets pToMo to a two-digit month and pToYYYYY to the year. Full
    ''' dates and slash forms give a four-digit year, while compact forms keep two digits. Empty,
    ''' invalid or expired compact input returns an empty string.
    ''' </summary>
    Public Function GetCCDate(ByRef pToMo As Object, ByRef pToYYYYY As Object, ByRef pFrom As Object) As String
        Dim Lyear As String
        Dim LCurMo As Short
        Dim LCurMoStr As String
        Dim LCurYear As String
        Dim LMyMo As Short
        Dim lMo As String
        Dim myMo As String
        Dim LYr As String
        Dim LSar As Object
        Dim LSarCnt As Short
        Dim myYr As String

        With FormMain
            pToMo = ""
            pToYYYYY = ""
            If (IsDate(pFrom) = True) Then

                ' Longer date strings go through Date conversion. For example, "04/2027" gives
                ' pToMo "04", pToYYYYY "2027" and the result "0427".
                If (Len(pFrom) > 5) Then

                    Dim LlToDate As Date = pFrom

                    pToMo = VB6.Format(Month(LlToDate), "00")
                    pToYYYYY = VB6.Format(Year(LlToDate), "0000")
                Else
                    ' Short forms such as "4/27" must split into exactly two parts. The month is
                    ' padded to "04", and a year that is not four digits gets "20" in front,
                    ' giving "2027" and the result "0427". Any other part count exits before a
                    ' result is assigned.
                    sAR = Split(pFrom, "/")
                    sarCnt = UBound(sAR)
                    If (sarCnt = 1) Then
                        pToMo = Format(ValDecSymFun(sAR(0)), "00")
                        myYr = Format(ValDecSymFun(sAR(1)), "00")

                        If (Len(myYr) <> 4) Then
                            myYr = "20" & myYr
                        End If
                        pToYYYYY = myYr
                    Else
                        Exit Function
                    End If
                End If
                GetCCDate = pToMo & Right(pToYYYYY, 2)
                Exit Function
            End If


            lMo = pFrom
            GetCCDate = ""
            If (Len(lMo) = 0) Then
                Exit Function
            End If

            Lyear = lMo
            myMo = ""
            ' The current year and month as two-digit strings form the YYMM value used for the
            ' expiry check.
            LCurYear = Right(Year(Today), 2)

            LCurMoStr = Month(Today)
            If Len(LCurMoStr) = 1 Then LCurMoStr = "0" & LCurMoStr

            LSar = Split(pFrom, "/")
            LSarCnt = UBound(LSar)
            ' Three slash-separated parts take the month from the first part and the last two
            ' digits of the final part as the year. No expiry check is made here.
            If (LSarCnt = 2) Then
                myYr = Right(LSar(LSarCnt), 2)
                myMo = Format(ValDecSymFun(LSar(0)), "00")
                pToMo = myMo
                pToYYYYY = myYr
                GetCCDate = myMo & Right(myYr, 2)
                Exit Function
            Else
                ' Compact forms take the last two characters as the year. Three characters pad the
                ' first as the month, so "427" gives "04" and "27". Longer input uses the first
                ' two, so "1227" gives "12" and "27".
                LYr = Right(lMo, 2)
                myYr = LYr
                If (Len(lMo) = 3) Then
                    lMo = "0" & Left(lMo, 1)
                Else
                    lMo = Left(lMo, 2)
                End If
                myMo = lMo

                ' A month of "--" skips validation and is returned as is, so "--27" gives "--27".
                ' Other non-numeric parts are logged and return an empty string.
                If (IsNumeric(lMo) = False Or IsNumeric(LYr) = False) Then
                    pToMo = myMo
                    pToYYYYY = myYr
                    If (lMo = "--") Then GoTo SetDate
                    Msg = "Invalid CC Date (" & Lyear & "& in rec#" & InCnt
                    fnDebug(Msg)
                    Exit Function
                End If

                ' Expiry compares YYMM numbers. "0427" becomes 2704, and a current year "26" with
                ' month "03" becomes 2603. Since 2704 is not below 2603, the card is accepted.
                ' YYMM never exceeds 9912, so Short holds it.
                LMyMo = ValDecSymFun(Right(myYr, 2) & myMo)
                LCurMo = ValDecSymFun(LCurYear & LCurMoStr)

                pToMo = myMo
                pToYYYYY = myYr
                If (LMyMo < LCurMo) Then
                    Msg = "Credit Card Date Expired mo=" & myMo & " yr=" & myYr
                    GetCCDate = ""
                    fnDebug(Msg)
                    Exit Function
                End If
            End If

' Reached by valid compact input and by the "--" month case.
SetDate:
            pToMo = myMo
            pToYYYYY = myYr
            GetCCDate = myMo & Right(myYr, 2)
            Exit Function
        End With
    End Function


End Module
