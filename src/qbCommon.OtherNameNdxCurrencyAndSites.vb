' Looks up QuickBooks other names, currencies and inventory sites through the QBFC SDK and caches
' the results in module-level arrays and variables shared with the rest of qbCommon.
' GetOtherNameNdx searches the cached other-name arrays, loading them with a full
' OtherNameQuerySub on first use and, when a name is missing, querying that name and appending it
' to the cache. GetCurrencyName fills the currency arrays once through CurrencyQuerySub and then
' maps a currency code to its name. InventorySiteQuerySub opens the session when needed, queries
' the sites and records the default site. Every routine routes errors through a shared handler
' that records Ern and Erd, ignores error 438 and qbErrNotInVer, and otherwise reports the error
' through DoErrorsNoReturn.
Option Strict Off
Option Explicit On

Imports Interop.QBFC16
Imports System.IO.Directory
Imports Microsoft.VisualBasic.FileIO

Partial Module qbCommon
    ' so it is the same name as the other module variable for AR and AP


    ''' <summary>
    ''' Get the index for the Other name in the arrays
    ''' QB States we can have one or more
    ''' </summary>
    ''' <param name="pName"></param>
    ''' <param name="pDoQueryAlways"></param>
    ''' <param name="pDoQueryIfNotInNdx"></param>
    ''' <param name="pListID"></param>
    ''' <param name="pAccntNo"></param>
    ''' <param name="pOutRetObj"></param>
    ''' <param name="pOutName"></param>
    ''' <param name="pOutLastIndex">Used to find the max index for that Number in the list,
    ''' used for Employee and Other names when there may be more than one
    ''' with the same account number</param>
    ''' <param name="pOutReason"></param>
    ''' <returns>Other Name Query Ndx</returns>
    Public Function GetOtherNameNdx(ByVal pName As String, Optional ByVal pDoQueryAlways As Boolean = False, Optional ByVal pDoQueryIfNotInNdx As Boolean = True,
                                    Optional pListID As String = "", Optional pAccntNo As String = "",
                                    Optional ByRef pOutRetObj As IOtherNameRet = Nothing, Optional ByRef pOutName As String = "",
                                    Optional ByRef pOutLastIndex As Integer = -3, Optional ByRef pOutReason As String = "") As Integer

        Dim i As Integer
        Dim t As String = ""
        ' Result index, and the sentinel returned when nothing is found: -4 if there is no input
        ' or an early exit, -500 if a forced query fails, and -1 if the query for a missing name
        ' fails.
        Dim lInd As Integer = -4
        On Error GoTo Err_
        Dim s As String = "Get OtherName Ndx " & pName & " " & pDoQueryAlways & " " & pDoQueryIfNotInNdx
        fnDebug(s)
        ' Outputs are reset on entry, so values from an earlier call never leak into this one.
        pOutReason = "" ' default
        pOutRetObj = Nothing
        pOutName = ""
        pOutLastIndex = -4
        pName = Trim(pName)
        pListID = Trim(pListID)
        pAccntNo = Trim(pAccntNo)
        If pName = "" And pAccntNo = "" And pListID = "" Then
            pOutReason = "No Name, ListID or AccntNo"
            GoTo Exit_
        End If

        ' On first use the cache is empty, so it is sized and filled with an unfiltered query. A
        ' failure stops the lookup only when retB is 2; any other failure falls through to the
        ' array search.
        If OtherNameAccntNoAR Is Nothing Then
            CheckOtherNameBounds()
            If Not OtherNameQuerySub(, , , , , , , , , , , , , , , , pOutReason) Then
                If retB = 2 Then
                    GoTo Exit_
                Else

                End If
            End If
        End If

        ' An account-number-only lookup is an exact match against the upper-cased key. The first
        ' hit gives the index, and LastIndexOf gives the highest duplicate. For example, if the
        ' number sits at slots 2 and 7, the result is 2 and pOutLastIndex is 7.
        If pName = "" And pAccntNo <> "" And pListID = "" Then ' Get by Account no only
            lInd = Array.IndexOf(OtherNameAccntNoAR, pAccntNo.ToUpper)
            If lInd < 0 Then
                lInd = Array.IndexOf(OtherNameAccntNoAR, pAccntNo.ToUpper)
            End If
            pOutLastIndex = Array.LastIndexOf(OtherNameAccntNoAR, pAccntNo.ToUpper)
            If lInd > -1 Then pOutName = OtherNameNameAR(lInd)
            GoTo Exit_
        End If

        ' A forced query refreshes OtherNameRet for this name before the cache search, and the
        ' refresh is kept in pOutRetObj even if the name is then found in the arrays.
        If pDoQueryAlways = True AndAlso Not pName = "" Then
            If Not OtherNameQuerySub(pName, , pListID, , , , , , , , , , , , , , pOutReason) Then lInd = -500 : GoTo Exit_
            pOutRetObj = OtherNameRet

        End If
        t = UCase(pName)

        If OtherNameNameAR Is Nothing Then
            CheckOtherNameBounds()
        End If

        ' An exact match is tried first. If it fails, a case-insensitive scan covers only the
        ' filled slots from 0 to OtherNameNdx - 1.
        lInd = Array.IndexOf(OtherNameNameAR, pName)
        If lInd < 0 Then
            For i = 0 To OtherNameNdx - 1
                If t = UCase(OtherNameNameAR(i)) Then
                    lInd = i
                    Exit For
                End If
            Next i
        End If
        ' A name still not found in the cache is queried by name only when pDoQueryIfNotInNdx is
        ' set. Otherwise the result stays negative.
        If lInd < 0 Then
            If pDoQueryIfNotInNdx Then  'This needs to be screened if OTHERNAME is previously known


                ' When pDoQueryAlways was set, the query already ran above, so it is not repeated
                ' here and OtherNameRet still holds its result.
                If pDoQueryAlways = False AndAlso Not OtherNameQuerySub(pName, , , , , , , , , , , , , , , , pOutReason) Then 'Does FULLNAMELIST
                    lInd = -1
                    GoTo Exit_
                End If
                pOutRetObj = OtherNameRet
                'Add it to AR
                If Not OtherNameAddToARFromObj(OtherNameRet, i, pOutReason) Then
                    If retB = 2 Then
                        GoTo Exit_
                    Else

                    End If
                End If
                ' The count grows past the new slot. For example, with OtherNameNdx = 5, the new
                ' name lands at 5 and the count becomes 6.
                lInd = i
                OtherNameNdx = i + 1
                pOutName = pOutRetObj.Name.GetValue
            End If
        End If

