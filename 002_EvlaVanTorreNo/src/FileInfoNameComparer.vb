' Orders FileInfo objects in non-generic sorts by their Name alone, so same-named files in
' different folders compare equal.
Option Strict On
Option Explicit On

Imports System
Imports System.Collections

Public Class FileInfoNameComparer
    Implements IComparer

#Region " IComparer Members "

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        Return CompareCore(x, y)
    End Function

#End Region

    Protected Overridable Function CompareCore(ByVal x As Object, ByVal y As Object) As Integer

        Dim file1 As IO.FileInfo = DirectCast(x, IO.FileInfo)
        Dim file2 As IO.FileInfo = DirectCast(y, IO.FileInfo)

        ' String.CompareTo gives a culture-sensitive ordering.
        Return file1.Name.CompareTo(file2.Name)

    End Function

End Class
