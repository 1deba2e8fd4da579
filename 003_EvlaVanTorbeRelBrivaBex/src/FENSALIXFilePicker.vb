''' <summary>
''' A file path box with a browse button; FileChanged fires when the path changes, typed or picked.
''' </summary>
Public Class FENSALIXFilePicker
    Inherits UserControl

    Private WithEvents txtFilePath As New TextBox With {.Dock = DockStyle.Fill}
    Private WithEvents btnBrowse As New Button With {.Text = "...", .Dock = DockStyle.Right, .Width = 28}

    Public Event FileChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    Public Sub New()
        Me.Controls.Add(txtFilePath)
        Me.Controls.Add(btnBrowse)
        Me.Height = txtFilePath.PreferredHeight
    End Sub

    ''' <summary>
    ''' The file dialog's filter, e.g. "MS Access Files|*.mdb;*.accdb".
    ''' </summary>
    <System.ComponentModel.DefaultValue("")>
    Public Property BrowseDialogueFilter As String = ""

    <System.ComponentModel.DefaultValue("")>
    Public Property FilePath As String
        Get
            Return txtFilePath.Text
        End Get
        Set(value As String)
            txtFilePath.Text = value
        End Set
    End Property

    Private Sub txtFilePath_TextChanged(sender As Object, e As EventArgs) Handles txtFilePath.TextChanged
        RaiseEvent FileChanged(Me, EventArgs.Empty)
    End Sub

    Private Sub btnBrowse_Click(sender As Object, e As EventArgs) Handles btnBrowse.Click
        Using dlg As New OpenFileDialog With {.Filter = BrowseDialogueFilter, .CheckFileExists = True}
            If Len(FilePath) > 0 Then
                dlg.FileName = System.IO.Path.GetFileName(FilePath)
                If System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(FilePath)) Then dlg.InitialDirectory = System.IO.Path.GetDirectoryName(FilePath)
            End If
            If dlg.ShowDialog(Me.FindForm()) = DialogResult.OK Then FilePath = dlg.FileName
        End Using
    End Sub
End Class
