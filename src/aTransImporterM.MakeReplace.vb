' Maps an input string to a replacement by scanning a table of Like patterns, where each row index
' y ties pFndAR(y) to pRepAR(y) and, optionally, to pTab3AR(y) and pRepListIDAR(y). The first row
' whose pattern matches wins, and its index and third-column value are handed back through ByRef
' parameters. When no row matches, or thisPV is below 5, the input is returned unchanged and
' pOutReason explains why. Progress is written to WhereAT and fnDebug so the error handler can
' report where a failure happened.
Partial Module aTransImporterM
    Public Function MakeReplace(ByRef pIt As String, ByRef pFndAR() As String,
        ByRef pRepAR() As String, ByRef pNdx As Integer,
        Optional ByRef pTab3AR() As String = Nothing,
        Optional ByRef pOut3 As String = "",
        Optional ByRef pReverse As Boolean = False,
        Optional ByRef pRepListIDAR() As String = Nothing,
        Optional ByRef pCompareTab3 As Boolean = False,
        Optional ByRef pIt3 As String = "",
        Optional ByRef pOutNdx As Integer = -4,
        Optional ByRef pBlankIsOK As Boolean = False,
        Optional ByRef pOutReason As String = ""
        ) As String
        Dim y As Integer
        Dim n As String = pIt            'n - new
        ' Any runtime error, such as a table shorter than pNdx, jumps to DoErr, which resumes at
        ' L1 and returns whatever n holds at that point.
        On Error GoTo DoErr
        retB = 0
        pOutReason = ""
        fnDebug("Make Replace Entry " & pIt & "/" & pReverse & "/" & pBlankIsOK, 5, False)
        If thisPV < 5 Then
            pOutReason = "No in Edition "
            GoTo L1
        End If
        With FormMain
            pOut3 = ""
            n = pIt
            WhereAT = "MR, Entry "
            ' g3 stays "*" unless third-column comparison is requested, so by default every row
            ' passes the third-column test.
            Dim g3 As String = "*"
            Dim d3 As String = UCase(pIt3)
            ' An empty pIt3 becomes "*", which matches only a row whose third-column pattern
            ' accepts a literal "*", such as "*" itself.
            If d3 = "" Then
                d3 = "*"
            End If
            ' The reverse branch also accepts an empty pIt when pBlankIsOK is set. Unlike the
            ' forward branch, an empty pIt3 does not bypass the third-column check here.
            If pReverse Then
                For y = 0 To pNdx - 1
                    Dim p As String = pRepAR(y)
                    If Not IsNothing(pTab3AR) Then
                        If pCompareTab3 Then
                            g3 = UCase(pTab3AR(y))
                        End If
                    End If
                    ' UCase on both sides makes matching case-insensitive: for pIt "abc" and
                    ' pFndAR(0) "A*", "ABC" Like "A*" is true, so pRepAR(0) is returned and
                    ' pOutNdx becomes 0.
                    If (UCase(pIt) Like UCase(pFndAR(y))) OrElse
                    (pBlankIsOK AndAlso pIt = "") Then
                        If d3 Like g3 Then
                            n = pRepAR(y)
                            If Not IsNothing(pRepListIDAR) Then
                                If pRepListIDAR(y) <> "" Then
                                    ThisItemListID = pRepListIDAR(y)
                                End If
                            End If
                            If Not IsNothing(pTab3AR) Then
                                If pOut3 = "" Then
                                    pOut3 = pTab3AR(y)
                                End If
                            End If
                            fnDebug("Make Replace Exit found reversed " & n & " " & y, 5, False)
                            ' pOutNdx is written only on a match, so a caller can detect "not
                            ' found" by keeping its own starting value, which defaults to -4.
                            pOutNdx = y
                            GoTo L1
                        End If
                    End If
                Next y
            Else
                WhereAT = "MR, loops "
                For y = 0 To pNdx - 1
                    WhereAT = "MR, loop no " & y
                    Dim p As String = pRepAR(y)
                    If Not IsNothing(pTab3AR) Then
                        If pCompareTab3 Then
                            g3 = UCase(pTab3AR(y))
                        End If
                    End If
                    If UCase(pIt) Like UCase(pFndAR(y)) Then
                        ' An empty pIt3 skips the third-column filter entirely, so any row with a
                        ' matching pattern is accepted.
                        If d3 Like g3 OrElse
                        pIt3 = "" Then
                            n = pRepAR(y)
                            If Not IsNothing(pRepListIDAR) Then
                                If pRepListIDAR(y) <> "" Then
                                    ThisItemListID = pRepListIDAR(y)
                                End If
                            End If
                            WhereAT = "MR, Testing Tab 3 no " & y
                            If Not IsNothing(pTab3AR) Then
                                If pOut3 = "" Then
                                    pOut3 = pTab3AR(y)
                                End If
                            End If
                            pOutNdx = y
                            fnDebug("Make Replace Exit found " & n & " " & y, 5, False)
                            GoTo L1
                        End If
                    End If
                Next y
            End If
            fnDebug("Make Replace Exit NF", 5, False)
            ' Reaching this point means no row matched, and n still holds the original pIt.
            pOutReason = "Not Found"
        End With
L1:
        fnDebug("Make Replace Exit " & n & " " & pOutReason, 5, False)
        WhereAT = "MR, exit "
        Return n
DoErr:
        Ern = Err.Number : Erd = Err.Description : Msg = "Make Replace err=" & Ern & " " & Erd
        ' While MyTesting is set, execution halts and then retries the failing statement instead
        ' of reporting the error.
        If MyTesting Then Stop : Resume
        pOutReason = Msg
        Call DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        Resume L1
    End Function

End Module
