' Lets the user resolve one imported item that QuickBooks lacks: add it as a new item (top-level
' or under a chosen parent), add all such items under settings copied from this dialog, or map it
' to an existing item for good or for the current file only. Logical_Form_Load fills the fields
' for each new item. Then the item combo, command buttons and map tables drive the choice, and the
' result goes back through shared variables such as Item, UseItem and the replacement arrays.
' Button enabling flows through SetAddCmds into SetMapCmds. Every action ends by hiding the form,
' not closing it.
Option Strict Off
Option Explicit On
''' <summary>
''' Dialog shown for each line item not found in QuickBooks. FormClosing cancels every close other
''' than a Windows shutdown or application exit and
''' hides the form, so one instance is reused and its fields, combos and iniRead keep their values
''' between items.
''' </summary>
Friend Class frmNotFoundDialog
	Inherits System.Windows.Forms.Form
	'*****Not Found form

	Dim iniRead As Boolean
    ''' <summary>
    ''' These four hold account names for a new item: sAE from the COGS combo, sAC from the expense
    ''' combo, sAI from income and sAA from asset. Logical_Form_Load seeds them, and AddItem2QB
    ''' overwrites each one only when its combo is not empty.
    ''' </summary>
    Dim sAE As String
    Dim sAC As String
    Dim sAI As String
    Dim sAA As String
    Dim sTax As String
    ''' <summary>
    ''' Set by AddItem2QB to "T" or left empty, depending on sales tax and the not-taxable check
    ''' box.
    ''' </summary>
    Dim TaxableStr As String
	
	'for text box resize when screen changes size
	Public LastSize As System.Drawing.Size
	''' <summary>
	''' Resize bookkeeping; all four start at zero, and only LastSize is assigned in this class.
	''' </summary>
	Public ScreenWidthChange As Integer = 0
	Public ScreenHeightChange As Integer = 0
	Public ScreenWidthRatio As Double = 0
	Public ScreenHeightRatio As Double = 0
	
	Public Sub DesignerExtension()
		' Takes the form's current size as the base that later size changes are measured against.
		LastSize = Me.Size
	End Sub

    Private Sub cboItem_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboItem.SelectedIndexChanged
		
        Dim i As Integer = 0

        ' Any runtime error below goes to ERR1, which logs it and resumes at the next statement.
        On Error GoTo ERR1

        ' A blank selection means adding a new top-level item: SetAddCmds(True, True) enables Add
        ' It, disables Add As Sub and disables both map buttons.
        If cboItem.Text = "" Then
            SetAddCmds(True, True)
            lblItemDescInQB.Text = ""
            Exit Sub
        End If


        ' -8181 means "not matched". ThisItemNdx is shared, and cmdAddItAsSub relies on it being a
        ' real array index or negative.
        ThisItemNdx = -8181
        ' Linear, case-sensitive search of the first ItemXndx entries of the item name table.
        ' Combo positions are off by one because of the leading blank entry, so the name is
        ' matched instead of SelectedIndex.
        For i = 0 To ItemXndx - 1
            If cboItem.Text = ItemXFNAR(i) Then
                ThisItemNdx = i
                Exit For
            End If
        Next i

        If ThisItemNdx < 0 Then
            lblMsg.Text = "Item not found in table"
            lblItemDescInQB.Text = ""
            Exit Sub
        End If

        lblItemDescInQB.Text = ItemXDescAR(ThisItemNdx)

        ' An existing item is picked, so Add It is disabled while Add As Sub and the map buttons
        ' are enabled.
        SetAddCmds(False, True)


        Exit Sub


