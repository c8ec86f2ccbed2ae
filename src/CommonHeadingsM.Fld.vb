Option Strict Off
Option Explicit On

Partial Module CommonHeadingsM

    ''' <summary>
    ''' Mapping columns (cboCol indexes) by field, for GetIfThereEither.
    ''' </summary>
    Public Enum fld As Short
        Qty = aTransImporterM.cboColsQtyEn
        RefNo = aTransImporterM.cboColsRefNoEn
        CustomerTemplate = aTransImporterM.cboColsTemplateEn
        RefNoNumber = aTransImporterM.cboColsRefNoBEn
    End Enum

End Module
