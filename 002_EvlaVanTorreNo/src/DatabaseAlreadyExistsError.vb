' Business exception whose two-line message reports that the named database already exists on the
' server.
Imports EvlaVan.TorbeRel.VallaDor

Public Class DatabaseAlreadyExistsError
    Inherits CCCBusinessException

    Public Sub New(ByVal DatabaseName As String)
        MyBase.New("Cannot create database " & DatabaseName & vbCrLf & "The database already exists on this server.")
    End Sub

End Class