ERR1:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Not Found cboItem_Click Err=" & CStr(Ern) & " " & Erd
        If MyTesting Then Stop
        fnDebug(Msg)
        StatusMessage = Erd
        Resume Next
        DoErrorsNoReturnStd(Msg, "ERROR", "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, True, False, True, 1, False)


    End Sub
	
	Private Function SetClts(ByRef pTF As Object) As Boolean
		
		' True restores the normal cursor and False shows the wait cursor; pTF is Object, so the
		' test relies on Option Strict Off conversion.
		If pTF Then
			System.Windows.Forms.Cursor.Current = Cursors.Default
		Else
			System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
		End If
		
	End Function

    ''' <summary>
    ''' pTF True means "new item mode": Add It on and Add As Sub off. The map buttons get the
    ''' opposite of pTF, but only when pDoMapCmds is set, so a False second argument leaves them as
    ''' they were.
    ''' </summary>
    Private Function SetAddCmds(ByRef pTF As Boolean, Optional ByRef pDoMapCmds As Boolean = True) As Boolean


        cmdAddIt.Enabled = pTF

        cmdAddItAsSub.Enabled = Not pTF

        If pDoMapCmds Then
            SetMapCmds(Not pTF)
        End If

        SetAddCmds = True

    End Function

    Private Function SetMapCmds(ByRef pTF As Object) As Boolean
        cmdMapItPerm.Enabled = pTF
        cmdMapItTemp.Enabled = pTF

        ' When option index 2 of the lookup/replace list is unchecked, permanent mapping is always
        ' off and temporary mapping still follows pTF.
        If Not FormSettings.lstOptLookupRep.GetItemChecked(2) Then
            cmdMapItPerm.Enabled = False
            cmdMapItTemp.Enabled = pTF
        End If


        SetMapCmds = True

    End Function

    Private Sub chkItemsShowMajor_CheckStateChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles chkItemsShowMajor.CheckStateChanged

        ' Rebuilds the item list so the major-only filter takes effect at once.
        FillCBOItem()

    End Sub

    Private Sub cmdAddAll_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmdAddAll.Click

        On Error GoTo ERR1


        Dim s As String
        Dim i As Integer

        s = cboItem.Text
        If Not s = "" Then
            s = " under " & s
        End If


        ' retB is shared and keeps this answer; AddItem2QB later reads it to decide about tax.
        retB = MsgBox("Add ALL Items to QB" & s & "?", MsgBoxStyle.YesNo)
        If retB = MsgBoxResult.No Then Exit Sub

        ' Copies this dialog's choices into the settings form so the add-all run uses them; empty
        ' account combos leave the settings form's account unchanged.
        With FormSettings

            .chkAddItem.Checked = True
            If Not cboAccntAssetThis.Text = "" Then
                .cboAccntAsset.Text = cboAccntAssetThis.Text
            End If
            If Not cboAccntCOGSThis.Text = "" Then
                .cboAccntCOGS.Text = cboAccntCOGSThis.Text
            End If
            If Not cboAccntIncomeThis.Text = "" Then
                .cboAccntIncome.Text = cboAccntIncomeThis.Text
            End If


            .chkItemIsNotTaxable.CheckState = chkItemIsNotTaxableThis.CheckState
            .chkItemSale4Cust.Checked = chkItemSale4CustThis.Checked

            ' The parent is set only if the chosen item matches a parent combo entry
            ' case-insensitively; the matched entry is not used, and the text as typed here is
            ' assigned.
            s = UCase(cboItem.Text)
            If Not s = "" Then
                For i = 0 To .cboItemsParent.Items.Count - 1
                    If s = UCase(.cboItemsParent.Items(i).ToString) Then
                        .cboItemsParent.Text = cboItem.Text
                        Exit For
                    End If
                Next i
            End If
            .chkItemsParentNewOnly.Checked = True


            ' Only one option button can be checked; if none is, the settings item type keeps its
            ' earlier value.
            If optItemAddInventory.Checked Then
                .cboInvItemType.Text = "Inventory"
            ElseIf optItemAddNonInventory.Checked Then
                .cboInvItemType.Text = "Non-Inventory"
            ElseIf optItemAddAssembly.Checked Then
                .cboInvItemType.Text = "Assembly"
            ElseIf optItemAddService.Checked Then
                .cboInvItemType.Text = "Service"
            End If

        End With

        ' A parent makes the name "Parent:Item", e.g. cboItem "Hardware" and text "Bolt" give
        ' "Hardware:Bolt".
        s = txtItemNotFound.Text
        If Not cboItem.Text = "" Then
            s = cboItem.Text & ":" & s
        End If

        AddItem2QB(s)

        Exit Sub


ERR1:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Cmd Add All Err=" & CStr(Ern) & " " & Erd
        ' In testing mode execution stops in the debugger, then retries the failing statement.
        If MyTesting Then
            Stop
            Resume
        End If
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7)

    End Sub

    Private Sub cmdAddIt_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmdAddIt.Click


        retB = MsgBox("Add " & txtItemNotFound.Text & " to QuickBooks", MsgBoxStyle.YesNo)
        If retB = MsgBoxResult.No Then Exit Sub


        ' AddItem2QB returns False only when no item type could be chosen; in that case nothing
        ' further happens here.
        If Not AddItem2QB(txtItemNotFound.Text) Then
            If Not retB = MsgBoxResult.No Then

            End If
        End If

        L = L

    End Sub


    Private Sub cmdAddItAsSub_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmdAddItAsSub.Click

        Dim ndx As Integer = 0
        Dim itemType As String = ""
        Dim s As String = ""

        retB = MsgBox("Add " & txtItemNotFound.Text & " as sub to " & cboItem.Text & " in QuickBooks", MsgBoxStyle.YesNo)
        If retB = MsgBoxResult.No Then Exit Sub


        ' ThisItemNdx, set when the combo selection matched the item table, takes precedence over
        ' SelectedIndex, because SelectedIndex counts the leading blank entry.
        ndx = cboItem.SelectedIndex
        If ThisItemNdx >= 0 Then ndx = ThisItemNdx

        ' Maps the stored numeric type of the parent to a type letter: 3 Inventory, 1
        ' Non-Inventory, 4 Assembly, 0 Service. Any other code leaves itemType empty, so
        ' AddItem2QB falls back to the option buttons.
        If ItemXTypeAR(ndx) = 3 Then itemType = "I"
        If ItemXTypeAR(ndx) = 1 Then itemType = "N"
        If ItemXTypeAR(ndx) = 4 Then itemType = "A"
        If ItemXTypeAR(ndx) = 0 Then itemType = "S"

        ' The sub-item name is "Parent:Child", e.g. "Tools" and "Hammer" give "Tools:Hammer".
        s = cboItem.Text & ":" & txtItemNotFound.Text

        AddItem2QB(s, itemType)


    End Sub

	
	''' <summary>
	''' Gathers cost, price, accounts, item type and tax flag into shared state, then passes pItem
	''' back through Item and UseItem. It returns True on success and False when no item type is
	''' available. The form is hidden on both paths.
	''' </summary>
	Private Function AddItem2QB(ByRef pItem As String, Optional ByRef pItemTypeStr As String = "") As Boolean
        Dim i As Integer = 0

        ThisItemListID = ""

        ' A blank box keeps the previous shared CostStr, so the item's cost carries over; FixVal
        ' then turns the string into CostDbl. Price below follows the same rule.
        txtCost.Text = Trim(txtCost.Text)
        If Not txtCost.Text = "" Then
            CostStr = txtCost.Text
        End If
        CostDbl = FixVal(CostStr, False, True)

        txtPrice.Text = Trim(txtPrice.Text)
        If Not txtPrice.Text = "" Then
            PriceStr = txtPrice.Text
        End If
        PriceDbl = FixVal(PriceStr, False, True)

        '********************************************************
        'set acc types for item add
        '********************************************************

        Dim ItemTypeStr As String
        ItemTypeStr = pItemTypeStr


        '*******************************************************
        ' Make Sure an Item Type is selected for New Items
        '*******************************************************
        If Not cboAccntIncomeThis.Text = "" Then
            ' Each account is passed through B4DLM only when its combo has text; otherwise the
            ' value handed in through Logical_Form_Load stays.
            sAI = B4DLM(cboAccntIncomeThis.Text, "", "", Nothing)
        End If
        If Not cboAccntCOGSThis.Text = "" Then
            sAE = B4DLM(cboAccntCOGSThis.Text, "", "", Nothing)
        End If
        If Not cboAccntExpenseThis.Text = "" Then
            sAC = B4DLM(cboAccntExpenseThis.Text, "", "", Nothing)
        End If
        If Not cboAccntAssetThis.Text = "" Then
            sAA = B4DLM(cboAccntAssetThis.Text, "", "", Nothing)
        End If


        ' A type letter passed by the caller, such as from Add As Sub, skips the option buttons.
        If Not ItemTypeStr = "" Then GoTo ItemTypeSelected

        If optItemAddAssembly.Checked Then
            ItemTypeStr = "A"
        ElseIf optItemAddNonInventory.Checked Then
            ItemTypeStr = "N"
        ElseIf optItemAddService.Checked Then
            ItemTypeStr = "S"
        ElseIf optItemAddInventory.Checked Then
            ItemTypeStr = "I"
        Else

            i = i
            Msg = "Item Type Not selected"
            lblMsg.Text = Msg

            MsgBox(Msg)
            ' With no type chosen the function skips setting Item and UseItem and returns its
            ' default False.
            GoTo ExitFunction
        End If
ItemTypeSelected:

        ' retB still holds the answer from the calling button's confirmation. Only a Yes fills
        ' TaxableStr, and "T" is set only when the company pays sales tax (PaySalesTax > -1) and
        ' the not-taxable box is checked.
        If retB = MsgBoxResult.Yes Then
            TaxableStr = ""
            If PaySalesTax > -1 Then
                If chkItemIsNotTaxableThis.Checked Then
                    TaxableStr = "T"
                End If
            End If


            If ItemTypeStr = "" Then
                i = i
            End If
        Else
            lblMsg.Text = "Item Not added to QB"
        End If

        ' After an add, Add It is disabled and Add As Sub and the map buttons are enabled.
        SetAddCmds(False, True)

        ' The caller reads the chosen name through the shared Item and UseItem variables.
        Item = pItem
        UseItem = Item
        AddItem2QB = True


ExitFunction:


        Me.Hide()

    End Function
	
	Private Sub cmdClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClose.Click
		Me.Hide()
	End Sub
	
	''' <summary>
	''' Appends one mapping from pItem to pNewName into four parallel arrays at pRepNdx and advances
	''' the caller's count through ByRef. It returns True only when the replace option (index 2) is
	''' checked and no error occurs.
	''' </summary>
	Public Function AddToRepTab(ByRef pItem As String, ByRef pRepItemFndAR() As String, ByRef pRepItemAR() As String, ByRef pRepTempAR As Object, ByRef pRepNdx As Integer, ByRef pNewName As String, Optional ByRef pTemp As Boolean = False, Optional ByRef pListID As String = "", Optional ByRef pRepListIDAR() As String = Nothing) As Boolean

        On Error GoTo ERR1

        fnDebug("Add to Rep Tab entered " & pItem & " " & CStr(pTemp), 5, False, True, True, False, False, False, 2000000, 0, "")

        If Not FormSettings.lstOptLookupRep.GetItemChecked(2) Then
            Msg = "Replacement of items has not been selected"
            MsgBox(Msg)
        Else
            ' Grows all four arrays together to upper bound pRepNdx + 10, e.g. UBound 9 and
            ' pRepNdx 9 give room up to index 19; growth is decided by pRepItemAR alone.
            If pRepNdx >= UBound(pRepItemAR) Then
                ReDim Preserve pRepItemAR(pRepNdx + 10)
                ReDim Preserve pRepItemFndAR(pRepNdx + 10)
                ReDim Preserve pRepTempAR(pRepNdx + 10)
                ReDim Preserve pRepListIDAR(pRepNdx + 10)
            End If

            'Add item to reps to make it a perment replacement
            pRepItemFndAR(pRepNdx) = pItem
            pRepItemAR(pRepNdx) = pNewName
            ' pTemp marks a mapping that holds for the current file only (True) or is kept for
            ' good (False).
            pRepTempAR(pRepNdx) = pTemp
            pRepListIDAR(pRepNdx) = pListID
            pRepNdx = pRepNdx + 1

            AddToRepTab = True
        End If

ExitFunction:
        Exit Function


ERR1:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Add to Rep Tab Err=" & CStr(Ern) & " " & Erd
        If MyTesting Then
            Stop
            Resume
        End If
        ' After the error report, control goes to ExitFunction, so the function returns False.
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False)
        Resume ExitFunction

    End Function

    Private Sub cmdMapItPerm_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmdMapItPerm.Click

        On Error GoTo ERR1


        'will modify a conversion file so this taans is not found the next time
        If cboItem.Text = "" Then
            MsgBox("Please select item from dropdown")
            cboItem.Focus()
            Exit Sub
        End If

        ' The answer is stored before the option check, so a user who says Yes can still be
        ' refused below.
        retB = MsgBox("Add Item " & txtItemNotFound.Text & " as " & cboItem.Text & " in Map Table permanently?", MsgBoxStyle.YesNo)

        If Not FormSettings.lstOptLookupRep.GetItemChecked(2) Then
            Msg = "The Replace Items option has not been selected"
            lblMsg.Text = Msg
            MsgBox(Msg)
            Exit Sub
        End If


        If retB = MsgBoxResult.Yes Then

            ' Permanent mapping uses pTemp False and the shared replacement arrays, then writes
            ' them out through RepUpdateFile to RepItemFFN.
            If Not AddToRepTab(txtItemNotFound.Text, RepItemFndAR, RepItemAR, RepItemTempAR, RepItemNdx, cboItem.Text, False, ThisItemListID, RepItemListIDAR) Then
                lblMsg.Text = "Item " & txtItemNotFound.Text & " FAILED to be added to replacement table as " & cboItem.Text

                ' On failure Item takes the chosen name but UseItem is left alone, and the dialog
                ' stays open.
                Item = cboItem.Text
            Else
                fnDebug("Map it Perm being done ")
                lblMsg.Text = "Item " & txtItemNotFound.Text & " PERMANENTLY mapped to QB item as " & cboItem.Text

                Item = cboItem.Text
                UseItem = Item

                ' A failed file write is only logged; the in-memory mapping and the UI flow carry
                ' on.
                If Not RepUpdateFile("Item", RepItemFndAR, RepItemAR, RepItemNdx, 0, , RepItemTempAR, RepItemFFN) Then
                    fnDebug("Map it Perm RepUpdateFile failed  ")
                End If

                WriteLog("INFO" & vbTab & InCntWorkingOn & vbTab & UseItem & vbTab & " Item added to rep table temp=false", False, False)

                ' Success ends the dialog for this item: it sets the buttons and hides the form
                ' before the common exit path.
                SetAddCmds(False, True)
                Me.Hide()
                Exit Sub
            End If
        Else
            lblMsg.Text = "Item Not Map to QB"
        End If

        SetAddCmds(False, True)

        Exit Sub


ERR1:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "cmd Map It Perm Err=" & CStr(Ern) & " " & Erd
        If MyTesting Then
            Stop
            Resume
        End If
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7)

    End Sub

    ''' <summary>
    ''' Same flow as the permanent map but with pTemp True and no RepUpdateFile call. Only the
    ''' in-memory table gains the entry, and AddToRepTab itself still refuses when the replace
    ''' option is off.
    ''' </summary>
    Private Sub cmdMapItTemp_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmdMapItTemp.Click


        If cboItem.Text = "" Then
            MsgBox("Please select item from dropdown")
            cboItem.Focus()
            Exit Sub
        End If

        retB = MsgBox("Add Item " & txtItemNotFound.Text & " as " & cboItem.Text & " in Map Table for this file only?", MsgBoxStyle.YesNo)


        If retB = MsgBoxResult.Yes Then

            If Not AddToRepTab((txtItemNotFound.Text), RepItemFndAR, RepItemAR, RepItemTempAR, RepItemNdx, cboItem.Text, True, ThisItemListID, RepItemListIDAR) Then
                lblMsg.Text = "Item " & txtItemNotFound.Text & " FAILED to be added to replacement table as " & cboItem.Text
            Else
                lblMsg.Text = "Item " & txtItemNotFound.Text & " Temporarily mapped to QB item as " & cboItem.Text

                Item = cboItem.Text
                UseItem = Item
                WriteLog("INFO" & vbTab & InCntWorkingOn & vbTab & UseItem & vbTab & " Item added to rep table temp=true", False, False, "", "", "", "", "", "", "added", "")
                Me.Hide()

            End If


        Else
            lblMsg.Text = "Item Not Map to QB"
        End If

        ' Runs on every path, including after a successful map has hidden the form.
        SetAddCmds(False, True)


    End Sub

	Private Sub cmdStop_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdStop.Click
		
		'stop working on more files
		If Not bStop Then
			retB = MsgBox("Import will stop once you Close", MsgBoxStyle.YesNo)
			If retB = MsgBoxResult.Yes Then
				cmdStop.Text = "Stopping"
				bStop = True
				FileToImport = ""
			End If
		Else
			retB = MsgBox("Reverse STOP Request", MsgBoxStyle.YesNo)
			If retB = MsgBoxResult.Yes Then
				cmdStop.Text = "Stop"
				bStop = False
			End If
		End If
		
	End Sub
	
    Private Sub frmNotFoundDialog_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        retB = 0
        ' Load runs once per instance because closing only hides the form, so this setup is not
        ' repeated for later items.
        RemoveTabPages(SSTab1, False)

        FillCBOAccnts()

        ' copy settings form not found list settings
        chkItemSale4CustThis.CheckState = FormSettings.chkItemSale4Cust.CheckState
        chkItemIsNotTaxableThis.CheckState = FormSettings.chkItemIsNotTaxable.CheckState

        ' The second argument False leaves the map buttons in their designer state at first load.
        SetAddCmds(True, False)

    End Sub
	
	Private Function FillCBOAccnts() As Boolean
		Dim i As Short
		
		'section 1 fill combos
		cboAccntAssetThis.Items.Clear()
		' Only the asset combo gets a leading blank entry, so the settings index is shifted by
		' one: settings index -1 (no choice) selects the blank and index 0 selects the first
		' account.
		cboAccntAssetThis.Items.Add("")
		For i = 0 To FormSettings.cboAccntAsset.Items.Count - 1
			cboAccntAssetThis.Items.Add(FormSettings.cboAccntAsset.Items.Item(i).ToString)
		Next i
		cboAccntAssetThis.SelectedIndex = FormSettings.cboAccntAsset.SelectedIndex + 1
		
		cboAccntCOGSThis.Items.Clear()
		For i = 0 To FormSettings.cboAccntCOGS.Items.Count - 1
			cboAccntCOGSThis.Items.Add(FormSettings.cboAccntCOGS.Items.Item(i).ToString)
		Next 
		' COGS and income have no blank entry, so the settings index is copied unchanged.
		cboAccntCOGSThis.SelectedIndex = FormSettings.cboAccntCOGS.SelectedIndex
		
		cboAccntIncomeThis.Items.Clear()
		For i = 0 To FormSettings.cboAccntIncome.Items.Count - 1
			cboAccntIncomeThis.Items.Add(FormSettings.cboAccntIncome.Items.Item(i).ToString)
		Next 
		cboAccntIncomeThis.SelectedIndex = FormSettings.cboAccntIncome.SelectedIndex
		
		FillCBOAccnts = True
		
	End Function
	
    ''' <summary>
    ''' Prepares the reused dialog for the next missing item. It stores the passed accounts, loads
    ''' ini settings once, fills cost and price from shared strings, and sets the item type from
    ''' settings. It then rebuilds the item list and resets the buttons to new-item mode, and
    ''' returns True unless an error goes to ERR1.
    ''' </summary>
    Public Function Logical_Form_Load(Optional ByRef pItem As String = "", Optional ByRef pDesc As String = "", Optional ByRef pAI As String = "", Optional ByRef pAC As String = "", Optional ByRef pAA As String = "", Optional ByRef pAE As String = "") As Boolean


        Dim i As Integer = 0


        On Error GoTo ERR1


        sAI = pAI
        sAA = pAA
        sAE = pAE
        sAC = pAC

        retB = 0

        fnDebug("Frm Not Found Logica form load entered ")

        ' iniRead lives as long as the hidden instance, so controls and ini values are read only
        ' on the first item.
        If Not iniRead Then
            CreateCtlCollection(Me)
            ReadIni(Me)

            iniRead = True

            ' This first fill is replaced below, where the combo is cleared and FillCBOItem
            ' rebuilds it from index 0.
            cboItem.Items.Clear()
            cboItem.Items.Add("")
            For i = 1 To ItemXndx
                If Not ItemXFNAR(i) = "" Then
                    cboItem.Items.Add(ItemXFNAR(i))
                End If
            Next i
            i = i
        End If
        txtCost.Text = CostStr
        txtPrice.Text = PriceStr
        ' With no price given, the imported line amount becomes the default price.
        If txtPrice.Text = "" Then
            txtPrice.Text = LineAmtStr
        End If
        ' A negative PaySalesTax disables the not-taxable box after checking it; the Checked value
        ' is set again further down from the settings form.
        If PaySalesTax < 0 Then
            chkItemIsNotTaxableThis.Checked = True
            chkItemIsNotTaxableThis.Enabled = False
        End If

        txtItemNotFound.Text = pItem
        lblItemDesc.Text = pDesc
        lblMsg.Text = pItem & " was not found in QuickBooks please take on action to add it"


        ' Picks the option button from the first letter of the settings item type; an unmatched
        ' letter leaves the previous item's choice in place.
        If Microsoft.VisualBasic.Left(FormSettings.cboInvItemType.Text, 1) = "I" Then
            optItemAddInventory.Checked = True
        ElseIf Microsoft.VisualBasic.Left(FormSettings.cboInvItemType.Text, 1) = "N" Then
            optItemAddNonInventory.Checked = True
        ElseIf Microsoft.VisualBasic.Left(FormSettings.cboInvItemType.Text, 1) = "S" Then
            optItemAddService.Checked = True
        ElseIf Microsoft.VisualBasic.Left(FormSettings.cboInvItemType.Text, 1) = "A" Then
            optItemAddAssembly.Checked = True
        End If

        'section 1  set form fields
        cboItem.Items.Clear()
        cboItem.Items.Add("")

        chkItemSale4CustThis.Checked = FormSettings.chkItemSale4Cust.Checked
        chkItemIsNotTaxableThis.Checked = FormSettings.chkItemIsNotTaxable.Checked

        Call FillCBOItem()

        '===========================================
        'map it at top so clts not good here
        Call SetClts(True)
        '===========================================

        Call SetAddCmds(True)


        Logical_Form_Load = True
        Exit Function


ERR1:


        '**********************************************************
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Frm Not Found Dialog Logical Form Load Err=" & CStr(Ern) & " " & Erd
        If MyTesting Then
            Stop
            Resume Next
            Resume
        End If
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7)

    End Function

    ''' <summary>
    ''' Rebuilds cboItem from the item name table with a leading blank. When "show major" is
    ''' checked, it drops names whose nesting depth reaches the depth box value.
    ''' </summary>
    Private Function FillCBOItem() As Boolean
        ' fills the cboItem combo box
        Dim i As Integer
        Dim s As String

        cboItem.Items.Clear()
        cboItem.Items.Add("")

        For i = 0 To ItemXndx - 1
            s = ItemXFNAR(i)

            If chkItemsShowMajor.Checked Then
                ' The depth is the count of ":" separators: "Parts:Bolts:Hex" gives 2. With depth
                ' 2 it is dropped, while "Parts:Bolts" (1) stays.
                sAR = Split(s, ":")
                sarCnt = UBound(sAR)

                ' Top-level names with no ":" are always kept; an empty depth box keeps every
                ' name.
                If sarCnt = 0 Then GoTo SkipChk
                If Not txtItemsShowMajorDepth.Text = "" Then
                    If sarCnt >= Val(txtItemsShowMajorDepth.Text) Then
                        s = ""
                    End If
                End If
            End If
