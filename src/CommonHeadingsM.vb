''' <summary>
''' Maps program field names to columns of an imported file and reads or writes record fields
''' through that map. MappingHouseKeeper parses a delimited map file into parallel arrays: column A
''' names in PgmMapNmAR, column B specs in othMapNmAR, KEY=VALUE settings in
''' MapKeyWordAR/MapKeyValAR, optional column C text in OthOptsAR and fixed column numbers in
''' TheNdxAR. FillNameFldNdxAR then matches a file's heading row against column B, fills a
''' per-program-name column index array and stores the headings through DoSetHdrFlds. GetIfThere,
''' PutIfThere and the GetIfThereEither family read or write a record's fields from those indexes or
''' from combo-box column specs. PgmNamesAR and PgmNamesNMax must be filled, as LoadPgmNamesNewer
''' does, before a map is loaded, since map names are checked against them.
''' </summary>
Module CommonHeadingsM
	''' <summary>
	''' Heading column whose text equals sMapOrderNoName. FillNameFldNdxAR resets it to -3 (not
	''' found) and sets it only for the first matching column that is also bound to a program name.
	''' </summary>
	Public iMapOrderNoNameCol As Short
	''' <summary>
	''' Works like the order-number column above, but for sMapORderDateName; it stays -3 until a
	''' bound heading matches.
	''' </summary>
	Public iMapOrderDateNameCol As Short
	''' <summary>
	''' Heading text that marks the order-date column; MappingHouseKeeper clears it at the start of
	''' each map load.
	''' </summary>
	Public sMapORderDateName As String
	Public MapName As String
	''' <summary>
	''' Heading text that marks the order-number column; cleared by MappingHouseKeeper and compared
	''' case-insensitively with headings in FillNameFldNdxAR, where an empty value never matches.
	''' </summary>
	Public sMapOrderNoName As String
	Public sMapOrderIDNameNotUsed As String
	''' <summary>
	''' Full path of the map file MappingHouseKeeper opens; replaced by GetMapName's result when the
	''' requested path does not exist.
	''' </summary>
	Public FMapName As String
	''' <summary>
	''' Set by GetMapName to the map path it found, and quoted in MappingHouseKeeper's "names not
	''' found" warning.
	''' </summary>
	Public useMapName As String
	''' <summary>
	''' Upper bound used when sizing TheNdxAR, OthNamesAR, OthNamesCntAR, OthNdxAR and
	''' FillNameFldNdxAR's output arrays, so each holds FldsMax + 1 = 501 entries.
	''' </summary>
	Public Const FldsMax As Short = 500
	Public Const NameTabMaxEn As Short = FldsMax

	''' <summary>
	''' Headings as recorded by FillNameFldNdxAR, with repeated headings given a "..NN" suffix;
	''' OthNamesCntAR holds how many repeats each first occurrence has had so far.
	''' </summary>
	Public OthNamesAR() As String
	Public OthNamesCntAR() As Short
	''' <summary>
	''' Number of entries used in the recorded-heading array; FillNameFldNdxAR resets it to 0 and
	''' adds one per non-empty heading.
	''' </summary>
	Public oNmNdx As Short
	''BELOW THE FILTER IS ONLY FOR EASE OF STARTING THE MAP FILE SO THAT ONLY OPTIONS THAT CAN BE USED ARE SHOWN ON TOP
	Public OthOptsAR() As String
	Public Const OptsUseItemCon As String = "ITEM("
	Public Const OptsUseItemMoreCon As String = "+"
	''ABOVE THE FILTER IS ONLY FOR EASE OF STARTING THE MAP FILE SO THAT ONLY OPTIONS THAT CAN BE USED ARE SHOWN ON TOP
	Public pgmFRefNo, pgmFInvItemE, pgmFInvItemC, pgmFInvItemA, pgmFInvItem8, pgmFInvItem6, pgmFInvItem4, pgmFInvItem2, pgmFInvItem, pgmFInvItem3, pgmFInvItem5, pgmFInvItem7, pgmFInvItem9, pgmFInvItemB, pgmFInvItemD, pgmFInvItemF As Short
	Public pgmFItemModel, pgmFItemOPE, pgmFItemOPC, pgmFItemOPA, pgmFItemOP8, pgmFItemOP6, pgmFItemOP4, pgmFItemOP2, pgmFItemOP1, pgmFItemOP3, pgmFItemOP5, pgmFItemOP7, pgmFItemOP9, pgmFItemOPB, pgmFItemOPD, pgmFItemOPF As Short
	Public Const pgmFItemOPsCntEn As Short = 15
	Public pgmFMName, pgmFName, pgmFFname, pgmFLname, pgmfBAddr12, pgmFBPOSTALCODE, pgmFBCITY, pgmfBAddrNote, pgmFBADDR4, pgmFBADDR2, pgmFBADDR1, pgmfBAddr3, pgmFBAddr5, pgmFBCounty, pgmFBSTATE, pgmFBCOUNTRY, pgmfBAddr13 As Short
	Public pgmfSAddr12, pgmFSPOSTALCODE, pgmFSCITY, pgmfSAddrNote, pgmFSADDR4, pgmFSADDR2, pgmFSADDR1, pgmfSAddr3, pgmFSAddr5, pgmFSCounty, pgmFSSTATE, pgmFSCOUNTRY, pgmfSAddr13, pgmFEMAIL, pgmFPHONE, pgmFPHONE2, pgmfDATE As Short
	Public pgmFCCCompanyName, pgmFCCAddr As Short
	Public pgmFCCDATE, pgmFCC, pgmFCCName, pgmFCCPostalCode, pgmFCCCVS, pgmFLineTrackNo, pgmFCCDateMM, pgmfCCDateYY, pgmfTrackNo, pgmFServiceDate, pgmFDueDate, pgmFDesc19, pgmFDesc17, pgmFDesc15, pgmFDesc13, pgmFDesc11, pgmFDesc9, pgmFDesc7, pgmFDesc5, pgmFDesc3, pgmFDesc, pgmFDesc2, pgmFDesc4, pgmFDesc6, pgmFDesc8, pgmFDesc10, pgmFDesc12, pgmFDesc14, pgmFDesc16, pgmFDesc18, pgmFDesc20 As Short
	''' <summary>
	''' Ten main description slots: LoadPgmNamesNewer places Desc through Desc10 at positions 7 to
	''' 16.
	''' </summary>
	Public Const pgmFDescNoOf As Short = 10
	Public pgmFDescB5, pgmFDescB3, pgmFDescB, pgmFDescB2, pgmFDescB4, pgmFDescB6 As Short
	''' <summary>
	''' Six extra description slots: LoadPgmNamesNewer places Desc11 to Desc16 at positions 109 to
	''' 114.
	''' </summary>
	Public Const pgmFDescBNoOf As Short = 6
	Public pgmFShipMethod, pgmFAmt, pgmFMemo3, pgmFMemo, pgmFMemo2, pgmFQty, pgmFShipDate, pgmFFOB, pgmFOther1, pgmFPrice, pgmFLineAmt, pgmFOther2, pgmFFax, pgmFSalesTax, pgmFPaymentResult, pgmFPaymentMethod3, pgmFPaymentMethod, pgmFPaymentMethod2, pgmFPaymentType As Short
	Public pgmFIsPaid, pgmFSalesTax2 As Short, pgmFSalesTax3 As Object, pgmFDuplicatePayment, pgmFAddToEachPrice8, pgmFAddToEachPrice6, pgmFAddToEachPrice4, pgmFAddToEachPrice2, pgmFAddToEachPrice1, pgmFAddToEachPrice3, pgmFAddToEachPrice5, pgmFAddToEachPrice7, pgmFAddToEachPrice9 As Short
	Public pgmFAddToExtPrice2, pgmFAddToExtPrice1, pgmFAddToExtPrice3, pgmFLineShippingAmt, pgmFShippingAmt2, pgmFLineShipByOrderSize, pgmFLineShipMethodExtra, pgmFShippingAmt, pgmFShippingAmt3, pgmFLineHandlingAmt, pgmFHandlingAmt2, pgmFLineHandlingByOrderSize, pgmFLineHandlingMethodExtra, pgmFHandlingAmt, pgmFHandlingAmt3 As Short
	Public pgmFClass, pgmFRep, pgmFLineClass, pgmFPaymentAmt, pgmFItemIsTaxable, pgmFPONum, pgmFPayAmt, pgmFCompany, pgmFCustomerIsTaxable, pgmFDetails, pgmFSMName, pgmFSFName, pgmFSLName, pgmFOrderStatus, pgmFItemType, pgmFDiscountAmt3, pgmFDiscountAmt, pgmFDiscountAmt2, pgmFDiscountAmt4 As Short
	Public pgmFDiscountCode3, pgmFDiscountCode, pgmFDiscountCode2, pgmFDiscountCode4, pgmFLineDiscountAmt3, pgmFLineDiscountAmt, pgmFLineDiscountAmt2, pgmFLineDiscountAmt4, pgmFLineDiscountCode3, pgmFLineDiscountCode, pgmFLineDiscountCode2, pgmFLineDiscountCode4, pgmFDonationAmt3, pgmFDonationAmt, pgmFDonationAmt2, pgmFTerms, pgmFCCApprovalCode As Short
	Public pgmFCustomFldItem01, pgmFCustomFldItem02, pgmFCustomFldItem03, pgmFCustomFldItem04, pgmFCustomFldItem05, pgmFCustomFldItem06, pgmFCustomFldItem07, pgmFCustomFldItem08, pgmFCustomFldItem09, pgmFCustomFldCust01, pgmFCustomFldCust02, pgmFCustomFldCust03, pgmFCustomFldCust04, pgmFCustomFldCust05, pgmFCustomFldCust06, pgmFCustomFldCust07, pgmFCustomFldCust08, pgmFCustomFldCust09, pgmFCustomFldCust10, pgmFCustomFldCust11, pgmFCustomFldCust12, pgmFCustomFldCust13, pgmFCustomFldCust14, pgmFCustomFldCust15, pgmFItemRetailPrice As Short
	Public pgmFTrnsType, pgmFCheckNum, pgmFOtherAmt2, pgmFOtherAmt, pgmFOtherAmt3, pgmFLineCostAmt, pgmFCost, pgmFVendor, pgmFOrderID, pgmFSysDateTime, pgmFOrderTableName, pgmFOrderDate, pgmFItemCategory, pgmfDBDateTime, pgmFDBOrderDate, pgmFDBOrderID, pgmFDBOrderNo, pgmFShippingDetails, pgmFGiftMsg, pgmFShipItemAppend, pgmFPaymentDetails As Short
	Public pgmFDiscountDetails, pgmFCCRAuthStamp, pgmFCCResultCode, pgmFCCRPayStatus, pgmFCCRMAC, pgmFCCRAVSPostalCode, pgmFCCRApprovalCode, pgmFCCRAVSStreet, pgmFCCRTrnsID, pgmFCCRPayGrpCode, pgmFCCReconBatchID, pgmFCCResultMsg, pgmFCCRAuthTime, pgmFPriceType, pgmFCX0, pgmFCX8, pgmFCX6, pgmFCX4, pgmFCX2, pgmFCX1, pgmFCX3, pgmFCX5, pgmFCX7, pgmFCX9 As Short
	Public pgmFCCkey, pgmfDBPrefix, pgmFResaleNo, pgmFHorizontalLineFlds, pgmfCustType As Short
	Public pgmFItemsStart, pgmFSalutation As Short
	Public pgmfDBNameQBImportedFlag As Short
	Public pgmfSpecialProcess As Short
	Public pgmfCustAccntNo As Short
	Public pgmFDBType As Short
    Public pgmfMobile, pgmfPager As Short
    Public pgmFDBOrderTime As Short
    Public pgmFOrderTime, pgmFLineFeeAmt4, pgmFLineFeeAmt2, pgmFLineFeeAmt, pgmFLineFeeAmt3, pgmFLineFeeAmt5, pgmFFeeAmt4, pgmFFeeAmt2,
        pgmFFeeAmt, pgmFFeeAmt3, pgmFFeeAmt5 As Short

    Public pgmFItemOP15, pgmFItemOP13, pgmFItemOP11, pgmFItemOP12, pgmFItemOP14, pgmFItemOP16, pgmFItemOP25, pgmFItemOP23, _
        pgmFItemOP21, pgmFItemOP22, pgmFItemOP24, pgmFItemOP26, pgmFItemOP35, pgmFItemOP33, pgmFItemOP31, pgmFItemOP32, _
        pgmFItemOP34, pgmFItemOP36, pgmFItemOP45, pgmFItemOP43, pgmFItemOP41, pgmFItemOP42, pgmFItemOP44, pgmFItemOP46, _
        pgmFItemOP55, pgmFItemOP53, pgmFItemOP51, pgmFItemOP52, pgmFItemOP54, pgmFItemOP56, pgmFItemOP65, pgmFItemOP63, _
        pgmFItemOP61, pgmFItemOP62, pgmFItemOP64, pgmFItemOP66, pgmFItemOP75, pgmFItemOP73, pgmFItemOP71, pgmFItemOP72, _
        pgmFItemOP74, pgmFItemOP76, pgmFItemOP85, pgmFItemOP83, pgmFItemOP81, pgmFItemOP82, pgmFItemOP84, pgmFItemOP86, _
        pgmFItemOP95, pgmFItemOP93, pgmFItemOP91, pgmFItemOP92, pgmFItemOP94, pgmFItemOP96, pgmFItemOPA5, pgmFItemOPA3, _
        pgmFItemOPA1, pgmFItemOPA2, pgmFItemOPA4, pgmFItemOPA6, pgmFItemOPB5, pgmFItemOPB3, pgmFItemOPB1, pgmFItemOPB2, _
        pgmFItemOPB4, pgmFItemOPB6, pgmFItemOPC5, pgmFItemOPC3, pgmFItemOPC1, pgmFItemOPC2, pgmFItemOPC4, pgmFItemOPC6, _
        pgmFItemOPD5, pgmFItemOPD3, pgmFItemOPD1, pgmFItemOPD2, pgmFItemOPD4, pgmFItemOPD6, pgmFItemOPE5, pgmFItemOPE3, _
        pgmFItemOPE1, pgmFItemOPE2, pgmFItemOPE4, pgmFItemOPE6, pgmFItemOPF5, pgmFItemOPF3, pgmFItemOPF1, pgmFItemOPF2, _
        pgmFItemOPF4, pgmFItemOPF6 As Short


	Public pgmFLineWeightExt, pgmFLineWeightItem, pgmFWeightOrder, pgmFCurrency, pgmFItemQtyF, pgmFItemPriceF, pgmFItemQtyE, pgmFItemPriceE, pgmFItemQtyD, pgmFItemPriceD, pgmFItemQtyC, pgmFItemPriceC, pgmFItemQtyB, pgmFItemPriceB, pgmFItemQtyA, pgmFItemPriceA, pgmFItemQty9, pgmFItemPrice9, pgmFItemQty8, pgmFItemPrice8, pgmFItemQty7, pgmFItemPrice7, pgmFItemQty6, pgmFItemPrice6, pgmFItemQty5, pgmFItemPrice5, pgmFItemQty4, pgmFItemPrice4, pgmFItemQty3, pgmFItemPrice3, pgmFItemQty2, pgmFItemPrice2, pgmFItemAmt2, pgmFItemDesc2, pgmFItemAmt3, pgmFItemDesc3, pgmFItemAmt4, pgmFItemDesc4, pgmFItemAmt5, pgmFItemDesc5, pgmFItemAmt6, pgmFItemDesc6, pgmFItemAmt7, pgmFItemDesc7, pgmFItemAmt8, pgmFItemDesc8, pgmFItemAmt9, pgmFItemDesc9, pgmFItemAmtA, pgmFItemDescA, pgmFItemAmtB, pgmFItemDescB, pgmFItemAmtC, pgmFItemDescC, pgmFItemAmtD, pgmFItemDescD, pgmFItemAmtE, pgmFItemDescE, pgmFItemAmtF, pgmFItemDescF, pgmFDeliveryMethod As Short


	Public pgmFDBProductID, pgmFDBTabNameInventory, pgmFDBNameProductID, pgmFDBNameInventoryLinkID As Short
	Public pgmFDBNameQtyONSO, pgmFDBNameQtyOH, pgmFDBNameQtyPO As String
	Public pgmfDBTabNameAttributes As Short
	Public pgmfDBNameLineID As Short
	Public pgmFProductCode, pgmFDBTABNameProducts, pgmFDBNameProductCode, pgmFDBNameInventoryProductID, pgmFUOMonPO, pgmFUOM As Short


    Public pgmFUOMPOEDI, pgmFProductParentID, pgmFDBItemType, pgmFContact2, pgmFContact, pgmFContact3 As Short
    Public pgmFContactAlt2 As Short
    Public pgmFContactAlt As Short
    Public pgmFContactAlt3 As Short
    Public pgmfPaymentDate As Short
    Public pgmFLineTaxCode As Short
    Public pgmFLineTaxCode2 As Short
    Public pgmFDepositTo As Short
    Public pgmFPaymentMethodOther As Short
    Public pgmFDepositToOther As Short
    Public pgmFAccnt, pgmFCleared, pgmFAccntType, pgmFTxnNo As Short
    Public pgmFBreakOn As Short

    ''' <summary>
    ''' Keywords from map lines of the form KEY=VALUE, stored upper-cased; MapKeyValAR holds the
    ''' matching value at the same index and MapKeyMax counts them.
    ''' </summary>
    Public MapKeyWordAR() As Object
    ''' <summary>
    ''' Number of keyword entries. It is reset to 0 on each map load, while the arrays start at the
    ''' previous count plus one as capacity.
    ''' </summary>
    Public MapKeyMax As Short
    Public MapKeyValAR() As Object
    ''' <summary>
    ''' Map column A per kept map row. othMapNmAR holds column B at the same index and MapMax counts
    ''' the rows; FillNameFldNdxAR relies on the two arrays staying index-aligned.
    ''' </summary>
    Public PgmMapNmAR() As String
    ''' <summary>
    ''' One past the last filled slot of PgmNamesAR; LoadPgmNamesNewer fills slots 1 to 85 and sets
    ''' it to 86, leaving slot 0 empty.
    ''' </summary>
    Public PgmNamesNMax As Short
    Public MapMax As Short
    Public PgmNamesFmax As Short
    Public othMapNmAR() As String
    ''' <summary>
    ''' Program field names. Lookups in this module skip empty entries and compare
    ''' case-insensitively unless told otherwise.
    ''' </summary>
    Public PgmNamesAR() As String

    Public PgmFCheckDetails As Short
    ''' <summary>
    ''' For each program-name index, the record column holding that field, or a negative value
    ''' meaning not mapped (-1000 after a map load, -1011 after LoadPgmNamesNewer). GetIfThere and
    ''' PutIfThere do nothing for negative entries.
    ''' </summary>
    Public TheNdxAR() As Short
    ''' <summary>
    ''' Set True only when MappingHouseKeeper completes a load.
    ''' </summary>
    Private bExists As Boolean
    ''' <summary>
    ''' Path of the map most recently opened by MappingHouseKeeper.
    ''' </summary>
    Private MapOName As String
    Public OthNdxAR(FldsMax) As Short

    ''' <summary>
    ''' Linear search of pAR for pNm, upper-casing both sides unless pMatchCase is set. The first
    ''' match returns True, its index in pOutIndex and the pOthAR entry at the same index in
    ''' pOutName, so pOthAR must be at least as long as pAR. For example, "ref#" in {"Name","REF#"}
    ''' with {"B","C"} returns True, 1 and "C".
    ''' </summary>
    Public Function GetOthMapNm(ByRef pNm As String, ByRef pAR() As String, ByRef pOthAR() As String, ByRef pOutIndex As Integer, ByRef pOutName As String, Optional ByRef pMatchCase As Boolean = False) As Boolean
        On Error GoTo ErrorHandler
        ' Returns true if found or false if not found
        ' Returns the value corresponding to the name in pOutName
        Dim lRet As Boolean = False
        Dim s, sAr As String
        Dim i As Integer
        ' Outputs are reset before anything else, so a miss or an empty name leaves -1 and "".
        pOutIndex = -1
        pOutName = ""
        ' An empty name returns False at once, even when pAR contains an empty entry.
        If pNm = "" Then
            Return lRet
        End If
        s = pNm
        If Not pMatchCase Then
            s = UCase(s)
        End If
        For i = 0 To UBound(pAR)
            sAr = pAR(i)
            If Not pMatchCase Then
                sAr = UCase(sAr)
            End If
            If sAr = s Then
                lRet = i
                pOutIndex = i
                pOutName = pOthAR(i)
                lRet = True
                Return lRet
            End If
        Next
        Return lRet
