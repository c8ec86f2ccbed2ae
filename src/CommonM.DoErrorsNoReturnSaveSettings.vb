' Reports processing errors to the user and saves program settings. Four wrappers build a message
' and a detail line, then hand both to DoErrorsNoReturn. DoErrorsNoReturn mirrors the message on
' the main form's status label and calls DoErrors. When the shared retB equals the termination
' answer, it asks for confirmation before calling CloseEnd. SaveSettings may append to the item
' report file, then writes the settings of several forms in a fixed order through
' SaveSettingsDoIt, closes file number 9 and may call QBCache.WriteQBCacheFromAR.
Imports QBFC16Lib
Imports TransImporter4.clsMapGlobal
Imports SysTask2 = SysTask
Imports CommonM2 = TransImporter4.CommonM
Imports clsMapR2 = TransImporter4.clsMapR
Imports aTransImporterM2 = TransImporter4.aTransImporterM

Partial Module CommonM


    ''' <summary>
    ''' Adds the current record number, name and reference number to the detail line as
    ''' tab-separated fields, so code E1 on record 12 becomes
    ''' "E1&lt;tab&gt;12&lt;tab&gt;name&lt;tab&gt;ref&lt;tab&gt;message". It passes fixed True and
    ''' False for the don't-ask and skip flags, so the pDoDontAsk, pSetSkip and pRetBDefault values
    ''' given here do not reach DoErrorsNoReturn.
    ''' </summary>
    Public Function DoErrorsNoReturnStd(ByRef pMsg As String, ByRef pErrCode As String _
                                         , Optional ByRef pMsgYesNo As String = "YES to continue, NO to terminate" _
                                         , Optional ByRef pVbYesNo As MsgBoxStyle = vbYesNo, Optional ByRef pTermOn As Short = 7 _
                                         , Optional ByRef pForce As Boolean = False, Optional ByRef pUseMyBox As Boolean = False _
                                         , Optional ByRef pDoDontAsk As Boolean = True _
                                         , Optional ByRef pRetBDefault As Object = 1 _
                                         , Optional ByRef pSetSkip As Boolean = False _
                                         , Optional pForm As Form = Nothing _
                                          ) As Boolean
        ' Appends the record number and name to the shared Msg on a new line; pMsg itself is
        ' passed on unchanged.
        Msg = Msg & NL & "Rec#=" & InCntWorkingOn & ", Name=" & aTransImporterM.TheName & " "
        DoErrorsNoReturnStd = DoErrorsNoReturn(pMsg, pErrCode & vbTab & InCntWorkingOn & vbTab & aTransImporterM.TheName & vbTab & aTransImporterM.TheRefNo & vbTab & pMsg _
            , pMsgYesNo, pVbYesNo, pTermOn, pForce, pUseMyBox, True, False, pForm:=pForm)
    End Function

    ''' <summary>
    ''' Works like DoErrorsNoReturnStd, but its defaults show Yes, No and Cancel buttons with a
    ''' matching prompt. The caller's pVbYesNo is forwarded, so passing vbYesNo here drops the
    ''' Cancel button.
    ''' </summary>
    Public Function DoErrorsNoReturnStdCancel(ByRef pMsg As String, ByRef pErrCode As String _
                                         , Optional ByRef pMsgYesNo As String = "YES to continue, NO to terminate, Cancel to cancel operation" _
                                         , Optional ByRef pVbYesNo As MsgBoxStyle = vbYesNoCancel, Optional ByRef pTermOn As Short = 7 _
                                         , Optional ByRef pForce As Boolean = False, Optional ByRef pUseMyBox As Boolean = False _
                                         , Optional ByRef pDoDontAsk As Boolean = True _
                                         , Optional ByRef pRetBDefault As Short = 1 _
                                         , Optional ByRef pSetSkip As Boolean = False _
                                         , Optional pForm As Form = Nothing _
                                          ) As Boolean
        Msg = Msg & NL & "Rec#=" & InCntWorkingOn & ", Name=" & aTransImporterM.TheName & " "
        DoErrorsNoReturnStdCancel = DoErrorsNoReturn(pMsg, pErrCode & vbTab & InCntWorkingOn & vbTab & aTransImporterM.TheName & vbTab & aTransImporterM.TheRefNo & vbTab & pMsg _
            , pMsgYesNo, pVbYesNo, pTermOn, pForce, pUseMyBox, True, False, pForm:=pForm)
    End Function

    ''' <summary>
    ''' Forwards both messages unchanged and always uses vbYesNoCancel, whatever pVbYesNo holds.
    ''' pUseMyBox is forced to False and the don't-ask flag to True.
    ''' </summary>
    Public Function DoErrorsNoReturnCancel(ByRef pMsg1 As String, ByRef pMsg2 As String _
                                         , Optional ByRef pMsgYesNo As String = "YES to continue, NO to terminate, Cancel to cancel operation" _
                                         , Optional ByRef pVbYesNo As MsgBoxStyle = vbYesNo, Optional ByRef pTermOn As Short = 7 _
                                         , Optional ByRef pForce As Boolean = False, Optional ByRef pUseMyBox As Boolean = False _
                                         , Optional ByRef pDoDontAsk As Boolean = True _
                                         , Optional pForm As Form = Nothing _
                                          ) As Boolean
        DoErrorsNoReturnCancel = DoErrorsNoReturn(pMsg1, pMsg2 _
            , pMsgYesNo, vbYesNoCancel, pTermOn, pForce, False, True, False, pForm:=pForm)
    End Function


    ''' <summary>
    ''' Forwards exactly as DoErrorsNoReturnCancel does, so pSetSkip and the other arguments it does
    ''' not forward have no effect.
    ''' </summary>
    Public Function DoErrorsNoReturnCancelStop(ByRef pMsg1 As String, ByRef pMsg2 As String _
                                         , Optional ByRef pMsgYesNo As String = "YES to continue, NO to terminate, Cancel to cancel operation" _
                                         , Optional ByRef pVbYesNo As MsgBoxStyle = vbYesNo, Optional ByRef pTermOn As Short = 7 _
                                         , Optional ByRef pForce As Boolean = False, Optional ByRef pUseMyBox As Boolean = False _
                                         , Optional ByRef pDoDontAsk As Boolean = True _
                                         , Optional ByRef pSetSkip As Boolean = False _
                                         , Optional pForm As Form = Nothing _
                                          ) As Boolean
        DoErrorsNoReturnCancelStop = DoErrorsNoReturn(pMsg1, pMsg2 _
            , pMsgYesNo, vbYesNoCancel, pTermOn, pForce, False, True, False, pForm:=pForm)
    End Function


    ''' <summary>
    ''' Returns the Boolean from DoErrors. The dialog text is pMsg1 followed by pMsgYesNo on a new
    ''' line. pMsg2 has its CRLFs turned into tabs so it stays on one line.
    ''' </summary>
    Public Function DoErrorsNoReturn(ByRef pMsg1 As String, ByRef pMsg2 As String _
                                         , Optional ByRef pMsgYesNo As String = "YES to continue, NO to terminate" _
                                         , Optional ByRef pVbYesNo As MsgBoxStyle = vbYesNo, Optional ByRef pTermOn As Short = 7 _
                                         , Optional ByRef pForce As Boolean = False, Optional ByRef pUseMyBox As Boolean = False _
                                         , Optional ByRef pDoDontAsk As Boolean = True _
                                         , Optional ByRef pSetSkip As Boolean = False _
                                         , Optional pForm As Form = Nothing _
                                          ) As Boolean

        fnDebug("Do Errors No Return Entered " & pMsg2)
        Do
            ' The status label shows a single line, so newlines in the message become spaces.
            frmMain.lblMsg.Text = Replace(pMsg1, NL, " ")

            DoErrorsNoReturn = TransImporter4.CommonM.DoErrors(pMsg1 & vbCrLf & pMsgYesNo, pVbYesNo, Replace(pMsg2, vbCrLf, vbTab), pForce, pUseMyBox, pDoDontAsk, True, pSetSkip, pForm)
            ' pTermOn defaults to 7, the value of vbNo. With the defaults, any value in retB other
            ' than No ends the loop and returns.
            If retB <> pTermOn Then Exit Do

            ' Termination needs a second Yes; answering No here repeats the whole error dialog
            ' instead of continuing.
            retB = MsgBox("Are you sure you want to terminate?", vbYesNo)
            If retB = vbYes Then CloseEnd()
        Loop
        Exit Function
    End Function

    ''' <summary>
    ''' Passing pJustDump as True skips both the report append and the cache write. Passing
    ''' pDoNormal as False does the same, but every form's settings are still saved either way.
    ''' </summary>
    Public Sub SaveSettings( _
           Optional ByRef pForm As Form = Nothing _
    , Optional ByRef pJustDump As Boolean = False _
    , Optional ByRef pFFn As String = "" _
    , Optional pOpenHow As String = "" _
    , Optional pDOFndebug As Boolean = True _
    , Optional pDoNormal As Boolean = True _
    , Optional pDebugLevel As Short = 5 _
    , Optional ByRef pOutReason As String = "" _
        )


        If pJustDump = False Then
            If pDoNormal = True Then
                ' The item report is updated in Append mode from the item arrays only when the
                ' item-not-found prompt option is checked.
                If frmSettings.chkItemNotFoundAsk.Checked Then
                    TransImporter4.aTransImporterM.RepUpdateFile("Item" _
                        , TransImporter4.aTransImporterM.RepItemFndAR, TransImporter4.aTransImporterM.RepItemAR, TransImporter4.aTransImporterM.RepItemNdx _
                          , 0, Nothing _
                          , TransImporter4.aTransImporterM.RepItemTempAR _
                          , TransImporter4.aTransImporterM.RepItemFFN _
                          , "Append", "" _
                            )
                End If
            End If
        End If


        ' Marks the settings as changed before any form is written.
        iniChanged = True
        ' frmMain is the only call passing True in the second argument, and frmSettings the only
        ' one passing True in the third. New forms belong between them to keep that first/last
        ' pattern.
        TransImporter4.CommonM.SaveSettingsDoIt(frmMain, True, False, pJustDump, pFFn, pOpenHow, pDOFndebug, pDebugLevel, "")
        TransImporter4.CommonM.SaveSettingsDoIt(frmCustomFlds, False, False, pJustDump, pFFn, pOpenHow, pDOFndebug, pDebugLevel, "")
        TransImporter4.CommonM.SaveSettingsDoIt(frmInternal, False, False, pJustDump, pFFn, pOpenHow, pDOFndebug, pDebugLevel, "")

        ' The outer test adds nothing beyond the inner one: the FTP form is saved only when thisPV
        ' is at least 7, so a value of 6 skips it.
        If CommonM2.thisPV >= 5 Then
            If CommonM2.thisPV >= 7 Then
                TransImporter4.CommonM.SaveSettingsDoIt(frmFTPSettings, False, False, pJustDump, pFFn, pOpenHow, pDOFndebug, pDebugLevel, "")
            End If
        End If

        TransImporter4.CommonM.SaveSettingsDoIt(TransImporter4.aTransImporterM.FormSettingsBase, False, False, pJustDump, pFFn, pOpenHow, pDOFndebug, pDebugLevel, "")


        TransImporter4.CommonM.SaveSettingsDoIt(frmSettings, False, True, pJustDump, pFFn, pOpenHow, pDOFndebug, pDebugLevel, "")

        ' File number 9 is closed after the last form is written, so a SaveSettingsDoIt call added
        ' below this line would run after the close.
        FileClose(9)

        If pJustDump = False Then
            If pDoNormal = True Then
                ' The cache is written only on a normal, non-dump save with caching enabled and
                ' thisPV of at least 7, and only after file 9 has been closed.
                If aTransImporterM2.FormSettingsBase.chkCacheEnabled.Checked Then
                    If CommonM2.thisPV >= 7 Then
                        TransImporter4.QBCache.WriteQBCacheFromAR()
                    End If
                End If
            End If
        End If
    End Sub


End Module
