' Stands in for Microsoft.Web.Administration's ServerManager over the IIS stand-in on this machine:
' sites come from the stand-in metabase (stubs/IIS), an application's configuration is the
' web.config in its virtual directory's folder, and the server-level configuration is
' applicationHost.config in the stand-in's folder (IIS_STANDIN_HOME, default the common application
' data folder's iis-standin). CommitChanges writes every configuration opened.

Public Enum OverrideMode
    Inherit
    Allow
    Deny
End Enum

Public Class Site
    Public Property Id As Long
    Public Property Name As String
    Friend Property RootNode As XmlElement
End Class

Public Class ServerManager
    Implements IDisposable

    Private ReadOnly m_Home As String
    Private ReadOnly m_Metabase As New XmlDocument
    Private ReadOnly m_Opened As New List(Of Configuration)

    Public Sub New()
        m_Home = Environment.GetEnvironmentVariable("IIS_STANDIN_HOME")
        If String.IsNullOrEmpty(m_Home) Then m_Home = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "iis-standin")
        Dim metabase As String = Path.Combine(m_Home, "metabase.xml")
        If Not File.Exists(metabase) Then Throw New System.Runtime.InteropServices.COMException("IIS is not installed on this machine (no metabase at " & metabase & ").")
        m_Metabase.Load(metabase)
    End Sub

    Public ReadOnly Property Sites As List(Of Site)
        Get
            Dim result As New List(Of Site)
            For Each node As XmlElement In m_Metabase.SelectNodes("/metabase/node[@name='W3SVC']/node[@class='IIsWebServer']")
                Dim comment As XmlNode = node.SelectSingleNode("property[@name='ServerComment']")
                result.Add(New Site With {.Id = CLng(node.GetAttribute("name")), .Name = If(comment Is Nothing, "", comment.InnerText), .RootNode = node})
            Next
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The configuration of "SiteName/AppName": the web.config in the application's folder.
    ''' </summary>
    Public Function GetWebConfiguration(ByVal SiteAndAppPath As String) As Configuration
        Dim parts As String() = SiteAndAppPath.Split(New Char() {"/"c}, 2)
        Dim site As Site = Sites.Find(Function(s) String.Equals(s.Name, parts(0), StringComparison.OrdinalIgnoreCase))
        If site Is Nothing Then Throw New FileNotFoundException("No site named '" & parts(0) & "'.")
        Dim folder As String = Nothing
        For Each vdir As XmlElement In site.RootNode.SelectNodes("node[@name='Root']/node")
            If parts.Length > 1 AndAlso String.Equals(vdir.GetAttribute("name"), parts(1).Trim("/"c), StringComparison.OrdinalIgnoreCase) Then
                Dim p As XmlNode = vdir.SelectSingleNode("property[@name='Path']")
                If p IsNot Nothing Then folder = p.InnerText
            End If
        Next
        If folder Is Nothing Then Throw New FileNotFoundException("No application '" & SiteAndAppPath & "'.")
        Return Open(Path.Combine(folder, "web.config"))
    End Function

    Public Function GetApplicationHostConfiguration() As Configuration
        Return Open(Path.Combine(m_Home, "applicationHost.config"))
    End Function

    Private Function Open(ByVal FilePath As String) As Configuration
        Dim config As New Configuration(FilePath)
        m_Opened.Add(config)
        Return config
    End Function

    Public Sub CommitChanges()
        For Each config As Configuration In m_Opened
            config.Save()
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub

End Class

Public Class Configuration

    Private ReadOnly m_Path As String
    Private ReadOnly m_Doc As New XmlDocument

    Friend Sub New(ByVal FilePath As String)
        m_Path = FilePath
        If File.Exists(FilePath) Then
            m_Doc.Load(FilePath)
        Else
            m_Doc.LoadXml("<configuration />")
        End If
    End Sub

    Public Function GetSection(ByVal SectionPath As String) As ConfigurationSection
        Return New ConfigurationSection(Ensure(m_Doc.DocumentElement, SectionPath), Nothing)
    End Function

    ''' <summary>
    ''' The section as set for one location, e.g. "Default Web Site/App".
    ''' </summary>
    Public Function GetSection(ByVal SectionPath As String, ByVal LocationPath As String) As ConfigurationSection
        Dim location As XmlElement = Nothing
        For Each node As XmlElement In m_Doc.DocumentElement.SelectNodes("location")
            If node.GetAttribute("path") = LocationPath Then location = node
        Next
        If location Is Nothing Then
            location = m_Doc.CreateElement("location")
            location.SetAttribute("path", LocationPath)
            m_Doc.DocumentElement.AppendChild(location)
        End If
        Return New ConfigurationSection(Ensure(location, SectionPath), location)
    End Function

    Private Function Ensure(ByVal Parent As XmlElement, ByVal SectionPath As String) As XmlElement
        Dim node As XmlElement = Parent
        For Each name As String In SectionPath.Split("/"c)
            Dim child As XmlElement = TryCast(node.SelectSingleNode(name), XmlElement)
            If child Is Nothing Then
                child = m_Doc.CreateElement(name)
                node.AppendChild(child)
            End If
            node = child
        Next
        Return node
    End Function

    Friend Sub Save()
        m_Doc.Save(m_Path)
    End Sub

End Class

Public Class ConfigurationSection

    Private ReadOnly m_Element As XmlElement
    Private ReadOnly m_Location As XmlElement

    Friend Sub New(ByVal Element As XmlElement, ByVal Location As XmlElement)
        m_Element = Element
        m_Location = Location
    End Sub

    Public Sub SetAttributeValue(ByVal AttributeName As String, ByVal Value As Object)
        m_Element.SetAttribute(AttributeName, If(TypeOf Value Is Boolean, Value.ToString().ToLowerInvariant(), Convert.ToString(Value)))
    End Sub

    Default Public Property Item(ByVal AttributeName As String) As Object
        Get
            Return m_Element.GetAttribute(AttributeName)
        End Get
        Set(ByVal value As Object)
            SetAttributeValue(AttributeName, value)
        End Set
    End Property

    Public Property OverrideMode As OverrideMode
        Get
            If m_Location Is Nothing OrElse Not m_Location.HasAttribute("overrideMode") Then Return OverrideMode.Inherit
            Return CType([Enum].Parse(GetType(OverrideMode), m_Location.GetAttribute("overrideMode")), OverrideMode)
        End Get
        Set(ByVal value As OverrideMode)
            If m_Location IsNot Nothing Then m_Location.SetAttribute("overrideMode", value.ToString())
        End Set
    End Property

End Class
