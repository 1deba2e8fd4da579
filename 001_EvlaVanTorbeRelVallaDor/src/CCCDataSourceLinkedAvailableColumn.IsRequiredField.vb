Partial Public Class CCCDataSourceLinkedAvailableColumn
    ''' <summary>Passes through from LinkedAvailableColumn like the other metadata.</summary>
    ReadOnly Property IsRequiredField As Boolean? Implements ICCCAvailableColumn.IsRequiredField
        Get
            Return Me.LinkedAvailableColumn.IsRequiredField
        End Get
    End Property
End Class
