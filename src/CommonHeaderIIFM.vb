''' <summary>
''' Maps the column headings of IIF header records to fixed field slots, so later data records can
''' be read by field rather than by position. CommonHeaderHouseKeeperIIF must run first: it numbers
''' every f-field from 0 upward, sizes the shared arrays and fills IIFNamesAR with the upper-case
''' heading name for each slot. When a header record arrives, DoCommonHdr upper-cases CommonM.Flds.
''' It then has FillNameNdxAR write into sNdxAR the column number of each recognised heading. That
''' map is filed in HdrsAR under the record type, with the type's first character dropped. For a
''' data record, GetDynaNdxAR looks the type up again and makes the saved map current in sNdxAR and
''' xNdxAR, and also in tNdxAR for TRNS records.
''' </summary>
Module CommonHeaderIIFM
    ''' <summary>
    ''' Saved column maps, one per header type, at the same positions as the names in HdrNamesAR;
    ''' each element holds a reference to a Short array.
    ''' </summary>
    Public HdrsAR() As Object
    Public HdrNamesAR() As String
    ''' <summary>
    ''' Number of header types registered so far; HdrsAR and HdrNamesAR use positions 0 to HdrNdx -
    ''' 1.
    ''' </summary>
    Public HdrNdx As Short
    ''' <summary>
    ''' Highest slot number passed to AddName; FillNameNdxAR scans IIFNamesAR from 0 up to this
    ''' value.
    ''' </summary>
    Public NameNdx As Short

    ''' <summary>
    ''' Slot numbers for the bill-to and ship-to address parts, numbered along with the other
    ''' f-fields in CommonHeaderHouseKeeperIIF.
    ''' </summary>
    Public fbPostalCode, fbCity, fbState, fbCountry As Short
    Public fsPostalCode, fsCity, fsState, fsCountry As Short

    ''' <summary>
    ''' Current column map: the element at a slot number holds the column of CommonM.Flds carrying
    ''' that field, or -1 after AddNames and -7 after Resetflds when no heading matched.
    ''' </summary>
    Public sNdxAR() As Short
    ''' <summary>
    ''' Upper-case heading name for each slot number, filled by AddName; slots with no name stay
    ''' empty and are skipped by FillNameNdxAR.
    ''' </summary>
    Public IIFNamesAR() As String

    ''' <summary>
    ''' Column map captured for TRNS records by GetDynaNdxAR.
    ''' </summary>
    Public tNdxAR() As Short
    Public TrnsFlds() As String
    ''' <summary>
    ''' Column map of the header type most recently matched or registered.
    ''' </summary>
    Public xNdxAR() As Short
    ''' <summary>
    ''' Position in HdrsAR of the current header type; set to -11 by housekeeping and to -83 at the
    ''' start of DoCommonHdr, before a lookup succeeds.
    ''' </summary>
    Public thisHdrNdx As Short

    ''' <summary>
    ''' Slot numbers used as indexes into sNdxAR and IIFNamesAR; they hold nothing useful until
    ''' CommonHeaderHouseKeeperIIF numbers them.
    ''' </summary>
    Public fLName, fFName, fMName, fASSETDESC, fACCUMDEPR, fACCNT, fASSETACCNT, fASSETNUM, fBADDR4, fBADDR2, fBADDR1 As Short
    Public fBADDR3, fBADDR5, fCOSTBASIS, fCONT2, fCOMPANYNAME, fCOGSACCNT, fCONT1, fCOST, fCTYPE, fCUSTFLD15, fCUSTFLD13 As Short
    Public fCUSTFLD11, fCUSTFLD1, fCUSTFLD10, fCUSTFLD12, fCUSTFLD14, fCUSTFLD2, fCUSTFLD8, fFIRSTNAME As Short
    Public fCUSTFLD6, fCUSTFLD4, fCUSTFLD3, fCUSTFLD5, fCUSTFLD7, fCUSTFLD9, fDELCOUNT, fDEP_TYPE, fDESC, fEXTRA As Short
    Public fFAXNUM, fEMAIL As Short
    Public fHIDDEN, fJOBSTATUS, fJOBPROJEND, fJOBDESC, fISNEW, fINVITEMTYPE, fISPASSEDTHRU, fJOBEND, fJOBSTART, fJOBTYPE As Short
    Public fNOTEPAD, fNAME, fLOCATION, fLASTNAME, fLIMIT, fMIDINIT, fNOTE, fNOTES, fPRICELEVEL, fPREFVEND As Short
    Public fPHONE2, fPAYMETH, fPHONE1, fPONum, fPRICE, fPURCHASEDATE, fREP, fREFNUM, fQNTY, fPURCHASEDESC, fQNTYVAL As Short
    Public fREORDERPOINT, fRESALENUM, fSADDR4, fSADDR2, fSADDR1, fSADDR3, fSADDR5, fSALESTAXCODE, fSALEDATE, fSALEEXPENSE, fSALUTATION As Short
    Public fTIMESTAMP, fTAXVEND, fTAXDIST, fSERIALNUM, fTAXABLE, fTAXITEM, fTERMS, fUNRECBASIS, fOther3, fOther1, fCLEAR, fDATE As Short
    Public fVENDOR, fUSEID, fWARRANTY, fDOCNUM, fOther, fOther2, fEndNum, fMEMO, fTRNSTYPE, fAMOUNT, fTOPRINT, fADDR4, fADDR2, fADDR1 As Short
    Public fADDR3, fADDR5, fDUEDATE, fPAID, fInvItem, fINVMEMO, fFOB, fSHIPVIA, fSHIPDATE, fINVTITLE, fNAMEISTAXABLE, fREIMEXP As Short
    Public fFunction, fPTInput, fClass, fSCD, fOBAmount, fACCNTTYPE, fACCNUM, fBANKNUM, fTemplate, fCLosed, fNewName As Short
    Public fValue, fTRNSID, f1099, fVType, fWKPAPERREF, fPrintAS, fTaxID, fDepType, fSPLid, fOBDate As Short
    Public fCCPostalCode, fCCName, fCC, fCCDATE, fCCAddr, fCCCompanyName As Short
    Public fCheckNum, fMarkUP, fLABEL, fINDEX, fINUSE, fCUSTOMER, fEMPLOYEE, fUseCurrency, fREIMBEXP, fVALADJ As Short
    Public fServiceDate, fNameCurrency, fTaxCode, fUseTax As Short
    Public fListID, fMPN As Short


    ''' <summary>
    ''' Resets the shared arrays, numbers every field slot and registers the heading names; it must
    ''' run before DoCommonHdr, FillNameNdxAR or GetDynaNdxAR rely on the slots.
    ''' </summary>
    Public Sub CommonHeaderHouseKeeperIIF()
        On Error GoTo ErrHandlerIIF

        ' 200 leaves room for every slot, the last of which (fMPN) is numbered 172.
        ReDim sNdxAR(200)
        ReDim tNdxAR(200)
        ReDim IIFNamesAR(200)
        HdrNdx = 0
        ' Starts the header tables empty, with room for eleven types; DoCommonHdr grows them ten
        ' at a time.
        ReDim HdrsAR(HdrNdx + 10)
        ReDim HdrNamesAR(HdrNdx + 10)
        thisHdrNdx = -11

        ' Each slot gets the next number in the order of the lines below, so fACCNT is 0, fBADDR1
        ' is 5, fEndNum is 162 and fMPN is 172; inserting a line renumbers every slot after it.
        Dim i As Integer = 0
        fACCNT = i : i += 1
        fACCUMDEPR = i : i += 1
        fASSETACCNT = i : i += 1
        fASSETDESC = i : i += 1
        fASSETNUM = i : i += 1
        fBADDR1 = i : i += 1
        fBADDR2 = i : i += 1
        fBADDR3 = i : i += 1
        fBADDR4 = i : i += 1
        fBADDR5 = i : i += 1
        fbCity = i : i += 1
        fbState = i : i += 1
        fbPostalCode = i : i += 1
        fbCountry = i : i += 1
        fsCity = i : i += 1
        fsState = i : i += 1
        fsPostalCode = i : i += 1
        fsCountry = i : i += 1
        fCOGSACCNT = i : i += 1
        fCOMPANYNAME = i : i += 1
        fCONT1 = i : i += 1
        fCONT2 = i : i += 1
        fCOST = i : i += 1
        fCOSTBASIS = i : i += 1
        fCTYPE = i : i += 1
        fCUSTFLD1 = i : i += 1
        fCUSTFLD2 = i : i += 1
        fCUSTFLD3 = i : i += 1
        fCUSTFLD4 = i : i += 1
        fCUSTFLD5 = i : i += 1
        fCUSTFLD6 = i : i += 1
        fCUSTFLD7 = i : i += 1
        fCUSTFLD8 = i : i += 1
        fCUSTFLD9 = i : i += 1
        fCUSTFLD10 = i : i += 1
        fCUSTFLD11 = i : i += 1
        fCUSTFLD12 = i : i += 1
        fCUSTFLD13 = i : i += 1
        fCUSTFLD14 = i : i += 1
        fCUSTFLD15 = i : i += 1
        fDELCOUNT = i : i += 1
        fDEP_TYPE = i : i += 1
        fDESC = i : i += 1
        fEMAIL = i : i += 1
        fEXTRA = i : i += 1
        fFAXNUM = i : i += 1
        fFIRSTNAME = i : i += 1
        fHIDDEN = i : i += 1
        fINVITEMTYPE = i : i += 1
        fISNEW = i : i += 1
        fISPASSEDTHRU = i : i += 1
        fJOBDESC = i : i += 1
        fJOBEND = i : i += 1
        fJOBPROJEND = i : i += 1
        fJOBSTART = i : i += 1
        fJOBSTATUS = i : i += 1
        fJOBTYPE = i : i += 1
        fLASTNAME = i : i += 1
        fLIMIT = i : i += 1
        fLOCATION = i : i += 1
        fMIDINIT = i : i += 1
        fNAME = i : i += 1
        fFName = i : i += 1
        fLName = i : i += 1
        fMName = i : i += 1
        fNOTE = i : i += 1
        fNOTEPAD = i : i += 1
        fNOTES = i : i += 1
        fPAYMETH = i : i += 1
        fPHONE1 = i : i += 1
        fPHONE2 = i : i += 1
        fPONum = i : i += 1
        fPREFVEND = i : i += 1
        fPRICE = i : i += 1
        fPRICELEVEL = i : i += 1
        fPURCHASEDATE = i : i += 1
        fPURCHASEDESC = i : i += 1
        fQNTY = i : i += 1
        fQNTYVAL = i : i += 1
        fREFNUM = i : i += 1
        fREORDERPOINT = i : i += 1
        fREP = i : i += 1
        fRESALENUM = i : i += 1
        fSADDR1 = i : i += 1
        fSADDR2 = i : i += 1
        fSADDR3 = i : i += 1
        fSADDR4 = i : i += 1
        fSADDR5 = i : i += 1
        fSALEDATE = i : i += 1
        fSALEEXPENSE = i : i += 1
        fSALESTAXCODE = i : i += 1
        fSALUTATION = i : i += 1
        fSERIALNUM = i : i += 1
        fTAXABLE = i : i += 1
        fTAXDIST = i : i += 1
        fTAXITEM = i : i += 1
        fTAXVEND = i : i += 1
        fTERMS = i : i += 1
        fTIMESTAMP = i : i += 1
        fUNRECBASIS = i : i += 1
        fUSEID = i : i += 1
        fVENDOR = i : i += 1
        fWARRANTY = i : i += 1
        fDATE = i : i += 1
        fTRNSTYPE = i : i += 1
        fAMOUNT = i : i += 1
        fCLEAR = i : i += 1
        fOther = i : i += 1
        fOther1 = i : i += 1
        fOther2 = i : i += 1
        fOther3 = i : i += 1
        fDOCNUM = i : i += 1
        fMEMO = i : i += 1
        fTOPRINT = i : i += 1
        fADDR1 = i : i += 1
        fADDR2 = i : i += 1
        fADDR3 = i : i += 1
        fADDR4 = i : i += 1
        fADDR5 = i : i += 1
        fDUEDATE = i : i += 1
        fPAID = i : i += 1
        fSHIPVIA = i : i += 1
        fSHIPDATE = i : i += 1
        fFOB = i : i += 1
        fINVTITLE = i : i += 1
        fINVMEMO = i : i += 1
        fNAMEISTAXABLE = i : i += 1
        fInvItem = i : i += 1
        fREIMEXP = i : i += 1
        fACCNTTYPE = i : i += 1
        fOBAmount = i : i += 1
        fACCNUM = i : i += 1
        fSCD = i : i += 1
        fBANKNUM = i : i += 1
        fClass = i : i += 1
        fTemplate = i : i += 1
        fCLosed = i : i += 1
        fPTInput = i : i += 1
        fWKPAPERREF = i : i += 1
        fPrintAS = i : i += 1
        fVType = i : i += 1
        fTaxID = i : i += 1
        f1099 = i : i += 1
        fDepType = i : i += 1
        fTRNSID = i : i += 1
        fSPLid = i : i += 1
        fValue = i : i += 1
        fFunction = i : i += 1
        fNewName = i : i += 1
        fINDEX = i : i += 1
        fLABEL = i : i += 1
        fINUSE = i : i += 1
        fCUSTOMER = i : i += 1
        fEMPLOYEE = i : i += 1
        fVALADJ = i : i += 1
        fREIMBEXP = i : i += 1
        fServiceDate = i : i += 1
        fUseCurrency = i : i += 1
        fNameCurrency = i : i += 1
        fUseTax = i : i += 1
        fTaxCode = i : i += 1
        fOBDate = i : i += 1
        fEndNum = i : i += 1
        fCC = i : i += 1
        fCCDATE = i : i += 1
        fCCName = i : i += 1
        fCCAddr = i : i += 1
        fCCPostalCode = i : i += 1
        fCCCompanyName = i : i += 1
        fCheckNum = i : i += 1
        fMarkUP = i : i += 1
        fListID = i : i += 1
        fMPN = i : i += 1

        ' Sized from fEndNum, so CommonM.Flds and TrnsFlds get an upper bound of 162 + 4 = 166.
        ReDim CommonM.Flds(fEndNum + 4)
        ReDim TrnsFlds(fEndNum + 4)
        Dim ValuesAR(fEndNum + 4)

        ' Must follow the numbering above, since AddName stores each name at the slot value it
        ' receives.
        AddNames()
        Exit Sub
