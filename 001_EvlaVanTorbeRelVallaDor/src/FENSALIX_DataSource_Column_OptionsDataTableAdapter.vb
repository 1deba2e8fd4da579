''' <summary>
''' Overrides Save only to pass straight through to the base adapter.
''' </summary>
Public Class FENSALIX_DataSource_Column_OptionsDataTableAdapter
    Inherits DataAccess.FENSALIXDataTableAdapter

    Public Overrides Sub Save(data As FENSALIXDataTable, rows() As DataRow)
        MyBase.Save(data, rows)
    End Sub
End Class
