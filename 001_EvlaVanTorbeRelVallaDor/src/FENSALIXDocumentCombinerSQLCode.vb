' Runs a plain-text SQL query and returns its single scalar result, using a new instance of this
' class to reach the inherited data command library.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Public Class FENSALIXDocumentCombinerSQLCode
    Inherits CCCbaseDataLibrary(Of FENSALIXDocumentCombinerSQLCode)

    Public Sub New()
        MyBase.New(False)
    End Sub

    Private Shared Function CreateInstance() As FENSALIXDocumentCombinerSQLCode
        Return (New FENSALIXDocumentCombinerSQLCode)
    End Function
#Region "RunQuery(s)"
    Public Shared Function RunQueryScalar(strQuery As String) As Object
        Dim objDCP As New FENSALIXDataCommandParameters(strQuery, DataAccess.CommandType.Text, "", Nothing)
        ' Every call creates its own instance, and the query runs as command type Text, exactly as
        ' the caller built the string.
        Dim Tmp As FENSALIXDocumentCombinerSQLCode = CreateInstance()
        Return Tmp.DataCommandLibrary.CommandExecuteScalar(objDCP)
    End Function
#End Region
End Class
