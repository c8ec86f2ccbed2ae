' Keeps a tab-delimited cache file of QuickBooks items, customers and vendors so that a run can
' skip the full list queries. BuildListARsFromCache reads the file line by line. The !HDR record
' sets the cache date pickers and is checked against this program and the open company. Rows
' starting with ! rebuild the column map in sNdxAR, and INVITEM, CUST and VEND rows go to builders
' that fill the shared parallel arrays and add placeholder collection entries, so array slot k
' lines up with collection position k+1. CacheAddDelta then merges records changed since the cache
' time, matching slots by ListID or full name, and WriteQBCacheFromAR writes the arrays back with
' the previous file kept as .bak. CacheHouseKeeper sets the paths that both loader and writer use,
' and the two mapping functions translate item types between the file's codes and ENORItemRet
' values.
Imports Interop.QBFC16
Imports Microsoft.VisualBasic.Compatibility

Module QBCache



    ''' <summary>
    ''' QBCacheFn is the cache file name from the settings form, QBCachePth the Cache folder under
    ''' ProdPath with a trailing backslash, and QBCacheFFn their concatenation; CacheHouseKeeper
    ''' sets all three, and BuildListARsFromCache fills in any that are still empty.
    ''' </summary>
    Public QBCacheFn As String
    Public QBCachePth As String
    Public QBCacheFFn As String
    ''' <summary>
    ''' File object obtained through SysFileObj when BuildListARsFromCache finds the cache file; its
    ''' last-modified time feeds both date fields below.
    ''' </summary>
    Public CacheFile As Scripting.File
    ''' <summary>
    ''' CacheHouseKeeper resets this to Date.FromOADate(0), which falls well before CacheDateNone,
    ''' so the delta routines leave the date pickers alone until a cache file has been opened and
    ''' its modified time copied here.
    ''' </summary>
    Public CacheFileDateMod As DateTime
    Public CacheFileDateCreated As DateTime
    ''' <summary>
    ''' Threshold for a usable cache date: the delta routines reload the pickers and split the time
    ''' only when CacheFileDateMod is later than this.
    ''' </summary>
    Public Const CacheDateNone As DateTime = #1/1/1990#
    ''' <summary>
    ''' Date part and time part of CacheFileDateMod, each converted with CDate after the text form
    ''' is split at its first space.
    ''' </summary>
    Public CacheDateDone As DateTime
    Public CacheTimeDone As DateTime
    ''' <summary>
    ''' Each delta collection is filled by the matching query sub, walked once with the Ret field
    ''' beside it as the For Each variable, then cleared after the merge.
    ''' </summary>
    Public CustomerDeltaCollection As Collection
    Public CustomerDeltaRet As ICustomerRet
    Public VendorDeltaCollection As Collection
    Public VendorDeltaRet As IVendorRet
    Public ItemDeltaCollection As Collection
    Public ORItemDeltaRet As IORItemRet
    ''' <summary>
    ''' Left untyped because GetItemRetObjFromOrItemRet returns whichever concrete item interface
    ''' the wrapper holds, so Name, ListID and FullName are reached late-bound.
    ''' </summary>
    Public ItemDeltaRet ' IORItemRet or IItemRet
    ''' <summary>
    ''' Request and result objects for ListDeletedQuerySub, kept at module level between calls.
    ''' </summary>
    Private ListDeletedQuery As IListDeletedQuery
    Private DeletedDateRangeFilter As IDeletedDateRangeFilter
    Private ListDeletedRet As IListDeletedRet
    Private ListDeletedRetListOf As List(Of IListDeletedRet) ' QB not open source and not bug free, See MsgListF.doc.ListDeletedRets

    ''' <summary>
    ''' Holds the list-delete types sent with the deleted-list query.
    ''' </summary>
    Private DeletedTypeAR() As ENListDelType = {} ' enumerated value
    ''' <summary>
    ''' ListIDs of the items the last item delta run found deleted. DoItemBuildIIF skips cached
    ''' items with these ListIDs.
    ''' </summary>
    Private DeletedTxnsAR() As String = {}
    Public DeltaStatAR() As String
    ''' <summary>
    ''' delPtr counts the delete types written into DeletedTypeAR and is left one past the last
    ''' entry.
    ''' </summary>
    Public delPtr As Integer
    ''' <summary>
    ''' Slot in the parallel arrays that the current delta record matched or was appended to; set to
    ''' -97 before a delta loop, -99 before each record's search and -2000 when the item collection
    ''' is empty, so a negative value means no existing slot has been matched yet.
    ''' </summary>
    Public ThisCacheItemNdx As Integer
    Public ThisCacheCustomerNdx As Integer
    Public ThisCacheVendorNdx As Integer

    ''' <summary>
    ''' CacheHouseKeeper copies the cache-enabled checkbox into WasCacheEnabled each time it runs.
    ''' </summary>
    Public WasBypasssedItems As Boolean    'both set and gettable, in this class for module as a whole.
    Public WasCacheEnabled As Boolean    'both set and gettable, in this class for module as a whole.
    Public WasBypassedCustomers As Boolean    'both set and gettable, in this class for module as a whole.
    Public WasBypassedVendors As Boolean    'both set and gettable, in this class for module as a whole.

    ''' <summary>
    ''' InGroupBol and InAssembleBol mark that the reader is inside a group or assembly block of
    ''' INVITEM rows; while either is set DoItemBuildIIF adds no slot. GrpAsmCntL counts rows seen
    ''' inside such blocks and is reset only when the item list is bypassed at the start of a load.
    ''' </summary>
    Private InGroupBol As Boolean
    Private InAssembleBol As Boolean
    Private GrpAsmCntL As Integer
    ''' <summary>
    ''' Lines read so far in the current cache load, shown in the progress label.
    ''' </summary>
    Private recRow As Integer
    ''' <summary>
    ''' Field positions in the !HDR record as WriteQBCacheFromAR writes it: 0 the tag, 1 the
    ''' program's assembly name, 2 the company file name, 3 the last query date and time, 4 the
    ''' company name.
    ''' </summary>
    Private Const CacheHdrEn As Short = 0
    Private Const CacheHdrPgmNameEn As Short = CacheHdrEn + 1
    Private Const CacheHdrQBFileNameEn As Short = CacheHdrPgmNameEn + 1
    Private Const CacheHdrDateTimeEn As Short = CacheHdrQBFileNameEn + 1
    Private Const CacheHdrQBCompanyNameEn As Short = CacheHdrDateTimeEn + 1
    ''' <summary>
    ''' Upper bound for IIFCFNamesAR, so custom-field indexes 0 to 500 fit.
    ''' </summary>
    Private Const IIFCnamesMax As Short = 500
    ''' <summary>
    ''' Each split line with fewer than 200 fields is padded to indexes 0 through ItemXMaxCon so
    ''' that index lookups taken from sNdxAR stay in range.
    ''' </summary>
    Private Const ItemXMaxCon As Short = 200
    ''' <summary>
    ''' cCustInitMax is the size handed to the bounds helpers by the customer and vendor delta
    ''' merges.
    ''' </summary>
    Private Const cCustInitMax As Short = 500
    Private Const cCustIncrMax As Short = 200
    Private Const ItemXInitMaxCon As Short = 1000
    Private Const ItemXIncrMaxCon As Short = 500
    Private Const VendorInitMax As Short = 200
    Private Const VendorIncrMax As Short = 100
    Public Const NameMax As Short = 200

    ''' <summary>
    ''' Custom-field labels read from CUSTITEMDICT rows, stored at the row's INDEX value; rows whose
    ''' INUSE is N are skipped.
    ''' </summary>
    Private IIFCFNamesAR() As String
    ''' <summary>
    ''' Returns False and touches nothing but WasCacheEnabled when caching is off. Otherwise it
    ''' derives the paths, creates the Cache folder, resets both cache dates and lets
    ''' CommonHeaderHouseKeeperIIF set the field subscripts used with Flds. It runs at the start of
    ''' both the loader and the writer.
    ''' </summary>
    Public Function CacheHouseKeeper() As Boolean
        WasCacheEnabled = frmSettingsBase.chkCacheEnabled.Checked
        If Not frmSettingsBase.chkCacheEnabled.Checked Then Return False

        QBCacheFn = frmSettingsBase.txtCacheFN.Text
        QBCachePth = ProdPath & "Cache\"
        QBCacheFFn = QBCachePth & QBCacheFN
        ' OADate 0 marks that no cache file has been read yet, because it compares as earlier than
        ' CacheDateNone.
        CacheFileDateMod = Date.FromOADate(0)
        CacheFileDateCreated = Date.FromOADate(0)
        If Not SysFileObj.FolderExists(QBCachePth) Then
            MkDir(QBCachePth)
        End If

        CommonHeaderHouseKeeperIIF() 'This routine sets all of the subscripts for fields used in CommonM.Flds Arrray
        Return True

    End Function
    ''' <summary>
    ''' Loads the cache file into the item, customer and vendor arrays and collections for each list
    ''' whose QuickBooks query is bypassed. Returns True after reading to end of file, and False on
    ''' Cancel at the header check or on an error; the early exits for a missing file or a No answer
    ''' also return False, since the result is not set on those paths. pOutReason is passed on to
    ''' DoItemBuildIIF.
    ''' </summary>
    Public Function BuildListARsFromCache(Optional ByRef pOutReason As String = "") As Boolean
        On Error GoTo Err_Renamed
        fnDebug("Build List AR From Cache Entered ")
        CacheHouseKeeper()
        ' Re-created on every load, so labels from a previous load are discarded; a CUSTITEMDICT
        ' index above IIFCnamesMax raises an error that ends the load through the handler.
        ReDim IIFCFNamesAR(IIFCnamesMax)

        aTransImporterM.lblMsgCurr.Text = "Build Lists From Cache "
        recRow = 0
        ' Holds the path for FileOpen and is then reused for each line read.
        Dim RecIN As String = QBCacheFFn
        Dim TmpIn As String
        Dim ZS As Short
        Dim i As Integer
        Dim tmpAr() As String
        ' These fill the path fields when CacheHouseKeeper left them empty because caching was
        ' switched off, so the loader can still find the file.
        If QBCachePth = "" Then
            QBCachePth = ProdPath & "Cache\"
        End If
        If Not SysFileObj.FolderExists(QBCachePth) Then
            MkDir(QBCachePth)
        End If
        If QBCacheFFn = "" Then
            QBCacheFFn = QBCachePth & QBCacheFN
        End If
        ' With no file the function leaves before any list is cleared, so the existing arrays and
        ' collections are kept.
        If Not My.Computer.FileSystem.FileExists(QBCacheFFn) Then
            Exit Function
        End If
        CacheFile = SysFileObj.GetFile(QBCacheFFn)
        CacheFileDateMod = CacheFile.DateLastModified
        CacheFileDateCreated = CacheFile.DateLastModified

        ' For each bypassed list, the collection is emptied and the bounds helper is called with
        ' its first argument True before cache rows refill it, so the cache rows become the whole
        ' list; lists still queried from QuickBooks are left alone.
        If frmSettingsBase.chkBypassItemQuery.CheckState = CheckState.Checked Then
            InGroupBol = False
            InAssembleBol = False
            GrpAsmCntL = 0
            CheckItemXBounds(True, 2000, 1000, -33)
            CollectionClear(ItemCollection)
        End If
        If frmSettingsBase.chkBypassCustomerQuery.CheckState = CheckState.Checked Then
            CheckCustomerBounds(True, 500, 100, -9)
            CollectionClear(CustomerCollection)
            ' DoCustomerBuildIIF adds CustomerRet to the collection as each row's placeholder, so
            ' it must be Nothing here.
            CustomerRet = Nothing
        End If
        If frmSettingsBase.chkBypassVendorQuery.CheckState = CheckState.Checked Then
            CheckVendorBounds(True, 500, 100, -9)
            CollectionClear(VendorCollection)
            ' As for customers, DoVendorBuildIIF adds VendorRet (Nothing) as a placeholder.
            VendorRet = Nothing
        End If
        ' File number from FreeFile; each exit path after the open closes it.
        ZS = FreeFile()
        FileOpen(ZS, RecIN, OpenMode.Input)

        Dim IIFLineCntL As Short
        Dim sTypeStr As String
        Do Until EOF(ZS) = True
            RecIN = LineInput(ZS)
            recRow = recRow + 1
            IIFLineCntL = IIFLineCntL + 1
            ' The label refreshes once per 1000 records read, at records 1000, 2000 and so on.
            If IIFLineCntL >= 1000 Then
                aTransImporterM.lblMsgCurr.Text = "Build Lists From Cache Rec# " & VB6.Format(recRow, FormatLarge)
                aTransImporterM.lblMsgCurr.Refresh()
                IIFLineCntL = 0
            End If
            ' Flds and iFlds are the shared field array and its upper bound that GetIfThere, the
            ' header routines and the builders all read.
            Flds = Split(RecIN, vbTab)
            iFlds = UBound(Flds)
            'Remove Outer layer of quotes and double quotes on fields containing tabs
            For i = 0 To iFlds
                ' A field wrapped in double quotes loses the outer pair and is trimmed; Replace is
                ' called with a count of 1, so only the first doubled quote inside becomes single,
                ' e.g. "a ""b"" c" comes out as a "b"" c.
                If Left(Flds(i), 1) = Chr(&H22S) And Right(Flds(i), 1) = Chr(&H22S) Then
                    TmpIn = Trim(Mid(Flds(i), 2, Len(Flds(i)) - 2))
                    Flds(i) = Trim(Replace(TmpIn, Chr(&H22S) & Chr(&H22S), Chr(&H22S), , 1))
                End If
            Next

            ' Lines with 200 or more fields keep their own length.
            If iFlds < 200 Then ReDim Preserve Flds(ItemXMaxCon) '  Thsi routine assumes no more than ItemXMaxCon fields, but
            ' The !HDR record sets the cache date pickers and checks that the cache belongs to
            ' this program and company; it never reaches the builders.
            If Flds(CacheHdrEn) = "!HDR" Then
                Dim HdrRec As String = RecIN
                TmpIn = "01/01/90"
                sTypeStr = "00:00"
                ' When field 1 starts with QBFileName, date and time come from field 2 split at
                ' its first space; otherwise, as for headers from WriteQBCacheFromAR whose field 1
                ' is the assembly name, they come from the cache file's modified time. The pickers
                ' change only when both parts parse as dates.
                If Left(Flds(CacheHdrPgmNameEn), Len("QBFileName")) = "QBFileName" Then
                    TmpIn = Flds(CacheHdrQBFileNameEn)
                    i = InStr(TmpIn, " ")
                    If i > 0 Then
                        sTypeStr = Trim(Mid(TmpIn, i + 1))
                        TmpIn = Trim(Left(TmpIn, i - 1))
                    End If

                    If IsDate(TmpIn) Then
                        If IsDate(sTypeStr) Then
                            frmSettingsBase.dtpCacheLastQDate.Value = CDate(TmpIn)
                            frmSettingsBase.dtpCacheLastQTime.Value = CDate(TmpIn & " " & sTypeStr)
                        End If
                    End If
                Else
                    TmpIn = CacheFileDateMod
                    i = InStr(TmpIn, " ")
                    If i > 0 Then
                        sTypeStr = Trim(Mid(TmpIn, i + 1))
                        TmpIn = Trim(Left(TmpIn, i - 1))
                    End If
                    If IsDate(TmpIn) Then
                        If IsDate(sTypeStr) Then
                            frmSettingsBase.dtpCacheLastQDate.Value = CDate(TmpIn)
                            frmSettingsBase.dtpCacheLastQTime.Value = CDate(TmpIn & " " & sTypeStr)
                        End If
                    End If
                End If
                ' The raw header is split again so the name comparisons see the fields before
                ' quote stripping.
                tmpAr = Split(HdrRec, vbTab)
                ' After this warning the loop moves on to the next line; retB is not checked on
                ' this path.
                If tmpAr(CacheHdrPgmNameEn) <> My.Application.Info.AssemblyName Then
                    Msg = "Cache Hdr not from This program " & tmpAr(CacheHdrPgmNameEn) & "Continue?"
                    DoErrorsNoReturn(Msg, "WARNING" & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False)
                Else
                    'NOTE 100% automatically close the company filename, so no CompanyFileClosed is needed.
                    If (QBCompanyName <> tmpAr(CacheHdrQBCompanyNameEn)) OrElse (QBCompanyFileNameCurr <> tmpAr(CacheHdrQBFileNameEn)) Then
                        Msg = "Cache Hdr Company name or file name does not match " & vbCrLf &
                            "Company Names QuickBooks / Cache File " & QBCompanyName & "/" & tmpAr(CacheHdrQBCompanyNameEn) & vbCrLf &
                            "File Names QuickBooks / Cache File " & QBCompanyFileNameCurr & "/" & tmpAr(CacheHdrQBFileNameEn) & vbCrLf &
                            "Continue with getting cache? (No will Terminate)"

                        DoErrorsNoReturn(Msg, "WARNING" & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel, 7, True, False, True, False)
                        If retB = MsgBoxResult.Cancel Then FileClose(ZS) : Return False
                        If Not retB = MsgBoxResult.Yes Then
                            frmSettingsBase.chkCacheEnabled.CheckState = CheckState.Unchecked
                            aTransImporterM.CacheStatusOrigStr = "D"
                            FileClose(ZS)
                            Exit Function
                        End If
                    End If
                End If
                Continue Do
            End If
            ' HDR data rows under the header carry nothing the lists need.
            If Flds(CacheHdrEn) = "HDR" Then Continue Do

            ' Any other line starting with ! is a column-header row: Resetflds and DoCommonHdr
            ' rebuild the name-to-index map in sNdxAR that GetIfThere uses for the data rows that
            ' follow. The !ENDASSEMBLY header opens an assembly block that an ENDASSEMBLY data row
            ' closes.
            If Left(Flds(CacheHdrEn), 1) = "!" Then
                If Flds(CacheHdrEn) = "!ENDASSEMBLY" Then
                    InAssembleBol = True
                End If
                Resetflds()
                DoCommonHdr()
                TheNdxAR = sNdxAR
                Continue Do
            End If
            ' Near-empty rows, five characters or fewer or starting with five tabs, are skipped.
            If Len(RecIN) <= 5 Then Continue Do
            If Left(RecIN, 5) = StrDup(5, Chr(&H9S)) Then Continue Do
            ' GetDynaNdxAR refreshes sNdxAR for this row before any builder reads fields through
            ' it.
            GetDynaNdxAR()
            TheNdxAR = sNdxAR
            ' ENDASSEMBLY and ENDGRP close blocks so that item rows after them are stored again.
            If Flds(CacheHdrEn) = "ENDASSEMBLY" Then
                InAssembleBol = False
            ElseIf Flds(CacheHdrEn) = "ENDGRP" Then
                InGroupBol = False
            ElseIf Flds(CacheHdrEn) = "INVITEM" Then
                ' A builder runs only when the list is bypassed and its cache checkbox is on;
                ' otherwise the row is read and dropped.
                If frmSettingsBase.chkBypassItemQuery.CheckState = CheckState.Checked And
                    frmSettingsBase.chkCacheItems.CheckState = CheckState.Checked Then
                    Call DoItemBuildIIF(pOutReason)
                End If
            ElseIf Flds(CacheHdrEn) = "CUST" Then
                If frmSettingsBase.chkBypassCustomerQuery.CheckState = CheckState.Checked And
                    frmSettingsBase.chkCacheCustomers.CheckState = CheckState.Checked Then
                    DoCustomerBuildIIF()
                End If
            ElseIf Flds(CacheHdrEn) = "VEND" Then
                If frmSettingsBase.chkBypassVendorQuery.CheckState = CheckState.Checked And
                    frmSettingsBase.chkCacheVendors.CheckState = CheckState.Checked Then
                    DoVendorBuildIIF()
                End If
            ElseIf Flds(CacheHdrEn) = "CUSTITEMDICT" Then
                GetIfThere(TmpIn, sNdxAR, fINUSE, Flds, True)
                If TmpIn <> "N" Then
                    GetIfThere(sTypeStr, sNdxAR, fINDEX, Flds)
                    i = CommonM.ValDecSymFun(sTypeStr)
                    GetIfThere(IIFCFNamesAR(i), sNdxAR, fLABEL, Flds)
                End If

            End If
        Loop
        If ZS > 0 Then FileClose(ZS)
        fnDebug("Build List AR From Cache Exit ")
        aTransImporterM.lblMsgCurr.Text = "Build Lists From Cache Complete"
        Return True
' With MyTesting on, Stop breaks into the debugger and Resume retries the failing statement;
' otherwise the error is reported, the file closed and False returned.
Err_Renamed:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Build ItemAR from Cache Err=" & Ern & " " & Erd
        If MyTesting Then
            Stop
            Resume
        End If
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False)
        If ZS > 0 Then FileClose(ZS)
        Return False
    End Function
    ''' <summary>
    ''' Stores the current INVITEM row in the item slot at ItemXNdx and adds a Nothing placeholder
    ''' to ItemCollection, so slot k lines up with collection position k+1. Rows inside a group or
    ''' assembly block, hidden rows, rows with no NAME and rows whose ListID is in DeletedTxnsAR add
    ''' nothing.
    ''' </summary>
    Private Function DoItemBuildIIF(Optional ByRef pOutReason As String = "") As Boolean
        On Error GoTo Err_Renamed
        aTransImporterM.lblMsgCurr.Text = "Build Item Lists From Cache Started "

        Dim i As Integer
        Dim FullName As String
        Dim FullNameU As String
        Dim DeletedNdx As Integer
        Dim ItemType As String
        Dim Hidden As String
        ' Inside a block each row is counted, and rows after the first return from here; the first
        ' adds nothing either, because the check below has an empty branch for the same condition.
        If InGroupBol Or InAssembleBol Then
            GrpAsmCntL = GrpAsmCntL + 1
            If GrpAsmCntL > 1 Then
                DoItemBuildIIF = True
                GoTo DoItemBuildIIF_Exit
            End If
        End If
        GetIfThere(ItemType, sNdxAR, fINVITEMTYPE, Flds)
        If InGroupBol Or InAssembleBol Then
        Else
            CheckItemXBounds(False, 2000, 1000, -33)
            GetIfThere(Hidden, sNdxAR, fHIDDEN, Flds, True)
            FullName = Flds(sNdxAR(fNAME))
            If Hidden = "Y" Or FullName = "" Then
                DoItemBuildIIF = True
                GoTo DoItemBuildIIF_Exit
            End If
            FullNameU = FullName
            ' The short name is the last colon-separated part of the full name, e.g.
            ' Parts:Bolts:Hex gives Hex; a name without colons is used whole.
            sAR = Split(FullName, ":")
            i = UBound(sAR)
            If i > 0 Then
                FullNameU = sAR(i)
            End If
            'additional code like lists / accounts can be added here
            ItemXFNAR(ItemXNdx) = FullName
            ItemXNameAR(ItemXNdx) = FullNameU
            If ItemXNameAR(ItemXNdx) = "" Then ItemXNameAR(ItemXNdx) = ItemXFNAR(ItemXNdx)
            If ItemXFNAR(ItemXNdx) = "" Then ItemXFNAR(ItemXNdx) = ItemXNameAR(ItemXNdx)
            GetIfThere(Hidden, sNdxAR, fListID, Flds)
            ' A ListID reported deleted by the last delta run jumps past the remaining assignments
            ' without advancing ItemXNdx, so the partly written slot is reused by the next stored
            ' row.
            DeletedNdx = Array.IndexOf(DeletedTxnsAR, Hidden)
            If DeletedNdx > -1 Then GoTo Add2xCol_Const
            ItemXListIDAR(ItemXNdx) = Hidden
            GetIfThere(ItemXPriceAR(ItemXNdx), sNdxAR, fPRICE, Flds)
            GetIfThere(ItemXCostAR(ItemXNdx), sNdxAR, fCOST, Flds)
            GetIfThere(ItemXTaxCodeAR(ItemXNdx), sNdxAR, fSALESTAXCODE, Flds)        'TaxCode or tax code
            GetIfThere(ItemXMPNAR(ItemXNdx), sNdxAR, fMPN, Flds)
            GetIfThere(ItemXPrefVendorAR(ItemXNdx), sNdxAR, fPREFVEND, Flds)
            GetIfThere(Hidden, sNdxAR, fISPASSEDTHRU, Flds, True)
            If Hidden = "Y" Then ItemXSalesAndPurchaseAR(ItemXNdx) = True
            GetIfThere(ItemXPrefVendorAR(ItemXNdx), sNdxAR, fPREFVEND, Flds)    'Preferred Vendor
            ' Placeholder keeping ItemCollection in step with the arrays; the delta merge later
            ' swaps real item objects in by position.
            ItemCollection.Add(Nothing)
            ' GRP and ASSEMBLY both set InGroupBol, so the member rows after them are skipped
            ' until ENDGRP, which WriteQBCacheFromAR writes after both. Other types map through
            ' GetOrirFromIIFInvType, with unknown codes stored as -9.
            If ItemType = "GRP" Then
                InGroupBol = True
                ItemXTypeAR(ItemXNdx) = ENORItemRet.orirItemGroupRet
            ElseIf ItemType = "ASSEMBLY" Then
                InGroupBol = True
                ItemXTypeAR(ItemXNdx) = ENORItemRet.orirItemInventoryAssemblyRet
            Else
                ItemXTypeAR(ItemXNdx) = GetOrirFromIIFInvType(ItemType)
            End If
            ItemXNdx = ItemXNdx + 1
Add2xCol_Const:
        End If
        aTransImporterM.lblMsgCurr.Text = "Build Item Lists From Cache Complete "
        aTransImporterM.lblMsgCurr.Refresh()
        DoItemBuildIIF = True
DoItemBuildIIF_Exit:
        fnDebug("DO Item Build IIF exit " & DoItemBuildIIF & " " & pOutReason)
        Exit Function
' Reports the error and returns through the exit label with the result still False.
Err_Renamed:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Do Item Build IIF Err=" & Ern & " " & Erd
        If MyTesting Then
            Stop
            Resume
        End If
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False)
        Resume DoItemBuildIIF_Exit
    End Function
    ''' <summary>
    ''' Stores the current CUST row at CustomerNdx: full name, last colon part as short name,
    ''' ListID, customer type, and the NOTE column, which the writer fills with the account number.
    ''' CustomerRet, cleared by the loader, goes into the collection as the placeholder. A blank
    ''' NAME adds nothing.
    ''' </summary>
    Private Function DoCustomerBuildIIF() As Boolean
        On Error GoTo Err_Renamed

        aTransImporterM.lblMsgCurr.Text = "Build Customer Lists From Cache Started "
        CheckCustomerBounds(False, 500, 100, -9)
        Dim FullName As String
        FullName = Flds(sNdxAR(fNAME))
        If FullName = "" Then Return True
        Dim FullNameU As String = FullName
        Dim i As Integer
        sAR = Split(FullName, ":")
        i = UBound(sAR)
        If i > 0 Then
            FullNameU = sAR(i)
        End If
        'additional code like lists / accounts can be added here
        CustomerFNAR(CustomerNdx) = FullName
        CustomerNameAR(CustomerNdx) = FullNameU
        GetIfThere(CustomerListIDAR(CustomerNdx), sNdxAR, fListID, Flds)
        GetIfThere(CustomerTypeAR(CustomerNdx), sNdxAR, fCTYPE, Flds)
        GetIfThere(CustomerAccntNoAR(CustomerNdx), sNdxAR, fNOTE, Flds)
        ' The account-number copy is assigned as read, with no case change.
        CustomerAccntNoUCAR(CustomerNdx) = CustomerAccntNoAR(CustomerNdx)
        CustomerNdx = CustomerNdx + 1
        CustomerCollection.Add(CustomerRet)
        aTransImporterM.lblMsgCurr.Text = "Build Customer Lists From Cache Complete "
        Return True
' The handler reports the error and falls out of the function, which then returns False.
Err_Renamed:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Do Customer Build IIF Err=" & Ern & " " & Erd
        If MyTesting Then
            Stop
            Resume
        End If
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False)
    End Function
    ''' <summary>
    ''' Stores the current VEND row at VendorNdx with its full name unsplit, ListID and NOTE as
    ''' account number, then adds VendorRet as the placeholder; a blank NAME is skipped and still
    ''' returns True.
    ''' </summary>
    Private Function DoVendorBuildIIF() As Boolean

        On Error GoTo Err_Renamed
        CheckVendorBounds(False, 500, 100, -9, False)
        Dim FullName As String
        FullName = Flds(sNdxAR(fNAME))
        If FullName <> "" Then
            sAR = Split(FullName, ":")
            VendorNameAR(VendorNdx) = FullName
            GetIfThere(VendorListIDAR(VendorNdx), sNdxAR, fListID, Flds)
            GetIfThere(VendorAccntNOAR(VendorNdx), sNdxAR, fNOTE, Flds)

            VendorNdx = VendorNdx + 1
            VendorCollection.Add(VendorRet)

        End If

        Return True