' Errors such as a pOthAR shorter than pAR are reported through DoErrorsNoReturn, and the function
' returns whatever lRet held at that point.
ErrorHandler:
        Ern = Err.Number : Erd = Err.Description
        Msg = "Get Oth Map Nm Err=" & Ern & " " & Erd
        If MyTesting Then Stop : Return lRet : Resume
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7)
        Return lRet
    End Function
    Public Function GetPgmNdxFromNm(ByRef pNm, Optional ByRef pMatchCase = False) As Short
        ' LOADS THE NDX OF THE PROGRAM NAME IN THE PGM NAMES AR
        ' Returns -2 if not found
        ' Returns ndx of the PgmNamesAR if there is a match
        Dim Xcntr As Integer, sAr As String = "", sNm As String = ""
        On Error GoTo ErrorHandler
        ' -2 is preset, so an empty name, a miss or an error inside the loop all return it.
        GetPgmNdxFromNm = -2
        If pNm = "" Then
            Return GetPgmNdxFromNm
        End If
        ' Without pMatchCase the name is upper-cased once here and each table entry inside the
        ' loop, so "quantity" matches "Quantity", which sits at slot 58 in the table
        ' LoadPgmNamesNewer writes.
        If Not pMatchCase Then sNm = UCase(pNm)
        For Xcntr = 0 To UBound(PgmNamesAR)
            ' Empty slots, including slot 0, are skipped, so an empty table entry can never be
            ' returned.
            sAr = PgmNamesAR(Xcntr) : If sAr <> "" Then
                If Not pMatchCase Then sAr = UCase(sAr)
                If sAr = sNm Then
                    GetPgmNdxFromNm = Xcntr
                    Return GetPgmNdxFromNm
                End If
            End If
        Next Xcntr
        Return GetPgmNdxFromNm
ErrorHandler:
        Ern = Err.Number : Erd = Err.Description
        Msg = "Get Pgm Ndx From Nm Err=" & Ern & " " & Erd
        If MyTesting Then Stop : Resume
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7)
        Return GetPgmNdxFromNm
    End Function
    ''' <summary>
    ''' Binds the columns of a heading row to program names. Each non-empty heading is first made
    ''' unique (a repeat of "Qty" becomes "Qty..01", the next "Qty..02") and recorded in
    ''' pOutOthNamesAR. It is then compared case-insensitively with the first pMaxNdx column-B
    ''' entries in pOthMapNmAR. On a match, that map row gets the heading column in pOthNdxAR, and
    ''' the row's column-A name in PgmMapNmAR is looked up in the program-name table to fill the
    ''' returned index array. Returns True only when at least five names were bound and no cancel
    ''' was chosen.
    ''' </summary>
    Public Function FillNameFldNdxAR(ByRef pOthNdxAR As Short(), ByRef pMaxNdx As Short, ByRef pFlds As String(), ByRef pOthMapNmAR As String(), ByRef pOutOthNamesAR As String(),
                                     ByRef pOutOthNamesCntAR As Short(), ByRef pTheNdxAR As Short(), ByRef pPgmNamesAR As String(), Optional ByRef pFldsMax As Short = -3,
                                     Optional ByRef pPgmNamesNMax As Short = -3, Optional ByRef pOutReason As String = "") As Boolean
        Dim lRet As Boolean
        Dim lPgmNamesAR As String(), sLookFor As String
        Dim Ncntr As Integer
        Dim iPgmNamesNMax, iNCntr, iCntr, iFldsMax, iSplitLast, NameFldsFndCnt As Short
        Dim bFound As Boolean, sInvalidMapNm As String
        Dim iOthNdxAR() As Short
        Dim sDebugCurLine As String, sHdrSplit() As String
        Try
            ' Module tables are the defaults. A caller's pPgmNamesNMax or pFldsMax of -1 or more
            ' overrides them, and the -3 default keeps the module value.
            lPgmNamesAR = PgmNamesAR : iOthNdxAR = TheNdxAR : iFldsMax = FldsMax : iPgmNamesNMax = PgmNamesNMax
            If pPgmNamesNMax > -1 Then iPgmNamesNMax = pPgmNamesNMax
            ' The names array always comes from pPgmNamesAR. The index array assigned here is
            ' replaced by a fresh array from the ReDim below, so the caller's pTheNdxAR changes
            ' only at the end of a successful run.
            lPgmNamesAR = pPgmNamesAR : iOthNdxAR = pTheNdxAR : If pFldsMax > -1 Then iFldsMax = pFldsMax
            ' Output names and counts are sized by FldsMax (501 slots), and oNmNdx restarts at 0,
            ' so names from a previous heading row are discarded.
            ReDim pOutOthNamesAR(FldsMax), pOutOthNamesCntAR(FldsMax) : oNmNdx = 0
            ReDim iOthNdxAR(iFldsMax) : sInvalidMapNm = ""
            ' -1000 marks a program name with no column yet; the >= 0 test further down relies on
            ' it to keep the first column that claims a name.
            For Ncntr = 0 To UBound(iOthNdxAR) : iOthNdxAR(Ncntr) = CShort(-1000) : Next
            ' -3 means the order-number or order-date heading has not been found.
            iMapOrderNoNameCol = -3 : iMapOrderDateNameCol = -3
            For iCntr = 0 To UBound(pFlds)
                sHdrSplit = Split(pFlds(iCntr), "|") : iSplitLast = UBound(sHdrSplit) : If iSplitLast > -1 Then sDebugCurLine = sHdrSplit(iSplitLast)
                ' Empty headings are neither recorded nor matched, and they do not advance oNmNdx.
                If Len(pFlds(iCntr)) > 0 Then
                    ' Scans only headings recorded earlier. The count belongs to the first
                    ' occurrence, so a third "Qty" matches "Qty" before "Qty..01" and becomes
                    ' "Qty..02"; Format pads the count to two digits.
                    For Ncntr = 0 To oNmNdx - 1 : If pFlds(iCntr) = pOutOthNamesAR(Ncntr) AndAlso Len(pFlds(iCntr)) > 0 Then
                            pOutOthNamesCntAR(Ncntr) += 1
                            If pFlds(iCntr) = "CUSTOMER" Then Ncntr = Ncntr
                            pFlds(iCntr) = pFlds(iCntr) & ".." & Microsoft.VisualBasic.Compatibility.VB6.Support.Format(pOutOthNamesCntAR(Ncntr), "00") : Exit For
                        End If
                    Next
                    ' The renamed heading is written back into pFlds, so the stored header rows
                    ' see "Qty..01", and a map column B must use that form to reach the second
                    ' column.
                    pOutOthNamesAR(oNmNdx) = pFlds(iCntr) : oNmNdx += 1
                    bFound = False
                    ' The loop keeps going after a match, so one heading can satisfy several map
                    ' rows that name it in column B.
                    For iNCntr = 0 To pMaxNdx - 1
                        If Len(pFlds(iCntr)) = 0 Then Exit For
                        sHdrSplit = Split(pOthMapNmAR(iNCntr), "|") : iSplitLast = UBound(sHdrSplit) : If iSplitLast > -1 Then sDebugCurLine = sHdrSplit(iSplitLast)
                        If UCase(pFlds(iCntr)) = UCase(pOthMapNmAR(iNCntr)) Then
                            ' pOthNdxAR is indexed by map row and is set whether or not column A
                            ' turns out to be a valid program name.
                            pOthNdxAR(iNCntr) = iCntr : bFound = True
                            ' Finds the map row's column-A name in the program-name table. It
                            ' reads the module's PgmMapNmAR, so pOthMapNmAR must be index-aligned
                            ' with it, as MappingHouseKeeper leaves them.
                            For Ncntr = 0 To iPgmNamesNMax - 1
                                If pFlds(iCntr) = "Customer" Then
                                    If lPgmNamesAR(Ncntr) = "Name" Then Ncntr = Ncntr
                                End If
                                If UCase(lPgmNamesAR(Ncntr)) = UCase(PgmMapNmAR(iNCntr)) Then
                                    ' A program name that is already bound keeps its first column;
                                    ' later headings mapped to it are ignored for that name.
                                    If iOthNdxAR(Ncntr) >= 0 Then GoTo NextOthNmLoop
                                    iOthNdxAR(Ncntr) = iCntr  ''ndx in pFld to store into ar pos onthe left PgmMapNmAR
                                    ' Only the first bound heading equal to the configured
                                    ' order-number name is kept; the date check below works the
                                    ' same way.
                                    If UCase(pFlds(iCntr)) = UCase(sMapOrderNoName) AndAlso Len(sMapOrderNoName) > 0 AndAlso iMapOrderNoNameCol < 0 Then
                                        iMapOrderNoNameCol = iCntr
                                    End If
                                    If UCase(pFlds(iCntr)) = UCase(sMapORderDateName) AndAlso Len(sMapORderDateName) > 0 AndAlso iMapOrderDateNameCol < 0 Then
                                        iMapOrderDateNameCol = iCntr
                                    End If
                                    ' Counts program names bound to a column; five is the minimum
                                    ' accepted after the loop.
                                    NameFldsFndCnt += 1 '' map name found
                                    ' Jumps to the next map row, skipping the invalid-name
                                    ' collection.
                                    GoTo NextOthNmLoop
                                End If
                            Next Ncntr
                            Ncntr = Ncntr
                            ' Reached only when no program name equals column A. These names are
                            ' joined with three spaces and shown as a warning later.
                            sInvalidMapNm &= PgmMapNmAR(iNCntr) & "   "
                        End If
NextOthNmLoop:
                    Next iNCntr
                    Ncntr = Ncntr
                    If Len(pFlds(iCntr)) > 0 AndAlso Not bFound Then Ncntr = Ncntr
                End If
            Next iCntr
            Msg = ""
            ' With fewer than five bound names, the headings are taken as not matching the map.
            ' The heading row is logged, an error is shown and the function returns False; for
            ' example, four matched names still fail.
            If NameFldsFndCnt < 5 Then
                sLookFor = ""
                Msg = "Column headings not found. Map does not match the file headings. " & sLookFor
                fnDebug(Join(pFlds, "|"))
                DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel, 7, True)
                ' A retB of 2 after the dialog puts an abort message on the main form; with any
                ' answer the run stops here.
                If retB = 2 Then
                    My.Forms.frmMain.lblMsg.Text = "Operation aborted (232)"
                End If
                Cursor.Current = Cursors.Default : Exit Try
            End If
            ' Program names without a column are only logged; they do not make the function fail.
            For Ncntr = 0 To iPgmNamesNMax - 1
                If iOthNdxAR(Ncntr) < 0 Then
                    If Len(Msg) = 0 Then
                        Msg = "Not all columns found " & lPgmNamesAR(Ncntr)
                    Else
                        Msg &= ", " & lPgmNamesAR(Ncntr)
                    End If
                End If
            Next
            If Len(Msg) > 0 Then
                fnDebug(Msg)
            End If
            ' Column-A names that are not program names raise a warning. A retB of 2 cancels and
            ' returns False; any other answer continues.
            If Len(sInvalidMapNm) > 0 Then
                Msg = "The following map COL A fields are invalid " & vbCrLf & sInvalidMapNm
                DoErrorsNoReturnCancel(Msg, "WARNING", "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True)
                If retB = 2 Then
                    My.Forms.frmMain.lblMsg.Text = "Canceled (FNFNA00401)" : Exit Try
                End If
            End If
            ' Success path: the caller receives the names array and the new index array, and the
            ' renamed headings are stored for header lookups.
            pPgmNamesAR = lPgmNamesAR : pTheNdxAR = iOthNdxAR : Call DoSetHdrFlds(pFlds) : lRet = True
        Catch ex As Exception
            ' Any exception puts a reason in pOutReason, shows an error dialog and returns False,
            ' leaving the caller's index array untouched.
            Ern = Err.Number : Erd = ex.Message : pOutReason = "Fill Name Flds Ndx AR Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then pOutReason &= " " & ex.InnerException.Message
            sDebugCurLine = Right(ex.StackTrace, 10)
            If MyTesting Then Stop
            DoErrorsNoReturn(pOutReason, "ERROR" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7)
        End Try
        Return lRet
    End Function
    ''' <summary>
    ''' Stores three copies of the heading row: HdrFlds as given, hdrUCFlds upper-cased for the
    ''' case-insensitive Array.IndexOf lookups in GetIfThereEither, and HdrRowFlds. Clone makes
    ''' separate arrays, so upper-casing one copy or later assignments into pFlds do not change the
    ''' others. Passing Nothing leaves all three unchanged.
    ''' </summary>
    Public Function DoSetHdrFlds(pFlds As String()) As Boolean
        Dim lRet As Boolean
        Dim i As Integer
        If pFlds Is Nothing Then Return lRet
        HdrFlds = pFlds.Clone
        hdrUCFlds = pFlds.Clone : For i = 0 To hdrUCFlds.Length - 1
            hdrUCFlds(i) = UCase(hdrUCFlds(i))
        Next
        HdrRowFlds = pFlds.Clone
        Return lRet
    End Function
    ''' <summary>
    ''' Linear search of the keywords loaded by MappingHouseKeeper. Keywords are stored upper-cased,
    ''' so only pFnd is upper-cased here: "rowheader" finds "ROWHEADER". On a hit, pOutNdx gets the
    ''' index and the stored value is returned, upper-cased unless it came from column B. On a miss
    ''' the result is "" and pOutNdx is left as it was.
    ''' </summary>
    Public Function MappingGetKeyWordVal(ByRef pFnd As String, ByRef pOutNdx As Short) As String
        Dim lRet As String = "", i As Short
        For i = 0 To MapKeyMax - 1
            If UCase(pFnd) = MapKeyWordAR(i) Then pOutNdx = i : lRet = MapKeyValAR(i) : Exit For
        Next
        Return lRet
    End Function

    ''' <summary>
    ''' Chooses the map file: MapPath &amp; ProfileName &amp; ".Map" when a profile is set and that
    ''' file exists, otherwise MapPath &amp; "TransImporter4.Map". For a profile "Orders" with no
    ''' Orders.Map present, the default file is tried. Returns False with pOutMapName "" when
    ''' neither exists; otherwise it returns True with the path in pOutMapName, TheFFN and
    ''' useMapName.
    ''' </summary>
    Public Function GetMapName(ByRef pOutMapName As String) As Boolean
        'leave this as it is, not developing for using one dir for several of the same program
        On Error GoTo ErrorHandler
        Dim lRet As Boolean
        pOutMapName = ""
        If ProfileName <> "" Then
            TheFFN = MapPath & ProfileName & ".Map"
            If My.Computer.FileSystem.FileExists(TheFFN) Then
                useMapName = TheFFN
                GoTo goodmap
            End If
        End If
        TheFFN = MapPath & "TransImporter4.Map"
        If My.Computer.FileSystem.FileExists(TheFFN) Then
            useMapName = TheFFN
        Else
            Return lRet
        End If
