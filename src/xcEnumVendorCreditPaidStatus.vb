Option Strict Off
Option Explicit On

''' <summary>
''' Paid-status filters VendorCreditQuerySub takes as text, in the SDK's PaidStatus wording.
''' </summary>
Public NotInheritable Class xcEnumVendorCreditPaidStatus
    Public Const enPaidRoOnlyPaids As String = "PaidOnly"
    Public Const enUnPaidStr As String = "NotPaidOnly"
End Class
