' Details form for a report's allocated link that copies details from the chosen data source link
' onto the edited row. UpdateInfo runs whenever the link field changes and again just before
' validation. It reads the selected link row, shows its child key fields and writes its parent
' caption and child key fields into the form's data row. The Inner class binds the generic base to
' the row type and CCCReportDataSet.
Imports Janus.Windows.GridEX
Imports FENSALIX = EvlaVan.TorbeRel.VallaDor
Public Class FENSALIXReportAllocatedLinkDetailsForm
	Inherits FENSALIXReportAllocatedLinkDetailsFormInner


	Public Overrides Sub InitialiseFormForDataRow(Row As FENSALIX.FENSALIX_Report_AllocatedLinkRow, MakeFieldsReadOnly As Boolean)
		MyBase.InitialiseFormForDataRow(Row, MakeFieldsReadOnly)

	End Sub

	Protected Friend Overrides Function ValidateForm() As FENSALIX.FENSALIXBrokenRulesList
		' Refreshing first ensures the row being validated carries the currently selected link's
		' values.
		UpdateInfo()

		Return MyBase.ValidateForm()
	End Function

	Private Sub DataSourceLinkIDCCCField_ValueChanged(sender As Object, e As EventArgs) Handles DataSourceLinkIDCCCField.ValueChanged
		UpdateInfo()
	End Sub

	Private Sub UpdateInfo()
		Dim links = DataSourceLinkIDCCCField.Lookup.DataTable

		' Expects the data control to be a FENSALIXMultiColumnComboSearchable; does nothing
		' when no row is selected.
		Dim selectedRow = TryCast(DataSourceLinkIDCCCField.DataControl, FENSALIXMultiColumnComboSearchable).GetSelectedRow(Of FENSALIX.FENSALIX_DataSource_LinkRow)()
		If selectedRow Is Nothing Then Return
		ChildKeyFieldsFensalixField.Value = selectedRow.ChildKeyFields

		Me.DataRow.ParentCaption = selectedRow.ParentDataSourceLinkCaption
		Me.DataRow.ChildKeyFields = selectedRow.ChildKeyFields

	End Sub
End Class
Public Class FENSALIXReportAllocatedLinkDetailsFormInner
	Inherits CCCbaseDetailsForm(Of FENSALIX.FENSALIX_Report_AllocatedLinkRow, FENSALIX.CCCReportDataSet)

	Public Sub New()
		MyBase.New()

	End Sub
End Class