goodmap:
        pOutMapName = TheFFN : lRet = True

        Return lRet
ErrorHandler:
        Ern = Err.Number : Erd = Err.Description
        Msg = "Get Map Name Err=" & Ern & " " & Erd
        If MyTesting Then Stop : Resume
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7)
        Return lRet
    End Function
    ''' <summary>
    ''' Loads a map file into the module tables and returns True on success. Lines with "=" in
    ''' column A become keyword entries, and some of them also set main-form options or text boxes.
    ''' Other lines with at least two columns become map rows: column A must name a program field,
    ''' and column B is either a heading name or, when prefixed, a fixed column stored in TheNdxAR.
    ''' Unknown names and bad columns are collected and reported together after the file is read.
    ''' State from any earlier load is reset first.
    ''' </summary>
    Public Function MappingHouseKeeper(Optional ByRef pMapName As String = "", Optional ByRef pReportErr As Boolean = False,
                                       Optional ByRef pIgnoreErrWithPrefix As String = "", Optional ByRef pReportOptsErr As Boolean = True,
                                       Optional ByRef pOutReason As String = "")
        Dim lRet As Boolean, i As Integer = 0, iTCntr As Integer = 0, numPorts As Integer = 0, sProfileName As String = "", sLookFor As String = ""
        Dim ttt As String, sMapName As String, sMapLine As String, sLine() As String, sSplit As Object
        Dim lsBadCols As String = "", lsOptName As String = "", lSplitChar As String = vbTab, iLineCount As Integer = 0
        Dim cMapEntry As String, sV As String, lValue As String, sA As String, s1 As String, iNCntr As Short
        On Error GoTo ErrorHandler
        ' retB is cleared so a dialog answer from an earlier call cannot be read as this call's
        ' cancel.
        retB = 0
        sProfileName = My.Forms.frmMain.cboProfiles.Text
        ' The default map name comes from the profile combo text. A non-empty pMapName replaces
        ' it; otherwise GetMapName picks the file, and the call fails with "Map not found" when
        ' neither candidate exists.
        If sProfileName = "" Then sMapName = MapPath & "TransImporter4.map" Else sMapName = MapPath & sProfileName & ".map"
        If Len(pMapName) > 0 Then
            sMapName = pMapName
        ElseIf Not GetMapName(sMapName) Then
            Msg = "Map not found " & sMapName
            pOutReason = Msg
            If pReportErr Then DoErrorsNoReturn(Msg, "ERROR" & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7) : GoTo ExitHouseKeeper Else GoTo ExitHouseKeeper
        End If
        ' Everything filled from a map is reset: the order names, the bad-column list, the
        ' fixed-column table (all -1000) and the options table. The options table shrinks to one
        ' element and stays off unless the first line turns it on.
        lsBadCols = "" : sMapOrderNoName = "" : sMapORderDateName = ""
        ReDim TheNdxAR(FldsMax)
        For i = 0 To UBound(TheNdxAR)
            TheNdxAR(i) = -1000
        Next
        ReDim OthNamesAR(FldsMax), OthNamesCntAR(FldsMax)
        ReDim OthOptsAR(0)
        MapOName = sMapName

        If Len(Pth) = 0 Then
            Pth = ProdPath
        End If
        FMapName = sMapName
        ' A second existence check covers a pMapName that does not exist: a blank name is
        ' critical; otherwise GetMapName's file is used, or the load stops.
        If Not My.Computer.FileSystem.FileExists(FMapName) Then
            If FMapName = "" Then
                Msg = "Required Install file (MapName) is blank "
                pOutReason = Msg
                DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7) : GoTo ExitHouseKeeper
            End If
            If Not GetMapName(FMapName) Then
                Msg = "Required Install file MapName " & FMapName & " not found"
                pOutReason = Msg
                DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7) : GoTo ExitHouseKeeper
            End If
        End If
        MapOName = FMapName
        ' File number 19 is closed first so that a handle left open by an earlier run does not
        ' make FileOpen fail.
        FileClose(19)
        fnDebug("Mapping House Keeper, Opening " & FMapName) : FileOpen(19, FMapName, OpenMode.Input)
        ' The previous row and keyword counts plus one size the arrays as a starting capacity. The
        ' counts then restart at 0, and the arrays grow with ReDim Preserve as lines arrive.
        ReDim PgmMapNmAR(MapMax + 1), othMapNmAR(MapMax + 1)
        ReDim MapKeyWordAR(MapKeyMax + 1), MapKeyValAR(MapKeyMax + 1) : MapMax = 0 : MapKeyMax = 0
        iLineCount = 0 : lsOptName = "" : lSplitChar = vbTab
        Do Until EOF(19)
            ' Each line is trimmed, so leading spaces before "*", ";" or a keyword do not matter.
            sMapLine = LineInput(19) : iLineCount += 1 : sMapLine = Trim(sMapLine)
            If iLineCount = 1 Then
                numPorts = InStr(UCase(sMapLine), "DLM=")
                ' The delimiter is the one character after "DLM=" on the trimmed first line.
                ' "DLM=|x" and "DLM=|" both give "|"; "DLM=" with nothing after it is ignored and
                ' the tab/comma rule applies instead.
                If numPorts > 0 AndAlso numPorts + 4 <= Len(sMapLine) Then
                    lSplitChar = Mid(sMapLine, numPorts + 4, 1)
                Else
                    ' Without a usable DLM= setting, the first line picks the delimiter: tab if it
                    ' contains one, else comma if it contains one, else tab. The choice holds for
                    ' the whole file.
                    If InStr(sMapLine, vbTab) = 0 Then
                        If InStr(sMapLine, ",") > 0 Then
                            lSplitChar = ","
                        End If
                    End If
                End If
            End If
            cMapEntry = sMapLine
            fnDebug(Replace(sMapLine, vbTab, "|"), , True)
            ' The arrays grow by one slot when the next row index passes the bound; lines starting
            ' with ";" skip both the growth and all further processing.
            If MapMax > UBound(PgmMapNmAR) Then
                If Left(sMapLine, 1) = ";" Then Continue Do
                ReDim Preserve PgmMapNmAR(MapMax + 1), othMapNmAR(MapMax + 1)
            End If
            ' The line is split before quotes are handled, so a quoted field cannot contain the
            ' delimiter. A field wrapped in double quotes loses them, and doubled quotes inside
            ' become one, so the field "say ""hi""" gives say "hi".
            sLine = Split(sMapLine, lSplitChar)
            iFlds = UBound(sLine) : For i = 0 To iFlds
                If Left(sLine(i), 1) = Chr(34) AndAlso Right(sLine(i), 1) = Chr(34) Then
                    sLine(i) = Replace(Mid(sLine(i), 2, Len(sLine(i)) - 2), Chr(34) & Chr(34), Chr(34))
                End If
            Next
            sSplit = sLine
            If iFlds > 0 Then
                If UCase(Left(sLine(0), 6)) = "ITEMOP" Then i = i
            End If
            ' Every field is trimmed after unquoting, so spaces at the ends inside quotes are
            ' removed too.
            For i = 0 To iFlds : sSplit(i) = Trim(sSplit(i)) : Next
            For i = 0 To iFlds : sLine(i) = Trim(sLine(i)) : Next
            ' The first line is also checked for an options flag: "OPT" anywhere in its
            ' upper-cased column C sizes OthOptsAR to ten past the program-name table, turning on
            ' per-name options for the rest of the file.
            If iLineCount = 1 Then
                sLookFor = ""
                If iFlds > 1 Then
                    If iFlds > 1 Then
                        sLookFor = UCase(sLine(2))
                    End If
                    If InStr(sLookFor, "OPT") > 0 Then
                        ReDim OthOptsAR(UBound(PgmNamesAR) + 10)
                    End If
                End If
            End If
            ' Blank lines and lines starting with "*" or ";" are skipped only after the delimiter
            ' and options checks, so a first line that is a comment can still set both.
            If Len(sMapLine) = 0 Or Left(sMapLine, 1) = "*" Or Left(sMapLine, 1) = ";" Then Continue Do
            ' An "=" in column A makes the line a keyword line; text before the first "=" is the
            ' keyword and text after it is the value.
            i = InStr(sLine(0), "=")
            If i > 0 Then
                sV = Trim(Left(sLine(0), i - 1))
                lValue = Trim(Mid(sLine(0), i + 1))
                ' Both keyword arrays are kept one slot past MapKeyMax before the write.
                If MapKeyMax >= UBound(MapKeyWordAR) Then
                    ReDim Preserve MapKeyWordAR(MapKeyMax + 1)
                End If
                ReDim Preserve MapKeyValAR(MapKeyMax + 1)
                ' Keyword and value are stored trimmed and upper-cased, then one leading and one
                ' trailing double quote are removed from the value. sV and lValue keep the
                ' original case and quotes for the form settings below.
                MapKeyWordAR(MapKeyMax) = UCase(Trim(Left(sLine(0), i - 1))) : MapKeyValAR(MapKeyMax) = UCase(Trim(Mid(sLine(0), i + 1)))
                If Left(MapKeyValAR(MapKeyMax), 1) = Chr(34) Then MapKeyValAR(MapKeyMax) = Mid(MapKeyValAR(MapKeyMax), 2)
                If Right(MapKeyValAR(MapKeyMax), 1) = Chr(34) Then MapKeyValAR(MapKeyMax) = Left(MapKeyValAR(MapKeyMax), Len(MapKeyValAR(MapKeyMax)) - 1)
                With My.Forms.frmMain
                    ' "KEY=" with nothing after it takes column B instead, trimmed but not
                    ' upper-cased, or stays empty when there is no column B. The IMPORTTYPE and
                    ' layout handling below then does not run for that line.
                    If Len(MapKeyValAR(MapKeyMax)) = 0 Then
                        If iFlds > 0 Then MapKeyValAR(MapKeyMax) = Trim(sLine(1))
                    Else
                        If UCase(sV) = "IMPORTTYPE" Then
                            ' A multi-word import type is reduced to its upper-cased initials:
                            ' "Sales Receipt" gives "SR", "Bill Payment Check" gives "BPC",
                            ' "Journal Entry" gives "JE". A single word keeps only its first
                            ' letter, so "Invoice" gives "I".
                            sA = lValue : s1 = UCase(Left(sA, 1)) : sAR = Split(sA, " ") : sarCnt = UBound(sAR)
                            If sarCnt > 0 Then
                                s1 = "" : For i = 0 To sarCnt : s1 &= UCase(Left(sAR(i), 1)) : Next
                            End If
                            ' Options are cleared first, then each one is set from its own
                            ' comparison, so at most one of them ends up checked.
                            ' SetupOptTempFromOpts runs only after all of them are set.
                            .TransOptsClear(pReportErr)
                            .optInvoice.Checked = (s1 = "I") : .optSalesReceipt.Checked = (s1 = "SR") : .optSalesOrder.Checked = (s1 = "SO") : .optEstimate.Checked = (s1 = "E") : .optCreditMemo.Checked = (s1 = "CM") : .optReceivePayment.Checked = (s1 = "RP")
                            .OptBill.Checked = (s1 = "B") : .optItemReceipt.Checked = (s1 = "IR") : .optBillPaymentCheck.Checked = (s1 = "BPC") : .Chks(1).Checked = (s1 = "PO") : .Chks(12).Checked = (s1 = "JE" OrElse s1 = "GJ") : .optDeposit.Checked = (s1 = "D") : .optTransfer.Checked = (s1 = "T")
                            ' Credit Card Charge is matched on the whole value rather than on its
                            ' initials, and only with that exact case and spacing.
                            .optCreditCardChg.Checked = sA = "Credit Card Charge"
                            .SetupOptTempFromOpts(pReportOptsErr) : i = i
                        Else
                            ' Row settings are copied to the main form's text boxes in their
                            ' original case.
                            If UCase(sV) = "ROWHEADER" Then
                                .txtRowHeader.Text = lValue
                            Else
                                If UCase(sV) = "ROWSTARTDATA" Then
                                    .txtRowStart.Text = lValue
                                Else
                                    If UCase(sV) = "ROWHEADER" Then .txtRowHeader.Text = lValue Else If UCase(sV) = "MAXBLANKROWS" Then .txtMaxBlankRows.Text = lValue
                                End If
                            End If
                        End If
                    End If
                End With
                ' Every keyword line takes a slot, including those whose value came from column B.
                MapKeyMax += 1
            ElseIf Len(sLine(0)) > 0 AndAlso iFlds > 0 Then
                PgmMapNmAR(MapMax) = Trim(sLine(0)) : othMapNmAR(MapMax) = Trim(sLine(1))
                If UCase(PgmMapNmAR(MapMax)) = "REF#" Or UCase(PgmMapNmAR(MapMax)) = "ORDERDATE" Then i = i
                ' Column A is matched case-insensitively against program names 0 through
                ' PgmNamesNMax; empty slots are skipped.
                For iNCntr = 0 To PgmNamesNMax
                    If Len(PgmNamesAR(iNCntr)) > 0 Then
                        ttt = UCase(PgmNamesAR(iNCntr))
                        If iNCntr = 60 Then i = i
                        If UCase(sLine(0)) = UCase(PgmNamesAR(iNCntr)) Then
                            ' Column C is stored as this program name's option only when options
                            ' are on; without a column C the option is cleared to "".
                            If UBound(OthOptsAR) > 0 Then
                                OthOptsAR(iNCntr) = ""
                                If iFlds > 1 Then
                                    If sLine(2) <> "" Then
                                        If Left(sLine(2), 1) = Chr(34) Then sLine(2) = Replace(sLine(2), Chr(34), "")
                                    End If
                                    sLookFor = sLine(2)
                                    If Left(sLookFor, 1) = Chr(34) AndAlso Right(sLookFor, 1) = Chr(34) Then
                                        sLookFor = Mid(sLookFor, 2, Len(sLookFor) - 2)
                                    End If
                                    OthOptsAR(iNCntr) = sLookFor
                                End If
                            End If
                            ' A column B starting with "-", "=" or "#" is a fixed column. The text
                            ' after the prefix is upper-cased and cut at its first space, so "#12
                            ' total" gives "12". A number is stored directly in TheNdxAR for this
                            ' name; other text is looked up in ExcelStuffM.ColNames starting at
                            ' the index equal to its length minus one, and the matching index is
                            ' stored.
                            If Left(sLine(1), 1) = "-" Or Left(sLine(1), 1) = "=" Or Left(sLine(1), 1) = "#" Then
                                sLookFor = UCase(Trim(Mid(sLine(1), 2))) : numPorts = InStr(sLookFor, " ")
                                If numPorts > 0 Then sLookFor = Trim(Left(sLookFor, numPorts - 1))
                                If IsNumeric(sLookFor) Then
                                    ' A negative number or unmatched column text adds the line to
                                    ' the bad-column list. Continue Do then skips the MapMax
                                    ' increment, so the next line overwrites this row.
                                    iTCntr = ValDecSymFun(sLookFor) : If iTCntr < 0 Then
                                        lsBadCols = lsBadCols & sMapLine & vbCrLf
                                        Continue Do
                                    End If
                                    TheNdxAR(iNCntr) = CShort(iTCntr)
                                    GoTo nextloop
                                Else
                                    numPorts = Len(sLookFor) - 1 : For iTCntr = numPorts To UBound(ExcelStuffM.ColNames)
                                        If sLookFor = ExcelStuffM.ColNames(iTCntr) Then TheNdxAR(iNCntr) = iTCntr : GoTo nextloop
                                    Next
                                    lsBadCols = lsBadCols & sMapLine & vbCrLf
                                    Continue Do
                                End If
                            Else
                                ' A plain column B is a heading name, kept as a map row for
                                ' FillNameFldNdxAR to match.
                                GoTo nextloop
                            End If
                        End If
                    End If
                Next
                ' Falling out of the loop means column A names no program field. It is listed as
                ' not found unless it starts with a non-empty pIgnoreErrWithPrefix, and the row is
                ' still kept.
                If pIgnoreErrWithPrefix = "" Or Left(sLine(0), Len(pIgnoreErrWithPrefix)) <> pIgnoreErrWithPrefix Then lsOptName = lsOptName & sLine(0) & ", "