Err_Renamed:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Do Vendor Build IIF Err=" & Ern & " " & Erd
        If MyTesting Then
            Stop
            Resume
        End If
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False)
    End Function

    ''' <summary>
    ''' Rewrites the cache from the current arrays. The old .bak is deleted and the current file
    ''' renamed to .bak before writing, so one previous generation survives. When all three lists
    ''' are empty no new file is written and the old cache exists only as .bak. Each list section
    ''' appears only if its cache checkbox is on.
    ''' </summary>
    Public Function WriteQBCacheFromAR() As Boolean
        ' open a (file, then write file)
        On Error GoTo Err_Renamed
        Dim ZX As Integer
        Dim i As Integer
        Dim HdrRec As String
        Dim TempIn As String
        CacheHouseKeeper()
        Dim DocSpecFFn As String
        Dim DocSpecFFn_bak As String
        ' This local path shadows the module field and the target uses the settings name directly,
        ' so the write follows the current settings rather than QBCacheFFn.
        Dim QBCachePth As String = ProdPath & "Cache\"
        DocSpecFFn = QBCachePth & frmSettingsBase.txtCacheFN.Text
        DocSpecFFn_bak = DocSpecFFn & ".bak"
        fnDebug("Do Cache Write - " & DocSpecFFn)
        If Not SysFileObj.FolderExists(QBCachePth) Then MkDir(QBCachePth)
        If My.Computer.FileSystem.FileExists(DocSpecFFn_bak) Then Kill(DocSpecFFn_bak)
        If My.Computer.FileSystem.FileExists(DocSpecFFn) Then
            SysFileObj.MoveFile(DocSpecFFn, DocSpecFFn_bak)
        End If
        If CustomerNdx > 0 Or ItemXNdx > 0 Or VendorNdx > 0 Then
            ZX = FreeFile()
            FileOpen(ZX, DocSpecFFn, OpenMode.Output)
            ' Header fields follow the CacheHdr positions the loader reads; field 3 joins the
            ' picker date and picker time values with a space.
            PrintLine(ZX, "!HDR" & vbTab & My.Application.Info.AssemblyName & vbTab &
               QBCompanyFileNameCurr & vbTab &
               frmSettingsBase.dtpCacheLastQDate.Value & " " & frmSettingsBase.dtpCacheLastQTime.Value & vbTab &
               QBCompanyName)
            If frmSettingsBase.chkCacheCustomers.CheckState = CheckState.Checked Then
                ' A column-header row goes out before the first record of each section so the
                ' loader's ! handling can map the columns.
                For i = 0 To CustomerNdx - 1 'Listing 3
                    If i = 0 Then
                        HdrRec = "!CUST,NAME,LISTID,CTYPE,NOTE" 'Not pending NOTE is stored actual account number
                        PrintLine(ZX, Replace(HdrRec, ",", vbTab))
                    End If
                    PrintLine(ZX, "CUST" & vbTab _
                  & CustomerFNAR(i) & vbTab _
                  & CustomerListIDAR(i) & vbTab _
                  & CustomerTypeAR(i) & vbTab _
                  & CustomerAccntNoAR(i))
                Next
            End If
            If frmSettingsBase.chkCacheItems.CheckState = CheckState.Checked Then
                For i = 0 To ItemXNdx - 1 'Listing 3
                    If i = 0 Then
                        HdrRec = "!INVITEM,NAME,LISTID,INVITEMTYPE,PRICE,COST,SALESTAXCODE,PREFVEND,MPN"
                        TempIn = Replace(HdrRec, ",", vbTab)
                        PrintLine(ZX, TempIn)
                    End If
                    ' Item slots with an empty full name are not written.
                    If ItemXFNAR(i) <> "" Then
                        ' Type code via GetIIFInvTypeFromOrir, the inverse of the loader's
                        ' mapping, so a stored type survives a write and reload; a negative type
                        ' such as -9 is written as an empty field and read back as -9.
                        TempIn = GetIIFInvTypeFromOrir(ItemXTypeAR(i))
                        PrintLine(ZX, "INVITEM" & vbTab _
                  & ItemXFNAR(i) & vbTab _
                  & ItemXListIDAR(i) & vbTab _
                  & TempIn & vbTab _
                  & ItemXPriceAR(i) & vbTab _
                  & ItemXCostAR(i) & vbTab _
                  & ItemXTaxCodeAR(i) & vbTab _
                  & ItemXPrefVendorAR(i) & vbTab _
                  & ItemXMPNAR(i))
                        ' No member rows are written, so the block a group or assembly opens is closed at once.
                        If TempIn = "GRP" Or TempIn = "ASSEMBLY" Then PrintLine(ZX, "ENDGRP")
                    End If
                Next
            End If
            If frmSettingsBase.chkCacheVendors.CheckState = CheckState.Checked Then
                For i = 0 To VendorNdx - 1
                    If i = 0 Then
                        HdrRec = "!VEND,NAME,LISTID,NOTE"
                        PrintLine(ZX, Replace(HdrRec, ",", vbTab))
                    End If
                    If VendorNameAR(i) <> "" Then
                        ' Vendor rows end with a tab, which leaves an empty trailing field.
                        PrintLine(ZX, "VEND" & vbTab _
                                       & VendorNameAR(i) & vbTab _
                                       & VendorListIDAR(i) & vbTab _
                                       & VendorAccntNOAR(i) & vbTab)
                    End If
                Next
            End If
            If ZX > 0 Then FileClose(ZX)
        End If
        Return True

