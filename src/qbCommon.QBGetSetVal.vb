' Reads values out of QuickBooks field objects and writes values into them, all through late
' binding. The getters route through QBGetVal, which reads the text and swaps "?" for the ™
' symbol. The setters route through QBSetVal, which finds the field's maximum length for the
' edition, truncates from the left or the right, can format the value as an amount, and then calls
' setValue. The rate setters try the ORRatePriceLevel path first and fall back to ORRate. Errors
' go into the shared Ern, Erd and Msg and are reported through DoErrorsNoReturn.
Option Strict Off
imports System.Windows.Forms
Imports Microsoft.VisualBasic.Compatibility
Imports System.Runtime.InteropServices
Imports System.Math
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports System.Data.OleDb
Imports Interop.QBFC16
Imports Microsoft.VisualBasic.FileIO
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Reflection

Partial Module qbCommon

    ''' <summary>
    ''' Reads the FullName child through QBGetVal; if the object has no FullName, Resume Next leaves
    ''' pDat as "".
    ''' </summary>
    Public Sub QBGetValFN(pObj As Object, ByRef pDat As Object, Optional ByRef pDoSpec As Object = false)
        pDat = ""
        On Error Resume Next
        If Not IsNothing(pObj) Then QBGetVal(pObj.FullName, pDat, False, pDoSpec)
    End Sub

    Public Sub QBGetValListID(pObj As Object, ByRef pDat As Object)    'Get the data 
        pDat = ""
        If Not IsNothing(pObj) Then    'was data found in this field
            On Error Resume Next
            If Not IsNothing(pObj.ListID) Then
                ' If reading ListID raised an error, pDat stays "" and getvalue is never tried.
                If Not (Err.Number <> 0) Then pDat = pObj.ListID.getvalue
            End If
        End If

    End Sub
    Public Sub QBGetValID(pObj As Object, ByRef pDat As Object)    'Get the data
        pDat = ""
        On Error Resume Next
        ' Passes the ListID object itself, so QBGetVal calls getValue on it.
        If Not IsNothing(pObj) Then QBGetVal(pObj.ListID, pDat) 'was data found in this field
        On Error GoTo 0
    End Sub
    Public Sub QBGetVal(pObj As Object, ByRef pDat As String, Optional ByRef pAsString As Boolean = False, Optional ByRef pDoSpec As Boolean = False, Optional pUCase As Boolean = False) 'Get the data out of a quickbooks type object
        'retrun data as double and as string
        pDat = CStr(0)
        On Error Resume Next    'in case it doesn't have this property or it's blank
        pDat = ""
        If Not IsNothing(pObj) Then           'Obj not blank
            ' Under Resume Next, a failed GetAsString or getValue leaves pDat as "".
            If pAsString Then pDat = pObj.GetAsString Else pDat = pObj.getValue     'was data found in this field
        End If
        ' Runs even when nothing was read; an empty string passes through unchanged.
        pDat = Replace(pDat, "?", "™")       'because QB EU needs to have the TM symbol to show up on the check
        If pUCase Then pDat = UCase(pDat)
    End Sub

    ''' <summary>
    ''' Takes the text for the combo chosen by pCBOEn from GetIfThereEither, hands the updated index
    ''' and combo list back through the ByRef arguments, then writes the text with length checking
    ''' on.
    ''' </summary>
    Public Function QBSetValCBO(pObj As Object, ByRef pCBOEn As Short, Optional ByRef pAmtFormat As Boolean = False, Optional ByRef pBlanksOK As Boolean = False, Optional ByRef pCBOCOL As Object = Nothing) As Boolean 'Set the data either way
        Dim DatS As String = ""
        Dim CBONum As Integer = pCBOEn
        Dim resL As List(Of ComboBox) = CType(pCBOCOL, List(Of ComboBox))


        GetIfThereEither(DatS, CBONum, False, resL, Nothing, False, False, "", 0, True, -4, "", "")

        pCBOCOL = resL : pCBOEn = CBONum
        QBSetValCBO = QBSetVal(pObj, DatS, pAmtFormat, pBlanksOK, False, , True)
    End Function
    ''' <summary>
    ''' Only the error from the ORRatePriceLevel attempt on pObj decides the fallback, because Ern
    ''' is overwritten after each attempt.
    ''' </summary>
    Public Function QBSetValRatePC(pObj As Object, ByRef pDat As Object, Optional ByRef pBlanksOK As Boolean = False, Optional ByRef pAsString As Boolean = False, Optional ByRef pAmtFormat As Boolean = False) As Boolean  'Set the data
        On Error Resume Next
        QBSetValRatePC = True
        V = CObj(InvoiceLineAdd).ORRate.RatePercent   'try setting 
        Ern = Err.Number : Erd = Err.Description 'save the error
        V = InvoiceLineAdd.ORRatePriceLevel.RatePercent   'try setting
        Ern = Err.Number : Erd = Err.Description 'save the error
        QBSetVal(pObj.ORRatePriceLevel.RatePercent, pDat, pAmtFormat, pBlanksOK) 'Importing 3.4.4 to 4.0
        Ern = Err.Number : Erd = Err.Description 'save the error
        On Error GoTo 0
        ' Returns False whenever the ORRate fallback was used, even if that write succeeded.
        If Not (Ern = 0) Then  'try setting an alternative location
            QBSetVal(pObj.ORRate.RatePercent, pDat, pAmtFormat, pBlanksOK) 'Importing 4.0 to 4.0
            QBSetValRatePC = False
        End If

    End Function
    Public Function QBSetValRate(pObj As Object, pDat As Object, Optional ByVal pBlanksOK As Boolean = False, Optional ByVal pAsString As Boolean = False, Optional pAmtFormat As Boolean = False) As Boolean  'Set the data
        On Error GoTo J0
        On Error Resume Next 'try setting an alternative location
        QBSetValRate = True
        ' Any error from this call sits in Err under Resume Next, and a nonzero Ern sends the
        ' value to ORRate instead.
        QBSetVal(pObj.ORRatePriceLevel.Rate, pDat, pAmtFormat, pBlanksOK) 'Importing 4.0 to 4.0
        Ern = Err.Number : Erd = Err.Description 'save the error
        On Error GoTo 0
        If Not (Ern = 0) Then
            QBSetVal(pObj.ORRate.Rate, pDat, pAmtFormat, pBlanksOK) 'Importing 3.4.4 to 4.0
            QBSetValRate = False
        End If
        Exit Function
J0:
        QBSetValRate = False
        Ern = Err.Number : Erd = Err.Description 'save the error
        Msg = "QuickBooks Set Val Rate Err=" & Ern & " " & Erd
        If MyTesting Then Stop : Exit Function : Resume
        Call DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        Exit Function

    End Function
    ''' <summary>
    ''' Returns False for blank data without pBlanksOK, for a missing object, or after an error. It
    ''' returns True after a write, or for blank data allowed by pBlanksOK, which skips setValue.
    ''' pDat is ByRef and comes back truncated but not amount-formatted.
    ''' </summary>
    Public Function QBSetVal(pObj As Object, ByRef pDat As String, Optional ByRef pAmtFormat As Boolean = False, Optional ByRef pBlanksOK As Boolean = False, Optional ByRef pDoSpec As Boolean = False, Optional ByRef pTruncLeft As String = "", Optional pCheckLen As Boolean = True, Optional pAmtFormatStr As string = "0.00", Optional byref pOutReason As string = "") As Boolean  'Set the data
        QBSetVal = False : Dim ML As Integer : Dim TrimLeft As Boolean
        Dim DatOut As String

        'retrun data as double and as string
