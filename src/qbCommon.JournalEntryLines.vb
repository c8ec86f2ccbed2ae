' Builds journal entry lines on a QBFC journal-entry add request. JournalEntryLineAddSub is the
' entry point: it makes sure a header exists, reads the configured debit/credit side, picks the
' memo, then routes the row to the debit or credit helper. Each helper appends a line to
' JournalEntryAdd.ORJournalLineList through the shared ORJournalLine and fills account, amount,
' memo, name, class, sales tax and billable status. State is shared through module variables such
' as Memo, Desc, retB, Msg and Row. Failures are reported with a prompt and end at Bye, returning
' False with pOutReason set.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Partial Module qbCommon

    ''' <summary>
    ''' Returns True only when a debit or credit line was added; a zero amount, a missing account, a
    ''' failed header call or a trapped error all return False.
    ''' </summary>
    Public Function JournalEntryLineAddSub(ByRef pAccnt As String, ByRef pAmt As Object, _
         ByRef pDate As Object, Optional ByRef pMemo As String = "", Optional ByRef pName As String = "", _
      Optional ByRef pDocNum As String = "", Optional ByRef pClass As String = "", Optional ByRef pDC As String = "", Optional ByVal pTaxItem As String = "", _
     Optional ByVal pTaxAmt As String = "", Optional ByVal pBillableStr As String = "", Optional ByRef pOutReason As String = "") As Boolean
        On Error GoTo L2

        ' Clears the shared prompt result that the helpers compare with vbCancel.
        retB = 0
        pOutReason = ""

        'If both Cr and Db amount columns are filled in then save DB, ignore CR.

        Dim lDC As String
        Dim lAmt As String
        Dim lAC As String

        Dim lErrSource As String

        Dim lhdrstr As String
        Dim lRet As Boolean

        fnDebug("Journal Entry line Add Sub Entred " & pAccnt & " " & pAmt & " " & pDate, 5, _
            False, True, True, False, False, False, 2000000, 0, "")
        ' In mode "L" no header call is made and the line goes onto the request already held in
        ' JournalEntryAdd; otherwise JournalEntryAddSub runs first, and if it fails no line is
        ' added.
        If Doing = "L" Then
            lRet = True
        Else
            lRet = JournalEntryAddSub(pDate, "", pDocNum, True, Nothing, pOutReason)
        End If
        If Not lRet Then GoTo Bye
        ' lDC is filled here with the configured side; when it and pDC are both empty, the
        ' amount's sign alone picks the side.
        GetIfThereEither(lDC, 68, True, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
        Desc = aTransImporterM.FormMain.GetDesc(0, False, False, "")
        ' Memo is shared, so with no pMemo it keeps whatever it already holds; only when that is
        ' empty does the description fill in.
        If pMemo <> "" Then
            Memo = pMemo
        End If
        If Memo = "" Then Memo = Desc

        ' Zero amounts are skipped unless option 13 is checked; the result stays False, so the
        ' exit log at Bye still fires.
        If ValDecSymFun(CStr(pAmt), "") = 0 AndAlso Not aTransImporterM.FormMain.lstOptSettings.GetItemChecked(13) Then
            GoTo Bye
        End If
        lAmt = pAmt
        ' pDC overrides the configured side and is upper-cased. A configured "C" flips the
        ' amount's sign; an override "C" makes it negative, so its credit line gets it positive.
        If pDC <> "" Then
            lAC = UCase(pDC)
            If lAC = "C" Then lAmt = -Math.Abs(ValDecSymFun(lAmt, ""))
        ElseIf lDC <> "" Then
            lAC = lDC
            If lDC = "C" Then lAmt = -ValDecSymFun(lAmt, "")
        End If
        ' Example: pDC "D" with pAmt -30 leaves lAmt at -30, the sign test sends it to the credit
        ' helper, and -lAmt passes 30; pDC "C" with pAmt 40 makes lAmt -40, which the credit
        ' helper also receives as 40.
        If pAccnt = "" Then
            pOutReason = "Account is missing "
        ElseIf ValDecSymFun(CStr(pAmt), "") < 0 OrElse lAC = "C" Then
            JournalEntryLineAddSub = JournalEntryCreditLineAddSub(pAccnt, -lAmt, pDate, Memo, pName, pClass, pTaxItem, pTaxAmt, pBillableStr, pOutReason)
        Else
            JournalEntryLineAddSub = JournalEntryDebitLineAddSub(pAccnt, lAmt, pDate, Memo, pName, pClass, pTaxItem, pTaxAmt, pBillableStr, pOutReason)
        End If
Bye:
        ' Logs only on failure or when a reason was recorded, keeping successful rows quiet.
        If Not JournalEntryLineAddSub OrElse pOutReason <> "" Then
            fnDebug("Journal Entry Line Add Sub Exit " & JournalEntryLineAddSub & " " & pOutReason, 5, _
                False, True, True, False, False, False, 2000000, 0, "")
        End If
        Exit Function
' In testing mode execution stops and retries the failing statement; errors equal to qbErrNotInVer
' skip that statement and carry on; any other error becomes pOutReason, raises a yes/no prompt and
' returns False through Bye.
L2:
        Ern = Err().Number
        Erd = Err().Description
        Msg = "JEAS Err=" & Ern & " " & Erd
        If MyTesting Then     'debug while running
            Stop : Resume
        End If
        If Err().Number = qbErrNotInVer Then Resume Next
        Msg = "Unable to process JE Line row#=" & Row & " " & Msg
        pOutReason = Msg
        lErrSource = "ERROR" & vbTab & vbTab & Msg
        lhdrstr = "YES to continue, NO to terminate"
        DoErrorsNoReturn(Msg, lErrSource, lhdrstr, vbYesNo, _
                        7, False, False, True, False, Nothing)

        Resume Bye
    End Function
    ''' <summary>
    ''' Expects a positive amount; the caller has already flipped credits and sends only debit-side
    ''' rows here.
    ''' </summary>
    Public Function JournalEntryDebitLineAddSub(ByRef pAccnt As String, ByRef pAmt As String, _
ByRef pDate As Object, Optional ByRef pMemo As String = "", Optional ByRef pName As String = "", _
 Optional ByRef pClass As String = "", Optional ByVal pTaxItem As String = "", Optional ByVal pTaxAmt As String = "", Optional ByVal pBillableStr As String = "", Optional ByRef pOutReason As String = "") As Boolean
        On Error GoTo L3

        fnDebug("Journal Entry Debit line Add Sub Entred " & pAccnt & " " & pAmt & " " & pDate, 5, _
            False, True, True, False, False, False, 2000000, 0, "")
        ' Appending first and keeping the line in shared ORJournalLine means every setter below
        ' writes to this new line; the line stays on the request even if a later step fails.
        ORJournalLine = JournalEntryAdd.ORJournalLineList.Append()

        Dim lAmt As Double
        ' The string amount is parsed again and written with FormatAmt, so text such as "1,250.5"
        ' reaches the request as a formatted number.
        lAmt = ValDecSymFun(pAmt, "")
        QBSetVal(ORJournalLine.JournalDebitLine.AccountRef.FullName, pAccnt, False, False, False, "", True, CurrencyPurchaseFormat, "")
        QBSetVal(ORJournalLine.JournalDebitLine.Amount, Format(lAmt, FormatAmt), False, False, False, "", True, CurrencyPurchaseFormat, "")
        QBSetVal(ORJournalLine.JournalDebitLine.Memo, pMemo, False, False, False, "", True, CurrencyPurchaseFormat, "")
        QBSetVal(ORJournalLine.JournalDebitLine.EntityRef.FullName, pName, False, False, False, "", True, CurrencyPurchaseFormat, "")
        QBSetVal(ORJournalLine.JournalDebitLine.ClassRef.FullName, pClass, False, False, False, "", True, CurrencyPurchaseFormat, "")
        ' The tax item is set by full name through QBSetValFN; the tax amount below goes through
        ' VB6.Format, not the number parsed above.
        QBSetValFN(ORJournalLine.JournalDebitLine.ItemSalesTaxRef, pTaxItem)

        QBSetVal(ORJournalLine.JournalDebitLine.TaxAmount, VB6.Format(pTaxAmt, FormatAmt), False, False, False, "", True, CurrencyPurchaseFormat, "")

        ' Only the first character counts, upper-cased: "true" gives "T" and is billable, while
        ' "yes" gives "Y" and falls to the unknown-value warning.
        If pBillableStr <> "" Then
            Dim lBillableX As String
            lBillableX = Left(UCase(pBillableStr), 1)                               '20130828
            If lBillableX = "B" OrElse lBillableX = "T" OrElse lBillableX = "1" Then 'billable    20130828
                If pName <> "" Then '20140321
                    ORJournalLine.JournalDebitLine.BillableStatus.SetValue(Interop.QBFC16.ENBillableStatus.bsBillable)
                    GoTo SetOK
                End If
            End If
            ' Billable without a name cannot be set; a warning prompt is shown and pOutReason is
            ' filled, but unless the user cancels the line still counts as added.
            If lBillableX = "B" OrElse lBillableX = "T" OrElse lBillableX = "1" Then '20140321
                If pName = "" Then '20140321
                    pOutReason = "Billable requires a name Record#=" & InCntWorkingOn
                    DoErrorsNoReturnCancel(pOutReason, "WARNING" & vbTab & InCntWorkingOn & vbTab & pName & vbTab & pOutReason, "YES to continue, NO to terminate, Cancel to cancel operation", vbYesNo, _
                       7, False, False, True, Nothing)
                    ' Cancel leaves the result False even though the line was already appended.
                    If retB = vbCancel Then GoTo Bye
                    GoTo SetOK
                End If
            End If
            ' "N", "F" or "0" marks not billable; "A" or "H" marks already billed; any other
            ' letter only writes a warning and the line still succeeds.
            If lBillableX = "N" OrElse lBillableX = "F" OrElse lBillableX = "0" Then '20130828
                ORJournalLine.JournalDebitLine.BillableStatus.SetValue(Interop.QBFC16.ENBillableStatus.bsNotBillable)
            ElseIf lBillableX = "A" OrElse lBillableX = "H" Then '20130828
                ORJournalLine.JournalDebitLine.BillableStatus.SetValue(Interop.QBFC16.ENBillableStatus.bsHasBeenBilled)
            Else
                WriteErr("WARNING" & vbTab & InCntWorkingOn & vbTab & pName & "Unknown Billable str " & pBillableStr, False)
            End If
        End If

' Reached after every billable branch except cancel, so a row with a billable warning returns True
' while pOutReason is non-empty.
SetOK:
        JournalEntryDebitLineAddSub = True

Bye:
        If Not JournalEntryDebitLineAddSub OrElse pOutReason <> "" Then
            fnDebug("Journal Entry Debig  Line Add Sub Exit " & JournalEntryDebitLineAddSub & " " & pOutReason, 5, _
                False, True, True, False, False, False, 2000000, 0, "")
        End If
        Exit Function
' Same handling as the entry point, with WhereAT added so the message shows where the error
' happened.
L3:
        Ern = Err().Number
        Erd = Err().Description
        Msg = "Journal Entry Debit Line Add Sub err=" & Ern & " " & Erd & vbCrLf & WhereAT


        If MyTesting Then     'debug while running
            Stop : Resume
        End If
        If Err().Number = qbErrNotInVer Then Resume Next
        Msg = "Unable to process JE Debit Line row#=" & Row & " " & Msg
        pOutReason = Msg
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & Msg, "YES to continue, NO to terminate", vbYesNo, _
                        7, False, False, True, False, Nothing)
        Resume Bye
    End Function
    ''' <summary>
    ''' Mirror of the debit helper writing JournalCreditLine; the caller passes the amount already
    ''' made positive, so it is written unsigned.
    ''' </summary>
    Public Function JournalEntryCreditLineAddSub(ByRef pAccnt As String, ByRef pAmt As String, _
ByRef pDate As Object, Optional ByRef pMemo As String = "", Optional ByRef pName As String = "", _
 Optional ByRef pClass As String = "", Optional ByVal pTaxItem As String = "", Optional ByVal pTaxAmt As String = "", Optional ByVal pBillableStr As String = "", Optional ByRef pOutReason As String = "") As Boolean
        On Error GoTo L3

        fnDebug("Journal Entry Credit line Add Sub Entred " & pAccnt & " " & pAmt & " " & pDate, 5, _
            False, True, True, False, False, False, 2000000, 0, "")
        ' The shared ORJournalLine is replaced here, so it points at this credit line until
        ' another line is appended.
        ORJournalLine = JournalEntryAdd.ORJournalLineList.Append()
        Dim lAmt As Double
        lAmt = ValDecSymFun(pAmt, "")
        QBSetVal(ORJournalLine.JournalCreditLine.AccountRef.FullName, pAccnt, False, False, False, "", True, CurrencyPurchaseFormat, "")
        QBSetVal(ORJournalLine.JournalCreditLine.Amount, Format(lAmt, FormatAmt), False, False, False, "", True, CurrencyPurchaseFormat, "")
        QBSetVal(ORJournalLine.JournalCreditLine.Memo, pMemo, False, False, False, "", True, CurrencyPurchaseFormat, "")
        QBSetVal(ORJournalLine.JournalCreditLine.EntityRef.FullName, pName, False, False, False, "", True, CurrencyPurchaseFormat, "")
        QBSetVal(ORJournalLine.JournalCreditLine.ClassRef.FullName, pClass, False, False, False, "", True, CurrencyPurchaseFormat, "")

        QBSetValFN(ORJournalLine.JournalCreditLine.ItemSalesTaxRef, pTaxItem)
        QBSetVal(ORJournalLine.JournalCreditLine.TaxAmount, VB6.Format(pTaxAmt, FormatAmt), False, False, False, "", True, CurrencyPurchaseFormat, "")

        ' Billable codes map exactly as for debits; a billable code with an empty name warns and,
        ' unless cancelled, still returns True.
        If pBillableStr <> "" Then
            Dim lBillableX As String
            lBillableX = Left(UCase(pBillableStr), 1)                               '20130828
            If lBillableX = "B" OrElse lBillableX = "T" OrElse lBillableX = "1" Then 'billable    20130828
                If pName <> "" Then '20140321
                    ORJournalLine.JournalCreditLine.BillableStatus.SetValue(Interop.QBFC16.ENBillableStatus.bsBillable)
                    GoTo SetOK
                End If
            End If
            If lBillableX = "B" OrElse lBillableX = "T" OrElse lBillableX = "1" Then '20140321
                If pName = "" Then '20140321
                    pOutReason = "Billable requires a name Record#=" & InCntWorkingOn
                    DoErrorsNoReturnCancel(pOutReason, "WARNING" & vbTab & InCntWorkingOn & vbTab & pName & vbTab & pOutReason, "YES to continue, NO to terminate, Cancel to cancel operation", vbYesNo, _
                       7, False, False, True, Nothing)
                    ' Cancel skips SetOK, so the function returns False with pOutReason holding
                    ' the warning.
                    If retB = vbCancel Then GoTo Bye
                    GoTo SetOK
                End If
            End If
            If lBillableX = "N" OrElse lBillableX = "F" OrElse lBillableX = "0" Then '20130828
                ORJournalLine.JournalCreditLine.BillableStatus.SetValue(Interop.QBFC16.ENBillableStatus.bsNotBillable)
            ElseIf lBillableX = "A" OrElse lBillableX = "H" Then '20130828
                ORJournalLine.JournalCreditLine.BillableStatus.SetValue(Interop.QBFC16.ENBillableStatus.bsHasBeenBilled)
            Else
                WriteErr("WARNING" & vbTab & InCntWorkingOn & vbTab & pName & "Unknown Billable str " & pBillableStr, False)
            End If
        End If

SetOK:
        JournalEntryCreditLineAddSub = True

Bye:
        If Not JournalEntryCreditLineAddSub OrElse pOutReason <> "" Then
            fnDebug("Journal Entry Credit Line Add Sub Exit " & JournalEntryCreditLineAddSub & " " & pOutReason, 5, _
                False, True, True, False, False, False, 2000000, 0, "")
        End If
        Exit Function
' Reports the credit-side failure with row and location, then resumes at Bye so the caller sees
' False and the reason.
L3:
        Ern = Err().Number
        Erd = Err().Description
        Msg = "Journal Entry Credit Line Add Sub err=" & Ern & " " & Erd & vbCrLf & WhereAT


        If MyTesting Then     'debug while running
            Stop : Resume
        End If
        If Err().Number = qbErrNotInVer Then Resume Next
        Msg = "Unable to process JE Credit Line row#=" & Row & " " & Msg
        pOutReason = Msg
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & Msg, "YES to continue, NO to terminate", vbYesNo, _
                        7, False, False, True, False, Nothing)
        Resume Bye
    End Function

End Module
