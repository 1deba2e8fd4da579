Imports System.Xml

''' <summary>
''' Copies the text of XML nodes into install variables.
''' </summary>
Public Class ReadXMLTask
  Inherits baseInstallTask

#Region " Public Properites "

  ' Location of XML file to read into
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

  ' List containing the properties to read
  Protected m_ReadSettings As Dictionary(Of String, String)

#End Region

#Region " Public Methods "

  ''' <summary>
  ''' Method to add a property to read to the task.
  ''' </summary>
  ''' <param name="InstallVar">Install Variable to be set to the read value</param>
  ''' <param name="xpath">The xPath to specify the location of the value to read. Should be formatted as a full 
  ''' XPath value, in the format:
  ''' <example>root/Parent/Child</example>
  ''' </param>
  Public Overridable Sub ReadSetting(ByVal InstallVar As String, ByVal xpath As String)

    If m_ReadSettings Is Nothing Then
      m_ReadSettings = New Dictionary(Of String, String)
    End If

    ' A duplicate InstallVar makes Dictionary.Add throw.
    m_ReadSettings.Add(InstallVar, xpath)

  End Sub

  ''' <summary>
  ''' Execute the ReadXMLTask
  ''' </summary>
  Public Overrides Sub ExecuteTask()

    ' Create an XmlDocument object. You can traverse the content 
    ' of theXmlDocument object using the DOM Children, FirstChild, 
    ' and NextSibling properties.


    Dim x As New XmlDocument()

    ' Load the document from a file.
    x.Load(m_FileName)


    ' ReadSetting must have been called at least once before the task runs.
    For Each setting As KeyValuePair(Of String, String) In m_ReadSettings

      ' The variable name gets a "$" prefix, e.g. "Port" becomes "$Port". Each XPath must match a
      ' node.
      Vars.SetVar("$" & setting.Key, x.SelectSingleNode(setting.Value).InnerText)

    Next

  End Sub

#End Region


End Class
