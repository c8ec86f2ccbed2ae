Option Strict Off
Option Explicit On

Partial Friend Class frmMain

    ''' <summary>
    ''' Fills this form's account drop-downs from the accounts GetLists has read. The default and
    ''' spec account boxes get every account as "FullName ~Type", which B4DLM reads back; the
    ''' receivables and payables boxes get the plain full names of the AR and AP accounts.
    ''' </summary>
    Private Function FillCBOAccnts() As Boolean
        Dim CBOs As New List(Of ComboBox) From {cboAccnt1Default, cboAccnt2Default, cboAccnt3Default, cboAccntARPayments, cboCreditMemoRefundAccntBank}
        Dim i As Integer

        CBOs.AddRange(cboAccnt)
        CBOs.AddRange(cboSpecAccnt1)
        CBOs.AddRange(cboSpecAccnt2)
        PopulateAccountsInCBOs(CBOs.ToArray(), Nothing, Me, True, False, "")

        cboAccntReceivables.Items.Clear()
        cboAccntReceivables.Items.Add("")
        For i = 0 To AccntARNdx - 1
            cboAccntReceivables.Items.Add(AccntARAR(i))
        Next
        cboAccntPayables.Items.Clear()
        cboAccntPayables.Items.Add("")
        For i = 0 To AccntAPNdx - 1
            cboAccntPayables.Items.Add(AccntAPAR(i))
        Next
        Return True
    End Function

End Class
