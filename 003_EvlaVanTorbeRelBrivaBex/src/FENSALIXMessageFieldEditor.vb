''' <summary>
''' Edits one line of a message (an address, a subject, a recipient's name) in a small dialog that
''' can insert the message's data fields at the cursor; OK writes the text back to the field.
''' </summary>
Public Class FENSALIXMessageFieldEditor
    Inherits Form

    Private ReadOnly txtText As New TextBox With {.Dock = DockStyle.Top}
    Private ReadOnly cboField As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Width = 300}
    Private WithEvents btnInsert As New Button With {.Text = "&Insert Field"}
    Private ReadOnly btnOK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK}
    Private ReadOnly btnCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}

    Protected Sub New(ByVal FieldName As String, ByVal Text As String, ByVal Fields() As String)
        Me.Text = "Edit " & FieldName
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterParent
        Me.MinimizeBox = False
        Me.MaximizeBox = False
        Me.ClientSize = New Size(520, 90)
        txtText.Text = Text
        cboField.Items.AddRange(Fields)
        If Fields.Length > 0 Then cboField.SelectedIndex = 0
        Dim pnlFields As New FlowLayoutPanel With {.Dock = DockStyle.Top, .Height = 30}
        pnlFields.Controls.AddRange(New Control() {cboField, btnInsert})
        Dim pnlButtons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 30, .FlowDirection = FlowDirection.RightToLeft}
        pnlButtons.Controls.AddRange(New Control() {btnCancel, btnOK})
        Me.Controls.AddRange(New Control() {pnlButtons, pnlFields, txtText})
        Me.AcceptButton = btnOK
        Me.CancelButton = btnCancel
    End Sub

    Private Sub btnInsert_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnInsert.Click
        If cboField.SelectedItem Is Nothing Then Return
        txtText.SelectedText = CStr(cboField.SelectedItem)
        txtText.Focus()
    End Sub

    ''' <summary>
    ''' Opens the editor over the text of Field, listing the data fields of the report; the text is
    ''' written back when the user presses OK.
    ''' </summary>
    Public Shared Sub StartEditingField(ByVal Owner As Control, ByVal FieldName As String, ByVal Field As Control, ByVal ReportDefinition As FENSALIXReportDataSet)
        Dim Fields() As String = If(ReportDefinition IsNot Nothing AndAlso ReportDefinition.Columns.Count > 0, VallaDor.FENSALIXDocumentLibrary.GetListOfFields(ReportDefinition, True, True), New String() {})
        Using frm As New FENSALIXMessageFieldEditor(FieldName, Field.Text, Fields)
            If frm.ShowDialog(If(Owner Is Nothing, Nothing, Owner.FindForm())) = DialogResult.OK Then
                Field.Text = frm.txtText.Text
            End If
        End Using
    End Sub

End Class
