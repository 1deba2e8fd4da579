' Orders DirectoryInfo objects in non-generic sorts by their Name alone, so same-named folders
' under different parents compare equal.
Option Strict On
Option Explicit On

Imports System
Imports System.Collections
Imports System.IO

Public Class DirectoryInfoNameComparer
    Implements IComparer

#Region " IComparer Members "

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        Return CompareCore(x, y)
    End Function

#End Region

    Protected Overridable Function CompareCore(ByVal x As Object, ByVal y As Object) As Integer

        Dim dir1 As DirectoryInfo = CType(x, DirectoryInfo)
        Dim dir2 As DirectoryInfo = CType(y, DirectoryInfo)

        ' String.CompareTo gives a culture-sensitive ordering.
        Return dir1.Name.CompareTo(dir2.Name)

    End Function

End Class
