''' <summary>
''' Same command as its base, with the caption, icon and shortcut unchanged, but its description
''' names the new column a grouping column.
''' </summary>
Public Class FENSALIXAddGroupByExpressionCommand
    Inherits FENSALIXAddReportExpressionCommand
    Public Sub New()
        MyBase.New()
    End Sub

#Region " Methods "

    Protected Overrides Function GetCommandDescription() As String
        Return "Add a new 'Grouping Column' to the report that is based on a SQL Expression"
    End Function

#End Region 'Methods

End Class