On Error GoTo J2
        WhereAT = "QuickBooks Start QuickBooks Set Val "
        If (Len(pDat) = 0) And Not pBlanksOK Then GoTo J1
        If IsNothing(pObj) Then WhereAT = "QuickBooks Set Val p Obj is nothing " : fnDebug(WhereAT, 5, False, True, True, False, False, False, 2000000, 0, "") : pOutReason = WhereAT : GoTo J1
        ' A non-empty pTruncLeft overrides the settings checkbox; it means "cut from the left"
        ' only when its upper-case form equals AutoApplyTrue.
        If pTruncLeft <> "" Then TrimLeft = UCase(pTruncLeft) = AutoApplyTrue Else TrimLeft = frmSettingsBase.chkTruncLeft.Checked
        Dim CountryEn As ENQuickBooksEdition = ENQuickBooksEdition.qbstandard

        ' US and any unlisted country keep qbstandard; QBOE wins over any country.
        If DoingQBOE Then
            CountryEn = ENQuickBooksEdition.qbprimaryedition
        ElseIf QBCountry = "US" Then
        ElseIf QBCountry = "CA" Then
            CountryEn = ENQuickBooksEdition.qbcanadaedition
        ElseIf QBCountry = "UK" Then
            CountryEn = ENQuickBooksEdition.qbukedition
        ElseIf (QBCountry = "AU") OrElse (QBCountry = "NZ") OrElse (QBCountry = "SN") Then
            CountryEn = ENQuickBooksEdition.qbaustralianedition
        End If

        On Error Resume Next 'if these haven't been dimensioned
        ' With pCheckLen False, Ern is forced to 222, so the max length still comes from
        ' GetMaxLength below.
        If Not pCheckLen Then Ern = 222 Else ML = pObj.GetMaxLengthByEdition(CountryEn) : Ern = Err.Number : Erd = Err.Description 'QB 2013
        If Not (Ern = 0) Then 'get length by Edition Not Available
            On Error Resume Next
            ML = pObj.GetMaxLength
            Ern = Err.Number : Erd = Err.Description
            ' -3 turns truncation off, because the check below needs ML > 0.
            If Not (Ern = 0) Then ML = -3
        End If


        On Error GoTo 0
        If Len(pDat) > ML AndAlso ML > 0 Then   'truncating
            V = pDat
            ' With ML=5 and "ABCDEFG", left-trim keeps "CDEFG" and otherwise "ABCDE" is kept; Trim
            ' can then shorten the result further.
            If TrimLeft Then pDat = Trim(Right(pDat, ML)) Else pDat = Trim(Left(pDat, ML))

            ' V holds the original value, so the log shows both the old and the new text.
            WriteLog("WARNING" & vbTab & InCntWorkingOn & vbTab & V & vbTab & "Truncating data=" & pDat & " max len=" & ML & " len was=" & Len(V) & " New value=" & pDat, False, False, "", "", "", "", "", "", "added", "")
        End If
        On Error GoTo J2
        If Not IsNothing(pDat) Then
            If Len(pDat) > 0 OrElse Not pBlanksOK Then  'if there is data then put into QB
                DatOut = pDat
                ' Formatting runs after truncation, and only DatOut is formatted. For example, if
                ' ValDecSymFun yields 12.5, DatOut is "12.50" while pDat stays "12.5".
                If pAmtFormat Then DatOut = Format(ValDecSymFun(pDat, ""), pAmtFormatStr)
                pObj.setValue(DatOut)
            End If
        End If
        QBSetVal = True

