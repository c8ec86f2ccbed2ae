' Loads the lookup-and-replace tables chosen in the settings list and writes a replacement table
' back out as tab-separated find/replace pairs. GetReplacementFiles calls GetReplFile once for
' each checked table type and stops at the first load that fails. After the Item table loads, it
' also looks up each replacement item name in QuickBooks and adds any it finds to the shared item
' arrays. RepUpdateFile is the writer: it turns a find array, a replace array and a per-row flag
' array into one text file, with an optional header line first.
Option Strict Off
Option Explicit On

Imports Interop.QBFC16
Imports Microsoft.VisualBasic.Compatibility

Partial Module aTransImporterM

#Region "Replacement files"
    ''' <summary>
    ''' Returns True only when every checked table loads. A failed GetReplFile, or an error that
    ''' reaches the handler, leaves the Boolean at its default of False.
    ''' </summary>
    Public Function GetReplacementFiles(Optional ByRef pOutReason As String = "") As Boolean
        Dim xx As Short
        Dim ItemObj As Object
        Dim ItemRS As IORItemRet
        Dim ItemRSL As ENORItemRet
        Dim MissingItems As String
        Dim i As Integer
        Dim PC As String
        Dim XC As String

        PC = ""
        XC = ""
        On Error GoTo Err_
        fnDebug("Get rep files ", 5, False, True, True, False, False, False, 2000000, 0, "")

        With FormSettings
            If .lstOptLookupRep.GetItemChecked(17) Then
                If Not GetReplFile("Terms", RepTermsFndAR, RepTermsRepAR, RepTermsNdx, 0, Nothing, Nothing, "", Nothing, "", Nothing, Nothing, "") Then
                    Exit Function
                End If
            End If
            ' Set before the Item table loads, whether or not the Item option is checked.
            RepItemCustTypeColPtr = -33
            If .lstOptLookupRep.GetItemChecked(2) Then
                If Not GetReplFile("Item", RepItemFndAR, RepItemAR, RepItemNdx, 0, RepItemQtyAR,
                        RepItemTempAR, RepItemFFN, RepItemRecsAR, ItemRepRec1, RepItemListIDAR, Nothing, "") Then
                    Exit Function
                End If

                Dim J As Integer
                Dim flag As Integer = 0
                Dim TempItemsAR(0) As String
                ' For each Item replacement entry, resolves the upper-cased replacement name to a
                ' known item. Names already in qbCommon.ItemXFNAR are skipped unless the entry
                ' carries a ListID, in which case that ListID is passed to the query.
                For J = 0 To RepItemNdx - 1
                    PC = UCase(RepItemAR(J))
                    If PC <> "" Then
                        If RepItemListIDAR(J) = "" Then
                            For i = 0 To qbCommon.ItemXndx - 1
                                If PC = UCase(qbCommon.ItemXFNAR(i)) Then
                                    GoTo NextRepItem
                                End If
                            Next
                        Else
                            ThisItemListID = RepItemListIDAR(J)
                        End If

                        If Not .chkItemRepNoQuery.Checked Then
                            If flag = 0 Then
                                flag = 0
                                ' The list is sized once, before the first name is stored, to hold one slot per
                                ' replacement record. Each distinct upper-cased name is then
                                ' queried only once per load.
                                ReDim TempItemsAR(RepItemNdx - 1 + 1)
                            End If

                            For i = 0 To flag - 1
                                If PC = TempItemsAR(i) Then
                                    GoTo NextRepItem
                                End If
                            Next
                            TempItemsAR(i) = PC
                            flag += 1
                            L = GetThisItemNdx(RepItemAR(J), "", False, False, Nothing, False, "", True, Nothing, "")
                            ' A negative index means the item is not yet in the local arrays, so
                            ' it is fetched from QuickBooks.
                            If L < 0 Then
                                xx = xx + 1
                                ' Refreshes the status label once for every 100 items that need a
                                ' query. This keeps redraws cheap on large tables.
                                If xx >= 100 Then
                                    xx = 0
                                    .lblMsg.Text = "Get Replacment items from QuickBooks for " & RepItemAR(J) & " " _
                                                & VB6.Format(J, FormatLarge) & " out of " & VB6.Format(RepItemNdx, "#,###,##")
                                    .lblMsg.Refresh()
                                End If

                                If ItemQuerySub(RepItemAR(J), "", "", "", "", "", Nothing, ItemObj, ItemRSL, ItemRS, ThisItemListID, False, "", "", "", "", True, 100, Nothing, True, False, True, False, "", pOutReason) Then

                                    PC = ""
                                    ' For response types 8, 9 and 6 the FullName read is skipped.
                                    ' Errors from that read are ignored, and the item's Name is
                                    ' used whenever no full name was obtained.
                                    If ItemRSL <> 8 AndAlso ItemRSL <> 9 AndAlso ItemRSL <> 6 Then
                                        On Error Resume Next
                                        QBGetVal(ItemObj.FullName, PC, False, True, False)
                                    End If
                                    On Error GoTo Err_
                                    If PC = "" Then
                                        QBGetVal(ItemObj.Name, PC, False, True, False)
                                    End If
                                    ' A successfully queried item is added to the shared item
                                    ' array and collection, so later lookups in this run find it.
                                    AddItemToARandCollection(PC, ItemRS, Nothing, ItemRSL, -9999, False, Nothing, "")
                                Else
                                    XC = ""
                                    If RepItemListIDAR(J) <> "" Then
                                        XC = " by ListID " & RepItemListIDAR(J)
                                    End If
                                    ' The record number is one-based. For example, J = 0 is
                                    ' reported as "Rep Rec#1".
                                    MissingItems = MissingItems & RepItemAR(J) & XC & ", Rep Rec#" & J + 1
                                End If
                            End If
                        End If
                    End If
