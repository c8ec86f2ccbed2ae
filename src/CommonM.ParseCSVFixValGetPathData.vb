' Text helpers for the importer: splitting one delimited record into a string array, turning
' amount text into a Double, trimming a given prefix or suffix, typing keystrokes one at a time,
' setting file attributes and breaking a full file name into path, name, base name and extension.
' ParseCSV is the entry point for record splitting. By default it hands the work to
' ParseViaParser, which uses TextFieldParser, and only runs its own character scanner when
' pUseParser is False. Both fill pFlds from index pStartNo and report the last filled index
' through pOutIFlds. Failures are reported through DoErrorsNoReturn and the shared Msg, Ern and
' Erd variables, and under MyTesting the handlers stop in the debugger instead.
Imports System.Drawing.Printing
Imports System.IO
Imports System.Net.Mail
Imports TransImporter4.CIConstantsModule
Imports TransImporter4.GlobalSettingsModule
Imports TransImporter4.ImportM
Imports TransImporter4.ImportTables
Imports TransImporter4.MemTableStuffM
Imports TransImporter4.SharedIntegrationModule
Imports TransImporter4.SharedModule
Imports TransImporter4.SharedTableModule
Imports TransImporter4.TblZF1Parser
Imports Microsoft.VisualBasic.FileIO

Partial Module CommonM




    ''' <summary>
    ''' Splits pS with TextFieldParser, honouring quoted fields, and flattens every row it reads
    ''' into one list, so a string holding line breaks yields the fields of all its lines in order.
    ''' </summary>
    Public Function ParseViaParser(ByRef pS As String, ByRef pFlds() As String,
                         Optional ByRef pDLM As String = ",",
                         Optional ByRef pOkToRedim As Boolean = True,
                         Optional ByRef pRedimInit As Short = 90,
                         Optional ByRef pTrim As Boolean = True,
                         Optional ByRef pStartNo As Short = 0,
                         Optional ByRef pOutIFlds As Short = -3,
                         Optional ByRef pOutReason As String = "") As Boolean
        Dim fld As String = ""
        Dim Loopr As Integer = 0
        Dim retB As Boolean
        Dim sFld As String
        Dim aryFields As List(Of String)

        On Error GoTo ParseByParserErr

        pOutReason = ""
        Dim Reader As New Microsoft.VisualBasic.FileIO.TextFieldParser(New System.IO.StringReader(pS))
        Reader.HasFieldsEnclosedInQuotes = True
        ' An empty delimiter is replaced by GetDLM's choice, and because pDLM is ByRef the caller
        ' sees the delimiter that was used.
        If pDLM = "" Then
            pDLM = GetDLM(pS)
        End If
        Reader.Delimiters = New String() {pDLM}
        aryFields = New List(Of String)

        While Not Reader.EndOfData
            Dim currentRow() As String = Reader.ReadFields()
            For Each sFld In currentRow
                If pTrim Then
                    sFld = Trim(sFld)
                End If
                aryFields.Add(sFld)
            Next
        End While
        Reader.Close()
        Reader.Dispose()

        ' With pStartNo 0 the array is exactly the field list; otherwise the fields are shifted
        ' up, e.g. "a, b ,c" with pStartNo 1 gives pFlds(1..3) = a, b, c, leaves pFlds(0) as
        ' Nothing and sets pOutIFlds to 3.
        If pStartNo = 0 Then
            pFlds = aryFields.ToArray
        Else
            ReDim pFlds(aryFields.Count + pStartNo - 1)

            For Loopr = pStartNo To aryFields.Count + pStartNo - 1
                pFlds(Loopr) = aryFields.Item(Loopr - pStartNo)
            Next
        End If

        ' pOutIFlds is the upper index, not a count; an empty pS reads no data, leaving an empty
        ' array and -1.
        pOutIFlds = UBound(pFlds)
        retB = True

' Reached both after success and through Resume from the handler; after an error retB is still
' False, so the caller gets False and pOutReason holds the error text.
ParseByParserX:
        If Reader IsNot Nothing Then
            Reader.Close()
            Reader.Dispose()
        End If

        Return retB


