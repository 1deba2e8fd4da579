Imports System.Reflection

''' <summary>
''' List of loaded assemblies, each tagged with an AssemblyType.
''' </summary>
Public Class FENSALIXAssemblyList
    Inherits List(Of FENSALIXAssembly)

    Public Overloads Sub Add(Assembly As Assembly, AssemblyType As AssemblyType)
        Dim cc As New FENSALIXAssembly
        cc.Assembly = Assembly
        cc.AssemblyType = AssemblyType
        MyBase.Add(cc)
    End Sub

    ''' <summary>
    ''' List.Contains uses FENSALIXAssembly.Equals, which compares only Assembly, so the
    ''' AssemblyType argument does not change the result.
    ''' </summary>
    Public Overloads Function Contains(Assembly As Assembly, AssemblyType As AssemblyType) As Boolean
        Dim cc As New FENSALIXAssembly
        cc.Assembly = Assembly
        cc.AssemblyType = AssemblyType
        Return MyBase.Contains(cc)
    End Function

End Class

Public Class FENSALIXAssembly

    Private _Assembly As Assembly
    Private _AssemblyType As AssemblyType

    Public Property Assembly As Assembly
        Set(value As Assembly)
            _Assembly = value
        End Set
        Get
            Return _Assembly
        End Get
    End Property

    Public Property AssemblyType As AssemblyType
        Set(value As AssemblyType)
            _AssemblyType = value
        End Set
        Get
            Return _AssemblyType
        End Get
    End Property

    ''' <summary>
    ''' A match means the same Assembly, and AssemblyType is ignored. DirectCast throws
    ''' InvalidCastException when obj is not a FENSALIXAssembly.
    ''' </summary>
    Public Overrides Function Equals(obj As Object) As Boolean
        Dim cc As FENSALIXAssembly = DirectCast(obj, FENSALIXAssembly)
        Return cc.Assembly.Equals(Assembly)
    End Function

End Class
