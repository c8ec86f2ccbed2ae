' Checks a web server for a newer release of this program, warns about subscription expiry, and
' starts the download of an update. The form's WB browser control is the shared channel:
' ProductUpdateRequestVer only starts navigation, ProductUpdateGetVer polls the browser until the
' page loads and passes the body text to DoProductVerParsing, and
' ProductUpdateCheckIfThereIsUpdate compares the parsed version with AppVerFormat4.
' mnuCheckForUpdate_Click and DoCheckForUpdate drive that chain for the user and ask whether to
' download and whether to close, and ProductUpdateGetUpdate opens the download address. Parsing
' also writes shared product state such as ProductStatus, ProductEndDate and ProductUpdateEndDate,
' and it can disable parts of FormMain when the product has lapsed.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Friend Class frmProductUpdate

#Region "Loading - called from main when form is loaded"

    ''' <summary>
    ''' Menu handler for a manual check. It sends a fresh version request, waits for the reply and
    ''' parses it, then reports the current version, an available update, or that no information
    ''' came back.
    ''' </summary>
    Public Sub mnuCheckForUpdate_Click()

        Static TheIgnoreCurr As Boolean
        Dim HasUpdate As Boolean
        Dim UpdateLocation As String = ""

        Dim Index As Short
        Dim pOutVerRaw As String = ""
        Dim LocCurrVersion As String = "" ' note this is a new local variable
        Dim TheUpdateVersionOrg As String = ""

        Dim LocYesNoVal As Boolean

        If Not TheIgnoreCurr Then
            TheIgnoreCurr = True
        End If

        HasUpdate = True
        Dim TheThisPgm = "TransImporter4"
        ' The request only starts navigation and returns True; the waiting happens inside
        ' ProductUpdateGetVer below.
        If Not ProductUpdateRequestVer(TheThisPgm) Then
            HasUpdate = False
        End If

        If HasUpdate Then

            LocCurrVersion = ""
            Dim LocYearS As String = ""

            ' The empty LocCurrVersion goes in as the program name, so the default name is used.
            ' CommonM.Msg receives any failure reason. An empty return means no version could be
            ' read.
            TheUpdateVersionOrg = ProductUpdateGetVer(LocCurrVersion, CommonM.Msg, pOutVerRaw)

            If TheUpdateVersionOrg <> "" Then

                ' This reads the already loaded page again through ProductUpdateGetVer. When the
                ' server version is newer, UpdateLocation receives the raw version text shown in
                ' the prompt.
                If Not ProductUpdateCheckIfThereIsUpdate(UpdateLocation) Then
                    ' done in common with product update is different and different file formats
                    Index = InStr(AppVer.ToUpper, "BETA")
                    LocYearS = AppVer
                    ' This strips any beta suffix for the message. For AppVer "4.1.3 Beta 2",
                    ' InStr finds "BETA" at 7, Left takes 6 characters, and Trim gives "4.1.3".
                    If Index > 0 Then
                        LocYearS = Trim(VB.Left(AppVer, Index - 1))
                    End If

                    retB = MyMsgBox("There is no update available - this is the latest version " & LocYearS, MsgBoxStyle.OkOnly, "", Nothing, Nothing)

                Else
                    ' there is an update ready for this program
                    retB = MyMsgBox("There is an update availble (" & UpdateLocation & "). Do you want to download it?", MsgBoxStyle.YesNo, "", Nothing, Nothing)

                    If retB = MsgBoxResult.Yes Then

                        retB = MyMsgBox("You must close down this program before running the update. Close now?" & vbNewLine & vbNewLine & "Restart program after update is completely installed", MsgBoxStyle.YesNoCancel, "", Nothing, Nothing)
                        ' Yes and No both go on to the download, but only Yes then closes the
                        ' program. Cancel skips both.
                        LocYesNoVal = (retB = MsgBoxResult.Yes)
                        If retB <> MsgBoxResult.Cancel Then
                            ' The download is launched before closing, so it has already started
                            ' when CloseEnd runs.
                            If ProductUpdateGetUpdate("") Then
                                If LocYesNoVal Then
                                    CloseEnd()
                                End If
                            End If
                        End If

                    End If

                End If

            Else
                ' This is reached when ProductUpdateGetVer returned empty, after a timeout, a
                ' missing document or a parse error.
                retB = MyMsgBox("Update information is not available at this time", MsgBoxStyle.OkOnly, "", Nothing, Nothing)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Runs the same check flow as the menu handler, callable from code. It returns True once the
    ''' dialogs are done, and False only when the user cancels the close prompt, because Exit
    ''' Function leaves the default value.
    ''' </summary>
    Public Function DoCheckForUpdate(Optional ByRef pOutReason As String = "") As Boolean

        Static TheIgnoreOne As Boolean
        Dim HasUpdate As Boolean
        Dim UpdateLocation As String = ""

        Dim LocCurrVersion As String = "" ' note this is a new local variable
        Dim TheUpdateVersionOrg As String = ""

        Dim LocYesNoVal As Boolean

        If Not TheIgnoreOne Then
            TheIgnoreOne = True
        End If

        HasUpdate = True

        ' The first operand is always true, so a new version request is always sent, whatever the
        ' browser's state.
        If (1 = 1) Or WB.ReadyState = WebBrowserReadyState.Uninitialized Then

            Dim TheThisPgm = "TransImporter4"
            If Not ProductUpdateRequestVer(TheThisPgm) Then
                HasUpdate = False
            End If
        End If

        If HasUpdate Then

            LocCurrVersion = ""

            ' A literal is passed for pOutVerRaw, so the raw version text is discarded here. The
            ' failure reason goes to CommonM.Msg.
            TheUpdateVersionOrg = ProductUpdateGetVer(LocCurrVersion, CommonM.Msg, "")

            If TheUpdateVersionOrg <> "" Then

                If Not ProductUpdateCheckIfThereIsUpdate(UpdateLocation) Then

                    ' Unlike the menu handler, this shows AppVer with any beta suffix intact.
                    retB = MyMsgBox("There is no update available - this is the latest version " & AppVer, MsgBoxStyle.OkOnly, "", Nothing, Nothing)

                Else
                    ' there is an update ready for this program
                    retB = MyMsgBox("There is an update available (" & UpdateLocation & "). Do you want to download it?", MsgBoxStyle.YesNo, "", Nothing, Nothing)

                    If retB = MsgBoxResult.Yes Then

                        retB = MyMsgBox("You must close down this program before running the update. Close now?" & vbNewLine & vbNewLine & "Restart program after update is completely installed", MsgBoxStyle.YesNoCancel, "", Nothing, Nothing)

                        LocYesNoVal = (retB = MsgBoxResult.Yes)
                        If retB = MsgBoxResult.Cancel Then
                            Exit Function
                        End If

                        If ProductUpdateGetUpdate("") Then
                            If LocYesNoVal Then
                                CloseEnd()
                            End If
                        End If
                    End If
                End If

            Else
                retB = MyMsgBox("Update information is not available at this time", MsgBoxStyle.OkOnly, "", Nothing, Nothing)
            End If

        End If

        DoCheckForUpdate = True

    End Function

    Public Function Logical_Form_Load() As Boolean

        ' Always reports success, because no load work is done here.
        Logical_Form_Load = True
    End Function

    Private Sub frmProductUpdate_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load

        ' A Static local in an instance method is kept per form instance, so the body runs once
        ' for this form. Later entries only log.
        Static ReEntered As Boolean

        If ReEntered Then
            CommonM.fnDebug("frmUp Form_Load Entered Been Here Before", 5, False, True, True, False, False, False, 2000000, 0, "")
            Exit Sub
        End If
        ReEntered = True

        CreateCtlCollection(Me, -3)

        Me.lblCopyRight.Text = My.Application.Info.Copyright

        ' Starts the version request early so the page may already be loaded when a check runs
        ' later. The result is ignored.
        ProductUpdateRequestVer("TransImporter4")

    End Sub