SkipChk:

            If Not s = "" Then
                cboItem.Items.Add(s)
            End If
            ' Placed inside the loop, so errors on later entries are ignored and the loop carries
            ' on.
            On Error Resume Next
        Next i
    End Function
	
	Private Sub Form_Terminate_Renamed()

        Me.Hide()

	End Sub
	
	Private Sub frmNotFoundDialog_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        On Error Resume Next
        Me.Hide()
	End Sub
	
	''' <summary>
	''' Cancel is set unless Windows is shutting down or the application is exiting, so otherwise the
	''' form is not destroyed here; it is only hidden and shown again for the next item.
	''' </summary>
	Private Sub frmNotFoundDialog_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		Dim Cancel As Boolean = eventArgs.Cancel
		Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
		
		' Only a Windows shutdown or an explicit application exit lets the form really close.
		If Not (UnloadMode = System.Windows.Forms.CloseReason.WindowsShutDown Or UnloadMode = System.Windows.Forms.CloseReason.ApplicationExitCall) Then Cancel = True
        eventArgs.Cancel = Cancel
		Me.Hide()

	End Sub
	
	Private Sub txtCost_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtCost.Validating
		Dim Cancel As Boolean = eventArgs.Cancel
		
		txtCost.Text = Trim(txtCost.Text)
		' An empty box is accepted; any other non-numeric text cancels validation, so focus stays
		' in the box.
		If Not txtCost.Text = "" Then
			If Not IsNumeric(txtCost.Text) Then
				MsgBox("Not Numeric")
				Cancel = True
			End If
		End If
		
        eventArgs.Cancel = Cancel
	End Sub
	
	Private Sub txtPrice_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtPrice.Validating
		Dim Cancel As Boolean = eventArgs.Cancel
		
		txtPrice.Text = Trim(txtPrice.Text)
		If Not txtPrice.Text = "" Then
			If Not IsNumeric(txtPrice.Text) Then
				MsgBox("Not Numeric")
				Cancel = True
			End If
		End If
		
        eventArgs.Cancel = Cancel
	End Sub
	
	
	Private Sub txtItemsShowMajorDepth_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtItemsShowMajorDepth.Validating
		Dim Cancel As Boolean = eventArgs.Cancel
		
		Dim tstr As String
		tstr = ""
		txtItemsShowMajorDepth.Text = Trim(txtItemsShowMajorDepth.Text)
		' The check is skipped when the box is empty or before MainComplete is set; then the list
		' is not rebuilt either.
		If txtItemsShowMajorDepth.Text = "" Or Not MainComplete Then GoTo CantCheck
		Dim minDepth As Short = 1
		Dim maxDepth As Short = 6
		' Allowed depths are 1 to 6; tstr receives the error text from CheckNumerics for the
		' message.
		If Not CheckNumerics(txtItemsShowMajorDepth.Text, minDepth, maxDepth, False, False, True, -5, False, False, tstr) Then
			MsgBox("Invalid, must be numeric between " & minDepth & " - " & maxDepth & " , error=" & tstr)
			Cancel = True
			
		End If
		' The list is rebuilt even when the value was rejected, using whatever text is in the box.
		FillCBOItem()

CantCheck:
        eventArgs.Cancel = Cancel
    End Sub
End Class
