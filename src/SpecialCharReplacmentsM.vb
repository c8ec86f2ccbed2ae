''' <summary>
''' Converts text between XML/HTML character entities and the characters they stand for, and
''' flattens accented or high characters to plain ASCII. A shared pair table is built by
''' SpecCharHouseKeeping on the first SpecCharConvert or MakeCleanXML call, while SpecCharNdx is
''' still 0. It holds each entity at an even index and its character at the next odd one. Both
''' converters walk that table in opposite orders: mode "A" turns entities into characters and mode
''' "X" turns characters into entities. SpecCharConvert can first decode numeric references with
''' ReplaceHexCtls, and both converters can flatten accents through ReplaceSpecChars, which also
''' applies the pairs in ReplaceCharsAR.
''' </summary>
Module SpecialCharReplacmentsM
    ''' <summary>
    ''' Holds 0 until the table is built, then the last index of SpecCharRepAR (15 for eight pairs);
    ''' a negative value makes both converters skip building, and their table loops then make no
    ''' passes.
    ''' </summary>
    Public SpecCharNdx As Short
    Public SpecCharRepAR() As String
    ''' <summary>
    ''' Find/replace pairs, with the find text at an even index and its replacement after it;
    ''' ReplaceSpecChars uses them only when the array is allocated and its upper bound is above 0.
    ''' </summary>
    Public ReplaceCharsAR() As String

    Public Function CleanURL(pURL As String) As String
        ' Only "+" is encoded, so a plus sign survives form-style URL decoding, which would
        ' otherwise read it as a space.
        CleanURL = Replace(pURL, "+", "%2B")

    End Function


    Public Sub SpecCharHouseKeeping()
        'Declare internal Vars
        Dim l As Short

        SpecCharNdx = 0
        Const sp = 100
        ' Allocates 101 slots so pairs can be added without counting them; the ReDim Preserve at
        ' the end trims the array to the used length.
        ReDim SpecCharRepAR(SpecCharNdx + sp)

        l = 0
        SpecCharRepAR(l) = "&amp;" : SpecCharRepAR(l + 1) = "&" : l += 2
        SpecCharRepAR(l) = "&reg;" : SpecCharRepAR(l + 1) = "®" : l += 2
        SpecCharRepAR(l) = "&copy;" : SpecCharRepAR(l + 1) = "© " : l += 2
        SpecCharRepAR(l) = "&acute;" : SpecCharRepAR(l + 1) = "´" : l += 2
        SpecCharRepAR(l) = "&lt;" : SpecCharRepAR(l + 1) = "<" : l += 2
        SpecCharRepAR(l) = "&gt;" : SpecCharRepAR(l + 1) = ">" : l += 2
        SpecCharRepAR(l) = "&quot;" : SpecCharRepAR(l + 1) = """" : l += 2
        SpecCharRepAR(l) = "&#8482;" : SpecCharRepAR(l + 1) = "™" : l += 2


        ' l now equals the number of filled slots (16 for eight pairs); subtracting one gives the
        ' last index, which both converters use as the table bound.
        l = l - 1 : SpecCharNdx = l : ReDim Preserve SpecCharRepAR(l)

    End Sub

    Public Function SpecCharConvert(ByRef pS As String, ByRef pConverTo As String,
                                 Optional ByRef pConvertASCIAcc As Boolean = False,
                                 Optional ByRef pConvertQ2 As String = "™",
                                 Optional pHexRemove As Boolean = False,
                                 Optional pRemoveOver127 As Boolean = False, Optional pRemoveOver127Char As String = "_") As String

        Dim i As Integer
        Dim rtn, a, f As String, tf As Boolean
        Dim o As String, t1 As Boolean, t2 As Boolean, t3 As Boolean


        rtn = pS

        ' Numeric references are decoded before the entity table runs, so in mode "A" "&#38;lt;"
        ' becomes "&lt;" and then "<".
        If pHexRemove Then rtn = ReplaceHexCtls(rtn)

        ' Builds the table on first use only; after building, SpecCharNdx is 15, so later calls
        ' skip this.
        If SpecCharNdx <= 0 Then
            If SpecCharNdx = 0 Then
                SpecCharHouseKeeping()
                If SpecCharNdx < 0 Then
                    SpecCharNdx = -3
                End If
            End If
        End If
        If pConverTo = "A" Then
            If pConvertASCIAcc Then
                tf = False
                o = "!"
                t1 = True
                t2 = True
                t3 = False
                ' With pDoAmps on and pToXML off, "&amp;" is collapsed to "&" and "®" becomes "TM
                ' " before the table runs, so "&amp;lt;" ends up as "<".
                rtn = ReplaceSpecChars(rtn,
                                    tf,
                                    o,
                                    t1,
                                    t2,
                                    t3)
            End If
            ' Walks the pairs from last to first so "&amp;" is replaced last; without the accent
            ' pass "&amp;lt;" becomes "&lt;", not "<", which keeps one level of escaping.
            For i = SpecCharNdx - 1 To 0 Step -2
                rtn = Replace(rtn, SpecCharRepAR(i), SpecCharRepAR(i + 1))
            Next

            ' Every "?" is replaced, including ones already present in the text, whenever
            ' pConvertQ2 is not empty; passing "" keeps them.
            If pConvertQ2 <> "" Then
                'convert no mans ques for superscript 2
                rtn = Replace(rtn, "?", pConvertQ2)
            End If

            If pRemoveOver127 = True Then
                For i = 1 To Len(rtn)
                    ' Asc returns the code in the current ANSI code page; a character that maps
                    ' above 127 there is overwritten in place by the first character of
                    ' pRemoveOver127Char, so the length is unchanged.
                    L = Asc(Mid(rtn, i, 1))
                    If L > 127 Then
                        Mid(rtn, i, 1) = pRemoveOver127Char
                    End If
                Next
            End If
        ElseIf pConverTo = "X" Then
            ' Walks the pairs from first to last so "&" becomes "&amp;" before the other entities
            ' are inserted; with "&" last, "<" would end as "&amp;lt;".
            For i = 0 To SpecCharNdx Step 2
                rtn = Replace(rtn, SpecCharRepAR(i + 1), SpecCharRepAR(i))
            Next
        End If
        SpecCharConvert = rtn

    End Function
    ''' <summary>
    ''' Performs the same entity conversion as SpecCharConvert, but without hex decoding, the
    ''' over-127 pass or the optional removal of numeric references.
    ''' </summary>
    Public Function MakeCleanXML(ByRef pS As String, ByRef pConverTo As String,
                                Optional ByRef pConvertASCIAcc As Boolean = False,
                                Optional ByRef pConvertQ2 As Object = "™") As String


        Dim i As Short
        Dim rtn, a, s As String, c As Char
        rtn = pS
        MakeCleanXML = pS

        a = pS

        If SpecCharNdx <= 0 Then
            If SpecCharNdx = 0 Then
                SpecCharHouseKeeping()
                If SpecCharNdx < 0 Then
                    SpecCharNdx = -3
                End If
            End If
        End If
        If pConverTo = "A" Then
            'convert to ascii, 
            If pConvertASCIAcc Then
                Dim t1, t2 As Boolean, o As String
                o = "!"
                t1 = True : t2 = True
                ' Makes the same accent, "&amp;" and "®" replacements as in SpecCharConvert before
                ' the table runs.
                rtn = ReplaceSpecChars(rtn, False, o, True, True)
            End If


            For i = SpecCharNdx - 1 To 0 Step -2
                rtn = Replace(rtn, SpecCharRepAR(i), SpecCharRepAR(i + 1))
            Next
            'convert no mans ques for superscript 2

            If pConvertQ2 <> "" Then rtn = Replace(rtn, "?", pConvertQ2)
        ElseIf pConverTo = "X" Then
            For i = 0 To SpecCharNdx Step 2
                rtn = Replace(rtn, SpecCharRepAR(i + 1), SpecCharRepAR(i))
            Next
        Else
            ' Any mode other than "A" or "X" reaches the logging block, which writes the message
            ' to fnDebug twice (the second time followed by the text) and returns pS unchanged.
            GoTo Err
        End If

        MakeCleanXML = rtn
        Exit Function
Err:
        Ern = Err().Number
        Erd = Err().Description
        Msg = "Make Clean XML Err=" & Ern & " " & Erd
        fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
        If MyTesting Then
            Stop : Resume
        End If
        s = Msg & vbCrLf & rtn
        fnDebug(s, 5, False, True, True, False, False, False, 2000000, 0, "")
        MakeCleanXML = pS

    End Function
    ''' <summary>
    ''' Decodes decimal "&amp;#NNN;" and hex "&amp;#xHH;" references whose value is at most 255 into
    ''' the character Chr gives for that code, replacing at most one reference per pass.
    ''' </summary>
    Public Function ReplaceHexCtls(pS) As String

        Dim i, j As Integer, n As Integer, N1 As Integer, N2 As Integer
        Dim tstr, bstr, [cstr], b As String
        Dim ws As Integer, ls, p2 As Short, tHex As Integer

On Error GoTo Err
        Dim LCA As Short = AscW("a"), DIGITA As Short = AscW("0") 'Hex digits

        tstr = "123&#39;"
        tstr = "123&#x4b;456" & tstr & "9876"


        ReplaceHexCtls = pS

        If pS = "" Then Exit Function

        ' p2 is the prefix length (2 for "&#", 3 with "x"), so Left can cut the text just before
        ' the "&".
        p2 = Len("&#")
        tstr = pS
        bstr = tstr
        i = 1
        ' The digit count must be below ls; it starts at 4 (up to three decimal digits) and is not
        ' reset between passes, so each hex reference met raises it by one.
        ls = 4
        Dim HexDig As Integer

        'hex digit
        Dim bln, lnx As Boolean, jt As Short = 0
        lnx = False
        ' i is 0 only when no "&#" remains; jt limits the loop to six passes.
        Do While i <> 0 AndAlso jt <= 5
            jt += 1
            HexDig = 0
            p2 = Len("&#")
            ws = 0
            lnx = False
            ' The search always restarts at the beginning, so a reference that is not replaced (no
            ' ";" or too many digits) is found again on every remaining pass, and later references
            ' stay as they are.
            i = InStr(bstr, "&#")
            If i > 0 Then
                i = i + Len("&#")
                'should be a hex
                j = InStr(i, bstr, ";")
                If j > 0 Then
                    n = j - i

                    If Mid(bstr, i, 1) = "x" Then
                        ls += 1 : lnx = True
                        i = i + 1
                        n = n - 1 : p2 += 1
                    End If
                    If n < ls Then

                        j += 1

                        ' Example: "A&#65;" gives i=4, j=6, n=2, tstr="65", and the result is
                        ' "AA".
                        tstr = Mid(bstr, i, n)

                        If lnx Then

                            tstr = LCase(tstr)
                            For N1 = Len(tstr) To 1 Step -1

                                [cstr] = Mid(tstr, N1, 1)
                                bln = False
                                ' Weights each digit by its place from the right end: for "4b",
                                ' "b" gives 11 and "4" gives 4*16=64, a total of 75, so "&#x4b;"
                                ' becomes "K".
                                tHex = 16 ^ (Len(tstr) - N1)
                                'alpha?
                                If [cstr] >= "0" AndAlso [cstr] <= "9" Then
                                    N2 = Asc([cstr]) - DIGITA
                                    ws = N2 * tHex 'https://www.binaryhexconverter.com/hex-to-decimal-converter
                                    HexDig += ws
                                Else
                                    N2 = Asc([cstr]) - LCA
                                    ws = (N2 + 10) * tHex 'https://www.binaryhexconverter.com/hex-to-decimal-converter
                                    HexDig += ws
                                End If
                            Next
                            ' A value above 255 ends the loop; references already replaced stay
                            ' replaced and the rest are kept.
                            If HexDig > 255 Then
                                'error?
                                Exit Do
                            End If
                            b = Chr(HexDig)
                        Else
                            ' A value above 255 stops replacement as for hex. Non-numeric digits
                            ' raise an error, and the handler then returns the original pS,
                            ' discarding earlier passes.
                            If Val(tstr) > 255 Then Exit Do
                            b = Chr(CInt(tstr))
                        End If
                        ' Left keeps the i-p2-1 characters before "&", and Mid from j drops
                        ' everything up to and including ";".
                        bstr = Left(bstr, i - p2 - 1) & b & Mid(bstr, j)

                    End If
                End If
                i = 1
            End If
        Loop
        ReplaceHexCtls = bstr
        Exit Function

Err:
        Ern = Err().Number
        Erd = Err().Description
        Msg = "Replace Hex Ctls Err=" & Ern & " Hex(" & Hex(Ern) & ") " & Erd
        If MyTesting Then
            Stop : Resume
        End If
        fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
        ' Any runtime error returns the input unchanged and discards the passes already made.
        ReplaceHexCtls = pS
    End Function

    ''' <summary>
    ''' Applies its steps in a fixed order: named code points, then optionally every code from 129
    ''' to 255, then the ReplaceCharsAR pairs, then ampersand handling.
    ''' </summary>
    Public Function ReplaceSpecChars(ByRef pS As String, Optional ByRef pAll As Boolean = False,
                                     Optional ByRef pRepChar As String = "!",
                                     Optional ByRef pDoAmps As Boolean = True,
                                     Optional ByRef pDoEach As Boolean = True,
                                     Optional ByRef pToXML As Boolean = False) As String
        Dim i As Integer
        Dim rtn As String = pS, a As String

        On Error GoTo Err
        ReplaceSpecChars = pS

        a = pS

        If pS = "" Then Exit Function

        rtn = pS
        If pDoEach Then
            ' Chr maps these codes through the current ANSI code page; each match becomes a space,
            ' a spelled-out fraction or an unaccented letter.
            rtn = Replace(rtn, Chr(186), " ")
            rtn = Replace(rtn, Chr(160), " ")
            rtn = Replace(rtn, Chr(188), " 1/4 ")
            rtn = Replace(rtn, Chr(189), " 1/2 ")
            rtn = Replace(rtn, Chr(190), " 3/4 ")
            rtn = Replace(rtn, Chr(193), "A")
            rtn = Replace(rtn, Chr(209), "N")
            rtn = Replace(rtn, Chr(211), "o")
            rtn = Replace(rtn, Chr(223), " ")
            rtn = Replace(rtn, Chr(228), "a")
            rtn = Replace(rtn, Chr(229), "a")
            rtn = Replace(rtn, Chr(232), "e")
            rtn = Replace(rtn, Chr(233), "e")
            rtn = Replace(rtn, Chr(237), "i")
            rtn = Replace(rtn, Chr(241), "n")
            rtn = Replace(rtn, Chr(252), "u")
        End If
        If pAll Then
            ' Runs after the named replacements so those keep their specific substitute; whatever
            ' remains in 129 to 255 becomes pRepChar.
            For i = 129 To 255

                rtn = Replace(rtn, Chr(i), pRepChar)

            Next
        End If
        i = -9
        ' UBound fails on an unallocated array; the error is caught into Ern instead of reaching
        ' the handler, and the pair loop is then skipped.
        On Error Resume Next
        i = UBound(ReplaceCharsAR)

        Ern = Err().Number
        Erd = Err().Description
        On Error GoTo Err

        If Ern = 0 AndAlso i > 0 Then
            For i = 0 To UBound(ReplaceCharsAR) Step 2
                ' Ignores an unpaired last element.
                If i + 1 > UBound(ReplaceCharsAR) Then Exit For
                rtn = Replace(rtn, ReplaceCharsAR(i), ReplaceCharsAR(i + 1))

            Next
        End If
        If pDoAmps Then
            If pToXML Then
                ' In XML mode every "&" is escaped, including those of existing entities, so
                ' "&amp;" becomes "&amp;amp;"; the other branch collapses "&amp;" to "&", and both
                ' branches turn "®" into "TM ".
                rtn = Replace(Replace(rtn, "&", "&amp;"), "®", "TM ")
            Else
                rtn = Replace(Replace(rtn, "&amp;", "&"), "®", "TM ")
            End If
        End If
        ReplaceSpecChars = rtn
ExitHere:
        Exit Function
Err:
        Ern = Err().Number
        Erd = Err().Description
        Msg = "Collection Replace Err=" & Ern & " " & Erd
        If MyTesting Then
            Stop : Resume
        End If
        fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
        ' Returns the value set at the start, which is pS.
        Resume ExitHere

    End Function

End Module