NextRepItem:
                Next
            End If
ItemsDone:
            If .lstOptLookupRep.GetItemChecked(0) Then
                If Not GetReplFile("Class", RepClassFndAR, RepClassAR, RepCLNdx, 0, Nothing, Nothing, "", Nothing, "", Nothing, Nothing, "") Then
                    Exit Function
                End If
            End If
            If .lstOptLookupRep.GetItemChecked(1) Then
                If Not GetReplFile("LineClass", RepLineClassFndAR, RepLineClassAR, RepLCNdx, 0, Nothing, Nothing, "", Nothing, "", Nothing, Nothing, "") Then
                    Exit Function
                End If
            End If
            If .lstOptLookupRep.GetItemChecked(3) Then
                If Not GetReplFile("ExpenseAccount", RepExpenseAccountFndAR, RepExpenseAccountAR, RepExpenseAccountNdx, 0, Nothing, Nothing, "", Nothing, "", Nothing, Nothing, "") Then
                    Exit Function
                End If
            End If
            If .lstOptLookupRep.GetItemChecked(4) Then
                If Not GetReplFile("CustomerName", RepCustomerNameFndAR, RepCustomerNameAR, RepCustomerNameNdx, 0, Nothing, Nothing, "", Nothing, "", Nothing, Nothing, "") Then
                    Exit Function
                End If
            End If
            Const pMult As Integer = 33
            ' The QBCompany table is loaded only when thisPV is 9 or higher and option 33 is
            ' checked.
            If thisPV >= 9 Then
                If .lstOptLookupRep.GetItemChecked(pMult) Then
                    If Not GetReplFile("QBCompany", MultiCompanies.RepQBCompanyFndAR, MultiCompanies.RepQBCompanyAR, MultiCompanies.RepQBCompanyNdx, 0, Nothing, Nothing, "", Nothing, "", Nothing, Nothing, "") Then
                        Exit Function
                    End If
                End If
            End If

        End With

        Return True