' Records the error in CommonM; under MyTesting, execution stops in the debugger and Resume
' retries the failing line.
ErrHandlerIIF:
        CommonM.Ern = Err.Number
        CommonM.Erd = Err.Description
        CommonM.Msg = "Common Header House Keeper IIF Err=" & CStr(CommonM.Ern) & " " & CommonM.Erd
        If CommonM.MyTesting Then Stop : Resume
    End Sub

    ''' <summary>
    ''' Marks every slot as unmatched, then stores each heading name at its slot in IIFNamesAR. The
    ''' names are listed in a different order from the numbering; only the slot value decides where
    ''' each one goes.
    ''' </summary>
    Private Sub AddNames()
        On Error GoTo ErrHandlerAddNames
        Dim i As Integer

        ' -1 marks a slot whose field has no column in the current header.
        For i = 0 To UBound(sNdxAR)
            sNdxAR(i) = CInt(-1)
        Next

        AddName("ACCNT", fACCNT)
        AddName("ACCUMDEPR", fACCUMDEPR)
        AddName("ASSETACCNT", fASSETACCNT)
        AddName("ASSETDESC", fASSETDESC)
        AddName("ASSETNUM", fASSETNUM)
        AddName("BADDR1", fBADDR1)
        AddName("BADDR2", fBADDR2)
        AddName("BADDR3", fBADDR3)
        AddName("BADDR4", fBADDR4)
        AddName("BADDR5", fBADDR5)
        AddName("BCITY", fbCity)
        AddName("BSTATE", fbState)
        AddName("BPOSTALCODE", fbPostalCode)
        AddName("BCOUNTRY", fbCountry)
        AddName("SCITY", fsCity)
        AddName("SSTATE", fsState)
        AddName("SPOSTALCODE", fsPostalCode)
        AddName("SCOUNTRY", fsCountry)
        AddName("COGSACCNT", fCOGSACCNT)
        AddName("COMPANYNAME", fCOMPANYNAME)
        AddName("CONT1", fCONT1)
        AddName("CONT2", fCONT2)
        AddName("COST", fCOST)
        AddName("COSTBASIS", fCOSTBASIS)
        AddName("CTYPE", fCTYPE)
        AddName("CUSTFLD1", fCUSTFLD1)
        AddName("CUSTFLD10", fCUSTFLD10)
        AddName("CUSTFLD11", fCUSTFLD11)
        AddName("CUSTFLD12", fCUSTFLD12)
        AddName("CUSTFLD13", fCUSTFLD13)
        AddName("CUSTFLD14", fCUSTFLD14)
        AddName("CUSTFLD15", fCUSTFLD15)
        AddName("CUSTFLD2", fCUSTFLD2)
        AddName("CUSTFLD3", fCUSTFLD3)
        AddName("CUSTFLD4", fCUSTFLD4)
        AddName("CUSTFLD5", fCUSTFLD5)
        AddName("CUSTFLD6", fCUSTFLD6)
        AddName("CUSTFLD7", fCUSTFLD7)
        AddName("CUSTFLD8", fCUSTFLD8)
        AddName("CUSTFLD9", fCUSTFLD9)
        AddName("DELCOUNT", fDELCOUNT)
        AddName("DEP_TYPE", fDEP_TYPE)
        AddName("DESC", fDESC)
        AddName("EMAIL", fEMAIL)
        AddName("EXTRA", fEXTRA)
        AddName("FAXNUM", fFAXNUM)
        AddName("FIRSTNAME", fFIRSTNAME)
        AddName("HIDDEN", fHIDDEN)
        AddName("INVITEMTYPE", fINVITEMTYPE)
        AddName("ISNEW", fISNEW)
        AddName("ISPASSEDTHRU", fISPASSEDTHRU)
        AddName("JOBDESC", fJOBDESC)
        AddName("JOBEND", fJOBEND)
        AddName("JOBPROJEND", fJOBPROJEND)
        AddName("JOBSTART", fJOBSTART)
        AddName("JOBSTATUS", fJOBSTATUS)
        AddName("JOBTYPE", fJOBTYPE)
        AddName("LASTNAME", fLASTNAME)
        AddName("LIMIT", fLIMIT)
        AddName("LOCATION", fLOCATION)
        AddName("MIDINIT", fMIDINIT)
        AddName("NAME", fNAME)
        AddName("FNAME", fFName)
        AddName("LNAME", fLName)
        AddName("MNAME", fMName)
        AddName("NOTE", fNOTE)
        AddName("NOTEPAD", fNOTEPAD)
        AddName("NOTES", fNOTES)
        AddName("PAYMETH", fPAYMETH)
        AddName("PHONE1", fPHONE1)
        AddName("PHONE2", fPHONE2)
        AddName("PONUM", fPONum)
        AddName("PREFVEND", fPREFVEND)
        AddName("PRICE", fPRICE)
        AddName("PRICELEVEL", fPRICELEVEL)
        AddName("PURCHASEDATE", fPURCHASEDATE)
        AddName("PURCHASEDESC", fPURCHASEDESC)
        AddName("QNTY", fQNTY)
        AddName("QNTYVAL", fQNTYVAL)
        AddName("REFNUM", fREFNUM)
        AddName("REORDERPOINT", fREORDERPOINT)
        AddName("REP", fREP)
        AddName("RESALENUM", fRESALENUM)
        AddName("SADDR1", fSADDR1)
        AddName("SADDR2", fSADDR2)
        AddName("SADDR3", fSADDR3)
        AddName("SADDR4", fSADDR4)
        AddName("SADDR5", fSADDR5)
        AddName("SALEDATE", fSALEDATE)
        AddName("SALEEXPENSE", fSALEEXPENSE)
        AddName("SALESTAXCODE", fSALESTAXCODE)
        AddName("SALUTATION", fSALUTATION)
        AddName("SERIALNUM", fSERIALNUM)
        AddName("TAXABLE", fTAXABLE)
        AddName("TAXDIST", fTAXDIST)
        AddName("TAXITEM", fTAXITEM)
        AddName("TAXVEND", fTAXVEND)
        AddName("TERMS", fTERMS)
        AddName("TIMESTAMP", fTIMESTAMP)
        AddName("UNRECBASIS", fUNRECBASIS)
        AddName("USEID", fUSEID)
        AddName("VENDOR", fVENDOR)
        AddName("WARRANTY", fWARRANTY)
        AddName("DATE", fDATE)
        AddName("TRNSTYPE", fTRNSTYPE)
        AddName("DOCNUM", fDOCNUM)
        AddName("AMOUNT", fAMOUNT)
        AddName("CLEAR", fCLEAR)
        AddName("OTHER", fOther)
        AddName("OTHER1", fOther1)
        AddName("OTHER2", fOther2)
        AddName("OTHER3", fOther3)
        AddName("MEMO", fMEMO)
        AddName("TOPRINT", fTOPRINT)
        AddName("ADDR1", fADDR1)
        AddName("ADDR2", fADDR2)
        AddName("ADDR3", fADDR3)
        AddName("ADDR4", fADDR4)
        AddName("ADDR5", fADDR5)
        AddName("DUEDATE", fDUEDATE)
        AddName("PAID", fPAID)
        AddName("SHIPVIA", fSHIPVIA)
        AddName("SHIPDATE", fSHIPDATE)
        AddName("FOB", fFOB)
        AddName("INVTITLE", fINVTITLE)
        AddName("INVMEMO", fINVMEMO)
        AddName("NAMEISTAXABLE", fNAMEISTAXABLE)
        AddName("INVITEM", fInvItem)
        AddName("REIMEXP", fREIMEXP)
        AddName("ACCNTTYPE", fACCNTTYPE)
        AddName("OBAMOUNT", fOBAmount)
        AddName("ACCNUM", fACCNUM)
        AddName("SCD", fSCD)
        AddName("BANKNUM", fBANKNUM)
        AddName("CLASS", fClass)
        AddName("TEMPLATE", fTemplate)
        AddName("CLOSED", fCLosed)
        AddName("WKPAPERREF", fWKPAPERREF)
        ' Mixed-case names are upper-cased by AddName, so "PrintAS" matches a heading written
        ' "PRINTAS".
        AddName("PrintAS", fPrintAS)
        AddName("VType", fVType)
        AddName("TaxID", fTaxID)
        AddName("1099", f1099)
        AddName("DepType", fDepType)
        AddName("TRNSID", fTRNSID)
        AddName("SPLID", fSPLid)
        AddName("VALUE", fValue)
        AddName("Function", fFunction)
        AddName("NewName", fNewName)
        AddName("INDEX", fINDEX)
        AddName("LABEL", fLABEL)
        AddName("INUSE", fINUSE)
        AddName("CUSTOMER", fCUSTOMER)
        AddName("EMPLOYEE", fEMPLOYEE)
        AddName("VALADJ", fVALADJ)
        AddName("REIMBEXP", fREIMBEXP)
        AddName("ServiceDate", fServiceDate)
        AddName("UseCurrency", fUseCurrency)
        AddName("NameCurrency", fNameCurrency)
        AddName("UseTax", fUseTax)
        AddName("TaxCode", fTaxCode)
        AddName("OBDate", fOBDate)
        AddName("CC", fCC)
        AddName("CCDATE", fCCDATE)
        AddName("CCName", fCCName)
        AddName("CCAddr", fCCAddr)
        AddName("CCPostalCode", fCCPostalCode)
        AddName("CCCompanyName", fCCCompanyName)
        AddName("CheckNum", fCheckNum)
        AddName("MarkUp", fMarkUP)
        AddName("ListID", fListID)
        AddName("MPN", fMPN)
        ' PTINPUT is recognised only when CommonM.MyTesting is set; otherwise slot fPTInput (137)
        ' keeps an empty name and such a column is reported as unknown.
        If CommonM.MyTesting Then
            AddName("PTINPUT", fPTInput)
        End If
        Exit Sub
ErrHandlerAddNames:
        CommonM.Ern = Err.Number
        CommonM.Erd = Err.Description
        CommonM.Msg = "Add Names IIF Err=" & CStr(CommonM.Ern) & " " & CommonM.Erd
        If CommonM.MyTesting Then Stop : Resume
    End Sub

    ''' <summary>
    ''' Stores the upper-cased name at slot n and raises NameNdx to n when n is larger, so NameNdx
    ''' ends as the highest registered slot (172 after AddNames).
    ''' </summary>
    Private Sub AddName(ByRef Nm As Object, ByRef n As Object)

        IIFNamesAR(n) = UCase(Nm)
        If n >= NameNdx Then NameNdx = n
    End Sub

    ''' <summary>
    ''' Finds the saved header type named by CommonM.Flds(0) and makes its column map current. If no
    ''' type matches, sNdxAR, xNdxAR and thisHdrNdx keep their earlier values. Returns True, or
    ''' Nothing when an error is caught.
    ''' </summary>
    Public Function GetDynaNdxAR() As Object
        On Error GoTo ErrHandlerGetDynaNdxAR 'Changed to ar ndx Mar 22, 2010

        Dim HdrNdxI As Int16
        For HdrNdxI = 0 To HdrNdx - 1
            ' Data records carry the bare type, e.g. "TRNS", and DoCommonHdr stored "!TRNS" as
            ' "TRNS", so the two compare equal.
            If HdrNamesAR(HdrNdxI) = UCase(CommonM.Flds(0)) Then
                ' Array assignment shares the stored array rather than copying it, so later writes
                ' through sNdxAR also change the map held in HdrsAR.
                sNdxAR = HdrsAR(HdrNdxI)
                thisHdrNdx = HdrNdxI
                xNdxAR = sNdxAR
                Exit For
            End If
        Next

        ' TRNS records also keep the map in tNdxAR; if no TRNS header was registered, tNdxAR gets
        ' whatever xNdxAR already held.
        If UCase(CommonM.Flds(0)) = "TRNS" Then
            tNdxAR = xNdxAR
        End If

        GetDynaNdxAR = True
