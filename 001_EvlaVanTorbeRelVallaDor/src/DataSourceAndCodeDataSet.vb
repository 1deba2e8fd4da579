''' <summary>
''' An editable data source definition whose source table is a DataSourceAndCodeDataTable, so each
''' source row also carries where its generated code lives.
''' </summary>
Public Class DataSourceAndCodeDataSet
    Inherits FENSALIXDataSourceDataSetEditable

    Public Sub New()
        MyBase.New()
    End Sub

    Protected Overrides Sub InitClass()
        ' The source table is added first; the base then keeps it and adds the other tables.
        Call EnsureTableIsAdded(New DataSourceAndCodeDataTable())
        MyBase.InitClass()
    End Sub

    Public Shadows ReadOnly Property DataSource As DataSourceAndCodeDataTable
        Get
            Return CType(MyBase.DataSource, DataSourceAndCodeDataTable)
        End Get
    End Property
End Class