J1:
        WhereAT = "Set Val exit " & QBSetVal & " Data=" & pDat
        Exit Function
J2:
        Ern = Err.Number : Erd = Err.Description 'save the error
        Msg = "QuickBooks SET VAL Err=" & Err.Number & " " & Err.Description & ", Data=" & pDat
        ' While testing, this breaks into the debugger instead of reporting.
        If MyTesting Then Stop : Resume J1 : Resume
        ' DatOut is still empty if the error came before it was assigned.
        Msg = "There was a problem with the data on row#= " & Row & ", data=" & DatOut & vbNewLine & "It will be ignored " & vbNewLine & Msg
        pOutReason = Msg

        Call DoErrorsNoReturn(Msg, "WARNING" & vbTab & Row & vbTab & TheName & vbTab & Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel, 7, False, False, True, False, Nothing)
        ' A Cancel answer sets the shared bStop flag so callers can stop the whole operation.
        If retB = vbCancel Then bStop = True
        ' QBSetVal was never set True on this path, so the function returns False.
        Resume J1

    End Function

    ''' <summary>
    ''' Adds to the FullName child only when there is data.
    ''' </summary>
    Public Sub QBAddValFN(pObj As Object, ByRef pDat As Object)
        If Not Len(pDat) = 0 Then
            QBAddVal(pObj.FullName, pDat)
        End If
    End Sub
    Public Sub QBAddVal(pObj As Object, ByRef pDat As Object, Optional ByRef pAsString As Object = False)  'Set the data
        ' Empty data is skipped silently without touching the object.
        If Len(pDat) = 0 Then Exit Sub
        On Error GoTo J2
        If CBool(pAsString) Then
            pObj.AddAsString(pDat)
        Else
            pObj.Add(pDat)
        End If
        Exit Sub
J2:
        Ern = Err.Number : Erd = Err.Description 'save the error
        Msg = "QuickBooks Add Val Err=" & Ern & " " & Erd
        ' For the QBOE version error, the offending value is put first in the message.
        If Ern = QBErrQBOENotInVer Then
            Msg = "Invalid Trans string " & pDat & vbNewLine & Msg
        End If

        Call DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)

    End Sub

    Public RatePercent As Object
End Module
