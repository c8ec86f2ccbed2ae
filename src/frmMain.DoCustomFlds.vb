' Copies mapped input values into QuickBooks custom fields for transactions, transaction lines,
' and customer, vendor or item list records, using the mappings chosen on FormCustomFlds. Each
' mapping row pairs a combo of input columns, which supplies the value, with a combo that names
' the target field. Target names starting with OTHER go straight into the object's Other, Other1
' or Other2 property; all other names are gathered as name-Tab-value pairs in a 31-slot array. The
' gathered pairs are then passed to data-extension helpers, keyed by the record's TxnID or ListID.
' Both functions clear the shared retB first and stop when a helper leaves retB at 2.
Imports INTAPPLib
Imports EDIGlobalCode.CommonM
Imports EDIGlobalCode.CommonGlobalVariables
Imports EDIGlobalCode.CommonGlobal
Imports TransImporter4.aTransImporterM
Imports TransImporter4.CommonGlobalVariablesTI
Imports EDIGlobalCode.CommonHeadingsM
Imports TransImporter4.QuickBooksM
Imports EDIGlobalCode.QuickBooks
Imports EDIGlobalCode.CommonCrRfSubs
Imports Interop.QBFC16
Imports TransImporter4.QuickBooks.qbCommon


Partial Friend Class frmMain
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills custom fields for one transaction, or for one of its lines when pTransLineObj is
    ''' given. The type string decides the family: "BillAdd", for example, gives CusTrans "Bill" and
    ''' VendTrans "Add", which selects the vendor combos. Add objects only receive OTHER values.
    ''' Objects whose suffix starts with R get data-extension modifications keyed by TxnID. When
    ''' pFlds is passed, it replaces the shared Flds as the value source for header mappings.
    ''' </summary>
    Private Function DoCustomFlds(ByRef pTransObj As Object, Optional ByRef pTransLineObj As Object = Nothing, Optional ByVal pFlds() As String = Nothing, Optional ByRef pOutReason As String = "") As Boolean
        DoCustomFlds = 0 'False
        Dim WorkColM As Integer
        Dim TestStr As String = ""
        pOutReason = ""
        Dim DebugReason As String
        Dim DataExtType As ENTxnDataExtType
        Dim TSARCntr As Short
        Dim TSOAR() As String
        Dim CusTrans As String
        Dim VendTrans As String
        Dim Cnt As Short
        Cnt = 0
        ' retB is shared with the helpers below; clearing it here keeps a leftover 2 from an
        ' earlier call from stopping this one.
        retB = 0
        pOutReason = ""
        Dim TCmbAr As List(Of ComboBox)
        Dim TCmbColAr As List(Of ComboBox)
        Dim TOptcfAr As List(Of RadioButton)
        Dim dTmpFlds() As String
        Try
            DebugReason = "Do Custom Fields Entered "
            fnDebug(DebugReason, 5, False, True, True, False, False, False, 2000000, 0, "")
            ' Header mappings read from this copy, so a caller can supply another row in pFlds
            ' without touching Flds.
            dTmpFlds = VB6CopyArray(Flds)
            If Not pFlds Is Nothing Then
                dTmpFlds = VB6CopyArray(pFlds)
            End If
            ' Option index 0 of each update group counts as not set; when item, customer and
            ' vendor are all at 0 there is nothing to write.
            If FormCustomFlds.optCFItemUpdate(0).Checked AndAlso FormCustomFlds.optCFCustomerUpdate(0).Checked AndAlso FormCustomFlds.optCFVendorUpdate(0).Checked Then
                pOutReason = "Not Set"
                Exit Try
            End If
            If pTransObj Is Nothing Then
                pOutReason = "Trans Obj Nothing "
                Exit Try
            End If

            ' Late-bound call on the QuickBooks object. The last three characters form the suffix,
            ' such as Add or Ret; a type string shorter than three characters makes Left throw and
            ' ends in the Catch.
            Dim TransTypeStr As String = CType(pTransObj, Object).Type.GetAsString
            CusTrans = Microsoft.VisualBasic.Left(TransTypeStr, Len(TransTypeStr) - 3)
            VendTrans = Microsoft.VisualBasic.Right(TransTypeStr, 3)

            ' Line fields are handled only when a line object was passed and line data extensions
            ' are supported.
            If (Not pTransLineObj Is Nothing) AndAlso (Not bQBLineDEsNotSupported) Then
                'Now move to sets vs Add/Update lines
                If Not (FormCustomFlds.optCFItemUpdate(0).Checked) Then
                    'Here we collect valid column names and txn lines and values and at end call sub to check lengths
                    TSARCntr = 0
                    ' Holds up to 31 name-Tab-value pairs; a 32nd mapped field would throw an
                    ' index error and end in the Catch.
                    ReDim TSOAR(30)
                    For WorkColM = 0 To FormCustomFlds.cboColCFItem.Count - 1

                        ' TestStr is read after this call as the input value for mapping row
                        ' WorkColM, and an empty value skips the row. Unlike the header loop, no
                        ' field array is passed here.
                        GetIfThereEither(TestStr, WorkColM, False, FormCustomFlds.cboColCFItem)
                        If TestStr <> "" Then
                            If FormCustomFlds.cboCFItem(WorkColM).Text <> "" Then
                                ' Names starting with OTHER are not data extensions. Their last
                                ' character picks Other1 or Other2, and any other ending is
                                ' ignored for lines.
                                If Microsoft.VisualBasic.Left(FormCustomFlds.cboCFItem(WorkColM).Text, 5) <> "OTHER" Then
                                    TSOAR(TSARCntr) = FormCustomFlds.cboCFItem(WorkColM).Text & vbTab & TestStr
                                    TSARCntr = CShort(TSARCntr + 1)
                                Else
                                    If Not bQBOthersNotSupported Then
                                        If Microsoft.VisualBasic.Right(FormCustomFlds.cboCFItem(WorkColM).Text, 1) = "1" Then
                                            ' The value is cut to DataExtMaxLen characters before
                                            ' it is set.
                                            QBSetVal(pTransLineObj.Other1, Microsoft.VisualBasic.Left(TestStr, DataExtMaxLen))
                                        ElseIf Microsoft.VisualBasic.Right(FormCustomFlds.cboCFItem(WorkColM).Text, 1) = "2" Then
                                            QBSetVal(pTransLineObj.Other2, Microsoft.VisualBasic.Left(TestStr, DataExtMaxLen))
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next
                    'get them in a mode to export
                    If Not DEAddSub(pTransLineObj, TSOAR, pOutReason) Then
                        ' All collected line pairs go to DEAddSub in one call; a retB of 2 leaves
                        ' the Try with the success flag still False.
                        If retB = 2 Then Exit Try
                    End If
                End If
            End If

            TestStr = CusTrans
            ' Customer combos are the default; the check below swaps in the vendor set for
            ' purchase-side types.
            TCmbAr = FormCustomFlds.cboCFCust
            TCmbColAr = FormCustomFlds.cboColCFCust
            TOptcfAr = FormCustomFlds.optCFCustomerUpdate
            ' BillPayment types also start with Bill, so they use the vendor combos as well.
            If CusTrans.StartsWith("PurchaseOr") OrElse CusTrans.StartsWith("Bill") OrElse CusTrans.StartsWith("VendorCredit") Then
                TCmbAr = FormCustomFlds.cboCFVend
                TCmbColAr = FormCustomFlds.cboColCFVend
                TOptcfAr = FormCustomFlds.optCFVendorUpdate
            ElseIf CusTrans.StartsWith("I") OrElse CusTrans.StartsWith("S") OrElse CusTrans.StartsWith("E") OrElse CusTrans.StartsWith("CreditM") OrElse CusTrans.StartsWith("ReceiveP") OrElse CusTrans.StartsWith("E") Then
                Cnt = Cnt
            Else
                ' Any other type leaves without setting the success flag, and pOutReason names the
                ' unmatched prefix.
                pOutReason = "Trans type Not found " & CusTrans
                Exit Try
            End If

            If VendTrans = "Ret" Then
                Cnt = Cnt
            End If

            ' Header fields are written only when no line object was passed, so a call for a line
            ' never rewrites the header.
            If (pTransLineObj Is Nothing) AndAlso (Not pTransObj Is Nothing) Then

                If Not TOptcfAr(0).Checked Then
                    'Here we collect valid column names and txn lines and values and at end call sub to check lengths
                    TSARCntr = 0
                    ReDim TSOAR(30)
                    'Update CF for cust/vend
                    For WorkColM = 0 To TCmbColAr.Count - 1
                        ' Reads from dTmpFlds, which holds pFlds when given and otherwise the copy
                        ' of Flds.
                        GetIfThereEither(TestStr, WorkColM, False, TCmbColAr, dTmpFlds)
                        If TestStr <> "" Then
                            'value exist in col
                            If (TCmbAr(WorkColM).Text <> "") Then
                                ' OTHER values are set directly only on objects whose suffix
                                ' starts with A. On other objects, OTHER mappings are dropped,
                                ' because the ElseIf below keeps them out of the pair list.
                                If (Not bQBOthersNotSupported) AndAlso Microsoft.VisualBasic.Left(TCmbAr(WorkColM).Text, 5) = "OTHER" AndAlso Microsoft.VisualBasic.Left(VendTrans, 1) = "A" Then
                                    If TCmbAr(WorkColM).Text.ToUpper.EndsWith("1") Then
                                        QBSetVal(pTransObj.Other1, Microsoft.VisualBasic.Left(TestStr, DataExtMaxLen))
                                    ElseIf TCmbAr(WorkColM).Text.ToUpper.EndsWith("2") Then
                                        QBSetVal(pTransObj.Other2, Microsoft.VisualBasic.Left(TestStr, DataExtMaxLen), False)
                                    Else
                                        ' An OTHER name ending in neither 1 nor 2 targets the
                                        ' plain Other property.
                                        QBSetVal(pTransObj.Other, Microsoft.VisualBasic.Left(TestStr, DataExtMaxLen))
                                    End If
                                ElseIf Microsoft.VisualBasic.Left(TCmbAr(WorkColM).Text, 5) <> "OTHER" Then
                                    TSOAR(TSARCntr) = TCmbAr(WorkColM).Text & vbTab & TestStr
                                    TSARCntr = CShort(TSARCntr + 1)
                                End If
                            End If
                        End If
                    Next


                    If VendTrans = "Ret" Then
                        Cnt = Cnt
                    End If
                    If TSARCntr > 0 Then
                        For WorkColM = 0 To TSARCntr - 1
                            'update one by one
                            sAR = Split(TSOAR(WorkColM), vbTab)
                            ' sAR and sarCnt are shared buffers; a stored entry without a Tab
                            ' gives sarCnt 0 and is skipped.
                            sarCnt = UBound(sAR)
                            If sarCnt > 0 Then
                                If sAR(0) <> "" AndAlso sAR(1) <> "" Then
                                    ' Recomputes the prefix the same way as CusTrans; for example,
                                    ' "SalesReceiptRet" gives "SalesReceipt", which the chain
                                    ' below maps to tdetSalesReceipt.
                                    TestStr = CType(pTransObj, Object).Type.GetAsString
                                    TestStr = Microsoft.VisualBasic.Left(TestStr, Len(TestStr) - 3)
                                    If Microsoft.VisualBasic.Left(TestStr, 1) = "I" Then
                                        DataExtType = ENTxnDataExtType.tdetInvoice
                                    ElseIf Microsoft.VisualBasic.Left(TestStr, 1) = "E" Then
                                        DataExtType = ENTxnDataExtType.tdetEstimate
                                    ElseIf Microsoft.VisualBasic.Left(TestStr, 6) = "SalesR" Then
                                        DataExtType = ENTxnDataExtType.tdetSalesReceipt
                                    ElseIf Microsoft.VisualBasic.Left(TestStr, 6) = "SalesO" Then
                                        DataExtType = ENTxnDataExtType.tdetSalesOrder
                                    ElseIf TestStr.StartsWith("PurchaseO") Then
                                        DataExtType = ENTxnDataExtType.tdetPurchaseOrder
                                    ElseIf TestStr.StartsWith("VendorCr") Then
                                        DataExtType = ENTxnDataExtType.tdetVendorCredit
                                    ElseIf TestStr.StartsWith("Bill") AndAlso Not TestStr.StartsWith("BillPayment") Then
                                        DataExtType = ENTxnDataExtType.tdetBill
                                    ElseIf TestStr.StartsWith("BillPaymentCh") Then
                                        DataExtType = ENTxnDataExtType.tdetBillPaymentCheck
                                    ElseIf TestStr.StartsWith("BillPaymentCr") Then
                                        DataExtType = ENTxnDataExtType.tdetBillPaymentCreditCard
                                    Else
                                        ' A negative value marks a type with no data-extension
                                        ' category, and the > -1 test below then skips the write.
                                        DataExtType = CType(-33, ENTxnDataExtType) 'Other
                                    End If
                                    ' Only records with a suffix starting with R are modified,
                                    ' keyed by their TxnID; pairs collected for Add objects are
                                    ' not written here.
                                    If Microsoft.VisualBasic.Left(VendTrans, 1) = "R" AndAlso DataExtType > CType(-1, ENTxnDataExtType) Then
                                        If Not qbCommon.DataExtModTxnSub(sAR(0), sAR(1), CStr(pTransObj.TxnID.getValue), , DataExtType, , True) Then
                                            ' Unlike Exit Try, Exit Function also skips the exit
                                            ' log and returns the current DoCustomFlds, which is
                                            ' still False.
                                            If retB = 2 Then Exit Function
                                        End If
                                    End If
                                End If
                            End If
                            ' DEAddSub runs once per pair inside this loop, each time with the
                            ' whole TSOAR array and this call's line object.
                            If Not DEAddSub(pTransLineObj, TSOAR, pOutReason) Then
                                If retB = 2 Then Exit Try
                            End If

                        Next

                    End If
                End If
            End If


            DoCustomFlds = True
        Catch ex As Exception
            ' Builds one message from the error number, message, inner message and stack trace,
            ' then reports it as CRITICAL together with InCntWorkingOn and TheName.
            pOutReason = "Do Custom Fields Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then
                pOutReason = pOutReason & " " & ex.InnerException.Message
            End If
            If ex.StackTrace IsNot Nothing Then
                pOutReason = pOutReason & " " & ex.StackTrace.ToString
            End If
            If MyTesting Then System.Diagnostics.Debugger.Break()
            DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        End Try

        DebugReason = "Do Custom Fields Exit " & DoCustomFlds & " " & pOutReason
        fnDebug(DebugReason, 5, False, True, True, False, False, False, 2000000, 0, "")

        ' Every path that reaches this line returns True; the logged DoCustomFlds value and
        ' pOutReason show whether the Try completed.
        Return True
    End Function

    ''' <summary>
    ''' Writes custom fields for a customer, vendor or item list record. The first letter of the
    ''' type prefix picks the combos and the data-extension category: "VendorRet", for example,
    ''' gives prefix "Vendor", ldetVendor and the vendor combos. OTHER values go into Other on Add
    ''' objects. The remaining pairs are added as list data extensions, keyed by ListID, on Ret
    ''' objects. Values always come from the shared Flds.
    ''' </summary>
    Private Function DoCustomFldsLists(ByRef pObj As Object, Optional ByRef pOutReason As String = "") As Boolean
        Dim WorkColM As Integer
        Dim TestStr As String = ""
        ' Evaluated before the Try, so an exception here, such as one caused by a Nothing pObj,
        ' goes to the caller rather than to the Catch below.
        Dim TypeStr As String = pObj.type.getasstring
        Dim SubListType As String = ""
        Dim SubListRet As String
        Dim sLID As String
        Dim TSOAR() As String
        ' Holds one flag per option of the chosen update group. Only Bb(0) is tested, and it stays
        ' False for list types that match no branch.
        Dim Bb(5) As Boolean
        Dim Cnt As Short
        Cnt = 0
        retB = 0
        pOutReason = ""
        Dim DataExtType As ENListDataExtType
        Dim TCmbAr As List(Of ComboBox)
        Dim TCmbColAr As List(Of ComboBox)
        Try
            DataExtType = ENListDataExtType.ldetCustomer
            TestStr = TypeStr
            TestStr = Microsoft.VisualBasic.Left(TestStr, Len(TestStr) - 3)
            If Microsoft.VisualBasic.Left(TestStr, 1) = "C" Then
                DataExtType = ENListDataExtType.ldetCustomer
                TCmbColAr = FormCustomFlds.cboColCFCust
                TCmbAr = FormCustomFlds.cboCFCust
                'Check that a UI value is there
                For Cnt = 0 To FormCustomFlds.optCFCustomerUpdate.Count - 1
                    Bb(Cnt) = FormCustomFlds.optCFCustomerUpdate(Cnt).Checked
                Next
            ElseIf Microsoft.VisualBasic.Left(TestStr, 1) = "V" Then
                DataExtType = ENListDataExtType.ldetVendor
                TCmbColAr = FormCustomFlds.cboColCFVend
                TCmbAr = FormCustomFlds.cboCFVend
                'Check that a UI value is there
                For Cnt = 0 To FormCustomFlds.optCFVendorUpdate.Count - 1
                    Bb(Cnt) = FormCustomFlds.optCFVendorUpdate(Cnt).Checked
                Next
            ElseIf Microsoft.VisualBasic.Left(TestStr, 1) = "I" Then
                DataExtType = ENListDataExtType.ldetItem
                TCmbColAr = FormCustomFlds.cboColCFItem
                TCmbAr = FormCustomFlds.cboCFItem
                'Check that a UI value is there
                For Cnt = 0 To FormCustomFlds.optCFItemUpdate.Count - 1
                    Bb(Cnt) = FormCustomFlds.optCFItemUpdate(Cnt).Checked
                Next
            ElseIf Microsoft.VisualBasic.Left(TestStr, 1) <> "A" AndAlso Microsoft.VisualBasic.Left(TestStr, 1) <> "E" AndAlso Microsoft.VisualBasic.Left(TestStr, 1) <> "O" Then
                DataExtType = CType(-33, ENListDataExtType) 'None
            End If

            ' Option 0 checked means this family is set to no update.
            If Bb(0) = True Then
                pOutReason = "no custom fields Set "
                Exit Try
            End If

            ' Only customers, vendors and items have column mappings; other lists write nothing.
            If Not (pObj Is Nothing) AndAlso Not (Bb(0) = True) AndAlso TCmbColAr IsNot Nothing Then
                'Here we collect valid column names and txn lines and values and at end call sub to check lengths
                Cnt = 0
                ' Cnt, which served as the option loop index above, now counts the collected pairs
                ' from 0.
                ReDim TSOAR(30)
                For WorkColM = 0 To TCmbColAr.Count - 1
                    GetIfThereEither(TestStr, WorkColM, False, TCmbColAr, Flds)
                    If TestStr <> "" And (TCmbAr(WorkColM).Text <> "") Then
                        SubListType = CType(pObj, Object).Type.GetAsString
                        SubListRet = Microsoft.VisualBasic.Right(SubListType, 3)
                        SubListType = Microsoft.VisualBasic.Left(SubListType, Len(SubListType) - 3)
                        ' Unlike the transaction path, the OTHER value is written here without the
                        ' DataExtMaxLen cut.
                        If (Not bQBOthersNotSupported) And (Microsoft.VisualBasic.Left(TCmbAr(WorkColM).Text, 5) = "OTHER") And (Microsoft.VisualBasic.Left(SubListRet, 1) = "A") Then
                            QBSetVal(pObj.Other, TestStr)
                        ElseIf Microsoft.VisualBasic.Left(TCmbAr(WorkColM).Text, 5) <> "OTHER" Then
                            TSOAR(Cnt) = TCmbAr(WorkColM).Text & vbTab & TestStr
                            Cnt = CShort(Cnt + 1)
                        End If
                    End If
                Next
                If Cnt > 0 Then
                    For WorkColM = 0 To Cnt - 1
                        sAR = Split(TSOAR(WorkColM), vbTab)
                        sarCnt = UBound(sAR)
                        ' The ListID of the record being updated is the key for every
                        ' data-extension write in this loop. A record being added has none.
                        If Microsoft.VisualBasic.Left(SubListRet, 1) = "R" Then sLID = pObj.listid.getValue
                        If sarCnt > 0 Then
                            If sAR(0) <> "" And sAR(1) <> "" Then
                                ' Only Ret objects with a non-negative category are written; pairs
                                ' collected for Add objects go unused here.
                                If Microsoft.VisualBasic.Left(SubListRet, 1) = "R" And DataExtType > CType(-1, ENListDataExtType) Then
                                    If Not DataExtAddListSub(sAR(0), sAR(1), sLID, DataExtType, "0", True, False, pOutReason) Then
                                        If retB = 2 Then Exit Try
                                    End If
                                Else
                                    Cnt = Cnt
                                End If
                            End If
                        End If
                    Next
                End If
            End If
            DoCustomFldsLists = True
        Catch ex As Exception
            pOutReason = "Do Custom Fields Lists Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then
                pOutReason = pOutReason & " " & ex.InnerException.Message
            End If
            If ex.StackTrace IsNot Nothing Then
                pOutReason = pOutReason & " " & ex.StackTrace.ToString
            End If
            If MyTesting Then System.Diagnostics.Debugger.Break()
            DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        End Try

        TestStr = "Do Custom Fields Lists Exit " & DoCustomFldsLists & " " & pOutReason
        fnDebug(TestStr, 5, False, True, True, False, False, False, 2000000, 0, "")
        ' As in DoCustomFlds, True is returned whenever this line is reached; the logged flag and
        ' pOutReason carry the outcome.
        Return True
    End Function

End Class
