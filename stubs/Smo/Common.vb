' Stands in for SMO's connection classes (Microsoft.SqlServer.Management.Common) against the SQL Server
' stand-in (Smo.vb). Every connection and statement is recorded in the stand-in's calls.log.
Namespace Common

    Public Enum FixedServerRoles
        None = 0
        SysAdmin = 1
        ServerAdmin = 2
        SetupAdmin = 4
        SecurityAdmin = 8
        ProcessAdmin = 16
        DBCreator = 32
        DiskAdmin = 64
        BulkAdmin = 128
    End Enum

    Public Class ConnectionFailureException
        Inherits Exception
        Public Sub New(ByVal Message As String)
            MyBase.New(Message)
        End Sub
    End Class

    Public Class ServerConnection

        Public Sub New(ByVal ServerInstance As String)
            Me.ServerInstance = ServerInstance
            Me.LoginSecure = True
            Me.Login = Environment.UserName
        End Sub

        Public Sub New(ByVal ServerInstance As String, ByVal Login As String, ByVal Password As String)
            Me.ServerInstance = ServerInstance
            Me.Login = Login
            Me.Password = Password
        End Sub

        Public Property ServerInstance As String
        Public Property Login As String
        Public Property Password As String
        Public Property LoginSecure As Boolean
        Public Property StatementTimeout As Integer = 600

        ''' <summary>
        ''' The stand-in is one local instance: a blank name does not reach it.
        ''' </summary>
        Public Sub Connect()
            Smo.Instance.Record("connect " & ServerInstance & " as " & Login)
            If String.IsNullOrWhiteSpace(ServerInstance) Then Throw New ConnectionFailureException("Failed to connect to server: no server named.")
        End Sub

        ''' <summary>
        ''' The stand-in holds nothing open: disconnecting does nothing.
        ''' </summary>
        Public Sub Disconnect()
        End Sub

        Public Function IsInFixedServerRole(ByVal Role As FixedServerRoles) As Boolean
            Return True
        End Function

    End Class

End Namespace
