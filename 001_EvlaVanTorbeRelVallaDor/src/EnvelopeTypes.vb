''' <summary>
''' Plain data holders for an envelope: parties carry identity, role and a message, documents carry
''' title, file name and content, all as strings.
''' </summary>
Public Class EnvelopeParties
    Public Property party_email As String
    Public Property party_id As String
    Public Property party_message As String
    Public Property party_name As String
    Public Property party_role As String
End Class

Public Class EnvelopeDocuments
    Public Property document_title As String
    Public Property document_file_content As String
    Public Property document_file_name As String
End Class