' Error 70 is the Visual Basic permission-denied error, seen when another process holds the file;
' after the prompt, Resume retries the failing statement. Other errors are reported and the
' function returns False.
Err_Renamed:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Do Customer Write IIF Err=" & Ern & " " & Erd
        If Ern = 70 Then
            Msg = "Another Process has locked a cache file. Hit yes AFTER is is released or No to terminate" & vbCrLf & Msg & vbCrLf & vbCrLf & DocSpecFFn
            DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, True, False, True, False)
            Resume
        End If
        If MyTesting Then Stop
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, True, False, True, False)
    End Function
    ''' <summary>
    ''' Maps an IIF item type code, compared in upper case, to its ENORItemRet value; an
    ''' unrecognised code returns -9. The twelve codes pair one for one with those in
    ''' GetIIFInvTypeFromOrir.
    ''' </summary>
    Public Function GetOrirFromIIFInvType(ByRef pType As Object) As Object
        ' Mondern - The objective is to replace most embedded subroutines, functions with calls to a common routine
        ' IIFGetInventryType(pIIFinvType, byref pOrirType, byref pQBInvType, byref pQCQueryFileType int(enqbInvType))
        ' enum independent variable = ptype, dependent vars= i, pOrirType has a number of independent variables indexed by the enum
        On Error GoTo Err_Renamed
        GetOrirFromIIFInvType = -9 ' cause error if not set
        Select Case UCase(pType)
            Case "INVENTORY"
                GetOrirFromIIFInvType = ENORItemRet.orirItemInventoryRet
            Case "PART"
                GetOrirFromIIFInvType = ENORItemRet.orirItemNonInventoryRet
            Case "SERV"
                GetOrirFromIIFInvType = ENORItemRet.orirItemServiceRet
            Case "OTHC"
                GetOrirFromIIFInvType = ENORItemRet.orirItemOtherChargeRet
            Case "DISC"
                GetOrirFromIIFInvType = ENORItemRet.orirItemDiscountRet
            Case "GRP"
                GetOrirFromIIFInvType = ENORItemRet.orirItemGroupRet
            Case "COMPTAX"
                GetOrirFromIIFInvType = ENORItemRet.orirItemSalesTaxRet
            Case "STAX"
                GetOrirFromIIFInvType = ENORItemRet.orirItemSalesTaxGroupRet
            Case "SUBT"
                GetOrirFromIIFInvType = ENORItemRet.orirItemSubtotalRet
            Case "PMT"
                GetOrirFromIIFInvType = ENORItemRet.orirItemPaymentRet
            Case "ASSEMBLY"
                GetOrirFromIIFInvType = ENORItemRet.orirItemInventoryAssemblyRet
            Case "FIXEDASSET"
                GetOrirFromIIFInvType = ENORItemRet.orirItemFixedAssetRet
        End Select
        Exit Function

Err_Renamed:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Do Customer Write IIF Err=" & Ern & " " & Erd
        If MyTesting Then
            Stop
            Resume
        End If
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False)
    End Function
    ''' <summary>
    ''' Maps an ENORItemRet value back to its IIF type code; negative values and values not listed
    ''' return an empty string.
    ''' </summary>
    Public Function GetIIFInvTypeFromOrir(ByRef pType As Object) As String
        ' CAN NOT - replace a number of embedded subroutines, functions with calls to a common routine
        ' call IIFGetInventryType(pIIFinvType, byref pOrirType, byref pQBInvType, byref pQCQueryFileType int(enqbInvType))
        ' enum independent variable = ptype, dependent vars= i, pOrirType has a number of independent variables indexed by the enum

        On Error GoTo Err_Renamed
        GetIIFInvTypeFromOrir = ""
        If pType < 0 Then Exit Function
        Select Case pType
            Case ENORItemRet.orirItemInventoryRet
                GetIIFInvTypeFromOrir = "INVENTORY"
            Case ENORItemRet.orirItemNonInventoryRet
                GetIIFInvTypeFromOrir = "PART"
            Case ENORItemRet.orirItemServiceRet
                GetIIFInvTypeFromOrir = "SERV"
            Case ENORItemRet.orirItemOtherChargeRet
                GetIIFInvTypeFromOrir = "OTHC"
            Case ENORItemRet.orirItemDiscountRet
                GetIIFInvTypeFromOrir = "DISC"
            Case ENORItemRet.orirItemGroupRet
                GetIIFInvTypeFromOrir = "GRP"
            Case ENORItemRet.orirItemSalesTaxRet
                GetIIFInvTypeFromOrir = "COMPTAX"
            Case ENORItemRet.orirItemSalesTaxGroupRet
                GetIIFInvTypeFromOrir = "STAX"
            Case ENORItemRet.orirItemSubtotalRet
                GetIIFInvTypeFromOrir = "SUBT"
            Case ENORItemRet.orirItemPaymentRet
                GetIIFInvTypeFromOrir = "PMT"
            Case ENORItemRet.orirItemInventoryAssemblyRet
                GetIIFInvTypeFromOrir = "ASSEMBLY"
            Case ENORItemRet.orirItemFixedAssetRet
                GetIIFInvTypeFromOrir = "FIXEDASSET"
        End Select
        Exit Function

Err_Renamed:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Do Customer Write IIF Err=" & Ern & " " & Erd
        If MyTesting Then
            Stop
            Resume
        End If
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False)
    End Function
    Public Function CacheAddDeltaCustomers(Optional ByRef pOutIndAR = Nothing) As Boolean
        fnDebug("Cache Add Delta Customers Entered ")
        With frmSettingsBase
            On Error GoTo Err_Renamed
            Dim cAR As Integer
            Dim OrigCnt As Integer
            Dim ARMax As Integer
            Dim k As Integer
            Dim kk As Integer
            Dim S1U As String
            Dim S2 As String
            Dim S1V As String
            Dim S2V As String
            Dim sWhatU As String
            Dim WS As String

            CollectionClear(CustomerDeltaCollection)
            If Not IsNothing(pOutIndAR) Then ReDim pOutIndAR(0)

            ' When a cache file was read, its modified time is split at the first space and loaded
            ' into the pickers, so the delta query starts from when the cache was written;
            ' CacheDateDone and CacheTimeDone keep the two parts.
            If CacheFileDateMod > CacheDateNone Then
                Dim TmpIn As String = CacheFileDateMod
                Dim j As Integer = InStr(TmpIn, " ")
                Dim TmpIn2 As String = "00:00"
                If j > 0 Then
                    TmpIn2 = Trim(Mid(TmpIn, j + 1))
                    TmpIn = Trim(Left(TmpIn, j - 1))
                End If
                .dtpCacheLastQDate.Value = CDate(TmpIn)
                .dtpCacheLastQTime.Value = CDate(TmpIn & " " & TmpIn2)
                CacheDateDone = CDate(TmpIn)
                CacheTimeDone = CDate(TmpIn2)
            End If

            If .chkCacheDeltaQuery.Checked Then

                fnDebug("Cache Add Delta Customers doing delta query " & .dtpCacheLastQDate.Value & _
                       " " & .dtpCacheLastQTime.Value)

                ' Records changed since the picker date and time come back in
                ' CustomerDeltaCollection.
                CustomerQuerySub(Nothing, "", "", CustomerDeltaCollection, Nothing, Nothing, Nothing, "", "", .dtpCacheLastQDate.Value, .dtpCacheLastQTime.Value,
                                 "", "", True, 500, 0, False, False, "", "", "")

                k = 0
                kk = 0
                cAR = 0
                OrigCnt = CustomerDeltaCollection.Count
                fnDebug("Cache Add Delta Customers doing delta returned " & OrigCnt)

                ThisCacheCustomerNdx = -97
                If Not IsNothing(pOutIndAR) Then
                    ' Sized OrigCnt+1 so indexes 0 to OrigCnt-1 hold one code per delta record.
                    ReDim pOutIndAR(OrigCnt)
                End If

                'It is safe to clear and rebuild the collection and arrays from all items in chk delta.
                'The arrray and collection will contain all items after the cache, with the cache warning timestamp
                'Some time will be wasted doing the load The alternate to this is delta query while delta min date time is before
                'the QB Warning date time and just populate the array
                'for this assertion to work, a package and pay bills cannot add a new Item to an existing bill or sales receipt
                'to QB.

                On Error Resume Next 'UBound throws when the customer arrays are not allocated yet
                ARMax = UBound(CustomerFNAR)
                Ern = Err.Number
                Erd = Err.Description
                On Error GoTo Err_Renamed
                ' A UBound failure turns into a True first argument for CheckCustomerBounds; the
                ' last argument asks for room for the current upper bound plus the number of delta
                ' records.
                CheckCustomerBounds(CBool(Ern), cCustInitMax, 100, ARMax + CustomerDeltaCollection.Count)
                For Each CustomerDeltaRet In CustomerDeltaCollection
                    sWhatU = ""
                    kk = 0
                    ThisCacheCustomerNdx = -99
                    S1U = UCase(CustomerDeltaRet.FullName.GetValue)
                    S2 = CustomerDeltaRet.ListID.GetValue
                    ' Linear search where kk is the 1-based collection position and k the matching
                    ' 0-based array index. A slot matches on an equal non-empty ListID or on an
                    ' equal upper-case full name; with n cached and m delta records this is up to
                    ' n times m comparisons.
                    For Each CustomerRet In qbCommon.CustomerCollection
                        kk = kk + 1                                    '  start subscripts at 1
                        k = kk - 1
                        S1V = UCase(CustomerFNAR(k))
                        S2V = CustomerListIDAR(k)
                        If (S2V <> "" AndAlso S2V = S2) OrElse (S1U = S1V AndAlso S1V <> "") Then
                            If CustomerRet Is Nothing Then
                                fnDebug("Gl, replacing cache Customer collection from nothing to " & S1U)
                            Else
                                S1V = UCase(CustomerRet.FullName.GetValue)
                                fnDebug("GL, Replacing cache Customer collection from " & S1V & " to " & S1U)
                            End If
                            ListID = S2
                            If S1U <> S1V AndAlso S1V <> "" Then
                                fnDebug("CADC - same listids but different names " & S1U & " " & S1V)
                            End If
                            ThisCacheCustomerNdx = k
                            sWhatU = "C " & k
                            ' Position k+1 because Visual Basic collections are 1-based; e.g. slot
                            ' 3 is collection item 4.
                            CollectionReplace(CustomerCollection, ThisCacheCustomerNdx + 1, CustomerDeltaRet, "Cust Delta")
                            WS = CustomerDeltaRet.FullName.GetValue
                            If CustomerFNAR(k) = WS Then
                                sWhatU = "I"
                            End If
                            CustomerFNAR(k) = WS
                            ' AddCustomerToARFromRet refreshes the slot's remaining fields from
                            ' the delta record.
                            AddCustomerToARFromRet(CustomerDeltaRet, k, True, CustomerDeltaRet, "")
                            Exit For
                        End If

                    Next
                    ' No match: the record gets a new slot at CustomerNdx and is appended to the
                    ' collection, which keeps slot and position aligned.
                    If ThisCacheCustomerNdx < 0 Then
                        CheckCustomerBounds(False, cCustInitMax, 100, -9)
                        k = CustomerNdx
                        CustomerConfirmedAR(CustomerNdx) = True
                        CustomerFNAR(CustomerNdx) = CustomerDeltaRet.FullName.GetValue
                        CustomerListIDAR(CustomerNdx) = CustomerDeltaRet.ListID.GetValue
                        CustomerNameAR(CustomerNdx) = CustomerDeltaRet.Name.GetValue
                        ThisCacheCustomerNdx = CustomerNdx
                        CustomerNdx = CustomerNdx + 1
                        sWhatU = "N"
                        'mark objects used for caching
                        CustomerCollection.Add(CustomerDeltaRet)
                    End If
                    If Not IsNothing(pOutIndAR) Then
                        pOutIndAR(cAR) = sWhatU
                    End If
                    cAR = cAR + 1
                Next
                ' The delta collection is emptied once merged.
                CollectionClear(CustomerDeltaCollection)
            End If
            fnDebug("Cache Add Delta Customers Exit ")

            Return True
Err_Renamed:
            Ern = Err.Number
            Erd = Err.Description
            Msg = "Cache Add Delta Customer Err=" & Ern & " " & Erd
            If MyTesting Then
                Stop
                Resume
            End If
            DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & vbTab & vbTab & Msg, _
                             "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False)
        End With
    End Function
    ''' <summary>
    ''' The same merge for vendors, except that matching uses Name rather than FullName and the
    ''' name, ListID and account number are updated in place instead of through a helper. Status
    ''' codes in pOutIndAR follow the customer rules.
    ''' </summary>
    Public Function CacheAddDeltaVendors(Optional ByRef pOutIndAR = Nothing) As Boolean
        fnDebug("Cache Add Delta Vendors Entered ")
        With frmSettingsBase
            On Error GoTo Err_Renamed
            Dim cAR As Integer
            Dim OrigCnt As Integer
            Dim S3 As String
            Dim k As Integer
            Dim kk As Integer
            Dim S1U As String
            Dim S2 As String
            Dim S1V As String
            Dim S2V As String
            Dim sWhatU As String
            Dim WS As String

            CollectionClear(VendorDeltaCollection)
            If Not IsNothing(pOutIndAR) Then ReDim pOutIndAR(0)

            If CacheFileDateMod > CacheDateNone Then
                Dim TmpIn As String = CacheFileDateMod
                Dim j As Integer = InStr(TmpIn, " ")
                Dim TmpIn2 As String = "00:00"
                If j > 0 Then
                    TmpIn2 = Trim(Mid(TmpIn, j + 1))
                    TmpIn = Trim(Left(TmpIn, j - 1))
                End If
                .dtpCacheLastQDate.Value = CDate(TmpIn)
                .dtpCacheLastQTime.Value = CDate(TmpIn & " " & TmpIn2)
                CacheDateDone = CDate(TmpIn)
                CacheTimeDone = CDate(TmpIn2)
            End If

            If .chkCacheDeltaQuery.CheckState = CheckState.Checked Then

                fnDebug("Cache Add Delta Vendors doing delta query " & .dtpCacheLastQDate.Value & _
                       " " & .dtpCacheLastQTime.Value)

                VendorQuerySub("", "", "", ENActiveStatus.asAll, VendorDeltaCollection, Nothing, .dtpCacheLastQDate.Value, .dtpCacheLastQTime.Value,
                               "", "", "0", True, 250, True, True, True, "")

                k = 0
                kk = 0
                cAR = 0
                OrigCnt = VendorDeltaCollection.Count
                fnDebug("Cache Add Delta Vendors doing delta returned " & OrigCnt)

                ThisCacheVendorNdx = -97
                If Not IsNothing(pOutIndAR) Then
                    ReDim pOutIndAR(OrigCnt)
                End If

                'It is safe to clear and rebuild the collection and arrays from all items in chk delta.
                'The arrray and collection will contain all items after the cache, with the cache warning timestamp
                'Some time will be wasted doing the load The alternate to this is delta query while delta min date time is before
                'the QB Warning date time and just populate the array
                'for this assertion to work, a package and pay bills cannot add a new Item to an existing bill or sales receipt
                'to QB.

                CheckVendorBounds(False, cCustInitMax, 100, -9, False)
                For Each VendorDeltaRet In VendorDeltaCollection
                    sWhatU = ""
                    kk = 0
                    ThisCacheVendorNdx = -99
                    S1U = UCase(VendorDeltaRet.Name.GetValue)
                    S2 = VendorDeltaRet.ListID.GetValue
                    ' The account number is read before the search so that a matched slot and a
                    ' new slot get the same value.
                    QBGetVal(VendorDeltaRet.AccountNumber, S3, False, False, False)
                    CheckVendorBounds(False, 500, 100, -9, False)

                    For Each VendorRet In qbCommon.VendorCollection
                        kk = kk + 1                                    '  start subscripts at 1
                        k = kk - 1
                        S1V = UCase(VendorNameAR(k))
                        S2V = VendorListIDAR(k)
                        If (S2V <> "" AndAlso S2V = S2) OrElse (S1U = S1V AndAlso S1V <> "") Then
                            If VendorRet Is Nothing Then
                                fnDebug("Gl, replacing cache Vendor collection from nothing to " & S1U)
                            Else
                                ' CObj makes the Name call late-bound on the cached vendor object.
                                S1V = UCase(CObj(VendorRet).Name.GetValue)
                                fnDebug("GL, Replacing cache Vendor collection from " & S1V & " to " & S1U)
                            End If
                            ListID = S2
                            If S1U <> S1V AndAlso S1V <> "" Then
                                fnDebug("CADC - same listids but different names " & S1U & " " & S1V)
                            End If
                            ThisCacheVendorNdx = k
                            sWhatU = "C " & k
                            CollectionReplace(VendorCollection, ThisCacheVendorNdx + 1, VendorDeltaRet, "Vend Delta")
                            WS = VendorDeltaRet.Name.GetValue
                            On Error GoTo Err_Renamed
                            If VendorNameAR(k) = WS Then
                                sWhatU = "I"
                            End If
                            VendorNameAR(k) = WS
                            WS = VendorDeltaRet.Name.GetValue
                            VendorNameAR(k) = WS
                            VendorListIDAR(k) = S2
                            VendorAccntNOAR(k) = S3
                            VendorConfirmedAR(k) = True
                            Exit For
                        End If

                    Next
                    If ThisCacheVendorNdx < 0 Then
                        CheckVendorBounds(False, cCustInitMax, 100, -9, False)
                        k = VendorNdx
                        VendorConfirmedAR(VendorNdx) = True
                        VendorNameAR(VendorNdx) = VendorDeltaRet.Name.GetValue
                        VendorListIDAR(VendorNdx) = VendorDeltaRet.ListID.GetValue
                        QBGetVal(VendorDeltaRet.AccountNumber, VendorAccntNOAR(VendorNdx), False, False, False)
                        ThisCacheVendorNdx = VendorNdx
                        VendorNdx = VendorNdx + 1
                        sWhatU = "N"
                        VendorCollection.Add(VendorDeltaRet)
                    End If
                    If Not IsNothing(pOutIndAR) Then
                        pOutIndAR(cAR) = sWhatU
                    End If
                    cAR = cAR + 1
                Next
                CollectionClear(VendorDeltaCollection)
            End If
            fnDebug("Cache Add Delta Vendors Exit ")

            Return True
