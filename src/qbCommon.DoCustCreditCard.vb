' Copies credit-card details from loose arguments onto the CreditCardInfo of a late-bound customer
' add or modify request object. DoCustCreditCard acts only when bCanDoCC is set. It calls
' GetCCInfo for the expiry parts, then always sets the name, address and postal code. The number
' and expiry are set only under further checks. Runtime errors go to one handler that reports
' through DoErrorsNoReturnStd and the main form.
#Region "Imports"

Imports System.Windows.Forms
Imports DialogResult = System.Windows.Forms.DialogResult
Imports MsgBoxStyle = Microsoft.VisualBasic.MsgBoxStyle
Imports System.Runtime.InteropServices.Marshal
Imports System.Math
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports Microsoft.VisualBasic.Strings
Imports System.Globalization.CultureInfo

#End Region ' Imports

Partial Module qbCommon

#Region "Variables"

#End Region ' Variables

#Region "Methods"
    ''' <summary>
    ''' Returns True only when every step finishes without a trapped error. Both exits from the
    ''' error handler leave the result False.
    ''' </summary>
    Public Function DoCustCreditCard(ByRef pCustomerAddModObj As Object, Optional ByRef pCreditCard As Object = "", Optional ByRef pCreditCardName As Object = "", Optional ByRef pCreditCardAddr As Object = "", Optional ByRef pCreditCardPostal As Object = "", Optional ByRef pCreditCardDate As Object = "", Optional ByRef pCreditCardMM As Object = "", Optional ByRef pCreditCardYYYY As Object = "") As Boolean

        Dim CardNumber As String, CardNumberCLRText As String

        Dim ExpYY As String
        Dim expyr9 As String
        Dim ExpMMYY As String
        Dim ExpErr As String
        Dim DateStri As String
        Dim ExpMM As String

        Dim bContinue As Boolean
        Dim ErrFl As Boolean = False
        Dim iStep As Integer = 0

        ' Any runtime error jumps to DoCustAddUpdateErr, including a member missing on the
        ' late-bound request object.
        On Error GoTo DoCustAddUpdateErr
        Dim DebugString As String
        DebugString = "Do Cust Credit Card Entered "
        fnDebug(DebugString)
        If bCanDoCC Or ErrFl Then
            DateStri = pCreditCardDate

            ' The later steps use ExpMM, expyr9 and ExpErr as this call leaves them.
            bContinue = GetCCInfo(ExpMM, ExpYY, expyr9, pCreditCard, pCreditCardName, pCreditCardAddr, pCreditCardPostal, pCreditCardDate, pCreditCardMM, pCreditCardYYYY, ExpMMYY, ExpErr)

            If Not bContinue = True Then
                iStep = iStep
            Else
                DateStri = ExpMM & CardNumberCLRText
            End If

            ' These three fields are written whenever card handling is on, even if the number and
            ' expiry below are skipped.
            Call QBSetVal(pCustomerAddModObj.CreditCardInfo.NameOnCard, pCreditCardName)
            Call QBSetVal(pCustomerAddModObj.CreditCardInfo.CreditCardAddress, pCreditCardAddr)
            Call QBSetVal(pCustomerAddModObj.CreditCardInfo.CreditCardPostalCode, pCreditCardPostal)

            ' All four tests must pass: DateStri is nonempty, the first lstOptSettingsPro option
            ' is checked, and the request type ends in "Mod" or "Add". For example, a type string
            ' ending "CustomerMod" passes.
            If Len(DateStri) > 0 And bCanDoCC And FormMain.lstOptSettingsPro.GetItemChecked(0) And (Right(pCustomerAddModObj.Type.GetAsString, 3) = "Mod" Or Right(pCustomerAddModObj.Type.GetAsString, 3) = "Add") Then
                CardNumber = pCreditCard
                CardNumberCLRText = CardNumber
                If CardNumber = "" Then
                    CardNumber = CardNumberCLRText
                End If

                Call QBSetVal(pCustomerAddModObj.CreditCardInfo.CreditCardNumber, CardNumber)
                ' The expiry month and year are set only when ExpErr is empty, so a bad expiry
                ' still lets the card number through.
                If ExpErr = "" Then
                    Call QBSetVal(pCustomerAddModObj.CreditCardInfo.ExpirationMonth, ExpMM)
                    Call QBSetVal(pCustomerAddModObj.CreditCardInfo.ExpirationYear, expyr9)
                End If
            End If
        End If ' bCanDoCC


        DoCustCreditCard = True
        Exit Function
DoCustAddUpdateErr:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Do Cust Add Update Err=" & Ern & " " & Erd
        ' Under MyTesting the debugger breaks, and the function returns False without showing a
        ' dialog.
        If MyTesting Then
            Debugger.Break()
            Exit Function
            Resume
        End If
        Msg = "Unable to complete Customer Add/Upd " & vbCrLf & Msg
        DoErrorsNoReturnStd(Msg, "ERROR", "YES to continue, NO to terminate, Cancel to cancel operation", vbYesNoCancel, 7)

        ' A retB of 2, the Cancel code among message-box results, marks the operation as aborted
        ' on the main form.
        If retB = 2 Then
            FormMain.lblMsg.Text = "Operation aborted (CAU38)"
        End If
    End Function



    Public Function CreditCardDecode() As String
        Dim CardNumberPlain As String

        CardNumberPlain = ""

        CreditCardDecode = CardNumberPlain

    End Function

#End Region ' Methods
End Module ' qbCommon
