' Queries QuickBooks through the QBFC16 request set for Other Name records, and finds vendor names
' in the module's cached vendor arrays. OtherNameQuerySub builds one query on the shared
' RequestMsgSetQ, filtered by ListID, by name or by modification range. It sends the query through
' QBSessionManager and copies each returned record into the caller's array and collection, and
' into the OtherName cache when the name is new. GetVendorNdx looks first in VendorNameAR or
' VendorAccntNOAR and calls VendorQuerySub only when asked to or when the name is missing, then
' reads the shared VendorRet that the query leaves behind. Both functions report problems through
' pOutReason and the shared retB, Msg and error fields.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports Interop

Partial Module qbCommon
#Region "OthName"
    ''' <summary>
    ''' Returns True once at least one record has been read; otherwise it stays False and the status
    ''' or error text goes to pOutReason. ListID outranks name, and the date filters apply only when
    ''' both are empty. A non-empty pMatchCriterion must be a numeric string, because CShort turns
    ''' it into the match enum value.
    ''' </summary>
    Public Function OtherNameQuerySub(Optional ByVal pName As String = "", Optional ByVal pMatchCriterion As String = "", Optional ByRef pListID As String = "", Optional ByVal pActive As QBFC16.ENActiveStatus = QBFC16.ENActiveStatus.asAll, Optional ByRef pCol As Collection = Nothing, Optional ByRef pAR() As String = Nothing, Optional ByVal pFromModDate As String = "", Optional ByVal pFromModTime As String = "", Optional ByVal pToModDate As String = "", Optional ByVal pToModTime As String = "", Optional ByVal pOwner As String = "0", Optional ByVal pUseIteration As Boolean = True, Optional ByVal pIterationMax As Integer = 250, Optional ByVal pAddToAR As Boolean = True, Optional ByVal pAddToCol As Boolean = True, Optional ByVal pCollectionClear As Boolean = True, Optional ByRef pOutReason As String = "") As Boolean
        Dim cnt As Long = 0
        Dim IterationRemaining As Integer = 1
        Dim TimeZone As String
        Dim NDX As Integer
        Dim IterationCnt As Integer
        Dim Name As String
        Dim IterationDone As Boolean
        Dim Ndx2 As Integer
        Dim OtherNameQueryRq As QBFC16.IOtherNameQuery
        Dim OtherNameRetList As QBFC16.IOtherNameRetList

        ' retB is reset here, so a value of 2 seen later can only come from
        ' OtherNameAddToARFromObj during this call.
        retB = 0
        pOutReason = ""
        On Error GoTo L2

        fnDebug("OtherName Query Sub Entered " & pName & "/" & pListID)
        WhereAT = "VQS INIT"
        OtherNameQueryRq = Nothing
        OtherNameRetList = Nothing
        If pCollectionClear Then CollectionClear(pCol)
        ' pAR always restarts as a one-slot array, even when pCollectionClear is False and the
        ' collection is kept.
        ReDim pAR(0)
        IterationDone = False
        QBOpen()

        ' The request set is shared module state, so old requests are cleared before the single
        ' OtherName query is appended; roeContinue lets QuickBooks go on after an error status.
        RequestMsgSetQ.ClearRequests()
        RequestMsgSetQ.Attributes.OnError = QBFC16.ENRqOnError.roeContinue
        OtherNameQueryRq = RequestMsgSetQ.AppendOtherNameQueryRq
        If Len(pListID) > 0 Then
            OtherNameQueryRq.ORListQuery.ListIDList.Add(pListID)
        ElseIf Len(pName) > 0 Then
            If Len(pMatchCriterion) > 0 Then
                OtherNameQueryRq.ORListQuery.ListFilter.ORNameFilter.NameFilter.MatchCriterion.SetValue(CShort(pMatchCriterion))
                OtherNameQueryRq.ORListQuery.ListFilter.ORNameFilter.NameFilter.Name.SetValue(pName)
            Else
                OtherNameQueryRq.ORListQuery.FullNameList.Add(pName)
            End If
        End If


        If Len(pName) = 0 And Len(pListID) = 0 Then
            If Not IsNothing(pFromModTime) And pFromModTime <> "" Then
                ' Builds one timestamp from the date part of pFromModDate and the time part of
                ' pFromModTime, padding each field to two digits, so month 3 and hour 7 become 03
                ' and 07 in yyyy-MM-dd HH:mm:ss form. The timestamp is sent with False as the
                ' second argument, while a date alone is sent with True.
                TimeZone = Year(pFromModDate) & "-" & VB6.Format(Month(pFromModDate), "00") & "-" & VB6.Format(Microsoft.VisualBasic.DateAndTime.Day(CDate(pFromModDate)), "00") & " " & VB6.Format(Microsoft.VisualBasic.DateAndTime.Hour(CDate(pFromModTime)), "00") & ":" & VB6.Format(Microsoft.VisualBasic.DateAndTime.Minute(CDate(pFromModTime)), "00") & ":" & VB6.Format(Microsoft.VisualBasic.DateAndTime.Second(CDate(pFromModTime)), "00")
                OtherNameQueryRq.ORListQuery.ListFilter.FromModifiedDate.SetValue(CDate(TimeZone), False)
            ElseIf pFromModDate <> "" Then
                OtherNameQueryRq.ORListQuery.ListFilter.FromModifiedDate.SetValue(CDate(pFromModDate), True)
            End If

            If Not IsNothing(pToModTime) And pToModTime <> "" Then
                TimeZone = Year(pToModDate) & "-" & Format(Month(pToModDate), "00") & "-" & VB6.Format(Microsoft.VisualBasic.DateAndTime.Day(CDate(pToModDate)), "00") & " " & VB6.Format(Microsoft.VisualBasic.DateAndTime.Hour(CDate(pToModTime)), "00") & ":" & VB6.Format(Microsoft.VisualBasic.DateAndTime.Minute(CDate(pToModTime)), "00") & ":" & VB6.Format(Microsoft.VisualBasic.DateAndTime.Second(CDate(pToModTime)), "00")
                OtherNameQueryRq.ORListQuery.ListFilter.ToModifiedDate.SetValue(CDate(TimeZone), False)
            ElseIf pToModDate <> "" Then
                OtherNameQueryRq.ORListQuery.ListFilter.ToModifiedDate.SetValue(CDate(pToModDate), True)
            End If

        End If

        IterationRemaining = 1
        If Len(pName) = 0 And Len(pListID) = 0 Then
            If pFromModTime <> "" And pFromModTime <> "" Then
                TimeZone = Year(pFromModDate) & "-" & VB6.Format(Month(pFromModDate), "00") & "-" & VB6.Format(Microsoft.VisualBasic.DateAndTime.Day(CDate(pFromModDate)), "00") & " " & VB6.Format(Microsoft.VisualBasic.DateAndTime.Hour(CDate(pFromModTime)), "00") & ":" & VB6.Format(Microsoft.VisualBasic.DateAndTime.Minute(CDate(pFromModTime)), "00") & ":" & VB6.Format(Microsoft.VisualBasic.DateAndTime.Second(CDate(pFromModTime)), "00")
                OtherNameQueryRq.ORListQuery.ListFilter.FromModifiedDate.SetValue(CDate(TimeZone), False)
            ElseIf pFromModDate <> "" Then
                OtherNameQueryRq.ORListQuery.ListFilter.FromModifiedDate.SetValue(CDate(pFromModDate), True)
            End If

            If pToModTime <> "" AndAlso pToModTime <> "" Then
                TimeZone = Year(pToModDate) & "-" & VB6.Format(Month(pToModDate), "00") & "-" & VB6.Format(Microsoft.VisualBasic.DateAndTime.Day(CDate(pToModDate)), "00") & " " & VB6.Format(Microsoft.VisualBasic.DateAndTime.Hour(CDate(pToModTime)), "00") & ":" & VB6.Format(Microsoft.VisualBasic.DateAndTime.Minute(CDate(pToModTime)), "00") & ":" & VB6.Format(Microsoft.VisualBasic.DateAndTime.Second(CDate(pToModTime)), "00")
                OtherNameQueryRq.ORListQuery.ListFilter.ToModifiedDate.SetValue(CDate(TimeZone), False)
            ElseIf pToModDate <> "" Then
                OtherNameQueryRq.ORListQuery.ListFilter.ToModifiedDate.SetValue(CDate(pToModDate), True)
            End If
        End If


        Do While (IterationRemaining) 'Iterates through all possible responses
            If Not DoingQBOE Then
                ' The owner list is added only when DoingQBOE is False; pOwner defaults to "0".
                QBAddVal(OtherNameQueryRq.OwnerIDList, pOwner, False)
            End If
            fnDebug("OtherName Query Sub issuing Iterator Remaining=" & IterationRemaining)
            ResponseMsgSetQ = Nothing
            ResponseMsgSetQ = QBSessionManager.DoRequests(RequestMsgSetQ)
            ' Only the first response is read, which matches the single request appended above.
            Response = ResponseMsgSetQ.ResponseList.GetAt(0)
            StatusCode = Response.StatusCode
            StatusMessage = Response.StatusMessage
            StatusSeverity = Response.StatusSeverity
            Msg = "Custome Query Status: Code = " & StatusCode & ", Message = " & StatusMessage & ", Severity = " & StatusSeverity & vbCrLf
            ' Any non-zero code ends the loop with the status text in pOutReason, unless the
            ' message is "ignore" in any letter case; that case falls through and reads the
            ' detail.
            If StatusCode <> 0 Then
                If LCase(StatusMessage) = "ignore" Then
                Else
                    pOutReason = Msg
                    Exit Do
                End If
            End If
            OtherNameRetList = Response.Detail
            If OtherNameRetList IsNot Nothing Then
                ' Grows pAR by the record count while keeping the old slots, but names are then
                ' written from index 0. Three records added to the fresh one-slot array give an
                ' upper bound of 4, with names in slots 0 to 2.
                ReDim Preserve pAR(pAR.Length + OtherNameRetList.Count)
                For Ndx2 = 0 To OtherNameRetList.Count - 1
                    cnt = cnt + 1
                    OtherNameQuerySub = True
                    OtherNameRet = OtherNameRetList.GetAt(Ndx2)
                    ' Reading Name and CompanyName is guarded, so a missing field does not jump to
                    ' L2.
                    On Error Resume Next
                    Name = OtherNameRet.Name.GetValue
                    If OtherNameRet.CompanyName IsNot Nothing Then
                        Name = OtherNameRet.CompanyName.GetValue
                    End If
                    On Error GoTo L2
                    ' The value stored in pAR and checked against the cache is the record's Name.
                    Name = OtherNameRet.Name.GetValue

                    ' pCol must be a real Collection whenever pAddToCol is True, because Add is
                    ' called on it directly and any error goes to L2.
                    If pAddToCol Then
                        pCol.Add(OtherNameRet)
                    End If
                    pAR(Ndx2) = Name

                    If pAddToAR Then
                        ' Only names not yet in OtherNameNameAR are added to the cache; the index
                        ' argument is -99 for an unfiltered query and -999 otherwise.
                        NDX = Array.IndexOf(OtherNameNameAR, Name)
                        If NDX < 0 Then
                            IterationCnt = -999
                            If pName = "" And pListID = "" Then IterationCnt = -99
                            If Not OtherNameAddToARFromObj(OtherNameRet, IterationCnt, pOutReason) Then
                                ' retB 2 from the add routine stops all processing and skips the
                                ' remaining records.
                                If retB = 2 Then GoTo TheEnd
                            End If
                        End If
                    End If
