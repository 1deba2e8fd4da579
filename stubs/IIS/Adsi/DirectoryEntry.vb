' Stands in for System.DirectoryServices.DirectoryEntry over IIS's ADSI provider: IIS:// paths are
' bound to the stand-in metabase (Metabase.vb). No directory service runs on this machine, so an
' LDAP:// entry has nothing to bind to.
Imports System.ComponentModel

Public Class DirectoryEntry
    Inherits Component

    Private m_Path As String = ""

    Public Sub New()
    End Sub

    Public Sub New(ByVal Path As String)
        m_Path = Path
    End Sub

    Public Sub New(ByVal Path As String, ByVal Username As String, ByVal Password As String)
        m_Path = Path
    End Sub

    Public Property Path As String
        Get
            Return m_Path
        End Get
        Set(ByVal value As String)
            m_Path = value
        End Set
    End Property

    ''' <summary>
    ''' The part of the path after "IIS://machine/", e.g. "W3SVC/1/Root".
    ''' </summary>
    Friend ReadOnly Property RelativePath As String
        Get
            If Not m_Path.StartsWith("IIS://", StringComparison.OrdinalIgnoreCase) Then
                Throw New Runtime.InteropServices.COMException("The server is not operational: no directory service answers for '" & m_Path & "'.", &H8007203A)
            End If
            Dim rest As String = m_Path.Substring(6)
            Dim slash As Integer = rest.IndexOf("/"c)
            If slash < 0 Then Return ""
            Return rest.Substring(slash + 1)
        End Get
    End Property

    Friend ReadOnly Property Node As Xml.XmlElement
        Get
            Dim n As Xml.XmlElement = Metabase.FindNode(RelativePath)
            If n Is Nothing Then
                Throw New Runtime.InteropServices.COMException("The system cannot find the path specified: " & m_Path, &H80070003)
            End If
            Return n
        End Get
    End Property

    Public ReadOnly Property Name As String
        Get
            Return Node.GetAttribute("name")
        End Get
    End Property

    Public ReadOnly Property SchemaClassName As String
        Get
            Return Node.GetAttribute("class")
        End Get
    End Property

    Public ReadOnly Property Children As DirectoryEntries
        Get
            Return New DirectoryEntries(Me)
        End Get
    End Property

    Public ReadOnly Property Properties As PropertyCollection
        Get
            Return New PropertyCollection(Me)
        End Get
    End Property

    Public Sub CommitChanges()
        Dim n As Xml.XmlElement = Node
        Metabase.Save()
    End Sub

    ''' <summary>
    ''' The ADSI methods the IIS classes carry: AppCreate makes the node an application, Delete
    ''' removes a child, Start/Stop set the server state. Each call is recorded.
    ''' </summary>
    Public Function Invoke(ByVal MethodName As String, ByVal ParamArray Args As Object()) As Object
        Dim n As Xml.XmlElement = Node
        Metabase.Record(m_Path, MethodName, Args)
        Select Case MethodName.ToLowerInvariant()
            Case "appcreate", "appcreate2"
                Metabase.SetValue(n, "AppIsolated", Args(0))
                Metabase.SetValue(n, "AppRoot", "/LM/" & RelativePath)
            Case "delete"
                Dim child As Xml.XmlElement = Metabase.FindNode(RelativePath & "/" & CStr(Args(1)))
                If child IsNot Nothing Then n.RemoveChild(child)
            Case "start"
                Metabase.SetValue(n, "ServerState", 2)
            Case "stop"
                Metabase.SetValue(n, "ServerState", 4)
            Case Else
                Throw New Runtime.InteropServices.COMException("Unknown name: " & MethodName, &H80020006)
        End Select
        Return Nothing
    End Function

    Public Sub Close()
    End Sub

End Class

Public Class DirectoryEntries
    Implements IEnumerable

    Private ReadOnly m_Parent As DirectoryEntry

    Friend Sub New(ByVal Parent As DirectoryEntry)
        m_Parent = Parent
    End Sub

    Public Function Add(ByVal Name As String, ByVal SchemaClassName As String) As DirectoryEntry
        Dim parentNode As Xml.XmlElement = m_Parent.Node
        Dim child As Xml.XmlElement = parentNode.OwnerDocument.CreateElement("node")
        child.SetAttribute("name", Name)
        child.SetAttribute("class", SchemaClassName)
        parentNode.AppendChild(child)
        Return New DirectoryEntry(m_Parent.Path.TrimEnd("/"c) & "/" & Name)
    End Function

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Dim list As New List(Of DirectoryEntry)
        For Each child As Xml.XmlNode In m_Parent.Node.ChildNodes
            If TypeOf child Is Xml.XmlElement AndAlso child.Name = "node" Then
                list.Add(New DirectoryEntry(m_Parent.Path.TrimEnd("/"c) & "/" & CType(child, Xml.XmlElement).GetAttribute("name")))
            End If
        Next
        Return list.GetEnumerator()
    End Function

End Class

Public Class PropertyCollection

    Private ReadOnly m_Entry As DirectoryEntry

    Friend Sub New(ByVal Entry As DirectoryEntry)
        m_Entry = Entry
    End Sub

    Default Public ReadOnly Property Item(ByVal PropertyName As String) As PropertyValueCollection
        Get
            Return New PropertyValueCollection(m_Entry.Node, PropertyName)
        End Get
    End Property

    Public Function Contains(ByVal PropertyName As String) As Boolean
        Return Metabase.HasProperty(m_Entry.Node, PropertyName)
    End Function

End Class

''' <summary>
''' A metabase property holds one value; one the node's class does not carry has none.
''' </summary>
Public Class PropertyValueCollection

    Private ReadOnly m_Node As Xml.XmlElement
    Private ReadOnly m_Name As String

    Friend Sub New(ByVal Node As Xml.XmlElement, ByVal Name As String)
        m_Node = Node
        m_Name = Name
    End Sub

    Public ReadOnly Property Count As Integer
        Get
            Return If(Metabase.HasProperty(m_Node, m_Name), 1, 0)
        End Get
    End Property

    Default Public Property Item(ByVal Index As Integer) As Object
        Get
            If Index <> 0 OrElse Count = 0 Then Throw New ArgumentOutOfRangeException("Index")
            Return Metabase.GetValue(m_Node, m_Name)
        End Get
        Set(ByVal value As Object)
            If Index <> 0 Then Throw New ArgumentOutOfRangeException("Index")
            Metabase.SetValue(m_Node, m_Name, value)
        End Set
    End Property

    Public Property Value As Object
        Get
            If Count = 0 Then Return Nothing
            Return Metabase.GetValue(m_Node, m_Name)
        End Get
        Set(ByVal value As Object)
            Metabase.SetValue(m_Node, m_Name, value)
        End Set
    End Property

End Class

Public Enum SearchScope
    Base = 0
    OneLevel = 1
    Subtree = 2
End Enum

Public Class SearchResult
End Class

''' <summary>
''' Searches a directory service; none runs on this machine, so a search fails as it does when the
''' server cannot be reached.
''' </summary>
Public Class DirectorySearcher
    Inherits Component

    Private ReadOnly m_Root As DirectoryEntry

    Public Sub New(ByVal SearchRoot As DirectoryEntry)
        m_Root = SearchRoot
    End Sub

    Public Property SearchScope As SearchScope = SearchScope.Subtree

    Public Function FindOne() As SearchResult
        Throw New Runtime.InteropServices.COMException("The server is not operational: no directory service answers for '" & m_Root.Path & "'.", &H8007203A)
    End Function

End Class
