' Keeps shared module state and provides housekeeping routines. These routines prune aged files
' and name-dated backup binaries from a folder, replace a VB Collection item by position, copy one
' QBFC customer record into qbCommon's customer arrays, and choose which ini file path is active.
' The routines share the public fields here: WhereAT marks progress, Ern, Erd and Msg hold the
' last error, and iniFFn with the bIniIn flags records which ini copy is in use. Failures are
' logged through fnDebug or shown through DoErrorsNoReturn instead of being raised, so callers see
' them only as a False or empty return.
Imports Interop.QBFC16
Imports System.Reflection
Imports System.Xml.Serialization
Imports System.IO
Imports Microsoft.Win32
Module CommonM

    ''' <summary>
    ''' Program Files ini path, recorded by GetINIFFN so it can switch back from the user-data copy.
    ''' </summary>
    Public iniFFnInPgmfiles As String
    ''' <summary>
    ''' When True, GetINIFFN's frmMain mode selects the user-data ini; it is set from the registry
    ''' Config value and cleared by the chk mode.
    ''' </summary>
    Public bIniInUserAppData As Boolean
    Public bProdPathInUserAppData As Boolean
    Public L2 As Integer
    Public L As Integer

    Public sAR() As String

    ''' <summary>
    ''' Backup date parsed from a file name in DeleteOldFiles.
    ''' </summary>
    Public Dt1 As Date

    ''' <summary>
    ''' Prompt text passed to DoErrorsNoReturn together with MsgBoxStyle.YesNo.
    ''' </summary>
    Public Const MsgYesNo As String = "YES to continue, NO to terminate"

    Public Msg As String
    Public MyTesting As Boolean

    Public SysFileObj As Scripting.FileSystemObject

    ''' <summary>
    ''' Edition level; GetINIFFN treats values below 9 as editions without the user-data ini option
    ''' and uses it to index pvLevelsAR.
    ''' </summary>
    Public thisPV As Short

    Public iniFn As String, iniFFn As String

    ''' <summary>
    ''' Progress marker set before risky steps so error messages can say where the failure happened.
    ''' </summary>
    Public WhereAT As String
    Public InCntWorkingOn As Int32
    Public Const Info As String = "INFO"
    ''' <summary>
    ''' Number and description of the most recent error caught by this module's handlers.
    ''' </summary>
    Public Ern As Int32, Erd As String



   ''' <summary>
   ''' Deletes aged files that match a pattern in one folder. Returns True when pruning is disabled
   ''' or the scan finishes, and False when the folder is missing, the name has no folder part, or
   ''' an error ends the scan.
   ''' </summary>
   Public Function DeleteOldFiles(Optional ByRef pPath As String = "", _
       Optional ByRef pFn As String = "", Optional ByRef pDays As Short = 7, _
        Optional ByRef pSep As String = "_", _
        Optional ByRef pFFn As String = "", _
    Optional ByRef pUseCreateDate As Boolean = False, Optional ByVal pReportErr As Boolean = True) As Boolean


        Dim InFile As String = ""
        Dim Fn30 As String
        Dim Df23 As String = "", Df As String, Path As String = ""
        Dim i As Integer, n As Integer, s As Integer
        Dim Ar() As String, Ar2() As String
        Dim ts As Scripting.File
        Dim WhereAt11 As String
        On Error GoTo L8
        WhereAt11 = ("Delete Old Files Entered " & pDays & ", " & pPath & ", " & pFn)
        fnDebug(WhereAt11, 5, False, True, True, False, False, False, 2000000, 0, "")
        ' A pDays of 0 or above 998 turns pruning off and counts as success.
        If pDays > 998 OrElse pDays = 0 Then
            Return True
        End If
        If Len(pPath) > 0 Then
            Path = pPath
        End If
        If Len(pFn) > 0 Then
            InFile = pFn
        End If
        If Right(Path, 1) <> "\" Then Path = Path & "\"
        If Not My.Computer.FileSystem.DirectoryExists(Path) Then Exit Function
        Fn30 = Path & InFile
        ' pFFn, a full path ending in a pattern, overrides pPath and pFn. Either way the last
        ' segment becomes the pattern and the rest the folder: C:\Logs\*.txt gives folder C:\Logs\
        ' and pattern *.txt.
        If Len(pFFn) > 0 Then Fn30 = pFFn
        If Len(Fn30) > 0 Then
            Ar = Split(Fn30, "\")
            n = UBound(Ar)
            If n < 1 Then GoTo L7

            Fn30 = Ar(n)
            Ar2 = Split(Fn30, ".")
            s = UBound(Ar2)
            If s < 0 Then GoTo L7
            InFile = Ar(n)
            Df23 = Ar2(s)
            Ar(n) = ""
            Path = Join(Ar, "\")
            ' Collapses a doubled trailing backslash left by the join.
            If Right(Path, 2) = "\\" Then Path = Left(Path, Len(Path) - 1)
        End If
        WhereAT = "DOF, FilFind " & Path & " " & InFile
        With My.Forms.frmMain

            ' The file-list control on frmMain does the wildcard matching, and Refresh lists the
            ' matches.
            .filFind.Path = Path
            .filFind.Pattern = InFile
            .filFind.Refresh()


            For i = 0 To aTransImporterM.FormMain.filFind.Items.Count - 1
                InFile = .filFind.Items(i).ToString
                ' An empty entry ends the scan early.
                If InFile = "" Then Exit For


                ' Backup binaries are aged by the date in their name, not by file time.
                If LCase(InFile).Contains(".exe.bak") OrElse _
                    LCase(InFile).Contains(".dll.bak") Then
                    ' With a TransImporter4_ prefix the date is the second underscore field.
                    ' Otherwise the prefix characters are dropped and the date is the first field,
                    ' so TransImporter4_YYYYMMDD_x.exe.bak yields YYYYMMDD.
                    If InFile.StartsWith("TransImporter4_") Then
                        n = 1
                        Df = InFile
                    Else
                        n = 0
                        Df = Mid(InFile, Len("TransImporter4") + 1)
                    End If
                    sAR = Split(Df, "_")
                    If sAR.Length > 0 Then
                        ' The first four characters are the year, characters 5-6 the month and the
                        ' last two the day, so YYYYMMDD becomes YYYY-MM-DD; names that do not
                        ' parse are skipped.
                        Df = Left(sAR(n), 4) & "-" & Mid(sAR(n), 5, 2) & "-" & Right(sAR(n), 2)
                        If Not IsDate(Df) Then
                            Continue For
                        End If
                        Dt1 = CDate(Df)
                        Dim DiffDays As Long
                        DiffDays = DateDiff(DateInterval.Day, Dt1, Now)
                        If DiffDays > pDays Then
                            Fn30 = .filFind.Path & "\" & InFile
                            WhereAt11 = ("Delete Old exe back files " & Fn30) : fnDebug(WhereAt11, 5, False, True, True, False, False, False, 2000000, 0, "")
                            Kill(Fn30)
                        End If
                    End If
                    ' Backups never reach the last-modified check below, even when they are kept.
                    Continue For
                End If
NextCkOlddExe:
                ts = SysFileObj.GetFile(Path & InFile)
                Df23 = ts.DateLastModified
                Dim xDays As Integer

                ' Today is at midnight while the file time carries a time of day, and the Integer
                ' assignment rounds. A file modified at 18:00 ten calendar days ago gives 9.25,
                ' stored as 9.
                xDays = Val(Date.Today.ToOADate - CDate(Df23).ToOADate)
                ' The threshold is pDays passed through ValDecSymFun, and only files strictly
                ' older are deleted.
                If xDays > ValDecSymFun(pDays, WhereAt11) Then
                    Fn30 = .filFind.Path & "\" & InFile
                    WhereAt11 = ("Delete Old file " & Fn30) : fnDebug(WhereAt11, 5, False, True, True, False, False, False, 2000000, 0, "")
                    If My.Computer.FileSystem.FileExists(Fn30) Then
                        ' A failed delete is ignored so that one locked file does not end the
                        ' scan; the normal handler is restored right after.
                        On Error Resume Next
                        Kill(Fn30)
                    End If
                    On Error GoTo L8
                    Continue For
                End If
            Next

            ' Set only after every listed file has been handled.
            DeleteOldFiles = True
        End With
L7:
        WhereAt11 = "Delete Old Files Exit " & DeleteOldFiles & " " & pDays
        fnDebug(WhereAt11, 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function

L8:
        WhereAT = WhereAT & " ErrX"
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Delete old files err=" & Ern & " " & Erd
        ' In testing, Stop breaks into the debugger and Resume retries the failing statement.
        If MyTesting Then Stop : Resume
        ' For error numbers 71 through 79, the folder, pattern and last full path are added to the
        ' message.
        If Ern > 70 AndAlso Ern < 80 Then
            Fn30 = Path & " " & InFile & NL & Fn30
            Msg = Msg & " " & Fn30
        End If
        If pReportErr Then
            DoErrorsNoReturn(Msg, Info & vbTab & vbTab & vbTab & Msg & " " & WhereAT, MsgYesNo, MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        Else
            fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
        End If
        ' Resuming at the exit returns the value set so far, which is False unless the loop
        ' finished.
        Resume L7
    End Function


#Region "Delete old files calls fnfindoldfiles"

    ''' <summary>
    ''' Replaces the item at 1-based position pIndex. With count 5 and index 3, Remove leaves 4
    ''' items and Add before 3 puts pObj back at 3. Returns False when pIndex exceeds the count or a
    ''' collection call fails.
    ''' </summary>
    Public Function CollectionReplace(ByRef pCol As Collection, ByRef pIndex As Object, ByRef pObj As Object, _
     Optional ByRef pID As Object = "") As Boolean

        Dim iCnt As Integer


        On Error GoTo L0
        iCnt = pCol.Count
        L = -988
        ' pID only labels the error message.
        If pIndex > iCnt Then
            If MyTesting Then Stop
            Msg = "Collection item # > count - cache cannot be loaded " & pID
            DoErrorsNoReturn(Msg, ErrorToString() & vbTab & vbTab & vbTab & Msg, MsgYesNo, MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
            Exit Function
        End If
        pCol.Remove(pIndex)
        ' The third argument of Collection.Add is Before. When pIndex is below the old count,
        ' inserting before pIndex puts the new item back in the same position; the last item is
        ' appended in its place. No key is passed, so any key the old item had is lost.
        If pIndex = iCnt Then
            pCol.Add(pObj)
        Else
            pCol.Add(pObj, , pIndex)
        End If
        Return True
' Errors, including an index that Remove rejects, are logged and the function returns False.
L0:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Collection Replace Err=" & Err.Number & " " & Erd
        If MyTesting Then Stop : Resume
        fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
    End Function

#Region "creating cache for AR functions"

    ''' <summary>
    ''' Copies one customer record into slot pNdx of qbCommon's parallel customer arrays and returns
    ''' True unless an unexpected error is logged.
    ''' </summary>
    Public Function AddCustomerToARFromRet(ByRef pRet As Interop.QBFC16.ICustomerRet, ByRef pNdx As Integer, _
        Optional ByRef pMarkConfirmed As Boolean = True, _
        Optional ByRef pCustomerDeltaRet As Object = Nothing, _
        Optional ByRef pOutReason As String = "") As Boolean


        On Error GoTo L0
        pOutReason = ""
        Dim i As Integer
        Dim mType As Short

        If Not pCustomerDeltaRet Is Nothing Then qbCommon.QBGetVal(QBCache.CustomerDeltaRet.Name, qbCommon.CustomerNameAR(pNdx), False, False, False)
        WhereAT = "AD2ARFR, Entry " & pNdx

        qbCommon.CheckCustomerBounds(False, 500, 100, -9)
        qbCommon.QBGetValFN(pRet, qbCommon.CustomerFNAR(pNdx), False)
        qbCommon.QBGetVal(pRet.Name, qbCommon.CustomerNameAR(pNdx), False, False, False)
        qbCommon.QBGetValFN(pRet.CustomerTypeRef, qbCommon.CustomerTypeAR(pNdx), False)

        qbCommon.QBGetVal(pRet.AccountNumber, qbCommon.CustomerAccntNoAR(pNdx), False, False, False)
        qbCommon.CustomerAccntNoUCAR(pNdx) = qbCommon.CustomerAccntNoAR(pNdx)
        qbCommon.QBGetVal(pRet.ResaleNumber, qbCommon.CustomerResaleNoAR(pNdx), False, False, False)
        qbCommon.CustomerEditSequenceAR(pNdx) = pRet.EditSequence.GetValue
        qbCommon.CustomerListIDAR(pNdx) = pRet.ListID.GetValue

        ' With pMarkConfirmed False, an existing confirmed flag keeps its value.
        If pMarkConfirmed Then qbCommon.CustomerConfirmedAR(pNdx) = True

        mType = 0
        If Not pRet.DataExtRetList Is Nothing Then
            mType = pRet.DataExtRetList.Count
            WhereAT = "AD2ARFR, DataExt " & pNdx & "/" & mType & "/" & qbCommon.CustomerNdx
            ' Custom fields are filed by their position in the DataExt list under
            ' qbCommon.CustomerNdx rather than pNdx.
            For i = 0 To pRet.DataExtRetList.Count - 1
                qbCommon.DataExtRet = pRet.DataExtRetList.GetAt(i)

                qbCommon.DataExtName = qbCommon.DataExtRet.DataExtName.GetValue
                qbCommon.DataExtValue = qbCommon.DataExtRet.DataExtValue.GetValue
                qbCommon.CustomerCustomFldNamesAR(i, qbCommon.CustomerNdx) = qbCommon.DataExtName
                qbCommon.CustomerCustomFldValuesAR(i, qbCommon.CustomerNdx) = qbCommon.DataExtValue


                ' Case-insensitive match against the field name chosen in the custom-fields form's
                ' send-method combo box.
                If UCase(qbCommon.DataExtName) = UCase(aTransImporterM.FormCustomFlds.cboCFCustSendMethod.Text) Then
                    qbCommon.CustomerCFSendMethodAR(qbCommon.CustomerNdx) = qbCommon.DataExtValue
                End If
            Next
        End If

        WhereAT = "AD2ARFR, Get Tax " & pNdx & "/" & qbCommon.CustomerNdx
        ' Resume Next lets a missing tax code, tax item or terms reference skip only that field.
        On Error Resume Next

            qbCommon.QBGetValFN(pRet.SalesTaxCodeRef, qbCommon.CustomerTaxCodeAR(pNdx), False)
            qbCommon.QBGetValFN(pRet.ItemSalesTaxRef, qbCommon.CustomerTaxItemAR(pNdx), False)

            qbCommon.QBGetValFN(pRet.TermsRef, qbCommon.CustomerTermsAR(pNdx), False)


        WhereAT = "AD2ARFR, Get Tax 222" & pNdx & "/" & qbCommon.CustomerNdx
        On Error GoTo L0
        Return True
L0:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Add Customer To AR FromRet Err=" & Err.Number & " " & Erd
        ' Error 438 and -2147220725 resume at the next statement, so the copy continues; any other
        ' error is logged and the function returns False.
        If Ern = 438 Or Ern = -2147220725 Then Resume Next
        If MyTesting Then Stop : Resume
        fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
    End Function


#End Region


    ''' <summary>
    ''' Picks the active ini path according to pWhere, stores it in iniFFn and returns it. Returns
    ''' an empty string when an exception is caught, with the details in pOutReason.
    ''' </summary>
    Public Function GetINIFFN(Optional ByRef pWhere As String = "", Optional ByRef pDoCopy As Boolean = False, Optional ByRef pOutReason As String = "") As String

        Dim Fn1 As String, ProgFn As String, Dr As String, ff2 As String

        GetINIFFN = ""
        pOutReason = ""
        Try


            ' Saves the current iniFFn as the Program Files path, unless it is the user-data copy,
            ' before any branch below can change iniFFn.
            If iniFFn <> iniFFnInUserData Then iniFFnInPgmfiles = iniFFn
            ' chk mode: editions below 9 only get a message. Higher editions revert to the Program
            ' Files ini and write Config = "0" under HKLM, so later default calls stay on that
            ' ini.
            If pWhere = "chk" Then
                If thisPV < 9 Then
                    bIniInUserAppData = False
                    MyMsgBox("This function is not available at the " & pvLevelsAR(thisPV) & " edition", MsgBoxStyle.OkOnly, "", Nothing, Nothing)
                Else
                    bIniInUserAppData = False
                    iniFFn = iniFFnInPgmfiles
                    L2 = RegistryStuff.regCreate_Key_Value(RegistryHive.LocalMachine, "Software\LorveTor\TIM400", "Config", "0", 1)
                    L2 = L2

                End If
            ElseIf pWhere = "frmMain" Then
                ' frmMain mode: below edition 9 the ProdPath ini is always used; otherwise
                ' bIniInUserAppData decides.
                If thisPV < 9 Then
                    bIniInUserAppData = False
                    iniFFn = ProdPath & iniFn
                    iniFFnInPgmfiles = iniFFn
                ElseIf bIniInUserAppData Then
                    iniFFn = iniFFnInUserData
                Else
                    iniFFn = iniFFnInPgmfiles
                End If
            Else

                ' Any other pWhere, CM included, reads the HKLM Config value. "1" selects the
                ' user-data ini and sets both flags; any other value keeps the product-path ini
                ' and clears them.
                iniFFn = LorveTorProdPath & "\" & iniFn
                ff2 = RegistryStuff.regQuery_A_Key(RegistryHive.LocalMachine, "Software\LorveTor\TIM400", "Config", True, "")
                If ff2 = "1" Then
                    iniFFn = iniFFnInUserData
                    bProdPathInUserAppData = True
                    bIniInUserAppData = True
                Else
                    iniFFnInPgmfiles = iniFFn
                    bProdPathInUserAppData = False
                    bIniInUserAppData = False
                End If
            End If


            ' CM mode then switches to the ini in ProdPath, seeding ProdPath first when pDoCopy is
            ' set.
            If pWhere = "CM" Then
                Fn1 = ProdPath & iniFn
                ProgFn = LorveTorProductProgramFiles & "*.*"
                Dr = ProdPath
                Dim Dr3 As String, PP1 As String = LorveTorProductProgramFiles

                Dim tMsg As String
                tMsg = "VistaMsg: checking " & NL & iniFFn & NL & "AllUsersPr=" & Fn1
                fnDebug(tMsg, 5, False, True, True, False, False, False, 2000000, 0, "")
                If pDoCopy Then
                    ' When OsIsVista is set, the copy source becomes the program-data folder. It
                    ' falls back to TransImporter4 under program files when that folder is empty
                    ' or missing.
                    If OsIsVista Then
                        PP1 = LorveTorProductProgramData
                        If PP1 = "" Or Not My.Computer.FileSystem.DirectoryExists(PP1) Then
                            Dr3 = LorveTorProgramFiles & "TransImporter4"
                            PP1 = SlashAdd(Dr3, "\")
                        End If
                        ProgFn = PP1 & "*.*"
                        fnDebug("VistaMsg: copying source no " & ProgFn, 5, False, True, True, False, False, False, 2000000, 0, "")
                    End If
                    fnDebug("VistaMsg: copying " & NL & ProgFn & NL & Dr, 5, False, True, True, False, False, False, 2000000, 0, "")
                    Try
                        ' A copy failure is rethrown to the outer Catch, which points ProdPath
                        ' back at program files.
                        My.Computer.FileSystem.CopyDirectory(PP1, ProdPath)
                    Catch ex As Exception
                        Dim i As Integer
                        i = i
                        Throw
                    End Try
                    Ern = Err.Number
                    Erd = Err.Description
                    fnDebug("VistaMsg: copying done", 5, False, True, True, False, False, False, 2000000, 0, "")
                    Try
                        Dr = Dr & My.Application.Info.AssemblyName & ".exe"
                    Catch ex As Exception
                        Dim i As Integer
                        i = i
                    End Try
                    ' After the copy, top-level .bak, .exe, .dll, .ocx, .tlb and .OLB files in
                    ' ProdPath are deleted, so the copy keeps data but none of these binaries.
                    For Each KillFFn As String In My.Computer.FileSystem.GetFiles(ProdPath, FileIO.SearchOption.SearchTopLevelOnly, "*.bak", "*.exe", "*.dll", "*.ocx", "*.tlb", "*.OLB")
                        Kill(KillFFn)
                    Next

                End If
                iniFFn = Fn1
                fnDebug("VistaMsg: INIFFN=" & iniFFn, 5, False, True, True, False, False, False, 2000000, 0, "")
                ' The notice is only stored in the shared Msg; nothing here displays it.
                Msg = "Now using the Shared Documents file below.  Please do not put or change any files in Program Files but " & NL & "use the folder below instead" & NL & NL & ProdPath
            End If

            fnDebug("Get INI FFN Pre Exit " & iniFFn, 5, False, True, True, False, False, False, 2000000, 0, "")
            GetINIFFN = iniFFn


        Catch ex As Exception
            Ern = Err.Number
            pOutReason = "Get INI FFn Err=" & Ern & " " & ex.Message
            If ex.InnerException IsNot Nothing Then pOutReason = pOutReason & " " & ex.InnerException.Message
            If ex.StackTrace IsNot Nothing Then pOutReason = pOutReason & " " & ex.StackTrace.ToString
            If MyTesting Then Stop
            pOutReason = "Could not create/copy Program Files data to Shared Docs. Using Program Files." & NL & pOutReason
            ' Falls back to the program files folder as the product path for later calls.
            ProdPath = LorveTorProductProgramFiles

            DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, MsgYesNo, MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)

        End Try
        fnDebug("Get INI FFN exit " & GetINIFFN & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")

        Return GetINIFFN
    End Function


#End Region





End Module