TCont:
                Next Ndx2
            End If
TryAgain:
            If Not IterationDone Then Exit Do
        Loop
TheEnd:
        fnDebug("OtherName Query Sub end sub " & OtherNameQuerySub & pOutReason & " cnt=" & cnt)
        Exit Function
L2:
        ' In MyTesting mode the handler stops and retries the failing statement. Otherwise it logs
        ' the request XML, reports a critical error and resumes at TheEnd, so the result stays
        ' True if any record was read before the error.
        Ern = Err.Number : Erd = Err.Description
        Msg = "OtherName Query Sub Err=" & Ern & " " & Erd
        If MyTesting Then Stop : Resume
        pOutReason = Msg
        If RequestMsgSetQ IsNot Nothing Then
            fnDebug("Request=" & RequestMsgSetQ.ToXMLString)
        Else
            fnDebug("Request is nothing ")
        End If
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg)
        Resume TheEnd
    End Function
#End Region

#Region "Vendor"

    ''' <summary>
    ''' Returns the vendor's slot in VendorNameAR, or a negative code: -4 when no name, ListID or
    ''' account number is given, -500 when the forced query fails, and -1 when the vendor is neither
    ''' cached nor found by the query. pOutRetObj is filled only when a query ran.
    ''' </summary>
    Public Function GetVendorNdx(ByVal pName As String, Optional ByVal pDoQueryAlways As Boolean = False, Optional ByVal pDoQueryIfNotInNdx As Boolean = True, Optional ByVal pListID As String = "", Optional ByVal pAccntNo As String = "", Optional ByRef pOutRetObj As QBFC16.IVendorRet = Nothing, Optional ByRef pOutName As String = "", Optional ByRef pOutLastIndex As Integer = -3, Optional ByRef pOutReason As String = "") As Integer
        Dim N As Integer
        Dim CompName As String = ""
        Dim RetVal As Integer = -4
        On Error GoTo L2

        fnDebug("Get Vendor Ndx " & pName & " " & pDoQueryAlways & " " & pDoQueryIfNotInNdx)

        pOutReason = ""
        pOutRetObj = Nothing
        pOutName = ""
        pOutLastIndex = -4
        ' Inputs are trimmed, so text made only of spaces counts as empty in the check below.
        pName = Trim(pName)
        pListID = Trim(pListID)
        pAccntNo = Trim(pAccntNo)

        If pName = "" And pAccntNo = "" And pListID = "" Then
            pOutReason = "No Name, ListID or AccntNo"
            GoTo TheEnd
        End If

        ' CheckVendorBounds is called to set up the cache when VendorNameAR has not been created
        ' yet.
        If VendorNameAR Is Nothing Then CheckVendorBounds(True, 10, 100, -9, False)
        If pName = "" And pAccntNo <> "" And pListID = "" Then
            ' The account-number lookup tries the text as given, then upper-cased, and returns -1
            ' if neither matches; it never queries QuickBooks.
            RetVal = Array.IndexOf(VendorAccntNOAR, pAccntNo)

            If RetVal < 0 Then
                RetVal = Array.IndexOf(VendorAccntNOAR, pAccntNo.ToUpper)
            End If

            ' pOutLastIndex holds the last match of the upper-cased number, so a value that
            ' differs from the result shows that the number occurs more than once.
            pOutLastIndex = Array.LastIndexOf(VendorAccntNOAR, pAccntNo.ToUpper)
            If RetVal > -1 Then pOutName = VendorNameAR(RetVal)
            GoTo TheEnd
        End If

        ' A forced query also passes pListID; on success, the shared VendorRet left by
        ' VendorQuerySub is handed back.
        If pDoQueryAlways And pName <> "" Then
            If Not VendorQuerySub(pName, "", pListID, QBFC16.ENActiveStatus.asAll, Nothing, Nothing, "", "", "", "", "0", True, 250, True, True, True, pOutReason) Then
                RetVal = -500
                GoTo TheEnd
            Else
                pOutRetObj = VendorRet
            End If
        End If

        CompName = UCase(pName)
        If VendorNameAR Is Nothing Then CheckVendorBounds(True, 10, 100, -9, False)

        ' Tries an exact match first, then a case-insensitive scan over the filled slots 0 to
        ' VendorNdx - 1.
        RetVal = Array.IndexOf(VendorNameAR, pName)

        If RetVal < 0 Then
            ' When nothing matches, the For loop leaves N equal to VendorNdx, the first free slot,
            ' which the add below uses.
            For N = 0 To VendorNdx - 1
                If CompName = UCase(VendorNameAR(N)) Then
                    RetVal = N
                    Exit For
                End If
            Next
        End If

        If RetVal < 0 Then
            If pDoQueryIfNotInNdx Then
                ' No second query is sent when the forced query already ran; its VendorRet is
                ' reused.
                If Not pDoQueryAlways Then
                    If Not VendorQuerySub(pName, "", "", QBFC16.ENActiveStatus.asAll, Nothing, Nothing, "", "", "", "", "0", True, 250, True, True, True, pOutReason) Then
                        RetVal = -1
                        GoTo TheEnd
                    End If
                End If

                pOutRetObj = VendorRet
                ' With VendorNdx 12 and no match, the vendor is written to slot 12, 12 is
                ' returned, and VendorNdx becomes 13. Only retB 2 from the add aborts, with RetVal
                ' still negative; any other failure still claims the slot.
                If Not VendorAddToARFromObj(VendorRet, N, pOutReason) Then
                    If retB = 2 Then GoTo TheEnd
                End If

                RetVal = N
                VendorNdx = N + 1
                pOutName = pOutRetObj.Name.GetValue
            End If
        End If
TheEnd:
        fnDebug("Get Vendor Ndx exit " & RetVal & " " & pOutReason)
        Return RetVal
L2:
        Ern = Err.Number : Erd = Err.Description
        Msg = "Get Vendor Ndx Err=" & Ern & " " & Erd
        If MyTesting Then
            Stop
            If Ern = 438 Or Ern = qbErrNotInVer Then Resume Next
            Resume
        End If
        pOutReason = Msg
        ' Error 438 (object does not support the property or method) and qbErrNotInVer skip the
        ' failing statement and carry on. Any other error is reported as critical, and the
        ' function returns the current RetVal.
        If Ern = 438 Or Ern = qbErrNotInVer Then Resume Next
        pOutReason = Msg
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg)
        Resume TheEnd
    End Function
#End Region




End Module
