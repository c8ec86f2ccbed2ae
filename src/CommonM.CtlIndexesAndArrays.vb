' Helpers here treat WinForms controls named like "_Base_N" as control arrays. They also flatten
' each form's nested controls into one collection held in the shared FormsAR and CtlCollectionAR
' arrays. Small string utilities handle trailing slashes, delimiter choice, filling blank fields
' from the previous row and rewriting control-character tokens. CreateCtlCollection stores the
' form itself as item 1 of its collection, and GetARCollNdxFromFormName finds a collection by
' comparing a name with that first item. Error paths stop in the debugger when MyTesting is set
' and otherwise report through fnDebug or DoErrorsNoReturn.
Imports TransImporter4.aTransImporterM
Imports TransImporter4.CommonHeaderIIFM
Imports TransImporter4.CommonHeadingsM
Imports TransImporter4.qbCommon

Partial Module CommonM

    Public Function GetIndex(pCTL As Control) As Short
        GetIndex = GetCTLIndex(pCTL)
    End Function
    ''' <summary>
    ''' Only names that start with "_" and whose text after the second underscore is numeric give an
    ''' index. For example, "_cbo_12" passes "12" to ValDecSymFun, while "txtName" or "_cbo_x" give
    ''' -1.
    ''' </summary>
    Public Function GetCTLIndex(pCTL As Control) As Short
        Dim Ndx As Integer = 0
        Dim CTL$ = "", AR$ = ""
        CTL = pCTL.Name
        If Left(CTL, 1) = "_" Then
            Ndx = InStr(2, CTL, "_")
            AR = Mid(CTL, Ndx + 1)
            If IsNumeric(AR) Then
                Return ValDecSymFun(AR, "")
            End If
        End If
        Return -1
    End Function
    ''' <summary>
    ''' The result counts only collections that are not Nothing, including empty ones, so it is a
    ''' 1-based position among them. It is the position of the first collection whose item 1 matches
    ''' pName, ignoring case. With no match it is the count of all non-Nothing collections; on error
    ''' it is 0.
    ''' </summary>
    Public Function GetARCollNdxFromFormName(pName As String) As Short
        Dim Coll As Collection, FNdx As Short = 0, aCTL As Control
        On Error GoTo Err_
        WhereAT = "Get AR Coll Ndx from From Name Enter " & pName
        For Each Coll In CtlCollectionAR
            If Coll Is Nothing Then Continue For
            FNdx += 1
            If Coll.Count < 1 Then Continue For

            aCTL = Coll.Item(1)
            If UCase(pName) = UCase(aCTL.Name) Then Exit For
        Next
        WhereAT = "Get AR Coll Ndx from From Name Exit " & pName
        Return FNdx
Err_:
        Ern = Err.Number : Erd = Err.Description
        Msg = "Get AR Coll Ndx From Form Name Err=" & Ern & " " & Erd & " " & WhereAT
        If MyTesting Then Stop : Resume
        fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
    End Function
    ''' <summary>
    ''' Static Working, NtIdx and oldO are shared across every call and every recursion level. oldO
    ''' holds the current recursion depth, Working holds the name of the parent being walked, and
    ''' NtIdx holds the child index to resume from. The function always returns Nothing; its work is
    ''' done through CtlCollectionAR.
    ''' </summary>
    Public Function CreateCtlCollection(pCtl As Control, Optional pFormNdx As Short = -3) As Control
        Static Working As String = "", oldO As Integer = 0
        Static NtIdx As Integer
        Dim NdxNxt As Integer, cnt As Integer, Nm As String, Ndx As Integer = -3
        Dim CTL As Control, FNx As Short = -9391
        On Error GoTo Err_

        cnt = 0
        Ndx = -3
        ' A caller-supplied slot, as in the recursive call, skips the form lookup so that
        ' descendants land in the same collection as their form.
        If pFormNdx > -1 Then
            FNx = pFormNdx
        Else
            ' cnt advances only over occupied entries, and Ndx remembers the cnt value seen at the
            ' first empty entry so that a new form can reuse it.
            For Each FRM In FormsAR
                If Not FRM Is Nothing Then
                    If pCtl.Name = FRM.Name Then FNx = cnt : Exit For
                    cnt += 1
                Else
                    If Ndx < 0 Then Ndx = cnt
                End If
            Next
            If FNx < 0 Then
                If Not TypeOf pCtl Is Form Then CloseWmsg("First ctl is not a form, Ctl=" & pCtl.Name)
                ' Grows all three parallel arrays together so that one slot index stays valid in
                ' each of them.
                If cnt > UBound(CtlCollectionAR) Then
                    ReDim Preserve FormsAR(cnt + 1), CtlCollectionAR(cnt + 1), FormsNdxAR(cnt + 1)
                    CollectionClear(CtlCollectionAR(cnt + 1), "")
                End If
                If Ndx < 0 Then Ndx = cnt

                ' The form becomes item 1 of its freshly cleared collection, which is the item
                ' GetARCollNdxFromFormName compares names against.
                FormsAR(Ndx) = pCtl
                CollectionClear(CtlCollectionAR(Ndx), "")
                CtlCollectionAR(Ndx).Add(pCtl)
                FNx = Ndx
            End If
        End If
        oldO += 1
        NdxNxt = NtIdx
        ' The loop resumes from the saved NtIdx only when it is re-entered for the same parent;
        ' any other parent starts at child 0.
        If Working <> pCtl.Name Then NdxNxt = 0
        For cnt = NdxNxt To pCtl.Controls.Count - 1
            NtIdx = cnt + 1
            CTL = pCtl.Controls(cnt)
            Nm = CTL.Name
            If InStr(Nm, "dtpFrom") > 0 Then cnt = cnt
            Working = pCtl.Name
            ' Children are added depth-first: each child goes in, then all of its descendants go
            ' in before the next sibling.
            CtlCollectionAR(FNx).Add(CTL)
            If CTL.Controls.Count > 0 Then
                CTL = CreateCtlCollection(CTL, FNx)
            End If
        Next
        NtIdx = -998
        oldO -= 1
        cnt = CtlCollectionAR(FNx).Count
        ' Working is cleared only once the outermost call finishes, so the next top-level call
        ' starts fresh.
        If oldO = 0 Then Working = ""
        NtIdx = 0
        Return Nothing
Err_:
        Ern = Err.Number : Erd = Err.Description
        Msg = "Create Ctl Collection Err=" & Ern & " hex(" & Hex(Ern) & ") " & Erd
        If MyTesting Then Stop : Resume
        DoErrorsNoReturn(Msg, Crit, MsgYesNo, MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
    End Function
    ''' <summary>
    ''' Trims first and leaves an empty result empty. For example, " a/b " gives "a/b/", and "a/b/"
    ''' comes back unchanged.
    ''' </summary>
    Public Function slashAddBack(pS As String, Optional pEndWith As String = "/") As String
        pS = pS.Trim
        If pS = "" Then
            Return pS
        ElseIf pS.EndsWith(pEndWith) Then
            Return pS
        Else
            Return pS & pEndWith
        End If
    End Function
    Public Function DecodePSWD(ByRef pPSWD As String, Optional ByRef pOutReason As String = "") As String
        Dim RtS As String = pPSWD
        pOutReason = ""
        Try
            If pPSWD = "" Then
            End If
        Catch ex As Exception
            Ern = Err.Number : Erd = ex.Message
            pOutReason = "De code PSWD Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then
                pOutReason = pOutReason & " " & ex.InnerException.Message
            End If
            Call Right(ex.StackTrace, 10)
            If MyTesting Then Stop
            DoErrorsNoReturn(pOutReason, "ERROR" & t & InCntWorkingOn & t & TheName & t & pOutReason, MsgYesNo, MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        End Try
        Return RtS
    End Function
    Public Function DecodePSWD_2023_07_25(pPSWD As String, Optional ByRef pOutReason As String = "") As String
        Dim I As Integer, IA As Integer
        Dim CS As String, RtS As String
        Dim RtStr As String = pPSWD
        pOutReason = ""
        Try
            If Len(pPSWD) = 0 Then Exit Try
            CS = pPSWD
            RtS = ""
            WhereAT = "De code pswd " & ThisStoreNdx & " " & WhereAT
            For I = 1 To Len(CS)
                WhereAT = "De code pswd " & ThisStoreNdx & "," & I
                ' Each character code is lowered by its 1-based position; for example, "b" in
                ' position 1 becomes "a".
                IA = Asc(Mid(CS, I, 1)) - I
                RtS = RtS & Chr(IA)
            Next
            ' Passwords shorter than 10 characters are reported as a format error.
            If Len(pPSWD) - 9 < 1 Then
                Msg = "Password format error for store, index=" & ThisStoreNdx & ", len=" & Len(pPSWD)
                DoErrorsNoReturn(Msg, "ERROR" & t & t & t & Msg, MsgYesNo, MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
            Else
                Call Mid(RtS, 5, Len(pPSWD) - 9)
            End If
        Catch ex As Exception
            Ern = Err.Number : Erd = ex.Message
            pOutReason = "De code PSWD Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then
                pOutReason = pOutReason & " " & ex.InnerException.Message
            End If
            Call Right(ex.StackTrace, 10)
            If MyTesting Then Stop
            DoErrorsNoReturn(pOutReason, "ERROR" & t & InCntWorkingOn & t & TheName & t & pOutReason, MsgYesNo, MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        End Try
        Return RtStr
    End Function
    ''' <summary>
    ''' Shadows Application.DoEvents for callers in this module and skips message pumping entirely
    ''' while DoingMonitorRun is set.
    ''' </summary>
    Public Sub DoEvents()
        If DoingMonitorRun Then Exit Sub
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' A non-blank delimiter setting always wins. UCase is applied to the whole setting, so "[tab]"
    ''' matches too and is replaced with t. Without a setting, a comma anywhere beats t because it
    ''' is tested last, and text with neither gives "". On error the function falls through and
    ''' returns Nothing.
    ''' </summary>
    Public Function GetDLM(ByVal pS As String) As String
        Dim I As String = ""
        Dim dlmd As Integer = 0, csvd As Integer = 0
        On Error GoTo Err_
        dlmd = InStr(pS, t)
        csvd = InStr(pS, ",")
        If Trim(FormSettings.cboDLM.Text) <> "" Then
            I = Trim(Replace(UCase(FormSettings.cboDLM.Text), "[TAB]", t))
        Else
            If dlmd > 0 Then I = t
            If csvd > 0 Then I = ","
        End If
        Return I
Err_:
        Ern = Err.Number : Erd = Err.Description
        Msg = "Get DLMD Err=" & Ern & " " & Erd
        If MyTesting Then Stop : Resume
    End Function
    Public Function AaaCopyArray(pAR As Array) As Array
        ' The copied array must be convertible to Object(), or CType throws.
        Return CType(VB6CopyArray(pAR), Object())
    End Function
    ''' <summary>
    ''' Unlike slashAddBack, this does not trim, and it leaves pS itself unchanged even though pS is
    ''' passed ByRef.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> Public Function SlashAdd(ByRef pS As String, Optional pChar As String = "\") As String
        Dim RtS = pS
        If RtS <> "" AndAlso Not RtS.EndsWith(pChar) Then RtS = RtS & pChar
        Return RtS
    End Function ' Slash
    ''' <summary>
    ''' Removes at most one trailing backslash; for example, "C:\x\\" becomes "C:\x\".
    ''' </summary>
    Public Function SlashRemove(pS As String) As String
        Dim oS = pS, RtS = pS
        If oS <> "" Then
            If Right(oS, 1) = "\" Then oS = Left(oS, Len(oS) - 1)
            RtS = oS
        End If
        Return RtS
    End Function ' Slash
    Function CopyPrevRow(ByRef pFlds() As String, ByRef pOutNxtFlds() As String, Optional ByRef pOutReason As String = "") As Boolean
        Dim rtB As Boolean
        Dim nxtcustNdx As Integer, LastchkNdx As Integer, custNdx As Integer
        Dim nxtcustN As String, LastchkN As String, custN As String
        pOutReason = ""
        retB = False
        On Error GoTo Err_

        ' An all-blank next row returns False with the reason "Null Out" and copies nothing.
        If Trim(Join(pOutNxtFlds, "")) = "" Then pOutReason = "Null Out" : GoTo ExitFunction

        GetIfThereEither(nxtcustN, 17, False, Nothing, pOutNxtFlds, False, False, "", 0, True, nxtcustNdx, "", "")
        GetIfThereEither(LastchkN, 36, False, Nothing, pOutNxtFlds, False, False, "", 0, True, LastchkNdx, "", "")
        GetIfThereEither(custN, 35, False, Nothing, pOutNxtFlds, False, False, "", 0, True, custNdx, "", "")
        If nxtcustN = "" AndAlso LastchkN = "" AndAlso custN = "" Then
            ' When none of the three looked-up fields holds a value, every blank field takes the
            ' previous row's value. The loop runs over every index present in both arguments.
            For nxtcustNdx = 0 To Math.Min(UBound(pOutNxtFlds), UBound(pFlds))
                If pOutNxtFlds(nxtcustNdx) = "" Then pOutNxtFlds(nxtcustNdx) = pFlds(nxtcustNdx)
            Next
            GoTo Rtn
        End If
        ' When any of the three looked-up values is set, only those three positions are filled
        ' from the previous row, each only if it is blank and its index is -1 or higher.
        If nxtcustNdx > -1 Then
            If pOutNxtFlds(nxtcustNdx) = "" Then pOutNxtFlds(nxtcustNdx) = pFlds(nxtcustNdx)
        End If
        If LastchkNdx > -1 Then
            If pOutNxtFlds(LastchkNdx) = "" Then pOutNxtFlds(LastchkNdx) = pFlds(LastchkNdx)
        End If
        If custNdx > -1 Then
            If pOutNxtFlds(custNdx) = "" Then pOutNxtFlds(custNdx) = pFlds(custNdx)
        End If

Rtn:
        rtB = True
ExitFunction:
        CopyPrevRow = rtB
        fnDebug("Copy Prev Row exit " & rtB & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function
Err_:
        Ern = Err.Number : Erd = Err.Description
        Msg = "Copy Prev Row Err=" & Ern & " " & Erd
        If MyTesting Then Stop : Resume
        pOutReason = Msg
        DoErrorsNoReturn(Msg, "CRITICAL" & t & t & t & Msg, MsgYesNo, MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        Resume ExitFunction
    End Function
    ''' <summary>
    ''' Works on one field of pFlds, located through pNdxAR and pNdx, or, when pFlds is Nothing, on
    ''' pOutInToFld. It returns False only when both inputs are absent, and True when the settings
    ''' checkbox disables conversion.
    ''' </summary>
    Public Function DoCommonTranslate(Optional ByRef pFlds() As String = Nothing, Optional pNdx As Short = -3, Optional pNdxAR() As Short = Nothing, Optional ByRef pOutInToFld As String = "", Optional ByRef pOutReason As String = "") As Boolean
        Dim FromToFld As String
        Dim IsOK As Boolean
        retB = False
        If pFlds Is Nothing AndAlso pOutInToFld = "" Then pOutReason = "Flds and fld are nothing " : GoTo ExitFunction

        If FormSettingsBase.chkDontConvertPgmChars.Checked Then GoTo Rtn
        If pFlds IsNot Nothing Then
            GetIfThere(FromToFld, pNdxAR, pNdx, pFlds, False, 0)
        Else
            FromToFld = pOutInToFld
        End If
        Dim tFld As String = FromToFld
        ' Because VB has no string escapes, "\t" here is the two-character sequence backslash-t.
        ' NLc is replaced before CRc and LFc.
        FromToFld = Replace(Replace(Replace(Replace(FromToFld, NLc, qbNL), "\t", qbTab), CRc, qbCR), LFc, qbLF)
        ' Writes back only when a replacement changed the text.
        If FromToFld <> tFld Then
            If pFlds IsNot Nothing Then
                Call PutIfThere(FromToFld, pNdxAR, pNdx, pFlds, 0)
            Else
                pOutInToFld = FromToFld
            End If
        End If
Rtn:
        IsOK = True
ExitFunction:
        DoCommonTranslate = IsOK
    End Function
    Public Sub RemoveTabPages(pTabControl As TabControl, Optional pDoTabCnt As Boolean = False)
        Dim I As Short = 0
        On Error GoTo Err_
        If MyTesting Then Exit Sub
        ' Removes pages whose caption starts with "Tab ", "Internal" or "TabPage"; the whole
        ' routine is skipped when MyTesting is set.
        For Each TabPage In pTabControl.TabPages
            If TabPage.Text.StartsWith("Tab ") OrElse TabPage.Text.StartsWith("Internal") OrElse TabPage.Text.StartsWith("TabPage") Then pTabControl.TabPages.Remove(TabPage)
            I += 1
        Next
        Exit Sub

Err_:
        Ern = Err.Number : Erd = Err.Description
        Msg = "Remove Tab Pages Err=" & Ern & " " & Erd
        If MyTesting Then Stop : Resume
        fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
    End Sub
    Public Function FindControl(ByVal pMain As Control, ByVal pName As String) As Control
        Dim CTL As Control
        Return CTL
    End Function
    Public Sub MakeCtlArray(ByRef pCtl As ToolStripMenuItem, ByRef pListOf As List(Of ToolStripMenuItem), pNo As Integer, pMainControl As Control)
        Dim BaseName As String
        On Error GoTo Err_
        ' The name must contain at least one underscore, or AR(1) raises an error, which is logged
        ' before Resume Next carries on with the list.
        Dim AR() As String = Split(pCtl.Name, "_")
        BaseName = AR(1)
        pListOf = New List(Of ToolStripMenuItem)
        pListOf.Add(FormMain._mnuViews_0)
        pListOf.Add(FormMain._mnuViews_1)
        pListOf.Add(FormMain._mnuViews_2)
        pListOf.Add(FormMain._mnuViews_3)
        pListOf.Add(FormMain._mnuViews_4)
        pListOf.Add(FormMain._mnuViews_5)
        pListOf.Add(FormMain._mnuViews_6)
        pListOf.Add(FormMain._mnuViews_7)
        pListOf.Add(FormMain._mnuViews_8)
        Exit Sub
Err_:
        Ern = Err.Number : Erd = Err.Description
        Msg = "Make Ctl Arry (2) Err=" & Ern & " " & Erd
        If MyTesting Then Stop : Resume
        fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
        Resume Next
    End Sub
    ''' <summary>
    ''' For a name such as "_txtX_0", Split gives "", "txtX" and "0", so BaseName is "txtX". The
    ''' list is then typed to match the control's class.
    ''' </summary>
    Public Sub MakeCtlArray(ByRef pCtl As Control, ByRef pListOf As Object, pNo As Integer, pMainControl As Control)
        Dim Cnt As Integer = 0
        Dim CtlName As String = ""
        Dim BaseName As String = ""
        On Error GoTo Err_
        Dim Found() As Control
        Dim AR() As String = Split(pCtl.Name, "_")
        BaseName = AR(1)
        If TypeOf pCtl Is ComboBox Then
            pListOf = New List(Of ComboBox)
        ElseIf TypeOf pCtl Is TextBox Then
            pListOf = New List(Of TextBox)
        ElseIf TypeOf pCtl Is CheckBox Then
            pListOf = New List(Of CheckBox)
        ElseIf TypeOf pCtl Is RadioButton Then
            pListOf = New List(Of RadioButton)
        ElseIf TypeOf pCtl Is Label Then
            pListOf = New List(Of Label)
        ElseIf TypeOf pCtl Is CheckedListBox Then
            pListOf = New List(Of CheckedListBox)
        ElseIf TypeOf pCtl Is Button Then
            pListOf = New List(Of Button)
        ElseIf TypeOf pCtl Is GroupBox Then
            pListOf = New List(Of GroupBox)
        ElseIf TypeOf pCtl Is ListBox Then
            pListOf = New List(Of ListBox)
        ElseIf TypeOf pCtl Is DateTimePicker Then
            pListOf = New List(Of DateTimePicker)
        Else
            MsgBox("Unknown control type for " & pCtl.Name)
            Cnt = Cnt
            Exit Sub
        End If
        ' Indices 0 through pNo inclusive are searched recursively through all of pMainControl's
        ' descendants. A missing index is skipped, so list positions can differ from the numeric
        ' suffixes.
        For Cnt = 0 To pNo
            CtlName = "_" & BaseName & "_" & Cnt
            Found = pMainControl.Controls.Find(CtlName, True)
            If Found IsNot Nothing AndAlso Found.Length > 0 Then
                CTL = Found(0)
                pListOf.Add(CTL)
            End If
        Next
        Exit Sub
Err_:
        Ern = Err.Number : Erd = Err.Description
        Msg = "Make Ctl Arry (2) Err=" & Ern & " " & Erd
        If MyTesting Then Stop : Resume
        fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
        ' Resume Next continues with the statement after the one that failed.
        Resume Next
    End Sub

End Module