Exit_:

        s = "Get OtherName Ndx exit " & lInd & ", Reason=" & pOutReason
        fnDebug(s)
        Return lInd

' With MyTesting set, execution breaks and retries the failing statement, or skips it for the
' ignorable errors. Otherwise any other error is reported and the function returns whatever lInd
' held.
Err_:
        Ern = Err.Number
        Erd = Err.Description
        pOutReason = "Get OtherName Ndx Err=" & Ern & " " & Erd
        If MyTesting Then
            Debugger.Break()
            If Ern = 438 OrElse Ern = qbErrNotInVer Then
                Resume Next
            End If
            Resume
        End If
        If Ern = 438 OrElse Ern = qbErrNotInVer Then
            Resume Next
        Else
            DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & pOutReason, "YES to continue, NO to terminate",
                MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)

            Resume Exit_
        End If
    End Function

    ''' <summary>
    ''' Runs one currency query, filtered by name and/or ListID when given, on RequestMsgSetC. Each
    ''' currency is returned as one row across the parallel ByRef arrays, and its ret object is
    ''' added to pCol. The result is True once at least one currency row has been read.
    ''' </summary>
    Public Function CurrencyQuerySub(Optional ByRef pName As String = "",
                                    Optional ByRef pListID As String = "",
                                    Optional ByRef pFNAR() As String = Nothing,
                                    Optional ByRef pNmAR() As String = Nothing,
                                    Optional ByRef pCodeAR() As String = Nothing,
                                    Optional ByRef pOutDecimalPlacesAR() As Short = Nothing,
                                    Optional ByRef pOutSymbolAR() As String = Nothing,
                                    Optional ByRef pOutThousandSepAR() As String = Nothing,
                                    Optional ByRef piSymbolPosAR() As String = Nothing,
                                    Optional ByRef pXRateDblAR() As Double = Nothing,
                                    Optional ByRef pCountryAR() As String = Nothing,
                                    Optional ByRef pSDecSepAR() As String = Nothing,
                                    Optional ByRef pCol As Collection = Nothing) As Boolean

        'For Response Code Values see: 
        ' https://developer-static.intuit.com/qbsdk-current/common/newosr/index.html 

        Dim fn1, Nm, xRate As String
        Dim retBQ As Boolean
        Dim i As Integer = 0
        Dim j As Short

        On Error GoTo Err_
        WhereAT = "CurQS Entry"

        CollectionClear(pCol)
        j = 0
        ' Every output array is reset to one element first, so callers always get non-null arrays
        ' even when the query fails or returns nothing.
        ReDim pFNAR(j)
        ReDim pNmAR(j)
        ReDim pCodeAR(j)
        ReDim pCountryAR(j)
        ReDim pOutDecimalPlacesAR(j)
        ReDim pXRateDblAR(j)
        ReDim pSDecSepAR(j)
        ReDim pOutThousandSepAR(j)
        ReDim piSymbolPosAR(j)
        ReDim pOutSymbolAR(j)
        fn1 = "Currency Query Sub Entered "
        fnDebug(fn1)

        RequestMsgSetC.ClearRequests()

        CurrencyQuery = RequestMsgSetC.AppendCurrencyQueryRq

        QBAddVal(CurrencyQuery.ORListQuery.FullNameList, pName)
        QBAddVal(CurrencyQuery.ORListQuery.ListIDList, pListID)
        WhereAT = "CQS,  DODQ"


        ResponseMsgSetC = QBSessionManager.DoRequests(RequestMsgSetC)

        WhereAT = "CurQS after Do Rq"
        ResponseList = ResponseMsgSetC.ResponseList

        For i = 0 To ResponseList.Count - 1
            Response = ResponseList.GetAt(i)
            StatusCode = Response.StatusCode
            StatusMessage = Response.StatusMessage
            ' For QBOE, status 1030 ends the response loop at once, and the function returns
            ' whatever retBQ holds.
            If DoingQBOE And StatusCode = 1030 Then GoTo L0
            WhereAT = "CQS,  RESPONSE CODE=" & StatusCode

            ' Only status 0 and 530 are read. Any other status has its message and the request and
            ' response XML written to the debug log.
            If Response.StatusCode = 0 Or StatusCode = 530 Then

                If Not (Response.Detail Is Nothing) Then
                    ResponseType = Response.Type.GetValue()

                    CurrencyRetList = Response.Detail 'always a CurrencyRetList
                    'We  re do this new dims so the most recent FULLNAMElIST matches properly
                    ' We should always have a FullNameList  Either a name, nothing (all), or a partial name followed by :
                    j = CurrencyRetList.Count
                    ' The arrays are sized to Count, which leaves one spare slot at the end. For
                    ' example, 3 currencies give UBound 3 with data in slots 0 to 2, and
                    ' GetCurrencyName relies on this when it uses UBound as the count.
                    ReDim pFNAR(j)
                    ReDim pNmAR(j)
                    ReDim pCodeAR(j)
                    ReDim pCountryAR(j)
                    ReDim pOutDecimalPlacesAR(j)
                    ReDim pXRateDblAR(j)
                    ReDim pSDecSepAR(j)
                    ReDim pOutThousandSepAR(j)
                    ReDim piSymbolPosAR(j)
                    ReDim pOutSymbolAR(j)
                    WhereAT = "CurQS doing list j=" & j
                    For j = 0 To CurrencyRetList.Count - 1


                        retBQ = True
                        CurrencyRet = CurrencyRetList.GetAt(j)
                        Nm = CurrencyRet.Name.GetValue()
                        pCol.Add(CurrencyRet)
                        pFNAR(j) = Nm
                        pNmAR(j) = Nm
                        WhereAT = "CQS, Code  j=" & j & " " & Nm
                        QBGetVal(CurrencyRet.CurrencyCode, pCodeAR(j), False, False, False)
                        WhereAT = "CQS, Country  j=" & j & " " & Nm
                        QBGetVal(CurrencyRet.CurrencyCode, pCountryAR(j), False, False, False)
                        WhereAT = "CQS, Dec Places  j=" & j & " " & Nm
                        QBGetVal(CurrencyRet.CurrencyFormat.DecimalPlaces, pOutDecimalPlacesAR(j), False, False, False)
                        WhereAT = "CQS, xRate Places  j=" & j & " " & Nm
                        QBGetVal(CurrencyRet.ExchangeRate, xRate, False, False, False)
                        ' The exchange rate is read as text and converted by ValDecSymFun.
                        pXRateDblAR(j) = ValDecSymFun(xRate, "")

                        WhereAT = "CQS, DecSep  j=" & j & " " & Nm

                        QBGetVal(CurrencyRet.CurrencyFormat.DecimalSeparator, pSDecSepAR(j), False, False, False)
                        WhereAT = "CQS, Thousands sep  j=" & j & " " & Nm
                        QBGetVal(CurrencyRet.CurrencyFormat.ThousandSeparator, pOutThousandSepAR(j), False, False, False)
                        ReDim sAR(20)
                        i = 0
                        ' The row whose name equals CurrencyHomeName sets the module's home
                        ' currency code and index.
                        If pNmAR(j) = CurrencyHomeName Then
                            CurrencyHomeCode = pCodeAR(j)
                            CurrencyHomeNdx = j
                        End If
                        WhereAT = "CQS,  j=" & j
                    Next j

                End If
            Else  ' No names
                fnDebug(Response.StatusMessage)
                fnDebug(RequestMsgSetC.ToXMLString)
                fnDebug(ResponseMsgSetC.ToXMLString)
            End If
        Next i
L0:
        fn1 = "Currency Query Sub Exit " & retBQ
        fnDebug(fn1)

        Return retBQ

Err_:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Currency Query Sub err=" & Ern & " " & Erd & vbCrLf & WhereAT
        ' qbErrNotInVer is logged and ends the query, while error 438 skips the failing statement.
        ' Any other error is reported and the function returns retBQ as it stood.
        If Ern = qbErrNotInVer Then
            fnDebug(Msg)

            Resume L0
        End If

        If MyTesting Then
            If Ern = 438 Then Resume Next
            Debugger.Break()
            Resume
        End If

        If Ern = 438 Then Resume Next
        If Ern = qbErrNotInVer Then
            Resume L0
        End If

        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate",
                MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)

        Resume L0
    End Function
    ''' <summary>
    ''' Returns the name for a currency code, or the code itself when no match exists. A match also
    ''' sets pOutNdx and the module's ThisCurrencyNdx.
    ''' </summary>
    Public Function GetCurrencyName(Optional ByRef pCode As String = "", Optional ByRef pOutNdx As Short = -1) As String
        'Here we set the arrays and variables for ALL items pulled from AR
        Dim i As Integer = 0
        Dim s As String

        Dim dNt As String
        On Error GoTo Err_

        dNt = pCode ' default
        ' CurrencyNdx = 0 means not yet loaded. A failed load sets -44, and an ignored error sets
        ' -33, so after either one the query is not retried and the search below is skipped.
        If CurrencyNdx = 0 Then  'Get it first time
            If CurrencyQuerySub(, , , CurrencyNameAR, CurrencyCodeAR, CurrencyDecPlacesIntAR, CurrencySymbolAR, , , CurrencyXRateAR) = False Then
                CurrencyNdx = -44
            Else
                ' UBound equals the row count because of the spare trailing slot.
                CurrencyNdx = UBound(CurrencyNameAR)
            End If
        End If
        If CurrencyNdx > 0 Then
            s = UCase(pCode)
            For i = 0 To CurrencyNdx - 1
                ' The code comparison ignores case, and an empty code never matches, so it is
                ' returned unchanged.
                If UCase(CurrencyCodeAR(i)) = s And Not pCode = "" Then
                    dNt = CurrencyNameAR(i)
                    ThisCurrencyNdx = i
                    pOutNdx = i
                    Exit For
                End If
            Next i
        End If


        Return dNt

Err_:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Get Currency Name Err=" & Ern & " " & Erd
        If MyTesting Then
            Debugger.Break()

            If Ern = 438 Or Ern = qbErrNotInVer Then CurrencyNdx = -33 : Resume Next
            Resume
        End If

        If Ern = 438 Or Ern = qbErrNotInVer Then CurrencyNdx = -33 : Resume Next
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate",
                MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        Return dNt

    End Function

    ''' <summary>
    ''' Queries inventory sites by ListID, or by name when no ListID is given, optionally filtered
    ''' by active status. The result is True when at least one site comes back.
    ''' </summary>
    Public Function InventorySiteQuerySub(Optional ByRef pName As String = "", Optional ByVal pListID As String = "",
                                    Optional ByRef pCol As Collection = Nothing, Optional ByRef poutFNAR() As String = Nothing, Optional pActive As String = "",
                                    Optional ByRef pOutNameAR() As String = Nothing, Optional ByRef pOutReason As String = "") As Boolean

        Dim retbIS As Boolean
        Dim i, j As Integer

        'For Response Code Values see: 
        ' https://developer-static.intuit.com/qbsdk-current/common/newosr/index.html 

        Dim fn1 As String

        On Error GoTo Err_
        ' retB is reset to 0 here. The error path also leaves it at 0.
        retB = 0
        pOutReason = ""
        fn1 = "Inventory Site Query Sub Entered " & pName & "/" & pListID
        fnDebug(fn1)
        CollectionClear(pCol)

        ReDim pOutNameAR(0)
        ReDim poutFNAR(0)
        fn1 = "" ' Open in case not already open.
        ' QBOpen is given an empty string and opens the session only if it is not already open.
        QBOpen(fn1)
        ' When sites are unsupported, the function returns False and the reason explains why.
        If IsInventorySitesSupported = False Then
            pOutReason = "Inventory Sites not supported by QuickBooks"
            GoTo L0
        End If
        RequestMsgSet.ClearRequests()
        InventorySiteQuery = RequestMsgSet.AppendInventorySiteQueryRq
        ' roeContinue lets the session keep processing the request set after an error in one
        ' request.
        RequestMsgSet.Attributes.OnError = ENRqOnError.roeContinue
        QBSetVal(InventorySiteQuery.ORInventorySiteQuery.InventorySiteFilter.ActiveStatus, pActive, , , , , , CurrencyPurchaseFormat)


        ' Set the query filters
        If Len(pListID) > 0 Then
            ' A ListID takes precedence, and the name filter is used only when the ListID is
            ' empty.
            InventorySiteQuery.ORInventorySiteQuery.ListIDList.Add(pListID)
        Else
            QBAddVal(InventorySiteQuery.ORInventorySiteQuery.FullNameList, pName)
        End If
        ResponseMsgSet = QBSessionManager.DoRequests(RequestMsgSet)

        ResponseList = ResponseMsgSet.ResponseList
        For j = 0 To ResponseList.Count - 1
            Response = ResponseList.GetAt(j)
            StatusCode = Response.StatusCode
            StatusMessage = Response.StatusMessage
            StatusSeverity = Response.StatusSeverity
            ' Only status 0 responses of the InventorySiteQuery type are read.
            If Response.StatusCode = 0 Then

                If Not (Response.Detail Is Nothing) Then
                    ResponseType = Response.Type.GetValue()
                    If ResponseType = ENResponseType.rtInventorySiteQueryRs Then
                        InventorySiteRetList = Response.Detail
                        ReDim pOutNameAR(InventorySiteRetList.Count)
                        ReDim poutFNAR(InventorySiteRetList.Count)
                        For i = 0 To InventorySiteRetList.Count - 1

                            InventorySiteRet = InventorySiteRetList.GetAt(i)
                            retbIS = True
                            InventorySiteName = InventorySiteRet.Name.GetValue
                            fn1 = InventorySiteRet.Name.GetValue
                            If Not InventorySiteRet.IsActive Is Nothing Then
                                Dim A As String = InventorySiteRet.IsActive.GetValue
                            End If

                            ' The default site's ListID and name are stored in module variables
                            ' for use elsewhere.
                            If InventorySiteRet.IsDefaultSite.GetValue = True Then
                                InventorySiteDefaultListID = InventorySiteRet.ListID.GetValue
                                InventorySiteDefaultName = InventorySiteName
                            End If
                            ' The collection and the name array are filled only for an unfiltered
                            ' name query. A name lookup only updates InventorySiteName and the
                            ' default-site values.
                            If Len(pName) = 0 Then
                                pCol.Add(InventorySiteRet)
                                pOutNameAR(i) = InventorySiteRet.Name.GetValue
                            End If

                        Next i

                    End If ' response type
                End If
            End If ' <>0
        Next j
L0:
        ' i here is the number of sites iterated in the last list read.
        fn1 = "Inventory Site Query Exit " & retbIS & " " & pOutReason & " Cnt=" & i
        fnDebug(fn1)
        Return retbIS


Err_:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Get Inventory Site Query " & Ern & " " & Erd & " " & WhereAT
        If MyTesting Then
            Debugger.Break()
            Resume
        Else
            retB = 0
            Msg = "the program had an error get the Inventory Sites from QuickBooks " & vbCrLf & Msg
            pOutReason = Msg
            DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & Msg,
                           "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)

        End If
        ' Every error path ends at L0, returning retbIS as it stood, with pOutReason carrying the
        ' message when not testing.
        Resume L0
    End Function

End Module