ParseByParserErr:
        pOutReason = "Parse Via Parser Err=" & Err.Number & Err.Description
        ' Under MyTesting the debugger stops and Resume retries the failing statement; otherwise
        ' the error is reported and control returns through the cleanup label.
        If MyTesting Then Stop : Resume


        DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & Ts2 & pOutReason, MsgYesNo,
                         MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        Resume ParseByParserX
    End Function

    ''' <summary>
    ''' Fills pFlds from index pStartNo with the fields of one record, delegating to ParseViaParser
    ''' unless pUseParser is False, in which case the hand-written scanner below does the split.
    ''' </summary>
    Public Function ParseCSV(ByRef pS As String,
                 ByRef pFlds() As String,
                 Optional ByRef pDLM As String = ",",
                 Optional ByRef pOkToRedim As Boolean = True,
                 Optional ByRef pRedimInit As Short = 90,
                 Optional ByRef pTrim As Boolean = True,
                 Optional ByRef pStartNo As Short = 0,
                 Optional ByRef pOutIFlds As Integer = 0,
                 Optional pUseParser As Boolean = True,
                 Optional ByRef pOutReason As String = "") As Boolean

        Dim sRec As String = ""
        Dim fld As String
        Dim Loopr As Integer = 0
        Dim j As Integer
        Dim jFld As Integer
        Dim k As Integer
        Dim StartQ As Integer
        Dim LengOfS As Integer

        pOutReason = ""
        On Error GoTo ParseCSVerr

        Dim SNo As Integer = pStartNo
        ' -9 stays in pOutIFlds if the scanner leaves early on a malformed record, so callers can
        ' tell the split did not finish.
        pOutIFlds = -9
        Dim IsInQ As Boolean = False
        Dim iDblQ As Integer
        Dim NextControl As Integer
        Dim NextField As Integer
        Dim SNoMax As Integer

        fld = ""
        ' SNoMax is one past the last character and serves as the delimiter position for the final
        ' field.
        SNoMax = Len(pS) + 1

        On Error GoTo ParseCSVerr
        If pUseParser = True Then
            Return ParseViaParser(pS, pFlds, pDLM, pOkToRedim, pRedimInit, pTrim, pStartNo, pOutIFlds, pOutReason)
        End If

        ' The array is cleared before parsing, either resized to pRedimInit (91 slots by default)
        ' or recreated at its existing size; it can be larger than the field count, so pOutIFlds,
        ' not UBound, marks the last field.
        If pOkToRedim OrElse IsArray(pFlds) = False OrElse pFlds Is Nothing Then
            ReDim pFlds(pRedimInit)
        Else
            ReDim pFlds(UBound(pFlds))
        End If

        sRec = pS
        k = Len(sRec)
        ' Outside quotes j always sits on the first character of a field, because unquoted fields
        ' are consumed whole and j is moved onto the delimiter that ends them.
        For j = 1 To k
            If IsInQ = True Then
                ' Inside quotes, a pair matching DDQ adds one quote character to the field and
                ' both characters are consumed.
                If Mid(sRec, j, 2) = DDQ Then
                    fld = fld & Chr(34)
                    j = j + 1
                    GoTo ParseCSVNxt
                End If

                ' A lone quote closes the field; iDblQ is set to 1 at the opening quote, so here
                ' it drops to 0.
                If Mid(sRec, j, 1) = Chr(34) Then
                    iDblQ -= 1
                    ' Exit Function leaves the result False and pOutIFlds at -9.
                    If iDblQ < 0 Then
                        If MyTesting Then Stop
                        Msg = "Parse CSV, Invalid formated record, Apx Rec#=" & InCntWorkingOn _
                            & " Format does not match file extension type "
                        DoErrorsNoReturn(Msg, "ERROR" & vbTab & InCntWorkingOn & Ts2 & Msg, "YES to continue, NO to terminate, Cancel to cancel operation",
                                         MsgBoxStyle.YesNoCancel, 7, True, False, True, False, Nothing)
                        If retB = 2 Then frmMain.lblMsg.Text = "Import Stopped (121) " & frmMain.lblMsg.Text
                        Exit Function
                    ElseIf iDblQ = 0 Then
                        ' The array grows ahead of the store; with pOkToRedim False, storing past
                        ' the end raises an error that ParseCSVerr handles.
                        If pOkToRedim = True Then
                            If SNo > UBound(pFlds) Then
                                ReDim Preserve pFlds(SNo + 10)
                            End If
                        End If

                        If pTrim = True Then fld = Trim(fld)
                        If SNo > UBound(pFlds) Then
                            If pOkToRedim = True Then
                                ReDim Preserve pFlds(SNo + 1)
                            End If
                        End If

                        pFlds(SNo) = fld
                        SNo += 1
                        fld = ""

                        'check remander of field to make sure correct format
                        If Mid(sRec, j + 1, 1) <> pDLM Then
                            If j < SNoMax - 1 Then
                                If MyTesting Then k = k
                                fnDebug("Parse CSV, Improperly formated field apx rec#" _
                                    & InCntWorkingOn & NL & sRec, 5, False, True, True, False, False, False, 2000000, 0, "")
                                ' Recovery example: for "ab"c,d the closing quote is at 4 and the
                                ' comma at 6, so NextField is 4 and Mid gives a quote plus c
                                ' rather than a quote plus comma; the stored field is dropped, j
                                ' returns to the opening quote at 1 and the unquoted path stores
                                ' Mid(1, 5) = "ab"c as the raw field, then d follows.
                                NextField = InStr(j, sRec, pDLM)
                                If NextField > 0 Then
                                    NextField -= 2
                                    If NextField > 0 Then
                                        If Mid(sRec, NextField, 2) = Chr(34) & pDLM Then
                                            IsInQ = False
                                            j = j + 1
                                            GoTo ParseCSVNxt
                                        Else
                                            SNo -= 1 'Might be text so go back and retry
                                            j = StartQ 'Go back
                                            NextControl = InStr(NextField + 2, sRec, pDLM)
                                            IsInQ = False
                                            GoTo ParseCsvLookAtDlm
                                        End If
                                    Else
                                        GoTo ParseCSVNxt
                                    End If
                                Else
                                    ' With no delimiter anywhere after the bad quote, the record
                                    ' cannot be split and the function returns False.
                                    Msg = "Parse CSV, Invalid formated msg, Apx Rec#=" & InCntWorkingOn

                                    DoErrorsNoReturn(Msg, "ERROR" & vbTab & InCntWorkingOn & Ts2 & Msg, "YES to continue, NO to terminate, Cancel to cancel operation",
                                                     MsgBoxStyle.YesNoCancel, 7, True, False, True, False, Nothing)
                                    If retB = 2 Then frmMain.lblMsg.Text = "Import Stopped (121) " & frmMain.lblMsg.Text
                                    Exit Function
                                End If
                            End If
                        End If

                        ' j + 1 steps onto the delimiter, so Next moves past it to the next
                        ' field's first character.
                        IsInQ = False
                        j = j + 1
                        GoTo ParseCSVNxt
                    End If
                    GoTo ParseCSVNxt
                Else
                    fld = fld & Mid(sRec, j, 1)
                    GoTo ParseCSVNxt
                End If
            End If

            ' A quote at the start of a field switches to quoted mode; StartQ keeps its position
            ' for the recovery path above.
            If Mid(sRec, j, 1) = Chr(34) Then
                IsInQ = True
                iDblQ = 1
                StartQ = j
                GoTo ParseCSVNxt
            End If

            NextControl = InStr(j, sRec, pDLM) ' Find the Position of the Divider like comma or \t
