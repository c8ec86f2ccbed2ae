' Adds an inventory item to QuickBooks through the shared QBFC request set, and first creates any
' missing ancestor items named in its colon-separated path. On an outer call it walks each path
' prefix and asks ItemQuerySub whether that prefix exists. For each missing prefix it calls itself
' with that one segment, setting the module flag ItemInventoryAddSub_IsRecur so the nested call
' skips the walk. It then splits the path into leaf name and parent, fills one ItemInventoryAdd
' request (DoItemInventoryCommon adds shared fields), sends it and reads the single response. It
' returns True on success or when QuickBooks reports the name already in the list, and pOutReason
' carries any error text.
Option Strict Off
Option Explicit On

Partial Module qbCommon
	
	'Declare request & response message sets
	'these are global to the module

    Public Function ItemInventoryAddSub(Optional ByVal pName As String = "", Optional ByVal pParent As String = "", Optional ByVal pDesc As String = "", Optional ByVal pDescPurchase As String = "", Optional ByVal pPrice As String = "", Optional ByVal pAccnt As String = "", Optional ByVal pAccntCOGS As String = "", Optional ByVal pAccntAsset As String = "", Optional ByVal pTaxCode As String = "", Optional ByVal pCost As String = "", Optional ByVal pMPN As String = "", Optional ByVal pBarCode As String = "", Optional ByVal pVendor As String = "", Optional ByVal pUOMSet As String = "", Optional ByVal pActiveStr As String = "", Optional ByRef pOutReason As String = "") As Boolean
        Dim MyParent As Object
        Dim MyName As Object
        Dim MyDesc As Object
        Dim i As Integer
        Dim sAR() As String
        Dim Acc As String
        Dim PrevAcc As String
        Try
            '
            ' THIS FUNCTION RETURNS TRUE IF SUCCESSFUL
            '
            fnDebug("ItemInventory AddSub Entered ", 5, False, True, True, False, False, False, 2000000, 0, "")
            ' MyTesting decides whether the catch block appends the stack trace and breaks into
            ' the debugger.
            Dim MyTesting As Boolean
            MyTesting = TransImporter4.CommonM.MyTesting
            QBOpen("", Interop.QBFC16.ENOpenMode.omDontCare, "", False, "")

            MyParent = pParent

            MyName = Trim(pName)
            MyDesc = Trim(pDesc)
            ' A blank description falls back to the path with colons shown as dashes, so "A:B:C"
            ' gives "A - B - C".
            If MyDesc = "" Then
                MyDesc = Replace(MyName, ":", " - ")
            End If

            ' DescPurchase is module state, not the parameter; once filled, it is the purchase
            ' description that the nested ancestor calls below receive.
            If DescPurchase = "" Then
                DescPurchase = MyDesc
            End If
            ' The purchase description falls back to pDesc, then to the sales description, so it
            ' is blank only when MyDesc is blank.
            If pDescPurchase = "" Then
                pDescPurchase = pDesc
            End If
            If pDescPurchase = "" Then
                pDescPurchase = MyDesc
            End If
            ' Walk for "A:B:C": query "A" and, if missing, add "A" with no parent; then query
            ' "A:B" and, if missing, add "B" under parent "A". The leaf "C" is left to the code
            ' after the loop.
            If ItemInventoryAddSub_IsRecur = False Then
                '
                Acc = ""
                PrevAcc = ""
                '
                sAR = Split(MyName, ":")
                ' The loop stops one short of the last segment, so only ancestors are checked; a
                ' name with no colon runs it zero times.
                For i = 0 To CShort(UBound(sAR)) - 1
                    Acc = Acc & sAR(i)
                    If Not ItemQuerySub(Acc, "", "", "", "", "", Nothing, Nothing, Nothing, Nothing, "", False, "", "", "", "", True, 100, Nothing, True, False, True, False, "", "") Then

                        ItemInventoryAddSub_CalledCnt = ItemInventoryAddSub_CalledCnt + 1
                        ' The flag makes the nested call skip this loop; the nested call clears it
                        ' and decrements the counter itself in the block after the loop, so it is
                        ' set again for each missing ancestor.
                        ItemInventoryAddSub_IsRecur = True
                        '
                        If (Not ItemInventoryAddSub(sAR(i), PrevAcc, pDesc, DescPurchase, "", pAccnt, pAccntCOGS, pAccntAsset, pTaxCode, "", "", "", "", "", pActiveStr, pOutReason)) Then
                            '
                            DoErrorsNoReturnCancel(pOutReason, "ERROR" & vbTab & InCntWorkingOn & vbTab & PrevAcc & vbTab & pOutReason, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, Nothing)
                            ' A failed ancestor stops the whole add, and the function returns
                            ' False because the leaf request is never sent.
                            GoTo GetOut
                        End If


                    End If
                    PrevAcc = Acc
                    Acc = Acc & ":" 'Acc "XXX" becomes "XXX:" return for the next iteration
                Next i
            End If
            ' Reached by a nested call, undoing the flag and count its caller set before
            ' recursing.
            If ItemInventoryAddSub_IsRecur Then
                ItemInventoryAddSub_IsRecur = False
                ItemInventoryAddSub_CalledCnt = ItemInventoryAddSub_CalledCnt - 1
            End If
            ' The split is redone here, after the ancestor loop, because each nested call
            ' overwrites CommonM.sAR and sarCnt. "A:B:C" gives name "C" and parent "A:B"; with no
            ' colon, the pParent argument is kept.
            CommonM.sAR = Split(pName, ":")
            sarCnt = UBound(CommonM.sAR)
            MyParent = pParent
            If sarCnt > 0 Then
                MyName = CommonM.sAR(sarCnt) 'This is the name without the account (last element of the account)
                ReDim Preserve CommonM.sAR(sarCnt - 1)
                MyParent = Join(CommonM.sAR, ":")
            End If

            ' The request set is shared with the nested calls, so their earlier requests must be
            ' cleared or they would be sent again.
            RequestMsgSetI.ClearRequests()
            RequestMsgSetI.Attributes.OnError = Interop.QBFC16.ENRqOnError.roeContinue
            ItemInventoryAdd = RequestMsgSetI.AppendItemInventoryAddRq
            'Set required fields

            ItemInventoryAdd.Name.SetValue(MyName)
            QBSetVal(ItemInventoryAdd.ParentRef.FullName, MyParent, False, False, False, "", True, CurrencyPurchaseFormat, "")

            ' Only retB = 2 aborts; any other failure of the common setup still lets the request
            ' be built and sent.
            If DoItemInventoryCommon(ItemInventoryAdd, TheNdxAR, 1, "", pOutReason) = False Then
                If retB = 2 Then 'return of two means operator complete program so just exit
                    GoTo GetOut
                End If
            End If
            ItemInventoryAdd.SalesDesc.SetValue(MyDesc)
            ItemInventoryAdd.PurchaseDesc.SetValue(pDescPurchase)
            QBSetVal(ItemInventoryAdd.SalesPrice, pPrice, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(ItemInventoryAdd.COGSAccountRef.FullName, pAccntCOGS, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(ItemInventoryAdd.IncomeAccountRef.FullName, pAccnt, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(ItemInventoryAdd.AssetAccountRef.FullName, pAccntAsset, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(ItemInventoryAdd.ManufacturerPartNumber, pMPN, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(ItemInventoryAdd.BarCode.BarCodeValue, pBarCode, False, False, False, "", True, CurrencyPurchaseFormat, "")
            'Added preferred vendor
            QBSetVal(ItemInventoryAdd.PrefVendorRef.FullName, pVendor, False, False, False, "", True, CurrencyPurchaseFormat, "")

            QBSetValFN(ItemInventoryAdd.UnitOfMeasureSetRef, pUOMSet)
            QBSetValFN(ItemInventoryAdd.SalesTaxCodeRef, pTaxCode)
            'IsActive
            If pActiveStr <> "" Then
                ' Only the first letter counts: I, F, N or 0 mark the item inactive ("Inactive",
                ' "false", "no"), and anything else marks it active; a blank value leaves IsActive
                ' unset.
                pActiveStr = UCase(Left(pActiveStr, 1))
                ItemInventoryAdd.IsActive.SetValue(pActiveStr <> "I" AndAlso pActiveStr <> "F" AndAlso pActiveStr <> "N" AndAlso pActiveStr <> "0")
            End If

            ' Exactly one request was appended, so the response list is read at index 0.
            ResponseMsgSetI = QBSessionManager.DoRequests(RequestMsgSetI)

            'get the response
            Response = ResponseMsgSetI.ResponseList.GetAt(0)
            StatusCode = Response.StatusCode
            StatusMessage = Response.StatusMessage
            StatusSeverity = Response.StatusSeverity
            Dim errMes As String = "Item Inventory Add Sub Status: QuickBooks Message is Code = " & Response.StatusCode & ", Message = " & Response.StatusMessage & ", Severity = " & Response.StatusSeverity & vbCrLf
            If Response.StatusCode <> 0 Then
                'added the following for duplicate name
                If InStr(UCase(errMes), "ALREADY IN USE") > 0 Then
                    ' A name clash with an existing list entry counts as success, and the
                    ' QuickBooks message is returned in pOutReason so the caller can act on it.
                    If Response.StatusCode = qbErrAlreadyInList Then
                        pOutReason = errMes
                        ItemInventoryAddSub = True
                        'return true so they can adjust as needed.
                        GoTo GetOut
                    End If 'dup name
                End If
                ' Any other non-zero status is shown to the operator, the response and request XML
                ' are logged, and the function returns False.
                DoErrorsNoReturnCancelStop(errMes, "ERROR" & vbTab & errMes, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                If ResponseMsgSetI IsNot Nothing Then
                    fnDebug("ResponseXML " & ResponseMsgSetI.ToXMLString, 5, False, True, True, False, False, False, 2000000, 0, "")
                Else
                    fnDebug("ResponseXML ResponseMsgSetI is nothing", 5, False, True, True, False, False, False, 2000000, 0, "")
                End If

                pOutReason = errMes
                fnDebug("RequestXML " & RequestMsgSetI.ToXMLString, 5, False, True, True, False, False, False, 2000000, 0, "")
                GoTo GetOut
            End If
            ItemInventoryAddSub = True
        Catch ex As System.Exception
            ' Ern and Erd keep the error number and message in module state; the reason adds the
            ' inner exception text and, when testing, the stack trace.
            Ern = Err.Number
            Erd = ex.Message
            pOutReason = "ItemInventory Add Sub Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then
                pOutReason = pOutReason & " " & ex.InnerException.Message
            End If
            If MyTesting AndAlso ex.StackTrace IsNot Nothing Then
                pOutReason = pOutReason & " " & ex.StackTrace.ToString
            End If
            If MyTesting Then
                Stop
            End If
            DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)

        End Try
' Every exit lands here, including the early GoTo exits that leave the result False, and logs the
' result and reason.
GetOut:
        fnDebug("ItemInventory Add Sub Exit " & ItemInventoryAddSub & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")

    End Function


End Module
