''' <summary>
''' Holds two Boolean functions that act on no data: TaxCodeQuerySub declares a tax-code query
''' variable and three constants, then ends with the default False, while DoTaxCodeBuilds always
''' returns True.
''' </summary>
Friend Module QBUnique
    '   ------Many custom things that cannot be put into "QBShared" because of specifics
    Public Function TaxCodeQuerySub(Optional ByRef pName As String = "", Optional ByRef pListID As String = "", Optional ByRef pAR() As String = Nothing, Optional ByRef pCol As Object = Nothing, Optional ByRef pOutTaxable1AR() As String = Nothing, Optional ByRef pOutTaxable2AR() As String = Nothing, Optional ByRef pActiveAR() As String = Nothing, Optional ByRef pActive As Interop.QBFC16.ENActiveStatus = CType(0, Interop.QBFC16.ENActiveStatus), Optional ByRef pActiveStr As String = "") As Boolean
        ' No ByRef argument is assigned here, so every caller's values come back as passed.
        Dim TaxCodeQueryRq As Interop.QBFC16.ITaxCodeQuery
        Const MyDebugLevel As Integer = 78
        Const SheetRow As Short = 1
        Const SheetCol As Short = 4
    End Function
    Public Function DoTaxCodeBuilds() As Boolean
        Return True
    End Function
End Module
