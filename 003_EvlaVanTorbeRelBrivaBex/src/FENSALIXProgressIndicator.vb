''' <summary>
''' A loading overlay: Start shows it, optionally sets the heading, records the start time and
''' enables the timer, and Stop hides it again.
''' </summary>
Public Class FENSALIXProgressIndicator
    Dim mdatStartTime As Date

#Region "Start/Stop/Reset"
    Public Sub Start(strHeadingText As String)
        Me.Visible = True
        ' A blank heading leaves the previous heading text in place.
        If VallaDor.FENSALIXBlankLibrary.IsBlank(strHeadingText) = False Then
            Me.lblLoadingDataHeading.Text = String.Format("{0} ...", strHeadingText)
        End If

        mdatStartTime = Now()
        Me.ProgressBarTimer.Enabled = True ' Switch on the tracking timer
    End Sub
    Public Sub Start()
        Me.Start(Nothing)
    End Sub
    Public Sub [Stop]()
        Me.Visible = False
        Me.ProgressBarTimer.Enabled = False
    End Sub
#End Region

    Private Sub ProgressBarTimer_Tick(sender As Object, e As System.EventArgs) Handles ProgressBarTimer.Tick

    End Sub

End Class
