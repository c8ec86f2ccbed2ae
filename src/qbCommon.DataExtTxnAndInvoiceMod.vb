' Builds and sends QuickBooks requests through the QBFC16 request sets: data extension values on a
' transaction or a transaction line, and edits to an existing invoice. Each data-extension
' function clears RequestMsgSetDE, builds one add or mod request, sends it with qbDoRequest and
' can fall back once to the opposite operation. The fallback always passes False for the other
' function's own fallback flag, so add and mod never call each other in a loop. InvoiceModSub
' keeps its request in the module-level InvoiceMod, so a caller can build it without sending and
' then add lines with AppendLine before sending. Each data-extension function saves the
' module-level Response on entry and puts it back on its normal exit paths.
Imports Microsoft.VisualBasic.Compatibility

Partial Module qbCommon



    ''' <summary>
    ''' Takes untyped arguments and returns False as soon as pData is empty. Otherwise it returns
    ''' True only when the add succeeds, or when the add fails and the optional mod fallback
    ''' succeeds. When retB is 2 after the request, it returns False at once and leaves Response as
    ''' the request left it.
    ''' </summary>
    Function DataExtAddSub(ByVal pField As Object, ByRef pData As Object, ByRef pTxnID As Object,
                           Optional ByRef pLineTxnID As Object = "", Optional ByRef pTxnType As Object = Interop.QBFC16.ENTxnDataExtType.dxtyInvoice,
                           Optional ByRef pOwner As Object = "0", Optional ByRef pDoModIfFails As Boolean = False) As Object
        Dim rR As Interop.QBFC16.IResponse, rDone As Boolean
        rR = Response
        If Len(pData) = 0 Then
            DataExtAddSub = False
            Exit Function
        End If
        ' The QuickBooks session must be open before requests are appended to or sent through the
        ' shared request set.
        QBOpen("", Interop.QBFC16.ENOpenMode.omDontCare, "", False, "")

        ' Clearing removes any request left over from an earlier call, so only this add is sent.
        RequestMsgSetDE.ClearRequests()
        Dim DataExtAdd As Interop.QBFC16.IDataExtAdd
        DataExtAdd = RequestMsgSetDE.AppendDataExtAddRq
        DataExtAdd.OwnerID.SetValue(pOwner) ' Owner of data ext, 0 = app defined
        DataExtAdd.DataExtName.SetValue(pField) ' Name of data ext
        DataExtAdd.ORListTxnWithMacro.TxnDataExtWithMacro.TxnID.SetValue(pTxnID)
        DataExtAdd.ORListTxnWithMacro.TxnDataExtWithMacro.TxnDataExtType.SetValue(pTxnType)
        QBSetVal(DataExtAdd.ORListTxnWithMacro.TxnDataExtWithMacro.TxnLineID, pLineTxnID, False, False, False, "", True, CurrencyPurchaseFormat, "")
        ' Values longer than DataExtMaxLen are cut down to that length rather than rejected.
        DataExtAdd.DataExtValue.SetValue(Left(pData, DataExtMaxLen))
        If qbDoRequest("Data Ext Add", False, RequestMsgSetDE, ResponseMsgSetD, True, True, Nothing, False, Nothing, Nothing, Nothing, False, "", "") Then
            If retB = 2 Then
                DataExtAddSub = False
                Exit Function
            End If
            rDone = True
        Else
            ' The mod is not tried when retB is 2. Passing False as its last argument stops the
            ' mod from calling an add again.
            If pDoModIfFails And retB <> 2 Then
                rDone = DataExtModTxnSub(pField, pData, pTxnID, pLineTxnID, pTxnType, pOwner, False)
            End If
        End If
        Response = rR
        DataExtAddSub = rDone
    End Function

    ''' <summary>
    ''' Returns True when the add succeeds, or when it fails and the mod fallback succeeds. If pData
    ''' is empty, it returns False with pOutReason set to "No Data". Any failure or non-blank reason
    ''' is written to the debug log on the way out.
    ''' </summary>
    Function DataExtAddTxnSub(ByVal pField As String, ByVal pData As String, ByVal pTxnID As String,
                              Optional ByVal pLineTxnID As String = "", Optional ByVal pTxnType As Interop.QBFC16.ENTxnDataExtType = Interop.QBFC16.ENTxnDataExtType.dxtyInvoice,
                              Optional ByVal pOwner As String = "0", Optional ByVal pDoModIfFails As Boolean = False,
                              Optional ByRef pOutReason As String = "") As Boolean ' If add fails because it already exists then do mod
        Dim rR As Interop.QBFC16.IResponse
        Dim DataExtAdd As Interop.QBFC16.IDataExtAdd
        Dim pDataExtAdd As Boolean
        rR = Response
        If Len(pData) = 0 Then
            pOutReason = "No Data"
            GoTo DataExtAddDone
        End If
        QBOpen("", Interop.QBFC16.ENOpenMode.omDontCare, "", False, "")
        RequestMsgSetDE.ClearRequests()
        DataExtAdd = RequestMsgSetDE.AppendDataExtAddRq
        DataExtAdd.OwnerID.SetValue(pOwner) ' Owner of data ext, 0 = app defined
        DataExtAdd.DataExtName.SetValue(pField) ' Name of data ext
        DataExtAdd.ORListTxnWithMacro.TxnDataExtWithMacro.TxnID.SetValue(pTxnID)
        DataExtAdd.ORListTxnWithMacro.TxnDataExtWithMacro.TxnDataExtType.SetValue(pTxnType)
        ' The error handler is switched on only inside this branch. Without a line ID, errors
        ' raised in this function go to the caller.
        If Len(pLineTxnID) > 0 Then
            On Error GoTo DataExtAddError
            DataExtAdd.ORListTxnWithMacro.TxnDataExtWithMacro.TxnLineID.SetValue(pLineTxnID)
            On Error GoTo DataExtAddError
        End If
        DataExtAdd.DataExtValue.SetValue(Left(pData, DataExtMaxLen))
        pDataExtAdd = False
        ' qbDoRequest gets True as its sixth argument only when no mod fallback will follow the
        ' add.
        If pDoModIfFails = False Then pDataExtAdd = True
        If Not qbDoRequest("Data Ext Add", False, RequestMsgSetDE, ResponseMsgSetD, False, pDataExtAdd, Nothing, False, Nothing, Nothing, Nothing, False, "", pOutReason) Then
            ' Exits with False and skips both the Response restore and the exit log.
            If retB = 2 Then Exit Function
            If pDoModIfFails Then
                If DataExtModTxnSub(pField, pData, pTxnID, pLineTxnID, pTxnType, pOwner, False, pOutReason) Then
                    DataExtAddTxnSub = True
                Else
                    DataExtAddTxnSub = False
                End If
                GoTo DataExtAddDone
            End If
            GoTo DataExtAddDone
        End If
        DataExtAddTxnSub = True
DataExtAddDone:
        Response = rR

        ' The log entry is written on failure, and also on success whenever pOutReason is not
        ' blank, such as a reason left by the mod fallback.
        If DataExtAddTxnSub = False Or pOutReason <> "" Then fnDebug("Data Ext Add Txn Sub Exit " & DataExtAddTxnSub & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function

DataExtAddError:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Data Ext Add Txn Sub err " & Ern & " " & Erd
        fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")

        ' A feature that the connected country edition lacks makes the function return False
        ' quietly after logging, without a dialog.
        If Ern = qbErrNotInVer Then ' Doing a feature that is not in version Canada or US
            DataExtAddTxnSub = False
            Resume DataExtAddDone
        End If
        pOutReason = Msg
        ' The user sees a Yes/No dialog. The result stays False because it is set to True only
        ' after a request succeeds.
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        Resume DataExtAddDone
    End Function
    ''' <summary>
    ''' Mirrors DataExtAddTxnSub but sends a mod request and can fall back to an add. Passing False
    ''' for the add's own fallback flag limits the sequence to one mod followed by at most one add.
    ''' </summary>
    Function DataExtModTxnSub(ByVal pField As String, ByVal pData As String, ByVal pTxnID As String,
                              Optional ByVal pLineTxnID As String = "", Optional ByVal pTxnType As Interop.QBFC16.ENTxnDataExtType = Interop.QBFC16.ENTxnDataExtType.dxtyInvoice,
                              Optional ByVal pOwner As String = "0", Optional ByVal pDoAddIfFails As Boolean = False,
                              Optional ByRef pOutReason As String = "") As Boolean
        Dim rR As Interop.QBFC16.IResponse
        Dim DataExtMod As Interop.QBFC16.IDataExtMod
        rR = Response
        If Len(pData) = 0 Then
            pOutReason = "No Data"
            GoTo DataExtModDone
        End If
        QBOpen("", Interop.QBFC16.ENOpenMode.omDontCare, "", False, "")
        RequestMsgSetDE.ClearRequests()
        DataExtMod = RequestMsgSetDE.AppendDataExtModRq
        DataExtMod.OwnerID.SetValue(pOwner) ' Owner of data ext, 0 = app defined
        DataExtMod.DataExtName.SetValue(pField) ' Name of data ext
        DataExtMod.ORListTxn.TxnDataExt.TxnID.SetValue(pTxnID)
        DataExtMod.ORListTxn.TxnDataExt.TxnDataExtType.SetValue(pTxnType)
        If Len(pLineTxnID) > 0 Then
            On Error GoTo DataExtModError
            ' Unlike the add, the line ID is written through QBSetVal here.
            QBSetVal(DataExtMod.ORListTxn.TxnDataExt.TxnLineID, pLineTxnID, False, False, False, "", True, CurrencyPurchaseFormat, "")
            On Error GoTo DataExtModError
        End If
        DataExtMod.DataExtValue.SetValue(Left(pData, DataExtMaxLen))
        If Not qbDoRequest("Data Ext Mod", False, RequestMsgSetDE, ResponseMsgSetDE, False, False, Nothing, False, Nothing, Nothing, Nothing, False, "", pOutReason) Then
            If retB = 2 Then Exit Function
            If pDoAddIfFails Then
                If DataExtAddTxnSub(pField, pData, pTxnID, pLineTxnID, pTxnType, pOwner, False, pOutReason) Then
                    DataExtModTxnSub = True
                Else
                    ' If retB is 2 after the fallback add, the function exits at once and skips
                    ' the Response restore and the exit log.
                    If retB = 2 Then Exit Function
                    DataExtModTxnSub = False
                End If
                GoTo DataExtModDone
            End If
            GoTo DataExtModDone
        End If
        DataExtModTxnSub = True
DataExtModDone:
        Response = rR

        If DataExtModTxnSub = False Or pOutReason <> "" Then fnDebug("Data Ext Mod Txn Sub Exit " & DataExtModTxnSub & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function

DataExtModError:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Data Ext Mod Txn Sub err " & Ern & " " & Erd
        fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")

        If Ern = qbErrNotInVer Then ' Doing a feature that is not in version Canada or US
            DataExtModTxnSub = False
            Resume DataExtModDone
        End If
        pOutReason = Msg
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        Resume DataExtModDone
    End Function


    ''' <summary>
    ''' Returns False when pTxnID or pEditSeq is blank, with pOutReason set to "Blanks ". With
    ''' pDoNow False, it returns True without sending and leaves the request built in RequestMsgSet.
    ''' With pClear False, it changes the InvoiceMod left by an earlier call instead of starting a
    ''' new one, so that call must have created it.
    ''' </summary>
    Public Function InvoiceModSub(ByVal pTxnID As String, ByRef pEditSeq As String,
                                  Optional ByRef pShipVia As String = "",
                                  Optional ByRef pPending As String = "", Optional ByVal pSetCredit As Boolean = False,
                                  Optional ByVal pCreditAmt As Double = 0, Optional ByVal pCreditTxnID As String = "",
                                  Optional ByVal pClear As Boolean = True, Optional ByVal pDoNow As Boolean = True,
                                  Optional ByVal pJustDo As Boolean = False, Optional ByVal pSetCreditOverride As Boolean = False,
                                  Optional ByRef pOutReason As String = "") As Boolean
        On Error GoTo InvoiceModSubErr

        fnDebug("Invoice Mod Sub " & pTxnID & " " & pSetCredit & " now=" & pDoNow & " clear=" & pClear, 5, False, True, True, False, False, False, 2000000, 0, "")
        QBOpen("", Interop.QBFC16.ENOpenMode.omDontCare, "", False, "")
        If pTxnID = "" Or pEditSeq = "" Then
            pOutReason = "Blanks "

            GoTo InvoiceModSubDone
        End If

        If pClear Then
            RequestMsgSet.ClearRequests()
            InvoiceMod = RequestMsgSet.AppendInvoiceModRq
        End If
        ' TxnID and EditSequence are set on every call, so a reused InvoiceMod takes the latest
        ' values.
        InvoiceMod.TxnID.SetValue(pTxnID) ' Txn ID is needed to mod any txn
        InvoiceMod.EditSequence.SetValue(pEditSeq)
        If pSetCredit And pCreditTxnID <> "" Then
            SetCredit = InvoiceMod.SetCreditList.Append
            ' The amount is rounded to two decimals before it is applied, for example 10.006
            ' becomes 10.01.
            SetCredit.AppliedAmount.SetValue(Math.Round(pCreditAmt, 2))
            SetCredit.CreditTxnID.SetValue(pCreditTxnID)
            SetCredit.Override.SetValue(pSetCreditOverride)
        ElseIf pSetCredit And pCreditTxnID = "" Then
            pOutReason = "Invoice Mod Sub, Set credit but CM TxnID is blank rec#=" & InCntWorkingOn
            fnDebug(pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
        End If
        QBSetVal(InvoiceMod.ShipMethodRef.FullName, pShipVia, False, False, False, "", True, CurrencyPurchaseFormat, "")
        Select Case QBCountry
            Case "CA"

            Case "US"

        End Select
        ' IsPending is set only when DoingQBOE is False.
        If DoingQBOE = False Then QBSetVal(InvoiceMod.IsPending, pPending, False, False, False, "", True, CurrencyPurchaseFormat, "")

        If pDoNow = False Then
            InvoiceModSub = True
        Else
            InvoiceModSub = qbDoRequest("Invoice Mod", False, Nothing, Nothing, True, True, Nothing, False, Nothing, Nothing, Nothing, False, "", "")
        End If
InvoiceModSubDone:
        fnDebug("Invoice Mod sub Exit " & InvoiceModSub & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function

InvoiceModSubErr:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Invoice Mod Sub err " & Ern & " " & Erd
        fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
        If Ern = qbErrNotInVer Then ' Doing a feature that is not in version Canada or US
            InvoiceModSub = False
            Resume InvoiceModSubDone
        End If
        ' Under MyTesting, execution stops in the debugger and Resume runs the failing line again.
        If MyTesting Then Stop : Resume
        DoErrorsNoReturnStd(Msg, "CRITICAL", "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, 1, False, Nothing)
        If MyTesting Then Stop : Resume
        InvoiceModSub = False

        Resume InvoiceModSubDone
    End Function


    ''' <summary>
    ''' Always clears the request set, builds the invoice mod and sends it straight away. It ignores
    ''' the send result and does no blank checks or error trapping. Unlike InvoiceModSub, it sets
    ''' IsPending whatever the value of DoingQBOE.
    ''' </summary>
    Sub InvoiceModSubOld(ByVal pTxnID As String, ByRef pEditSeq As String,
                         Optional ByRef pShipVia As String = "",
                         Optional ByRef pPending As String = "")
        QBOpen("", Interop.QBFC16.ENOpenMode.omDontCare, "", False, "")

        RequestMsgSet.ClearRequests()
        InvoiceMod = RequestMsgSet.AppendInvoiceModRq
        InvoiceMod.TxnID.SetValue(pTxnID) ' Txn ID is needed to mod any txn
        InvoiceMod.EditSequence.SetValue(pEditSeq)
        QBSetVal(InvoiceMod.ShipMethodRef.FullName, pShipVia, False, False, False, "", True, CurrencyPurchaseFormat, "")
        Select Case QBCountry
            Case "CA"

            Case "US"

        End Select
        QBSetVal(InvoiceMod.IsPending, pPending, False, False, False, "", True, CurrencyPurchaseFormat, "")

        qbDoRequest("Invoice Mod", False, Nothing, Nothing, True, True, Nothing, False, Nothing, Nothing, Nothing, False, "", "")


    End Sub

    ''' <summary>
    ''' Appends one line change to the module-level InvoiceMod, which must already exist, for
    ''' example from InvoiceModSub called with pDoNow False. It reads the line values from
    ''' module-level fields rather than from parameters. It returns True once the line is built and
    ''' returns False if any step raises an error.
    ''' </summary>
    Private Function AppendLine(ByVal pLineTxnID As String, Optional ByRef pOutReason As String = "") As Boolean
        Dim pAmount As String
        On Error GoTo AppendLineErr
        orInvoiceLineMod = InvoiceMod.ORInvoiceLineModList.Append
        ' A blank pLineTxnID leaves TxnLineID unset on the appended line.
        If Len(pLineTxnID) > 0 Then orInvoiceLineMod.InvoiceLineMod.TxnLineID.SetValue(pLineTxnID)
        orInvoiceLineMod.InvoiceLineMod.ItemRef.FullName.SetValue(ItemName) ' Item name in QB
        If Len(Desc) > 0 Then orInvoiceLineMod.InvoiceLineMod.Desc.SetValue(Desc) ' Item description
        ' Quantity, Rate_Renamed and LineAmountDbl are sent only when they are positive. Zero or
        ' negative values leave those fields unset on the line.
        If Quantity > 0 Then orInvoiceLineMod.InvoiceLineMod.Quantity.SetValue(Quantity) ' Item Qty
        ' ORRate is reached through CObj, so Rate and RatePercent are set by late binding.
        If Rate_Renamed > 0 Then CObj(orInvoiceLineMod.InvoiceLineMod).ORRate.Rate.setValue(Rate_Renamed) ' Item rate
        ' RatePercent is sent whenever it is non-zero, including negative values.
        If RatePercent <> 0 Then CObj(orInvoiceLineMod.InvoiceLineMod).ORRate.RatePercent.setValue(RatePercent)
        If Len(ClassName) > 0 Then orInvoiceLineMod.InvoiceLineMod.ClassRef.FullName.SetValue(ClassName)
        ' The amount is formatted with CurrencyPurchaseFormat and passed as a string, but only
        ' when LineAmountDbl is above zero.
        pAmount = VB6.Format(LineAmountDbl, CurrencyPurchaseFormat)
        If LineAmountDbl > 0 Then
            orInvoiceLineMod.InvoiceLineMod.Amount.SetAsString(pAmount) ' Item Amount
        End If
        If Len(ServiceDate) > 0 Then orInvoiceLineMod.InvoiceLineMod.ServiceDate.SetValue(ServiceDate)
        Select Case QBCountry
            Case "CA"

        End Select
        If Len(SalesTaxCodeName) > 0 Then orInvoiceLineMod.InvoiceLineMod.SalesTaxCodeRef.FullName.SetValue(SalesTaxCodeName)
        Select Case QBCountry
            Case "CA"

            Case "US"
        End Select
        Select Case QBCountry
            Case "CA"

        End Select
        Select Case QBCountry
            Case "CA"

        End Select
        Select Case QBCountry
            Case "CA"

        End Select
        AppendLine = True
AppendLineDone:
        fnDebug("Append Line Exit " & AppendLine & " " & pOutReason & " Line Id=" & pLineTxnID, 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function

AppendLineErr:
        Ern = Err.Number
        Erd = Err.Description
        If MyTesting Then Stop : Resume
        pOutReason = "Sales receipt Query err=" & Ern & " " & Erd
        ' The dialog also offers Cancel. After it closes, the function logs and returns False,
        ' because AppendLine is set to True only when every step succeeds.
        DoErrorsNoReturnCancelStop(pOutReason, "CRITICAL" & vbTab & pOutReason, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)

        Resume AppendLineDone
    End Function

End Module
