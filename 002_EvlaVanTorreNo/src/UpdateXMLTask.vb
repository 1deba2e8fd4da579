Imports System.Xml

''' <summary>
''' Sets the text of XML nodes chosen by XPath and saves the file in place.
''' </summary>
Public Class UpdateXMLTask
  Inherits baseInstallTask

#Region " Public Properites "

  ' Location of XML file to update. Should contain a $FENSALIXRoot variable.
  Public Property FileName() As String
    Get
      Return m_FileName
    End Get
    Set(ByVal value As String)
      m_FileName = value
    End Set
  End Property
  Protected m_FileName As String

#End Region

#Region " Class Variables "

  ' List containing the properties to change
  Protected m_ChangeSettings As Dictionary(Of String, String)

#End Region

#Region " Public Methods "

  ''' <summary>
  ''' Method to add a property to change to the task.
  ''' </summary>
  ''' <param name="xpath">The xPath to specify the location of the value to change. Should be formatted as a full 
  ''' XPath value, in the format:
  ''' <example>root/Parent/Child</example>
  ''' </param>
  ''' <param name="value">String value to set</param>
  Public Overridable Sub ChangeSetting(ByVal xpath As String, ByVal value As String)

    If m_ChangeSettings Is Nothing Then
      m_ChangeSettings = New Dictionary(Of String, String)
    End If

    ' A duplicate XPath makes Dictionary.Add throw.
    m_ChangeSettings.Add(xpath, value)

  End Sub

  ''' <summary>
  ''' Execute the UpdateXMLTask
  ''' </summary>
  Public Overrides Sub ExecuteTask()

    ' Create an XmlDocument object. You can traverse the content 
    ' of theXmlDocument object using the DOM Children, FirstChild, 
    ' and NextSibling properties.

    Dim x As New XmlDocument()

    ' Load the document from a file.
    x.Load(Me.m_FileName)

    ' Reset namespaces
    Dim namespaceURI As String = x.DocumentElement.NamespaceURI
    If namespaceURI = "" Then
      ' Don't do anything
    Else
      ' XPath without a namespace manager does not match elements in a default namespace. Clearing
      ' xmlns and reparsing puts the elements in no namespace, so paths like "root/Parent/Child"
      ' match. Only the root's default namespace is handled.
      x.DocumentElement.SetAttribute("xmlns", "")
      Dim x2 As New XmlDocument()

      x2.LoadXml(x.OuterXml)
      x = x2

    End If


    ' Update XMLDocument
    For Each Change As KeyValuePair(Of String, String) In m_ChangeSettings

      Dim value As String = Change.Value

      ' Each XPath must match a node.
      x.SelectSingleNode(Change.Key).InnerText = value
    Next


    ' Reset namespaces
    If namespaceURI = "" Then
      ' Don't do anything
    Else
      ' Restores the original default namespace and reparses, so the saved file keeps it.
      x.DocumentElement.SetAttribute("xmlns", namespaceURI)
      Dim x2 As New XmlDocument()

      x2.LoadXml(x.OuterXml)
      x = x2
    End If

    ' Save the doc
    Dim fiXML As New System.IO.FileInfo(m_FileName)
    ' Clears the read-only flag so Save can overwrite the file.
    fiXML.IsReadOnly = False

    x.Save(m_FileName)

  End Sub

#End Region


End Class
