' GetLists loads the main form's pick lists and shared collections from QuickBooks in a fixed
' order. It opens the QuickBooks session, then loads accounts, customer messages, customers (from
' cache or a live query), employees, vendors, templates, classes, items, sales tax codes, terms,
' sales reps, units of measure and inventory sites, and last fills the extra shipping and discount
' lists. Each stage updates the splash label and sets WhereAT, so the J1 handler can name the
' stage that raised an error. Most query failures are passed over and loading continues; a runtime
' error goes to J1 and the function returns False. The shipping and discount lists at the end read
' the item collections, so they must stay after the item stage.
Imports System.ComponentModel
Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic.ApplicationServices
Imports Microsoft.VisualBasic.CompilerServices
Imports Interop.QBFC16
Imports TransImporter4.aTransImporterM
Imports TransImporter4.aTransImporterMM1
Imports TransImporter4.CommonM
Imports TransImporter4.ExcelStuffM
Imports TransImporter4.InvoiceM
Imports TransImporter4.PayBillM
Imports TransImporter4.PublicVarM
Imports TransImporter4.QBTools
Imports TransImporter4.QBTools.QBToolsM
Imports TransImporter4.QBUnique
Imports TransImporter4.qbCommon
Imports TransImporter4.XcelTools
Imports TransImporter4.XcelTools.XcelToolsM
Imports TransImporter4.XcelUnique


Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Get Lists"
    Public Function GetLists(Optional ByRef pOutReason As String = "") As Boolean
        ' Any runtime error from here on goes to J1, which reports it with the current WhereAT
        ' text.
        On Error GoTo J1
        retB = 0
        ' Cleared so the caller sees only reasons from this run; several queries below get it
        ' ByRef and may overwrite it.
        pOutReason = ""
        Dim iL As Integer
        Dim CtrToccurences As Integer
        Dim CtrTotalLines As Integer
        Dim TemplateTypeX As String
        Dim LegoBloc As String
        Dim ListItem As String
        Dim AllSet As Boolean

        fnDebug("Get Lists Entered ", 5)
        WhereAT = "Get Lists Init"

        ' Splash updates run under Resume Next so an error while writing the label is skipped
        ' instead of aborting the load; the J1 handler is restored right after.
        On Error Resume Next

        FormSplash.lblMsg.Text = "Opening QuickBooks " & QBCompanyName
        FormSplash.lblMsg.Refresh()

        On Error GoTo J1

        ' When the session cannot be opened, the message is handed to CloseWmsg.
        If Not QBOpen("", ENOpenMode.omDontCare, "", False, "") Then
            Msg = "Cannot open QuickBooks"
            CloseWmsg(Msg)
        End If

        ' Each account combo is reset to a single blank entry, so an account can be left
        ' unselected.
        CollectionClear(AccntCollection)
        For Each CBO In cboAccnt
            CBO.Items.Clear()
            CBO.Items.Add("")
        Next

        ' Accounts are queried only when thisPV is at least 3 and the bypass box is unchecked; the
        ' arrays are filled only when the query succeeds.
        If thisPV >= 3 Then
            If Not FormSettingsBase.chkBypassIAccntQuery.Checked Then 'Enter if you DON'T have this checked
                AllSet = AccountQuerySub("", "", "FullName,Name,Desc,AccountType,IsActive,ParentRef,ListID,EditSequence,AccountNumber,", True, True, "", False, ENAccountType.atAccountsPayable, Nothing, pOutReason)
                If Not AllSet Then
                    ' AS needed. For v.3 this may be an additional inventory asset account
                Else
                    PopulateAccountARs(pOutReason)
                End If
            End If
        End If

        cboCustMsg.Items.Add("")
        ' The message array is reset to one slot before the query, so UBound above 0 means the
        ' query returned more than one slot.
        ReDim CustomerMsgAR(0)
        CustomerMsgQuerySub(CustomerMsgCollection, CustomerMsgAR)
        iL = UBound(CustomerMsgAR)

        If iL > 0 Then
            CtrTotalLines = UBound(CustomerMsgAR)
            iL = 0
            ' Copying stops at the first empty string; for ("Thanks","Net 30","") it adds two
            ' messages and exits at index 2.
            Do Until iL > CtrTotalLines
                If Len(CustomerMsgAR(iL)) = 0 Then Exit Do
                cboCustMsg.Items.Add(CustomerMsgAR(iL))
                iL = iL + 1
            Loop
        End If


        fnDebug("GL after customer msg", 5)

        cboCustomer.Item(0).Items.Clear()
        cboCustomer.Item(0).Items.Add("")
        cboCustomer.Item(1).Items.Clear()
        cboCustomer.Item(1).Items.Add("")


        ' Passed to CheckCustomerBounds to size the customer storage.
        CtrToccurences = 100 'we don't need many cust col here

        CheckCustomerBounds(True, CtrToccurences, 100, -9)
        CollectionClear(CustomerCollection)

        fnDebug("GL before Customer Query ", 5)

        ' With the cache enabled, customer lists come from the cache and the live customer query
        ' is not run.
        If FormSettingsBase.chkCacheEnabled.Checked Then
            WhereAT = "b4 BuildItem XFrom Cache"
            If Not BuildListARsFromCache() Then GoTo J0
        Else

            ' The live customer query runs only when the logical bypass flag is off; a failed
            ' query leaves the combos with just their blank entry.
            If Not chkBypassCustomerQueryLogcal AndAlso (Not FormSettingsBase.chkCacheEnabled.Checked Or Not FormSettingsBase.chkCacheCustomers.Checked) Then
                On Error Resume Next

                FormSplash.lblMsg.Text = "Getting Customers from QuickBooks " & QBCompanyName
                FormSplash.lblMsg.Refresh()

                On Error GoTo J1

                If Not GetCustomersPopulateCBOs() Then
                    '  AS needed
                End If
            Else
                On Error Resume Next

                FormSplash.lblMsg.Text = "Customer Query Bypassed "
                FormSplash.lblMsg.Refresh()

                On Error GoTo J1

                fnDebug("GL, Bypass Get Customers")
            End If
        End If