Err_Renamed:
            Ern = Err.Number
            Erd = Err.Description
            Msg = "Cache Add Delta Vendor Err=" & Ern & " " & Erd
            If MyTesting Then
                Stop
                Resume
            End If
            DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False)
        End With
    End Function
    ''' <summary>
    ''' Runs the three merges in the order customers, items, vendors when caching and delta queries
    ''' are both enabled; otherwise it returns False without querying. The same pOutIndAR goes to
    ''' all three and each re-dimensions it, so on return it holds the vendor codes. pOutReason is
    ''' cleared first.
    ''' </summary>
    Public Function CacheAddDelta(Optional ByRef pOutIndAR As Object = Nothing, Optional ByRef pOutReason As String = "") As Boolean

        pOutReason = ""
        On Error GoTo Err_Renamed
        If Not frmSettingsBase.chkCacheEnabled.Checked OrElse Not frmSettingsBase.chkCacheDeltaQuery.Checked Then
            GoTo CacheAddDelta_Exit
        End If

        CacheAddDeltaCustomers(pOutIndAR)
        CacheAddDeltaItems(pOutIndAR, "")
        CacheAddDeltaVendors(pOutIndAR)

        CacheAddDelta = True
CacheAddDelta_Exit:
        fnDebug("Cache and Delta exit " & CacheAddDelta & " " & pOutReason)
        Exit Function
