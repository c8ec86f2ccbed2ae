Option Strict Off
Option Explicit On

Partial Module aTransImporterM

    ''' <summary>
    ''' Items of FormMain.lstOptSettingsPro read by the other-name lookups: the "either" account
    ''' number options (2, 3) and the employee ones that follow the designer's list (18, 19).
    ''' </summary>
    Public Enum lstOptSettingsCon As Short
        OtherListName = 2
        OtherListID = 3
        OtherEmpName = 18
        OtherEmpID = 19
    End Enum

    ' Mapping column that holds the account number.
    Public Enum lstACompCon As Short
        AcntSetup = 18
    End Enum

    ' Slots of TheCountsAR.
    Public Enum TheCountsConAR As Short
        AddOK = 4
    End Enum

End Module
