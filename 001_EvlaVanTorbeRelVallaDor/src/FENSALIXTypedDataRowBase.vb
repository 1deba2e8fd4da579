' Gives rows of a typed table a Table property that returns the base row's table already cast to
' T.
Option Strict On
Option Explicit On
Option Compare Binary
Imports System.Data

#Region "Public Classes - FENSALIXTypedDataRowBase"
Public Class FENSALIXTypedDataRowBase(Of T As FENSALIXDataTable)
    Inherits FENSALIXDataRow
    Public Sub New(ByVal builder As DataRowBuilder)
        MyBase.New(builder)
    End Sub
    Public Shadows ReadOnly Property Table() As T
        Get
            ' CType throws if the table is not a T; callers holding a plain FENSALIXDataRow
            ' reference get the base property instead.
            Return CType(MyBase.Table, T)
        End Get
    End Property
End Class
#End Region