J0:

        ' All employees, active or not, are requested sorted; a failed query is passed over.
        If Not chkBypassEmployeeQueryLogical Then
            Dim EmployeeActiveStatus As ENActiveStatus = ENActiveStatus.asAll
            Dim EmployeeQuerySorted As Boolean = True ' could use the default=true, but for code reading purposes
            Dim EmployeeRetCol As List(Of IEmployeeRet) = Nothing
            Dim EmployeeNamesOut() As String = Nothing
            If Not EmployeeQuerySub("", "", "", EmployeeActiveStatus, EmployeeRetCol, EmployeeNamesOut, "", "", "", "", "0", True, 250, True, True, True, Nothing, pOutReason) Then
                'as needed
            End If
        End If


        fnDebug("GL after customer", 5)
        WhereAT = "GL, B4 VendQ"

        On Error Resume Next

        FormSplash.lblMsg.Text = "Getting Vendors from QuickBooks " & QBCompanyName
        FormSplash.lblMsg.Refresh()

        On Error GoTo J1

        If Not chkBypassVendorQueryLogical Then
            If Not GetVendorsPopulateCBOs(cboVendors, Nothing, pOutReason) Then
                ' as needed
            End If
        End If


        fnDebug("GL after Vendors", 5)

        On Error Resume Next

        FormSplash.lblMsg.Text = "Getting Templates from QuickBooks " & QBCompanyName
        FormSplash.lblMsg.Refresh()

        On Error GoTo J1
        WhereAT = "GL, B4 Template1Q"

        cboTemplateSales.Items.Add("")
        cboTemplatePurchase.Items.Add("")

        For Each CBO In cboDynaTemplate
            CBO.Items.Clear()
            CBO.Items.Add("")
        Next
        ' Each template becomes "Name       ~Type", so template "Std" of type "Invoice" shows as
        ' "Std       ~Invoice".
        If TemplateQuerySub(True, TemplateCollection, TemplateAR, TemplateTypeAR) Then
            Dim iMP As Short

            ' TemplateTypeAR is indexed in step with TemplateAR, so both arrays must be the same
            ' length.
            For iMP = 0 To UBound(TemplateAR)
                TemplateTypeX = TemplateTypeAR(iMP)
                ListItem = TemplateAR(iMP)
                LegoBloc = ListItem & "       ~" & TemplateTypeX

                ' Types starting with "P" go only to dynamic combo 5; every other type goes to
                ' every dynamic combo except 5.
                If Microsoft.VisualBasic.Left(TemplateTypeX, 1) = "P" Then
                    cboDynaTemplate.Item(5).Items.Add(LegoBloc)
                Else
                    For iL = 0 To cboDynaTemplate.Count - 1
                        If iL = 5 Then Continue For
                        cboDynaTemplate.Item(iL).Items.Add(LegoBloc)
                    Next
                End If

                ' Sales-side types also go to the sales list. Each one is then routed by prefix:
                ' "I" to combo 0, "SalesR" to 1, "SalesO" to 2, "E" to 3, "CreditM" to 4. The
                ' Contains checks prevent a second copy, because the loop above already added the
                ' entry.
                If Microsoft.VisualBasic.Left(TemplateTypeX, 1) = "I" Or Microsoft.VisualBasic.Left(TemplateTypeX, 1) = "S" Or Microsoft.VisualBasic.Left(TemplateTypeX, 1) = "E" Then 'invoice
                    cboTemplateSales.Items.Add(ListItem & "       ~" & TemplateTypeX)
                    If Microsoft.VisualBasic.Left(TemplateTypeX, 1) = "I" Then
                        If Not cboDynaTemplate.Item(0).Items.Contains(LegoBloc) Then cboDynaTemplate.Item(0).Items.Add(LegoBloc)
                    ElseIf Microsoft.VisualBasic.Left(TemplateTypeX, 1) = "E" Then
                        If Not cboDynaTemplate.Item(3).Items.Contains(LegoBloc) Then cboDynaTemplate.Item(3).Items.Add(LegoBloc)
                    ElseIf Microsoft.VisualBasic.Left(TemplateTypeX, 6) = "SalesO" Then
                        If Not cboDynaTemplate.Item(2).Items.Contains(LegoBloc) Then cboDynaTemplate.Item(2).Items.Add(LegoBloc)
                    ElseIf Microsoft.VisualBasic.Left(TemplateTypeX, 6) = "SalesR" Then
                        If Not cboDynaTemplate.Item(1).Items.Contains(LegoBloc) Then cboDynaTemplate.Item(1).Items.Add(LegoBloc)
                    End If
                ElseIf Microsoft.VisualBasic.Left(TemplateTypeX, 7) = "CreditM" Then
                    If Not cboDynaTemplate.Item(4).Items.Contains(LegoBloc) Then cboDynaTemplate.Item(4).Items.Add(LegoBloc)
                    cboTemplateSales.Items.Add(ListItem & "       ~" & TemplateTypeX)
                ElseIf Microsoft.VisualBasic.Left(TemplateTypeX, 1) = "P" Then 'purchase
                    ' The purchase list gets the bare name without the "~Type" suffix, unlike the
                    ' sales list.
                    cboTemplatePurchase.Items.Add(ListItem)
                End If
            Next
        End If

        fnDebug("GL B4 Class")

        WhereAT = "GL, B4 ClassQ"
        ' Every class combo starts with a blank entry, so the transaction class can be left empty.
        cboClassSales.Items.Add("") ' 5.0.9
        cboClassPurchase.Items.Add("")
        For Each CBO In cboDynaTrnsClass
            CBO.Items.Clear()
            CBO.Items.Add("")
        Next
        On Error Resume Next

        FormSplash.lblMsg.Text = "Getting Classes from QuickBooks " & QBCompanyName
        FormSplash.lblMsg.Refresh()

        On Error GoTo J1

        If ClassQuerySub("", "", ClassCollection, ClassFNAR, "", ClassNameAR, "") Then
            ' Nothing entries are skipped and the first empty name ends the loop. Each full name
            ' goes to the sales combo, the purchase combo and every dynamic class combo.
            For CtrTotalLines = 0 To UBound(ClassFNAR)
                If Not ClassFNAR(CtrTotalLines) Is Nothing Then
                    ListItem = ClassFNAR(CtrTotalLines)
                    If Len(ListItem) = 0 Then Exit For
                    cboClassSales.Items.Add(ListItem)
                    cboClassPurchase.Items.Add(ListItem)
                    For Each CBO In cboDynaTrnsClass
                        CBO.Items.Add(ListItem)
                    Next
                End If
            Next

            ' When no classes were added, only the blank entry remains and it is selected.
            If cboClassSales.Items.Count = 1 Then
                cboClassSales.SelectedIndex = 0
            End If

            If cboClassPurchase.Items.Count = 1 Then
                cboClassPurchase.SelectedIndex = 0
            End If

        End If

        ' Empties the shared request set so the item queries start with no leftover requests.
        RequestMsgSet.ClearRequests()

        On Error Resume Next

        FormSplash.lblMsg.Text = "Getting Items from QuickBooks " & QBCompanyName
        FormSplash.lblMsg.Refresh()

        On Error GoTo J1

        WhereAT = "GL, B4 Get Items"
        fnDebug("GL B4 Get Items")

        ' Every item collection is emptied first so repeated calls do not pile up duplicates.
        CollectionClear(ItemCollection)
        CollectionClear(ItemSalesTaxCollection)
        CollectionClear(ItemSalesTaxGroupCollection)
        CollectionClear(ItemInventoryAssemblyCollection)
        CollectionClear(ItemInventoryCollection)
        CollectionClear(ItemNonInventoryCollection)
        CollectionClear(ItemServiceCollection)
        CollectionClear(ItemOtherChargeCollection)
        CollectionClear(ItemGroupCollection)
        CollectionClear(ItemDiscountCollection)
        CollectionClear(ItemSubTotalCollection)
        CollectionClear(ItemPaymentCollection)


        ' The item index is reset and the item storage is resized before any items are stored.
        ItemXndx = 0
        CheckItemXBounds(True, 0, 1000, -33)

        ' The full item query runs unless the bypass flag is set, the cache is disabled and cached
        ' items is checked. In that one case the Else branch loads the item types one by one
        ' instead.
        If Not chkBypassItemQueryLogical OrElse FormSettingsBase.chkCacheEnabled.Checked OrElse Not FormSettingsBase.chkCacheItems.Checked Then

            On Error Resume Next

            FormSplash.lblMsg.Text = "Getting Items from QuickBooks " & QBCompanyName
            FormSplash.lblMsg.Refresh()

            On Error GoTo J1
            ' Controls are disabled for the item query; an error raised inside it goes to J1,
            ' which calls SetCtls(True).
            SetCtls(False)
            If Not GetItemsAndPopulateCBO(cboItem, True, Nothing, pOutReason) Then
                'As needed
            End If
            SetCtls(True)

            On Error Resume Next

            FormSplash.lblMsg.Text = "Back from Items from QuickBooks " & QBCompanyName
            FormSplash.lblMsg.Refresh()

            On Error GoTo J1

        Else
            ' Discount, subtotal, sales tax, tax group and other-charge items are queried only
            ' outside QBOE mode; GetItems runs in both modes.
            If Not DoingQBOE Then
                Dim ActiveStatus As ENActiveStatus = ENActiveStatus.asAll

                ItemDiscountQuerySub("", ActiveStatus, "", "", "", "", "", Nothing, "", False, ItemDiscountCollection, Nothing, Nothing, "")
                Dim SubTotalName As String = ""

                ActiveStatus = ENActiveStatus.asAll
                ItemSubTotalQuerySub(SubTotalName, ActiveStatus, "", "", "", "", "", "", "", False, True, 100, ItemSubTotalCollection, Nothing, Nothing, "")


                ItemSalesTaxQuerySub(ItemSalesTaxCollection)
                ItemSalesTaxGroupQuerySub(ItemSalesTaxGroupCollection)
                ItemOtherChargeQuerySub("", ENActiveStatus.asAll, "", "", "", "", "", Nothing, "", False, ItemOtherChargeCollection, Nothing, Nothing, "")
            End If
            If Not GetItems("") Then
                ' 
            End If

        End If

        ' Shared row and index counters are reset before the tax code stage uses them.
        Row = 2
        iNdx = 0
        ' The rate table starts with three rows and a single column.
        ReDim SalesTaxCodesRateDblAR(2, 0)
        ' The sales tax code query is tried first. Only if it fails does the tax code query run,
        ' active codes only; on success the table is resized to Count+1 columns and
        ' DoTaxCodeBuilds fills it.
        If Not SalesTaxCodeQuerySub("", "", SalesTaxCodesAR, SalesTaxCodeCollection, Nothing, Nothing, "", "") Then
            If Not TaxCodeQuerySub("", "", SalesTaxCodesAR, SalesTaxCodeCollection, Nothing, Nothing, Nothing, ENActiveStatus.asActiveOnly, "") Then
                ' as needed?
            Else
                ReDim SalesTaxCodesRateDblAR(2, SalesTaxCodeCollection.Count)
                DoTaxCodeBuilds()
            End If
        End If

        ' The terms combo is filled only when the terms query succeeds.
        If TermsQuerySub("", "", "") Then
            If Not PopulateCBOTerms(cboTerms, Nothing) Then
                ' as needed
            End If
        End If

        ' Unit-of-measure storage is sized for 1 here and resized for 100 before the QBOE-excluded
        ' query below.
        CheckUOMBounds(True, 1, 10, -4, False)
        If Not DoingQBOE Then
            SalesRepQuerySub("", "", "")
            CheckUOMBounds(True, 100, 10, -4, False)
            Dim pActiveStatus As ENActiveStatus = ENActiveStatus.asAll

            If Not UnitOfMeasureQuerySub("", "", pActiveStatus, pOutReason) Then
                ' as needed
            End If
        End If

        ' Inventory sites are queried in both modes; a failure is passed over.
        If Not InventorySiteQuerySub("", "", InventorySiteCol, Nothing, "", Nothing, pOutReason) Then
            ' as needed
        End If

        cboItemExtraDiscount.Items.Clear()
        cboItemExtraDiscount.Items.Add("")
        ' With thisPV at least 7, the shipping list gets service items, plus other-charge items
        ' outside QBOE. Discount items fill the discount list, so both lists depend on the item
        ' stage above.
        If thisPV >= 7 Then
            For Each ItemServiceRet In ItemServiceCollection
                cboItemExtraShipping.Items.Add(ItemServiceRet.FullName.GetValue)
            Next
            If Not DoingQBOE Then
                For Each ItemOtherChargeRet In ItemOtherChargeCollection
                    cboItemExtraShipping.Items.Add(ItemOtherChargeRet.FullName.GetValue)
                Next
                For Each ItemDiscountRet In ItemDiscountCollection
                    cboItemExtraDiscount.Items.Add(ItemDiscountRet.FullName.GetValue)
                Next
            End If
        End If


        WhereAT = "GL, Complete"
        ' The return value becomes True only here, so every exit through J1 returns False.
        GetLists = True
        ' Cleared again so no list requests carry over into later QuickBooks calls.
        RequestMsgSet.ClearRequests()

        fnDebug("Get Lists Exit " & CStr(GetLists) & " " & pOutReason)

        Exit Function

J1:     '#################################################################################################################

        ' Err is copied at once, before any other call can reset it.
        Ern = Err.Number
        Erd = Err.Description

        Msg = "Get Lists " & CStr(Ern) & " " & Erd & " " & WhereAT

        ' In testing mode, Stop breaks into the debugger and Resume retries the line that failed.
        If MyTesting Then
            Stop : Resume
        End If

        retB = 0
        ' The error may have happened between SetCtls(False) and SetCtls(True) in the item stage,
        ' so controls are re-enabled here.
        SetCtls(True)

        Msg = "the program had an Error Get the lists from QuickBooks " & vbCrLf & Msg

        ' The user is shown the stage and the error and asked Yes to continue or No to terminate.
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)

    End Function
#End Region

End Class
