''' <summary>
''' Event data that carries a configured task row together with a data row; both properties are
''' plain read/write fields with no checks.
''' </summary>
Public Class FENSALIXTaskQueuedEventArgs
    Inherits EventArgs

    Private _Task As FENSALIX_Task_ConfiguredTaskRow
    Property Task() As FENSALIX_Task_ConfiguredTaskRow
        Get
            Return _Task
        End Get
        Set(ByVal value As FENSALIX_Task_ConfiguredTaskRow)
            _Task = value
        End Set
    End Property

    Private _DataRow As FENSALIXDataRow
    Property DataRow() As FENSALIXDataRow
        Get
            Return _DataRow
        End Get
        Set(ByVal value As FENSALIXDataRow)
            _DataRow = value
        End Set
    End Property

End Class
