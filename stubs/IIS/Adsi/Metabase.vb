' Stands in for the IIS metabase that the ADSI provider (IIS://localhost/...) reads and writes.
' The metabase is an XML file of nested <node name class> elements holding <property name> values,
' kept in the folder IIS_STANDIN_HOME names (default: the common application data folder's
' iis-standin). Every method invoked on an entry is appended to calls.log in that folder.
Imports System.IO

Friend NotInheritable Class Metabase

    Private Shared m_Doc As XmlDocument
    Private Shared ReadOnly m_Lock As New Object

    Public Shared ReadOnly Property Home As String
        Get
            Dim h As String = Environment.GetEnvironmentVariable("IIS_STANDIN_HOME")
            If String.IsNullOrEmpty(h) Then h = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "iis-standin")
            Return h
        End Get
    End Property

    Public Shared ReadOnly Property FilePath As String
        Get
            Return Path.Combine(Home, "metabase.xml")
        End Get
    End Property

    ''' <summary>
    ''' The properties each class of node carries, with the value read while none is set.
    ''' </summary>
    Private Shared ReadOnly m_Schema As New Dictionary(Of String, Dictionary(Of String, Object))(StringComparer.OrdinalIgnoreCase) From {
        {"IIsWebServer", New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase) From {{"ServerComment", ""}, {"ServerState", 2}, {"ServerBindings", ":80:"}}},
        {"IIsWebVirtualDir", New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase) From {
            {"Path", ""}, {"AccessFlags", 1}, {"AppPoolId", "DefaultAppPool"}, {"AuthFlags", 1}, {"DirBrowseFlags", 0},
            {"DefaultDoc", "default.htm"}, {"AspEnableParentPaths", False}, {"SSIExecDisable", False}, {"AppRoot", ""},
            {"AppFriendlyName", ""}, {"AppIsolated", 0}}},
        {"IIsApplicationPool", New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase) From {
            {"ManagedRuntimeVersion", "v4.0"}, {"ManagedPipelineMode", 0}, {"Enable32BitAppOnWin64", False}}}
    }

    Public Shared Function Document() As XmlDocument
        SyncLock m_Lock
            If m_Doc Is Nothing Then
                If Not File.Exists(FilePath) Then
                    Throw New Runtime.InteropServices.COMException("Unknown error (0x80005000): IIS is not installed on this machine (no metabase at " & FilePath & ").", &H80005000)
                End If
                m_Doc = New XmlDocument
                m_Doc.Load(FilePath)
            End If
            Return m_Doc
        End SyncLock
    End Function

    Public Shared Sub Save()
        SyncLock m_Lock
            If m_Doc IsNot Nothing Then m_Doc.Save(FilePath)
        End SyncLock
    End Sub

    Public Shared Sub Record(ByVal EntryPath As String, ByVal Method As String, ByVal Args As Object())
        Dim parts As New List(Of String)
        If Args IsNot Nothing Then
            For Each a As Object In Args
                parts.Add(Convert.ToString(a))
            Next
        End If
        Directory.CreateDirectory(Home)
        File.AppendAllText(Path.Combine(Home, "calls.log"), String.Format("{0:s} {1} {2}({3}){4}", DateTime.Now, EntryPath, Method, String.Join(", ", parts), Environment.NewLine))
    End Sub

    ''' <summary>
    ''' The node for the part of an IIS:// path after the machine, e.g. "W3SVC/1/Root"; Nothing
    ''' when no such node exists.
    ''' </summary>
    Public Shared Function FindNode(ByVal RelativePath As String) As XmlElement
        Dim node As XmlElement = Document().DocumentElement
        For Each segment As String In RelativePath.Split(New Char() {"/"c}, StringSplitOptions.RemoveEmptyEntries)
            Dim found As XmlElement = Nothing
            For Each child As XmlNode In node.ChildNodes
                If TypeOf child Is XmlElement AndAlso child.Name = "node" AndAlso String.Equals(CType(child, XmlElement).GetAttribute("name"), segment, StringComparison.OrdinalIgnoreCase) Then
                    found = CType(child, XmlElement)
                    Exit For
                End If
            Next
            If found Is Nothing Then Return Nothing
            node = found
        Next
        Return node
    End Function

    Public Shared Function HasProperty(ByVal Node As XmlElement, ByVal Name As String) As Boolean
        If PropertyElement(Node, Name) IsNot Nothing Then Return True
        Return m_Schema.ContainsKey(Node.GetAttribute("class")) AndAlso m_Schema(Node.GetAttribute("class")).ContainsKey(Name)
    End Function

    Public Shared Function PropertyElement(ByVal Node As XmlElement, ByVal Name As String) As XmlElement
        For Each child As XmlNode In Node.ChildNodes
            If TypeOf child Is XmlElement AndAlso child.Name = "property" AndAlso String.Equals(CType(child, XmlElement).GetAttribute("name"), Name, StringComparison.OrdinalIgnoreCase) Then
                Return CType(child, XmlElement)
            End If
        Next
        Return Nothing
    End Function

    Public Shared Function GetValue(ByVal Node As XmlElement, ByVal Name As String) As Object
        Dim prop As XmlElement = PropertyElement(Node, Name)
        If prop IsNot Nothing Then Return prop.InnerText
        Return m_Schema(Node.GetAttribute("class"))(Name)
    End Function

    Public Shared Sub SetValue(ByVal Node As XmlElement, ByVal Name As String, ByVal Value As Object)
        Dim prop As XmlElement = PropertyElement(Node, Name)
        If prop Is Nothing Then
            prop = Node.OwnerDocument.CreateElement("property")
            prop.SetAttribute("name", Name)
            Node.AppendChild(prop)
        End If
        If TypeOf Value Is [Enum] Then Value = Convert.ToInt64(Value)
        prop.InnerText = Convert.ToString(Value, Globalization.CultureInfo.InvariantCulture)
    End Sub

End Class
