''' <summary>
''' Derives a QuickBooks company file name from an input file name when multi-company selection is
''' switched on in the settings form. The company id is cut from the name after a configured
''' keyword. When no keyword is set, it comes from GetIfThereEither instead. The id is then mapped
''' through MakeReplace using the module's shared find and replace arrays, giving True with the name
''' in pOutFFn or False with the cause in pOutReason.
''' </summary>
Module MultiCompanies

    ''' <summary>
    ''' Parallel find and replace arrays, plus the index below, that MakeReplace uses to turn a
    ''' company id into the file name.
    ''' </summary>
    Public RepQBCompanyFndAR() As String
    Public RepQBCompanyAR() As String
    Public RepQBCompanyFFn As String
    Public RepQBCompanyNdx As Int32

    Public TheQBCompany As String = ""
    Public nxtQBCompany As String = ""
    Public TheQBCompanyRaw As String = ""
    Public nxtQBCompanyRaw As String = ""


    Function GetQBCompanyFFnFrom(Optional ByVal pFn As String = "", Optional ByRef pOutFFn As String = "",
                                 Optional ByRef pOutReason As String = "") As Boolean
        ' Nothing makes the Boolean result False, so every early exit and caught error reports
        ' failure; only reaching the end of the Try sets True.
        GetQBCompanyFFnFrom = Nothing
        pOutReason = ""
        pOutFFn = ""
        Dim CoNdx As Int32, DotNdx As Int32
        Dim TheCo As String
        Dim DebugMsg As String
        Try
            DebugMsg =
        "Get QB Company FFn From Entered " & GetQBCompanyFFnFrom & " " & pOutReason &
        " Active=" & FormSettingsBase.chkQBMultiCompanySelectActive.Checked &
        " Key Word=" & FormSettingsBase.txtQBCompanyCodeKeyword.Text
            fnDebug(DebugMsg)
            ' Each early exit leaves a reason in pOutReason before jumping to the shared exit
            ' logging.
            If thisPV < 9 Then
                pOutReason = "Not in edition"
                GoTo ExitFunction
            End If
            If FormSettingsBase.chkQBMultiCompanySelectActive.Checked = False Then
                pOutReason = "Not active"
                GoTo ExitFunction
            End If
            Dim CoCode As String
            FormSettingsBase.txtQBCompanyCodeKeyword.Text =
            Trim(FormSettingsBase.txtQBCompanyCodeKeyword.Text)
            CoCode = FormSettingsBase.txtQBCompanyCodeKeyword.Text
            Select Case CoCode
                Case Is <> ""
                    FormSettingsBase.txtQBCompanyCodeKeyword.Text =
                                Trim(FormSettingsBase.txtQBCompanyCodeKeyword.Text)
                    If CoCode = "" Then
                        pOutReason = "Not File Keyword in settings"
                        GoTo ExitFunction
                    End If
                    CoNdx = pFn.ToUpper.IndexOf(CoCode.ToUpper)
                    ' A keyword at the very start of the name (index 0) is rejected along with a
                    ' missing one.
                    If CoNdx <= 0 Then
                        pOutReason = "QuickBooks Company keyword (" & CoCode & ") not found " & pFn
                        GoTo ExitFunction
                    End If
                    DotNdx = pFn.ToUpper.IndexOf(".", CoNdx)
                    If DotNdx <= CoNdx Then
                        pOutReason = "File name not containing dot after keyword " & pFn
                        GoTo ExitFunction
                    End If
                    ' Converts the 0-based keyword index into the 1-based Mid start just past the
                    ' keyword. For "Data_CO_ACME.csv" with keyword "CO_", IndexOf gives 5 and the
                    ' dot is at 12, so the start becomes 9 and Mid takes 12-9+1=4 characters,
                    ' giving "ACME".
                    CoNdx = CoNdx + (CoCode.Length + 1)
                    TheCo = Mid(pFn, CoNdx, DotNdx - CoNdx + 1)
                Case Else
                    GetIfThereEither(TheCo, cboColsQBCompanyEn, False, Nothing, Nothing, False, B4,
                                     "", 0, True, -4, "", "")
                    If TheCo = "" Then
                        pOutReason = "No Column for Company Id"
                        GoTo ExitFunction
                    End If
            End Select
            pOutFFn = MakeReplace(TheCo, RepQBCompanyFndAR, RepQBCompanyAR, RepQBCompanyNdx, , , , , , , , ,
                                  pOutReason)
            GetQBCompanyFFnFrom = True
        Catch ex As Exception
            ' The error is kept in Ern and Erd and reported through DoErrorsNoReturn, and the
            ' result stays False.
            Ern = Err.Number
            Erd = ex.Message
            pOutReason = "Get QB Company FFn From" &
                     " Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then pOutReason = pOutReason & " " & ex.InnerException.Message
            Dim StkSubStr As String = Right(ex.StackTrace, 10)
            If MyTesting Then System.Diagnostics.Debugger.Break()
            DoErrorsNoReturn(pOutReason, "ERROR" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason,
                             "YES to continue, NO to terminate",
                             MsgBoxStyle.YesNo, 7, , , True)
        End Try
' Success, early exits and caught errors all arrive here, so the exit is logged with the final
' result and reason.
ExitFunction:
        DebugMsg = "Get QB Company FFn From Exit " & GetQBCompanyFFnFrom & " " & pOutReason
        fnDebug(DebugMsg)
    End Function


End Module
