''' <summary>
''' Dialog that asks whether to set up a team now or on a due date, and hands back the chosen date
''' in DueDate. When "set up now" is selected, the date picker is disabled and reset to today.
''' Pressing OK takes the picker's date if it is enabled and today's date otherwise. Closing without
''' OK leaves DueDate at whatever it held before, which for a new form is the default Date value.
''' </summary>
Public Class FENSALIXScheduleTeams
    Public Property DueDate As Date
    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        optSetUpTeamNow.Checked = True
        cboDueDate.Value = Today.Date
    End Sub

    Private Sub optSetUpTeam_CheckedChanged(sender As Object, e As EventArgs) Handles optSetUpTeamNow.CheckedChanged
        If optSetUpTeamNow.Checked Then
            cboDueDate.Enabled = False
            cboDueDate.Value = Nothing
            cboDueDate.Value = Today.Date
        Else
            cboDueDate.Enabled = True
            cboDueDate.Value = Today.Date
        End If
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Close()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        If cboDueDate.Enabled Then
            DueDate = cboDueDate.Value
        Else
            DueDate = Today.Date
        End If
        Me.Close()
    End Sub
End Class