#End Region


#Region "New Update Code October 2013"

#Region "Request Version Number"


    ''' <summary>
    ''' this sub will perform an internet request to get the update information,
    ''' it navigates the web browser to the version page and the browser
    ''' completes the request independent of the calling activity
    ''' </summary>
    ''' <param name="pPgm"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''' <date>1/4/2009</date>
    Function ProductUpdateRequestVer(Optional ByRef pPgm As String = "") As Boolean

        Dim LocYears As Short
        Dim LocMonths As Short
        Dim LocDays As Short

        Dim LocPgm As String
        Dim LocActRegS As String

        ' An empty pPgm falls back to the default program name.
        LocPgm = "TransImporter4" ' defaults
        If pPgm <> "" Then
            LocPgm = pPgm
        End If

        Dim TheUrlX As String = "https://www.LorveTor.example/ZenCart/LorveTorGetVerCtlNew3.php?fn=" & LocPgm

        Dim msg1 As String
        CommonM.TheFFN = OSCommon.CTLPath & ActRegFn

        ' Extra query parameters are added only for a non-trial install whose activation file
        ' exists, has "2" as its sixth character and is numeric at the checked positions.
        ' Otherwise the request carries just the program name.
        If Not pvTrial AndAlso My.Computer.FileSystem.FileExists(CommonM.TheFFN) Then ' there is an active reg file
            LocActRegS = My.Computer.FileSystem.ReadAllText(CommonM.TheFFN)

            ' we know that the days has to exist because the file was written out then read in here to make sure it got written
            If Mid(LocActRegS, 6, 1) = "2" Then ' this is very dumb - code of 2 in position 6 but works
                If IsNumeric(Mid(LocActRegS, 4, 2)) AndAlso IsNumeric(Mid(LocActRegS, 7, 5)) AndAlso IsNumeric(Mid(LocActRegS, 10, 2)) Then
                    LocYears = ValDecSymFun(Mid(LocActRegS, 4, 2), "")
                    LocMonths = ValDecSymFun(Mid(LocActRegS, 7, 3), "")
                    LocDays = ValDecSymFun(Mid(LocActRegS, 10, 2), "")

                    msg1 = Mid(LocActRegS, 12, LocMonths)
                    msg1 = Mid(LocActRegS, 12 + LocMonths, LocYears)
                    msg1 = Mid(LocActRegS, 12 + LocYears + LocMonths, LocDays)

                    TheUrlX &= "&basename=" & qbCommon.QBCompanyName & "&org=" & RegisteredOrg ' product is not sold on per company basis

                    TheUrlX &= "&tr=" & CommonM.pvTrial & "&prodid=TIM400" & "&pv=" & CommonM.thisPV & "&issamp=" & qbCommon.IsSampleCompany & "&ard=" & LocActRegS

                    ' Escaping is applied only to this longer address; the plain address is passed
                    ' unescaped.
                    TheUrlX = System.Uri.EscapeUriString(TheUrlX)

                End If
            End If
        End If

        ' Navigate returns at once and the page loads later as the form processes messages. So
        ' True only means the navigation was started, not that the reply arrived.
        WB.Navigate(New System.Uri(TheUrlX))
        ProductUpdateRequestVer = True
    End Function
#End Region

#Region "Get Version Number ctl Cached or get control file itself from the internet"


    ''' <summary>
    ''' This sub will try to get the azul version number for the update
    ''' </summary>
    ''' <param name="pPgm"></param>
    ''' <param name="pOutReason"></param>
    ''' <param name="pOutVerRaw"></param>
    ''' <param name="pDoRequestVer"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''' <date>1/4/2009</date>
    Function ProductUpdateGetVer(Optional ByRef pPgm As String = "", Optional ByRef pOutReason As String = "", Optional ByRef pOutVerRaw As String = "", Optional ByRef pDoRequestVer As Boolean = False) As String

        Dim MyDuration As Integer
        Dim CycleCnt As Short
        Dim BodyTextS As String

        ' The return value stays empty on every failure path, and callers treat that as "no
        ' version information".
        Dim RetrunedValS As String = ""
        ' ProductMsgDate is cleared so that an expiry message from an earlier check does not
        ' remain when parsing does not run.
        ProductMsgDate = ""
        pOutReason = ""

        Try
            Dim LocPgm = "TransImporter4"
            If pPgm <> "" Then
                LocPgm = pPgm
            End If

            ' Without pDoRequestVer, this only waits for a navigation already under way, so a
            ' request must have been sent first.
            If pDoRequestVer Then
                If Not ProductUpdateRequestVer(LocPgm) Then
                    pOutReason = "Product Update Request Ver failed " & pOutReason
                    GoTo ExitFun
                End If
            End If

            Dim TimeSt As Integer
            Dim TimeEnd As Integer

            TimeSt = VB.Timer

            ' Polls every half second until the browser is Interactive or Complete. DoEvents lets
            ' the browser control process its messages on this thread so that ReadyState can
            ' advance.
            While WB.ReadyState <> WebBrowserReadyState.Complete AndAlso WB.ReadyState <> WebBrowserReadyState.Interactive
                If WB.ReadyState = WebBrowserReadyState.Complete OrElse WB.ReadyState = WebBrowserReadyState.Interactive Then

                    Exit While
                End If

                Sleep(500)
                DoEvents() ' expensive code

                ' A missing document skips the progress counter but still reaches the timeout
                ' check at ExitLoop.
                If WB.Document Is Nothing OrElse WB.Document.DomDocument Is Nothing Then
                    fnDebug("Get Web retry it, document is nothing, status =" & WB.ReadyState, 5, False, True, True, False, False, False, 2000000, 0, "")
                    GoTo ExitLoop
                End If

                Dim retNothing = WB.Document.DomDocument
                CycleCnt += 1S
                ' Each poll sleeps 0.5 s, so 101 polls between label updates is roughly 50 seconds
                ' of waiting.
                If CycleCnt > 100 Then 'every 100 or 50 seconds update screen
                    lblMsg.Text = "Time=" & MyDuration & ", status=" & WB.ReadyState
                    lblMsg.Refresh()
                    CycleCnt = 0
                End If
ExitLoop:
                TimeEnd = CInt(VB.Timer)
                MyDuration = TimeEnd - TimeSt
                lblMsg.Text = "Nav Loop - Timer=" & MyDuration & " " & TimeEnd & ", Status = " & WB.ReadyState
                ' This gives up after 120 seconds of VB.Timer time, measured from TimeSt. Without
                ' this limit the loop could wait forever. A browser with no engine (Mono's) never
                ' leaves Uninitialized after Navigate, so that gives up at once.
                If MyDuration > 120 OrElse WB.ReadyState = WebBrowserReadyState.Uninitialized Then
                    Msg = "Time out attempting to get version info "
                    pOutReason = Msg
                    fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
                    lblMsg.Text = Replace(Msg, vbNewLine, " ")

                    WB.Visible = False
                    GoTo ExitFun
                End If
            End While

            Me.Refresh()

            ' A null document is shown to the user with a Yes/No choice. A null body is only
            ' logged and shown on aTransImporterM's label.
            If WB.Document.DomDocument Is Nothing Then
                Msg = "Get Web Document is nothing trying to get TheProduct info from LorveTor's server"
                pOutReason = Msg
                Dim ErrMsg = "INFO" & vbTab & vbTab & Msg
                DoErrorsNoReturn(Msg, ErrMsg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo,
                                 MsgBoxResult.No, False, False, True,
                                 False, Nothing)
                GoTo ExitFun
            End If
            If WB.Document.DomDocument.Body Is Nothing Then
                Msg = "Get Web Document body is nothing trying to get TheProduct info from LorveTor's server"
                pOutReason = Msg
                fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
                aTransImporterM.lblMsgCurr.Text = Msg
                GoTo ExitFun
            End If

            BodyTextS = CType(WB.Document.DomDocument.Body.innertext, String)

            ' read the encoded version
            If BodyTextS.StartsWith("__") Then
                ' Body text beginning with two underscores is in encoded form, and
                ' phpSecure.makeInSecurePhp turns it back into the plain reply before parsing.
                BodyTextS = phpSecure.makeInSecurePhp(BodyTextS)
            End If

            If BodyTextS <> "" Then
                ' Parsing fills ProductMsgDate with any expiry or status message, and it may
                ' replace pOutReason with the server's second field.
                RetrunedValS = DoProductVerParsing(BodyTextS, ProductMsgDate, pOutVerRaw, pOutReason)
            End If

        Catch ex As Exception
            ' The reason string collects the error number, message, inner message and stack trace.
            ' In testing, the debugger then stops.
            pOutReason = "Product Update Get Ver Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then pOutReason &= " " & ex.InnerException.Message
            If ex.StackTrace IsNot Nothing Then pOutReason &= " " & ex.StackTrace.ToString
            If MyTesting Then System.Diagnostics.Debugger.Break()
            fnDebug(pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")

        End Try

ExitFun:

        ' Every path ends here, including errors and timeouts: the result is logged and the
        ' browser is hidden.
        fnDebug("Product Update Get Ver Exit " & RetrunedValS & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
        WB.Visible = False
        Return RetrunedValS

    End Function

    ''' <summary>
    ''' Reads the server's pipe-separated reply. Field 0 is the version and field 1 a message.
    ''' Fields 3 to 6 give the status, product end date, update end date and ProductDBPV, each taken
    ''' only when present and of the right type. Returns the version with each dot-separated part
    ''' padded to four digits so it compares as text.
    ''' </summary>
    Private Function DoProductVerParsing(pS As String, ByRef pProductMsgDate As String, ByRef pOutVerRaw As String, Optional ByRef pOutReason As String = "") As String

        Dim i As Integer
        Dim TheNewVerS As String = ""
        Dim OrgS As String
        Dim NewS As String
        Dim NewMsgDate As String = ""
        Dim LineX() As String
        Dim ctr As Integer = 0

        ' DO NOT PUT A FUNCL ENTER IN THIS SUB

        On Error GoTo ErrorSub

        CommonM.retB = 0
        pOutReason = ""
        OrgS = pS
        pProductMsgDate = ""
        LineX = Split(pS, "|")
        ' ctr is the highest index, so ctr > 0 below means a second field exists.
        ctr = UBound(LineX) ' LorveTor's CTL File Ver
        If ctr > -1 Then
            NewMsgDate = LineX(0)
            pOutVerRaw = NewMsgDate
            sAR = Split(NewMsgDate, ".")
            sarCnt = UBound(sAR)
            NewS = ""
            ' For example, "4.2.15" becomes "0004.0002.0015." and the trailing dot is removed
            ' next. Non-numeric parts give "0000" through Val.
            For i = 0 To sarCnt

                NewS = NewS & Format$(Val(sAR(i)), "0000") & "."
            Next i

            If VB.Right(NewS, 1) = "." Then
                NewS = VB.Left(NewS, Len(NewS) - 1)
            End If
            TheNewVerS = NewS

            ' Both dates are reset to the zero date so that a missing or invalid field leaves them
            ' at a value the later "> #12:00:00 AM#" tests treat as unset.
            ProductEndDate = #12:00 AM#
            ProductUpdateEndDate = #12:00 AM#

            ' Each Length test guards the index that follows. ProductStatus and ProductDBPV are
            ' not reset, so a short reply leaves their previous values.
            If LineX.Length > 3 Then
                If IsNumeric(LineX(3)) Then
                    ProductStatus = LineX(3)
                End If
            End If
            If LineX.Length > 4 Then
                If IsDate(LineX(4)) Then
                    ProductEndDate = LineX(4)
                End If
            End If
            If LineX.Length > 5 Then
                If IsDate(LineX(5)) Then
                    ProductUpdateEndDate = LineX(5)
                End If
            End If
            If LineX.Length > 6 Then
                If IsNumeric(LineX(6)) Then
                    ProductDBPV = LineX(6)
                End If
            End If

            ' The warning window is five days from today. For example, today the 7th gives the
            ' 12th, so an end date of the 10th counts as expiring.
            Dim TheCriticalDateBegin As Date = DateAdd(DateInterval.Day, 5, Today())

            ' All expiry and status handling is skipped while MyTesting is set, so pOutReason
            ' stays empty and field 1 is not copied.
            If Not MyTesting Then

                If ProductEndDate > #12:00:00 AM# AndAlso Not qbCommon.IsSampleCompany Then

                    ' Past the grace end (end date plus ProductEndGraceDays), the main tabs are
                    ' disabled. Past only the end date, a warning is shown. Inside the five-day
                    ' window, only the caption and label change.
                    ProductEndGraceDateEnd = DateAdd(DateInterval.Day, ProductEndGraceDays, ProductEndDate)
                    If Today > ProductEndGraceDateEnd Then
                        pProductMsgDate = "Product has not been renewed and grace period exceeded and now has expired. Should have been renewed on " & ProductEndDate
                        FormMain.Text &= " " & pProductMsgDate
                        FormMain.lblMsg.Text = pProductMsgDate & " " & FormMain.lblMsg.Text
                        FormMain.SSTab1.Enabled = False
                        Dim msg1 = pProductMsgDate & " You can pay from our web site.  Use our Help, Pay for Renewal menu"
                        DoErrorsNoReturn(msg1, "WARNING" & vbTab & vbTab & vbTab & pProductMsgDate, "", MsgBoxStyle.OkOnly, 7S, True, False, True, False, Nothing)
                    ElseIf Today > ProductEndDate Then
                        pProductMsgDate = "Product has not been renewed and has expired. Should have been renewed on " & ProductEndDate & " now in grace period "
                        FormMain.Text &= " " & pProductMsgDate
                        FormMain.lblMsg.Text = pProductMsgDate & " " & FormMain.lblMsg.Text
                        DoErrorsNoReturn(pProductMsgDate, "WARNING" & vbTab & vbTab & vbTab & pProductMsgDate, "", MsgBoxStyle.OkOnly, 7S, True, False, True, False, Nothing)
                    ElseIf TheCriticalDateBegin > ProductEndDate Then
                        pProductMsgDate = "Expiring in a few days " & ProductEndDate & " Please renew from our Help, Pay for Renewal menu "
                        FormMain.Text &= " " & pProductMsgDate
                        FormMain.lblMsg.Text = pProductMsgDate & FormMain.lblMsg.Text
                        FormMain.Refresh()
                    End If

                    pOutReason = pProductMsgDate
                End If

                ' The update-period note is added only when no expiry message was produced above.
                If pProductMsgDate = "" AndAlso ProductUpdateEndDate > #12:00:00 AM# AndAlso Not qbCommon.IsSampleCompany Then
                    If Today > ProductUpdateEndDate Then
                        pProductMsgDate &= " Product update period has expired. Should have been renewed on " & ProductUpdateEndDate
                    End If
                End If

                If FormMain.SSTab1.Enabled Then
                    ' Status is checked only while the tabs are still enabled. A value below 0 or
                    ' of 10 and above marks the account inactive, and this message replaces any
                    ' earlier one.
                    If ProductStatus < 0 OrElse ProductStatus >= 10 Then
                        pProductMsgDate = "Your Account Status is not active (" & ProductStatus & ") this must be corrected before this program will function.  Contact LorveTor Support"
                        FormMain.Text &= " " & pProductMsgDate
                        FormMain.lblMsg.Text = pProductMsgDate & FormMain.lblMsg.Text
                        FormMain.Refresh()
                        pOutReason = pProductMsgDate
                    End If
                End If

                ' Once the tabs are disabled, the Go button and File menu are disabled as well.
                If Not FormMain.SSTab1.Enabled Then
                    FormMain.SSTab1.Enabled = False
                    FormMain.cmdGo.Enabled = False
                    FormMain.mnuFile.Enabled = False
                End If

                If pProductMsgDate <> "" Then
                    WriteLog(pProductMsgDate, False, False, "", "", "", "", "", "", "added", "")
                End If

                ' A second field in the reply overwrites the reason, so any expiry or status text
                ' set above is then returned only through pProductMsgDate.
                If ctr > 0 Then
                    pOutReason = LineX(1)
                End If

            End If

        End If

ExitFun:

        DoProductVerParsing = TheNewVerS
        fnDebug("Do Product Ver Parsing Exit " & TheNewVerS & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
        WB.Visible = False

        Exit Function

ErrorSub:
        ' In testing, Resume retries the failing statement after the break. Otherwise the error is
        ' logged and the function returns whatever version was built so far, possibly empty.
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Product Update Get Ver exit=" & Ern & " " & Erd
        If MyTesting Then
            System.Diagnostics.Debugger.Break()
            Resume
        End If
        fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
        Resume ExitFun

    End Function

#End Region

#Region "Check if there is an update"


    ''' <summary>
    ''' this function compares this programs version number vs the azul version number
    ''' </summary>
    ''' <param name="pOutUpdateVer">update version number outputed by the called functions</param>
    ''' <returns>true if there is a new update available</returns>
    ''' <remarks></remarks>
    ''' <date>1/4/2009</date>
    Function ProductUpdateCheckIfThereIsUpdate(Optional ByRef pOutUpdateVer As String = "") As Boolean

        ' returns the azul version number
        Dim ProductVersionS As String

        On Error GoTo ErrorSub

        ' Without the program's own padded version, nothing is compared and the function returns
        ' False.
        If AppVerFormat4 = "" Then
            Exit Function ' can not continue without curr version of this product
        End If

        ' Both branches make the same call. It waits for the page from the last request and parses
        ' it again, and pOutUpdateVer receives the raw version text.
        If WB.ReadyState <> WebBrowserReadyState.Complete AndAlso WB.ReadyState <> WebBrowserReadyState.Interactive Then
            Dim OutNotTheVerS = ""
            ProductVersionS = ProductUpdateGetVer("", OutNotTheVerS, pOutUpdateVer)
        Else

            Dim OutNotTheVerS = ""
            ProductVersionS = ProductUpdateGetVer("", OutNotTheVerS, pOutUpdateVer)
        End If
        If ProductVersionS <> "" Then
            ' This is a text comparison, which matches numeric order when AppVerFormat4 has the
            ' same padded layout. For example, "0004.0002.0015" sorts after "0004.0002.0009".
            ' AppVerNewAvail keeps the raw newer version.
            If ProductVersionS > AppVerFormat4 Then
                ProductUpdateCheckIfThereIsUpdate = True
                AppVerNewAvail = pOutUpdateVer
            End If
        End If

