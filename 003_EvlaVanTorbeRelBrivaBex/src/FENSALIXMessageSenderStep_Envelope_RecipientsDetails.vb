' Edits one envelope recipient row. The email and name text boxes write into the bound DataRow as
' their text changes. The two combo boxes store the chosen boolean and date column names, or
' Nothing when nothing is chosen. InitialiseFormForDataRow has to run first: LoadColumn fills the
' combo lists from the person data source before the base class initialises the row. New rows get
' the next sequence number plus the report's email subject and body. ValidateForm copies the email
' text into the row again, drops the base rule about a blank Message, adds blank checks for email
' and name, and sets AreRulesBroken from the final rule count.
Option Explicit On
Imports EvlaVan.TorbeRel.VallaDor


Public Class FENSALIXMessageSenderStep_Envelope_RecipientsDetails

	Public Property AreRulesBroken As Boolean = False

	Public Property MyReportDefinition As FENSALIXReportDataSet

	Private Sub BtnEmailAddress_Click(sender As Object, e As EventArgs) Handles btnEmailAddress.Click
		FENSALIXMessageFieldEditor.StartEditingField(Me, "To Email", txtEmailAddress, MyReportDefinition)

	End Sub
	Private Sub BtnNameText_Click(sender As Object, e As EventArgs) Handles btnNameText.Click
		FENSALIXMessageFieldEditor.StartEditingField(Me, "Name", txtNameText, MyReportDefinition)
	End Sub

	Public Overrides Sub InitialiseFormForDataRow(Row As FENSALIX_EnvelopeRecipientRow, MakeFieldsReadOnly As Boolean)

		LoadColumn()
		MyBase.InitialiseFormForDataRow(Row, MakeFieldsReadOnly)

		' Determine the sequence number
		Dim existing = MyReportDefinition.EnvelopeRecipients.Select()
		' Null sequence numbers count as 0. With existing rows numbered 1 and 3, nextSeq becomes
		' 4; with no rows, nextSeq stays 1.
		Dim highestSeq = existing.OrderByDescending(Function(r) r.SequenceNum.GetValueOrDefault).FirstOrDefault
		Dim nextSeq As Integer = 1
		If highestSeq IsNot Nothing Then nextSeq = highestSeq.SequenceNum.GetValueOrDefault + 1

		If FormDataMode = FormDataMode.NewRecord Then
			Row.SequenceNum = nextSeq
			Row.Message = MyReportDefinition.ReportRow.EmailBodyText
			Row.Subject = MyReportDefinition.ReportRow.EmailSubject
		Else
			' Setting the text raises TextChanged, which writes the same value back into the row.
			txtEmailAddress.Text = Row.EmailAddress.ToString
			txtNameText.Text = Row.Name.ToString
			cboBooleanDataSourceColumn.SelectedValue = Row.BooleanDataSourceColumnName
			cboDateDataSourceColumn.SelectedValue = Row.DateDataSourceColumnName

		End If
	End Sub
	Protected Friend Overrides Function ValidateForm() As FENSALIXBrokenRulesList
		Updateinfo()

		Dim theBrokenRules = MyBase.ValidateForm()

		' The loop runs over a ToList copy so that removing rules does not change the collection
		' being enumerated.
		For Each item In theBrokenRules.ToList()
			If item.Description.ToString.Contains("Message' cannot be blank.") Then
				theBrokenRules.Remove(item)
			End If
		Next

		If FENSALIXBlankLibrary.IsBlankIgnoreSpaces(DataRow.EmailAddress) Then
			theBrokenRules.Add("'Email Address' cannot be blank. ")
			AreRulesBroken = True
		End If

		If FENSALIXBlankLibrary.IsBlankIgnoreSpaces(DataRow.Name) Then
			theBrokenRules.Add("'Name' cannot be blank. ")
			AreRulesBroken = True
		End If

		' This recomputes the flag from the whole list, overriding the assignments above, so it is
		' True whenever any base or local rule remains.
		If theBrokenRules.Count > 0 Then
			AreRulesBroken = True
		Else
			AreRulesBroken = False
		End If

		Return theBrokenRules

	End Function

	Private Sub txtEmailAddress_ValueChanged(sender As Object, e As EventArgs) Handles txtEmailAddress.TextChanged
		Updateinfo()
	End Sub

	Private Sub txtNameText_ValueChanged(sender As Object, e As EventArgs) Handles txtNameText.TextChanged
		UpdateNameTextinfo()
	End Sub

	Private Sub cboBooleanDataSourceColumn_ValueChanged(sender As Object, e As EventArgs) Handles cboBooleanDataSourceColumn.SelectedValueChanged
		' An empty or missing selection clears the stored column name to Nothing instead of
		' keeping stale text.
		If cboBooleanDataSourceColumn.SelectedValue IsNot Nothing AndAlso cboBooleanDataSourceColumn.SelectedValue IsNot String.Empty Then
			DataRow.BooleanDataSourceColumnName = cboBooleanDataSourceColumn.SelectedValue.ToString()

		Else
			DataRow.BooleanDataSourceColumnName = Nothing

		End If

	End Sub

	Private Sub cboDateDataSourceColumn_ValueChanged(sender As Object, e As EventArgs) Handles cboDateDataSourceColumn.SelectedValueChanged

		If cboDateDataSourceColumn.SelectedValue IsNot Nothing AndAlso cboDateDataSourceColumn.SelectedValue IsNot String.Empty Then
			DataRow.DateDataSourceColumnName = cboDateDataSourceColumn.SelectedValue.ToString()

		Else
			DataRow.DateDataSourceColumnName = Nothing

		End If

	End Sub
	Private Sub Updateinfo()
		DataRow.EmailAddress = txtEmailAddress.Text

	End Sub

	Private Sub UpdateNameTextinfo()
		DataRow.Name = txtNameText.Text

	End Sub

	''' <summary>
	''' A role change refreshes RoleDescription only when a role is set, then copies both text boxes
	''' back into the row.
	''' </summary>
	Private Sub fldRole_SelectedValueChanged(sender As Object, e As EventArgs) Handles fldRole.ValueChanged
		If DataRow.Role IsNot Nothing Then
			DataRow.RoleDescription = ChangeDBColumnNameToCaption(DataRow.Role.Value.ToString)
		End If
		Updateinfo()
		UpdateNameTextinfo()

	End Sub

	Private Sub LoadColumn()

		Dim PersonDataSource = Me.MyReportDefinition.FindPersonDataSourceDefinition
		' Works on a copy so that removing rows leaves the data source's own column table
		' untouched.
		Dim sourceCopy = TryCast(PersonDataSource.Columns.Copy, FENSALIX_DataSource_ColumnDataTable)
		Dim dtbRowsToKeep As New List(Of FENSALIXDataRow)

		For Each row As FENSALIX_DataSource_ColumnRow In sourceCopy.Rows
			' Collects the rows to drop: anything that is not a DB column of type System.Boolean.
			' After removal, only boolean DB columns remain in sourceCopy.
			If Not (row.ColumnType = ColumnType.DBColumn) Or Not (row.CodeDataType.ToString.Equals("System.Boolean")) Then dtbRowsToKeep.Add(row)
		Next

		For Each item In dtbRowsToKeep
			Dim matchingRow = sourceCopy.FindMatchingRow(item)
			If matchingRow IsNot Nothing Then sourceCopy.RemoveRow(matchingRow)
		Next
		Dim sourceCopyDate = TryCast(PersonDataSource.Columns.Copy, FENSALIX_DataSource_ColumnDataTable)
		Dim dtbRowsToKeepDate As New List(Of FENSALIXDataRow)

		For Each row As FENSALIX_DataSource_ColumnRow In sourceCopyDate.Rows
			' A row is dropped unless it is a DB column of type System.DateTime. CreatedDate and
			' LastModifiedDate are dropped as well.
			If Not (row.ColumnType = ColumnType.DBColumn) Or (Not row.CodeDataType.ToString.Equals("System.DateTime") Or row.DataSourceColumnName.ToString.Equals("CreatedDate") Or row.DataSourceColumnName.ToString.Equals("LastModifiedDate")) Then dtbRowsToKeepDate.Add(row)
		Next

		For Each item In dtbRowsToKeepDate
			Dim matchingRow = sourceCopyDate.FindMatchingRow(item)
			If matchingRow IsNot Nothing Then sourceCopyDate.RemoveRow(matchingRow)
		Next

		' Each list shows Caption but yields DataSourceColumnName, which the selection handlers
		' store in the row.
		cboBooleanDataSourceColumn.DataSource = sourceCopy
		cboBooleanDataSourceColumn.DisplayMember = "Caption"
		cboBooleanDataSourceColumn.ValueMember = "DataSourceColumnName"

		cboDateDataSourceColumn.DataSource = sourceCopyDate
		cboDateDataSourceColumn.DisplayMember = "Caption"
		cboDateDataSourceColumn.ValueMember = "DataSourceColumnName"

	End Sub

End Class
