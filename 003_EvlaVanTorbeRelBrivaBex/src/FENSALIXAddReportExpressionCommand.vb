''' <summary>
''' Adds a SQL-expression column to a report; the constructor sets the caption, description, icon
''' and the Ctrl+Alt+A shortcut once.
''' </summary>
Public Class FENSALIXAddReportExpressionCommand
    Inherits FENSALIXGridNewRecordCommand
    Public Sub New()
        MyBase.New()
        Dim commandDescription As String = "Add a new column to the report that is based on a SQL Expression"
        ' Both subclasses reach this through MyBase.New, so they keep these settings and override
        ' only the description.
        SetProperties("Add Expr...", commandDescription, BrivaBexResourcesLibrary.NewRecord, {Keys.Control Or Keys.Alt Or Keys.A})
    End Sub
#Region " Methods "

    Protected Overrides Function GetCommandDescription() As String
        Return GetCommandDescriptionAsSet()
    End Function

#End Region
End Class
