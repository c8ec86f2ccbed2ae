' Keeps a family of parallel module-level item arrays large enough for an item index, and closes
' then reopens a QuickBooks company file. CheckItemXBounds either builds the arrays fresh at an
' initial size or grows them while keeping their contents, so callers can write at the current
' index safely. DoCloseThenOpenQB chains QBClose and QBOpen and records the outcome in the shared
' company-file name and the status label.
Imports System.Data.OleDb
Imports Interop.QBFC16

Partial Module qbCommon

    ''' <summary>
    ''' Returns True once the arrays are sized. On an error that is not retried, it returns False
    ''' after the error dialog.
    ''' </summary>
    Public Function CheckItemXBounds(Optional ByRef pNew As Boolean = False,
         Optional ByRef pInitVal As Integer = 2000,
         Optional ByRef pIncrVal As Integer = 1000,
         Optional ByRef pVal As Integer = -33) As Boolean
        On Error GoTo ErrHandler
        Dim lndx As Integer
        Dim luBound As Integer

        ' The target index defaults to the shared ItemXndx. Only a pVal above zero replaces it, so
        ' the default of -33 and a pVal of 0 both leave ItemXndx in use.
        lndx = ItemXndx
        If pVal > -1 Then
            If pVal <> 0 Then
                lndx = pVal
            End If
        End If

        ' A new start also resets the shared index to 0, so filling begins again at the first
        ' slot.
        If pNew OrElse ItemXNameAR Is Nothing Then ItemXndx = 0
        If pNew OrElse ItemXNameAR Is Nothing Then
            ' Plain ReDim discards old contents. With the default bound of 2000, each array holds
            ' indices 0 to 2000.
            luBound = pInitVal
            ReDim CustomFldNames4ItemsCboAR(20)
            ReDim CustomFldValues4ItemsCboAR(20)
            ReDim ItemXNameAR(luBound)
            ReDim ItemXFNAR(luBound)
            ReDim ItemXListIDAR(luBound)
            ReDim ItemXEditSequenceAR(luBound)
            ReDim ItemXTypeStrAR(luBound)
            ReDim ItemXDescAR(luBound)
            ReDim ItemXDescPurchAR(luBound)
            ReDim ItemXTypeAR(luBound)
            ReDim ItemXPrefVendorAR(luBound)
            ReDim ItemXSalesAndPurchaseAR(luBound)
            ReDim ItemXPriceAR(luBound)
            ReDim ItemXCostAR(luBound)
            ReDim ItemXIsDupAR(luBound)
            ReDim ItemXConfirmedAR(luBound)
            ReDim ItemXConfirmedRecentAR(luBound)
            ReDim ItemXTaxCodeAR(luBound)
            ReDim ItemXUOMSetNameAR(luBound)
            ReDim ItemXMPNAR(luBound)
            ' The custom-field arrays keep a first dimension of 0 to 20 and vary only the last
            ' one. ReDim Preserve can only change the last dimension, so this layout is what lets
            ' them grow later.
            ReDim ItemXCustomFldNamesAR(20, luBound)
            ReDim ItemXCustomFldValuesAR(20, luBound)
            ReDim ItemXPrefVendorAR(luBound)
            ReDim ItemXAccntIncomeAR(luBound)
            ReDim ItemXAccntCOGSExpAR(luBound)
            ReDim ItemXAccntAssetAR(luBound)
        Else
            ' Only ItemXNameAR is checked, so all the parallel arrays must share its bound. Growth
            ' starts at the last slot, not past it. For example, with a bound of 2000 and an index
            ' of 2000, the new bound is 3000.
            If lndx >= UBound(ItemXNameAR) Then
                luBound = lndx + pIncrVal
                ReDim Preserve CustomFldNames4ItemsCboAR(20)
                ReDim Preserve CustomFldValues4ItemsCboAR(20)
                ReDim Preserve ItemXNameAR(luBound)
                ReDim Preserve ItemXFNAR(luBound)
                ReDim Preserve ItemXListIDAR(luBound)
                ReDim Preserve ItemXEditSequenceAR(luBound)
                ReDim Preserve ItemXTypeStrAR(luBound)
                ReDim Preserve ItemXDescAR(luBound)
                ReDim Preserve ItemXDescPurchAR(luBound)
                ReDim Preserve ItemXTypeAR(luBound)
                ReDim Preserve ItemXPrefVendorAR(luBound)
                ReDim Preserve ItemXSalesAndPurchaseAR(luBound)
                ReDim Preserve ItemXPriceAR(luBound)
                ReDim Preserve ItemXCostAR(luBound)
                ReDim Preserve ItemXIsDupAR(luBound)
                ReDim Preserve ItemXConfirmedAR(luBound)
                ReDim Preserve ItemXConfirmedRecentAR(luBound)
                ReDim Preserve ItemXTaxCodeAR(luBound)
                ReDim Preserve ItemXUOMSetNameAR(luBound)
                ReDim Preserve ItemXMPNAR(luBound)
                ReDim Preserve ItemXCustomFldNamesAR(20, luBound)
                ReDim Preserve ItemXCustomFldValuesAR(20, luBound)
                ReDim Preserve ItemXPrefVendorAR(luBound)
                ReDim Preserve ItemXAccntIncomeAR(luBound)
                ReDim Preserve ItemXAccntCOGSExpAR(luBound)
                ReDim Preserve ItemXAccntAssetAR(luBound)
            End If
        End If

        Return True
ErrHandler:
        Ern = Err.Number
        Erd = Err.Description
        ' can't delete these lines Used for Debug
        Msg = "Check Item X Bounds Err=" & Ern & " " & Erd
        If MyTesting Then
            ' When testing, Stop breaks into the debugger and Resume retries the failing
            ' statement.
            Stop
            Resume
        End If
        ' can't delete these lines
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate",
                         MsgBoxStyle.YesNo, vbNo, False, False, True, False, Nothing)
    End Function


    ''' <summary>
    ''' Returns True only when the close succeeds and the open succeeds. pOutReason carries any
    ''' failure text back to the caller.
    ''' </summary>
    Public Function DoCloseThenOpenQB(ByVal pFFn As String, Optional ByRef pOutReason As String = "") As Boolean
        pOutReason = ""
        Dim Reason As String = ""
        Dim lRetVal As Boolean
        If QBClose(Reason) Then
            ' An empty path skips the existence check and is passed straight to QBOpen.
            If pFFn <> "" AndAlso Not My.Computer.FileSystem.FileExists(pFFn) Then
                pOutReason = "QuickBooks company file not found " & pFFn
                DoErrorsNoReturn(pOutReason, "ERROR" & vbTab & vbTab & vbTab & pOutReason, "YES to continue, NO to terminate",
                         MsgBoxStyle.YesNo, vbNo, False, False, True, False, Nothing)
            Else
                ' The shared company-file name is set before opening, so it holds the path even if
                ' the open fails.
                QBCompFile = pFFn
                lRetVal = QBOpen("", ENOpenMode.omDontCare, pFFn, False, pOutReason)
                If Not lRetVal Then lblMsgCurr.Text = pOutReason
            End If
        End If

        ' The log line is written on every path, including when QBClose fails and lRetVal stays
        ' False.
        fnDebug("Do Open Close QB Exit " & lRetVal & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
        Return lRetVal
    End Function

End Module
