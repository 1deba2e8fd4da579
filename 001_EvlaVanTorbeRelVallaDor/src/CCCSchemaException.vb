''' <summary>
''' Technical exception for schema problems that also carries the name of the table involved.
''' </summary>
Public Class CCCSchemaException
    Inherits CCCTechnicalException


#Region "Properties"
    Public Property TableName As String
#End Region


#Region "Constructor"
    Public Sub New(ByVal Message As String, ByVal TableName As String)
        MyBase.New(Message)
        Me.TableName = TableName
    End Sub
#End Region


End Class
