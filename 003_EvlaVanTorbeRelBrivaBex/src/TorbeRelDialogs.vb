' Declares event arguments that carry a chosen import source type. Also provides a single-file
' open dialog whose filter, title and start folder come from whichever optional arguments are set.
' It returns the picked path, or the existing path on cancel.
Imports System.IO

Imports EvlaVan.TorbeRel.VallaDor

Public Class CCCOLEDBConnectionTypeChangesArgs
	Inherits EventArgs
	''' <summary>
	''' User selection of the connection type. See <see cref="ImportSourceType"/> for options
	''' </summary>
	Public Property ConnectionType As ImportSourceType
End Class

Public Class TorbeRelDialogLibrary
	Public Shared Function BrowseForSingleFile(OptionalFileNameFormat As String, OptionalFileNameFormatCaption As String, OptionalExistingFilePath As String, OptionalCallingForm As Form, OptionalCaption As String) As String
		Using OpenFileDialog = New OpenFileDialog
			OpenFileDialog.AutoUpgradeEnabled = True
			OpenFileDialog.SupportMultiDottedExtensions = True

			OpenFileDialog.Multiselect = False

			If Len(OptionalFileNameFormat) > 0 Then
				OpenFileDialog.DefaultExt = System.IO.Path.GetExtension(OptionalFileNameFormat)
				If Len(OptionalFileNameFormatCaption) = 0 Then OptionalFileNameFormatCaption = OptionalFileNameFormat

				' With pattern "*.csv" and no caption, the filter becomes "*.csv (*.csv)|*.csv|All
				' files (*.*)|*.*" and GetExtension yields ".csv".
				OpenFileDialog.Filter = String.Format("{0} ({1})|{1}|All files (*.*)|*.*", OptionalFileNameFormatCaption, OptionalFileNameFormat)
			Else
				OpenFileDialog.Filter = "All files (*.*)|*.*"
			End If

			If Len(OptionalCaption) > 0 Then
				OpenFileDialog.Title = OptionalCaption
			ElseIf Len(OptionalFileNameFormatCaption) > 0 Then
				OpenFileDialog.Title = "Browse for " & OptionalFileNameFormatCaption
				' The " file" suffix is added only when the caption lacks that word in any letter
				' case.
				If OpenFileDialog.Title.IndexOf("file", StringComparison.OrdinalIgnoreCase) < 0 Then
					OpenFileDialog.Title += " file"
				End If
			End If

			If Len(OptionalExistingFilePath) > 0 Then
				' If the existing path can't be split, the error is ignored and the dialog opens
				' without a start folder or name.
				Try
					OpenFileDialog.InitialDirectory = Path.GetDirectoryName(OptionalExistingFilePath)
					OpenFileDialog.FileName = Path.GetFileName(OptionalExistingFilePath)
				Catch ex As Exception
				End Try
			End If

			Dim Result As DialogResult

			If OptionalCallingForm IsNot Nothing Then
				Result = OpenFileDialog.ShowDialog(OptionalCallingForm)
			Else
				Result = OpenFileDialog.ShowDialog()
			End If

			If Result = DialogResult.OK Then
				Return OpenFileDialog.FileName
			Else
				Return OptionalExistingFilePath
			End If
		End Using
	End Function


End Class
