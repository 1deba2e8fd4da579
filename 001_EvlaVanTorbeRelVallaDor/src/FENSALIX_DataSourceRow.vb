' Adds read-only properties to a typed data row that work out whether the row belongs to a CAF
' data source, what its effective object type is, and whether it is OLEDB-backed. Each property
' builds on the one before it: IsCAF feeds DataSourceObjectTypeForRow, which feeds IsOLEDB.
Imports System.Data.SqlClient
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXDataTypeConverter

#Region " Typed Data Rows and Tables "

Partial Public Class FENSALIX_DataSourceRow

#Region " Properties "
    Public ReadOnly Property IsCAF As Boolean
        Get
            Dim ds As FENSALIXDataSourceDataSet = Nothing
            If Me.Table.DataSet IsNot Nothing Then ds = TryCast(Me.Table.DataSet, FENSALIXDataSourceDataSet)

            ' Rows outside a FENSALIXDataSourceDataSet fall back to checking the row itself.
            If ds IsNot Nothing Then
                Return ds.IsCAF

            Else
                Return FENSALIXDataSourceDataSet.IsDataSourceRowForACAFDataSource(Me)
            End If
        End Get
    End Property

    Public ReadOnly Property DataSourceObjectTypeForRow As DataSourceObjectType
        Get
            ' AndAlso evaluates IsCAF only when the row has no stored object type. A CAF row in
            ' that state is then reported as Standard.
            If Me.DataSourceObjectType.HasValue = False _
                AndAlso Me.IsCAF = True Then

                Return VallaDor.DataSourceObjectType.Standard

            Else
                Return Me.DataSourceObjectType.Value
            End If
        End Get
    End Property

    Public ReadOnly Property IsOLEDB As Boolean
        Get
            ' When the feature switch is off, every row reports False, whatever its type.
            If Not FENSALIXFeatures.AllowOLEDBDataSources Then Return False

            Select Case Me.DataSourceObjectTypeForRow
                ' Only these two types count as OLEDB.
                Case VallaDor.DataSourceObjectType.Access, VallaDor.DataSourceObjectType.Excel
                    Return True
            End Select

            Return False
        End Get
    End Property

#End Region

End Class
#End Region