nextloop:       MapMax += 1
            Else
                Continue Do
            End If
        Loop
        FileClose(19)
        ' Unknown names are always logged. With pReportErr a warning is shown, and a retB of 2
        ' ends the load with False.
        If Len(lsOptName) > 0 Then
            Msg = "The following Pgm names in the map file were not found" & vbCrLf & lsOptName & vbCrLf & vbCrLf & useMapName
            fnDebug(Msg)
            If pReportErr Then
                DoErrorsNoReturn(Msg, "WARNING" & vbTab & vbTab & Msg, "Hit Yes to Continue, No to TERMINATE, or Cancel", MsgBoxStyle.YesNoCancel, 7)
                If retB = 2 Then My.Forms.frmMain.lblMsg.Text = "Operation Cancelled (MHK3838)" : GoTo ExitHouseKeeper
            End If
        End If
        ' Bad column lines are logged. With pReportErr they are returned in pOutReason, shown, and
        ' the load ends with False whatever the answer; without pReportErr the load still
        ' succeeds.
        If lsBadCols <> "" Then
            Msg = "The following Map records were invalid, COL B must be > 1 or a valid column" & vbCrLf & lsBadCols
            fnDebug(Msg)
            If pReportErr Then
                pOutReason = Msg
                DoErrorsNoReturn(Msg, "WARNING" & vbTab & vbTab & Msg, "Hit Yes to Continue, No to TERMINATE, or Cancel", MsgBoxStyle.YesNoCancel, 7)
                GoTo ExitHouseKeeper
            End If
        End If
        ' Reached only after the file is closed and both checks have let the load continue.
        bExists = True : lRet = True
ExitHouseKeeper:
        MappingHouseKeeper = lRet
        Exit Function
