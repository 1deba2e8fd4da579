''' <summary>
''' Event data holding the main row given to the constructor and a settable array of rows related to
''' it. The array stays Nothing until the raiser or a handler assigns it.
''' </summary>
Public Class FENSALIXRelatedDataRowsEventArgs
    Inherits System.EventArgs

    Public Sub New(ByVal MainDataRow As FENSALIXDataRow)
        Me.MainDataRow = MainDataRow
    End Sub

    Private _MainDataRow As FENSALIXDataRow
    Public Property MainDataRow() As FENSALIXDataRow
        Get
            Return Me._MainDataRow
        End Get
        Set(ByVal Value As FENSALIXDataRow)
            Me._MainDataRow = Value
        End Set
    End Property
    Private _RelatedDataRows() As FENSALIXDataRow
    Public Property RelatedDataRows() As FENSALIXDataRow()
        Get
            Return Me._RelatedDataRows
        End Get
        Set(ByVal Value As FENSALIXDataRow())
            Me._RelatedDataRows = Value
        End Set
    End Property

End Class
