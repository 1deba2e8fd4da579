Imports Ionic.Zip
Public Class SFXProgress
    Public Sub SetupProgressBar(ByVal NumberOfSteps As Integer)
        Me.prgZip.Maximum = NumberOfSteps
    End Sub

    Public Sub UpdateProgress(ByVal sender As Object, ByVal e As Ionic.Zip.ExtractProgressEventArgs)

        ' Only finished entries advance the bar, so one step per entry fills it at the entry
        ' count.
        If (e.EventType = ZipProgressEventType.Extracting_AfterExtractEntry) Then
            Me.prgZip.PerformStep()
        End If

    End Sub
End Class
