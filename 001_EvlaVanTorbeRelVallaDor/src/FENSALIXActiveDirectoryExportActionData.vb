''' <summary>
''' Carries values for an export action and has no logic of its own; the filter list starts empty
''' rather than Nothing, so callers can add to it directly.
''' </summary>
Public Class FENSALIXActiveDirectoryExportActionData
    Inherits CCCbaseActionData


    Public Property DatasourceFilter As New List(Of FENSALIXFilterValue)
    Public Property IsOrganisationalUnitUsed As Boolean
    Public Property DatasourceID As Guid
    Public Property ActionData As String
    Public Property Username As String
    Public Property ToAddress As String
    Public Property Password As String
    Public Property Firstnames As String
    Public Property Surname As String


End Class