ParseCsvLookAtDlm:
            ' With no delimiter left, the field runs to the end of the record. In a,,b the second
            ' field is Mid(3, 0), an empty string, while a trailing delimiter as in "a," adds no
            ' empty field because the loop ends on it.
            If NextControl = 0 Then NextControl = SNoMax

            fld = Mid(sRec, j, NextControl - j)

            If pOkToRedim Then
                If SNo > UBound(pFlds) Then
                    ReDim Preserve pFlds(SNo + 10)
                End If
            End If

            If pTrim = True Then fld = Trim(fld)
            pFlds(SNo) = fld
            SNo += 1
            fld = ""
            ' Setting j to the delimiter position lets Next land on the character after it.
            j = NextControl

ParseCSVNxt:
        Next j

        ' Both the shared iFlds and pOutIFlds get the last filled index; with pStartNo 1 and three
        ' fields they are 3.
        iFlds = SNo - 1
        pOutIFlds = SNo - 1

        Return True

ParseCSVerr:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Parse CSV err=" & Ern & " " & Erd
        ' In the TestFld step a type-mismatch error (13) is absorbed: the array is recreated with
        ' 101 empty slots and parsing continues at the statement after the failing one.
        If WhereAT = "TestFld" AndAlso Ern = 13 Then
            ReDim pFlds(100)
            Resume Next
        End If
        If MyTesting Then
            Stop
            Exit Function
            Resume
        Else
            Msg &= " around record=" & ExcelStuffM.Row

            DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & ExcelStuffM.Row & vbTab & aTransImporterM.TheName & vbTab & Msg, MsgYesNo,
                             MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        End If

        Return False
    End Function

    ''' <summary>
    ''' Logs the message, shows it in a critical message box and then ends the program through
    ''' CloseEnd; under MyTesting it stops in the debugger instead of closing.
    ''' </summary>
    Public Sub CloseWmsg(ByRef pMsg)
        fnDebug("Close w msg " & pMsg, 5, False, True, True, False, False, False, 2000000, 0, "")
        MsgBox(pMsg, MsgBoxStyle.Critical, "TransImporter4")
        If MyTesting Then
            Stop
        Else
            CloseEnd()
        End If
    End Sub

    Public Function ValDecSymFun(ByVal pS As String, Optional ByRef pOutReason As String = "") As Double
        ' The function's own name serves as the TryParse output, so a failed parse returns 0 and
        ' sets pOutReason, while a success leaves pOutReason as passed. TryParse follows the
        ' current culture's number format.
        If Not Double.TryParse(pS, ValDecSymFun) Then
            pOutReason = "Not a numeric "
        End If

        Return ValDecSymFun
    End Function

    Public Function FixVal(ByRef pAmt As String, Optional ByRef pbGood As Boolean = False, Optional ByRef pBlankIsErr As Boolean = True) As Double
        Dim S As String
        Dim bGood As Boolean
        Dim dVal As Double

        On Error GoTo ValEuroErr
        ' FixAmt prepares the text and sets bGood. pbGood reports only that verdict, since the
        ' parse reason in ss is ignored, so text that fails to parse still returns 0.
        S = FixAmt(pAmt, bGood, pBlankIsErr)
        Dim ss As String = ""
        dVal = ValDecSymFun(S, ss)
        pbGood = bGood
        Return dVal

