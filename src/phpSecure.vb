''' <summary>
''' Builds and reverses a padded disguise of a key string. makeSecurePhp wraps the key, shuffled by
''' myShuffle, between "__" plus five random characters and seven more random characters.
''' makeInSecurePhp trims that padding, and myUnShuffle reads the key back out of the random filler
''' that randstr supplies.
''' </summary>
Module phpSecure
    Function makeSecurePhp(pKey As String, Optional pAlpha As String = "abcdefghijklmopqurstuvwxyz0123456780ABCDEFGHIJLMNOPQRSTUVWXYZ|-_") As String
        Dim pfx As String = ""
        Dim n As Integer = Len(pKey)
        On Error GoTo L0

        Dim s3 As String = myShuffle(pKey, 3)

        ' For a key of length L the result has 14 + 3L characters, so a three-character key gives
        ' 23.
        pfx = "__" + randstr(5, pAlpha) + s3 + randstr(7, pAlpha)

        echo("ran funrc=" + pfx)
        Return pfx

' With MyTesting set, execution stops and the failing line is retried; otherwise the function ends
' and returns Nothing.
L0:
        Ern = Err.Number
        Erd = Err.Description
        Msg = Ern & " " & Erd
        If MyTesting = True Then
            Stop
            Resume
        End If
    End Function
    Function makeInSecurePhp(pKey As String) As String
        Dim sfunRC As String = ""
        Dim sUnShuf As String = ""
        Dim n As Integer = Len(pKey)
        On Error GoTo L0

        echo("MIS key=pKey<br>")
        ' Skips the seven leading characters ("__" plus five random ones) and drops the seven
        ' trailing ones, leaving the 3L shuffled middle.
        sfunRC = Mid(pKey, 8, Len(pKey) - 14)
        sUnShuf = myUnShuffle(sfunRC, 3)

        echo("MIS funrc=$funRC key=$pKey use=$s<br>")
        Return sUnShuf
L0:
        Ern = Err.Number
        Erd = Err.Description
        Msg = Ern & " " & Erd
        If MyTesting = True Then
            Stop
            Resume
        End If
    End Function
    Private Function myShuffle(pKey As String, pX As Integer) As String
        On Error GoTo L0

        Dim n As Integer
        Dim nLen As Integer = Len(pKey) * pX
        Dim acRet As String = randstr(nLen, "abcdefghijklmopqurstuvwxyz0123456780ABCDEFGHIJLMNOPQRSTUVWXYZ|-_")
        Dim ar(nLen - 1) As String
        Dim inPtr As Integer, outPtr As Integer, outARPtr As Integer
        ' Fills ar(0) to ar(nLen-2) with filler; ar(nLen-1) is written by the placement loop
        ' below.
        For n = 1 To nLen - 1
            ar(n - 1) = Mid(acRet, n, 1)
        Next
        outARPtr = pX - 1
        ' Stepping inPtr down by pX puts the key's characters, last to first, at indexes pX-1,
        ' 2pX-1 and so on; for "abc" with pX 3 this gives ar(2)="c", ar(5)="b", ar(8)="a".
        For inPtr = Len(acRet) To 1 Step -1 * pX
            outPtr = inPtr / pX - 1
            ar(outARPtr) = pKey.Substring(outPtr, 1)
            outARPtr += pX
        Next
        acRet = Join(ar, "")
        Return acRet
L0:
        Ern = Err.Number
        Erd = Err.Description
        Msg = Ern & " " & Erd
        If MyTesting = True Then
            Stop
            Resume
        End If
    End Function
    Function myUnShuffle(pKey As String, pX As Integer) As String
        Dim funRC As String = ""
        Dim n As Integer
        Dim keyLen As Integer = Len(pKey) / pX
        On Error GoTo L1

        Dim ar(Len(pKey) - 1) As String
        Dim inPtr As Integer, outPtr As Integer, outARPtr As Integer
        For n = 0 To pKey.Length - 1
            ar(n) = pKey.Substring(n, 1)
        Next
        echo("my Un shuff key=" + pKey + " Len=" + CStr(Len(pKey)) + " outLen=" + CStr(keyLen) + " pX=" + CStr(pX) + "<br>")
        ' Taking every pX-th character from the end undoes myShuffle's placement: for a
        ' 9-character input, indexes 8, 5 and 2 give the key in its original order.
        For inPtr = Len(pKey) To 1 Step -1 * pX
            Dim acRet As String = pKey.Substring(inPtr - 1, 1)
            ar(outARPtr) = pKey.Substring(inPtr - 1, 1)
            funRC = funRC + ar(outARPtr)
            echo("my Un shuff loop s1=s1 funRC=funRC inPtr=inPtr outPtr=outPtr outARPtr=outARPtr inPtr=inPtr, ar=ar[outARPtr] <br>")
            outARPtr += 1

        Next
        echo("my Un shuff ret=funRC lenfun=" + CStr(Len(funRC)) + "<br>")
L0:
        Return funRC
L1:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "CustCSP Find Err=" & Ern & " " & Erd
        If MyTesting = True Then
            Stop
            Resume
        End If
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate",
                 vbYesNo, 7, False, False, True, False, Nothing)
        ' Returns whatever part of the key was rebuilt before the error.
        Resume L0
    End Function
    Function randstr(pLen As Integer, Optional pAlfa As String = "abcdefghijklmopqurstuvwxyz0123456780ABCDEFGHIJLMNOPQRSTUVWXYZ|-_") As String
        Dim n, nf As Integer
        Dim ch, acRet As String
        ch = "" : acRet = ""
        For n = 1 To pLen
            Randomize()
            ' Rnd returns a value in [0,1), so nf runs from 1 to Len(pAlfa)-1.
            nf = Int((Len(pAlfa) - 1) * Rnd() + 1)
            ch = Mid(pAlfa, nf, 1)
            acRet = acRet + ch
        Next
        randstr = acRet
    End Function
    ''' <summary>
    ''' Discards its text, so every echo call in this module has no effect.
    ''' </summary>
    Private Sub echo(pS As String)
    End Sub
    
End Module
