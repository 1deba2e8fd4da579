Public Class CCC_vDashboard_SystemUserDataTable
    Inherits baseCCC_vDashboard_SystemUserDataTable

    ''' <summary>
    ''' Direct construction compiles with a warning, and the factory path is expected. Both
    ''' constructors end in the protected overload, where custom initialization belongs.
    ''' </summary>
    <Obsolete("Use CCCObjectFactory to create this DataTable")>
    Public Sub New()
        Me.New(False)
    End Sub

    Protected Sub New(ThisOverloadIgnoresObsoleteWarning As Boolean)
        'always initialize custom code by calling in the overload called
        'ThisOverloadIgnoresObsoleteWarning so users of the DataTable can
        'ignore the Obsolete warning when they use it
        MyBase.New()
        'initialization code goes below
    End Sub

    Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
        'This method is called immediately after this table is built and initialized (default CommandText property = SELECT FROM query). 
        MyBase.JustBuiltSelectCommandText(CommandText)
    End Sub


End Class
