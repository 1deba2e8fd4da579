' Holds the column names of an index as a list of strings, built from comma-separated text, with
' an optional index name.
Option Strict On
Option Explicit On
Imports System.Collections.Generic

Namespace DataAccess

    Public Class FENSALIXIndexColumnList
        Inherits List(Of String)

        Public Sub New()

        End Sub

        ''' <summary>
        ''' Splitting "A, B,,C " gives A, B and C. Pieces are trimmed and empty ones dropped, while
        ''' order and duplicates are kept. A Nothing Columns throws on Split.
        ''' </summary>
        Public Sub New(ByVal Columns As String)
            Dim ListItems As String() = Columns.Split(","c)
            For Each ColumnName As String In ListItems
                ColumnName = ColumnName.Trim
                If Len(ColumnName) > 0 Then
                    Me.Add(ColumnName)
                End If
            Next
        End Sub
        ''' <summary>
        ''' Parses the columns the same way as the one-argument constructor, then sets IndexName.
        ''' The parameterless constructor leaves IndexName as Nothing.
        ''' </summary>
        Public Sub New(ByVal Columns As String, ByVal IndexName As String)
            Dim ListItems As String() = Columns.Split(","c)
            For Each ColumnName As String In ListItems
                ColumnName = ColumnName.Trim
                If Len(ColumnName) > 0 Then
                    Me.Add(ColumnName)
                End If
            Next
            Me.IndexName = IndexName
        End Sub

        Public Property IndexName As String

    End Class

End Namespace