ErrorHandler:
        Ern = Err.Number : Erd = Err.Description : Msg = "Mapping HouseKeeper Err=" & Ern & " " & Erd
        If MyTesting Then Stop : Resume
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7)
    End Function
    Public Function LoadPgmNamesNew()


    End Function
    ''' <summary>
    ''' Fills PgmNamesAR slots 1 to 85 with display names in a fixed order and sets PgmNamesNMax and
    ''' PgmNamesFmax to 86. It then assigns fixed table positions to a set of pgmF* fields and
    ''' resets TheNdxAR. PgmNamesAR must already be dimensioned, and since positions go up to 138 it
    ''' needs an upper bound of at least 138; otherwise the local table throws and the error path
    ''' runs. Failures set pOutReason and show a critical dialog.
    ''' </summary>
    Public Sub LoadPgmNamesNewer(Optional ByRef pOutReason As String = "")
        pOutReason = ""
        Try
            ' Slot 0 is not written; names start at slot 1, and Ndx ends one past the last name.
            Dim Ndx As Integer = 1
            PgmNamesAR(Ndx) = "Accnt1" : Ndx += 1
            PgmNamesAR(Ndx) = "Accnt2" : Ndx += 1
            PgmNamesAR(Ndx) = "Trans Accnt" : Ndx += 1
            PgmNamesAR(Ndx) = "Accnt No" : Ndx += 1
            PgmNamesAR(Ndx) = "Account Type" : Ndx += 1
            PgmNamesAR(Ndx) = "Addr1" : Ndx += 1
            PgmNamesAR(Ndx) = "Addr2" : Ndx += 1
            PgmNamesAR(Ndx) = "Addr3" : Ndx += 1
            PgmNamesAR(Ndx) = "Addr4" : Ndx += 1
            PgmNamesAR(Ndx) = "City" : Ndx += 1
            PgmNamesAR(Ndx) = "State" : Ndx += 1
            PgmNamesAR(Ndx) = "Post Code" : Ndx += 1
            PgmNamesAR(Ndx) = "Country" : Ndx += 1
            PgmNamesAR(Ndx) = "Amt 2" : Ndx += 1
            PgmNamesAR(Ndx) = "Billable" : Ndx += 1
            PgmNamesAR(Ndx) = "Break On" : Ndx += 1
            PgmNamesAR(Ndx) = "Class" : Ndx += 1
            PgmNamesAR(Ndx) = "Company" : Ndx += 1
            PgmNamesAR(Ndx) = "Contact" : Ndx += 1
            PgmNamesAR(Ndx) = "Cost" : Ndx += 1
            PgmNamesAR(Ndx) = "D/C Ind" : Ndx += 1
            PgmNamesAR(Ndx) = "Date" : Ndx += 1
            PgmNamesAR(Ndx) = "Desc" : Ndx += 1
            PgmNamesAR(Ndx) = "Desc2" : Ndx += 1
            PgmNamesAR(Ndx) = "Desc3" : Ndx += 1
            PgmNamesAR(Ndx) = "Desc4" : Ndx += 1
            PgmNamesAR(Ndx) = "Desc5" : Ndx += 1
            PgmNamesAR(Ndx) = "Desc6" : Ndx += 1
            PgmNamesAR(Ndx) = "Desc7" : Ndx += 1
            PgmNamesAR(Ndx) = "Desc8" : Ndx += 1
            PgmNamesAR(Ndx) = "Desc9" : Ndx += 1
            PgmNamesAR(Ndx) = "Due Date" : Ndx += 1
            PgmNamesAR(Ndx) = "eMail" : Ndx += 1
            PgmNamesAR(Ndx) = "Line Amt" : Ndx += 1
            PgmNamesAR(Ndx) = "Fax" : Ndx += 1
            PgmNamesAR(Ndx) = "First Nm" : Ndx += 1
            PgmNamesAR(Ndx) = "FOB" : Ndx += 1
            PgmNamesAR(Ndx) = "Item Name" : Ndx += 1
            PgmNamesAR(Ndx) = "Job" : Ndx += 1
            PgmNamesAR(Ndx) = "Limit" : Ndx += 1
            PgmNamesAR(Ndx) = "Line Class" : Ndx += 1
            PgmNamesAR(Ndx) = "Line Name" : Ndx += 1
            PgmNamesAR(Ndx) = "Markup" : Ndx += 1
            PgmNamesAR(Ndx) = "Memo" : Ndx += 1
            PgmNamesAR(Ndx) = "Message" : Ndx += 1
            PgmNamesAR(Ndx) = "Mfg #" : Ndx += 1
            PgmNamesAR(Ndx) = "Moble" : Ndx += 1
            PgmNamesAR(Ndx) = "Name" : Ndx += 1
            PgmNamesAR(Ndx) = "On Chk" : Ndx += 1
            PgmNamesAR(Ndx) = "Pager" : Ndx += 1
            PgmNamesAR(Ndx) = "Paying #" : Ndx += 1
            PgmNamesAR(Ndx) = "Payment Method" : Ndx += 1
            PgmNamesAR(Ndx) = "Payroll Item" : Ndx += 1
            PgmNamesAR(Ndx) = "Phones" : Ndx += 1
            PgmNamesAR(Ndx) = "Payment Amt" : Ndx += 1
            PgmNamesAR(Ndx) = "PO#" : Ndx += 1
            PgmNamesAR(Ndx) = "Price" : Ndx += 1
            PgmNamesAR(Ndx) = "Quantity" : Ndx += 1
            PgmNamesAR(Ndx) = "Qty 2" : Ndx += 1
            PgmNamesAR(Ndx) = "Ref#" : Ndx += 1
            PgmNamesAR(Ndx) = "Ref2 #" : Ndx += 1
            PgmNamesAR(Ndx) = "Rep" : Ndx += 1
            PgmNamesAR(Ndx) = "Resale#" : Ndx += 1
            PgmNamesAR(Ndx) = "Sales Tax$" : Ndx += 1
            PgmNamesAR(Ndx) = "Service Date" : Ndx += 1
            PgmNamesAR(Ndx) = "Set To Email" : Ndx += 1
            PgmNamesAR(Ndx) = "Set to Print" : Ndx += 1
            PgmNamesAR(Ndx) = "Ship Addr1" : Ndx += 1
            PgmNamesAR(Ndx) = "Ship Addr2" : Ndx += 1
            PgmNamesAR(Ndx) = "Ship Addr3" : Ndx += 1
            PgmNamesAR(Ndx) = "Ship Addr4" : Ndx += 1
            PgmNamesAR(Ndx) = "Ship City" : Ndx += 1
            PgmNamesAR(Ndx) = "Ship State" : Ndx += 1
            PgmNamesAR(Ndx) = "Ship Post Code" : Ndx += 1
            PgmNamesAR(Ndx) = "Ship Country" : Ndx += 1
            PgmNamesAR(Ndx) = "Ship Date" : Ndx += 1
            PgmNamesAR(Ndx) = "ShipMethod" : Ndx += 1
            PgmNamesAR(Ndx) = "Tax $" : Ndx += 1
            PgmNamesAR(Ndx) = "Tax Code" : Ndx += 1
            PgmNamesAR(Ndx) = "Tax Item" : Ndx += 1
            PgmNamesAR(Ndx) = "Template" : Ndx += 1
            PgmNamesAR(Ndx) = "Terms" : Ndx += 1
            PgmNamesAR(Ndx) = "Type" : Ndx += 1
            PgmNamesAR(Ndx) = "Vendor" : Ndx += 1
            PgmNamesAR(Ndx) = "Vendor 1099" : Ndx += 1
            ' With 85 names, Ndx is 86 here.
            PgmNamesNMax = Ndx
            PgmNamesFmax = PgmNamesNMax
            Dim lPgmNames(UBound(PgmNamesAR)) As String
            Dim lFirstCheckNdx As Integer, lTCntr As Integer
            ' Each line sets Ndx to a fixed position, names that slot and copies the position into
            ' a pgmF* field. The trailing Ndx += 1 matters only after the last line, where it sets
            ' the TheNdxAR size. Positions must stay unique.
            Ndx = 17 : lPgmNames(Ndx) = "Name" : pgmFName = Ndx : Ndx += 1
            Ndx = 80 : lPgmNames(Ndx) = "Fname" : pgmFFname = Ndx : Ndx += 1
            Ndx = 82 : lPgmNames(Ndx) = "MName" : pgmFMName = Ndx : Ndx += 1
            Ndx = 81 : lPgmNames(Ndx) = "Lname" : pgmFLname = Ndx : Ndx += 1
            Ndx = 36 : lPgmNames(Ndx) = "RefNo" : pgmFRefNo = Ndx : Ndx += 1
            Ndx = 19 : lPgmNames(Ndx) = "Addr 1" : pgmFBADDR1 = Ndx : Ndx += 1
            Ndx = 20 : lPgmNames(Ndx) = "Addr 2" : pgmFBADDR2 = Ndx : Ndx += 1
            Ndx = 21 : lPgmNames(Ndx) = "Addr 3" : pgmfBAddr3 = Ndx : Ndx += 1
            Ndx = 22 : lPgmNames(Ndx) = "Addr 4" : pgmFBADDR4 = Ndx : Ndx += 1
            Ndx = 23 : lPgmNames(Ndx) = "BCITY" : pgmFBCITY = Ndx : Ndx += 1
            Ndx = 24 : lPgmNames(Ndx) = "BSTATE" : pgmFBSTATE = Ndx : Ndx += 1
            Ndx = 25 : lPgmNames(Ndx) = "BPOSTALCODE" : pgmFBPOSTALCODE = Ndx : Ndx += 1
            Ndx = 26 : lPgmNames(Ndx) = "BCOUNTRY" : pgmFBCOUNTRY = Ndx : Ndx += 1
            Ndx = 76 : lPgmNames(Ndx) = "PHONE" : pgmFPHONE = Ndx : Ndx += 1
            Ndx = 27 : lPgmNames(Ndx) = "Ship Addr1" : pgmFSADDR1 = Ndx : Ndx += 1
            Ndx = 28 : lPgmNames(Ndx) = "Ship Addr2" : pgmFSADDR2 = Ndx : Ndx += 1
            Ndx = 29 : lPgmNames(Ndx) = "Ship Addr3" : pgmfSAddr3 = Ndx : Ndx += 1
            Ndx = 30 : lPgmNames(Ndx) = "Ship Addr4" : pgmFSADDR4 = Ndx : Ndx += 1
            Ndx = 31 : lPgmNames(Ndx) = "Ship City" : pgmFSCITY = Ndx : Ndx += 1
            Ndx = 32 : lPgmNames(Ndx) = "Ship State" : pgmFSSTATE = Ndx : Ndx += 1
            Ndx = 33 : lPgmNames(Ndx) = "Ship Post Code" : pgmFSPOSTALCODE = Ndx : Ndx += 1
            Ndx = 34 : lPgmNames(Ndx) = "Ship Country" : pgmFSCOUNTRY = Ndx : Ndx += 1
            Ndx = 77 : lPgmNames(Ndx) = "PHONE2" : pgmFPHONE2 = Ndx : Ndx += 1
            Ndx = 74 : lPgmNames(Ndx) = "EMAIL" : pgmFEMAIL = Ndx : Ndx += 1
            ' pgmFCC is set to 138 here and again to 90 further down; the later assignment wins.
            Ndx = 138 : lPgmNames(Ndx) = "CC" : pgmFCC = Ndx : Ndx += 1
            Ndx = 39 : lPgmNames(Ndx) = "DueDate" : pgmFDueDate = Ndx : Ndx += 1
            Ndx = 7 : lPgmNames(Ndx) = "Desc" : pgmFDesc = Ndx : Ndx += 1
            Ndx = 8 : lPgmNames(Ndx) = "Desc2" : pgmFDesc2 = Ndx : Ndx += 1
            Ndx = 9 : lPgmNames(Ndx) = "Desc3" : pgmFDesc3 = Ndx : Ndx += 1
            Ndx = 10 : lPgmNames(Ndx) = "Desc4" : pgmFDesc4 = Ndx : Ndx += 1
            Ndx = 11 : lPgmNames(Ndx) = "Desc5" : pgmFDesc5 = Ndx : Ndx += 1
            Ndx = 12 : lPgmNames(Ndx) = "Desc6" : pgmFDesc6 = Ndx : Ndx += 1
            Ndx = 13 : lPgmNames(Ndx) = "Desc7" : pgmFDesc7 = Ndx : Ndx += 1
            Ndx = 14 : lPgmNames(Ndx) = "Desc8" : pgmFDesc8 = Ndx : Ndx += 1
            Ndx = 15 : lPgmNames(Ndx) = "Desc9" : pgmFDesc9 = Ndx : Ndx += 1
            Ndx = 16 : lPgmNames(Ndx) = "Desc10" : pgmFDesc10 = Ndx : Ndx += 1
            Ndx = 109 : lPgmNames(Ndx) = "Desc11" : pgmFDescB = Ndx : Ndx += 1
            Ndx = 110 : lPgmNames(Ndx) = "Desc12" : pgmFDescB2 = Ndx : Ndx += 1
            Ndx = 111 : lPgmNames(Ndx) = "Desc13" : pgmFDescB3 = Ndx : Ndx += 1
            Ndx = 112 : lPgmNames(Ndx) = "Desc14" : pgmFDescB4 = Ndx : Ndx += 1
            Ndx = 113 : lPgmNames(Ndx) = "Desc15" : pgmFDescB5 = Ndx : Ndx += 1
            Ndx = 114 : lPgmNames(Ndx) = "Desc16" : pgmFDescB6 = Ndx : Ndx += 1
            Ndx = 44 : lPgmNames(Ndx) = "Memo" : pgmFMemo = Ndx : Ndx += 1
            Ndx = 4 : lPgmNames(Ndx) = "Qty" : pgmFQty = Ndx : Ndx += 1
            Ndx = 40 : lPgmNames(Ndx) = "ShipDate" : pgmFShipDate = Ndx : Ndx += 1
            Ndx = 37 : lPgmNames(Ndx) = "ShipMethod" : pgmFShipMethod = Ndx : Ndx += 1
            Ndx = 47 : lPgmNames(Ndx) = "FOB" : pgmFFOB = Ndx : Ndx += 1
            Ndx = 52 : lPgmNames(Ndx) = "ExtAmt" : pgmFLineAmt = Ndx : Ndx += 1
            Ndx = 2 : lPgmNames(Ndx) = "Price" : pgmFPrice = Ndx : Ndx += 1
            Ndx = 35 : lPgmNames(Ndx) = "Date" : pgmfDATE = Ndx : Ndx += 1
            Ndx = 42 : lPgmNames(Ndx) = "ServiceDate" : pgmFServiceDate = Ndx : Ndx += 1
            Ndx = 90 : lPgmNames(Ndx) = "CC" : pgmFCC = Ndx : Ndx += 1
            Ndx = 91 : lPgmNames(Ndx) = "CCDATE" : pgmFCCDATE = Ndx : Ndx += 1
            Ndx = 92 : lPgmNames(Ndx) = "CCDATEMM" : pgmFCCDateMM = Ndx : Ndx += 1
            Ndx = 93 : lPgmNames(Ndx) = "CCDATEYY" : pgmfCCDateYY = Ndx : Ndx += 1
            Ndx = 95 : lPgmNames(Ndx) = "CCName" : pgmFCCName = Ndx : Ndx += 1
            Ndx = 96 : lPgmNames(Ndx) = "CCAddr" : pgmFCCAddr = Ndx : Ndx += 1
            Ndx = 97 : lPgmNames(Ndx) = "CCAPostalCode" : pgmFCCPostalCode = Ndx : Ndx += 1
            Ndx = 94 : lPgmNames(Ndx) = "CCCVS" : pgmFCCCVS = Ndx : Ndx += 1
            Ndx = 75 : lPgmNames(Ndx) = "Fax" : pgmFFax = Ndx : Ndx += 1
            Ndx = 69 : lPgmNames(Ndx) = "PaymentMethod" : pgmFPaymentMethod = Ndx : Ndx += 1
            Ndx = 62 : lPgmNames(Ndx) = "SalesTax" : pgmFSalesTax = Ndx : Ndx += 1
            Ndx = 38 : lPgmNames(Ndx) = "Rep" : pgmFRep = Ndx : Ndx += 1
            Ndx = 46 : lPgmNames(Ndx) = "Class" : pgmFClass = Ndx : Ndx += 1
            Ndx = 70 : lPgmNames(Ndx) = "LineClass" : pgmFLineClass = Ndx : Ndx += 1
            Ndx = 83 : lPgmNames(Ndx) = "Company" : pgmFCompany = Ndx : Ndx += 1
            Ndx = 43 : lPgmNames(Ndx) = "PONum" : pgmFPONum = Ndx : Ndx += 1
            Ndx = 5 : lPgmNames(Ndx) = "ItemType" : pgmFItemType = Ndx : Ndx += 1
            Ndx = 41 : lPgmNames(Ndx) = "Terms" : pgmFTerms = Ndx : Ndx += 1
            lFirstCheckNdx = Ndx : lTCntr = Ndx - lFirstCheckNdx + 1
            Ndx = 51 : lPgmNames(Ndx) = "TrnsType" : pgmFTrnsType = Ndx : Ndx += 1
            Ndx = 60 : lPgmNames(Ndx) = "CheckNum" : pgmFCheckNum = Ndx : Ndx += 1
            Ndx = 3 : lPgmNames(Ndx) = "Cost" : pgmFCost = Ndx : Ndx += 1
            Ndx = 55 : lPgmNames(Ndx) = "Vendor" : pgmFVendor = Ndx : Ndx += 1
            Ndx = 84 : lPgmNames(Ndx) = "CustType" : pgmfCustType = Ndx : Ndx += 1
            Ndx = 87 : lPgmNames(Ndx) = "ResaleNo" : pgmFResaleNo = Ndx : Ndx += 1
            Ndx = 18 : lPgmNames(Ndx) = "CustAccntNo" : pgmfCustAccntNo = Ndx : Ndx += 1
            Ndx = 88 : lPgmNames(Ndx) = "Mobile" : pgmfMobile = Ndx : Ndx += 1
            Ndx = 89 : lPgmNames(Ndx) = "Pager" : pgmfPager = Ndx : Ndx += 1
            Ndx = 54 : lPgmNames(Ndx) = "PaymentAmt" : pgmFPaymentAmt = Ndx : Ndx += 1
            Ndx = 78 : lPgmNames(Ndx) = "Contact" : pgmFContact = Ndx : Ndx += 1
            Ndx = 79 : lPgmNames(Ndx) = "ContactAlt" : pgmFContactAlt = Ndx : Ndx += 1
            Ndx = 56 : lPgmNames(Ndx) = "DepositTo" : pgmFDepositTo = Ndx : Ndx += 1
            'leave the ones with numbers, make sure that there are not two ones with the same # !!!!!!!
            Ndx = 49 : lPgmNames(Ndx) = "Accnt" : pgmFAccnt = Ndx : Ndx += 1
            Ndx = 67 : lPgmNames(Ndx) = "BreakOn" : pgmFBreakOn = Ndx : Ndx += 1
            Dim i As Integer
            ' After the last position (67) Ndx is 68, so TheNdxAR gets 72 slots (0 to 71), each
            ' -1011 for "not mapped"; MappingHouseKeeper later resizes it to FldsMax.
            ReDim TheNdxAR(Ndx + 3)
            For i = 0 To UBound(TheNdxAR)
                TheNdxAR(i) = CShort(-1011)
            Next
        Catch ex As Exception
            pOutReason = "Load Pgm Nmes Newer Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then pOutReason &= " " & ex.InnerException.Message
            If ex.StackTrace IsNot Nothing Then pOutReason &= " " & ex.StackTrace.ToString
            If MyTesting Then Stop
            DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7)
        End Try
    End Sub

    ''' <summary>
    ''' Reads one value for a column spec. In program-field mode (pDoPgmF with main-form option 0
    ''' checked), the label of slot pColEn, with spaces removed and "#" turned into "No", is looked
    ''' up in PgmNamesAR, and the value comes from GetFldIfThere. Otherwise the spec is pColData or
    ''' the text of combo pColEn, tried in this order: "spec:PARSE" split, quoted literal, bar
    ''' literal, "\" or "{" text, heading name, "#n" column, "start,length" slice, worksheet cell,
    ''' column letters. pOutItExists says whether the spec was recognised; failures set pOutReason.
    ''' </summary>
    Public Function GetIfThereEither(ByRef pTo As String, ByRef pColEn As Integer, Optional ByRef pUCase As Boolean = False,
                               Optional ByRef pCBOCOL As List(Of ComboBox) = Nothing,
                               Optional ByRef pFlds() As String = Nothing, Optional ByRef pDoPgmF As Boolean = False,
                               Optional ByRef pOutItExists As Boolean = False, Optional ByRef pOutSource As String = "",
                               Optional pOffset As Integer = 0, Optional pCanBeCell As Boolean = True,
                               Optional ByRef pOutColNo As Integer = -4, Optional pColData As String = "",
                               Optional ByRef pOutReason As String = "") As Boolean
        Dim lVal As String, iColNo As Integer, iCntr As Integer, bRet As Boolean, lflds() As String, lMapVal As String
        Dim sCol As String, bHdrFld As Boolean, lCBOCOL As List(Of ComboBox), sLookFor As String = ""
        ' The shared record Flds is the default; pFlds replaces it when given, and with neither
        ' the call fails with "Flds are Nothing".
        lflds = Flds
        Try
            If Not IsNothing(pFlds) Then lflds = pFlds
            If lflds Is Nothing Then pOutReason = "Flds are Nothing " : Exit Try
            ' Outputs are reset so that every early exit leaves pTo empty and pOutColNo at -39.
            pOutColNo = -39 : pTo = "" : pOutItExists = False
            ' Builds the upper-case heading copy on demand when only HdrFlds is set.
            If hdrUCFlds Is Nothing AndAlso HdrFlds IsNot Nothing Then
                hdrUCFlds = HdrFlds.Clone : For iCntr = 0 To hdrUCFlds.Length - 1
                    hdrUCFlds(iCntr) = UCase(HdrFlds(iCntr))
                Next : iCntr = 0
            End If
            ' A negative slot is accepted only when pColData supplies the spec directly.
            If pColEn < 0 AndAlso pColData = "" Then pOutReason = "Col less 0 " & pColEn : Exit Try
            lCBOCOL = My.Forms.frmMain.cboCol : If Not IsNothing(pCBOCOL) Then lCBOCOL = pCBOCOL
            If pDoPgmF AndAlso My.Forms.frmMain.Chks(0).Checked Then
                With My.Forms.frmMain
                    'ONLY USE THIS ROUTINE WHEN IT IS PGMF
                    Ern = 0
                    Try
                        If pColEn >= 0 Then
                            lMapVal = Trim(UCase(Replace(Replace(.lblCboCols(pColEn).Text, " ", ""), "#", "No")))
                        End If
                    Catch ex As Exception
                        Ern = Err.Number : Erd = ex.Message
                        If MyTesting Then Stop
                        pOutReason = "Do Pgm Err=" & Ern & " " & Erd : GoTo GoodEx
                    End Try
                    For iCntr = 0 To UBound(PgmNamesAR)
                        If PgmNamesAR(iCntr) = "" Then Continue For
                        If lMapVal = UCase(PgmNamesAR(iCntr)) Then
                            bHdrFld = True
                            pOutSource = "P"
                            ' The matched program-name index plus pOffset is passed to
                            ' GetFldIfThere as a combo slot, and GetFldIfThere calls this function
                            ' again in column-spec mode.
                            Call GetFldIfThere(pTo, CShort(iCntr + pOffset)) : Exit For
                        End If
                    Next : iCntr = iCntr
                End With
            Else
                If pColEn < 0 AndAlso pColData = "" Then pOutReason = "Col < 0 " & pColEn : Exit Try
                pOutSource = "F"
                If pColEn >= lCBOCOL.Count AndAlso pColData = "" Then pOutReason = "Col > count " & pColEn & ">" & lCBOCOL.Count : Exit Try
                If pColData <> "" Then
                    lMapVal = pColData
                Else
                    lMapVal = lCBOCOL(pColEn).Text
                End If
                If lMapVal = "" Then pOutReason = "Col blank" : Exit Try
                ' With thisPV of 7 or more, "spec:PARSE..." keeps only the text before the first
                ' colon as the spec. The text between the first and second colon is applied to the
                ' fetched value with ParseInput at the end.
                If lMapVal.Contains(":") AndAlso lMapVal.ToUpper().Contains("PARSE") AndAlso thisPV >= 7 Then
                    bHdrFld = True
                    Dim sAr As String() = Split(lMapVal, ":") : Dim sarCnt As Integer = UBound(sAr)
                    sLookFor = sAr(1)
                    lMapVal = sAr(0)
                End If
                ' A spec starting with a double quote returns the text inside it, so a quoted ABC
                ' gives ABC; a missing closing quote is tolerated.
                If lMapVal.StartsWith(Chr(34)) Then  'QUOTED STRING IS A STRING LITERAL
                    lMapVal = Mid(lMapVal, 2)
                    If lMapVal.EndsWith(Chr(34)) Then lMapVal = Left(lMapVal, Len(lMapVal) - 1)
                    pTo = lMapVal : bHdrFld = True : bRet = True : Exit Try
                End If
                ' A spec wrapped in bars returns the text between them, so |N/A| gives N/A.
                If lMapVal.StartsWith("|") Then  'quoted string is not a string literal
                    lMapVal = Mid(lMapVal, 2)
                    If lMapVal.EndsWith("|") Then lMapVal = Left(lMapVal, Len(lMapVal) - 1)
                    pTo = lMapVal : bHdrFld = True : bRet = True : Exit Try
                End If
                ' Specs starting with a backslash or "{" are returned whole, prefix included.
                If lMapVal.StartsWith("\") OrElse lMapVal.StartsWith("{") Then pTo = lMapVal : bHdrFld = True : bRet = True : Exit Try
                ' A "<" prefix is always a heading; with option 41 (named cells) unchecked, so is
                ' a name of more than two characters that is not numeric, or one that starts with a
                ' non-digit and ends with a digit. With option 41 checked, such a spec (B2, a
                ' named cell) is read as a cell below.
                If lMapVal.StartsWith("<") OrElse (Not FormMain.lstOptSettings.GetItemChecked(41) AndAlso (Len(lMapVal) > 2 AndAlso Not IsNumeric(lMapVal) OrElse (Not IsNumeric(Left(lMapVal, 1)) AndAlso IsNumeric(Right(lMapVal, 1))))) Then
                    If hdrUCFlds Is Nothing Then pOutReason = "No Trns Hdr" : Exit Try
                    lMapVal = UCase(lMapVal)
                    If lMapVal.StartsWith("<") Then
                        lMapVal = Mid(lMapVal, 2) : If lMapVal.EndsWith(">") Then lMapVal = Left(lMapVal, Len(lMapVal) - 1)
                    End If
                    ' Array.IndexOf needs an exact match against the upper-cased headings and
                    ' returns the first one, so "<qty..01>" reaches the second Qty column as
                    ' renamed by FillNameFldNdxAR.
                    iColNo = Array.IndexOf(hdrUCFlds, lMapVal)
                    If iColNo < 0 Then pOutReason = "Not found in hdrflds" : Exit Try
                    ' The data row can be shorter than the heading row; a column past its end
                    ' fails instead of reading out of range.
                    If iColNo >= lflds.Count Then pOutReason = "detail row has less fields than hdrflds " & iColNo & ">=" & lflds.Count : Exit Try
                    pOutColNo = iColNo
                    pTo = lflds(iColNo) : bHdrFld = True : bRet = True : Exit Try
                End If
                If lMapVal.StartsWith("#") Then
                    ' "#7" reads field 7 plus pOffset in the bounds step below; Val gives 0 for
                    ' "#x", which then fails there.
                    pOutColNo = CInt(Val(Mid(lMapVal, 2))) : bHdrFld = True
                Else
                    ' "start,length" takes a fixed-width slice of field 1 with a 1-based start:
                    ' "5,3" returns characters 5 to 7. A start past the field's length goes to the
                    ' bounds step with pOutColNo still -39, which gives a bounds reason.
                    If lMapVal.Contains(",") Then
                        sAR = Split(lMapVal, ",") : sarCnt = UBound(sAR)
                        If sarCnt = 1 AndAlso IsNumeric(sAR(0)) AndAlso IsNumeric(sAR(1)) Then
                            iColNo = CInt(Val(sAR(0))) : Dim iEn As Integer = CInt(Val(sAR(1)))
                            Dim sTmp As String = lflds(1)
                            If iColNo <= Len(sTmp) Then
                                pTo = Mid(sTmp, iColNo, iEn) : bRet = True : bHdrFld = True : Exit Try
                            Else
                                GoTo outOfBounds
                            End If
                        Else
                            pOutReason = "Invalid Fixed format=" & lMapVal : Exit Try
                        End If
                    End If
                    ' Cell-like specs reach this point only when option 41 is checked, because
                    ' otherwise the heading branch has already taken them. The text is passed to
                    ' ExcelStuffM.WS.Range; a failure gives "Err copy cell" and a False result.
                    If pCanBeCell Then
                        If Len(lMapVal) > 2 AndAlso Not IsNumeric(lMapVal) OrElse (Not IsNumeric(Left(lMapVal, 1)) AndAlso IsNumeric(Right(lMapVal, 1))) Then
                            Ern = 0
                            Try
                                pTo = ExcelStuffM.WS.Range(lMapVal).Text : bHdrFld = True : bRet = True
                            Catch ex As Exception
                                Ern = Err.Number : Erd = ex.Message
                                If MyTesting Then Stop
                                pOutReason = "Err copy cell " & lMapVal : iColNo = iColNo
                            End Try
                            Exit Try
                        End If
                    End If
                    ' Whatever is left, such as short column letters, is converted by
                    ' ExcelStuffM.Col2Int.
                    pOutColNo = ExcelStuffM.Col2Int(lMapVal) : bHdrFld = True
                End If
outOfBounds:
                iColNo = 0 : Ern = 0
                Try
                    If Not lflds Is Nothing Then iColNo = UBound(lflds)
                Catch ex As Exception
                    Ern = Err.Number : Erd = ex.Message : If MyTesting Then Stop
                End Try
                ' Only column numbers above 0 are read, so field 0 cannot be reached this way. A
                ' column past the end of the row leaves pTo empty without a reason.
                If pOutColNo > 0 AndAlso Ern = 0 AndAlso iColNo > 0 Then
                    If pOutColNo + pOffset <= UBound(lflds) Then
                        pTo = lflds(pOutColNo + pOffset)
                    End If
                Else
                    pOutReason = "Col > bounds " & pOutColNo + pOffset & "/" & UBound(lflds) & " Col=" & pOutColNo & " offset=" & pOffset
                End If
            End If
            ' ParseInput's result replaces the fetched value only when it is non-empty.
            If sLookFor <> "" Then
                sCol = pTo
                lVal = ParseInput(pTo, sLookFor, , , , , , , pOutReason)
                If lVal <> "" Then If sCol <> lVal Then pTo = lVal
            End If
            ' Also reached after the bounds step, so a column past the row end still returns True
            ' with pTo empty.
            bRet = True : If pUCase Then pTo = UCase(pTo)
        Catch ex As Exception
            ' Unexpected exceptions are reported as critical and return False.
            Ern = Err.Number : pOutReason = "Get If there Either Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then pOutReason &= " " & ex.InnerException.Message
            If MyTesting Then If ex.StackTrace IsNot Nothing Then pOutReason &= " " & ex.StackTrace.ToString
            If MyTesting Then Stop
            DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason,
                             "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7)
        End Try
GoodEx:
        ' Exists is True for every recognised spec form, even when no value was read.
        pOutItExists = bHdrFld
        If Not pOutItExists Then iCntr = iCntr
        Return bRet
    End Function
    ''' <summary>
    ''' Earlier form of GetIfThereEither, using On Error handling and without pColData, with the
    ''' same spec forms. Its heading test groups differently: a spec that starts with a non-digit
    ''' and ends with a digit, such as B2, goes to the heading lookup even when option 41 is
    ''' checked. Such a spec therefore never reaches the cell branch, while longer non-numeric text
    ''' like ABC can.
    ''' </summary>
    Public Function GetIfThereEitherOld2(ByRef pTo As String, ByRef pColEn As Integer, Optional ByRef pUCase As Boolean = False,
                               Optional ByRef pCBOCOL As List(Of ComboBox) = Nothing,
                               Optional ByRef pFlds() As String = Nothing, Optional ByRef pDoPgmF As Boolean = False,
                               Optional ByRef pOutItExists As Boolean = False, Optional ByRef pOutSource As String = "",
                               Optional pOffset As Integer = 0, Optional pCanBeCell As Boolean = True,
                               Optional ByRef pOutColNo As Integer = -4,
                               Optional ByRef pOutReason As String = "") As Boolean
        Dim lVal As String, iColNo As Integer, iCntr As Integer, bRet As Boolean, lflds() As String, lMapVal As String
        Dim sCol As String, bHdrFld As Boolean, lCBOCOL As List(Of ComboBox), sLookFor As String = ""
        lflds = Flds : If Not IsNothing(pFlds) Then lflds = pFlds
        On Error GoTo ErrorHandler : pOutColNo = -39 : pTo = "" : pOutItExists = False
        If hdrUCFlds Is Nothing AndAlso HdrFlds IsNot Nothing Then
            hdrUCFlds = HdrFlds.Clone : For iCntr = 0 To hdrUCFlds.Length - 1
                hdrUCFlds(iCntr) = UCase(HdrFlds(iCntr))
            Next : iCntr = 0
        End If
        If pColEn < 0 Then pOutReason = "Col less 0 " & pColEn : GoTo GoodEx
        lCBOCOL = My.Forms.frmMain.cboCol : If Not IsNothing(pCBOCOL) Then lCBOCOL = pCBOCOL
        If pDoPgmF AndAlso My.Forms.frmMain.Chks(0).Checked Then
            With My.Forms.frmMain
                'ONLY USE THIS ROUTINE WHEN IT IS PGMF
                On Error Resume Next : lMapVal = Trim(UCase(Replace(Replace(.lblCboCols(pColEn).Text, " ", ""), "#", "No")))
                Ern = Err.Number : Erd = Err.Description : On Error GoTo ErrorHandler
                If Ern <> 0 Then pOutReason = "Do Pgm Err=" & Ern & " " & Erd : GoTo GoodEx
                iCntr = iCntr
                For iCntr = 0 To UBound(PgmNamesAR)
                    If PgmNamesAR(iCntr) = "" Then Continue For
                    If lMapVal = UCase(PgmNamesAR(iCntr)) Then
                        bHdrFld = True
                        pOutSource = "P"
                        Call GetFldIfThere(pTo, CShort(iCntr + pOffset)) : Exit For
                    End If
                Next : iCntr = iCntr
            End With
        Else
            If pColEn < 0 Then pOutReason = "Col < 0 " & pColEn : GoTo GoodEx
            pOutSource = "F"
            If pColEn >= lCBOCOL.Count Then pOutReason = "Col > count " & pColEn & ">" & lCBOCOL.Count : GoTo GoodEx
            lMapVal = lCBOCOL(pColEn).Text
            If lMapVal = "" Then pOutReason = "Col blank" : GoTo GoodEx
            If lMapVal.Contains(":") AndAlso lMapVal.ToUpper().Contains("PARSE") AndAlso thisPV >= 7 Then
                bHdrFld = True
                Dim sAr As String() = Split(lMapVal, ":") : Dim sarCnt As Integer = UBound(sAr)
                sLookFor = sAr(1)
                lMapVal = sAr(0)
            End If
            If lMapVal.StartsWith(Chr(34)) Then 'QUOTED STRING IS A STRING LITERAL
                lMapVal = Mid(lMapVal, 2)
                If lMapVal.EndsWith(Chr(34)) Then
                    lMapVal = Left(lMapVal, Len(lMapVal) - 1)
                End If
                pTo = lMapVal : bHdrFld = True : bRet = True : GoTo GoodEx
            End If
            If lMapVal.StartsWith("|") Then 'quoted string is NOT A STRING LITERAL
                lMapVal = Mid(lMapVal, 2)
                If lMapVal.EndsWith("|") Then
                    lMapVal = Left(lMapVal, Len(lMapVal) - 1)
                End If
                pTo = lMapVal : bHdrFld = True : bRet = True : GoTo GoodEx
            End If
            If lMapVal.StartsWith("<") OrElse (Not FormMain.lstOptSettings.GetItemChecked(41) AndAlso Len(lMapVal) > 2 AndAlso Not IsNumeric(lMapVal) OrElse (Not IsNumeric(Left(lMapVal, 1)) AndAlso IsNumeric(Right(lMapVal, 1)))) Then
                If hdrUCFlds Is Nothing Then pOutReason = "No Trns Hdr" : GoTo GoodEx
                lMapVal = UCase(lMapVal)
                If lMapVal.StartsWith("<") Then
                    lMapVal = Mid(lMapVal, 2) : If lMapVal.EndsWith(">") Then lMapVal = Left(lMapVal, Len(lMapVal) - 1)
                End If
                iColNo = Array.IndexOf(hdrUCFlds, lMapVal)
                If iColNo < 0 Then pOutReason = "Not found in hdrflds" : GoTo GoodEx
                If iColNo >= lflds.Count Then pOutReason = "detail row has less fields than hdrflds " & iColNo & ">=" & lflds.Count : GoTo GoodEx
                pOutColNo = iColNo
                pTo = lflds(iColNo) : bHdrFld = True : bRet = True : GoTo GoodEx
            End If
            If lMapVal.StartsWith("#") Then
                pOutColNo = CInt(Val(Mid(lMapVal, 2))) : bHdrFld = True
            Else
                If lMapVal.Contains(",") Then
                    sAR = Split(lMapVal, ",") : sarCnt = UBound(sAR)
                    If sarCnt = 1 AndAlso IsNumeric(sAR(0)) AndAlso IsNumeric(sAR(1)) Then
                        iColNo = CInt(Val(sAR(0))) : Dim iEn As Integer = CInt(Val(sAR(1))) : Dim sTmp As String = lflds(1)
                        If iColNo <= Len(sTmp) Then
                            pTo = Mid(sTmp, iColNo, iEn) : bRet = True : bHdrFld = True : GoTo GoodEx
                        Else
                            GoTo outOfBounds
                        End If
                    Else
                        pOutReason = "Invalid Fixed format=" & lMapVal : GoTo GoodEx
                    End If
                End If
                If pCanBeCell Then
                    If Len(lMapVal) > 2 AndAlso Not IsNumeric(lMapVal) OrElse (Not IsNumeric(Left(lMapVal, 1)) AndAlso IsNumeric(Right(lMapVal, 1))) Then
                        ' Cell read errors are trapped locally and turned into "Err copy cell"
                        ' with a False result.
                        On Error Resume Next
                        pTo = ExcelStuffM.WS.Range(lMapVal).Text
                        Ern = Err.Number : Erd = Err.Description
                        On Error GoTo ErrorHandler
                        If Ern = 0 Then
                            bHdrFld = True : bRet = True : GoTo GoodEx
                        Else
                            pOutReason = "Err copy cell " & lMapVal : iColNo = iColNo : GoTo GoodEx
                        End If
                    End If
                End If
                pOutColNo = ExcelStuffM.Col2Int(lMapVal) : bHdrFld = True
            End If
