' Holds SQL expression and caption pairs as a list, built one entry at a time through AddItem.
Namespace DataAccess
    Public Class FENSALIXChartOnlyColumnList
        Inherits System.Collections.Generic.List(Of FENSALIXChartOnlyColumnListItem)
        ''' <summary>
        ''' Appends a new item; duplicates and empty strings are kept as given.
        ''' </summary>
        Public Sub AddItem(ByVal SQLExpression As String, ByVal SQLCaption As String)
            Dim newCol As New FENSALIXChartOnlyColumnListItem
            newCol.SQLExpression = SQLExpression
            newCol.SQLCaption = SQLCaption
            Me.Add(newCol)
        End Sub
    End Class

    Public Class FENSALIXChartOnlyColumnListItem
        Public Property SQLExpression As String
        Public Property SQLCaption As String
    End Class
End Namespace
