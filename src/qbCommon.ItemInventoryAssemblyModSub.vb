' Sends one QBFC modify request for an inventory assembly item, found by list ID and edit
' sequence, and returns whether it succeeded. It clears the shared request set, appends the modify
' request, passes it to DoItemInventoryCommon to fill fields, then submits it through qbDoRequest.
' Failure reasons go into pOutReason, and every path ends at Xt, which logs the result.
Imports Interop.QBFC16

Partial Module qbCommon

    Public Function ItemInventoryAssemblyModSub _
(ByVal pListID As String,
ByVal pEditSequence As String,
Optional ByVal pName As String = "",
Optional ByVal pParent As String = "",
Optional ByVal pDesc As String = "",
Optional ByVal pPrice As String = "",
Optional ByVal pAccnt As String = "",
Optional ByVal pAccntCOGS As String = "",
Optional ByVal pAccntAsset As String = "",
Optional ByVal pTax As String = "",
Optional ByVal pCost As String = "",
Optional ByVal pActiveStr As String = "",
Optional ByRef pOutReason As String = ""
) As Boolean
        Dim Gonextz As Integer
        ItemInventoryAssemblyModSub = False
        ModName = "Item InventoryAssembly Mod Sub "
        On Error GoTo Err_
        ' A modify request needs both values; if either is empty, the function returns False
        ' without opening a session.
        If pListID = "" OrElse pEditSequence = "" Then
            pOutReason = "ListId and/or EditSequence is missing "
            GoTo Xt
        End If
        Dim omode As ENOpenMode = ENOpenMode.omDontCare

        QBOpen("", omode, "", False, "")
        ' The request set is shared module state, so earlier requests are cleared first, and
        ' roeStop stops processing at the first failing request.
        RequestMsgSetI.ClearRequests()
        RequestMsgSetI.Attributes.OnError = ENRqOnError.roeStop
        ItemInventoryAssemblyMod = RequestMsgSetI.AppendItemInventoryAssemblyModRq

        ItemInventoryAssemblyMod.ListID.SetValue(pListID)
        ItemInventoryAssemblyMod.EditSequence.SetValue(pEditSequence)
        ' A False result here does not stop the send, and qbDoRequest may later overwrite
        ' pOutReason.
        If Not DoItemInventoryCommon(ItemInventoryAssemblyMod, TheNdxAR, 1, pActiveStr, pOutReason) Then
            Gonextz = Gonextz
        End If

        ItemInventoryAssemblyModSub = qbDoRequest("Item InventoryAssembly Mod Sub ", False, RequestMsgSetI, ResponseMsgSetI, True, True, Nothing, False, Nothing, Nothing, Nothing, False, "", pOutReason)
Xt:
        fnDebug("Item InventoryAssembly Mod Sub exit " & ItemInventoryAssemblyModSub & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function
Err_:
        Ern = Err.Number
        Erd = Err.Description
        Msg = ModName & " err=" & Ern & " " & Erd
        ' An error numbered qbErrNotInVer resumes at the next statement instead of aborting.
        If Err.Number = qbErrNotInVer Then Resume Next
        If MyTesting Then Stop : Resume

        pOutReason = Msg
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", vbYesNo +
        vbDefaultButton1, 7, False, False, True, False, Nothing)
        ' Other errors are reported and stored in pOutReason, then leave through Xt so the exit is
        ' still logged.
        Resume Xt
End Function
End Module
