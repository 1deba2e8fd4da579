Partial Class FENSALIXDataSourceManagerColumnDetailsInner
    Inherits EvlaVan.TorbeRel.BrivaBex.CCCbaseDetailsForm(Of EvlaVan.TorbeRel.VallaDor.CCC_DataSource_ColumnRow, EvlaVan.TorbeRel.VallaDor.FENSALIXDataSourceDataSetEditable)

End Class
