' Writes a string into the FullName field of a QuickBooks request object, first cutting it to the
' maximum length QuickBooks reports for that field. The limit is asked for by edition and falls
' back to the edition-free limit; errors from then on go to one shared handler.
Option Strict Off
Option Explicit On

Imports Interop.QBFC16

Partial Module qbCommon

    Public Sub QBSetValFN(ByVal pObj As Object, ByVal pDat As String)

        Dim QBmaxLen As Integer

        ' Empty input leaves the field unset.
        If Len(pDat) = 0 Then Exit Sub


        Dim QBEdition As ENQuickBooksEdition
        ' Edition 0 stays for US desktop; DoingQBOE is checked before country, and any other
        ' country maps to 4.
        QBEdition = 0
        If DoingQBOE Then
            QBEdition = 1
        ElseIf QBCountry = "US" Then
            'dont need to change
        ElseIf QBCountry = "CA" Then
            QBEdition = 2
        ElseIf QBCountry = "UK" Then
            QBEdition = 3
        Else
            QBEdition = 4
        End If
        On Error Resume Next
        QBmaxLen = pObj.FullName.GetMaxLengthByEdition(QBEdition)
        Ern = Err.Number
        Erd = Err.Description
        If Not Ern = 0 Then
            'older QB before 2016 does not have Editions
            Err.Clear()
            QBmaxLen = pObj.FullName.GetMaxLength
            Ern = Err.Number
            Erd = Err.Description
            ' -3 marks that neither limit could be read.
            If Not Ern = 0 Then QBmaxLen = -3
        End If
        On Error GoTo ErrPtn
        If Len(pDat) > ValDecSymFun(QBmaxLen, "") Then
            If ValDecSymFun(QBmaxLen, "") > 0 Then
                V = pDat
                ' Picks which end survives: "ABCDEFG" with limit 5 gives "CDEFG" when checked,
                ' else "ABCDE".
                If frmSettingsBase.chkTruncLeft.Checked Then
                    pDat = Right$(pDat, QBmaxLen)
                Else
                    pDat = Left$(pDat, QBmaxLen)
                End If
                WriteLog("WARNING" & vbTab & InCntWorkingOn & vbTab & V & vbTab & "Truncating data=" & pDat & " max len=" & QBmaxLen & " len was=" & Len(V) & " New value=" & pDat,
                         False, False, "", "", "", "", "", "", "added", "")
            End If
        End If
        pObj.FullName.setValue(pDat)
        Exit Sub
ErrPtn:
        Ern = Err.Number : Erd = Err.Description
        Msg = "QuickBooks Add Val FN Err=" & Ern & " " & Erd & " Data=" & pDat
        ' This error code also gets the offending string prefixed to the message.
        If Ern = QBErrQBOENotInVer Then Msg = "Invalid Trans string " & pDat & vbCrLf & Msg
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & Msg,
                 "YES to continue, NO to terminate", vbYesNo, 7, False, False, True, False, Nothing)
    End Sub


End Module
