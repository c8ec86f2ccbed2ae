' Keeps a set of replacement lookup tables in aTransImporterM in step with the checked items of
' lstOptLookupRep. Each loader reads one item: when it is checked, it asks GetReplFile to fill the
' table's arrays and counter; when it is unchecked, it sets the counter to 0 and shrinks the
' arrays to one element. A counter of 0 is read as "not loaded", so most loaders call GetReplFile
' only when it is 0. The shared retB decides whether a failed load is reported, and the shared
' TabName is passed to most loads. RepItems overwrites TabName, so calling it first changes what
' later loaders receive.
Imports System.ComponentModel
Imports AlnoVio.My
Imports Interop.QBFC16
Imports System.Data.OleDb
Imports Excel = Microsoft.Office.Interop.Excel
Partial Friend Class frmSettings
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Unlike most loaders, this calls GetReplFile every time item 20 is checked, even if the table
    ''' is already filled. A False result shows a message unless retB is 2 after the call.
    ''' </summary>
    Private Sub RepCouponCode()
        If lstOptLookupRep.GetItemChecked(20) = True Then

            ' RepCouponCodeItemAR goes in the sixth argument, where other loaders pass nothing or
            ' their own extra array. Because AndAlso short-circuits, retB is read only after
            ' GetReplFile has returned False, so it holds whatever value that call left in it.
            If Not aTransImporterM.GetReplFile("CouponCode", aTransImporterM.RepCouponCodeFndAR, aTransImporterM.RepCouponCodeAR,
                aTransImporterM.RepCouponCodeNdx, , aTransImporterM.RepCouponCodeItemAR, , TabName) AndAlso retB <> 2 Then
                MsgBox("Failed to load table")
                Exit Sub
            End If
        ElseIf lstOptLookupRep.GetItemChecked(20) = False Then
            ' Clearing happens only when rows are held, so unchecking an empty table does nothing.
            ' For example, with 40 coupon rows loaded, unchecking item 20 sets the counter to 0
            ' and leaves each array with one element.
            If aTransImporterM.RepCouponCodeNdx > 0 Then
                aTransImporterM.RepCouponCodeNdx = 0
                ' ReDim without Preserve drops every row and leaves a single default element at
                ' index 0, which matches a counter of 0.
                ReDim aTransImporterM.RepCouponCodeFndAR(0 To aTransImporterM.RepCouponCodeNdx)
                ReDim aTransImporterM.RepCouponCodeAR(0 To aTransImporterM.RepCouponCodeNdx)
                ' The form-level ar array is resized along with the coupon arrays, so its earlier
                ' contents are dropped too.
                ReDim ar(0 To aTransImporterM.RepCouponCodeNdx)
            End If
        End If
    End Sub
    Private Sub RepTaxItem()

        If lstOptLookupRep.GetItemChecked(16) = True Then
            ' A table that is already filled, with a counter of 12 for example, is kept, and
            ' GetReplFile is not called again. The table reloads only after the item has been
            ' unchecked and then checked again.
            If aTransImporterM.RepTaxItemNdx = 0 Then
                ' No extra array is passed for tax items, so only the found array, the main array
                ' and the counter are involved, along with TabName.
                If Not aTransImporterM.GetReplFile("TaxItem", aTransImporterM.RepTaxItemFndAR, aTransImporterM.RepTaxItemAR,
                    aTransImporterM.RepTaxItemNdx, , , , TabName) AndAlso retB <> 2 Then
                    MsgBox("Failed to load  Tax Item table")
                    Exit Sub
                End If
            End If
        ElseIf lstOptLookupRep.GetItemChecked(16) = False Then
            ' Unchecking item 16 empties both tax item arrays. Other shared arrays such as ar are
            ' not touched here.
            If aTransImporterM.RepTaxItemNdx > 0 Then
                aTransImporterM.RepTaxItemNdx = 0
                ReDim aTransImporterM.RepTaxItemFndAR(0 To aTransImporterM.RepTaxItemNdx)
                ReDim aTransImporterM.RepTaxItemAR(0 To aTransImporterM.RepTaxItemNdx)
            End If
        End If
    End Sub

    Private Sub RepPaymentStatus()
        If lstOptLookupRep.GetItemChecked(19) = True Then
            ' As with tax items, a nonzero counter means the payment status table is already in
            ' memory and is reused.
            If aTransImporterM.RepPaymentStatusNdx = 0 Then
                If Not aTransImporterM.GetReplFile("PaymentStatus", aTransImporterM.RepPaymentStatusFndAR, aTransImporterM.RepPaymentStatusAR,
                    aTransImporterM.RepPaymentStatusNdx, , , , TabName) AndAlso retB <> 2 Then
                    MsgBox("Failed to load  payment status table")
                    Exit Sub
                End If
            End If
        ElseIf lstOptLookupRep.GetItemChecked(19) = False Then
            ' Besides its own two arrays, this clear also resets the shared ar array to one
            ' element.
            If aTransImporterM.RepPaymentStatusNdx > 0 Then
                aTransImporterM.RepPaymentStatusNdx = 0
                ReDim aTransImporterM.RepPaymentStatusFndAR(0 To aTransImporterM.RepPaymentStatusNdx)
                ReDim aTransImporterM.RepPaymentStatusAR(0 To aTransImporterM.RepPaymentStatusNdx)
                ReDim ar(0 To aTransImporterM.RepPaymentStatusNdx)
            End If
        End If
    End Sub
    Private Sub RepItems()
        Dim msg As String = ""
        ' retB is set to 0 before the load so that a 2 left behind by an earlier loader cannot
        ' hide a failure of the item table.
        retB = 0
        msg = ""
        If lstOptLookupRep.GetItemChecked(2) = True Then

            If aTransImporterM.RepItemNdx = 0 Then

                ' The item table uses the longest argument list of these loaders: temp, record and
                ' ListID arrays, RepItemFFN, ItemRepRec1 and msg. TabName is not passed; instead
                ' it is assigned from RepItemFFN after a successful load.
                If Not aTransImporterM.GetReplFile("Item", aTransImporterM.RepItemFndAR, aTransImporterM.RepItemAR, aTransImporterM.RepItemNdx, , , aTransImporterM.RepItemTempAR, aTransImporterM.RepItemFFN,
                        aTransImporterM.RepItemRecsAR, aTransImporterM.ItemRepRec1, aTransImporterM.RepItemListIDAR, , msg) Then
                    ' This ends silently when retB is 2 and otherwise reports the failure. The
                    ' result is the same as the AndAlso test the other loaders use.
                    If retB = 2 Then Exit Sub
                    MsgBox("Failed to load table")
                    Exit Sub
                End If
                ' This runs only after a successful load. TabName then takes whatever RepItemFFN
                ' holds.
                TabName = aTransImporterM.RepItemFFN
            Else
                L = L
            End If
        ElseIf lstOptLookupRep.GetItemChecked(2) = False Then
            ' Clearing the items resets four arrays: found, main, temp and ListID.
            If aTransImporterM.RepItemNdx > 0 Then
                aTransImporterM.RepItemNdx = 0
                ReDim aTransImporterM.RepItemFndAR(0 To aTransImporterM.RepItemNdx)
                ReDim aTransImporterM.RepItemAR(0 To aTransImporterM.RepItemNdx)
                ReDim aTransImporterM.RepItemTempAR(0 To aTransImporterM.RepItemNdx)
                ReDim aTransImporterM.RepItemListIDAR(0 To aTransImporterM.RepItemNdx)
                L = L
            End If
        End If
    End Sub
    Private Sub RepItemOptions()
        If lstOptLookupRep.GetItemChecked(10) = True Then
            If aTransImporterM.RepItemOptionNdx = 0 Then
                ' No TabName is passed for item options. The arguments stop at the sixth, where
                ' RepItemOptionOptsAR is given.
                If Not aTransImporterM.GetReplFile("ItemOption", aTransImporterM.RepItemOptionFndAR, aTransImporterM.RepItemOptionAR,
                aTransImporterM.RepItemOptionNdx, , aTransImporterM.RepItemOptionOptsAR) AndAlso retB <> 2 Then
                    MsgBox("Failed to load table")
                    Exit Sub
                End If
            End If
        ElseIf lstOptLookupRep.GetItemChecked(10) = False Then
            If aTransImporterM.RepItemOptionNdx > 0 Then
                aTransImporterM.RepItemOptionNdx = 0
                ReDim aTransImporterM.RepItemOptionFndAR(0 To aTransImporterM.RepItemOptionNdx)
                ReDim aTransImporterM.RepItemOptionAR(0 To aTransImporterM.RepItemOptionNdx)
                ReDim aTransImporterM.RepItemOptionOptsAR(0 To aTransImporterM.RepItemOptionNdx)
            End If
        End If
    End Sub
    Private Sub RepCustomerNames()
        Dim msg As String = ""
        ' The customer name table is loaded only when MyTesting is set. Because the ElseIf tests
        ' only for an unchecked item, a checked item outside testing matches neither branch, and
        ' whatever the table holds is left alone.
        If MyTesting AndAlso lstOptLookupRep.GetItemChecked(4) = True Then
            If aTransImporterM.RepCustomerNameNdx = 0 Then
                ' msg goes in the thirteenth argument, and the temp and ListID arrays are not
                ' passed, even though the clear below resets them.
                If Not aTransImporterM.GetReplFile("CustomerName", aTransImporterM.RepCustomerNameFndAR,
                                                   aTransImporterM.RepCustomerNameAR, aTransImporterM.RepCustomerNameNdx, ,
                                                   , , TabName, , , , , msg) AndAlso retB <> 2 Then
                    MsgBox("Failed to load table")
                    Exit Sub
                End If
            End If
        ElseIf lstOptLookupRep.GetItemChecked(4) = False Then
            ' Clearing resets four customer name arrays, including the temp and ListID arrays.
            If aTransImporterM.RepCustomerNameNdx > 0 Then
                aTransImporterM.RepCustomerNameNdx = 0
                ReDim aTransImporterM.RepCustomerNameFndAR(0 To aTransImporterM.RepCustomerNameNdx)
                ReDim aTransImporterM.RepCustomerNameAR(0 To aTransImporterM.RepCustomerNameNdx)
                ReDim aTransImporterM.RepCustomerNameTempAR(0 To aTransImporterM.RepCustomerNameNdx)
                ReDim aTransImporterM.RepCustomerNameListIDAR(0 To aTransImporterM.RepCustomerNameNdx)
            End If
        End If
    End Sub
    Private Sub RepCustTypes()
        If lstOptLookupRep.GetItemChecked(8) = True Then
            If aTransImporterM.RepCustTypeNdx = 0 Then
                ' The table is requested as "CustomerType", while the fields it fills are the
                ' RepCustType ones.
                If Not aTransImporterM.GetReplFile("CustomerType", aTransImporterM.RepCustTypeFndAR, aTransImporterM.RepCustTypeAR,
                    aTransImporterM.RepCustTypeNdx, , , , TabName) AndAlso retB <> 2 Then
                    MsgBox("Failed to load table")
                    Exit Sub
                End If
            End If
        ElseIf lstOptLookupRep.GetItemChecked(8) = False Then
            If aTransImporterM.RepCustTypeNdx > 0 Then
                aTransImporterM.RepCustTypeNdx = 0
                ReDim aTransImporterM.RepCustTypeFndAR(0 To aTransImporterM.RepCustTypeNdx)
                ReDim aTransImporterM.RepCustTypeAR(0 To aTransImporterM.RepCustTypeNdx)
            End If
        End If
    End Sub
    Private Sub RepVendors()
        If lstOptLookupRep.GetItemChecked(5) = True Then
            If aTransImporterM.RepVendorNdx = 0 Then
                ' The vendor load also fills RepVendorAccntAR through the sixth argument.
                If Not aTransImporterM.GetReplFile("Vendor", aTransImporterM.RepVendorFndAR, aTransImporterM.RepVendorAR,
                    aTransImporterM.RepVendorNdx, , aTransImporterM.RepVendorAccntAR, , TabName) AndAlso retB <> 2 Then
                    MsgBox("Failed to load table")
                    Exit Sub
                End If
            End If
        ElseIf lstOptLookupRep.GetItemChecked(5) = False Then
            ' Clearing the vendors shrinks the found, main, temp, ListID and account arrays to one
            ' element each.
            If aTransImporterM.RepVendorNdx > 0 Then
                aTransImporterM.RepVendorNdx = 0
                ReDim aTransImporterM.RepVendorFndAR(0 To aTransImporterM.RepVendorNdx)
                ReDim aTransImporterM.RepVendorAR(0 To aTransImporterM.RepVendorNdx)
                ReDim aTransImporterM.RepVendorTempAR(0 To aTransImporterM.RepVendorNdx)
                ReDim aTransImporterM.RepVendorTempAR(0 To aTransImporterM.RepVendorNdx)
                ReDim aTransImporterM.RepVendorListIDAR(0 To aTransImporterM.RepVendorNdx)
                ReDim aTransImporterM.RepVendorAccntAR(0 To aTransImporterM.RepVendorNdx)
            End If
        End If
    End Sub

    Private Sub RepPaymentMethods()
        If lstOptLookupRep.GetItemChecked(13) = True Then
            If aTransImporterM.RepPMNdx = 0 Then
                ' The lookup is requested as "Paymethod", and its counter is RepPMNdx.
                ' RepPayMethodOtherAR is passed as the extra array.
                If Not aTransImporterM.GetReplFile("Paymethod", aTransImporterM.RepPayMethodFndAR, aTransImporterM.RepPayMethodAR,
                    aTransImporterM.RepPMNdx, , aTransImporterM.RepPayMethodOtherAR, , TabName) AndAlso retB <> 2 Then
                    MsgBox("Failed to load table")
                    Exit Sub
                End If
            End If
        ElseIf lstOptLookupRep.GetItemChecked(13) = False Then
            If aTransImporterM.RepPMNdx > 0 Then
                aTransImporterM.RepPMNdx = 0
                ' The clear resets the found and main arrays and the shared ar and ar2 arrays.
                ' RepPayMethodOtherAR is not resized here.
                ReDim aTransImporterM.RepPayMethodFndAR(0 To aTransImporterM.RepPMNdx)
                ReDim aTransImporterM.RepPayMethodAR(0 To aTransImporterM.RepPMNdx)
                ReDim ar(0 To aTransImporterM.RepPMNdx)
                ReDim ar2(0 To aTransImporterM.RepPMNdx)
            End If
        End If
    End Sub
    Private Sub RepShipMethods()
        ' Any run-time error in this routine jumps to ErrHandler below.
        On Error GoTo ErrHandler
        If lstOptLookupRep.GetItemChecked(15) = True Then
            If aTransImporterM.RepSMNdx = 0 Then
                If Not aTransImporterM.GetReplFile("ShipMethod", aTransImporterM.RepShipMethodFndAR, aTransImporterM.RepShipMethodAR,
                    aTransImporterM.RepSMNdx, , aTransImporterM.RepShipMethodItemAR, , TabName) AndAlso retB <> 2 Then
                    MsgBox("Failed to load table")
                    Exit Sub
                End If
            End If
        ElseIf lstOptLookupRep.GetItemChecked(15) = False Then
            If aTransImporterM.RepSMNdx > 0 Then
                aTransImporterM.RepSMNdx = 0
                ReDim aTransImporterM.RepShipMethodFndAR(0 To aTransImporterM.RepSMNdx)
                ReDim aTransImporterM.RepShipMethodAR(0 To aTransImporterM.RepSMNdx)
                ReDim aTransImporterM.RepShipMethodItemAR(0 To aTransImporterM.RepSMNdx)
            End If
        End If
        ' This keeps the normal path from running into the handler.
        Exit Sub
