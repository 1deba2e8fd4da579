' Edits one envelope recipient row of a FENSALIX report. The email and name text boxes, a role
' field and two column dropdowns write into DataRow as they change, and ValidateForm checks the
' result. InitialiseFormForDataRow sets things up. It fills the two dropdowns from the report's
' person data source and, for a new record, numbers the row after the highest existing sequence.
' The text boxes reach the row through Updateinfo and UpdateNameTextinfo, which the change
' handlers, the role handler and validation call. AreRulesBroken holds the outcome of the last
' validation.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXMessageBuilderStep_Envelope_RecipientsDetails

    ''' <summary>
    ''' Set by ValidateForm to whether the last validation, base class rules included, produced any
    ''' message.
    ''' </summary>
    Public Property AreRulesBroken As Boolean = False

    Public Property MyReportDefinition As EvlaVan.TorbeRel.VallaDor.CCCReportDataSet

    ''' <summary>
    ''' ''' opens the FENSALIX message Field Editor to enabble the user to select a data field that should be included in the 'To Email' field
    ''' </summary>
    Private Sub BtnEmailAddress_Click(sender As Object, e As EventArgs) Handles btnEmailAddress.Click
        FENSALIXMessageFieldEditor.StartEditingField(Me, "To Email", txtEmailAddress, MyReportDefinition)

    End Sub
    ''' <summary>
    ''' ''' opens the FENSALIX message Field Editor to enabble the user to select a data field that should be included in the 'Name' field
    ''' </summary>
    Private Sub BtnNameText_Click(sender As Object, e As EventArgs) Handles btnNameText.Click
        FENSALIXMessageFieldEditor.StartEditingField(Me, "Name", txtNameText, MyReportDefinition)
    End Sub

    Public Overrides Sub InitialiseFormForDataRow(Row As EvlaVan.TorbeRel.VallaDor.FENSALIX_Report_EnvelopeRecipientRow, MakeFieldsReadOnly As Boolean)
        ' Stamps the row with the owning report's ID, and binds the dropdown lists before the
        ' values below are assigned to them.
        Row.ReportID = MyReportDefinition.ReportID
        LoadColumn()
        'Set up data source for fields on this form

        MyBase.InitialiseFormForDataRow(Row, MakeFieldsReadOnly)
        Dim existingRecipientArray() As FENSALIX_Report_EnvelopeRecipientRow = MyReportDefinition.Report_EnvelopeRecipients.Select()
        ' Null sequence numbers count as 0. With existing numbers 1 and 3 the highest is 3, so a
        ' new row gets 4; with no recipients at all it gets 1.
        Dim maxSequenceRecipient As FENSALIX_Report_EnvelopeRecipientRow = (From r In existingRecipientArray
                                                                   Order By r.SequenceNumber.GetValueOrDefault() Descending).FirstOrDefault
        Dim maxSequenceNumber As Integer = 1
        If maxSequenceRecipient IsNot Nothing Then
            maxSequenceNumber = maxSequenceRecipient.SequenceNumber.GetValueOrDefault() + 1
        End If
        If Me.FormDataMode = BrivaBex.FormDataMode.NewRecord Then
            Row.SequenceNumber = maxSequenceNumber
        Else
            ' Assigning the text raises TextChanged, whose handlers copy the values straight back
            ' into DataRow.
            txtEmailAddress.Text = Row.EmailAddressText.ToString
            txtNameText.Text = Row.NameText.ToString
            cboBooleanDataSourceColumn.SelectedValue = Row.BooleanDataSourceColumnName
            cboDateDataSourceColumn.SelectedValue = Row.DateDataSourceColumnName
        End If
    End Sub


    Protected Friend Overrides Function ValidateForm() As FENSALIXBrokenRulesList
        ' Only the email text is pushed from its box here; the name relies on its TextChanged
        ' handler having already run.
        Updateinfo()
        Dim rules As FENSALIXBrokenRulesList = MyBase.ValidateForm
        'check email address is not blank  
        If DataRow.EmailAddressText = Nothing Then
            rules.Add("'Email Address' cannot be blank. ")
            AreRulesBroken = True
        End If
        'check name is not blank 
        If DataRow.NameText = Nothing Then
            rules.Add("'Name' cannot be blank. ")
            AreRulesBroken = True
        End If

        ' The flag reflects every rule in the list, including those added by the base class, so it
        ' goes back to False when the list is empty.
        If rules.Count > 0 Then
            AreRulesBroken = True
        Else
            AreRulesBroken = False
        End If

        Return rules
    End Function

    Private Sub txtEmailAddress_ValueChanged(sender As Object, e As EventArgs) Handles txtEmailAddress.TextChanged
        Updateinfo()
    End Sub
    Private Sub txtNameText_ValueChanged(sender As Object, e As EventArgs) Handles txtNameText.TextChanged
        UpdateNameTextinfo()
    End Sub


    Private Sub cboBooleanDataSourceColumn_ValueChanged(sender As Object, e As EventArgs) Handles cboBooleanDataSourceColumn.SelectedValueChanged
        ' With no selection the column name is stored as Nothing rather than as an empty string.
        If cboBooleanDataSourceColumn.SelectedValue IsNot Nothing AndAlso cboBooleanDataSourceColumn.SelectedValue IsNot String.Empty Then
            DataRow.BooleanDataSourceColumnName = cboBooleanDataSourceColumn.SelectedValue.ToString
        Else
            DataRow.BooleanDataSourceColumnName = Nothing
        End If
    End Sub

    Private Sub cboDateDataSourceColumn_ValueChanged(sender As Object, e As EventArgs) Handles cboDateDataSourceColumn.SelectedValueChanged
        If cboDateDataSourceColumn.SelectedValue IsNot Nothing AndAlso cboDateDataSourceColumn.SelectedValue IsNot String.Empty Then
            DataRow.DateDataSourceColumnName = cboDateDataSourceColumn.SelectedValue.ToString
        Else
            DataRow.DateDataSourceColumnName = Nothing
        End If
    End Sub

    Private Sub Updateinfo()
        DataRow.EmailAddressText = txtEmailAddress.Text
    End Sub
    Private Sub UpdateNameTextinfo()
        DataRow.NameText = txtNameText.Text
    End Sub

    Private Sub fldRole_SelectedValueChanged(sender As Object, e As EventArgs) Handles fldRole.ValueChanged
        If DataRow.Role.HasValue Then
            ' Turns the role value's name into a display caption for the description.
            DataRow.RoleDescription = FENSALIXFieldLibrary.ChangeDBColumnNameToCaption(DataRow.Role.Value.ToString)
        End If

        ' Recopies both text boxes into the row after a role change.
        Updateinfo()
        UpdateNameTextinfo()
    End Sub
    ''' <summary>
    ''' sub to load the two dropdows with a list of column names. 
    ''' </summary>
    Private Sub LoadColumn()

        Dim RecipientsDefinition As FENSALIXDataSourceDataSet = MyReportDefinition.FindPersonDataSourceDefinition()

        ' Works on a copy of the column table so that removing rows leaves the data source
        ' definition unchanged.
        Dim test As FENSALIX_DataSource_ColumnDataTable = TryCast(RecipientsDefinition.Columns.Copy, FENSALIX_DataSource_ColumnDataTable)
        Dim ColumnList As New List(Of FENSALIXDataRow)
        For Each row As FENSALIX_DataSource_ColumnRow In test.Rows
            ' A row is kept only if it is a database column of type System.Boolean; every other
            ' row is queued for removal. Or does not short-circuit, so both sides are evaluated
            ' for every row.
            If Not row.ColumnType = ColumnType.DBColumn Or Not row.CodeDataType.ToString.Equals("System.Boolean") Then
                ColumnList.Add(row)
            End If
        Next
        For Each o As FENSALIXDataRow In ColumnList
            ' Removal happens in a second pass so the table is not changed while its Rows are
            ' being enumerated.
            Dim thingtoremove As FENSALIXDataRow = test.FindMatchingRow(o)
            If thingtoremove IsNot Nothing Then
                test.RemoveRow(thingtoremove)
            End If
        Next

        Dim Date_RecipientsDefinition As FENSALIX_DataSource_ColumnDataTable = TryCast(RecipientsDefinition.Columns.Copy, FENSALIX_DataSource_ColumnDataTable)
        Dim DateColList As New List(Of FENSALIXDataRow)
        For Each row As FENSALIX_DataSource_ColumnRow In Date_RecipientsDefinition.Rows
            ' Keeps only DateTime database columns, and drops CreatedDate and LastModifiedDate as
            ' well.
            If Not row.ColumnType = ColumnType.DBColumn Or Not row.CodeDataType.ToString.Equals("System.DateTime") _
                Or row.DataSourceColumnName.ToString.Equals("CreatedDate") Or row.DataSourceColumnName.ToString.Equals("LastModifiedDate") Then
                DateColList.Add(row)
            End If
        Next
        For Each o As FENSALIXDataRow In DateColList
            Dim thingtoremove As FENSALIXDataRow = Date_RecipientsDefinition.FindMatchingRow(o)
            If thingtoremove IsNot Nothing Then
                Date_RecipientsDefinition.RemoveRow(thingtoremove)
            End If
        Next

        cboBooleanDataSourceColumn.DataSource = test
        ' Shows captions, while SelectedValue yields the column name that the change handlers
        ' store on DataRow.
        cboBooleanDataSourceColumn.DisplayMember = "Caption"
        cboBooleanDataSourceColumn.ValueMember = "DataSourceColumnName"
        cboDateDataSourceColumn.DataSource = Date_RecipientsDefinition
        cboDateDataSourceColumn.DisplayMember = "Caption"
        cboDateDataSourceColumn.ValueMember = "DataSourceColumnName"
    End Sub

End Class
