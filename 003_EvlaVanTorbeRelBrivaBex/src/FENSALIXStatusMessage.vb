' Shows the newest status message in the main label and older ones, newest first, in the history
' label, using the shared history when the form loads.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXStatusMessage
	Protected Overrides Sub OnLoad(e As System.EventArgs)
		MyBase.OnLoad(e)

		Try
			ShowMessages(FENSALIXMessagePresentation.StatusMessageHistory)
		Catch ex As Exception
			FENSALIXMessagePresentation.ShowExceptionMessage(ex, Me, Nothing)
		End Try
	End Sub
	Public Sub ShowMessages(ByVal Messages As List(Of FENSALIXMessageHistoryItem))
		If Messages.Count > 0 Then
			Me.lblMainMessage.Text = Messages(Messages.Count - 1).MessageWithTime
		End If
		If Messages.Count > 1 Then
			Dim str = New System.Text.StringBuilder

			For ixStack = Messages.Count - 2 To 0 Step -1
				Dim item = Messages(ixStack)
				str.AppendLine(item.MessageWithTime)

				' The loop stops once 21 history lines are written and adds "..." if older items
				' remain. For example, with 30 messages, indexes 28 down to 8 are shown.
				If Messages.Count - 2 - ixStack >= 20 AndAlso ixStack > 0 Then
					str.AppendLine("...")
					Exit For
				End If
			Next

			Me.lblMessageHistory.Text = str.ToString
		End If
	End Sub
End Class
