' Holds parallel arrays describing transactions loaded from XML, one slot per record from 0 to
' XMLNdx, along with lookups over them and an NSO classifier for spreadsheet rows. FindBillXML and
' FindBPXML scan the arrays in order and return the first matching slot or -999, so the arrays
' must be filled and XMLNdx set before either is called. CopyIfThere reads the current row in
' MyFlds through the XMLTheNdxAR column map. IsItNSO works instead on the CommonM current and next
' rows, and falls back to LastWasNSOBol, which is carried over from earlier rows.
Imports DataProcessing

Module SpecialsM

    ''' <summary>
    ''' IsItNSO falls back to this flag when the current row gives no NSO evidence; IsItNSO reads it
    ''' but never sets it.
    ''' </summary>
    Public LastWasNSOBol As Boolean
    ''' <summary>
    ''' Compared as a three-character prefix of class names and as a substring of bank account
    ''' names.
    ''' </summary>
    Public Const NSOword As String = "NSO"
    ''' <summary>
    ''' Highest filled slot, inclusive; the search loops run 0 To XMLNdx, so it must not exceed the
    ''' upper bound of any XML array.
    ''' </summary>
    Public XMLNdx As Integer
    ''' <summary>
    ''' Parallel arrays: slot i of each array describes the same record.
    ''' </summary>
    Public XMLTxnNoAR() As String
    Public XMLTxnIDAR() As String
    Public XMLRefNoAR() As String
    Public XMLAccntAR() As Object
    Public XMLNameAR() As String
    Public XMLTxnDateAR() As String
    Public XMLAmtDblAR() As Double
    ''' <summary>
    ''' Paying-side data; FindBillXML matches against these rather than the record's own ref number
    ''' and date.
    ''' </summary>
    Public XMLPayingRefNoAR() As String
    Public XMLPayingAmtDblAR() As Double
    Public XMLPayingTypeAR() As String
    Public XMLPayingBillDateAR() As String
    Public XMLPayingTxnIDAR() As String
    Public XMLOtherNdxAR() As Short
    Public XMLothMapNmAR() As String
    Public XMLOthNamesAR() As String
    Public XMLOthNamesCntAR() As Short
    Public XMLMapMax As Short
    Public XMLPgmNamesAR() As String
    ''' <summary>
    ''' Maps a field number to its column in MyFlds; a negative entry means the column is absent,
    ''' which CopyIfThere treats as no value.
    ''' </summary>
    Public XMLTheNdxAR() As Short
    Public Const XMLFldsMax As Short = 20
    Private XMLPgmNamesNMax As Short
    Private XMLpgmFApBal As Short
    Private XMLpgmFApRefNo As Short
    Private XMLpgmFApType As Short
    Private XMLpgmFAccnt As Short
    Private XMLpgmFListID As Short
    Private XMLpgmFTxnID As Short
    Private XMLpgmFname As Short
    Private XMLpgmFTxnDate As Short
    Private XMLpgmFTxnNo As Short
    Private XMLpgmFAmt As Short
    Private XMLpgmFRefNo As Short
    Private XMLpgmFAPDate As Short
    Private XMLpgmFApAmt As Short
    Private XMLpgmFApTxnID As Short
    ''' <summary>
    ''' The current row split into columns, indexed through XMLTheNdxAR.
    ''' </summary>
    Private MyFlds() As String
    Private MyIFlds As Short
    Private RecAR() As String
    Private RecCnt As Integer

    '==============================================================================
    '=                         FindBillXML                                        =
    '=                                                                            =
    '= End: Returns the table pos of the bill or -999   :End =
    '==============================================================================
    Public Function FindBillXML(ByRef pBillRefNo As Object,
                          Optional ByRef pName As String = "*",
                          Optional ByRef pBillTxnDate As String = "*",
                          Optional ByRef pBillTxnAmt As Double = 0) As Integer
        ' Returns the first slot whose name, optional paying bill date and paying ref number all
        ' match, else -999. Name and ref use case-insensitive Like patterns, so the "*" default
        ' name matches every record.
        On Error GoTo ErrorRtn

        '---------------------------------------------------------------------------
        ' Initialize Variables.
        '---------------------------------------------------------------------------
        Dim i, tblNdx As Integer
        ' -999 stays the result when no slot matches, or when XMLNdx is below 0 and the loop never
        ' runs.
        tblNdx = -999
        For i = 0 To XMLNdx
            If UCase(XMLNameAR(i)) Like UCase(pName) Then
                B = True
                ' An empty string or the "*" default skips the date test. The date is checked against the paying
                ' bill date, not the record's own transaction date.
                If Not pBillTxnDate = "" AndAlso Not pBillTxnDate = "*" Then
                    ' CDate raises on text that is not a date, which sends control to ErrorRtn.
                    If CDate(XMLPayingBillDateAR(i)) <> CDate(pBillTxnDate) Then B = False
                End If

                If B = True Then
                    ' When both refs are numeric they are compared only as values through
                    ' ValDecSymFun, and a mismatch moves to the next slot without trying the
                    ' pattern. For example, "1001" against "1001" matches at the value step, while
                    ' "10*" is not numeric, so it goes to the Like test and matches "1001".
                    If IsNumeric(pBillRefNo) AndAlso
                        IsNumeric(XMLPayingRefNoAR(i)) Then
                        If CommonM.ValDecSymFun(CStr(pBillRefNo)) = CommonM.ValDecSymFun(XMLPayingRefNoAR(i)) Then
                            tblNdx = i : Exit For
                        End If
                        Continue For
                    End If
                    If UCase(XMLPayingRefNoAR(i)) Like UCase(pBillRefNo) Then
                        tblNdx = i : Exit For
                    End If
                End If
            End If
        Next
        i = i
        Return tblNdx '---------------------------------------------------------------------------