outOfBounds:
            ' Same bounds rule as the current version: only columns above 0 that fit in the row
            ' are read.
            On Error Resume Next : iColNo = 0 : If Not lflds Is Nothing Then iColNo = UBound(lflds)
            Ern = Err.Number : Erd = Err.Description : On Error GoTo ErrorHandler
            If pOutColNo > 0 AndAlso Ern = 0 AndAlso iColNo > 0 Then
                If pOutColNo + pOffset <= UBound(lflds) Then
                    pTo = lflds(pOutColNo + pOffset)
                End If
            Else
                pOutReason = "Col > bounds " & pOutColNo + pOffset & "/" & UBound(lflds) & " Col=" & pOutColNo & " offset=" & pOffset
            End If
        End If
        If sLookFor <> "" Then
            sCol = pTo
            lVal = ParseInput(pTo, sLookFor, , , , , , , pOutReason)
            If lVal <> "" Then
                If sCol <> lVal Then
                    pTo = lVal
                End If
            End If
        End If
        bRet = True : If pUCase Then pTo = UCase(pTo)
GoodEx:
        pOutItExists = bHdrFld : If Not pOutItExists Then iCntr = iCntr
        Return bRet
ErrorHandler:
        Ern = Err.Number : Erd = Err.Description : Msg = "Get If There Either Err=" & Ern & " " & Erd
        ' In testing mode the handler stops, and L chooses retry, resume next or return; otherwise
        ' the error is shown and the function returns False through GoodEx.
        If MyTesting Then
            L = 0 : Stop
            If L = 0 Then Resume
            If L = 1 Then Resume Next
            If L = 2 Then Return bRet
        End If
        Msg = "The program had an error trying to process " & vbCrLf & Msg : pOutReason = Msg
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7)
        If MyTesting Then Stop : Resume
        bRet = False : Resume GoodEx
    End Function
    ''' <summary>
    ''' Oldest form of the spec reader. The combo collection is late-bound, a heading must be
    ''' written with "&lt;", there is no backslash or brace rule, and "#n" is parsed with
    ''' ValDecSymFun. pOutColNo always receives iOutCol at exit, so literal, heading and slice specs
    ''' report 0.
    ''' </summary>
    Public Function GetIfThereEitherOld(ByRef pTo As String, ByRef pColEn As Integer, Optional ByRef pUCase As Boolean = False, Optional ByRef pCBOCOL As Object = Nothing,
Optional ByRef pFlds() As String = Nothing, Optional ByRef pDoPgmF As Boolean = False, Optional ByRef pOutItExists As Boolean = False, Optional ByRef pOutSource As String = "", Optional pOffset As Integer = 0, Optional pCanBeCell As Boolean = True, Optional ByRef pOutColNo As Integer = -4, Optional ByRef pOutReason As String = "") As Boolean

        Dim lVal As String, iColNo As Integer = 0, iCntr As Integer, bRet As Boolean, lflds() As String, lMapVal As String
        Dim bHdrFld As Boolean, lCBOCOL As Object, iOutCol As Integer = 0
        Dim sLookFor As String = ""
        lflds = Flds : If Not pFlds Is Nothing Then lflds = pFlds
        On Error GoTo ErrorHandler : pOutColNo = -39 : pTo = "" : pOutItExists = False
        If pColEn < 0 Then pOutReason = "Col less 0 " & pColEn : GoTo GoodEx
        lCBOCOL = aTransImporterM.FormMain.cboCol : If Not IsNothing(pCBOCOL) Then lCBOCOL = pCBOCOL

        If pDoPgmF AndAlso My.Forms.frmMain.Chks(0).Checked Then
            With My.Forms.frmMain
                'ONLY USE THIS ROUTINE WHEN IT IS PGMF
                On Error Resume Next : lMapVal = Trim(UCase(Replace(Replace(.lblCboCols(pColEn).Text, " ", ""), "#", "No")))
                Ern = Err.Number : Erd = Err.Description : On Error GoTo ErrorHandler
                If Ern <> 0 Then pOutReason = "Do Pgm Err=" & Ern & " " & Erd : GoTo GoodEx
                iCntr = iCntr
                For iCntr = 0 To UBound(PgmNamesAR)
                    If PgmNamesAR(iCntr) = "" Then Continue For
                    If lMapVal = UCase(PgmNamesAR(iCntr)) Then
                        bHdrFld = True
                        pOutSource = "P"
                        Call GetFldIfThere(pTo, CShort(iCntr + pOffset)) : Exit For
                    End If
                Next : iCntr = iCntr
            End With
        Else
            If pColEn < 0 Then pOutReason = "Col < 0 " & pColEn : GoTo GoodEx
            pOutSource = "F"
            ' A slot past the combo count returns False without a reason.
            If pColEn >= lCBOCOL.count Then GoTo GoodEx
            lMapVal = lCBOCOL(pColEn).text
            If lMapVal = "" Then pOutReason = "Col blank" : GoTo GoodEx
            If lMapVal.Contains(":") AndAlso lMapVal.ToUpper().Contains("PARSE") AndAlso thisPV >= 7 Then
                bHdrFld = True
                Dim sAr As String() = Split(lMapVal, ":") : Dim sarCnt As Integer = UBound(sAr)
                sLookFor = sAr(1)
                lMapVal = sAr(0)
            End If
            If lMapVal.StartsWith(Chr(34)) Then 'QUOTED STRING IS A STRING LITERAL
                lMapVal = Mid(lMapVal, 2)
                If lMapVal.EndsWith(Chr(34)) Then
                    lMapVal = Left(lMapVal, Len(lMapVal) - 1)
                End If
                pTo = lMapVal : bHdrFld = True : bRet = True : GoTo GoodEx
            End If
            If lMapVal.StartsWith("|") Then 'quoted string is NOT A STRING LITERAL
                lMapVal = Mid(lMapVal, 2)
                If lMapVal.EndsWith("|") Then
                    lMapVal = Left(lMapVal, Len(lMapVal) - 1)
                End If
                pTo = lMapVal : bHdrFld = True : bRet = True : GoTo GoodEx
            End If
            If lMapVal.StartsWith("#") Then
                Dim lTot As Decimal
                ' ValDecSymFun converts the text after "#", and CInt rounds its decimal result to
                ' a column number.
                lTot = CommonM.ValDecSymFun(Mid(lMapVal, 2), "") : iOutCol = CInt(lTot) : bHdrFld = True
            Else
                If lMapVal.StartsWith("<") Then
                    If hdrUCFlds Is Nothing Then pOutReason = "No Trns Hdr" : GoTo GoodEx
                    lMapVal = UCase(lMapVal) : lMapVal = Mid(lMapVal, 2)
                    If lMapVal.EndsWith(">") Then lMapVal = Left(lMapVal, Len(lMapVal) - 1)
                    iColNo = Array.IndexOf(hdrUCFlds, lMapVal)
                    If iColNo < 0 Then pOutReason = "Not found in hdrflds" : GoTo GoodEx
                    If iColNo >= lflds.Count Then pOutReason = "detail row has less fields than hdrflds " & iColNo & ">=" & lflds.Count : GoTo GoodEx
                    pTo = lflds(iColNo) : bHdrFld = True : bRet = True : GoTo GoodEx
                End If
                If lMapVal.Contains(",") Then
                    sAR = Split(lMapVal, ",") : sarCnt = UBound(sAR)
                    If sarCnt = 1 AndAlso IsNumeric(sAR(0)) AndAlso IsNumeric(sAR(1)) Then
                        Dim lTot As Decimal
                        lTot = CommonM.ValDecSymFun(sAR(0), "") : iColNo = CInt(lTot)
                        Dim lTotEn As Integer
                        lTot = CommonM.ValDecSymFun(sAR(1), "") : lTotEn = CInt(lTot)
                        ' Fixed-width slice of field 1 with a 1-based start, as in the current
                        ' version.
                        Dim sFld As String = lflds(1)
                        If iColNo <= Len(sFld) Then
                            pTo = Mid(sFld, iColNo, lTotEn) : bRet = True : bHdrFld = True : GoTo GoodEx
                        Else
                            GoTo outOfBounds
                        End If
                    Else
                        pOutReason = "Invalid Fixed format=" & lMapVal : GoTo GoodEx
                    End If
                End If
                If pCanBeCell Then
                    If Len(lMapVal) > 2 AndAlso Not IsNumeric(lMapVal) OrElse (Not IsNumeric(Left(lMapVal, 1)) AndAlso IsNumeric(Right(lMapVal, 1))) Then
                        On Error Resume Next
                        pTo = ExcelStuffM.WS.Range(lMapVal).Text
                        Ern = Err.Number : Erd = Err.Description
                        On Error GoTo ErrorHandler
                        If Ern = 0 Then
                            bHdrFld = True : bRet = True : GoTo GoodEx
                        Else
                            pOutReason = "Err copy cell " & lMapVal : iColNo = iColNo : GoTo GoodEx
                        End If

                    End If
                End If
                iOutCol = ExcelStuffM.Col2Int(lMapVal) : bHdrFld = True
            End If
