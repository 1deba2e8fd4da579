' Pairs a database column type name with the matching code-side type name, both given at
' construction.
Namespace DataAccess

    Public Class FENSALIXColumnTypeMapping
        Public Property DBColumnType As String
        Public Property CodeColumnType As String

        Public Sub New(DBColumnType As String, CodeColumnType As String)
            Me.DBColumnType = DBColumnType
            Me.CodeColumnType = CodeColumnType
        End Sub

    End Class

End Namespace