ErrorRtn:
        ' Records the error in Ern, Erd and Msg. Under MyTesting it stops and retries the failing
        ' line; otherwise it returns whatever tblNdx held, usually -999.
        Ern = Err.Number : Erd = Err.Description
        Msg = "Find Bill XML Err=" & Ern & " " & Erd
        If MyTesting Then
            Stop : Resume
        End If
        Return tblNdx

    End Function

    Public Function FindBPXML(ByRef pRefNo As Object,
                          Optional ByRef pName As String = "*",
                          Optional ByRef pTxnDate As String = "*",
                          Optional ByRef pTxnAmt As Double = 0) As Integer
        ' Same search as FindBillXML, but on the record's own ref number and transaction date.
        ' Here the ref must pass the Like pattern before the numeric test, so a numeric ref has to
        ' match both ways. With no error handler, a bad date string or an index past an array's
        ' end raises to the caller.
        Dim i, tblNdx As Integer
        tblNdx = -999
        For i = 0 To XMLNdx
            If UCase(XMLRefNoAR(i)) Like UCase(pRefNo) AndAlso
                UCase(XMLNameAR(i)) Like UCase(pName) Then
                B = True
                If Not pTxnDate = "" AndAlso Not pTxnDate = "*" Then
                    If CDate(XMLTxnDateAR(i)) <> CDate(pTxnDate) Then B = False
                End If

                If B = True Then
                    If IsNumeric(pRefNo) AndAlso
                        IsNumeric(XMLRefNoAR(i)) Then
                        If CommonM.ValDecSymFun(CStr(pRefNo)) = CommonM.ValDecSymFun(XMLRefNoAR(i)) Then
                            tblNdx = i : Exit For
                        End If
                        Continue For
                    End If
                    If UCase(XMLRefNoAR(i)) Like UCase(pRefNo) Then
                        tblNdx = i : Exit For
                    End If
                End If
            End If
        Next
        i = i
        Return tblNdx
    End Function

    Private Function CopyIfThere(ByRef pTo As Object, ByRef pNdx As Short) As String
        On Error GoTo ErrorRtn
        '---------------------------------------------------------------------------
        ' Initialize Variables.
        '---------------------------------------------------------------------------
        If XMLTheNdxAR(pNdx) < 0 Then Exit Function
        If MyFlds(XMLTheNdxAR(pNdx)) = "" Then Exit Function
        ' A non-empty cell is both returned and written to pTo, so callers may use either.
        CopyIfThere = MyFlds(XMLTheNdxAR(pNdx))
        pTo = MyFlds(XMLTheNdxAR(pNdx))
        Exit Function '---------------------------------------------------------------------------
ErrorRtn:
        ' Under MyTesting the Stop halts in the debugger and the function then exits, so the
        ' Resume is never reached. Otherwise it returns Nothing with Msg set.
        Ern = Err.Number : Erd = Err.Description
        Msg = "Copy If There Err=" & Ern & " hex(" & Hex(Ern) & ") " & Erd
        If MyTesting Then
            Stop : Exit Function : Resume
        End If
        '---------------------------------------------------------------------------
    End Function

#Disable Warning IDE1006 ' Naming Styles
    ''' <summary>
    ''' Decides whether the current CommonM.Flds row belongs to NSO, also looking at CommonM.nxtFlds
    ''' when both rows carry the same transaction number. Branches without NSO evidence mostly
    ''' return LastWasNSOBol, so rows of one transaction keep the flag the caller carries forward.
    ''' General journal, liability adjust and unlisted types return False.
    ''' </summary>
    Function IsItNSO(ByRef pTrnsType As String) As Boolean