Err_Renamed:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Cache Add Delta Err=" & Ern & " " & Erd
        If MyTesting Then
            Stop
            Resume
        End If
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & vbTab & vbTab & Msg, _
                         "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False)
    End Function

    ''' <summary>
    ''' Brings the item cache up to date: it gathers item ListIDs deleted since the picker date into
    ''' DeletedTxnsAR, queries items modified since the picker date and time, merges each into the
    ''' item arrays and ItemCollection by ListID or full name, and advances the pickers to now.
    ''' pOutIndAR gets the same per-record codes as the customer merge.
    ''' </summary>
    Public Function CacheAddDeltaItems(Optional ByRef pOutIndAR As Object = Nothing, Optional ByRef pOutReason As String = "") As Boolean

        On Error GoTo Err_Renamed

        fnDebug("Cache Add Delta Items Entered ")
        Dim LastModified As DateTime
        Dim CreatedS As DateTime
        Dim k As Integer
        Dim kk As Integer
        Dim S1U As String
        Dim S2 As String
        Dim S3 As String
        Dim S1V As String
        Dim S2V As String
        Dim sWhatU As String
        Dim WS As String
        Dim IT As Object

        ' Gated only on the delta checkbox; CacheAddDelta also checks that caching is enabled.
        If aTransImporterM.FormSettingsBase.chkCacheDeltaQuery.Checked Then

            'MsgListF.doc ModificationDateRangeFilter FromModificationDate property(enumerated) DateTimeTypeOrSpecialCase()
            'MsgListF.doc   fromModifiedDate corresponds to qbcommon.Response.QBFCLastRunTime returned from Latest Export
            '  The last QuickBooks Export corresponds to the *first* cache QB File Warning Message

            If My.Computer.FileSystem.FileExists(QBCachePth & frmSettingsBase.txtCacheFN.Text) Then
                FileObj = SysFileObj.GetFile(QBCachePth & frmSettingsBase.txtCacheFN.Text)
                CreatedS = FileObj.DateCreated
                Dim s As String
                LastModified = FileObj.DateLastModified
                s = LastModified
                Dim i As Integer = InStr(s, " ")
                If i > 0 Then
                    Dim sIn = Trim(Mid(s, i + 1))
                    s = Trim(Left(s, i - 1))
                End If

            Else
                fnDebug("Cache Add Delta Items - no cache file")
            End If

            CollectionClear(ItemDeltaCollection)
            If Not IsNothing(pOutIndAR) Then ReDim pOutIndAR(0)

            ' Unlike the customer and vendor merges, this does not reload the pickers; the queries
            ' below use whatever the pickers hold.
            If CacheFileDateMod > CacheDateNone Then
                Dim TmpIn As String = CacheFileDateMod
                Dim j As Integer = InStr(TmpIn, " ")
                Dim TmpIn2 As String = "00:00"
                If j > 0 Then
                    TmpIn2 = Trim(Mid(TmpIn, j + 1))
                    TmpIn = Trim(Left(TmpIn, j - 1))
                End If
                CacheDateDone = CDate(TmpIn)
                CacheTimeDone = CDate(TmpIn2)
            End If

            fnDebug("Cache Add Delta Items doing deleted list " &
                    aTransImporterM.FormSettingsBase.dtpCacheLastQDate.Value & " " &
                    aTransImporterM.FormSettingsBase.dtpCacheLastQTime.Value)

            ' Twelve item delete types fill indexes 0 to 11 of a 21-slot array, leaving delPtr at
            ' 12; ReDim Preserve then trims the array to exactly those twelve.
            Dim ZB As Integer
            ZB = 20
            ReDim DeletedTypeAR(ZB)
            delPtr = 0
            DeletedTypeAR(delPtr) = ENListDelType.ldtItemDiscount
            delPtr = delPtr + 1
            DeletedTypeAR(delPtr) = ENListDelType.ldtItemFixedAsset
            delPtr = delPtr + 1
            DeletedTypeAR(delPtr) = ENListDelType.ldtItemGroup
            delPtr = delPtr + 1
            DeletedTypeAR(delPtr) = ENListDelType.ldtItemInventory
            delPtr = delPtr + 1
            DeletedTypeAR(delPtr) = ENListDelType.ldtItemInventoryAssembly
            delPtr = delPtr + 1
            DeletedTypeAR(delPtr) = ENListDelType.ldtItemNonInventory
            delPtr = delPtr + 1
            DeletedTypeAR(delPtr) = ENListDelType.ldtItemPayment
            delPtr = delPtr + 1
            DeletedTypeAR(delPtr) = ENListDelType.ldtItemOtherCharge
            delPtr = delPtr + 1
            DeletedTypeAR(delPtr) = ENListDelType.ldtItemSalesTax
            delPtr = delPtr + 1
            DeletedTypeAR(delPtr) = ENListDelType.ldtItemSalesTaxGroup
            delPtr = delPtr + 1
            DeletedTypeAR(delPtr) = ENListDelType.ldtItemService
            delPtr = delPtr + 1
            DeletedTypeAR(delPtr) = ENListDelType.ldtItemSubtotal
            delPtr = delPtr + 1

            ReDim Preserve DeletedTypeAR(delPtr - 1)

            ' Deleted ListIDs from the picker date to today land in DeletedTxnsAR, which
            ' DoItemBuildIIF consults when the cache is next loaded.
            ListDeletedQuerySub(DeletedTypeAR, ListDeletedRetListOf, aTransImporterM.FormSettingsBase.dtpCacheLastQDate.Text,
                    CStr(Today), DeletedTxnsAR, pOutReason)
            fnDebug("Cache Add Delta Items doing delta query " & aTransImporterM.FormSettingsBase.dtpCacheLastQDate.Value & " " & aTransImporterM.FormSettingsBase.dtpCacheLastQTime.Value)

            ' Times run from the picker time text to the current time of day. Iteration is used
            ' when txtIterationMax is above 0, and CType throws on text that is not a number,
            ' sending control to the error handler.
            Dim DeltaFromModTime As String = aTransImporterM.FormSettingsBase.dtpCacheLastQTime.Text
            Dim DeltaToModTime As String = CStr(TimeOfDay)
            Dim DeltaUseIteration As Boolean = CommonM.ValDecSymFun(frmSettingsBase.txtIterationMax.Text) > 0
            Dim DeltaIterationMax As Short = CType(frmSettingsBase.txtIterationMax.Text, Short)
            ItemQuerySub("", "", aTransImporterM.FormSettingsBase.dtpCacheLastQDate.Text, CStr(Today), "", "",
                       Nothing, Nothing, Nothing, Nothing, "", False, "", "", DeltaFromModTime, DeltaToModTime,
                       DeltaUseIteration, DeltaIterationMax, ItemDeltaCollection,
                       False, False, True, False, "", pOutReason)

            ' The pickers move to now after the queries, so the next delta starts here and the
            ' header written by WriteQBCacheFromAR carries this time.
            aTransImporterM.FormSettingsBase.dtpCacheLastQDate.Value = Today
            aTransImporterM.FormSettingsBase.dtpCacheLastQTime.Value = Now
            Dim cAR As Integer
            Dim OrigCnt As Integer

            cAR = 0
            kk = 0
            k = 0
            OrigCnt = ItemDeltaCollection.Count
            fnDebug("Cache Add Delta Items doing delta returned " & OrigCnt)

            ThisCacheItemNdx = -97
            If Not IsNothing(pOutIndAR) Then
                ReDim pOutIndAR(OrigCnt)
            End If

            'It is safe to clear and rebuild the collection and arrays from all items in chk delta.
            'The arrray and collection will contain all items after the cache, with the cache warning timestamp
            'Some time will be wasted doing the load The alternate to this is delta query while delta min date time is before
            'the QB Warning date time and just populate the array
            'for this assertion to work, a package and pay bills cannot add a new Item to an existing bill or sales receipt
            'to QB.

            CheckItemXBounds(False, 2000, 1000, qbCommon.ItemXndx + ItemDeltaCollection.Count)
            ' CollCntGT0 is True when ItemCollection is empty; then no search is made and each
            ' delta item is appended, with ThisCacheItemNdx at -2000.
            Dim CollCntGT0 As Boolean
            CollCntGT0 = (qbCommon.ItemCollection.Count = 0)


            For Each ORItemDeltaRet In ItemDeltaCollection
                sWhatU = ""
                kk = 0
                ThisCacheItemNdx = -99
                CheckItemXBounds(False, 2000, 1000, -33)
                ' The wrapper is unpacked to the concrete item, whose full name is read through
                ' QBGetValFN, falling back to Name when empty.
                ItemDeltaRet = GetItemRetObjFromOrItemRet(ORItemDeltaRet)
                QBGetValFN(ItemDeltaRet, S1U, True)
                If S1U = "" Then
                    QBGetVal(ItemDeltaRet.Name, S1U, True, False, False)
                End If
                S2 = ItemDeltaRet.ListID.getValue
                CheckItemXBounds(False, 2000, 1000, -33)
                If CollCntGT0 Then
                    ThisCacheItemNdx = -2000  'Populating cache
                Else

                    ' The shared qbCommon.ORItemRet is the loop variable. Nothing placeholders
                    ' from a cache load leave IT as Nothing, so those slots are matched on the
                    ' arrays alone.
                    For Each qbCommon.ORItemRet In qbCommon.ItemCollection
                        IT = Nothing
                        If qbCommon.ORItemRet IsNot Nothing Then
                            IT = GetItemRetObjFromOrItemRet(qbCommon.ORItemRet)
                        End If
                        kk = kk + 1                                    '  start subscripts at 1
                        k = kk - 1
                        S1V = UCase(ItemXFNAR(k))
                        S2V = ItemXListIDAR(k)
                        If (S2V <> "" AndAlso S2V = S2) OrElse (S1U = S1V AndAlso S1V <> "") Then
                            If IT Is Nothing Then
                                fnDebug("Cache Add Delta Items , replacing cache Item collection from nothing to " & S1U)
                            Else
                                S1V = UCase(IT.FullName.GetValue())
                                fnDebug("GIRFOT, Replacing cache Item collection from " & S1V & " to " & S1U)
                            End If
                            ListID = S2
                            If S1U <> S1V AndAlso S1V <> "" Then
                                fnDebug("CADC - same listids but different names " & S1U & " " & S1V)
                            End If
                            ThisCacheItemNdx = k
                            sWhatU = "C " & k
                            ' Collection position k+1 receives the delta wrapper in place of the
                            ' placeholder or older object.
                            CollectionReplace(qbCommon.ItemCollection, ThisCacheItemNdx + 1, ORItemDeltaRet, "Cust Delta")
                            QBGetValFN(ItemDeltaRet, WS, False)
                            If ItemXFNAR(k) = WS Then
                                sWhatU = "I"
                            End If
                            ItemXFNAR(k) = WS
                            S3 = ItemDeltaRet.Name.GetValue
                            ItemXNameAR(k) = S3
                            ' Name and full name each fall back to the other when empty.
                            If ItemXNameAR(k) = "" Then ItemXNameAR(k) = ItemXFNAR(k)
                            If ItemXFNAR(k) = "" Then ItemXFNAR(k) = ItemXNameAR(k)
                            ItemXListIDAR(k) = S2
                            ItemXConfirmedAR(k) = True
                            Exit For

                        End If

                    Next
                    ' A matched item skips the append and goes straight to recording its status.
                    If ThisCacheItemNdx >= 0 Then
                        GoTo AddToItemCollection
                    End If
                End If
                ' An appended item gets the slot at ItemXNdx; AddItemToARandCollection fills that
                ' slot's fields, and ItemXNdx ends one past it.
                CheckItemXBounds(False, 2000, 1000, -33)
                k = ItemXNdx
                ItemXNameAR(ItemXNdx) = ItemDeltaRet.Name.getValue
                QBGetValFN(ItemDeltaRet, ItemXFNAR(ItemXNdx), False)
                AddItemToARandCollection(ItemXFNAR(ItemXNdx), ORItemDeltaRet, Nothing, ORItemDeltaRet.ortype, -9999, False, Nothing, "")
                ItemXConfirmedAR(k) = True

                ThisCacheItemNdx = k
                ItemXNdx = k + 1
                sWhatU = "N"
                'mark objects used for caching
                qbCommon.ItemCollection.Add(ORItemDeltaRet)