outOfBounds:
            On Error Resume Next : iColNo = 0 : If Not lflds Is Nothing Then iColNo = UBound(lflds)
            Ern = Err.Number : Erd = Err.Description : On Error GoTo ErrorHandler
            ' Only columns above 0 that fit in the row, after adding pOffset, are read.
            If iOutCol > 0 AndAlso Ern = 0 AndAlso iColNo > 0 Then
                If iOutCol + pOffset <= UBound(lflds) Then
                    pTo = lflds(iOutCol + pOffset)
                End If
            Else
                pOutReason = "Col > bounds " & iOutCol + pOffset & "/" & UBound(lflds) & " Col=" & iOutCol & " offset=" & pOffset
            End If
        End If
        If sLookFor <> "" Then
            lVal = ParseInput(lMapVal, sLookFor, , , , , , , pOutReason)
            If lVal <> "" Then
                If lMapVal <> lVal Then
                    lMapVal = lVal
                End If
            End If
        End If
        bRet = True : If pUCase Then pTo = UCase(pTo)
GoodEx:
        pOutItExists = bHdrFld : pOutColNo = iOutCol : If Not pOutItExists Then iCntr = iCntr
        Return bRet
ErrorHandler:
        Ern = Err.Number : Erd = Err.Description : Msg = "Get If There Either Err=" & Ern & " " & Erd
        If MyTesting Then Stop : Resume
        Msg = "the program had an error trying to process " & vbCrLf & Msg : pOutReason = Msg
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7)
        If MyTesting Then Stop : Resume
        bRet = False : Resume GoodEx
    End Function
    ''' <summary>
    ''' Writes pDat to the place a column spec points to, following the same spec forms as
    ''' GetIfThereEither. Program-field mode writes through PutFldIfThere. Literal and bar specs
    ''' cannot be written: they mark the spec as existing and return False. "#n" and column letters
    ''' write into pFlds at the column plus pOffset, "start,length" overwrites part of field 1, and
    ''' cell specs set the worksheet cell's Value. Returns True when a write path completes.
    ''' </summary>
    Public Function PutIfThereEither(ByRef pDat As String, ByRef pColEn As Integer, Optional ByRef pUCase As Boolean = False, Optional ByRef pCBOCOL As Object = Nothing,
Optional ByRef pFlds() As String = Nothing, Optional ByRef pDoPgmF As Boolean = False, Optional ByRef pOutItExists As Boolean = False, Optional ByRef pOutSource As String = "", Optional pOffset As Integer = 0, Optional pCanBeCell As Boolean = True, Optional ByRef pOutColNo As Integer = -4, Optional ByRef pOutReason As String = "") As Boolean

        Dim lVal As String, iColNo As Integer = 0, iCntr As Integer, bRet As Boolean
        Dim lMapVal As String
        Dim bHdrFld As Boolean, lCBOCOL As Object, iOutCol As Integer = 0
        Dim i As Integer, sLookFor As String = "", lAr As String()
        On Error GoTo ErrorHandler : pOutColNo = -39 : pOutItExists = False
        ' Without pFlds, pFlds is set to the shared record Flds, so writes change Flds itself.
        If pFlds Is Nothing Then pFlds = Flds
        If pColEn < 0 Then pOutReason = "Col less 0 " & pColEn : GoTo GoodEx
        lCBOCOL = My.Forms.frmMain.cboCol : If Not IsNothing(pCBOCOL) Then lCBOCOL = pCBOCOL

        If pDoPgmF AndAlso My.Forms.frmMain.Chks(0).Checked Then
            With My.Forms.frmMain
                'ONLY USE THIS ROUTINE WHEN IT IS PGMF
                On Error Resume Next : lMapVal = Trim(UCase(Replace(Replace(.lblCboCols(pColEn).Text, " ", ""), "#", "No")))
                Ern = Err.Number : Erd = Err.Description : On Error GoTo ErrorHandler
                If Ern <> 0 Then pOutReason = "Do Pgm Err=" & Ern & " " & Erd : GoTo GoodEx
                iCntr = iCntr
                For iCntr = 0 To UBound(PgmNamesAR)
                    If PgmNamesAR(iCntr) = "" Then Continue For
                    If lMapVal = UCase(PgmNamesAR(iCntr)) Then
                        bHdrFld = True
                        pOutSource = "P"
                        Call PutFldIfThere(pDat, CShort(iCntr + pOffset)) : Exit For
                    End If
                Next : iCntr = iCntr
            End With
        Else
            If pColEn < 0 Then pOutReason = "Col < 0 " & pColEn : GoTo GoodEx
            pOutSource = "F"
            If pColEn >= lCBOCOL.count Then GoTo GoodEx
            lMapVal = lCBOCOL(pColEn).text
            If lMapVal = "" Then pOutReason = "Col blank" : GoTo GoodEx
            If lMapVal.Contains(":") AndAlso lMapVal.ToUpper().Contains("PARSE") AndAlso thisPV >= 7 Then
                bHdrFld = True
                lAr = Split(lMapVal, ":") : Dim sarCnt As Integer = UBound(lAr)
                sLookFor = lAr(1)
                lMapVal = lAr(0)
            End If
            If lMapVal.StartsWith(Chr(34)) OrElse lMapVal.StartsWith("|") Then bHdrFld = True : GoTo GoodEx
            If lMapVal.StartsWith("#") Then
                Dim lTot As Decimal
                lTot = CommonM.ValDecSymFun(Mid(lMapVal, 2), "") : iOutCol = CInt(lTot)
                ' A column past the end raises here and goes through the error handler, returning
                ' False; otherwise the bounds step below writes the same slot again.
                pFlds(iOutCol + pOffset) = pDat
                bHdrFld = True
            Else
                If lMapVal.Contains(",") Then
                    sAR = Split(lMapVal, ",") : sarCnt = UBound(sAR)
                    If sarCnt = 1 AndAlso IsNumeric(sAR(0)) AndAlso IsNumeric(sAR(1)) Then
                        Dim lTot As Decimal
                        lTot = CommonM.ValDecSymFun(sAR(0), "") : iColNo = CInt(lTot)
                        lTot = CommonM.ValDecSymFun(sAR(1), "") : Dim iLen As Integer = CInt(lTot)
                        Dim sFld As String = pFlds(1)
                        If iColNo <= Len(sFld) Then
                            ' LSet pads or cuts pDat to the slice length, so "5,3" with pDat "ab"
                            ' writes "ab " into characters 5 to 7; the Mid statement never
                            ' lengthens field 1.
                            Mid(pFlds(1), iColNo, iLen) = LSet(pDat, iLen) : bRet = True : bHdrFld = True : GoTo GoodEx
                        Else
                            GoTo outOfBounds
                        End If
                    Else
                        pOutReason = "Invalid Fixed format=" & lMapVal : GoTo GoodEx
                    End If
                End If
                If pCanBeCell Then
                    If Len(lMapVal) > 2 AndAlso Not IsNumeric(lMapVal) OrElse (Not IsNumeric(Left(lMapVal, 1)) AndAlso IsNumeric(Right(lMapVal, 1))) Then
                        ' Cell write errors are trapped and return False with "Err copy cell".
                        On Error Resume Next : ExcelStuffM.WS.Range(lMapVal).Value = pDat
                        Ern = Err.Number : Erd = Err.Description : On Error GoTo ErrorHandler
                        If Ern = 0 Then
                            bHdrFld = True : bRet = True : GoTo GoodEx
                        Else
                            pOutReason = "Err copy cell " & lMapVal : iColNo = iColNo : GoTo GoodEx
                        End If

                    End If
                End If
                iOutCol = ExcelStuffM.Col2Int(lMapVal) : bHdrFld = True
            End If
outOfBounds:
            On Error Resume Next
            i = 0 : If Not pFlds Is Nothing Then i = UBound(pFlds)
            Ern = Err.Number : Erd = Err.Description : On Error GoTo ErrorHandler
            ' Column 0 is not written and gets a bounds reason; a column past the end is skipped
            ' without a reason.
            If iOutCol > 0 AndAlso Ern = 0 AndAlso i > 0 Then
                If iOutCol + pOffset <= UBound(pFlds) Then
                    pFlds(iOutCol + pOffset) = pDat
                End If
            Else
                pOutReason = "Col > bounds " & iOutCol + pOffset & "/" & UBound(pFlds) & " Col=" & iOutCol & " offset=" & pOffset
            End If
        End If
        If sLookFor <> "" Then
            lVal = ParseInput(lMapVal, sLookFor, , , , , , , pOutReason)
            If lVal <> "" Then
                If lMapVal <> lVal Then
                    lMapVal = lVal
                End If
            End If
        End If
        bRet = True
GoodEx:
        pOutItExists = bHdrFld : pOutColNo = iOutCol : If Not pOutItExists Then iCntr = iCntr
        Return bRet
ErrorHandler:
        Ern = Err.Number : Erd = Err.Description : Msg = "Get If There Either Err=" & Ern & " " & Erd
        If MyTesting Then Stop : Resume
        Msg = "the program had an error trying to process " & vbCrLf & Msg : pOutReason = Msg
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7)
        If MyTesting Then Stop : Resume
        bRet = False : Resume GoodEx
    End Function
    ''' <summary>
    ''' Reads by combo slot: pNdx is treated as a column of the main form's cboCol and resolved by
    ''' GetIfThereEither against the shared record Flds, not through TheNdxAR.
    ''' </summary>
    Public Function GetFldIfThere(ByRef pTo As String, ByRef pNdx As Short, Optional ByRef pUCase As Boolean = False, Optional ByRef pOffSet As Short = 0) As Boolean
        Return GetIfThereEither(pTo, pNdx, pUCase, aTransImporterM.FormMain.cboCol, Flds, False, , , pOffSet)
    End Function
    ''' <summary>
    ''' Reads a field through an index array: pFlds(pNdxAR(pNdx) + pOffSet), trimmed and optionally
    ''' upper-cased. For example, with pNdxAR(58) = 4 and pOffSet 1 it returns Trim(pFlds(5)). It
    ''' returns False with pTo "" when pNdx is past the index array, the slot is negative (not
    ''' mapped), pFlds is not an array, or the column plus offset is past the row.
    ''' </summary>
    Public Function GetIfThere(ByRef pTo As String, ByRef pNdxAR() As Short, ByRef pNdx As Short, ByRef pFlds() As String, Optional ByRef pUCase As Boolean = False, Optional ByRef pOffSet As Short = 0) As Boolean
        On Error Resume Next : pTo = ""
        On Error GoTo ErrorHandler
        ' Exit Function leaves the default False.
        If pNdx > UBound(pNdxAR) Then
            Exit Function
        End If
        If pNdxAR(pNdx) < 0 Then GoTo skip
        If Not IsArray(pFlds) Then GoTo skip
        If pNdxAR(pNdx) > UBound(pFlds) Then Exit Function
        On Error Resume Next  'Ignore cells that are not in row
        Dim lCnt As Short
        If UBound(pFlds) = 1 Then
            lCnt = lCnt
        End If
        Ern = Err.Number : Erd = Err.Description
        On Error GoTo ErrorHandler
        If Ern <> 0 Then
            GoTo skip
        End If
        ' The offset is included in the bound check, so a mapped column that fits can still be
        ' skipped once pOffSet is added.
        If pNdxAR(pNdx) + pOffSet > UBound(pFlds) Then GoTo skip
        If pUCase Then
            pTo = UCase(Trim(pFlds(pOffSet + pNdxAR(pNdx))))
        Else
            pTo = Trim(pFlds(pOffSet + pNdxAR(pNdx)))
        End If
        GetIfThere = True
skip:
        Exit Function
' Errors are reported with the approximate record count, and the function returns False.
ErrorHandler:
        Ern = Err.Number : Erd = Err.Description : Msg = "Get If There err=" & Ern & " " & Erd & ", apx rec#=" & InCntWorkingOn
        If MyTesting Then Stop : Resume
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & InCntWorkingOn & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7)
        Resume skip
    End Function
	''' <summary>
	''' Writes into the shared record Flds through TheNdxAR. Unlike GetFldIfThere it does not go
	''' through a combo spec, so pNdx here is a program-name index.
	''' </summary>
	Public Function PutFldIfThere(ByRef pFrom As String, ByRef pNdx As Short, Optional ByRef pOffSet As Short = 0) As Boolean
		PutFldIfThere = PutIfThere(pFrom, TheNdxAR, pNdx, Flds, pOffSet)
	End Function
	Public Function PutIfThere(ByRef pFrom As String, ByRef pNdxAR() As Short, ByRef pNdx As Short, ByRef pFlds() As String, Optional ByRef pOffSet As Short = 0) As Boolean 'ndx is AR ndx for flds/frm, -1000 is not found
		' pNdx must lie within pNdxAR: this test runs before the handler is set, so an index past
		' the end raises to the caller. A negative slot returns False with nothing written.
		If pNdxAR(pNdx) < 0 Then Exit Function
        On Error GoTo ErrorHandler
        If pNdxAR(pNdx) > UBound(pFlds) Then Exit Function
        ' The offset is added to the mapped column when writing.
        pFlds(pOffSet + pNdxAR(pNdx)) = pFrom
        Return True
ErrorHandler:
        Ern = Err.Number : Erd = Err.Description : Msg = "Put If There Err=" & Ern & " " & Erd
        If MyTesting Then Stop : Exit Function : Resume
		DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7)
	End Function
	''' <summary>
	''' Returns the column-C option text for program-name index pNdx. It returns "" when options are
	''' off (one-element OthOptsAR), when the index is past the end, or when the bound check itself
	''' fails, as it would for an unallocated array.
	''' </summary>
	Public Function GetOptIfThere(ByRef pNdx) As String
		On Error Resume Next : If UBound(OthOptsAR) < 1 Or pNdx > UBound(OthOptsAR) Then Return ""
		Ern = Err.Number : Erd = Err.Description : If Ern <> 0 Then Return ""
		GetOptIfThere = OthOptsAR(pNdx)
	End Function
    ''' <summary>
    ''' Splits one mapped value into several program fields according to its column-C option. The
    ''' value comes from GetFldIfThere(pNdx), and the option comes from GetOptIfThere(pNdx),
    ''' upper-cased. Only options starting with "P(" act: the text between "P(" and the first ")" is
    ''' the separator, and after skipping ")" and one more character, the rest lists target names
    ''' separated by commas. For option "P(-)=CITY,STATE" and value "Austin-TX", "Austin" goes to
    ''' City and "TX" to State through PutFldIfThere.
    ''' </summary>
    Public Function DoParseMapOptsData(ByRef pNdx As Short, Optional ByRef pReportErr As Boolean = True) As Boolean
        Dim lVal As String, lMapVal As String
        Dim iColNo As Integer = 0, iCntr As Integer = 0
        On Error GoTo ErrorHandler
        ' GetFldIfThere treats pNdx as a combo slot here; an empty value returns True with nothing
        ' written.
        GetFldIfThere(lMapVal, pNdx) : If Left(lMapVal, 5) = "Quote" Then iCntr = iCntr
        If lMapVal <> "" Then
            lVal = GetOptIfThere(pNdx) : lVal = UCase(lVal)
            Dim lReplace As String = ""
            If lVal <> "" Then
                fnDebug("Do Parse Map Opts Data, entered with opts=" & lVal & " data=" & lMapVal)
                If Left(lVal, 2) = "P(" Then
                    ' A missing ")" makes the Mid length negative and raises, so the handler
                    ' reports it and the function returns False.
                    iColNo = InStr(lVal, ")") : lReplace = Mid(lVal, 3, iColNo - 3)
                    ' The separator comes from the upper-cased option while the value keeps its
                    ' case, so a letter separator only splits on its upper-case form.
                    Dim lStr As String = Mid(lVal, iColNo + 2) : Dim lAr As String() = Split(lStr, ",") : Dim lCol As String, sAr() As String = Split(lMapVal, lReplace), lNdx As Short = UBound(sAr)
                    For iCntr = 0 To UBound(lAr)
                        ' When there are more names than pieces, lCol keeps the last piece, so the
                        ' extra names receive it again; pieces beyond the last name are dropped.
                        If iCntr <= UBound(sAr) Then lCol = sAr(iCntr)
                        ' An empty name skips its piece, so "P(-)=CITY,,ZIP" ignores the second
                        ' piece.
                        If lAr(iCntr) <> "" Then
                            ' An unknown name stops processing with False; pieces already written
                            ' stay written.
                            iColNo = GetPgmNdxFromNm(lAr(iCntr)) : If iColNo < 0 Then
                                Msg = "Field " & lAr(iCntr) & " in not in the map"
                                If pReportErr Then DoErrorsNoReturn(Msg, "ERROR" & vbTab & InCntWorkingOn & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7)
                                Exit Function
                            End If
                            ' Each piece is trimmed before it is written into Flds through
                            ' TheNdxAR.
                            PutFldIfThere(Trim(lCol), iColNo)
                        End If
                    Next
                End If
            End If
        End If
        Return True
ErrorHandler:
        Ern = Err.Number : Erd = Err.Description : Msg = "Do Parse Map Options  Err=" & Ern & " " & Erd
        If MyTesting Then Stop : Resume
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7)
    End Function
	Private Function GetKWFrom(ByRef pName, ByRef pAR) As Object
		On Error GoTo ErrorHandler
		Exit Function
ErrorHandler:
		Ern = Err.Number : Erd = Err.Description : Msg = "Get KW From Err=" & Ern & " " & Erd
		If MyTesting Then Stop : Resume
		DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7)
	End Function

End Module
