''' <summary>
''' Passes ToolTip reads and writes straight through to the Tooltip of
''' FensalixTooltipSelectedViewInfo, storing nothing itself.
''' </summary>
Public Class FENSALIXDataViewInfo

    Property ToolTip() As String
        Get
            Return Me.FensalixTooltipSelectedViewInfo.Tooltip
        End Get
        Set(ByVal value As String)
            Me.FensalixTooltipSelectedViewInfo.Tooltip = value
        End Set
    End Property


End Class
