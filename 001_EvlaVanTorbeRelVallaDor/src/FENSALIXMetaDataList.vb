''' <summary>
''' Entries are keyed by Guid, but FindByName searches the values by name rather than by key.
''' </summary>
Public Class FENSALIXMetaDataList(Of T As Class)
    Inherits Dictionary(Of Guid, FENSALIXMetaDataLoader(Of T))

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>Find a FENSALIXMetaDataLoader in the FENSALIXMetaDataList collection by MetaDataName.</summary>
    Public Function FindByName(ByVal ObjectName As String) As FENSALIXMetaDataLoader(Of T)
        ' A blank name never matches.
        If Len(ObjectName) = 0 Then Return Nothing
        Dim ObjectName2 As String = Nothing
        ' For example, "fensalix_report" also matches an entry named "_fensalix_report".
        If ObjectName.StartsWith("fensalix_", StringComparison.OrdinalIgnoreCase) Then
            ObjectName2 = "_" & ObjectName
        End If
        ' The first item in dictionary order that matches either name wins, so an exact match is
        ' not preferred over the underscored form.
        For Each Item As FENSALIXMetaDataLoader(Of T) In Me.Values
            If String.Equals(Item.MetaDataName, ObjectName, StringComparison.OrdinalIgnoreCase) Then
                Return Item
            ElseIf Len(ObjectName2) > 0 AndAlso String.Equals(Item.MetaDataName, ObjectName2, StringComparison.OrdinalIgnoreCase) Then
                'e.g. a MetaDataLoader whose name starting with "fensalix_" was stored with a leading "_".
                Return Item
            End If
        Next
        Return Nothing
    End Function

End Class


Public Class TorbeRelValuesEventArgs
    Inherits System.EventArgs

    Public ReadOnly SystemValues As FENSALIX_Reference_SystemValueDataTable

    Public Sub New(ByVal tbl As FENSALIX_Reference_SystemValueDataTable)
        MyBase.New()

        Me.SystemValues = tbl
    End Sub

End Class