CleanUpGetDynaNdxAR:
        Exit Function
ErrHandlerGetDynaNdxAR:
        CommonM.Ern = Err.Number
        CommonM.Erd = Err.Description
        CommonM.Msg = "Get Dyna Ndx AR Err=" & CStr(CommonM.Ern) & " " & CommonM.Erd
        If CommonM.MyTesting Then Stop : Resume
        GoTo CleanUpGetDynaNdxAR
    End Function

    ''' <summary>
    ''' Handles a header record held in CommonM.Flds. Returns False for a "!HDR" record, when
    ''' FillNameNdxAR fails, or after a caught error, since the handler logs and then runs off the
    ''' end. Returns True otherwise, including for a record with an empty or missing column 1, which
    ''' is left unregistered.
    ''' </summary>
    Public Function DoCommonHdr() As Boolean
        Dim HdrNameCh As String
        Dim HdrNdxI As Integer
        On Error GoTo ErrHandlerDoCommonHdr

        ' -83 marks that no header type has been matched yet for this record.
        thisHdrNdx = -83

        ' This check runs before upper-casing, so only the exact text "!HDR" is turned away here.
        If CommonM.Flds(0) = "!HDR" Then
            Return False
        End If

        ' Upper-cases columns 0 through iFlds in place; the later lookups compare against these
        ' upper-case values.
        For HdrNdxI = 0 To CommonM.iFlds
            CommonM.Flds(HdrNdxI) = UCase(CommonM.Flds(HdrNdxI))
        Next

        ' A header needs a heading in column 1; otherwise nothing is mapped or registered.
        If CommonM.iFlds > 0 Then
            If Len(CommonM.Flds(1)) > 0 Then
                'Here HdrNames are the unique column headings
                If Not FillNameNdxAR() Then
                    Return False
                End If

                ' Drops the first character, so "!TRNS" is stored as "TRNS", the form that data
                ' records carry in column 0.
                HdrNameCh = UCase(Mid(CommonM.Flds(0), 2))
                For HdrNdxI = 0 To HdrNdx - 1
                    If HdrNameCh = HdrNamesAR(HdrNdxI) Then
                        GoTo HdrFound
                    End If
                Next

                ' When the loop finds no match it leaves HdrNdxI equal to HdrNdx, the first free
                ' position; e.g. with 3 types registered, a new one goes at position 3.
                If HdrNdxI > UBound(HdrsAR) Then
                    ReDim Preserve HdrsAR(HdrNdxI + 10)
                End If
                ' HdrNamesAR is resized to HdrNdxI + 10 each time with Preserve, keeping its
                ' entries, while HdrsAR grows only when the new position is past its end.
                ReDim Preserve HdrNamesAR(HdrNdxI + 10)
                HdrNamesAR(HdrNdxI) = HdrNameCh
                HdrNdx = HdrNdxI + 1