#Enable Warning IDE1006 ' Naming Styles
        Dim AccountNm, NSONm, cls, N As String
        Dim AcctTyp As String
        Dim NxtAcctTyp As String
        Dim A As Integer
        Select Case pTrnsType
            Case "BILL", "CREDIT", "VENDOR CREDIT", "BILL CREDIT"
                CommonHeadingsM.GetFldIfThere(cls, CommonHeadingsM.pgmFClass)
                CommonHeadingsM.GetIfThere(NSONm, CommonHeadingsM.TheNdxAR, CommonHeadingsM.pgmFClass, CommonM.nxtFlds)
                ' The next row's class is read every time but counts only when that row belongs to
                ' the same transaction. For example, with transaction numbers 57 and 57 and a
                ' next-row class of "NSO Admin", the result is True even if the current class is
                ' blank.
                If CommonM.Flds(CommonHeadingsM.TheNdxAR(CommonHeadingsM.pgmFTxnNo)) = CommonM.nxtFlds(CommonHeadingsM.TheNdxAR(CommonHeadingsM.pgmFTxnNo)) AndAlso
                            Left(NSONm, 3) = NSOword Then
                    IsItNSO = True
                ElseIf Left(cls, 3) = NSOword Then
                    IsItNSO = True
                Else
                    IsItNSO = LastWasNSOBol
                End If

            Case "DEPOSIT", "TRANSFER"
                CommonHeadingsM.GetFldIfThere(AccountNm, CommonHeadingsM.pgmFAccnt)
                ' A bank account whose name contains NSO anywhere, on this row or on the next row
                ' of the same transaction, marks the deposit or transfer. N and NxtAcctTyp stay
                ' empty when the transaction numbers differ.
                If CommonM.Flds(CommonHeadingsM.TheNdxAR(CommonHeadingsM.pgmFTxnNo)) = CommonM.nxtFlds(CommonHeadingsM.TheNdxAR(CommonHeadingsM.pgmFTxnNo)) Then
                    CommonHeadingsM.GetIfThere(N,
                        CommonHeadingsM.TheNdxAR, CommonHeadingsM.pgmFAccnt, CommonM.nxtFlds)
                    CommonHeadingsM.GetIfThere(NxtAcctTyp,
                        CommonHeadingsM.TheNdxAR, CommonHeadingsM.pgmFAccntType, CommonM.nxtFlds)
                End If
                CommonHeadingsM.GetFldIfThere(AcctTyp, CommonHeadingsM.pgmFAccntType)
                If AcctTyp = "BANK" AndAlso
                        InStr(AccountNm, NSOword) > 0 Then
                    IsItNSO = True
                ElseIf NxtAcctTyp = "BANK" AndAlso
                        InStr(N, NSOword) > 0 Then
                    IsItNSO = True
                End If
                ' If either test passes the result is True; otherwise the carried flag is
                ' returned.
                If IsItNSO Then Return True Else Return LastWasNSOBol

            Case "CHECK", "BILL PMT -CHECK"
                CommonHeadingsM.GetFldIfThere(AccountNm, CommonHeadingsM.pgmFAccnt)
                If CommonM.Flds(CommonHeadingsM.TheNdxAR(CommonHeadingsM.pgmFTxnNo)) = CommonM.nxtFlds(CommonHeadingsM.TheNdxAR(CommonHeadingsM.pgmFTxnNo)) Then _
                   CommonHeadingsM.GetIfThere(N, CommonHeadingsM.TheNdxAR, CommonHeadingsM.pgmFAccnt, CommonM.nxtFlds)
                CommonHeadingsM.GetFldIfThere(AcctTyp, CommonHeadingsM.pgmFAccntType)
                ' Only the current row's bank account counts for checks; a non-bank account line
                ' gives the carried flag.
                If AcctTyp = "BANK" Then
                    If InStr(AccountNm, NSOword) > 0 Then
                        IsItNSO = True
                    Else
                        IsItNSO = LastWasNSOBol
                    End If
                Else
                    IsItNSO = LastWasNSOBol
                End If

            Case "CREDIT MEMO", "INVOICE", "SALES RECEIPT", "PAYMENT"
                CommonHeadingsM.GetFldIfThere(cls, CommonHeadingsM.pgmFClass)
                CommonHeadingsM.GetIfThere(NSONm, CommonHeadingsM.TheNdxAR, CommonHeadingsM.pgmFClass, CommonM.nxtFlds)

                If CommonM.Flds(CommonHeadingsM.TheNdxAR(CommonHeadingsM.pgmFTxnNo)) = CommonM.nxtFlds(CommonHeadingsM.TheNdxAR(CommonHeadingsM.pgmFTxnNo)) AndAlso
                            Left(NSONm, 3) = NSOword Then
                    IsItNSO = True
                ElseIf Left(cls, 3) = NSOword Then
                    IsItNSO = True
                Else
                    IsItNSO = LastWasNSOBol
                End If
                ' Sales receipts and payments with no NSO class get a second chance through a bank
                ' account whose name contains NSO.
                If Not IsItNSO AndAlso (pTrnsType = "SALES RECEIPT" OrElse pTrnsType = "PAYMENT") Then
                    CommonHeadingsM.GetFldIfThere(AccountNm, CommonHeadingsM.pgmFAccnt)
                    CommonHeadingsM.GetFldIfThere(AcctTyp, CommonHeadingsM.pgmFAccntType)
                    If AcctTyp = "BANK" AndAlso
                            InStr(AccountNm, NSOword) > 0 Then IsItNSO = True
                End If
            Case "GENERAL JOURNAL", "LIABILITY ADJUST"

            Case Else
                A = A
        End Select

        Return IsItNSO

    End Function


End Module
