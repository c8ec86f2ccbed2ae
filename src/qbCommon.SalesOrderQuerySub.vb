' Runs a QuickBooks sales order query through QBFC and gathers the matching orders into pColTrns
' and pTrnsLO, and their detail lines into pColLines. The server-side filter is one of these: a
' transaction ID, an ID list, a reference number, or a date range plus customer name. Ship method,
' fully-invoiced state, manually-closed state and line text patterns are then checked on each
' returned order. The request, response, session and last TxnID/EditSequence live in module-level
' fields of qbCommon shared with other query routines. Broad queries are fetched in pages with a
' QBFC iterator, resending a continuation request until the remaining count reaches zero.
Option Strict Off
Option Explicit On

Imports Interop.QBFC16

Partial Module qbCommon



  ''' <summary>
  ''' The query picks one filter in this order: pTxnID, then pTxnIDLO, then dates, then pRefNo. This
  ''' is because QBFC's ORTxnNoAccountQuery accepts only one of TxnIDList, RefNumberList or
  ''' TxnFilterNoAccount. pName is applied only when neither a reference nor an ID is given.
  ''' </summary>
  Public Function SalesOrderQuerySub(Optional ByRef pName As String = "", Optional ByRef pRefNo As String = "",
    Optional ByRef pGetLines As Boolean = True, Optional ByRef pShipMeth As String = "",
    Optional ByRef pTxnID As String = "", Optional ByRef pTxnIDLO As List(Of String) = Nothing,
    Optional ByRef pGetLinked As Boolean = True,
    Optional ByRef pFromTxnDate As String = "", Optional ByRef pToTxnDate As String = "",
    Optional ByRef pFromModDate As String = "", Optional ByRef pToModDate As String = "",
    Optional ByRef pPending As String = "",
    Optional ByRef pColTrns As Collection = Nothing, ' of SalesOrderRet of objects
    Optional ByRef pColLines As Object = Nothing,
    Optional ByVal pClosedStr As String = "", Optional ByRef pOutRetObj As ISalesOrderRet = Nothing,
    Optional ByVal pIsFullyInvoiced As String = "",
    Optional ByRef pTrnsLO As List(Of ISalesOrderRet) = Nothing,
    Optional ByRef pUseIteration As Boolean = True,
    Optional ByRef pIterationMax As Integer = 500,
    Optional pForceIteration As Boolean = False, Optional pLineDescMustHave As String = "",
    Optional pLineItemMustHave As String = "", Optional pMaxReturned As String = "",
    Optional ByRef pOutReason As String = "") As Boolean ' returns TRUE if OK
    'pShipMeth only look for one if passed

    Dim FullName = ""
    Dim Name As String = ""

    Dim S As String
    Dim i As Integer
    Dim ContinueIterating As Boolean

    Dim Bool As Boolean
    Dim LoopCount As Long
    Dim OrderNdx As Object
    Dim LineLoopCount As Object
    Dim TrnsType As ENTxnType
    Dim ExtType As ENDataExtType
    Dim UseIterator As Boolean
    Dim ExactMatch As Boolean
    Dim ExistsOK As Boolean
    ' The caller's outputs are reset first, so a failed call never hands back the order from an
    ' earlier call.
    pOutReason = ""
    retB = 0
    pOutRetObj = Nothing
    Try
      fnDebug("SalesOrder Query Sub " & pName & ", " & pRefNo & ", " & pFromTxnDate & "-" & pToTxnDate &
        ",  ModFrom=" & pFromModDate & " ModTo=" & pToModDate, 5, False, True, True, False, False, False, 2000000, 0, "")
      UseIterator = pForceIteration
      pLineDescMustHave = Trim(pLineDescMustHave)
      pLineItemMustHave = Trim(pLineItemMustHave)
      ' The iterator is switched on automatically only for broad queries that have no name, ID, ID
      ' list or reference. For example, pName="X" with no pForceIteration runs a single request
      ' instead.
      If pUseIteration Then
        If ValDecSymFun(pIterationMax, "") > 0 Then
          If pName = "" And pTxnID = "" And pRefNo = "" Then
            If pTxnIDLO Is Nothing OrElse pTxnIDLO.Count = 0 Then
              UseIterator = True
            End If
          End If
        End If
      End If

      ' QBOpen is called before the shared RequestMsgSetQ and QBSessionManager are used.
      QBOpen("", ENOpenMode.omDontCare, "", False, "")

      RequestMsgSetQ.ClearRequests()
      ' The first request continues on error; continuation pages set roeStop further down.
      RequestMsgSetQ.Attributes.OnError = ENRqOnError.roeContinue

      SalesOrderQuery = RequestMsgSetQ.AppendSalesOrderQueryRq

      SalesOrderQuery.IncludeLinkedTxns.SetValue(pGetLinked)
      ' Outputs are rebuilt on each call, and pTrnsLO is replaced with a new list rather than
      ' appended to.
      CollectionClear(pColTrns, "")
      CollectionClear(pColLines, "")
      pTrnsLO = New List(Of ISalesOrderRet)
      If UseIterator Then
        Ern = 0
        ' If setting the iterator throws, the error is kept in Ern/Erd and the query falls back to
        ' one non-iterated request.
        Try
          SalesOrderQuery.iterator.SetValue(ENiterator.itStart)
        Catch ex As Exception
          Ern = Err.Number
          Erd = ex.Message
        End Try
        If Ern = 0 Then
          If Ern = 0 Then
            ' pIterationMax is the page size for each iterator pass.
            SalesOrderQuery.ORTxnNoAccountQuery.TxnFilterNoAccount.MaxReturned.SetValue(pIterationMax)
          End If
        Else
          UseIterator = False
        End If
      Else
        ' pMaxReturned caps the result only when the iterator is not in use.
        QBSetVal(SalesOrderQuery.ORTxnNoAccountQuery.TxnFilterNoAccount.MaxReturned, pMaxReturned, False, False, False, "", True, CurrencyPurchaseFormat, "")
      End If
      If pTxnID <> "" Then
        SalesOrderQuery.ORTxnNoAccountQuery.TxnIDList.Add(pTxnID)

      ElseIf Not (pTxnIDLO Is Nothing) AndAlso pTxnIDLO.Count > 0 Then
        ' Each ID in the list goes into the same TxnIDList, so one request fetches them all.
        For Each Name In pTxnIDLO
          QBAddVal(SalesOrderQuery.ORTxnNoAccountQuery.TxnIDList, Name, False)
        Next
      ElseIf pRefNo = "" AndAlso pTxnID = "" Then

        ' A transaction date range takes precedence; modified dates are used only when both
        ' transaction dates are empty, because ORDateRangeFilter holds just one of the two.
        If pFromTxnDate <> "" OrElse pToTxnDate <> "" Then
          ' A reversed range asks the user whether to continue. NO calls CloseEnd; YES narrows the
          ' range to the From date, so From=10 and To=1 become 10 to 10. pToTxnDate is ByRef, so
          ' the caller sees the change.
          If Len(pFromTxnDate) > 0 AndAlso Len(pToTxnDate) > 0 AndAlso CDate(pFromTxnDate) > CDate(pToTxnDate) Then
            Msg = "From Date (" & pFromTxnDate & ")> To Date (" & pToTxnDate & "), only From Date used. Click YES to Continue NO to terminate. "
            fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
            retB = MyMsgBox(Msg & "YES to continue, NO to terminate", MsgBoxStyle.YesNo, "TransImporter4", Nothing, Nothing)
            If retB = MsgBoxResult.No Then CloseEnd()
            pToTxnDate = pFromTxnDate
          End If

          If pFromTxnDate <> "" OrElse pToTxnDate <> "" Then
            If pFromTxnDate <> "" Then
              SalesOrderQuery.ORTxnNoAccountQuery.TxnFilterNoAccount.ORDateRangeFilter.TxnDateRangeFilter.ORTxnDateRangeFilter.TxnDateFilter.FromTxnDate.SetValue(CDate(pFromTxnDate))
            End If

            If pToTxnDate <> "" Then
              SalesOrderQuery.ORTxnNoAccountQuery.TxnFilterNoAccount.ORDateRangeFilter.TxnDateRangeFilter.ORTxnDateRangeFilter.TxnDateFilter.ToTxnDate.SetValue(CDate(pToTxnDate))
            End If
          End If
        ElseIf pToModDate <> "" OrElse pFromModDate <> "" Then
          If pFromModDate <> "" Then
            ' ExactMatch is True only when the text has no time part, meaning no space and no "T"
            ' separator. It is passed as SetValue's second argument alongside the parsed date.
            ExactMatch = Not pFromModDate.Contains(" ") AndAlso Not pFromModDate.Contains("T")
            SalesOrderQuery.ORTxnNoAccountQuery.TxnFilterNoAccount.ORDateRangeFilter.ModifiedDateRangeFilter.FromModifiedDate.SetValue(CDate(pFromModDate), ExactMatch)
          End If

          If pToModDate <> "" Then
            ExactMatch = Not pToModDate.Contains(" ") AndAlso Not pToModDate.Contains("T")
            SalesOrderQuery.ORTxnNoAccountQuery.TxnFilterNoAccount.ORDateRangeFilter.ModifiedDateRangeFilter.ToModifiedDate.SetValue(CDate(pToModDate), ExactMatch)
          End If
        End If
      Else
        QBAddVal(SalesOrderQuery.ORTxnNoAccountQuery.RefNumberList, pRefNo, False)
      End If

      ' Lines are also requested when a line pattern is given, because those filters need the line
      ' data.
      If pGetLines OrElse pLineDescMustHave <> "" OrElse pLineItemMustHave <> "" Then
        SalesOrderQuery.IncludeLineItems.SetValue(True)
      End If

      If pName <> "" AndAlso pRefNo = "" AndAlso pTxnID = "" Then
        QBAddVal(SalesOrderQuery.ORTxnNoAccountQuery.TxnFilterNoAccount.EntityFilter.OREntityFilter.FullNameList, pName, False)
      End If

      '___________________________________________Iterate
      S = ""
      ' i starts at 1 only so the loop runs once; after that it holds iteratorRemainingCount.
      i = 1
      While i <> 0 ' i loops until iteratorRemainingCount=0
        '_____________________________________________________Get SalesOrder
        SalesOrderQuery.OwnerIDList.Add(0)

        RequestMsgSetQ.ToXMLString()
        ResponseMsgSetQ = QBSessionManager.DoRequests(RequestMsgSetQ)
        rsList = ResponseMsgSetQ.ResponseList
        ' Only one request is in the set, so its response is at index 0.
        Response = rsList.GetAt(0)

        StatusCode = Response.StatusCode
        StatusMessage = Response.StatusMessage
        ' Any non-zero status returns False, even if earlier iterator pages already added orders.
        ' Status 1 (nothing matched) is only logged, 530 is silent, warnings are silent, and other
        ' errors are shown to the user.
        If Response.StatusCode <> 0 Then
          Msg = "Error occured.  Status Code = " & Response.StatusCode &
              ", Status Message = " & Response.StatusMessage & ", Status Severity = " & Response.StatusSeverity
          If Response.StatusCode = 1 Then
            Msg = "No SalesOrders were found within  range"
            fnDebug("SalesOrder Query Sub " & Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
          ElseIf Response.StatusCode = 530 Then
          ElseIf Not LCase(Left(Response.StatusSeverity, 4)) = "warn" Then
            MyMsgBox(Msg, MsgBoxStyle.Exclamation, "Message from QuickBooks", Nothing, Nothing)
          End If
          SalesOrderQuerySub = False
          GoTo ExitPt
        End If

        ' Detail is late-bound into the shared SalesOrderRetList, which Option Strict Off allows.
        SalesOrderRetList = Response.Detail

        fnDebug("SalesOrder Query Sub count=" & SalesOrderRetList.Count, 5, False, True, True, False, False, False, 2000000, 0, "")

        For OrderNdx = 0 To SalesOrderRetList.Count - 1
          LoopCount = LoopCount + 1
          fnDebug("Orderndx=" & OrderNdx, 5, False, True, True, False, False, False, 2000000, 0, "")
          '___________________________________________________
          SalesOrderRet = SalesOrderRetList.GetAt(OrderNdx)
          ' pOutRetObj is set before any filter runs, so it ends as the last order examined,
          ' whether kept or not.
          pOutRetObj = SalesOrderRetList.GetAt(OrderNdx)

          ' The ship method match is case-insensitive; orders with another method are skipped.
          If Len(pShipMeth) > 0 Then        'only check if user passes it
            QBGetValFN(SalesOrderRet.ShipMethodRef, Name, False)
            If UCase(Name) <> UCase(pShipMeth) Then
              Continue For
            End If
          End If
          '_____________________________________________________________________________
          If pRefNo <> "" Then
            QBGetVal(SalesOrderRet.RefNumber, Name, False, False, False)
            If UCase(Name) <> UCase(pRefNo) Then GoTo NextPt
            ' When both reference and name are given, the customer full name must also match,
            ' ignoring case.
            If pName <> "" Then
              FullName = SalesOrderRet.CustomerRef.FullName.GetValue
              If UCase(pName) <> UCase(FullName) Then Continue For
            End If
          End If
          ' For broad queries, the shared TxnID and EditSequence end up holding the values from
          ' the last order examined.
          If Len(pRefNo) = 0 AndAlso Len(pTxnID) = 0 Then
            TxnID = SalesOrderRet.TxnID.GetValue
            EditSequence = SalesOrderRet.EditSequence.GetValue
          End If


          ' The first character T, Y or 1 means only fully invoiced orders are wanted; any other
          ' non-blank value means only orders not fully invoiced. For example, "No" keeps orders
          ' whose IsFullyInvoiced is False.
          If Trim(pIsFullyInvoiced) <> "" Then
            Name = UCase(Left(Trim(pIsFullyInvoiced), 1))
            ContinueIterating = Name.StartsWith("T") OrElse Name.StartsWith("Y") OrElse Name.StartsWith("1")
            QBGetVal(SalesOrderRet.IsFullyInvoiced, Bool, False, False, False)
            If Bool <> ContinueIterating Then Continue For
          End If

          WhereAT = "After on error stopit SOQS "
          If Not SalesOrderRet.LinkedTxnList Is Nothing Then
            For LinkNdx As Short = 0 To SalesOrderRet.LinkedTxnList.Count - 1
              TrnsType = SalesOrderRet.LinkedTxnList.GetAt(LinkNdx).TxnType.GetValue
            Next
          End If

          ' With no line patterns, every order passes this check; otherwise at least one line must
          ' match.
          ExistsOK = pLineDescMustHave = "" AndAlso pLineItemMustHave = ""
          LineLoopCount = 0
          If Not SalesOrderRet.ORSalesOrderLineRetList Is Nothing Then
            For LineNdx As Short = 0 To SalesOrderRet.ORSalesOrderLineRetList.Count - 1
              If SalesOrderRet.ORSalesOrderLineRetList.Count <= 0 OrElse LineNdx < 0 Then
                Msg = "SalesOrder Query Sub Line Count <=0"
                DoErrorsNoReturnCancel(Msg, "ERROR" & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, Nothing)
                GoTo ExitPt
              End If

              OrSalesOrderLineRet = SalesOrderRet.ORSalesOrderLineRetList.GetAt(LineNdx)
              SalesOrderLineRet = OrSalesOrderLineRet.SalesOrderLineRet
              ' A group line has no SalesOrderLineRet and is skipped. When pClosedStr is given,
              ' only lines whose IsManuallyClosed value equals it are kept.
              If Not SalesOrderLineRet Is Nothing AndAlso (pClosedStr = "" OrElse SalesOrderLineRet.IsManuallyClosed.GetValue = pClosedStr) Then

                ' Patterns use VB Like wildcards and are upper-cased before comparison. A match on
                ' either the description or the item on any line marks the order as kept.
                If Not ExistsOK Then
                  If pLineDescMustHave <> "" Then
                    QBGetVal(SalesOrderLineRet.Desc, Name, False, False, True)
                    If Name Like pLineDescMustHave.ToUpper Then ExistsOK = True    'must fall thru to term if not exist 
                  End If
                  If pLineItemMustHave <> "" Then
                    QBGetVal(SalesOrderLineRet.ItemRef, Name, False, False, True)
                    If Name Like pLineItemMustHave.ToUpper Then ExistsOK = True    'must fall thru to term if not exist 
                  End If
                End If


                If Not SalesOrderLineRet Is Nothing Then
                  If Not OrSalesOrderLineRet.SalesOrderLineRet.ItemRef Is Nothing Then
                    S = OrSalesOrderLineRet.SalesOrderLineRet.ItemRef.FullName.GetValue
                  End If
                  ' Lines are added here, before the order-level pattern check, so pColLines can
                  ' hold lines of an order that is later left out of pColTrns.
                  With pColLines
                    .Add(OrSalesOrderLineRet)
                  End With
                End If
              End If
              LineLoopCount = LineLoopCount + 1
              ' The count resets for each order. More than 30000 lines in one order shows the message
              ' and returns False.
              If LineLoopCount > 30000 Then
                'this has to stop here
                Msg = "SalesOrder Query Sub Next Line Loop encountered"
                fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
                retB = MyMsgBox(Msg, MsgBoxStyle.Critical, "TransImporter4", Nothing, Nothing)
                pOutReason = Msg
                SalesOrderQuerySub = False
                GoTo ExitPt
              End If


            Next
            ' An order is dropped when no line matched a given pattern.
            If Not ExistsOK Then
              Continue For
            End If
          End If
          '_________________________________________________________________' Unpack Data Ext for Ord line
          If Not SalesOrderRet.ORSalesOrderLineRetList Is Nothing AndAlso Not SalesOrderLineRet Is Nothing AndAlso Not SalesOrderLineRet.DataExtRetList Is Nothing Then
            For ExtNdx As Short = 0 To OrSalesOrderLineRet.SalesOrderLineRet.DataExtRetList.Count - 1
              DataExtRet = SalesOrderLineRet.DataExtRetList.GetAt(ExtNdx)
              If Not DataExtRet.OwnerID Is Nothing Then
                S = DataExtRet.OwnerID.GetValue
              End If
              S = DataExtRet.DataExtName.GetValue
              ExtType = DataExtRet.DataExtType.GetValue
              S = DataExtRet.DataExtValue.GetValue
            Next
          End If
NextPt:
          ' Each kept order goes into both output containers, and the result becomes True once at
          ' least one order is added.
          pColTrns.Add(SalesOrderRet)
          pTrnsLO.Add(SalesOrderRet)

          SalesOrderQuerySub = True
        Next

        ' Without the iterator, only one request is made.
        If Not UseIterator Then
          UseIterator = False
          Exit While
        End If

        ' The iterator ID links the next request to this result set; the remaining count ends the
        ' loop when it reaches 0.
        S = Response.iteratorID
        i = Response.iteratorRemainingCount

        '___________________Iteration on
        WhereAT = "IQS,  bIteration IsOn "

        ' The continuation request is rebuilt with only the iterator fields and the page size.
        RequestMsgSetQ.ClearRequests()
        RequestMsgSetQ.Attributes.OnError = ENRqOnError.roeStop

        SalesOrderQuery = RequestMsgSetQ.AppendSalesOrderQueryRq
        SalesOrderQuery.iterator.SetValue(ENiterator.itContinue)
        SalesOrderQuery.iteratorID.SetValue(S)
        SalesOrderQuery.ORTxnNoAccountQuery.TxnFilterNoAccount.MaxReturned.SetValue(pIterationMax)
        '________________________________________________________
        LabelUpdate(FormMain.lblMsg, "Doing SalesOrder Iteration, done=" & LoopCount & " to go=" & i, True, False, 5)
      End While


      '___________________________End Iteration
      Name = " Fnd=None"
      ' The closing status text shows both the count examined (LoopCount) and the count kept.
      If Not pTrnsLO Is Nothing Then Name = " Fnd=" & pTrnsLO.Count
      LabelUpdate(FormMain.lblMsg, "SalesOrder Query Sub Exit OK Total Sales Orders=" & LoopCount & Name, True, False, 5)

    Catch ex As Exception
      ' The reason text collects the error number, the message, any inner message and the stack
      ' trace, so it reaches the caller through pOutReason.
      pOutReason = "SalesOrder Query Su Err=" & Err.Number & " " & ex.Message
      If Not ex.InnerException Is Nothing Then
        pOutReason = pOutReason & " " & ex.InnerException.Message
      End If
      If Not ex.StackTrace Is Nothing Then
        pOutReason = pOutReason & " " & ex.StackTrace.ToString
      End If
      ' In test mode, Stop breaks into the debugger before the error is reported.
      If MyTesting Then Stop
      DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
    End Try
ExitPt:
    ' The exit log runs on the normal end, on every GoTo ExitPt and after the Catch block, and
    ' records the result and reason.
    fnDebug("SalesOrder Query Sub Exit " & SalesOrderQuerySub & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
  End Function



End Module
