' Stand-in for the accounting package's SDK (QBFC16): conversions between SDK types that the
' program writes and that compile against the SDK's interface types. They fail at run time, as an
' interface cast between those objects does.
Namespace Interop.QBFC16

    Partial Public Class IORItemLineRet
        ''' <summary>frmMain.61 assigns a vendor credit's line to its vendor credit variable.</summary>
        Public Shared Narrowing Operator CType(ByVal pLine As IORItemLineRet) As IVendorCreditRet
            Throw New InvalidCastException("A transaction line is not a vendor credit.")
        End Operator
    End Class

End Namespace
