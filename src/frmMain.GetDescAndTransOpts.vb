' Builds a record description from the mapped description columns and stores it in Desc, and also
' provides a class-name lookup and two resets for the transaction option controls. GetDesc first
' gathers text from columns 7 to 16, then from 109 to 114. It can then add horizontal fields that
' follow the last mapped column. The result goes through DoCommonTranslate and token replacement
' before it is written to the shared Desc field. TurnOffAllTransOpts clears MainComplete while it
' changes the controls, while TransOptsClear passes its pReportErr flag on to
' SetupOptTempFromOpts.
Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form


    Public Function GetDesc(Optional pOffSet As Integer = 0, Optional pForItemBol As Boolean = True, Optional pSkipItemDescBol As Boolean = False, Optional ByRef pOutReason As String = "") As String

        Dim TempDesc As String
        Dim TempParts() As String
        Dim CurTransNdx As Integer
        Dim TempI As String = Nothing
        Dim TempFld As String
        Dim TempOutDesc As String = Nothing
        Dim Junk As String
        Dim FirstCol As Integer
        Dim TempCnt As Integer

        Try
            WhereAT = "Get Desc Entered " & pForItemBol
            pOutReason = ""
            ' For a QBOE item with no description yet, Desc and DescPurchase are seeded from the
            ' item arrays at ThisItemNdx, so GetDesc can return or extend that text.
            If pForItemBol AndAlso DoingQBOE AndAlso ThisItemNdx > -1 AndAlso Desc = "" Then
                Desc = ItemXDescAR(ThisItemNdx)
                DescPurchase = ItemXDescPurchAR(ThisItemNdx)
            End If
            ' With option 7 checked and thisPV of 7 or higher, the existing Desc is returned
            ' untouched unless pSkipItemDescBol forces a rebuild.
            If Not pSkipItemDescBol AndAlso lstOptSettingsPremier.GetItemChecked(7) AndAlso thisPV >= 7 Then
                Return Desc
            Else
                TempDesc = ""
                WhereAT = "Get Desc B4 Loop 1 "
                ' Each non-empty value goes through DoCustomDescFld and is then appended with
                ' strDescSep after it; with a separator of ", ", the values "Red" and "Large" give
                ' "Red, Large, ".
                For CurTransNdx = 7 To 16
                    WhereAT = "Get Desc Loop 1 " & CurTransNdx
                    TempFld = cboCol(CurTransNdx).Text
                    If TempFld <> "" Then
                        ' TempOutDesc keeps the last non-empty column mapping across both loops,
                        ' and the horizontal step below counts forward from it.
                        TempOutDesc = TempFld
                        TempParts = Nothing
                        Junk = ""
                        Call GetIfThereEither(TempI, CurTransNdx, False, Nothing, TempParts, False, False, Junk, pOffSet, True, -4, "", pOutReason)
                        TempI = FormSettings.DoCustomDescFld(TempI, CurTransNdx, cboCol(CurTransNdx).Text, "")
                        If Len(TempI) > 0 Then
                            TempDesc = Trim(TempDesc & TempI) & strDescSep
                        End If
                    End If
                Next

                WhereAT = "Get Desc B4 Loop 2 "
                For CurTransNdx = 109 To 114
                    WhereAT = "Get Desc Loop 2 " & CurTransNdx
                    TempFld = cboCol(CurTransNdx).Text
                    If Len(TempFld) > 0 Then
                        TempOutDesc = TempFld
                        ' This second loop collects no parts and no reason text, so a lookup
                        ' problem here does not reach pOutReason.
                        Call GetIfThereEither(TempI, CurTransNdx, False, Nothing, Nothing, False, False, "", pOffSet, True, -4, "", "")
                        TempI = FormSettings.DoCustomDescFld(TempI, CurTransNdx, cboCol(CurTransNdx).Text, "")
                        If Len(TempI) > 0 Then
                            TempDesc = Trim(TempDesc & TempI) & strDescSep
                        End If
                    End If
                Next

                WhereAT = "Get Desc After Loops "
                ' Flds entries after the last mapped column are appended, as many as
                ' txtHorizontalMaxDesc gives; if Col2Int returns 5 with pOffSet 0 and a count of
                ' 3, Flds(6), Flds(7) and Flds(8) are read.
                If pForItemBol AndAlso Val(txtHorizontalMaxDesc.Text) > 0 AndAlso thisPV >= 7 Then
                    WhereAT = "Get Desc After Loops AAAA "
                    TempCnt = CInt(Val(txtHorizontalMaxDesc.Text))
                    TempFld = TempOutDesc
                    FirstCol = Col2Int(TempFld, Nothing, "") + pOffSet
                    For CurTransNdx = 1 To CInt(Val(txtHorizontalMaxDesc.Text))
                        WhereAT = "Get Desc After Loops AAAA Loop " & CurTransNdx
                        TempI = Trim(Flds(FirstCol + CurTransNdx))
                        If Len(TempI) > 0 Then
                            TempDesc = Trim(TempDesc & TempI) & strDescSep
                        End If
                    Next
                End If

                WhereAT = "Get Desc After IT "
                ' Only one trailing separator is removed, and only when chkDescSepAppend is
                ' unchecked.
                If chkDescSepAppend.Checked = False AndAlso Strings.Right(TempDesc, Len(strDescSep)) = strDescSep Then
                    TempDesc = Strings.Left(TempDesc, Len(TempDesc) - Len(strDescSep))
                End If
                WhereAT = "Get Desc B4 DoCommonTranslate "
                TempParts = Nothing
                If Not DoCommonTranslate(TempParts, -3, Nothing, TempDesc, pOutReason) Then
                End If
                ' The space placeholder is restored first, then the HTML breaks and brace tokens,
                ' then two-character backslash sequences such as \n, which VB strings treat as
                ' plain text.
                TempDesc = Replace(Replace(Replace(Replace(Replace(Replace(Replace(Replace(Replace(Replace(Replace(TempDesc, FormInternal.txtSpaceReplace.Text, " "), "<br>", vbNewLine), "<br />", vbNewLine), "<p>", vbCr), "{NL}", vbNewLine), "{CR}", vbCr), "{LF}", vbLf), "\n", vbNewLine), "\l", vbLf), "\r", vbCr), "\t", vbTab)
                GetDesc = Replace(TempDesc, "™", " ")
                ' When building for an item that already has a description, the new text is added
                ' after a separator; otherwise Desc is replaced.
                If pForItemBol AndAlso Desc <> "" Then
                    Desc = Desc & strDescSep & GetDesc
                Else
                    Desc = GetDesc
                End If
            End If

        Catch ex As Exception
            ' After an error the function returns Nothing, and pOutReason carries the error number
            ' plus the outer and inner messages.
            pOutReason = "Get Desc Err=" & Err.Number & " " & ex.Message
            If (ex.InnerException IsNot Nothing) Then
                pOutReason = pOutReason & " " & ex.InnerException.Message
            End If
            If MyTesting Then Stop
            Call DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        End Try
    End Function

    Public Function GetClassNdx(ByRef pName As String) As Integer
        Dim ReturnNdx As Integer
        Dim CurNdx As Integer
        Dim TempF As String
        Dim TempN As String
        Dim TempName As String

        ' A blank name gives -2 and a name with no match gives -9. Otherwise the first index whose
        ' ClassFNAR or ClassNameAR entry matches, ignoring case and outer spaces, is returned.
        ReturnNdx = -9
        GetClassNdx = -2
        TempName = UCase(Trim(pName))
        If TempName <> "" Then
            ' The loop runs to the end of ClassFNAR and reads ClassNameAR at the same index, so
            ' both arrays must be at least that long.
            For CurNdx = 0 To UBound(ClassFNAR)
                TempF = UCase(ClassFNAR(CurNdx))
                TempN = UCase(ClassNameAR(CurNdx))
                If TempName = TempF OrElse TempName = TempN Then
                    ReturnNdx = CurNdx
                    Exit For
                End If
            Next

            GetClassNdx = ReturnNdx
        End If
    End Function

    Public Sub TurnOffAllTransOpts()

        ' MainComplete is False only while these controls change and is set back at the end;
        ' unlike TransOptsClear, this also clears Chks(12) and chkCreditCard.
        MainComplete = False
        optSalesNone.Checked = True
        optPurchaseNeither.Checked = True
        Chks(1).Checked = False
        optOtherNone.Checked = True
        Chks(12).Checked = False
        optListNone.Checked = True
        chkInventoryAdjustments.Checked = False
        chkInventoryTransfer.Checked = False
        chkCreditCard.Checked = False
        optCreditCardNone.Checked = True
        MainComplete = True

    End Sub

    Public Sub TransOptsClear(Optional ByRef pReportErr As Boolean = True)

        optSalesNone.Checked = True
        optPurchaseNeither.Checked = True
        optOtherNone.Checked = True
        optCreditCardNone.Checked = True
        optListNone.Checked = True
        chkInventoryAdjustments.Checked = False
        chkInventoryTransfer.Checked = False
        Chks(1).Checked = False

        ' After the reset, the option state is rebuilt from the controls, and the caller's
        ' pReportErr is passed along.
        SetupOptTempFromOpts(pReportErr, "")

    End Sub

End Class
