Option Strict Off
Option Explicit On

''' <summary>
''' The import results window. WriteLog (CommonM.WriteLogDoErrorsFixAmt.vb) hands each INFO line that adds or changes a
''' record to one of the DoViewAdd functions, which add it to the list on that record's tab. The
''' tab order is the one WriteLog indexes SSTab1.TabPages with: ImpResTrnsEn (0) to ImpResAccntEn
''' (7) in CommonM. aTransImporterM.FormImportResults keeps this instance for the whole run, so a
''' close by the user only hides it.
''' </summary>
Partial Friend Class frmImportResults

    ' The tab that got the latest line; the window opens on it.
    Private LastTab As Integer

    Public Function Logical_Form_Load(Optional ByRef pOutReason As String = "") As Boolean
        pOutReason = ""
        Try
            SSTab1.SelectedIndex = LastTab
            Logical_Form_Load = True
        Catch ex As Exception
            pOutReason = "Import Results Load err=" & ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Adds two lines to the list on tab pTab: the record's type, name, ref no, amount, date and
    ''' what was done, then the log line, which the callers indent by five tabs to sit under
    ''' "What". False when the lines could not be added.
    ''' </summary>
    Private Function AddResult(ByVal pTab As Integer, ByVal pType As String, ByVal pName As String, ByVal pRefNo As String,
                               ByVal pAmt As String, ByVal pDate As String, ByVal pWhat As String, ByVal pMsg As String) As Boolean
        Try
            With CType(SSTab1.TabPages.Item(pTab).Controls.Item(0), ListBox)
                .Items.Add(pType & vbTab & pName & vbTab & pRefNo & vbTab & pAmt & vbTab & pDate & vbTab & pWhat)
                .Items.Add(pMsg)
            End With
            LastTab = pTab
            AddResult = True
        Catch ex As Exception
            fnDebug("Import Results add err=" & ex.Message & " " & pMsg)
        End Try
    End Function

    Public Function DoViewAddTrans(ByVal pType As String, ByVal pName As String, ByVal pRefNo As String, ByVal pAmt As String,
                                   ByVal pDate As String, ByVal pWhat As String, ByVal pMsg As String) As Boolean
        DoViewAddTrans = AddResult(ImpResTrnsEn, pType, pName, pRefNo, pAmt, pDate, pWhat, pMsg)
    End Function

    Public Function DoViewAddCustomers(ByVal pType As String, ByVal pName As String, ByVal pRefNo As String, ByVal pAmt As String,
                                       ByVal pDate As String, ByVal pWhat As String, ByVal pMsg As String, ByVal pAdded As String) As Boolean
        DoViewAddCustomers = AddResult(ImpResCustEn, pType, pName, pRefNo, pAmt, pDate, Trim(pWhat & " " & pAdded), pMsg)
    End Function

    Public Function DoViewAddItems(ByVal pType As String, ByVal pName As String, ByVal pRefNo As String, ByVal pAmt As String,
                                   ByVal pDate As String, ByVal pWhat As String, ByVal pMsg As String, ByVal pAdded As String) As Boolean
        DoViewAddItems = AddResult(ImpResItemEn, pType, pName, pRefNo, pAmt, pDate, Trim(pWhat & " " & pAdded), pMsg)
    End Function

    Public Function DoViewAddOther(ByVal pType As String, ByVal pName As String, ByVal pRefNo As String, ByVal pAmt As String,
                                   ByVal pDate As String, ByVal pWhat As String, ByVal pMsg As String) As Boolean
        DoViewAddOther = AddResult(ImpResOtherEn, pType, pName, pRefNo, pAmt, pDate, pWhat, pMsg)
    End Function

    Public Function DoViewAddVendors(ByVal pType As String, ByVal pName As String, ByVal pRefNo As String, ByVal pAmt As String,
                                     ByVal pDate As String, ByVal pWhat As String, ByVal pMsg As String) As Boolean
        DoViewAddVendors = AddResult(ImpResVendorEn, pType, pName, pRefNo, pAmt, pDate, pWhat, pMsg)
    End Function

    Public Function DoViewAddOtherNames(ByVal pType As String, ByVal pName As String, ByVal pRefNo As String, ByVal pAmt As String,
                                        ByVal pDate As String, ByVal pWhat As String, ByVal pMsg As String, ByVal pAdded As String) As Boolean
        DoViewAddOtherNames = AddResult(ImpResOtherNameEn, pType, pName, pRefNo, pAmt, pDate, Trim(pWhat & " " & pAdded), pMsg)
    End Function

    Public Function DoViewAddEmployees(ByVal pType As String, ByVal pName As String, ByVal pRefNo As String, ByVal pAmt As String,
                                       ByVal pDate As String, ByVal pWhat As String, ByVal pMsg As String) As Boolean
        DoViewAddEmployees = AddResult(ImpResEmployeeEn, pType, pName, pRefNo, pAmt, pDate, pWhat, pMsg)
    End Function

    Public Function DoViewAddAccounts(ByVal pType As String, ByVal pName As String, ByVal pRefNo As String, ByVal pAmt As String,
                                      ByVal pDate As String, ByVal pWhat As String, ByVal pMsg As String) As Boolean
        DoViewAddAccounts = AddResult(ImpResAccntEn, pType, pName, pRefNo, pAmt, pDate, pWhat, pMsg)
    End Function

    Private Sub frmImportResults_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If eventArgs.CloseReason = CloseReason.UserClosing Then
            eventArgs.Cancel = True
            Me.Hide()
        End If
    End Sub

End Class
