' Checks a report definition supplied as a stream: it first loads the stream as XML, then reloads
' it against a schema read from an embedded resource string and validates it. Any load or
' validation failure makes ValidateRDL return False and leaves the exception text in the shared
' ErrorMessage. That message is reset at the start of each call.
Imports System.IO
Imports System.Xml
Imports System.Xml.Schema
Imports System.Xml.Xsl
Imports System.Xml.XPath

Public Class CCCRDLValidationLibrary

    Private Shared m_strErrorMessage As String = ""
    Private Shared m_schemaValidation As ValidationEventHandler = New ValidationEventHandler(AddressOf ValidationHandler)

    Public Shared ReadOnly Property ErrorMessage() As String
        Get
            Return m_strErrorMessage
        End Get
    End Property

    Private Shared Function GetSchemaFromResources() As XmlSchema
        Dim schemaStream As TextReader = New StringReader(My.Resources.ReportDefinition)
        Return XmlSchema.Read(schemaStream, Nothing)
    End Function

    Public Shared Function ValidateRDL(ByVal RDLContent As Stream) As Boolean
        Dim dsXmlDoc As XmlDocument = New XmlDocument()
        ' Turning the resolver off keeps the load from fetching external DTDs or entities.
        dsXmlDoc.XmlResolver = Nothing

        ' Reset the error message
        m_strErrorMessage = ""

        Try
            ' Load up the XML
            RDLContent.Position = 0
            dsXmlDoc.Load(RDLContent)
        Catch exp As Exception
            ' Problems loading the XML doc
            m_strErrorMessage = exp.Message
            Return False
        End Try

        ' Validate the doc against the schema
        dsXmlDoc.Schemas.Add(GetSchemaFromResources())
        Try
            ' The first Load read the stream to its end, so it must be rewound before loading
            ' again.
            RDLContent.Position = 0
            dsXmlDoc.Load(RDLContent)
            dsXmlDoc.XmlResolver = Nothing
            dsXmlDoc.Validate(m_schemaValidation)
            Return True
        Catch exp As Exception
            m_strErrorMessage = exp.Message
            Return False
        End Try

    End Function

    Private Shared Sub ValidationHandler(ByVal sender As Object, ByVal e As ValidationEventArgs)
        ' Rethrowing sends every validation event, warnings included, out of Validate into
        ' ValidateRDL's catch.
        Throw (e.Exception)
    End Sub

End Class
