' Lets the user choose where a data source's rows come from: a table, view or stored procedure of
' a chosen database, free SQL text or, when OLE DB sources are allowed, an Access or Excel file
' and one of its tables or sheets. Changes to the option buttons and the database field call
' SetupControls to show the matching controls and RefreshDataSources to reload the object list.
' Changes to the file type, file path or password re-run SetupOLEDBTableSource so the table list
' follows the current file. On moving forward, OnWizardValidateStep collects broken rules and
' writes the choice into the wizard's data row, which arriving at the step binds to the controls.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXDataSourceManagerWizardStep_PickDatabase
    Inherits FENSALIXBaseWizardStep

    ''' <summary>
    ''' Shadows narrows the base property to the data source manager wizard; the CType throws if the
    ''' step is hosted by any other wizard type.
    ''' </summary>
    Public Shadows ReadOnly Property MyWizard() As FENSALIXDataSourceManagerWizard
        Get
            Return CType(MyBase.MyWizard, FENSALIXDataSourceManagerWizard)
        End Get
    End Property

    ''' <summary>
    ''' The editable data set whose first DataSource row RefreshDataSources clears whenever the
    ''' object list is rebuilt.
    ''' </summary>
    Public ReadOnly Property MyDataSet() As FENSALIXDataSourceDataSetEditable
        Get
            Return CType(MyWizard.DataSet, FENSALIXDataSourceDataSetEditable)
        End Get
    End Property

    Public Sub New()
        InitializeComponent()
        ' Hiding and unchecking the file option keeps file mode out of reach when OLE DB sources
        ' are not allowed, so SelectedFileType's feature check is not hit through this button.
        If FENSALIXFeatures.AllowOLEDBDataSources Then
            optFile.Visible = True
        Else
            optFile.Visible = False
            optFile.Checked = False
        End If
    End Sub

    Protected Overrides Sub OnWizardArriveAtStep(ByVal sender As Object, ByVal e As BrivaBex.WizardArgs)
        MyBase.OnWizardArriveAtStep(sender, e)

        lblDatabaseDisabled.Visible = False
        ' The row is bound to the step's controls first, then SetupControls lays them out from the
        ' option buttons' states.
        FENSALIXBindingSourceLibrary.SetDatasourceBinding(Me, Me.MyWizard.DataRow, MyDataSet, False)

        SetupControls()
    End Sub

    ''' <summary>
    ''' Maps the file type combo's value to Access or Excel; an empty selection or any other value
    ''' is reported through CheckCondition with "Unknown File Type".
    ''' </summary>
    Private ReadOnly Property SelectedFileType() As DataSourceObjectType
        Get
            FENSALIXCheck.CheckCondition(FENSALIXFeatures.AllowOLEDBDataSources, "Unknown File Type")
            If cboFileType.SelectedValue IsNot Nothing Then
                Dim FileType As DataSourceObjectType = CType(cboFileType.SelectedValue, DataSourceObjectType)
                Select Case FileType
                    Case DataSourceObjectType.Access
                        Return DataSourceObjectType.Access
                    Case DataSourceObjectType.Excel
                        Return DataSourceObjectType.Excel
                    Case Else
                        FENSALIXCheck.CheckCondition(False, "Unknown File Type")
                End Select
            Else
                FENSALIXCheck.CheckCondition(False, "Unknown File Type")
            End If
        End Get
    End Property

    ''' <summary>
    ''' Builds the connection from the chosen file type, picked path and typed password;
    ''' SetupOLEDBTableSource uses it to list tables and validation uses it for the final check.
    ''' </summary>
    Private Function CreateOLEDBConnectionType() As CCCOLEDBBaseConnectionType
        Return FENSALIXDataSourceDataSet.CreateOLEDBConnectionType(SelectedFileType, FensalixFilePicker1.FilePath, txtOLEDBPassword.Text)
    End Function

    ''' <summary>
    ''' Only forward navigation validates and writes the row; going back goes straight to the base
    ''' call. The order is required fields, mode checks, DataSourceName, object type, file checks,
    ''' then EndEdit.
    ''' </summary>
    Protected Overrides Sub OnWizardValidateStep(ByVal sender As Object, ByVal e As WizardArgs)
        If e.Direction = NavigationDirection.Forward Then
            Dim myDataRow As FENSALIX_DataSourceRow = CType(MyWizard.DataRow, FENSALIX_DataSourceRow)

            ' fldSQLText counts as required only while SQL is chosen, because SetupControls sets
            ' its required override from that option.
            e.BrokenRules.AppendRules(ValidateRequiredFENSALIXFields(Me, True))
            If optSQL.Checked Then
                ' SQL text and file modes store the default database's logical name, since the
                ' database field is hidden in both modes.
                myDataRow.DatabaseName = FENSALIXDatabaseConnectInfo.DefaultDatabaseDBInfo.LogicalDatabaseName

                ' The SQL is test-executed only when every rule so far is valid, so blank SQL text
                ' is never run.
                If e.BrokenRules.IsAllValid Then
                    e.BrokenRules.AppendRules(FENSALIXExpressionValidation.ExecuteExpressionSQL(CStr(fldSQLText.Value), FENSALIXDatabaseConnectInfo.DefaultDatabaseDBInfo))
                End If
            ElseIf optFile.Checked Then
                myDataRow.DatabaseName = FENSALIXDatabaseConnectInfo.DefaultDatabaseDBInfo.LogicalDatabaseName
            Else
                ' Table, view and procedure modes drop any SQL text typed earlier so it is not
                ' saved with the row.
                fldSQLText.Value = Nothing
                If optTables.Checked OrElse optViews.Checked Then
                    FENSALIXValidationLibrary.ValidateNotBlank(cboObjectName.SelectedValue, "Table/View Name", EnforcementLevel.StrictEnforcement, e.BrokenRules)
                End If
            End If

            If optFile.Checked Then
                myDataRow.OLEDBFilePath = FensalixFilePicker1.FilePath
                ' The stored name is derived by the OLE DB library from the chosen table or sheet
                ' together with the file path.
                myDataRow.DataSourceName = CCCOLEDBDataLibrary.GetDataSourceNameFromGetFromOLEDBSourceName(CCCOLEDBTableSource1.TableName, myDataRow.OLEDBFilePath)

                ' An empty path skips this warning; it is caught by the strict blank check further
                ' down instead.
                If Len(myDataRow.OLEDBFilePath) > 0 AndAlso Not FENSALIXFileLibrary.IsFileOnANetwork(myDataRow.OLEDBFilePath) Then
                    'We don't consider this a problem, but I did want to prompt the user.
                    e.BrokenRules.Add("The path to the data source file '" & myDataRow.OLEDBFilePath & "' does not appear to be a network drive. Other users will not be able to access this file", EnforcementLevel.WarningEnforcement)
                End If
            Else
                If optTables.Checked OrElse optViews.Checked Then
                    If cboObjectName.SelectedValue IsNot Nothing Then
                        myDataRow.DataSourceName = CStr(cboObjectName.SelectedValue)
                    Else
                        myDataRow.DataSourceName = Nothing
                    End If
                ElseIf optStoredProcedure.Checked Then
                    If cboObjectName.SelectedValue IsNot Nothing Then
                        myDataRow.DataSourceName = CStr(cboObjectName.SelectedValue)
                    Else
                        myDataRow.DataSourceName = Nothing
                    End If
                Else
                    ' For SQL text the name comes from the caption, and only when both caption and
                    ' SQL text are filled; otherwise it is set to Nothing.
                    If (Not FENSALIXBlankLibrary.IsBlank(fldCaption.Value)) AndAlso (Not FENSALIXBlankLibrary.IsBlank(fldSQLText.Value)) Then
                        myDataRow.DataSourceName = FENSALIXDataTypeConverter.Convert(Of String)(fldCaption.Value)
                    Else
                        myDataRow.DataSourceName = Nothing
                    End If
                End If
            End If

            ' Tables and views share the Standard type, SQL and procedures have their own, and the
            ' file option takes Access or Excel from the combo.
            If optTables.Checked OrElse optViews.Checked Then
                myDataRow.DataSourceObjectType = DataSourceObjectType.Standard
            ElseIf optSQL.Checked Then
                myDataRow.DataSourceObjectType = DataSourceObjectType.SQLText
            ElseIf optStoredProcedure.Checked Then
                myDataRow.DataSourceObjectType = DataSourceObjectType.StoredProcedure
            Else
                FENSALIXCheck.CheckCondition(FENSALIXFeatures.AllowOLEDBDataSources, "Unknown Data Source Type")
                myDataRow.DataSourceObjectType = SelectedFileType
            End If

            If optFile.Checked Then
                FENSALIXValidationLibrary.ValidateNotBlank(myDataRow.OLEDBFilePath, lblFilePath.Text, EnforcementLevel.StrictEnforcement, e.BrokenRules)
                If Len(myDataRow.OLEDBFilePath) > 0 Then
                    Dim FileExists As Boolean
                    ' Any exception while checking the path is treated as a missing file, so
                    ' validation reports a rule instead of throwing.
                    Try
                        FileExists = System.IO.File.Exists(myDataRow.OLEDBFilePath)
                    Catch ex As Exception
                        FileExists = False
                    End Try
                    If Not FileExists Then
                        e.BrokenRules.Add("The " & SelectedFileTypeCaption & " file does not appear to exist. Path: " & myDataRow.OLEDBFilePath, EnforcementLevel.StrictEnforcement)
                    End If
                End If
                'After the checks above, then we can check that the tables exist.
                FENSALIXValidationLibrary.ValidateNotBlank(CCCOLEDBTableSource1.TableName, lblOLEDBTableSource.Text, EnforcementLevel.StrictEnforcement, e.BrokenRules)
                ' This check is added at the default enforcement level, unlike the strict checks
                ' above it.
                If Len(CCCOLEDBTableSource1.TableName) > 0 AndAlso Not CCCOLEDBTableSource1.DoesTableExist(CCCOLEDBTableSource1.TableName, False) Then
                    e.BrokenRules.Add("The " & SelectedFileTypeCaption & " " & lblOLEDBTableSource.Text & ", '" & CCCOLEDBTableSource1.TableName & "', does not appear to be valid")
                End If
                'Do a final check
                If e.BrokenRules.IsAllValid Then
                    ' The connection is only validated when nothing else failed, so a missing
                    ' file, table or sheet is never opened here.
                    e.BrokenRules.AddRange(CreateOLEDBConnectionType().Validate(False, False))
                End If
            End If

            ' EndEdit runs whether or not rules were broken, so the row keeps the values written
            ' above either way.
            myDataRow.EndEdit()
        End If

        MyBase.OnWizardValidateStep(sender, e)
    End Sub

    Private Sub fldDatabaseName_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles fldDatabaseName.ValueChanged
        ' Created skips events raised while the form is still being built and bound.
        If Created Then
            SetupControls()
            RefreshDataSources()
        End If
    End Sub

    Private Sub optTables_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSQL.CheckedChanged, optFile.CheckedChanged, optTables.CheckedChanged, optViews.CheckedChanged, optStoredProcedure.CheckedChanged
        ' Switching options raises CheckedChanged on both the unchecked and the checked button;
        ' acting only for the checked one runs setup once per switch.
        If Created AndAlso CType(sender, Janus.Windows.EditControls.UIRadioButton).Checked Then
            SetupControls()
            RefreshDataSources()
        End If
    End Sub

    Private ReadOnly Property SelectedFileTypeCaption() As String
        Get
            ' Any file type other than Access is captioned as Excel.
            If SelectedFileType = DataSourceObjectType.Access Then
                Return "Access"
            Else
                Return "Excel"
            End If
        End Get
    End Property

    Private Sub SetFilterForOLEDBFilePicker()
        Select Case SelectedFileType
            Case DataSourceObjectType.Access
                FensalixFilePicker1.BrowseDialogueFilter = "MS Access Files|*.mdb;*.accdb"
            Case DataSourceObjectType.Excel
                FensalixFilePicker1.BrowseDialogueFilter = "MS Excel Files|*.xls;*.xlsx"
        End Select
    End Sub

    ''' <summary>
    ''' Shows, hides and flags controls from the option buttons; it can run repeatedly, and the file
    ''' type list is only filled when it is empty.
    ''' </summary>
    Private Sub SetupControls()
        fldSQLText.IsRequiredFieldOverride = optSQL.Checked
        fldSQLText.Visible = optSQL.Checked

        fldDatabaseName.IsRequiredFieldOverride = True
        ' The database cannot be changed for SQL text or files, which both use the default
        ' database in validation.
        fldDatabaseName.IsReadOnlyOverride = optSQL.Checked OrElse optFile.Checked
        fldDatabaseName.IsEditableOverride = False

        lblTblViewName.Visible = optTables.Checked OrElse optViews.Checked OrElse optStoredProcedure.Checked
        cboObjectName.Visible = optTables.Checked OrElse optViews.Checked OrElse optStoredProcedure.Checked
        cboObjectNameFensalixRequiredFieldIcon.Visible = optTables.Checked OrElse optViews.Checked OrElse optStoredProcedure.Checked
        lblTableAndViewNote.Visible = optTables.Checked OrElse optViews.Checked

        cboFileType.Visible = optFile.Checked
        lblFileType.Visible = optFile.Checked
        cboFileTypeFensalixRequiredFieldIcon.Visible = optFile.Checked
        FensalixFilePicker1.Visible = optFile.Checked
        lblFilePath.Visible = optFile.Checked
        FensalixFilePicker1FensalixRequiredFieldIcon.Visible = optFile.Checked
        CCCOLEDBTableSource1.Visible = optFile.Checked
        lblOLEDBTableSource.Visible = optFile.Checked
        CCCOLEDBTableSource1FensalixRequiredFieldIcon.Visible = optFile.Checked
        ' The file type list is filled the first time File is chosen, making Access the default
        ' and resetting the filter, path and table list.
        If optFile.Checked AndAlso cboFileType.Items.Count = 0 Then
            cboFileType.Items.Clear()
            cboFileType.Items.Add("Access", DataSourceObjectType.Access)
            cboFileType.Items.Add("Excel", DataSourceObjectType.Excel)
            cboFileType.SelectedIndex = 0
            SetFilterForOLEDBFilePicker()
            FensalixFilePicker1.FilePath = ""
            SetupOLEDBTableSource()
        End If

        If optTables.Checked Then
            lblTblViewName.Text = "Table Name:"
        ElseIf optViews.Checked Then
            lblTblViewName.Text = "View Name:"
        ElseIf optStoredProcedure.Checked Then
            lblTblViewName.Text = "Stored Procedure Name:"
        End If

        SetupOLEDBPassword()

        'else for SQL Text and table sources.
        If optSQL.Checked OrElse optFile.Checked Then
            fldDatabaseName.Visible = False
        Else
            fldDatabaseName.Visible = True
            ' The object name label turns bold only when the database field is visible.
            lblTblViewName.Font = New Font(lblTblViewName.Font, FontStyle.Bold)
        End If


        If optFile.Checked Then
            lblInfo.Text = "Then, when you click next the Columns from the file will be detected allowing you to customise the Data Source Columns on the next step of the wizard..."
        Else
            lblInfo.Text = "Then, when you click next the Columns from the Database object will be detected allowing you to customise the Data Source Columns on the next step of the wizard..."
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the object list for the selected database and mode, and clears the current
    ''' selection, caption and the row's name.
    ''' </summary>
    Private Sub RefreshDataSources()
        lblDatabaseDisabled.Visible = False
        Dim DatabaseName = CStr(fldDatabaseName.Value)
        If Len(DatabaseName) > 0 Then
            If optTables.Checked OrElse optViews.Checked OrElse optStoredProcedure.Checked Then
                ' A disabled database shows the disabled label and an empty list instead of
                ' reading its schema.
                Dim DBInfo As FENSALIXDatabaseConnectInfo = FENSALIX_DatabaseDataTable.GetDBInfo(DatabaseName, True, Nothing)
                If DBInfo.IsEnabled Then
                    lblDatabaseDisabled.Visible = False
                    Dim DBSchema As New FENSALIXDatabaseSchemaDataSet

                    If optStoredProcedure.Checked Then
                        FENSALIXDatabaseSchemaLibrary.GetInstance().FillStoredProcedures(DBSchema.DBTables, DBInfo)
                    Else
                        ' Tables and views are read together with the "*" pattern; the IsView
                        ' filter below separates them.
                        FENSALIXDatabaseSchemaLibrary.GetInstance().FillDBTable(DBSchema.DBTables, "*", DBInfo, True)
                    End If

                    'Reduce the number of columns/rows to what we want.
                    Dim MyAdHocTable As New FENSALIXAdHocDataTable
                    ' The ad hoc table keeps just ObjectName and IsView, and Merge fills it from
                    ' the schema rows.
                    Dim MyDataColumn As New FENSALIXDataColumn("ObjectName", GetType(String))
                    Dim MyIsViewColumn As New FENSALIXDataColumn("IsView", GetType(Boolean))
                    MyAdHocTable.Columns.Add(MyDataColumn)
                    MyAdHocTable.Columns.Add(MyIsViewColumn)
                    MyAdHocTable.Merge(DBSchema.DBTables)
                    ' Marked as loaded and not reloadable so the lookup works from the merged rows
                    ' as they stand.
                    MyAdHocTable.HasLoadedData = True
                    MyAdHocTable.AllowReloadData = False
                    MyAdHocTable.InferMissingMetaData()
                    Dim DataView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(MyAdHocTable)
                    DataView.Columns.EnsureColumnIsSelected(True, False, MyDataColumn)
                    DataView.SortOrders.SetColumnSortOrder(SortDirection.Ascending, MyDataColumn)
                    If Not optStoredProcedure.Checked Then
                        ' Tables keep rows whose IsView is False, views keep rows whose IsView is
                        ' True; stored procedures are not filtered on it.
                        DataView.Filters.SetColumnFilter(MyIsViewColumn, Not optTables.Checked)
                    End If
                    'Get rid of stuff generated by CRS
                    DataView.Filters.AddRow(LogicAndOr.And, MyDataColumn, FilterOperator.OperatorNotLike, "_FENSALIX*")
                    ' Together with the previous row this drops names starting with _FENSALIX and
                    ' the dtproperties object.
                    DataView.Filters.AddRow(LogicAndOr.And, MyDataColumn, FilterOperator.OperatorNotEquals, "dtproperties")
                    Dim MyNewLookup As New FENSALIXLookup(MyAdHocTable, DataView, "ObjectName")
                    ' Clearing the lookup before assigning the new one makes the combo drop the
                    ' old list first.
                    cboObjectName.Lookup = Nothing
                    cboObjectName.Lookup = MyNewLookup

                    MyDataSet.DataSource(0).Caption = Nothing
                    ' The row's caption and name are cleared along with the selection, so a name
                    ' from the previous database or mode is not kept.
                    MyDataSet.DataSource(0).DataSourceName = Nothing

                    cboObjectName.SelectedValue = Nothing
                    fldCaption.Value = Nothing
                Else
                    lblDatabaseDisabled.Visible = True
                    cboObjectName.Lookup = Nothing

                    MyDataSet.DataSource(0).Caption = Nothing
                    MyDataSet.DataSource(0).DataSourceName = Nothing

                    cboObjectName.SelectedValue = Nothing
                    fldCaption.Value = Nothing
                End If
            Else
                'optSQL.Checked or OptFile.Checked - Nothing to do
            End If
        Else
            ' With no database the list and selection are emptied; only table and view modes also
            ' clear the caption and the row's values.
            cboObjectName.Lookup = Nothing
            cboObjectName.SelectedValue = Nothing
            If optTables.Checked OrElse optViews.Checked Then
                fldCaption.Value = Nothing
                MyDataSet.DataSource(0).Caption = Nothing
                MyDataSet.DataSource(0).DataSourceName = Nothing
            End If
        End If
    End Sub

    Private Sub cboObjectName_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboObjectName.SelectedValueChanged
        If Created Then
            ' Picking an object fills the caption from its name; clearing the selection leaves the
            ' caption as it is.
            If Not FENSALIXBlankLibrary.IsBlank(cboObjectName.SelectedValue) AndAlso (optTables.Checked OrElse optViews.Checked OrElse optStoredProcedure.Checked) Then
                fldCaption.Value = FENSALIXFieldLibrary.ChangeDBColumnNameToCaption(CStr(cboObjectName.SelectedValue))
            End If
        End If
    End Sub

    Private Sub fldSQLText_FindButtonClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles fldSQLText.FindButtonClicked
        ' The editor opens as a child form with the current SQL, and its result is read back when
        ' it closes.
        Dim MyForm As FENSALIXDataSourceManagerSQLEditor = FENSALIXObjectFactory.CreateObject(Of FENSALIXDataSourceManagerSQLEditor)(Me)
        MyForm.Initialise(CStr(fldSQLText.Value))
        AddHandler MyForm.FormClosed, AddressOf SQLEditorForm_Closed
        OpenChildForm(MyForm)
    End Sub

    Private Sub SQLEditorForm_Closed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        Dim MySQLEditorForm As FENSALIXDataSourceManagerSQLEditor = TryCast(sender, FENSALIXDataSourceManagerSQLEditor)
        ' Only an OK result copies the edited SQL back; any other close keeps the existing text.
        If MySQLEditorForm IsNot Nothing AndAlso MySQLEditorForm.DialogResult = System.Windows.Forms.DialogResult.OK Then
            fldSQLText.Value = MySQLEditorForm.SQLText
        End If
    End Sub

    Private Sub cboFileType_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFileType.SelectedValueChanged
        ' A new file type changes the browse filter, forgets the picked path and rebuilds the
        ' table list and password box to match.
        If optFile.Checked Then
            SetFilterForOLEDBFilePicker()
            FensalixFilePicker1.FilePath = ""
            SetupOLEDBTableSource()
            SetupOLEDBPassword()
        End If
    End Sub

    ''' <summary>
    ''' Sets the table or sheet label, then enables the table source only when the picked file
    ''' exists and a connection could be created.
    ''' </summary>
    Private Sub SetupOLEDBTableSource()
        If optFile.Checked Then
            Select Case SelectedFileType
                Case DataSourceObjectType.Access
                    lblOLEDBTableSource.Text = "Table Name:"
                Case DataSourceObjectType.Excel
                    lblOLEDBTableSource.Text = "Sheet Name:"
            End Select

            'Only allow selection from the first source if a file has been selected.
            Try
                'We do this to validate the file exists. 
                If Len(FensalixFilePicker1.FilePath) > 0 AndAlso System.IO.File.Exists(FensalixFilePicker1.FilePath) Then
                    ' Any failure building or initialising the connection falls to the Catch,
                    ' which leaves the table source disabled.
                    Dim ConnectionType As CCCOLEDBBaseConnectionType = CreateOLEDBConnectionType()
                    If ConnectionType IsNot Nothing Then
                        CCCOLEDBTableSource1.Initialise(ConnectionType, True)
                        CCCOLEDBTableSource1.Enabled = True
                    Else
                        CCCOLEDBTableSource1.Enabled = False
                        'Couldn't create the connection
                    End If
                Else
                    CCCOLEDBTableSource1.Enabled = False
                    'Ignore - we just cant list the tables/sheets to choose from if we have not got a valid file.
                End If
            Catch ex As Exception
                CCCOLEDBTableSource1.Enabled = False
            End Try
        End If
    End Sub

    Private Sub SetupOLEDBPassword()
        ' The password applies only to Access files; AndAlso keeps SelectedFileType and its
        ' feature check from being read when File is not chosen.
        Dim ShowPassword As Boolean = optFile.Checked AndAlso SelectedFileType = DataSourceObjectType.Access
        lblOLEDBPassword.Visible = ShowPassword
        txtOLEDBPassword.Visible = ShowPassword
        ' The box is cleared only when the password does not apply, so an Access password is
        ' kept while File and Access stay chosen.
        If Not ShowPassword Then
            txtOLEDBPassword.Clear()
        End If
    End Sub

    Private Sub FensalixFilePicker1_FileChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FensalixFilePicker1.FileChanged
        ' A new path means a new connection, so the table list is rebuilt from the picked file.
        SetupOLEDBTableSource()
    End Sub

    Private Sub txtOLEDBPassword_Validated(sender As Object, e As EventArgs) Handles txtOLEDBPassword.Validated
        ' The connection also uses the password, so leaving the box rebuilds the table list with
        ' the value just typed.
        SetupOLEDBTableSource()
    End Sub
End Class