AddToItemCollection:
                If Not IsNothing(pOutIndAR) Then pOutIndAR(cAR) = sWhatU
                cAR = cAR + 1
            Next
            CollectionClear(ItemDeltaCollection)
        End If

        fnDebug("Cache Add Delta Items Exit ")

        CacheAddDeltaItems = True
        Exit Function
Err_Renamed:
        Ern = Err.Number
        Erd = Err.Description
        ' Error 438, an object lacking the requested property or method, resumes at the next
        ' statement, so an item type without, say, FullName does not stop the merge.
        If Ern = 438 Then
            Resume Next
        End If
        Msg = "Cache Add Delta Item Err=" & Ern & " " & Erd
        If MyTesting Then
            Stop
            Resume
        End If
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & vbTab & vbTab & Msg, _
                         "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False)
    End Function
    ''' <summary>
    ''' Sends one ListDeleted request for the given list types and deleted-date range and returns
    ''' results through the ByRef outputs: each deleted record goes into pListDeletedRetListOf and
    ''' its ListID into pOutTxnIDAR at the same index. A non-zero status or an empty detail leaves
    ''' both outputs empty. The Boolean result is not assigned.
    ''' </summary>
    Public Function ListDeletedQuerySub(pTypeAR() As ENListDelType, ByRef pListDeletedRetListOf As List(Of IListDeletedRet), Optional ByVal pFromDate As String = "",
                    Optional pToDate As String = "", Optional ByRef pOutTxnIDAR As String() = Nothing, Optional ByRef pOutReason As String = "") As Boolean
        ' Caching collection must be filtered. ListDelets can only
        ' handle time stamps from the last export or transaCtion listings
        ' (customers, vendors, accountts, Items, Sales taxxes,..).
        pListDeletedRetListOf = New List(Of IListDeletedRet)
        ' Both outputs start empty, so a failed request leaves nothing behind from an earlier
        ' call.
        pOutTxnIDAR = New String() {}
        ' The shared request set is cleared so that only this query is sent.
        qbCommon.RequestMsgSetD.ClearRequests()

        ListDeletedQuery = qbCommon.RequestMsgSetD.AppendListDeletedQueryRq()


        Dim i As Integer

        ' Each requested type is added to the query's ListDelTypeList.
        For Each delETypeEN As ENListDelType In pTypeAR
            ListDeletedQuery.ListDelTypeList.Add(delETypeEN)
        Next


        ' Both dates are passed as text through QBSetVal.
        QBSetVal(ListDeletedQuery.DeletedDateRangeFilter.FromDeletedDate, pFromDate)
        QBSetVal(ListDeletedQuery.DeletedDateRangeFilter.ToDeletedDate, pToDate)

        qbCommon.ResponseMsgSetD = qbCommon.QBSessionManager.DoRequests(qbCommon.RequestMsgSetD)

        qbCommon.ResponseList = qbCommon.ResponseMsgSetD.ResponseList
        ' Only one request was appended, so the first response is the only one to read.
        qbCommon.Response = qbCommon.ResponseList.GetAt(0)
        If qbCommon.Response.StatusCode = 0 Then
            If qbCommon.Response.Detail IsNot Nothing Then
                Dim ListDeletedRetList As IListDeletedRetList
                ListDeletedRetList = qbCommon.Response.Detail
                i = ListDeletedRetList.Count
                ' ReDim to Count-1 sizes the array to Count entries; e.g. 3 deleted records give
                ' indexes 0 to 2.
                ReDim pOutTxnIDAR(i - 1)
                For i = 0 To ListDeletedRetList.Count - 1 Step 1
                    ListDeletedRet = ListDeletedRetList.GetAt(i)
                    pListDeletedRetListOf.Add(ListDeletedRet)
                    pOutTxnIDAR(i) = ListDeletedRet.ListID.GetValue
                Next
            End If
        End If
    End Function
End Module
