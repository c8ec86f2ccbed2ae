' Adds one line to a charge request, first starting the charge through ChargeAddSub when the
' caller asks to clear or the previous step was not a line. The module-level Doing flag is then
' set to "L", so later calls with pClear False keep filling the same shared ChargeAdd object. Each
' field is written through QBSetVal or QBSetValFN. The request is sent with qbDoRequest only when
' pDoNow is True, and error text goes to pOutReason and the debug log.
Imports EDI.Constants.Enumerations
Imports EDI.Constants
Imports QBFC16Lib
Partial Module qbCommon


    Public Function ChargeLineAddSub(ByVal pName As String, ByRef pItem As String, ByRef pQty As String, Optional ByRef pPrice As String = "", Optional ByRef pAmt As String = "", Optional ByRef pDesc As String = "", Optional ByRef pDate As String = "", Optional ByRef pBilledDate As String = "", Optional ByRef pMemo As String = "", Optional ByRef pPending As String = "", Optional ByRef pListID As String = "", Optional ByRef pTemplate As String = "", Optional ByRef pTemplateListid As String = "", Optional ByRef pClass As String = "", Optional ByRef pToPrint As Object = "", Optional ByRef pToEmail As String = "", Optional ByRef pMsg As String = "", Optional ByRef pBAddrAR As String() = Nothing, Optional ByRef pSAddrAR As String() = Nothing, Optional ByRef pPO As String = "", Optional ByRef pRefNo As String = "", Optional ByRef pShipMethod As String = "", Optional ByRef pFOB As String = "", Optional ByRef pTerms As String = "", Optional ByRef pDueDate As String = "", Optional ByRef pAccntAR As Object = "", Optional ByRef pAccnt As String = "", Optional ByRef pClear As Boolean = True, Optional ByRef pDoNow As Boolean = True, Optional ByRef pUOM As String = "", Optional ByRef pUOMListID As String = "", Optional ByRef pOutReason As String = "") As Boolean

        retB = rcSuccess
        pOutReason = ""

        On Error GoTo ChargeLineAddSubERror

        fnDebug("Charge Add Line Sub Entered ", dbgLevel.Trace)

        WhereAT = "IAS, 111"


        WhereAT = "IAS, 1222"

        ' A header is built when pClear is True or the last step was not a line. With pClear False
        ' after an earlier line, this is skipped and the new values go onto the same request. The
        ' header call passes True for clear and False for send, so nothing is sent here.
        If pClear Or Not Doing = "L" Then
            ChargeLineAddSub = ChargeAddSub(pName, Item, QtyStr, PriceStr, LineAmtStr, "", pDate, pBilledDate, pMemo, pPending, pListID, "", "", pClass, "", "", pMsg, Nothing, Nothing, "", pRefNo, "", "", "", pDueDate, pAccntAR, "", True, False, "", "", pOutReason)
            If Not ChargeLineAddSub Then
                GoTo ProcExit
            End If
        End If

        WhereAT = "IAS, 1333"


        Doing = "L"


        Call QBSetVal(ChargeAdd.DueDate, pDueDate)


        Call QBSetVal(ChargeAdd.Quantity, pQty)


        Call QBSetVal(ChargeAdd.Amount, pAmt, True)


        Call QBSetVal(ChargeAdd.Rate, pPrice)


        Call QBSetVal(ChargeAdd.UnitOfMeasure, pUOM)


        Call QBSetValFN(ChargeAdd.ItemRef, pItem)


        Call QBSetValFN(ChargeAdd.OverrideItemAccountRef, pAccnt)


        ' The description falls back in order: pDesc, then FormMain.GetDesc, then pMemo, then the
        ' cboColsDescEn column, and the first non-empty value wins.
        Dim N As String = pDesc
        If N = "" Then
            N = FormMain.GetDesc(0, True, False, pOutReason)
        End If
        If N = "" Then
            N = pMemo
        End If
        If N = "" Then
            Call GetIfThereEither(N, cboColsDescEn)
        End If

        Call QBSetVal(ChargeAdd.Desc, N)

        N = ""

        WhereAT = "IAS, 1444"


        ' An empty billed date leaves the field unset instead of passing a blank through
        ' QBFixDate.
        If pBilledDate <> "" Then


            N = QBFixDate(pBilledDate)

            Call QBSetVal(ChargeAdd.BilledDate, N)

        End If


        WhereAT = "IAS, 1555"


        ' With pDoNow False the function reports success without sending, so a caller can add
        ' several lines and send once.
        If Not pDoNow Then

            ChargeLineAddSub = True
        Else

            ChargeLineAddSub = qbDoRequest("Charge Add")

        End If

ProcExit:
        fnDebug("Charge Line Add Sub Exit " & ChargeLineAddSub & " " & pOutReason, dbgLevel.Trace)

        Exit Function

ChargeLineAddSubERror:
        Ern = Err.Number
        Erd = Err.Description

        Msg = "Charge Add LIne Sub Err=" & Ern & " " & Erd

        ' Error 438 is the VB runtime's "object doesn't support this property or method". With
        ' qbErrNotInVer, it is only logged and execution resumes at the next statement, so a field
        ' the SDK version lacks is skipped.
        If Ern = 438 Or Ern = qbErrNotInVer Then

            fnDebug(Msg, dbgLevel.Trace)

            Resume Next
        End If

        If MyTesting Then Stop : Resume
        ' Any other error is reported in pOutReason and a dialog, and the function then returns
        ' whatever result it had reached.
        pOutReason = Msg

        DoErrorsNoReturn(Msg, ErrorToString(), "YES to continue, NO to terminate", MsgBoxStyle.YesNo)
        Resume ProcExit
    End Function


End Module