' A repeated header type also reaches this point, and its new map replaces the old one at the same
' position.
HdrFound:
                thisHdrNdx = HdrNdxI
                ' Stores a reference to sNdxAR; unless sNdxAR is given a new array (as Resetflds
                ' does) before the next header is mapped, that mapping writes into the map saved
                ' here.
                HdrsAR(HdrNdxI) = sNdxAR
                xNdxAR = sNdxAR
            End If
        End If
        Return True
' Logs through CommonM.fnDebug after recording the error; control then reaches End Function, so
' the result is False.
ErrHandlerDoCommonHdr:
        CommonM.Ern = Err.Number
        CommonM.Erd = Err.Description
        CommonM.Msg = "Do Commong Hdr Err=" & CStr(CommonM.Ern) & " " & CommonM.Erd
        If CommonM.MyTesting Then Stop : Resume
        CommonM.fnDebug(CommonM.Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
    End Function

    ''' <summary>
    ''' For each heading in columns 1 to iFlds, finds the slot whose stored name equals the heading
    ''' with underscores removed and writes the column number into sNdxAR at that slot. The lowest
    ''' matching slot wins, and slots with no matching heading keep their previous value. Returns
    ''' True, or False after a caught error.
    ''' </summary>
    Public Function FillNameNdxAR() As Boolean
        Dim i, ColNum As Object
        On Error GoTo ErrHandlerFillNameNdxAR

        For ColNum = 1 To CommonM.iFlds
            For i = 0 To NameNdx
                ' Only the heading loses its underscores, not the stored name: "DEP_TYPE" becomes
                ' "DEPTYPE" and lands at fDepType (143), not at fDEP_TYPE (41), whose stored name
                ' keeps the underscore.
                If Len(IIFNamesAR(i)) > 0 AndAlso UCase(Replace(CommonM.Flds(ColNum), "_", "")) = UCase(IIFNamesAR(i)) Then
                    ' Columns count from 1 because column 0 holds the record type; e.g. headings
                    ' "!TRNS", "TRNSID", "DATE" give sNdxAR(fTRNSID) = 1 and sNdxAR(fDATE) = 2.
                    sNdxAR(i) = ColNum
                    GoTo CheckNextColNum
                End If
            Next
            ' Empty headings are skipped silently; a non-empty unknown one is logged with the
            ' current record count, and the scan moves on.
            If Len(CommonM.Flds(ColNum)) > 0 Then
                CommonM.Msg = "Unknown column heading (format 2), rec #=" & CommonM.InCntWorkingOn & vbCrLf & CommonM.Flds(ColNum)
                CommonM.fnDebug("Fill Name Ndx AR " & CommonM.Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
            End If
CheckNextColNum:
        Next

        Return True
ErrHandlerFillNameNdxAR:
        CommonM.Ern = Err.Number
        CommonM.Erd = Err.Description
        CommonM.Msg = "Fill Name Ndx AR Err=" & CStr(CommonM.Ern) & " " & CommonM.Erd
        If CommonM.MyTesting Then Stop : Resume
    End Function

    ''' <summary>
    ''' Gives sNdxAR a new 201-element array filled with -7; because ReDim allocates a fresh array,
    ''' maps already stored in HdrsAR are left untouched.
    ''' </summary>
    Public Sub Resetflds()
        ReDim sNdxAR(200)
        Dim A As Integer
        For A = 0 To UBound(sNdxAR)
            sNdxAR(A) = CInt(-7)
        Next
    End Sub

End Module
