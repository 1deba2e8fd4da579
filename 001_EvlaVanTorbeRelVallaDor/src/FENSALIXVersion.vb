''' <summary>
''' A four part version (major.minor.build.revision) of a database area or of the software,
''' compared part by part in that order. A Nothing version sorts below every other.
''' </summary>
<Serializable>
Public Class FENSALIXVersion
    Implements IComparable(Of FENSALIXVersion)

    Public Property MajorVersion As Integer
    Public Property MinorVersion As Integer
    Public Property Build As Integer
    Public Property Revision As Integer
    ''' <summary>The database area the version belongs to.</summary>
    Public Property LogicalName As String = ""

    Public Sub New()
    End Sub

    Public Sub New(ByVal MajorVersion As Integer, ByVal MinorVersion As Integer, ByVal Build As Integer, ByVal Revision As Integer)
        Me.MajorVersion = MajorVersion
        Me.MinorVersion = MinorVersion
        Me.Build = Build
        Me.Revision = Revision
    End Sub

    ''' <summary>Reads "major.minor.build.revision"; missing or unreadable parts are 0.</summary>
    Public Sub New(ByVal VersionText As String)
        Dim Parts() As String = If(VersionText, "").Trim().Split("."c)
        Me.MajorVersion = GetPart(Parts, 0)
        Me.MinorVersion = GetPart(Parts, 1)
        Me.Build = GetPart(Parts, 2)
        Me.Revision = GetPart(Parts, 3)
    End Sub

    Private Shared Function GetPart(ByVal Parts() As String, ByVal Index As Integer) As Integer
        Dim Value As Integer
        If Index < Parts.Length AndAlso Integer.TryParse(Parts(Index).Trim(), Value) Then Return Value
        Return 0
    End Function

    Public Function CompareTo(ByVal other As FENSALIXVersion) As Integer Implements IComparable(Of FENSALIXVersion).CompareTo
        If other Is Nothing Then Return 1
        Dim Result As Integer = MajorVersion.CompareTo(other.MajorVersion)
        If Result = 0 Then Result = MinorVersion.CompareTo(other.MinorVersion)
        If Result = 0 Then Result = Build.CompareTo(other.Build)
        If Result = 0 Then Result = Revision.CompareTo(other.Revision)
        Return Result
    End Function

    Private Shared Function Compare(ByVal v1 As FENSALIXVersion, ByVal v2 As FENSALIXVersion) As Integer
        If v1 Is Nothing Then Return If(v2 Is Nothing, 0, -1)
        Return v1.CompareTo(v2)
    End Function

    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        Dim other = TryCast(obj, FENSALIXVersion)
        Return other IsNot Nothing AndAlso CompareTo(other) = 0
    End Function

    Public Overrides Function GetHashCode() As Integer
        Return (MajorVersion << 24) Xor (MinorVersion << 16) Xor (Build << 8) Xor Revision
    End Function

    Public Overrides Function ToString() As String
        Return String.Format("{0}.{1}.{2}.{3}", MajorVersion, MinorVersion, Build, Revision)
    End Function

    Public Shared Operator =(ByVal v1 As FENSALIXVersion, ByVal v2 As FENSALIXVersion) As Boolean
        Return Compare(v1, v2) = 0
    End Operator

    Public Shared Operator <>(ByVal v1 As FENSALIXVersion, ByVal v2 As FENSALIXVersion) As Boolean
        Return Compare(v1, v2) <> 0
    End Operator

    Public Shared Operator <(ByVal v1 As FENSALIXVersion, ByVal v2 As FENSALIXVersion) As Boolean
        Return Compare(v1, v2) < 0
    End Operator

    Public Shared Operator >(ByVal v1 As FENSALIXVersion, ByVal v2 As FENSALIXVersion) As Boolean
        Return Compare(v1, v2) > 0
    End Operator

    Public Shared Operator <=(ByVal v1 As FENSALIXVersion, ByVal v2 As FENSALIXVersion) As Boolean
        Return Compare(v1, v2) <= 0
    End Operator

    Public Shared Operator >=(ByVal v1 As FENSALIXVersion, ByVal v2 As FENSALIXVersion) As Boolean
        Return Compare(v1, v2) >= 0
    End Operator

End Class

''' <summary>
''' Stands in for a version not yet known, e.g. while it is being looked up; shows its text.
''' </summary>
<Serializable>
Public Class FENSALIXVersionUnknown
    Inherits FENSALIXVersion

    Private ReadOnly m_Text As String

    Public Sub New(ByVal Text As String)
        MyBase.New()
        m_Text = Text
    End Sub

    Public Overrides Function ToString() As String
        Return m_Text
    End Function

End Class