Err_:
        Ern = Err.Number : Erd = Err.Description

        Msg = "Get Repl Files err=" & Ern & " " & Erd
        ' In testing mode, execution stops in the debugger and then retries the statement that
        ' failed.
        If MyTesting = True Then
            Stop
            Resume
        End If

        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
    End Function

    ''' <summary>
    ''' Writes rows 0 to pNdx - 1 whose pTempAR flag is False, each as find, tab, replacement, tab.
    ''' For example, with flags {False, True, False} and pRec1 = "H", the file holds H, row 0 and
    ''' row 2, and ccnt ends at 3.
    ''' </summary>
    Public Function RepUpdateFile _
                (ByRef pFtype As String,
                 ByRef pFndAR() As String,
                 ByRef pRepAR() As String,
                 ByRef pNdx As Integer,
                 Optional ByRef pMaxLen As Short = 0,
                 Optional ByRef pTab3AR As Object = Nothing,
                 Optional ByRef pTempAR As Object = Nothing,
                 Optional ByRef pRepTabName As String = "",
                 Optional ByRef pOpenHow As String = "Append",
                 Optional ByRef pRec1 As String = "") As Boolean

        Dim OutLine As String
        Dim FNum As Short = 0
        On Error GoTo Err_
        ' When this option is checked, the method reports success without writing anything.
        If frmSpecial.chkRepTabsDontUpdate.Checked = True Then
            Return True
        End If

        ' With no file name, the method exits and returns the default of False.
        If pRepTabName = "" Then Exit Function

        With FormMain
            Dim t2 As String = "Put Repl File Entry " & pRepTabName & " " & pOpenHow : fnDebug((t2), 5, False, True, True, False, False, False, 2000000, 0, "")
            Dim ccnt As Integer = 0
            Dim ndx As Integer
            For ndx = 0 To pNdx - 1
                If Not pTempAR(ndx) Then
                    OutLine = pFndAR(ndx) & vbTab & pRepAR(ndx) & vbTab
                    ' The file is opened only when the first row qualifies. If no row qualifies,
                    ' any existing file is left as it is. Output mode replaces the file's
                    ' contents, and pOpenHow appears only in the debug text.
                    If ccnt = 0 Then
                        FNum = FreeFile()
                        FileOpen(FNum, pRepTabName, OpenMode.Output)
                        If pRec1 <> "" Then
                            PrintLine(FNum, pRec1)
                            ccnt = ccnt + 1
                        End If
                    End If
                    PrintLine(FNum, OutLine)
                    ccnt = ccnt + 1

                End If
            Next
            ' FNum stays 0 when nothing was written, so a file is closed only if one was opened.
            If FNum <> 0 Then
                FileClose(FNum)
            End If

            ' ndx here equals pNdx after the loop, or 0 when pNdx is not positive. It counts the
            ' rows scanned, not the rows written.
            Dim t3 As String = "Put Repl File Exit " & pRepTabName & ", cnt=" & ndx : fnDebug((t3), 5, False, True, True, False, False, False, 2000000, 0, "")
        End With

        Return True


Err_:
        Ern = Err.Number : Erd = Err.Description
        If MyTesting = True Then
            Stop
            Resume
        End If
        ' Error 75 is a path/file access error. Answering No (7) calls CloseEnd; answering Yes
        ' resumes at the failing statement and tries it again.
        If Ern = 75 Then
            retB = MsgBox("The files is being locked by another process. Release it then hit YES" & vbCrLf & pRepTabName, MsgBoxStyle.YesNo)
            If retB = 7 Then
                CloseEnd()
            End If
            Resume
        End If

        ' For any other error, the file is closed before the error is reported, so the handle is
        ' released.
        If FNum <> 0 Then
            FileClose(FNum)
        End If
        Msg = "Put Repl File err=" & Ern & " " & Erd

        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
    End Function

#End Region
End Module