ErrHandler:
        ' The number and description are copied into the shared Ern and Erd before any later
        ' statement can reset Err.
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Rep SHip Methods Err=" & Ern & " " & Erd
        ' When MyTesting is True, Stop breaks into the debugger and Resume then re-runs the
        ' statement that failed.
        If MyTesting = True Then Stop : Resume
        ' Err.Raise takes number, source and description in that order, so the built message
        ' becomes the Source of the re-raised error, which passes to the caller.
        Err.Raise(Ern, Msg, Erd)
    End Sub
    Private Sub RepDepositTo()
        If lstOptLookupRep.GetItemChecked(6) = True Then
            ' The deposit-to counter is RepD2Ndx. RepDepositToOtherAR is filled through the sixth
            ' argument.
            If aTransImporterM.RepD2Ndx = 0 Then
                If Not aTransImporterM.GetReplFile("DepositTo", aTransImporterM.RepDepositToFndAR, aTransImporterM.RepDepositToAR,
                    aTransImporterM.RepD2Ndx, , aTransImporterM.RepDepositToOtherAR, , TabName) AndAlso retB <> 2 Then
                    MsgBox("Failed to load table")
                    Exit Sub
                End If
            End If
        ElseIf lstOptLookupRep.GetItemChecked(6) = False Then
            ' Unchecking item 6 also resets the shared ar and ar2 arrays.
            If aTransImporterM.RepD2Ndx > 0 Then
                aTransImporterM.RepD2Ndx = 0
                ReDim aTransImporterM.RepDepositToFndAR(0 To aTransImporterM.RepD2Ndx)
                ReDim aTransImporterM.RepDepositToAR(0 To aTransImporterM.RepD2Ndx)
                ReDim ar(0 To aTransImporterM.RepD2Ndx)
                ReDim ar2(0 To aTransImporterM.RepD2Ndx)
            End If
        End If
    End Sub
    Private Sub RepOrderStatus()
        If lstOptLookupRep.GetItemChecked(12) = True Then
            ' A counter of 0 for order status triggers one load; otherwise the loaded table stays
            ' as it is.
            If aTransImporterM.RepOrderStatusNdx = 0 Then
                If Not aTransImporterM.GetReplFile("OrderStatus", aTransImporterM.RepOrderStatusFndAR, aTransImporterM.RepOrderStatusAR,
                    aTransImporterM.RepOrderStatusNdx, , , , TabName) AndAlso retB <> 2 Then
                    MsgBox("Failed to load table")
                    Exit Sub
                End If
            End If
        ElseIf lstOptLookupRep.GetItemChecked(12) = False Then
            ' Like the deposit and payment method clears, this one also resets ar and ar2.
            If aTransImporterM.RepOrderStatusNdx > 0 Then
                aTransImporterM.RepOrderStatusNdx = 0
                ReDim aTransImporterM.RepOrderStatusFndAR(0 To aTransImporterM.RepOrderStatusNdx)
                ReDim aTransImporterM.RepOrderStatusAR(0 To aTransImporterM.RepOrderStatusNdx)
                ReDim ar(0 To aTransImporterM.RepOrderStatusNdx)
                ReDim ar2(0 To aTransImporterM.RepOrderStatusNdx)
            End If
        End If
    End Sub
    Private Sub RepTerms()
        If lstOptLookupRep.GetItemChecked(17) = True Then
            If aTransImporterM.RepTermsNdx = 0 Then
                ' The main array for terms is RepTermsRepAR, not a field named like the other
                ' tables' main arrays.
                If Not aTransImporterM.GetReplFile("Terms", aTransImporterM.RepTermsFndAR, aTransImporterM.RepTermsRepAR,
                    aTransImporterM.RepTermsNdx, , , , TabName) AndAlso retB <> 2 Then
                    MsgBox("Failed to load table")
                    Exit Sub
                End If
            End If
        ElseIf lstOptLookupRep.GetItemChecked(17) = False Then
            ' Clearing terms resizes RepTermsFndAR and the shared ar, ar2 and ar4 arrays.
            ' RepTermsRepAR is not resized here.
            If aTransImporterM.RepTermsNdx > 0 Then
                aTransImporterM.RepTermsNdx = 0
                ReDim aTransImporterM.RepTermsFndAR(0 To aTransImporterM.RepTermsNdx)
                ReDim ar(0 To aTransImporterM.RepTermsNdx)
                ReDim ar2(0 To aTransImporterM.RepTermsNdx)
                ReDim ar4(0 To aTransImporterM.RepTermsNdx)
            End If
        End If
    End Sub
    Private Sub RepItemTypes()
        If lstOptLookupRep.GetItemChecked(11) = True Then
            If aTransImporterM.RepItemTypeNdx = 0 Then
                ' Item types load once per check while the counter stays at 0.
                If Not aTransImporterM.GetReplFile("ItemType", aTransImporterM.RepItemTypeFndAR, aTransImporterM.RepItemTypeAR,
                    aTransImporterM.RepItemTypeNdx, , , , TabName) AndAlso retB <> 2 Then
                    MsgBox("Failed to load table")
                    Exit Sub
                End If
            End If
        ElseIf lstOptLookupRep.GetItemChecked(11) = False Then
            If aTransImporterM.RepItemTypeNdx > 0 Then
                aTransImporterM.RepItemTypeNdx = 0
                ReDim aTransImporterM.RepItemTypeFndAR(0 To aTransImporterM.RepItemTypeNdx)
                ReDim aTransImporterM.RepItemTypeAR(0 To aTransImporterM.RepItemTypeNdx)
            End If
        End If
    End Sub
    Private Sub RepReps()
        If lstOptLookupRep.GetItemChecked(14) = True Then
            If aTransImporterM.RepRepNdx = 0 Then
                ' The found array for reps is named RepFndAR, without a second "Rep".
                If Not aTransImporterM.GetReplFile("Rep", aTransImporterM.RepFndAR, aTransImporterM.RepRepAR,
                    aTransImporterM.RepRepNdx, , , , TabName) AndAlso retB <> 2 Then
                    MsgBox("Failed to load table")
                    Exit Sub
                End If
            End If
        ElseIf lstOptLookupRep.GetItemChecked(14) = False Then
            ' Unchecking item 14 resets the rep arrays and the shared ar and ar2 arrays.
            If aTransImporterM.RepRepNdx > 0 Then
                aTransImporterM.RepRepNdx = 0
                ReDim aTransImporterM.RepFndAR(0 To aTransImporterM.RepRepNdx)
                ReDim aTransImporterM.RepRepAR(0 To aTransImporterM.RepRepNdx)
                ReDim ar(0 To aTransImporterM.RepRepNdx)
                ReDim ar2(0 To aTransImporterM.RepRepNdx)
            End If
        End If
    End Sub
    Private Sub RepCountries()
        If lstOptLookupRep.GetItemChecked(7) = True Then
            If aTransImporterM.RepCountriesNdx = 0 Then
                ' Countries are loaded once while item 7 stays checked; a later pass with a
                ' nonzero counter skips GetReplFile.
                If Not aTransImporterM.GetReplFile("Countries", aTransImporterM.RepCountriesFndAR, aTransImporterM.RepCountriesAR,
                    aTransImporterM.RepCountriesNdx, , , , TabName) AndAlso retB <> 2 Then
                    MsgBox("Failed to load table")
                    Exit Sub
                End If
            End If
        ElseIf lstOptLookupRep.GetItemChecked(7) = False Then
            If aTransImporterM.RepCountriesNdx > 0 Then
                aTransImporterM.RepCountriesNdx = 0
                ReDim aTransImporterM.RepCountriesFndAR(0 To aTransImporterM.RepCountriesNdx)
                ReDim aTransImporterM.RepCountriesAR(0 To aTransImporterM.RepCountriesNdx)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Like coupon codes, income accounts are fetched on every pass while item 9 is checked, and a
    ''' failure is reported.
    ''' </summary>
    Private Sub RepAccntIncome()
        If lstOptLookupRep.GetItemChecked(9) = True Then
            ' There is no counter guard here, so GetReplFile runs on every call while item 9 is
            ' checked.
            If Not aTransImporterM.GetReplFile("AccntIncome", aTransImporterM.RepAccntIncomeFndAR,
            aTransImporterM.RepAccntIncomeAR, aTransImporterM.RepAccntIncomeNdx, , , , TabName) AndAlso retB <> 2 Then
                MsgBox("Failed to load table")
                Exit Sub
            End If
        ElseIf lstOptLookupRep.GetItemChecked(9) = False Then
            ' The income account arrays are shrunk only when rows exist, so repeated unchecked
            ' passes cost nothing.
            If aTransImporterM.RepAccntIncomeNdx > 0 Then
                aTransImporterM.RepAccntIncomeNdx = 0
                ReDim aTransImporterM.RepAccntIncomeFndAR(0 To aTransImporterM.RepAccntIncomeNdx)
                ReDim aTransImporterM.RepAccntIncomeAR(0 To aTransImporterM.RepAccntIncomeNdx)
            End If
        End If
    End Sub
    Private Sub RepJobStatus()
        ' Loading and clearing are both driven by item 25.
        If lstOptLookupRep.GetItemChecked(25) = True Then
            ' With no counter check, each call while item 25 is checked requests the job status
            ' table again.
            If Not aTransImporterM.GetReplFile("JobStatus", aTransImporterM.RepJobStatusFndAR,
                aTransImporterM.RepJobStatusAR, aTransImporterM.RepJobStatusNdx, , , , TabName) AndAlso retB <> 2 Then
                MsgBox("Failed to load table")
                Exit Sub
            End If
        ElseIf lstOptLookupRep.GetItemChecked(25) = False Then
            ' A counter of 0 after clearing means the next checked pass reloads the job statuses.
            If aTransImporterM.RepJobStatusNdx > 0 Then
                aTransImporterM.RepJobStatusNdx = 0
                ReDim aTransImporterM.RepJobStatusFndAR(0 To aTransImporterM.RepJobStatusNdx)
                ReDim aTransImporterM.RepJobStatusAR(0 To aTransImporterM.RepJobStatusNdx)
            End If
        End If
    End Sub

    Private Sub RepJobType()
        ' Loading and clearing are both driven by item 26, as in RepJobStatus. The
        ' load is repeated on every pass.
        If lstOptLookupRep.GetItemChecked(26) = True Then
            ' As with job statuses, failures are reported unless retB is 2 after the call.
            If Not aTransImporterM.GetReplFile("JobType", aTransImporterM.RepJobTypeFndAR,
                 aTransImporterM.RepJobTypeAR, aTransImporterM.RepJobTypeNdx, , , , TabName) AndAlso retB <> 2 Then
                MsgBox("Failed to load table")
                Exit Sub
            End If
        ElseIf lstOptLookupRep.GetItemChecked(26) = False Then
            ' Clearing the job types resets only their own two arrays, not the shared ar arrays.
            If aTransImporterM.RepJobTypeNdx > 0 Then
                aTransImporterM.RepJobTypeNdx = 0
                ReDim aTransImporterM.RepJobTypeFndAR(0 To aTransImporterM.RepJobTypeNdx)
                ReDim aTransImporterM.RepJobTypeAR(0 To aTransImporterM.RepJobTypeNdx)
            End If
        End If
    End Sub

End Class
