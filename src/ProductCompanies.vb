''' <summary>
''' Shared company-licensing counts and limits, including a -9999 constant, plus a list of strings
''' for selected companies.
''' </summary>
Module ProductCompanies

    Public Const ProductDiamondMaxCompaniesUnlimitedCon As Int16 = -9999
    Public ProductMaxCompaniesPerLicense As Int16 = -1
    Public ProductMaxAddtlLicences As Int16 = 0

    Public QBCompanySelectedFromFormLO As New List(Of String)
    Public ProductTotalCompaniesSupported As Int16
    Public ProductDiamondMaxCompaniesCon As Int16 = 10

End Module
