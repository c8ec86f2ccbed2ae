' Queries employee records through the QBFC request set and session objects that the qbCommon
' module shares. EmployeeQuerySub chooses one filter: a ListID first, otherwise a name, otherwise
' an optional modified-date window. It sends a single request and walks the employees that come
' back. Each employee can be added to the caller's list and have its name written into the
' caller's string array. If the name is not yet in EmployeeFNAR, the employee is also passed to
' EmployeeAddToARFromObj. Failures are reported through pOutReason, and the result is True once
' any employee has been returned.
Option Strict Off
Option Explicit On

Imports Interop.QBFC16
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.FileIO

Partial Module qbCommon

#Region "Employee"

    Public Function EmployeeQuerySub(Optional ByVal pName As String = "", Optional ByVal pMatchCriterion As String = "",
         Optional ByRef pListID As String = "",
         Optional ByVal pActive As ENActiveStatus = ENActiveStatus.asAll,
         Optional ByRef pCol As List(Of IEmployeeRet) = Nothing,
         Optional ByRef pAR() As String = Nothing,
         Optional ByVal pFromModDate As String = "", Optional ByVal pFromModTime As String = "",
         Optional ByVal pToModDate As String = "", Optional ByVal pToModTime As String = "",
         Optional ByVal pOwner As String = "0",
         Optional ByVal pUseIteration As Boolean = True, Optional ByVal pIterationMax As Integer = 250,
         Optional pAddToAR As Boolean = True, Optional pAddToCol As Boolean = True,
         Optional ByVal pCollectionClear As Boolean = True,
         Optional ByRef pOutEmployeeRet As IEmployeeRet = Nothing, Optional ByRef pOutReason As String = "") As Boolean

        ' 033021 fixed bug where above false woudl not add to pCol but would add to pAR pAdded if found in pAR

        Dim hasrows As Boolean
        Dim myName As String
        Dim i As Integer
        Dim ii As Integer
        Dim More As Boolean
        Dim Remaining As Integer = 1
        Dim cnt As Long = 0
        retB = 0

        Dim MyEmployeeQuery As IEmployeeQuery
        Dim MyEmployeeRetList As IEmployeeRetList

        ' An empty pOutReason on return means that no status error and no exception occurred.
        pOutReason = ""

        Try
            fnDebug("Employee Query Sub Entered " & pName & "/" & pListID, 5, False, True, True, False, False, False, 2000000, 0, "")
            WhereAT = "VQS INIT" ' QB Init

            ' With clearing on, the caller always gets back a list that holds only this query's
            ' employees. With clearing off, new employees are appended to whatever pCol already
            ' holds.
            If pCollectionClear = True Then 'clear TransactionsCol before starting
                If pCol IsNot Nothing Then
                    pCol.Clear()
                Else
                    pCol = New List(Of IEmployeeRet)
                End If
            End If

            If pAddToCol AndAlso pCol Is Nothing Then pCol = New List(Of IEmployeeRet)

            ' pAR is reset on every call, whatever pCollectionClear says.
            ReDim pAR(0) ' GetQBEntries appends ONLY therefore FirstEntrys ReDimmed there
            More = False

            QBOpen("", ENOpenMode.omDontCare, "", False, "")
            ' RequestMsgSetQ is shared, so requests left in it by earlier calls are cleared first.
            ' That way, only this employee query is sent.
            RequestMsgSetQ.ClearRequests()
            RequestMsgSetQ.Attributes.OnError = ENRqOnError.roeStop

            MyEmployeeQuery = RequestMsgSetQ.AppendEmployeeQueryRq

            ' A ListID takes precedence. When it is given, the name arguments are not used as
            ' filters.
            If Len(pListID) > 0 Then
                MyEmployeeQuery.ORListQuery.ListIDList.Add(pListID)

            Else
                If Len(pName) > 0 Then
                    If Len(pMatchCriterion) > 0 Then
                        ' pMatchCriterion arrives as a numeric string and is converted to Short
                        ' for the match criterion. With no criterion, the name is used as an exact
                        ' full name instead.
                        MyEmployeeQuery.ORListQuery.ListFilter.ORNameFilter.NameFilter.MatchCriterion.SetValue(CShort(pMatchCriterion))
                        MyEmployeeQuery.ORListQuery.ListFilter.ORNameFilter.NameFilter.Name.SetValue(pName)
                    Else
                        MyEmployeeQuery.ORListQuery.FullNameList.Add(pName)
                    End If
                End If
            End If

            'Modified date is only included if asking for everybody
            If Len(pName) = 0 And Len(pListID) = 0 Then
                If IsNothing(pFromModTime) = False And pFromModTime <> "" Then
                    ' This builds a yyyy-MM-dd HH:mm:ss string from the date part of pFromModDate
                    ' and the time part of pFromModTime. For example, month 3, day 5 and hour 9
                    ' are padded to 03, 05 and 09. The flag passed is False here and True when
                    ' only a date is given.
                    myName = Year(CDate(pFromModDate)) & "-" & Format(Month(CDate(pFromModDate)), "00") & "-" & Format(DateAndTime.Day(CDate(pFromModDate)), "00") & " " & Format(Hour(CDate(pFromModTime)), "00") & ":" & Microsoft.VisualBasic.Compatibility.VB6.Format(Minute(CDate(pFromModTime)), "00") & ":" & Microsoft.VisualBasic.Compatibility.VB6.Format(Second(CDate(pFromModTime)), "00")
                    MyEmployeeQuery.ORListQuery.ListFilter.FromModifiedDate.SetValue(CDate(myName), False)
                Else
                    If pFromModDate <> "" Then MyEmployeeQuery.ORListQuery.ListFilter.FromModifiedDate.SetValue(CDate(pFromModDate), True)
                End If
                If IsNothing(pToModTime) = False AndAlso pToModTime <> "" Then
                    ' The same combination of date and time is made for the upper bound of the
                    ' window.
                    myName = Year(CDate(pToModDate)) & "-" & Format(Month(CDate(pToModDate)), "00") & "-" & Format(DateAndTime.Day(CDate(pToModDate)), "00") & " " & Format(Hour(CDate(pToModTime)), "00") & ":" & Microsoft.VisualBasic.Compatibility.VB6.Format(Minute(CDate(pToModTime)), "00") & ":" & Microsoft.VisualBasic.Compatibility.VB6.Format(Second(CDate(pToModTime)), "00")
                    MyEmployeeQuery.ORListQuery.ListFilter.ToModifiedDate.SetValue(CDate(myName), False)
                Else
                    If pToModDate <> "" Then MyEmployeeQuery.ORListQuery.ListFilter.ToModifiedDate.SetValue(CDate(pToModDate), True)
                End If
            End If

            'listID /FullNames/&pFromDate etc. cannot be ranged /as one only can be done so need to break into separate calls (see problem with 1000 GUIDS in jeEntries)
            Remaining = 1
            While Remaining <> 0

                QBAddVal(MyEmployeeQuery.OwnerIDList, pOwner, False)

                fnDebug("Employee Query Sub issuing Iterator Remaining=" & Remaining, 5, False, True, True, False, False, False, 2000000, 0, "")

                ResponseMsgSetQ = Nothing
                ResponseMsgSetQ = QBSessionManager.DoRequests(RequestMsgSetQ)
                ' Only one request was appended, so its response is at index 0.
                Response = ResponseMsgSetQ.ResponseList.GetAt(0)
                StatusCode = Response.StatusCode
                StatusMessage = Response.StatusMessage
                StatusSeverity = Response.StatusSeverity

                Msg = "Custome Query Status: Code = " & StatusCode & ", Message = " & StatusMessage & ", Severity = " & StatusSeverity & vbCrLf
                If (StatusCode <> 0) Then
                    ' A nonzero status ends the query, unless its message is ignore in any letter
                    ' case. hasrows is still False when this exit is taken.
                    If Not LCase(StatusMessage) = "ignore" Then
                        pOutReason = Msg
                        GoTo NoWayOut
                    End If
                End If

                MyEmployeeRetList = Response.Detail

                If Not MyEmployeeRetList Is Nothing Then
                    CheckEmployeeBounds(False, MyEmployeeRetList.Count, 100, -9)

                    ' pAR starts with one slot and grows by Count + 1. For example, 3 employees
                    ' give a length of 5, with the names in slots 0 to 2.
                    ReDim Preserve pAR(pAR.Length + MyEmployeeRetList.Count)

                    For i = 0 To MyEmployeeRetList.Count - 1

                        cnt += 1
                        hasrows = True 'sometimes a empty table is returned but there are NO employees, sigh

                        ' When the loop ends, pOutEmployeeRet holds the last employee returned.
                        pOutEmployeeRet = MyEmployeeRetList.GetAt(i)
                        myName = pOutEmployeeRet.Name.GetValue

                        If pAddToCol = True Then pCol.Add(pOutEmployeeRet)
                        pAR(i) = myName

                        ' The match against the shared EmployeeFNAR array is exact, so it is
                        ' case-sensitive.
                        If pAddToAR AndAlso System.Array.IndexOf(EmployeeFNAR, myName) < 0 Then ' not already on there
                            ii = -999
                            ' The marker is -99 for an unfiltered query and -999 when a name or
                            ' ListID was given.
                            If (pName = "") AndAlso (pListID = "") Then ii = -99
                            ' A failed add stops the query only when retB is 2. Any other failure
                            ' moves on to the next employee.
                            If Not EmployeeAddToARFromObj(pOutEmployeeRet, ii, pOutReason) AndAlso retB = 2 Then GoTo NoWayOut
                        End If


                    Next

                End If
                If More = False Then Exit While
            End While
        Catch ex As Exception
            ' Both Err.Number and any inner exception message are kept in the reason passed to
            ' DoErrorsNoReturn.
            pOutReason = "Employee Query Sub Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then
                pOutReason &= " " & ex.InnerException.Message
            End If
            If MyTesting Then Debugger.Break()

            DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        End Try

' Both the status-error exit and the exception path end here. After an exception, hasrows still
' reflects the employees that were processed before it.
NoWayOut:
        fnDebug("Employee Query Sub end sub " & hasrows & pOutReason & " cnt=" & cnt, 5, False, True, True, False, False, False, 2000000, 0, "")
        Return hasrows

    End Function
#End Region


End Module
