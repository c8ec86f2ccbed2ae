' Traverses a received-payment result object from the QBFC16 interop library and calls GetValue on
' each scalar element it reaches. It visits header fields, references, optional credit card data,
' applied transactions with their linked transactions, and then data extensions. The GetValue
' results are not kept, so what the function does is visit the elements in a fixed order, and it
' raises an exception at the first absent element that it reads without a check. Optional elements
' and references are tested for Nothing before they are read. The two transaction lists are
' reached through late binding, and the data extension list through the typed interface.
Imports Interop.QBFC16

Partial Module qbCommon

    ''' <summary>
    ''' The walk runs from top to bottom with no early exit after the null check. If any element
    ''' read without a Nothing check is missing, the call ends with a NullReferenceException instead
    ''' of returning a value.
    ''' </summary>
    Public Function WalkReceivePaymentModRet(ReceivePaymentRet As IReceivePaymentRet, Optional ByRef pOutReason As String = "") As Boolean
        ' Assigning Nothing to the Boolean function name sets the result to False, which is what a
        ' Nothing argument returns at the next line.
        WalkReceivePaymentModRet = Nothing
        If ReceivePaymentRet Is Nothing Then Exit Function

        ' Each simple element uses the same pattern: the property is Nothing when the element was
        ' absent from the response, so it is checked before GetValue is called on it.
        If ReceivePaymentRet.TxnID IsNot Nothing Then
            ReceivePaymentRet.TxnID.GetValue()
        End If
        If ReceivePaymentRet.TimeCreated IsNot Nothing Then
            ReceivePaymentRet.TimeCreated.GetValue()
        End If
        If ReceivePaymentRet.TimeModified IsNot Nothing Then
            ReceivePaymentRet.TimeModified.GetValue()
        End If
        If ReceivePaymentRet.EditSequence IsNot Nothing Then
            ReceivePaymentRet.EditSequence.GetValue()
        End If
        If ReceivePaymentRet.TxnNumber IsNot Nothing Then
            ReceivePaymentRet.TxnNumber.GetValue()
        End If
        ' Reference elements are guarded twice, first the reference itself and then ListID and
        ' FullName separately, so either one may be missing without the other.
        If ReceivePaymentRet.CustomerRef IsNot Nothing Then
            If ReceivePaymentRet.CustomerRef.ListID IsNot Nothing Then
                ReceivePaymentRet.CustomerRef.ListID.GetValue()
            End If
            If ReceivePaymentRet.CustomerRef.FullName IsNot Nothing Then
                ReceivePaymentRet.CustomerRef.FullName.GetValue()
            End If
        End If
        If ReceivePaymentRet.ARAccountRef IsNot Nothing Then
            If ReceivePaymentRet.ARAccountRef.ListID IsNot Nothing Then
                ReceivePaymentRet.ARAccountRef.ListID.GetValue()
            End If
            If ReceivePaymentRet.ARAccountRef.FullName IsNot Nothing Then
                ReceivePaymentRet.ARAccountRef.FullName.GetValue()
            End If
        End If
        If ReceivePaymentRet.TxnDate IsNot Nothing Then
            ReceivePaymentRet.TxnDate.GetValue()
        End If
        If ReceivePaymentRet.RefNumber IsNot Nothing Then
            ReceivePaymentRet.RefNumber.GetValue()
        End If
        If ReceivePaymentRet.TotalAmount IsNot Nothing Then
            ReceivePaymentRet.TotalAmount.GetValue()
        End If
        If ReceivePaymentRet.CurrencyRef IsNot Nothing Then
            If ReceivePaymentRet.CurrencyRef.ListID IsNot Nothing Then
                ReceivePaymentRet.CurrencyRef.ListID.GetValue()
            End If
            If ReceivePaymentRet.CurrencyRef.FullName IsNot Nothing Then
                ReceivePaymentRet.CurrencyRef.FullName.GetValue()
            End If
        End If
        If ReceivePaymentRet.ExchangeRate IsNot Nothing Then
            ReceivePaymentRet.ExchangeRate.GetValue()
        End If
        If ReceivePaymentRet.TotalAmountInHomeCurrency IsNot Nothing Then
            ReceivePaymentRet.TotalAmountInHomeCurrency.GetValue()
        End If
        If ReceivePaymentRet.PaymentMethodRef IsNot Nothing Then
            If ReceivePaymentRet.PaymentMethodRef.ListID IsNot Nothing Then
                ReceivePaymentRet.PaymentMethodRef.ListID.GetValue()
            End If
            If ReceivePaymentRet.PaymentMethodRef.FullName IsNot Nothing Then
                ReceivePaymentRet.PaymentMethodRef.FullName.GetValue()
            End If
        End If
        If ReceivePaymentRet.Memo IsNot Nothing Then
            ReceivePaymentRet.Memo.GetValue()
        End If
        If ReceivePaymentRet.DepositToAccountRef IsNot Nothing Then
            If ReceivePaymentRet.DepositToAccountRef.ListID IsNot Nothing Then
                ReceivePaymentRet.DepositToAccountRef.ListID.GetValue()
            End If
            If ReceivePaymentRet.DepositToAccountRef.FullName IsNot Nothing Then
                ReceivePaymentRet.DepositToAccountRef.FullName.GetValue()
            End If
        End If
        ' Inside this block the input and result sub-objects are read with no Nothing check. The
        ' block therefore relies on CreditCardTxnInputInfo and CreditCardTxnResultInfo being
        ' present whenever CreditCardTxnInfo is, and if either is Nothing the call throws.
        If ReceivePaymentRet.CreditCardTxnInfo IsNot Nothing Then
            ' CreditCardNumber, ExpirationMonth, ExpirationYear and NameOnCard are read unguarded.
            ' The address, postal code, commercial card code, transaction mode and transaction
            ' type that follow are each checked first.
            ReceivePaymentRet.CreditCardTxnInfo.CreditCardTxnInputInfo.CreditCardNumber.GetValue()
            ReceivePaymentRet.CreditCardTxnInfo.CreditCardTxnInputInfo.ExpirationMonth.GetValue()
            ReceivePaymentRet.CreditCardTxnInfo.CreditCardTxnInputInfo.ExpirationYear.GetValue()
            ReceivePaymentRet.CreditCardTxnInfo.CreditCardTxnInputInfo.NameOnCard.GetValue()
            If ReceivePaymentRet.CreditCardTxnInfo.CreditCardTxnInputInfo.CreditCardAddress IsNot Nothing Then
                ReceivePaymentRet.CreditCardTxnInfo.CreditCardTxnInputInfo.CreditCardAddress.GetValue()
            End If
            If ReceivePaymentRet.CreditCardTxnInfo.CreditCardTxnInputInfo.CreditCardPostalCode IsNot Nothing Then
                ReceivePaymentRet.CreditCardTxnInfo.CreditCardTxnInputInfo.CreditCardPostalCode.GetValue()
            End If
            If ReceivePaymentRet.CreditCardTxnInfo.CreditCardTxnInputInfo.CommercialCardCode IsNot Nothing Then
                ReceivePaymentRet.CreditCardTxnInfo.CreditCardTxnInputInfo.CommercialCardCode.GetValue()
            End If
            If ReceivePaymentRet.CreditCardTxnInfo.CreditCardTxnInputInfo.TransactionMode IsNot Nothing Then
                ReceivePaymentRet.CreditCardTxnInfo.CreditCardTxnInputInfo.TransactionMode.GetValue()
            End If
            If ReceivePaymentRet.CreditCardTxnInfo.CreditCardTxnInputInfo.CreditCardTxnType IsNot Nothing Then
                ReceivePaymentRet.CreditCardTxnInfo.CreditCardTxnInputInfo.CreditCardTxnType.GetValue()
            End If
            ' ResultCode, ResultMessage, CreditCardTransID and MerchantAccountNumber are read
            ' unguarded, as are PaymentStatus and TxnAuthorizationTime further down. The remaining
            ' result fields are checked for Nothing before they are read.
            ReceivePaymentRet.CreditCardTxnInfo.CreditCardTxnResultInfo.ResultCode.GetValue()
            ReceivePaymentRet.CreditCardTxnInfo.CreditCardTxnResultInfo.ResultMessage.GetValue()
            ReceivePaymentRet.CreditCardTxnInfo.CreditCardTxnResultInfo.CreditCardTransID.GetValue()
            ReceivePaymentRet.CreditCardTxnInfo.CreditCardTxnResultInfo.MerchantAccountNumber.GetValue()
            If ReceivePaymentRet.CreditCardTxnInfo.CreditCardTxnResultInfo.AuthorizationCode IsNot Nothing Then
                ReceivePaymentRet.CreditCardTxnInfo.CreditCardTxnResultInfo.AuthorizationCode.GetValue()
            End If
            If ReceivePaymentRet.CreditCardTxnInfo.CreditCardTxnResultInfo.AVSStreet IsNot Nothing Then
                ReceivePaymentRet.CreditCardTxnInfo.CreditCardTxnResultInfo.AVSStreet.GetValue()
            End If
            If ReceivePaymentRet.CreditCardTxnInfo.CreditCardTxnResultInfo.AVSZip IsNot Nothing Then
                ReceivePaymentRet.CreditCardTxnInfo.CreditCardTxnResultInfo.AVSZip.GetValue()
            End If
            If ReceivePaymentRet.CreditCardTxnInfo.CreditCardTxnResultInfo.CardSecurityCodeMatch IsNot Nothing Then
                ReceivePaymentRet.CreditCardTxnInfo.CreditCardTxnResultInfo.CardSecurityCodeMatch.GetValue()
            End If
            If ReceivePaymentRet.CreditCardTxnInfo.CreditCardTxnResultInfo.ReconBatchID IsNot Nothing Then
                ReceivePaymentRet.CreditCardTxnInfo.CreditCardTxnResultInfo.ReconBatchID.GetValue()
            End If
            If ReceivePaymentRet.CreditCardTxnInfo.CreditCardTxnResultInfo.PaymentGroupingCode IsNot Nothing Then
                ReceivePaymentRet.CreditCardTxnInfo.CreditCardTxnResultInfo.PaymentGroupingCode.GetValue()
            End If
            ReceivePaymentRet.CreditCardTxnInfo.CreditCardTxnResultInfo.PaymentStatus.GetValue()
            ReceivePaymentRet.CreditCardTxnInfo.CreditCardTxnResultInfo.TxnAuthorizationTime.GetValue()
            If ReceivePaymentRet.CreditCardTxnInfo.CreditCardTxnResultInfo.TxnAuthorizationStamp IsNot Nothing Then
                ReceivePaymentRet.CreditCardTxnInfo.CreditCardTxnResultInfo.TxnAuthorizationStamp.GetValue()
            End If
            If ReceivePaymentRet.CreditCardTxnInfo.CreditCardTxnResultInfo.ClientTransID IsNot Nothing Then
                ReceivePaymentRet.CreditCardTxnInfo.CreditCardTxnResultInfo.ClientTransID.GetValue()
            End If
        End If
        ' UnusedPayment, UnusedCredits and ExternalGUID are the last header fields read before the
        ' lists are walked.
        If ReceivePaymentRet.UnusedPayment IsNot Nothing Then
            ReceivePaymentRet.UnusedPayment.GetValue()
        End If
        If ReceivePaymentRet.UnusedCredits IsNot Nothing Then
            ReceivePaymentRet.UnusedCredits.GetValue()
        End If
        If ReceivePaymentRet.ExternalGUID IsNot Nothing Then
            ReceivePaymentRet.ExternalGUID.GetValue()
        End If
        ' CObj makes the AppliedToTxnRet member access late-bound, so it is resolved at run time
        ' through COM dispatch instead of being checked against IReceivePaymentRet at compile
        ' time. Only the List property is tested for Nothing, so AppliedToTxnRet itself is assumed
        ' to exist.
        If CObj(ReceivePaymentRet).AppliedToTxnRet.List IsNot Nothing Then
            ' The upper bound is Count - 1, so an empty list gives 0 To -1 and the body never
            ' runs. With Count = 3, the indices visited are 0, 1 and 2.
            For l As Integer = 0 To (CObj(ReceivePaymentRet).AppliedToTxnRet.List.Count - 1)
                Dim appliedToTxnRetDeref2 As IAppliedToTxnRet
                ' GetAt returns a late-bound Object here, and the assignment converts it to
                ' IAppliedToTxnRet at run time. An element of any other type would fail at this
                ' conversion.
                appliedToTxnRetDeref2 = CObj(ReceivePaymentRet).AppliedToTxnRet.List.GetAt(l)
                ' TxnID and TxnType of each applied transaction are read unguarded, so every list
                ' entry must carry both. Each later element of the entry is checked before it is
                ' read.
                appliedToTxnRetDeref2.TxnID.GetValue()
                appliedToTxnRetDeref2.TxnType.GetValue()
                If appliedToTxnRetDeref2.TxnDate IsNot Nothing Then
                    appliedToTxnRetDeref2.TxnDate.GetValue()
                End If
                If appliedToTxnRetDeref2.RefNumber IsNot Nothing Then
                    appliedToTxnRetDeref2.RefNumber.GetValue()
                End If
                If appliedToTxnRetDeref2.BalanceRemaining IsNot Nothing Then
                    appliedToTxnRetDeref2.BalanceRemaining.GetValue()
                End If
                If appliedToTxnRetDeref2.Amount IsNot Nothing Then
                    appliedToTxnRetDeref2.Amount.GetValue()
                End If
                If appliedToTxnRetDeref2.DiscountAmount IsNot Nothing Then
                    appliedToTxnRetDeref2.DiscountAmount.GetValue()
                End If
                If appliedToTxnRetDeref2.DiscountAccountRef IsNot Nothing Then
                    If appliedToTxnRetDeref2.DiscountAccountRef.ListID IsNot Nothing Then
                        appliedToTxnRetDeref2.DiscountAccountRef.ListID.GetValue()
                    End If
                    If appliedToTxnRetDeref2.DiscountAccountRef.FullName IsNot Nothing Then
                        appliedToTxnRetDeref2.DiscountAccountRef.FullName.GetValue()
                    End If
                End If
                ' Each applied transaction has its own linked-transaction list, reached with the
                ' same late-bound List pattern. That list is walked in full before the outer loop
                ' moves to the next index l.
                If CObj(appliedToTxnRetDeref2).LinkedTxn.List IsNot Nothing Then
                    For j As Integer = 0 To (CObj(appliedToTxnRetDeref2).LinkedTxn.List.Count - 1)
                        Dim linkedTxnDeref2 As ILinkedTxn
                        linkedTxnDeref2 = CObj(appliedToTxnRetDeref2).LinkedTxn.List.GetAt(j)
                        ' TxnID, TxnType, TxnDate and Amount are read unguarded for each linked
                        ' transaction, while RefNumber and LinkType are checked first.
                        linkedTxnDeref2.TxnID.GetValue()
                        linkedTxnDeref2.TxnType.GetValue()
                        linkedTxnDeref2.TxnDate.GetValue()
                        If linkedTxnDeref2.RefNumber IsNot Nothing Then
                            linkedTxnDeref2.RefNumber.GetValue()
                        End If
                        If linkedTxnDeref2.LinkType IsNot Nothing Then
                            linkedTxnDeref2.LinkType.GetValue()
                        End If
                        linkedTxnDeref2.Amount.GetValue()
                    Next
                End If
            Next
        End If
        ' The data extension list is read through the typed DataExtRetList property. Unlike the
        ' two lists above, it needs no late binding and is checked for Nothing directly; an empty
        ' list again skips the loop body.
        If ReceivePaymentRet.DataExtRetList IsNot Nothing Then
            For i32 As Integer = 0 To (ReceivePaymentRet.DataExtRetList.Count - 1)
                Dim dataExtRetDeref2 As IDataExtRet
                ' Because DataExtRetList is typed, GetAt here is bound at compile time rather than
                ' through COM dispatch.
                dataExtRetDeref2 = ReceivePaymentRet.DataExtRetList.GetAt(i32)
                If dataExtRetDeref2.OwnerID IsNot Nothing Then
                    dataExtRetDeref2.OwnerID.GetValue()
                End If
                ' OwnerID is checked first, but DataExtName, DataExtType and DataExtValue are read
                ' unguarded, so each data extension entry must include all three.
                dataExtRetDeref2.DataExtName.GetValue()
                dataExtRetDeref2.DataExtType.GetValue()
                dataExtRetDeref2.DataExtValue.GetValue()
            Next
        End If
    End Function

End Module
