''' <summary>
''' Same command as its base, with the caption, icon and shortcut unchanged, but its description
''' names the new column a statistical column.
''' </summary>
Public Class FENSALIXAddStatisticalExpressionCommand
    Inherits FENSALIXAddReportExpressionCommand
    Public Sub New()
        MyBase.New()
    End Sub

#Region " Methods "

    Protected Overrides Function GetCommandDescription() As String
        Return "Add a new 'Statistical Column' to the report that is based on a SQL Expression"
    End Function
#End Region 'Methods

End Class
