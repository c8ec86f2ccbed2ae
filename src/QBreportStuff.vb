' Fills the module-level QBReportTransTypesAR with upper-cased transaction type names; the array
' stays Nothing until QBReportHouseKeeper runs, and each call rebuilds it from scratch.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.VisualBasic
Friend Module QBreportStuff
    Public Sub QBReportHouseKeeper()
        Dim j As Short
        Const mx As Short = 30

        ReDim QBReportTransTypesAR(mx)
        j = 0
        QBReportTransTypesAR(j) = UCase("Bill") : j = j + 1
        QBReportTransTypesAR(j) = UCase("Bill Pmt - Check") : j = j + 1
        QBReportTransTypesAR(j) = UCase("Check") : j = j + 1
        QBReportTransTypesAR(j) = UCase("Deposit") : j = j + 1
        QBReportTransTypesAR(j) = UCase("General Journal") : j = j + 1
        QBReportTransTypesAR(j) = UCase("Liability Adjust") : j = j + 1
        QBReportTransTypesAR(j) = UCase("Payment") : j = j + 1
        QBReportTransTypesAR(j) = UCase("Invoice") : j = j + 1
        QBReportTransTypesAR(j) = UCase("Sales Order") : j = j + 1
        QBReportTransTypesAR(j) = UCase("Estimate") : j = j + 1
        QBReportTransTypesAR(j) = UCase("Transfer") : j = j + 1
        ' Eleven names fill indices 0 to 10 and leave j at 11, so this cuts the array from upper
        ' bound 30 to upper bound 11, keeping the names.
        ReDim Preserve QBReportTransTypesAR(j)
    End Sub
    Public QBReportTransTypesAR() As String
End Module