' Without MyTesting the handler only records the error in Ern, Erd and Msg, and the function ends
' returning 0.
ValEuroErr:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Fix Val err=" & Ern & " " & Erd
        If MyTesting Then Stop : Resume

    End Function

    Public Function SetFileAttr(ByRef pFn, ByRef pAttr) As Boolean
        ' The late-bound arguments are converted to String and Integer for SetFileAttributes, and
        ' the result is kept in the shared retB before being returned as a Boolean.
        retB = SetFileAttributes(CStr(pFn), CInt(pAttr))
        Return CBool(retB)
    End Function

    ''' <summary>
    ''' Trims whitespace per pTrimSide (B, R or L; any other value returns an empty string), then
    ''' removes one copy of pX from the start and/or end per pMySide. Example: MyTrim("x", " xabx ")
    ''' gives "xabx" after Trim and "ab" after both strips.
    ''' </summary>
    Public Function MyTrim(ByRef pX, ByRef pS, Optional ByRef pMySide = "B", Optional ByRef pTrimSide = "B")
        Dim retS As String = ""
        Dim iLen As Short

        If pTrimSide = "B" Then
            retS = Trim(pS)
        ElseIf pTrimSide = "R" Then
            retS = RTrim(pS)
        ElseIf pTrimSide = "L" Then
            retS = LTrim(pS)
        End If

        iLen = Len(pX)

        If (pMySide = "B") Or (pMySide = "L") Then
            If Left(pX, iLen) = Left(retS, iLen) Then
                retS = Mid(retS, iLen + 1)
            End If
        End If

        If (pMySide = "B") Or (pMySide = "R") Then
            If Right(pX, iLen) = Right(retS, iLen) Then
                retS = Left(retS, Len(retS) - iLen)
            End If
        End If

        Return retS
    End Function

    ''' <summary>
    ''' Types pMsg one character at a time through the VB6 SendKeys, passing pTrueFalse as the wait
    ''' flag and pausing with Sleep(pTime) between characters; a single character is sent without a
    ''' pause, and the result is always Nothing.
    ''' </summary>
    Public Function MySendKeys(ByRef pMsg, Optional ByRef pTrueFalse = True, Optional ByRef pTime = 50)
        Dim j As Integer
        If Len(pMsg) = 0 Then Return Nothing
        If Len(pMsg) = 1 Then
            Microsoft.VisualBasic.Compatibility.VB6.Support.SendKeys(pMsg, pTrueFalse)
            Return Nothing
        End If
        For j = 1 To Len(pMsg)
            Microsoft.VisualBasic.Compatibility.VB6.Support.SendKeys(Mid(pMsg, j, 1), pTrueFalse)
            Sleep(pTime)
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Splits a full file name on backslashes into folder path (with trailing backslash), file
    ''' name, name without its last extension, and that extension, e.g. C:\data\in.v1.csv gives
    ''' C:\data\, in.v1.csv, in.v1 and csv. Outputs are cleared first, so an empty input returns
    ''' False with all of them empty.
    ''' </summary>
    Public Function GetPathData(ByRef pFFn As String, Optional ByRef pOutFN As String = "",
                                Optional ByRef pOutFNnoSuffix As String = "",
                                Optional ByRef pOutFType As String = "",
                                Optional ByRef pOutFilePath As String = "") As Boolean
        Dim InCnt As Integer = 0
        Dim InCnt2 As Integer = 0
        Dim s As String
        Dim sary() As String
        Dim sary3() As String
        Dim sary2() As String

        On Error GoTo GetPathDataErr
        pOutFN = ""
        pOutFNnoSuffix = ""
        pOutFilePath = ""
        pOutFType = ""

        If Len(pFFn) = 0 Then Exit Function
        sary = Split(pFFn, "\")
        InCnt = UBound(sary)
        If InCnt < 0 Then Exit Function
        ' With no backslash the input is taken as a bare name: the type is the text after the last
        ' dot, or the whole name when there is no dot, in which case the base name stays empty.
        If InCnt = 0 Then
            sary2 = Split(pFFn, ".")
            ' If the array is empty, UBound will return -1.
            InCnt2 = UBound(sary2)
            pOutFType = sary2(InCnt2)
            pOutFN = pFFn

            If InCnt2 > 0 Then
                sary2(InCnt2) = ""
                s = Join(sary2, ".")
                ' Blanking the last part and rejoining leaves a trailing dot, which is removed
                ' here.
                If Right(s, 1) = "." Then s = Left(s, Len(s) - 1)
                pOutFNnoSuffix = s
            End If
            Return True
        End If
        s = sary(InCnt)
        pOutFN = s
        sary2 = Split(s, ".")
        ' If the array is empty, UBound will return -1.
        InCnt2 = UBound(sary2)
        If InCnt2 < 0 Then Exit Function
        ' A name without a dot returns False with only pOutFN set.
        If InCnt2 = 0 Then Exit Function
        sary(InCnt) = ""
        ' Rejoining with the blank last element keeps the trailing backslash on the path.
        Dim s2 As String = Join(sary, "\")
        pOutFilePath = s2
        pOutFType = sary2(InCnt2)
        sary2(InCnt2) = ""
        s = Join(sary2, ".")
        If Right(s, 1) = "." Then s = Left(s, Len(s) - 1)
        pOutFNnoSuffix = s
        Return True

GetPathDataErr:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Get Path Data err=" & Ern & " " & Erd
        If MyTesting Then Stop : Resume
        ' After reporting, the function ends returning False.
        DoErrorsNoReturn(Msg, "CRITICAL" & t & Msg, MsgYesNo, MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)

    End Function


End Module
