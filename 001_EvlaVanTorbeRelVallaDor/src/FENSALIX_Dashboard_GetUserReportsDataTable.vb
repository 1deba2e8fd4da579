'''<summary>
'''Represents the strongly named DataTable class.
'''</summary>
Public Class FENSALIX_Dashboard_GetUserReportsDataTable
    Inherits baseFENSALIX_Dashboard_GetUserReportsDataTable

#Region "Constructors"

    '''<summary>
    '''Creates a new FENSALIX_Dashboard_GetUserReportsDataTable instance.
    '''</summary>
    <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
    Public Sub New()
        ' Marked obsolete to push callers to FENSALIXObjectFactory.
        MyBase.New()
    End Sub

    '''<summary>
    '''Creates a new FENSALIX_Dashboard_GetUserReportsDataTable instance.
    '''</summary>
    Protected Sub New(ThisOverloadIgnoresObsoleteWarning As Boolean)
        ' Lets subclasses construct without the obsolete warning. The Boolean value is never
        ' read.
        MyBase.New()
    End Sub

#End Region

#Region "TableAdapter Methods and Properties"
    ''' <summary>
    ''' Override kept only as a hook. It adds nothing to the base behaviour.
    ''' </summary>
    Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)

    End Sub

    Public Overrides Sub AddFixedParametersFromDataSourceToCriteria(Criteria As FENSALIX_DataView_CriteriaExpressionDataTable)
        MyBase.AddFixedParametersFromDataSourceToCriteria(Criteria)

    End Sub
#End Region

End Class
