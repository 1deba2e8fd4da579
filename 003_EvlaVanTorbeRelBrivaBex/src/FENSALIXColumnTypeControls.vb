' Edits the link and type-dependent settings of one data-source column row, on top of a base form
' that supplies DataRow, DataSet and the binding lifecycle. InitialiseFormForDataRow fills the
' column-type list, then copies the row's link fields into two sets of controls: combos and
' free-text boxes. The stored table text decides which set is active. SetupControls runs again
' whenever the column type changes; it hides the three type panels and shows the one that matches,
' and for linked columns it reloads the table, database and column lists in that order.
' Value-change and leave handlers write choices straight into DataRow and cascade: a database
' change refreshes tables and columns, a table change refreshes columns, and a key-column change
' may turn on inner join. EnsureDataBindingsAreWritten copies whichever set of link controls is
' active into the row when saving.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXColumnTypeControls

  ''' <summary>
  ''' Controls whether the custom SQL check box is shown; it only takes effect the next time
  ''' SetupControls runs.
  ''' </summary>
  Private m_AllowCustomSQLLinks As Boolean
  ''' <summary>
  ''' Re-entry guard for the column-to-use leave handler; it is cleared in a Finally block so an
  ''' exception cannot leave it set.
  ''' </summary>
  Private m_AlreadyPromptedUser As Boolean = False

  Public Sub New()
    InitializeComponent()
  End Sub

  Public Property AllowCustomSQLLinks() As Boolean
    Get
      Return m_AllowCustomSQLLinks
    End Get
    Set(value As Boolean)
      m_AllowCustomSQLLinks = value
    End Set
  End Property

  ''' <summary>
  ''' Reflects the check box, which LoadLinkedColumns sets from the stored table text and the user
  ''' may later toggle.
  ''' </summary>
  Public ReadOnly Property LinkedCustomSQL() As Boolean
    Get
      Return chkLinkedCustomSQL.Checked
    End Get
  End Property

  Protected Overrides Sub InitialiseFormForDataRow(Row As FENSALIX_DataSource_ColumnRow, MakeFieldsReadOnly As Boolean)
    MyBase.InitialiseFormForDataRow(Row, MakeFieldsReadOnly)

    SetupDropDownLists()

    LoadLinkedColumns()
  End Sub

  ''' <summary>
  ''' Returns the base broken-rules list unchanged; this override only adds writes of the link
  ''' fields.
  ''' </summary>
  Public Overrides Function EnsureDataBindingsAreWritten() As FENSALIXBrokenRulesList
    Dim BrokenRules As FENSALIXBrokenRulesList = MyBase.EnsureDataBindingsAreWritten()

    Dim TempDataTable As FENSALIX_DataSource_ColumnDataTable = DataRow.Table

    ' In custom SQL mode the typed text is saved; otherwise the combo values are saved, and CStr
    ' of an empty combo value gives Nothing. The inner-join flag is written in both modes.
    If chkLinkedCustomSQL.Checked Then
      DataRow.SetItemDataIfChanged(TempDataTable.LinkLinkedTableColumn, txtLinkedTable.Text)
      DataRow.SetItemDataIfChanged(TempDataTable.LinkKeyColumnInLinkedTableColumn, txtKeyColumnInLinkedTable.Text)
      DataRow.SetItemDataIfChanged(TempDataTable.LinkColumnToUseFromLinkedTableColumn, txtColumnToUseFromLinkedTable.Text)
    Else
      DataRow.SetItemDataIfChanged(TempDataTable.LinkLinkedTableColumn, CStr(cboLinkedTable.Value))
      DataRow.SetItemDataIfChanged(TempDataTable.LinkKeyColumnInLinkedTableColumn, CStr(cboKeyColumnInLinkedTable.Value))
      DataRow.SetItemDataIfChanged(TempDataTable.LinkColumnToUseFromLinkedTableColumn, CStr(cboColumnToUseFromLinkedTable.Value))
    End If
    DataRow.SetItemDataIfChanged(TempDataTable.IsLinkLinkedTableInnerJoinColumn, chkLinkedInnerJoin.Checked)

    TempDataTable = Nothing

    Return BrokenRules
  End Function

  Public Overrides Sub SetupControls()
    ' Skips all work when there is no row, when the row is deleted (ADO.NET raises an error on
    ' reading a deleted row's fields), or when the form is disposed.
    If DataRow IsNot Nothing AndAlso DataRow.RowState <> DataRowState.Deleted AndAlso Not Me.IsDisposed Then
      MyBase.SetupControls()

      If FENSALIX_DataSource_ColumnDataTableBindingSource.IsBindingSuspended = False Then
        chkLinkedCustomSQL.Visible = m_AllowCustomSQLLinks

        pnlLinkedColumns.Visible = False
        pnlDataSourceColumns.Visible = False
        pnlExpressions.Visible = False

        ' NoNull turns a null type into Nothing, and CByte(Nothing) is 0, so an empty type field
        ' is read as the ColumnType value 0.
        Dim ColType As ColumnType = CType(CByte(FENSALIXBlankLibrary.NoNull(ColumnTypeFENSALIXField.Value, Nothing)), ColumnType)
        Select Case ColType
          Case ColumnType.DBColumn
            pnlDataSourceColumns.Visible = True
          Case ColumnType.ExpressionColumn, ColumnType.ExpressionColumn, ColumnType.HardCodedValue
            pnlExpressions.Visible = True
          Case ColumnType.LinkedColumn
            pnlLinkedColumns.Visible = True
            ' Tables load before columns because SetupLinkedColumns2 reads the selection in
            ' cboLinkedTable.
            SetupLinkedColumns1()
            SetupLinkedDatabases()
            SetupLinkedColumns2()
        End Select

        Dim CodeDataType As String = DataRow.CodeDataType
        ' Len(Nothing) is 0, so a null type becomes an empty string before the comparisons below.
        If Len(CodeDataType) = 0 Then
          CodeDataType = ""
        End If

        txtExpressionText.Enabled = txtExpressionText.Visible

        ' An autonumber column is forced onto an integer type. For example, "System.String"
        ' becomes "System.Int32", while "System.Int16" is kept. The value is written back whenever
        ' autonumber is on, even if it did not change.
        If CBool(IsAutonumberFENSALIXField.Value) Then
          If CodeDataType <> "System.Int64" AndAlso CodeDataType <> "System.Int32" AndAlso CodeDataType <> "System.Int16" AndAlso CodeDataType <> "System.Byte" Then
            CodeDataType = "System.Int32"
          End If
          DataRow.CodeDataType = CodeDataType
        End If
      End If
    End If
  End Sub

  ''' <summary>The column type drop-down lists the stored column types.</summary>
  Private Sub SetupDropDownLists()
    ColumnTypeFENSALIXField.ReloadDropDownList(FENSALIXLookupFactory.GetLookupFromEnum(Of ColumnType)(True, "ColumnType"))
  End Sub

  ''' <summary>
  ''' Shows the combo or the text box of each pair, never both, depending on the custom SQL check
  ''' box.
  ''' </summary>
  Private Sub SetupControls_LinkedColumns()
    cboLinkedTable.Visible = Not chkLinkedCustomSQL.Checked
    txtLinkedTable.Visible = chkLinkedCustomSQL.Checked

    cboKeyColumnInLinkedTable.Visible = Not chkLinkedCustomSQL.Checked
    txtKeyColumnInLinkedTable.Visible = chkLinkedCustomSQL.Checked

    cboColumnToUseFromLinkedTable.Visible = Not chkLinkedCustomSQL.Checked
    txtColumnToUseFromLinkedTable.Visible = chkLinkedCustomSQL.Checked
  End Sub

#Region "Logic to get Linked Columns"
  ''' <summary>
  ''' Fills the linked-table combo from the schema of the database chosen by
  ''' GetDbInfoForLinkedColumns. Any failure leaves the combo empty instead of surfacing the error.
  ''' </summary>
  Private Sub SetupLinkedColumns1()
    If Not Me.IsDisposed Then
      Try
        TryCast(DataSet.OriginalDataSet, FENSALIXDataSourceDataSetEditable).Columns.Select(DataSet.Columns.ColumnTypeColumn.ColumnName & "<>" & 3)

        Dim DBInfo As FENSALIXDatabaseConnectInfo = GetDbInfoForLinkedColumns()

        Dim CurrentTableList As New FENSALIXDatabaseSchemaDataSet
        CCCbaseSharedReplaceableLibrary(Of FENSALIXDatabaseSchemaLibrary).GetInstance().FillDBTable(CurrentTableList.DBTables, "%", DBInfo, True)

        cboLinkedTable.DataSource = CurrentTableList.DBTables

      Catch ex As Exception
        cboLinkedTable.DataSource = Nothing
      End Try
    End If
  End Sub

  ''' <summary>
  ''' Rebuilds the list, then re-reads the bound value so the shown selection matches the binding
  ''' source.
  ''' </summary>
  Private Sub cboLinkedColumnFromThisDataSource_ValueChanged(sender As Object, e As EventArgs) Handles cboLinkedColumnFromThisDataSource.ValueChanged
    cboLinkedColumnFromThisDataSource.ReloadDropDownList()
    BrivaBexCCCFieldLibrary.ReadFENSALIXFieldValueFromBindingSource(cboLinkedColumnFromThisDataSource)
  End Sub

  ''' <summary>
  ''' Starts from the DatabaseName of the first data-source row, which the row's LinkDatabaseName
  ''' overrides when it is non-empty. It then tries the connect-info list, then GetDBInfo when a
  ''' name exists, and finally the default database. For example, an empty LinkDatabaseName resolves
  ''' against the data source's own database.
  ''' </summary>
  Private Function GetDbInfoForLinkedColumns() As FENSALIXDatabaseConnectInfo
    Dim LinkedDatabaseName As String = CType(DataSet.DataSource, FENSALIX_DataSourceDataTable)(0).DatabaseName
    If Len(DataRow.LinkDatabaseName) > 0 Then
      LinkedDatabaseName = DataRow.LinkDatabaseName
    End If

    Dim DBInfo As FENSALIXDatabaseConnectInfo = FENSALIXDatabaseConnectInfoList.FindDatabaseConnectInfo(LinkedDatabaseName)
    If DBInfo Is Nothing AndAlso Len(LinkedDatabaseName) > 0 Then
      DBInfo = FENSALIX_DatabaseDataTable.GetDBInfo(LinkedDatabaseName)
    End If
    If DBInfo Is Nothing Then
      DBInfo = FENSALIXDatabaseConnectInfo.DefaultDatabaseDBInfo
    End If
    Return DBInfo
  End Function

  ''' <summary>
  ''' Fills the database combo; on failure the combo is left empty.
  ''' </summary>
  Private Sub SetupLinkedDatabases()
    Try
      Dim ListDbi As FENSALIXDatabaseConnectInfo() = FENSALIXDatabaseConnectInfoList.GetDatabaseConnectInfos(True, True)
      cboDatabase.DataSource = ListDbi
    Catch ex As Exception
      cboDatabase.DataSource = Nothing
    End Try
  End Sub

  ''' <summary>
  ''' Rebuilds both column combos for the selected table. The key combo gets a name-to-name lookup,
  ''' and the column-to-use combo gets the raw schema rows, which UpdateIsLinkedInnerJoin and the
  ''' leave handler read as DBColumnsRow.
  ''' </summary>
  Private Sub SetupLinkedColumns2()
    If Not Me.IsDisposed Then
      Dim DBInfo As FENSALIXDatabaseConnectInfo = Nothing
      ' Errors while resolving the database are swallowed; DBInfo then stays Nothing and the Else
      ' branch clears both combos.
      Try
        DBInfo = GetDbInfoForLinkedColumns()
      Catch ex As Exception
      End Try

      Dim Tablename As String = Nothing
      If cboLinkedTable.SelectedIndex >= 0 AndAlso Not FENSALIXBlankLibrary.IsBlank(cboLinkedTable.Value) Then
        Tablename = CStr(cboLinkedTable.Value)
      End If
      Dim CurrentColumnList As New FENSALIXDatabaseSchemaDataSet

      If DBInfo IsNot Nothing AndAlso Len(Tablename) > 0 Then
        CCCbaseSharedReplaceableLibrary(Of FENSALIXDatabaseSchemaLibrary).GetInstance().FillDBColumns(CurrentColumnList.DBColumns, Tablename, DBInfo, True)

        Dim NewDBColumnDictionary As New Dictionary(Of Object, String)
        For Each Column As FENSALIXDatabaseSchemaDataSet.DBColumnsRow In CurrentColumnList.DBColumns
          ' Dictionary.Add throws on a repeated key, so a column name listed twice by the schema
          ' would raise an error here.
          NewDBColumnDictionary.Add(Column.ColumnName, Column.ColumnName)
        Next Column

        cboKeyColumnInLinkedTable.Lookup = FENSALIXLookupFactory.GetSimpleLookup("Value", "Description", NewDBColumnDictionary, False, "LinkedColumnLookup")
        cboColumnToUseFromLinkedTable.DataSource = CurrentColumnList.DBColumns
      Else
        Dim NewDBColumnDictionary As New Dictionary(Of Object, String)

        cboKeyColumnInLinkedTable.Lookup = FENSALIXLookupFactory.GetSimpleLookup("Value", "Description", NewDBColumnDictionary, False, "LinkedColumnLookup")
        cboColumnToUseFromLinkedTable.DataSource = Nothing
      End If
    End If
  End Sub

#End Region

  Private Sub LoadLinkedColumns()
    ' A linked table text starting with "(" is taken as custom SQL. For example, "(SELECT ...)"
    ' checks the box and "Orders" clears it.
    If Len(DataRow.LinkLinkedTable) > 0 AndAlso DataRow.LinkLinkedTable.StartsWith("(") Then
      chkLinkedCustomSQL.Checked = True
    Else
      chkLinkedCustomSQL.Checked = False
    End If
    ' Called directly because the CheckedChanged handler does nothing while
    ' IsInitialisingFormForDataRow is set.
    SetupControls_LinkedColumns()

    ' The lookup for this data source's columns must exist before the value is assigned to it
    ' below.
    SetupDataSourceList()

    cboDatabase.Value = DataRow.LinkDatabaseName

    cboLinkedColumnFromThisDataSource.Value = DataRow.LinkKeyColumnFromThisDataSource

    ' The combo and the text box both receive the stored value, so switching modes later keeps the
    ' current link.
    cboLinkedTable.Value = DataRow.LinkLinkedTable
    txtLinkedTable.Text = DataRow.LinkLinkedTable

    cboKeyColumnInLinkedTable.Value = DataRow.LinkKeyColumnInLinkedTable
    txtKeyColumnInLinkedTable.Text = DataRow.LinkKeyColumnInLinkedTable

    cboColumnToUseFromLinkedTable.Value = DataRow.LinkColumnToUseFromLinkedTable
    txtColumnToUseFromLinkedTable.Text = DataRow.LinkColumnToUseFromLinkedTable

    chkLinkedInnerJoin.Checked = DataRow.IsLinkLinkedTableInnerJoin.GetValueOrDefault()

    Dim TempFENSALIXLookupControl As ICCCLookupControl = TryCast(cboLinkedColumnFromThisDataSource.DataControl, ICCCLookupControl)
    If TempFENSALIXLookupControl IsNot Nothing Then
      TempFENSALIXLookupControl.Text = CStr(cboLinkedColumnFromThisDataSource.Value)
    End If
    TempFENSALIXLookupControl = TryCast(cboKeyColumnInLinkedTable.DataControl, ICCCLookupControl)
    If TempFENSALIXLookupControl IsNot Nothing Then
      TempFENSALIXLookupControl.Text = CStr(cboKeyColumnInLinkedTable.Value)
    End If
  End Sub

  ''' <summary>
  ''' Candidate key columns come from the saved metadata of this data source when it is found, and
  ''' otherwise from the editable dataset's columns in their order. Blank names and the column being
  ''' edited are excluded, and a repeated name would make Add throw.
  ''' </summary>
  Private Sub SetupDataSourceList()
    Dim ExistingData As IEnumerable(Of ICCCAvailableColumn) = Nothing

    Dim CurrentDataSourceDataSet As FENSALIXDataSourceDataSet = FENSALIXMetaData.FindDataSource(DataRow.DataSourceID.Value)
    If CurrentDataSourceDataSet IsNot Nothing Then
      ExistingData = CurrentDataSourceDataSet.GetAllColumns()
    Else
      ExistingData = TryCast(DataSet.GetMostOriginalDataSet(), FENSALIXDataSourceDataSetEditable).Columns.SelectOrdered().ToArray().Cast(Of ICCCAvailableColumn)()
    End If
    Dim CurrentDataSourceColumnList As New Dictionary(Of Object, String)

    If ExistingData IsNot Nothing Then
      For Each Column As ICCCAvailableColumn In ExistingData
        If FENSALIXBlankLibrary.IsNotBlank(Column.ColumnName) AndAlso DataRow.DataSourceColumnName <> Column.ColumnName Then
          CurrentDataSourceColumnList.Add(Column.ColumnName, Column.ColumnName)
        End If
      Next Column
    End If

    Me.cboLinkedColumnFromThisDataSource.Lookup = FENSALIXLookupFactory.GetSimpleLookup("Value", "Description", CurrentDataSourceColumnList, False, "ColumnLookup")
  End Sub

  ''' <summary>
  ''' Ignored before the form is created, during initialisation, and in custom SQL mode. A null
  ''' value is stored as an empty string.
  ''' </summary>
  Private Sub cboKeyColumnInLinkedTable_ValueChanged(sender As Object, e As EventArgs) Handles cboKeyColumnInLinkedTable.ValueChanged
    If Me.Created AndAlso IsInitialisingFormForDataRow = False AndAlso Not chkLinkedCustomSQL.Checked Then
      cboKeyColumnInLinkedTable.ReloadDropDownList()
      BrivaBexCCCFieldLibrary.ReadFENSALIXFieldValueFromBindingSource(cboKeyColumnInLinkedTable)

      Dim TempField As FENSALIXField = CType(sender, FENSALIXField)
      If TempField.Value IsNot Nothing Then
        DataRow.LinkKeyColumnInLinkedTable = CStr(TempField.Value)
      Else
        DataRow.LinkKeyColumnInLinkedTable = ""
      End If

      ' Can only switch inner join on, never off.
      UpdateIsLinkedInnerJoin()
    End If
  End Sub

  ''' <summary>
  ''' On leaving, stores the chosen key column. The first comma-separated name is then checked
  ''' ("A,B" is looked up as "A"). If that column has a lookup data source and lookup column, they
  ''' are pre-selected as the linked table and key; errors during this pre-selection are ignored.
  ''' </summary>
  Private Sub cboLinkedColumnFromThisDataSource_Leave(sender As Object, e As EventArgs) Handles cboLinkedColumnFromThisDataSource.Leave
    If Me.Created AndAlso Not IsInitialisingFormForDataRow Then
      If Not IsInitialisingFormForDataRow Then
        Dim TempField As FENSALIXField = CType(sender, FENSALIXField)
        If TempField.Value IsNot Nothing Then
          DataRow.LinkKeyColumnFromThisDataSource = CStr(TempField.Value)

          Dim LookupInfo As FENSALIX_DataSource_ColumnRow = TryCast(DataSet.OriginalDataSet, FENSALIXDataSourceDataSetEditable).Columns.FindByDataSourceColumnName(DataRow.LinkKeyColumnFromThisDataSource.Split(","c)(0))
          If LookupInfo IsNot Nothing AndAlso Len(LookupInfo.LookupDataSourceColumnName) > 0 AndAlso Len(LookupInfo.LookupDataSourceName) > 0 Then
            Try
              cboLinkedTable.Value = LookupInfo.LookupDataSourceName

              Dim TempFENSALIXLookupControl As ICCCLookupControl = TryCast(cboKeyColumnInLinkedTable.DataControl, ICCCLookupControl)
              If TempFENSALIXLookupControl IsNot Nothing Then
                TempFENSALIXLookupControl.SelectedValue = LookupInfo.LookupDataSourceColumnName
              End If
            Catch ex As Exception
            End Try
          End If
        Else
          DataRow.LinkKeyColumnFromThisDataSource = ""
        End If
      End If
    End If
  End Sub

  ''' <summary>
  ''' Stores the table name, or an empty string when nothing is selected, then rebuilds the column
  ''' lists for it.
  ''' </summary>
  Private Sub cboLinkedTable_ValueChanged(sender As Object, e As EventArgs) Handles cboLinkedTable.ValueChanged
    If Me.Created AndAlso IsInitialisingFormForDataRow = False AndAlso Not chkLinkedCustomSQL.Checked Then
      Dim TempCombo As Janus.Windows.GridEX.EditControls.MultiColumnCombo = CType(sender, Janus.Windows.GridEX.EditControls.MultiColumnCombo)
      If TempCombo.SelectedIndex >= 0 AndAlso TempCombo.Value IsNot Nothing Then
        DataRow.LinkLinkedTable = CStr(TempCombo.Value)
      Else
        DataRow.LinkLinkedTable = ""
      End If

      SetupLinkedColumns2()
    End If
  End Sub

  ''' <summary>
  ''' Turns inner join on when three things hold: the local key column is required, it is not a
  ''' primary key, and the linked key column is a primary key of the linked table. The linked key
  ''' column is found by an exact, case-sensitive name match among the schema rows bound to the
  ''' column-to-use combo.
  ''' </summary>
  Private Sub UpdateIsLinkedInnerJoin()
    Dim LinkedRow As FENSALIXDatabaseSchemaDataSet.DBColumnsRow = Nothing
    Dim LinkedColumns As DataTable = TryCast(cboColumnToUseFromLinkedTable.DataSource, DataTable)
    If LinkedColumns IsNot Nothing AndAlso cboKeyColumnInLinkedTable.Value IsNot Nothing Then
      For Each Column As FENSALIXDatabaseSchemaDataSet.DBColumnsRow In LinkedColumns.Rows
        If String.Equals(Column.ColumnName, CStr(cboKeyColumnInLinkedTable.Value)) Then
          LinkedRow = Column
          Exit For
        End If
      Next Column
    End If
    Dim ColRow As FENSALIX_DataSource_ColumnRow = Nothing
    If cboLinkedColumnFromThisDataSource.Value IsNot Nothing Then
      ColRow = TryCast(DataSet.OriginalDataSet, FENSALIXDataSourceDataSetEditable).Columns.FindByDataSourceColumnName(CStr(cboLinkedColumnFromThisDataSource.Value))
    End If
    If LinkedRow IsNot Nothing AndAlso ColRow IsNot Nothing Then
      If ColRow.DBIsRequired.GetValueOrDefault() Then
        If Not ColRow.IsPrimaryKey.GetValueOrDefault() AndAlso Not LinkedRow.IsIsPKNull AndAlso LinkedRow.IsPK Then
          chkLinkedInnerJoin.Checked = True
        End If
      End If
    End If
  End Sub

  ''' <summary>
  ''' Copies the selected schema column's type and name into the row and commits them with EndEdit.
  ''' </summary>
  Private Sub cboColumnToUseFromLinkedTable_Leave(sender As Object, e As EventArgs) Handles cboColumnToUseFromLinkedTable.Leave
    If m_AlreadyPromptedUser = False Then
      m_AlreadyPromptedUser = True
      Try
        Dim SelectedRow As FENSALIXDatabaseSchemaDataSet.DBColumnsRow = TryCast(FENSALIXDataSetLibrary.FindDataRow(CType(sender, Janus.Windows.GridEX.EditControls.MultiColumnCombo).SelectedItem), FENSALIXDatabaseSchemaDataSet.DBColumnsRow)
        If SelectedRow IsNot Nothing Then
          DataRow.CodeDataType = SelectedRow.CodeDataType
          DataRow.LinkColumnToUseFromLinkedTable = SelectedRow.ColumnName

          ' A maximum length is kept only for strings in the range 1 to 7999. For example, 50 is
          ' stored as 50, while 8000 or 0 clears MaxTextLength.
          If String.Equals(FENSALIXDataTypeConverter.Convert(Of String)(DataRow.CodeDataType), "System.String", StringComparison.OrdinalIgnoreCase) AndAlso SelectedRow.IsMaxTextLengthNull = False AndAlso SelectedRow.MaxTextLength > 0 AndAlso SelectedRow.MaxTextLength < 8000 Then
            DataRow.MaxTextLength = CShort(SelectedRow.MaxTextLength)
          Else
            DataRow.MaxTextLength = Nothing
          End If

          DataRow.EndEdit()
        End If

      Catch ex As Exception
        ' Rethrown unchanged; the Finally block still clears the guard.
        Throw

      Finally
        m_AlreadyPromptedUser = False
      End Try
    End If
  End Sub

  ''' <summary>
  ''' Stores the database name, then reloads tables before columns, because the column list depends
  ''' on the selected table.
  ''' </summary>
  Private Sub cboDatabase_ValueChanged(sender As Object, e As EventArgs) Handles cboDatabase.ValueChanged
    If (Me.Created AndAlso IsInitialisingFormForDataRow = False) Then
      Dim TempCombo As Janus.Windows.GridEX.EditControls.MultiColumnCombo = CType(sender, Janus.Windows.GridEX.EditControls.MultiColumnCombo)
      If TempCombo.SelectedIndex >= 0 AndAlso TempCombo.Value IsNot Nothing Then
        DataRow.LinkDatabaseName = CStr(CType(sender, Janus.Windows.GridEX.EditControls.MultiColumnCombo).Value)
      Else
        DataRow.LinkDatabaseName = ""
      End If

      SetupLinkedColumns1()
      SetupLinkedColumns2()
    End If
  End Sub

  ''' <summary>
  ''' Only switches which controls are visible; both sets keep their values until saving picks one.
  ''' </summary>
  Private Sub chkLinkedCustomSQL_CheckedChanged(sender As Object, e As EventArgs) Handles chkLinkedCustomSQL.CheckedChanged
    If (Me.Created AndAlso IsInitialisingFormForDataRow = False) Then
      SetupControls_LinkedColumns()
    End If
  End Sub

  ''' <summary>
  ''' A change of column type reruns the full SetupControls so the matching panel and the linked
  ''' lists are refreshed.
  ''' </summary>
  Private Sub cboColumnType_SelectedValueChanged(sender As Object, e As EventArgs) Handles ColumnTypeFENSALIXField.ValueChanged
    SetupControls()
  End Sub

End Class
