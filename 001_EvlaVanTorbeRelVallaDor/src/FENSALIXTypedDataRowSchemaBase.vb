''' <summary>
''' Exposes a row's owning table as type T, giving Nothing when GetTable returns a table of another
''' type.
''' </summary>
Public Class FENSALIXTypedDataRowSchemaBase(Of T As DataTable)
    Inherits FENSALIXDataRow

    Public Sub New(builder As DataRowBuilder)
        MyBase.New(builder)
    End Sub

    Public Shadows ReadOnly Property Table() As T
        Get
            Return TryCast(Me.GetTable(), T)
        End Get
    End Property

End Class
