''' <summary>
''' A class with an empty constructor and method, and two functions that return the fixed values 3
''' and "hello".
''' </summary>
Public Class MyTypeClass
    Public Sub New()

    End Sub
    Public Sub MyMethods()

    End Sub

    Public Function MyMethods1() As Integer
        Return 3
    End Function

    Protected Overridable Function MyMethods2() As String
        Return "hello"
    End Function


End Class
