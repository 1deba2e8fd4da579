' Stands in for the Windows service control manager's list of services: services.xml in the folder
' WINSVC_STANDIN_HOME names (default: the common application data folder's windows-services-standin), one
' <service name status binPath account> each; calls.log there records what was asked. Shared by the
' ServiceController stand-in and the cmd stand-in (msiexec, SC).
Imports System.IO
Imports System.Xml

Friend NotInheritable Class ServiceStore

    Public Shared ReadOnly Property Home As String
        Get
            Dim h As String = Environment.GetEnvironmentVariable("WINSVC_STANDIN_HOME")
            If String.IsNullOrEmpty(h) Then h = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "windows-services-standin")
            Directory.CreateDirectory(h)
            Return h
        End Get
    End Property

    Public Shared Function Load() As XmlDocument
        Dim doc As New XmlDocument
        Dim file As String = Path.Combine(Home, "services.xml")
        If IO.File.Exists(file) Then doc.Load(file) Else doc.LoadXml("<services />")
        Return doc
    End Function

    Public Shared Sub Save(ByVal Doc As XmlDocument)
        Doc.Save(Path.Combine(Home, "services.xml"))
    End Sub

    Public Shared Function Find(ByVal Doc As XmlDocument, ByVal Name As String) As XmlElement
        For Each node As XmlElement In Doc.DocumentElement.SelectNodes("service")
            If String.Equals(node.GetAttribute("name"), Name, StringComparison.OrdinalIgnoreCase) Then Return node
        Next
        Return Nothing
    End Function

    Public Shared Sub Record(ByVal Text As String)
        File.AppendAllText(Path.Combine(Home, "calls.log"), String.Format("{0:s} {1}{2}", DateTime.Now, Text, Environment.NewLine))
    End Sub

End Class