ExitFun:
        Exit Function
        ' this is an error handler that will determine if there is an error and whether to stop or not
ErrorSub:
        ' Any runtime error makes the function return False after a log entry. In testing, it
        ' breaks into the debugger and retries instead.
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Product Update Check If THere Is Update Err=" & Ern & " " & Erd
        If MyTesting Then
            System.Diagnostics.Debugger.Break()
            Resume
        End If
        fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
        Resume ExitFun
    End Function

#End Region


#Region "Get Version Number ctl Cached or get control file itself from the internet"


    ''' <summary>
    ''' gets update if updateable
    ''' </summary>
    ''' <param name="pPgm"></param>
    ''' <remarks></remarks>
    ''' <date>1/4/2009</date>
    ''' <pre>none</pre>
    ''' <post>none</post>
    Function ProductUpdateGetUpdate(Optional ByRef pPgm As String = "") As Boolean

        Dim LocPgm As String = "TransImporter4"
        If pPgm <> "" Then
            LocPgm = pPgm
        End If

        Dim TheUrlX As String = "https://www.LorveTor.example/downloads/TransImporter4Update.exe"
        Dim LocWnd = 0I

        ' ShellExecute with a null verb asks the system to open the download address with its
        ' default handler, using OSCommon.AaaTeXEXEPath as the working folder. The function
        ' returns True whatever ShellExecute reports, so callers cannot tell whether the download
        ' started.
        retB = ShellExecute(LocWnd, vbNullString, TheUrlX, vbNullString, OSCommon.AaaTeXEXEPath, 1)

        ProductUpdateGetUpdate = True


    End Function


#End Region
#End Region


End Class
