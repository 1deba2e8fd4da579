''' <summary>
''' Supplies help assemblies through a replaceable shared library; by default it returns a fresh
''' empty list unless a subclass overrides it.
''' </summary>
Public Class FENSALIXHelpLibrary
    Inherits CCCbaseSharedReplaceableLibrary(Of FENSALIXHelpLibrary)

    Sub New()
        MyBase.New(False)
    End Sub

    Public Overridable Function GetHelpAssemblies() As List(Of System.Reflection.Assembly)

        Return New List(Of System.Reflection.Assembly)


    End Function
End Class
