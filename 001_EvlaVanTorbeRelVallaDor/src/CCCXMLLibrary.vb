' Parses RDLC template text into an XmlDocument and counts the child nodes of its root element.
Imports System.Xml
Imports System.Xml.Serialization

Public Class CCCXMLLibrary

    Public Shared Function GetXMLDocumentForTemplate(RDLCTemplate As String) As XmlDocument
        Dim result As New XmlDocument
        ' With no resolver, LoadXml does not fetch external DTDs or entities.
        result.XmlResolver = Nothing
        result.LoadXml(RDLCTemplate)
        Return result
    End Function

    Public Shared Function GetCountOfChildNodes(XMLDoc As XmlDocument) As Integer
        Return XMLDoc.DocumentElement.ChildNodes.Count

    End Function


End Class
