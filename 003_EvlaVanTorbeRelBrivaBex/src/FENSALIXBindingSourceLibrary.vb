' Binds a WinForms control tree to a FENSALIX data row and the other tables of its dataset, and
' collects the columns that such binding will need. SetDatasourceBinding gathers the form's
' BindingSource components, points one at each table and positions it on the relevant row, then
' walks the child controls to initialise, dynamically bind or recurse into each one. Errors from
' individual controls are collected and thrown together after every control has been visited. The
' column-collection methods walk the same control tree without binding anything, so a data view
' can select the needed columns before it loads.
Option Explicit On
Option Strict On

Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXBindingSourceLibrary

  ''' <summary>
  ''' Delegates to the four-argument overload, passing the dataset that owns the row's table.
  ''' </summary>
  Public Shared Sub SetDatasourceBinding(ByVal ParentControl As Windows.Forms.Control, ByVal DataRow As FENSALIXDataRow, ByVal MakeFieldsReadOnly As Boolean)

    ' DirectCast throws if the row's table is not a FENSALIXBaseDataTable. A null dataset is
    ' allowed and only binds the row's own table.
    Dim DataSet As FENSALIXDataSet = DirectCast(DataRow.Table, FENSALIXBaseDataTable).DataSet
    SetDatasourceBinding(ParentControl, DataRow, DataSet, MakeFieldsReadOnly)

  End Sub

  ''' <summary>
  ''' Binding sources are resolved first, tables and rows second, and controls last, because control
  ''' initialisation and dynamic bindings look up the binding source already set for each table.
  ''' </summary>
  Public Shared Sub SetDatasourceBinding(ByVal ParentControl As Windows.Forms.Control, ByVal DataRow As FENSALIXDataRow, ByVal DataSet As FENSALIXDataSet, ByVal MakeFieldsReadOnly As Boolean)

    FENSALIXCheck.CheckNotNothing(DataRow, "DataRow")

    ' Layout is suspended for the whole pass, and LayoutResumed tells the Finally block whether it
    ' still has to resume it.
    Dim sw As Stopwatch = Stopwatch.StartNew()
    Dim LayoutResumed As Boolean = False
    ParentControl.SuspendLayout()
    Try

    ' Add all the binding source to a list so we can refer to them.   We typically have pne binding source per table that we data bind to.
    Dim BindingSources As List(Of BindingSource) = GetBindingSources(ParentControl)

    ' With no dataset, only the row's own table gets a binding source, and table-qualified dynamic
    ' names fall back to that source.
    If DataSet IsNot Nothing Then
      MatchBindingSourcesToTables(DataSet, BindingSources, ParentControl, DataRow)
    End If

    ' Get the default binding source for the datarow's DataTable (The one that represents the record data)
    Dim DataRowBindingSource As BindingSource = SetTableBindingSource(DataRow.Table, BindingSources, ParentControl, DataRow)
    ' SetTableBindingSource returns Nothing only when no existing source matches the table's type
    ' and no component container is found on the form, for example when the control is not yet on
    ' a form.
    If DataRowBindingSource Is Nothing Then
      Throw New FENSALIXTechnicalException("Unable to locate or create a binding source for the form :" & If(ParentControl.FindForm IsNot Nothing, ParentControl.FindForm.GetType.Name, ParentControl.GetType.Name))
    End If

    Dim ListOfExceptions As New List(Of Exception)

    ' Make this screens readonly.
    Dim AllChildControls() As Windows.Forms.Control = FENSALIXFormLibrary.GetAllChildControls(ParentControl, False)
    ' Each control's errors are caught and stored so that one bad field does not stop the rest of
    ' the form from being bound.
    For Each ctl As Windows.Forms.Control In AllChildControls
      Try
        ' Call routine that will nake the field backcolor &c. readonly colors. 
        Dim BindableControl = TryCast(ctl, ICCCBindableControl)
        If BindableControl IsNot Nothing Then

          ' Picks the row a control reads its read-only value from: the main row when the control
          ' is unbound or bound to the main table, the single row of a one-row table, otherwise
          ' none. A control bound to a lookup table with 5 rows gets Nothing.
          Dim BoundTable As DataTable = FindBoundTableForControl(ctl) ' First see if the control is already bound to a table 
          Dim RowUsedToStoreReadOnlyValue As FENSALIXDataRow = Nothing
          If BoundTable Is Nothing Then
            BoundTable = DataRow.Table
            RowUsedToStoreReadOnlyValue = DataRow
          ElseIf BoundTable Is DataRow.Table Then
            RowUsedToStoreReadOnlyValue = DataRow
          ElseIf BoundTable.Rows.Count = 1 Then
            RowUsedToStoreReadOnlyValue = CType(BoundTable.Rows(0), FENSALIXDataRow)
          Else
            RowUsedToStoreReadOnlyValue = Nothing
          End If


          Dim BoundColumnName As String = BindableControl.GetBoundColumnName
          ' A control that reports its own bound column is initialised against the already chosen
          ' table; dynamic binding is not attempted for it.
          If Len(BoundColumnName) > 0 Then
            Dim BoundColumn As DataColumn = FENSALIXDataSetLibrary.FindColumn(BoundTable, BoundColumnName, True)
            If BoundColumn IsNot Nothing Then
              BindableControl.InitialiseControl(CType(BoundColumn, FENSALIXDataColumn), MakeFieldsReadOnly, RowUsedToStoreReadOnlyValue)
            Else
              Throw New FENSALIXTechnicalException(BoundColumnName & " could not be bound for control '" & ctl.Name & "' because the column does not exist in the data source '" & BoundTable.TableName & "'")
            End If
          Else
            Dim CCCfld As FENSALIXField = TryCast(BindableControl, FENSALIXField)
            If CCCfld IsNot Nothing Then
              ' Dynamic binding runs only when the field has no bindings yet, so a second call
              ' does not try to add another binding for Value.
              If Len(CCCfld.ColumnNameForBinding) > 0 AndAlso CCCfld.DataBindings.Count = 0 Then

                ' Process dynamic binding here.
                Dim names() As String = CCCfld.ColumnNameForBinding.Split(CChar("."))
                Dim TableName As String = ""
                Dim ColumnName As String = ""
                If names.Length = 1 Then
                  TableName = ""
                  ColumnName = names(0)
                ElseIf names.Length = 2 Then
                  TableName = names(0)
                  ' The table part is normalised through EnsureStringIsNotEnclosed before being
                  ' used as a dataset table name.
                  TableName = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(TableName, "", "DataTable")
                  ColumnName = names(1)
                Else
                  Throw New FENSALIXTechnicalException("'" & CCCfld.ColumnNameForBinding & "' could not be bound for control '" & ctl.Name & "' is must have table name and column name or just column name.")
                End If

                ' Find the binding source to use for this table.
                Dim BndSource As BindingSource

                ' A qualified name is looked up in the dataset and given its own binding source;
                ' an unqualified name binds through the main row's source, and TableName is filled
                ' in only for the error message further down.
                If DataSet IsNot Nothing AndAlso Len(TableName) > 0 Then
                  BoundTable = DataSet.Tables(TableName)
                  If BoundTable Is Nothing Then
                    Throw New FENSALIXTechnicalException("'" & ColumnName & "' could not be bound for control '" & ctl.Name & "' because the data source '" & TableName & "' does not exist in the form's dataset")
                  ElseIf BoundTable.Rows.Count = 1 Then
                    RowUsedToStoreReadOnlyValue = CType(BoundTable.Rows(0), FENSALIXDataRow)
                  ElseIf BoundTable.Rows.Count = 0 AndAlso RowUsedToStoreReadOnlyValue IsNot Nothing AndAlso BoundTable.GetType IsNot RowUsedToStoreReadOnlyValue.Table.GetType Then
                    RowUsedToStoreReadOnlyValue = Nothing
                  End If

                  ' SetTableBindingSource moves to this row only when the row belongs to
                  ' BoundTable; otherwise it leaves the position or resets it to 0.
                  BndSource = SetTableBindingSource(BoundTable, BindingSources, ParentControl, RowUsedToStoreReadOnlyValue)
                  ' With several rows in the target table, a row taken from another table cannot
                  ' describe this column, so it is dropped after positioning.
                  If BoundTable.Rows.Count > 1 AndAlso RowUsedToStoreReadOnlyValue IsNot Nothing AndAlso RowUsedToStoreReadOnlyValue.Table IsNot BoundTable Then
                    RowUsedToStoreReadOnlyValue = Nothing
                  End If
                Else
                  BndSource = DataRowBindingSource
                  TableName = BoundTable.TableName
                End If

                Dim BoundColumn As DataColumn = FENSALIXDataSetLibrary.FindColumn(BoundTable, ColumnName, True)
                If BoundColumn IsNot Nothing Then
                  ' Binds the field's Value property to the column with formatting enabled,
                  ' through the binding source chosen for its table.
                  CCCfld.DataBindings.Add(New Windows.Forms.Binding("Value", BndSource, ColumnName, True))
                  BindableControl.InitialiseControl(CType(BoundColumn, FENSALIXDataColumn), MakeFieldsReadOnly, RowUsedToStoreReadOnlyValue)
                Else
                  Throw New FENSALIXTechnicalException("'" & ColumnName & "' could not be bound for control '" & ctl.Name & "' because the column does not exist in the data source '" & TableName & "'")
                End If
              End If
            End If
          End If
        Else
          ' A nested details user control is handed the same row and read-only flag and
          ' initialises its own children.
          Dim baseDetailsFormUserControl As CCCbaseDetailsFormUserControl = TryCast(ctl, CCCbaseDetailsFormUserControl)
          If baseDetailsFormUserControl IsNot Nothing Then
            baseDetailsFormUserControl.CallToInitialiseFormForDataRow(DataRow, MakeFieldsReadOnly)
          Else
            ' Hopefully for grids this code is only called when a Grid's DataMember is set and we need changes to the grids contents to filter other datasources.  
            ' Other parts of the code should call SetDataSourceBinding and/or SetLookupValueFromMasterGridOrDropDown when datarow and or lookup values have changed and we need to resync other controls.
            FENSALIXFormLibrary.SetBindingsToOnPropertyChanged(ctl)
          End If
        End If
      Catch ex As Exception
        ListOfExceptions.Add(ex)
      End Try
    Next

    ' Calling reset bindings will ensure that all dynamic filtering is achieved.   As the binding sources are set when filters are added rebinding is called there.
    Try
      ' The flag is set before ResumeLayout so the Finally block never resumes a second time, even
      ' if ResumeLayout or a reset throws.
      LayoutResumed = True
      ParentControl.ResumeLayout(True) ' This may make all the lookups resets or it may be optimised.  
      ' ResetBindings(True) makes every bound control re-read its list and schema, which applies
      ' filters added while controls were initialised.
      For Each bndSrc As BindingSource In BindingSources
        bndSrc.ResetBindings(True)
      Next
    Catch ex As Exception
      ListOfExceptions.Add(ex)
    End Try

    ' The trace records the elapsed time whether or not errors were collected.
    FENSALIXTrace.TraceMessage("Completed SetDataSourceBinding for '{0}'", sw, ParentControl.Name)

    ' All collected errors, each with its message and stack trace, are joined into one
    ' broken-rules text and thrown as a single technical exception after layout has been resumed.
    If ListOfExceptions.Count > 0 Then
      Dim ex As New FENSALIXBrokenRulesList
      For Each exp As Exception In ListOfExceptions
        Dim strMessage As String = exp.Message
        strMessage &= vbNewLine & "Stack Trace:" & vbNewLine & exp.StackTrace
        ex.Add("Error(s) during opening form and sorting out data binding: " & strMessage)
      Next
      Throw New FENSALIXTechnicalException(ex.GetBrokenRulesText)

    End If

    Finally
      If Not LayoutResumed Then
        ParentControl.ResumeLayout(False)
      End If
    End Try

  End Sub

  ''' <summary>
  ''' Collects the binding names for the form, then selects in View each column that belongs to the
  ''' main row's data source. "Customer.Name" is kept when DataSourceName is "customer"
  ''' (case-insensitive), "Orders.Total" is skipped, and "Name" with no table part is always checked
  ''' against the main table.
  ''' </summary>
  Public Shared Sub AddColumnsToViewNeededByDataBinding(ByVal View As FENSALIXDataViewDataSet, ByVal ParentControl As Windows.Forms.Control, ByVal DataRow As FENSALIXDataRow)

    Dim listOfColumnsToAdd As New List(Of KeyValuePair(Of String, Windows.Forms.Control))
    AddColumnsToListNeededByDataBinding(listOfColumnsToAdd, ParentControl, DataRow)

    Dim table As FENSALIXDataTable = DataRow.Table
    For Each kvp As KeyValuePair(Of String, Windows.Forms.Control) In listOfColumnsToAdd
      Dim names() As String = kvp.Key.Split(CChar("."))
      Dim ctrl As Windows.Forms.Control = kvp.Value
      Dim TableName As String = ""
      Dim ColumnName As String = ""
      If names.Length = 1 Then
        TableName = ""
        ColumnName = names(0)
      ElseIf names.Length = 2 Then
        TableName = names(0)
        TableName = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(TableName, "", "DataTable")
        ColumnName = names(1)

      End If
      Dim tbl As FENSALIXDataTable = Nothing ' If the column is scanned for a different table then ignore
      Dim tblName As String = DataRow.Table.DataSourceDefinitionRow.DataSourceName
      If Len(TableName) = 0 OrElse String.Equals(TableName, tblName, StringComparison.OrdinalIgnoreCase) Then
        tbl = table
      End If
      If tbl IsNot Nothing Then
        ' Names are resolved through the data source definition, and a name with no definition
        ' column is skipped without error.
        Dim SourceColumnRow As FENSALIX_DataSource_ColumnRow = tbl.DataSourceDefinition.Columns.FindByDataSourceColumnName(ColumnName)

        If SourceColumnRow IsNot Nothing Then
          View.Columns.EnsureColumnIsSelected(False, False, SourceColumnRow)
        End If

      End If
    Next

  End Sub


  ''' <summary>
  ''' Walks the same controls as SetDatasourceBinding, recording a (binding name, control) pair for
  ''' each column a control will bind to. Nothing is bound or changed on the controls.
  ''' </summary>
  Public Shared Sub AddColumnsToListNeededByDataBinding(ByVal ColumnsToAdd As List(Of KeyValuePair(Of String, Windows.Forms.Control)), ByVal ParentControl As Windows.Forms.Control, ByVal DataRow As FENSALIXDataRow)
    Dim ListOfExceptions As New List(Of Exception)
    ' Make this screens readonly.
    Dim AllChildControls() As Windows.Forms.Control = FENSALIXFormLibrary.GetAllChildControls(ParentControl, False)
    For Each ctl As Windows.Forms.Control In AllChildControls
      Try
        ' Call routine that will nake the field backcolor &c. readonly colors. 
        Dim BindableControl = TryCast(ctl, ICCCBindableControl)
        If BindableControl IsNot Nothing Then
          ' As in SetDatasourceBinding, an unbound control is treated as belonging to the main
          ' row's table.
          Dim BoundTable As DataTable = FindBoundTableForControl(ctl) ' First see if the control is already bound to a table 

          If BoundTable Is Nothing Then
            BoundTable = DataRow.Table
          End If

          Dim BoundColumnName As String = BindableControl.GetBoundColumnName
          If Len(BoundColumnName) > 0 Then
            ' Explicitly bound columns are recorded only when the bound table has exactly the main
            ' table's type, so columns of lookup tables are left out.
            If BoundTable.GetType Is DataRow.Table.GetType Then
              Dim col As New KeyValuePair(Of String, Windows.Forms.Control)(BoundColumnName, ctl)
              ' KeyValuePair compares both parts, so the same name used by two different controls
              ' is recorded twice, while the same control and name pair is recorded once.
              If Not ColumnsToAdd.Contains(col) Then
                ColumnsToAdd.Add(col)
              End If
            End If
          Else
            Dim CCCfld As FENSALIXField = TryCast(BindableControl, FENSALIXField)
            If CCCfld IsNot Nothing Then
              If Len(CCCfld.ColumnNameForBinding) > 0 AndAlso CCCfld.DataBindings.Count = 0 Then
                ' Process dynamic binding here.
                Dim ColNameForBinding As String = CCCfld.ColumnNameForBinding

                Dim col As New KeyValuePair(Of String, Windows.Forms.Control)(ColNameForBinding, ctl)
                If Not ColumnsToAdd.Contains(col) Then
                  ColumnsToAdd.Add(col)
                End If

              End If
            End If
          End If
        Else
          Dim baseDetailsFormUserControl As CCCbaseDetailsFormUserControl = TryCast(ctl, CCCbaseDetailsFormUserControl)
          If baseDetailsFormUserControl IsNot Nothing Then
            ' A nested details control is searched recursively only when it is built for the same
            ' row type; the recursion adds to the same list.
            Dim rowType As Type = baseDetailsFormUserControl.GetRowType()

            If DataRow.[GetType]() Is rowType Then
              AddColumnsToListNeededByDataBinding(ColumnsToAdd, baseDetailsFormUserControl, DataRow)
            End If
          Else
            ' Any other bound control is recorded as "datasource.column", using the design-time
            ' helpers to read both names from its bindings.
            If ctl.DataBindings.Count > 0 Then
              Dim dsName As String = BrivaBexDesignTimeLibrary.FindDataSourceName(ctl, Nothing)
              Dim colName As String = BrivaBexDesignTimeLibrary.FindBoundDataSourceColumnName(ctl)
              Dim colNameFull As String = dsName & "." & colName

              Dim col As New KeyValuePair(Of String, Windows.Forms.Control)(colNameFull, ctl)
              If Not ColumnsToAdd.Contains(col) Then
                ColumnsToAdd.Add(col)
              End If

            End If
          End If

        End If
      Catch ex As Exception
        ListOfExceptions.Add(ex)
      End Try
    Next

    ' Only the exception messages are reported here, without stack traces.
    If ListOfExceptions.Count > 0 Then
      Dim ex As New FENSALIXBrokenRulesList
      For Each exp As Exception In ListOfExceptions
        ex.Add("Error(s) during opening form and calling AddColumnsToViewNeededByDataBinding: " & exp.Message)
      Next

      Throw New FENSALIXTechnicalException(ex.GetBrokenRulesText)

    End If
  End Sub


  ''' <summary>
  ''' Only the first binding of the control is examined, and a BindingSource is looked through
  ''' before the binding's own source.
  ''' </summary>
  Public Shared Function FindBoundTableForControl(ByVal ctl As Windows.Forms.Control) As DataTable
    Dim Binding As Windows.Forms.Binding = Nothing
    Dim BoundTable As DataTable = Nothing
    If ctl.DataBindings.Count >= 1 Then
      Binding = ctl.DataBindings(0)
    End If

    If Binding IsNot Nothing Then
      ' Try to find a BindingSource. 
      Dim bndSrc As BindingSource = TryCast(Binding.DataSource, BindingSource)

      ' If we have a bindingsource, get or set it appropriately. 
      If bndSrc IsNot Nothing Then
        ' Accepts a DataTable, a DataView's table or a DataRow's table; any other source,
        ' including a design-time Type, leaves the result Nothing.
        BoundTable = TryCast(bndSrc.DataSource, DataTable)

        If BoundTable Is Nothing Then
          Dim bndView As DataView = TryCast(bndSrc.DataSource, DataView)
          If bndView IsNot Nothing Then
            BoundTable = bndView.Table
          End If
        End If
        If BoundTable Is Nothing Then
          Dim bndRow As DataRow = TryCast(bndSrc.DataSource, DataRow)
          If bndRow IsNot Nothing Then
            BoundTable = bndRow.Table
          End If
        End If
      End If
      ' If after all that, boundTable is still nothing and the binding 
      ' itself is bound to a DataTable, get or set another value. 
      If BoundTable Is Nothing Then
        ' Covers bindings made straight to a table, view or row without a BindingSource in
        ' between.
        BoundTable = TryCast(Binding.DataSource, DataTable)
        If BoundTable Is Nothing Then
          Dim bndView As DataView = TryCast(Binding.DataSource, DataView)
          If bndView IsNot Nothing Then
            BoundTable = bndView.Table
          End If
        End If
        If BoundTable Is Nothing Then
          Dim bndRow As DataRow = TryCast(Binding.DataSource, DataRow)
          If bndRow IsNot Nothing Then
            BoundTable = bndRow.Table
          End If
        End If
      End If
    End If
    Return BoundTable
  End Function


  ''' <summary>
  ''' Binding sources are only given fresh empty tables here; no row is positioned and no control is
  ''' initialised.
  ''' </summary>
  Public Shared Sub SetDatasourceBinding(ByVal ParentControl As Windows.Forms.Control)
    Dim BindingSources As List(Of BindingSource) = GetBindingSources(ParentControl)
    EnsureTablesAreCreatedForBindingSources(BindingSources)
    Return

  End Sub

  ''' <summary>
  ''' Points a binding source at every table in the dataset. A table that is the parent in exactly
  ''' one relation whose child is the main row's table is filtered to the parent data related to the
  ''' main row, and the binding source is positioned on the first row selected.
  ''' </summary>
  Public Shared Sub MatchBindingSourcesToTables(ByVal DataSet As DataSet, ByVal BindingSources As List(Of BindingSource), ByVal ParentControl As Windows.Forms.Control, ByVal MainRow As FENSALIXDataRow)
    ' Relations are copied into a typed list so they can be queried with LINQ.
    Dim Relations As New List(Of DataRelation)(DataSet.Relations.Count)
    For Each rel As DataRelation In DataSet.Relations
      Relations.Add(rel)
    Next

    Dim MainRowTable As FENSALIXDataTable = Nothing
    ' With no main row, MainRowTable stays Nothing, no relation matches it, and every binding
    ' source is set to position 0.
    If MainRow IsNot Nothing Then
      MainRowTable = MainRow.Table
    End If

    For Each tbl As DataTable In DataSet.Tables
      Dim cTable As FENSALIXDataTable = TryCast(tbl, FENSALIXDataTable)
      Dim cRow As FENSALIXDataRow = Nothing

      ' The query is deferred, so Count and FirstOrDefault each run it again over the relation
      ' list.
      Dim tblRelations = From rel In Relations Where rel.ParentTable Is tbl AndAlso rel.ChildTable Is MainRowTable
      If tblRelations.Count = 1 Then
        Dim rel = tblRelations.FirstOrDefault
        Dim childView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(cTable)
        FENSALIXDataSetLibrary.AddFilterForRelatedParentData(childView.Filters, rel)
        cRow = TryCast(cTable.Select(childView).FirstOrDefault, FENSALIXDataRow)
      End If

      SetTableBindingSource(tbl, BindingSources, ParentControl, cRow)
    Next

    ' Sources whose table is not in the dataset may still hold a design-time Type, and get an
    ' empty table here.
    EnsureTablesAreCreatedForBindingSources(BindingSources)

  End Sub

  ''' <summary>
  ''' A BindingSource whose DataSource is still a design-time Type is given a new, empty instance
  ''' of that table. This needs a parameterless constructor. Types that are not FENSALIXDataTable
  ''' are left as they are.
  ''' </summary>
  Public Shared Sub EnsureTablesAreCreatedForBindingSources(ByVal BindingSources As List(Of BindingSource))
    For Each bindingSource As BindingSource In BindingSources
      Dim typ As Type = TryCast(bindingSource.DataSource, Type)
      If typ IsNot Nothing Then
        Dim tbl As FENSALIXDataTable = TryCast(Activator.CreateInstance(typ), FENSALIXDataTable)
        If tbl IsNot Nothing Then
          ' AllowReloadData is set on each new table before it is assigned to the binding source.
          tbl.AllowReloadData = True ' Allow refresh data to be called if datrow is nothing and only copies are required.
          bindingSource.DataSource = tbl
        End If
      End If
    Next
  End Sub

  ''' <summary>
  ''' Collects the binding sources for the control and searches them.
  ''' </summary>
  Public Shared Function FindBindingSource(ByVal Table As DataTable, ByVal ParentControl As Windows.Forms.Control) As BindingSource
    Dim BindingSources As List(Of BindingSource) = GetBindingSources(ParentControl)
    Return FindBindingSource(Table, BindingSources)
  End Function

  ''' <summary>
  ''' Returns the first binding source whose Type, DataTable or DataRow source has exactly the
  ''' table's type; a source bound to a derived or base type does not match.
  ''' </summary>
  Public Shared Function FindBindingSource(ByVal Table As DataTable, ByVal BindingSources As List(Of BindingSource)) As BindingSource
    For Each bindingSource As BindingSource In BindingSources
      If bindingSource.DataSource IsNot Nothing Then
        Dim typ As Type = TryCast(bindingSource.DataSource, Type)
        If typ Is Nothing Then
          Dim dt As DataTable = TryCast(bindingSource.DataSource, DataTable)
          If dt IsNot Nothing Then
            typ = dt.GetType
          End If
        End If

        If typ Is Nothing Then
          Dim dr As DataRow = TryCast(bindingSource.DataSource, DataRow)
          If dr IsNot Nothing Then
            typ = dr.Table.GetType
          End If
        End If

        If (typ IsNot Nothing) AndAlso (Table.GetType Is typ) Then
          Return bindingSource
        End If
      End If
    Next
    Return Nothing
  End Function

  ''' <summary>
  ''' Gathers binding sources declared for the control's own type, its base type and that type's
  ''' base, three levels at most, so components from inherited form classes are included.
  ''' </summary>
  Public Shared Function GetBindingSources(ByVal ParentControl As Windows.Forms.Control) As List(Of BindingSource)

    Dim FormType As Type = ParentControl.GetType

    ' Add all the binding source to a list so we can refer to them.   We typically have pne binding source per table that we data bind to.
    Dim BindingSources As List(Of BindingSource) = GetBindingSources(ParentControl, FormType)
    If FormType.BaseType IsNot Nothing Then
      BindingSources.AddRange(GetBindingSources(ParentControl, FormType.BaseType))

      If FormType.BaseType.BaseType IsNot Nothing Then
        BindingSources.AddRange(GetBindingSources(ParentControl, FormType.BaseType.BaseType))
      End If

    End If
    Return BindingSources

  End Function

  Friend Shared Function GetBindingSources(ByVal ParentControl As Windows.Forms.Control, ByVal typ As Type) As List(Of BindingSource)

    Dim BindingSources As New List(Of BindingSource)

    ' Add all the binding source to a list so we can refer to them.   We typically have pne binding source per table that we data bind to.
    Dim FormType As Type = typ
    ' A Nothing type means the control's own runtime type.
    If FormType Is Nothing Then
      FormType = ParentControl.GetType
    End If

    Dim DataComponents As ComponentModel.Container = FENSALIXFormLibrary.FindComponents(ParentControl, FormType)
    If DataComponents IsNot Nothing Then
      For Each o As Object In DataComponents.Components
        Dim bndSrc As BindingSource = TryCast(o, BindingSource)
        If bndSrc IsNot Nothing Then
          BindingSources.Add(bndSrc)
        End If
      Next
    End If
    Return BindingSources

  End Function

  ''' <summary>
  ''' Every binding source whose Type or DataTable source matches the table's type, as judged by
  ''' IsSameOrInheritedFrom, is pointed at this table instance, and the last match is returned.
  ''' Sources bound to a DataRow are not considered here.
  ''' </summary>
  Private Shared Function SetTableBindingSource(ByVal DataTable As DataTable, ByVal BindingSources As List(Of BindingSource), ByVal ParentControl As Windows.Forms.Control, ByVal DataRow As FENSALIXDataRow) As BindingSource
    Dim tblBindingSource As BindingSource = Nothing
    For Each bindingSource As BindingSource In BindingSources
      If bindingSource.DataSource IsNot Nothing Then
        Dim typ As Type = TryCast(bindingSource.DataSource, Type)
        If typ Is Nothing Then
          Dim dt As DataTable = TryCast(bindingSource.DataSource, DataTable)
          If dt IsNot Nothing Then
            typ = dt.GetType
          End If
        End If

        If typ IsNot Nothing Then
          If FENSALIXTypeLibrary.IsSameOrInheritedFrom(DataTable.GetType, typ) Then
            ' DataSource is assigned only when it differs, since setting it on a BindingSource
            ' resets its list and position.
            If Not bindingSource.DataSource Is DataTable Then
              bindingSource.DataSource = DataTable
            End If
            tblBindingSource = bindingSource
          End If
        End If
      End If
    Next

    ' If we cant find a binding source for this table then add one to the form.
    If (tblBindingSource Is Nothing) AndAlso (ParentControl IsNot Nothing) AndAlso (ParentControl.FindForm IsNot Nothing) Then
      ' A new source is created in the form's component container and appended to the shared list,
      ' so later lookups during the same pass reuse it.
      Dim DataComponents As ComponentModel.Container = FENSALIXFormLibrary.FindComponents(ParentControl.FindForm)
      If DataComponents IsNot Nothing Then
        tblBindingSource = New BindingSource(DataComponents)
        BindingSources.Add(tblBindingSource)
      End If
    End If

    ' Set the datasources of all of the binding sources for this tablename.  Set the current row to be the one relevent
    If tblBindingSource IsNot Nothing Then
      If Not tblBindingSource.DataSource Is DataTable Then
        tblBindingSource.DataSource = DataTable
      End If
      ' With no row the source moves to its first item; a row from this table selects its index,
      ' which is -1 when the row is not in the list; a row from another table leaves the position
      ' unchanged.
      If DataRow Is Nothing Then
        tblBindingSource.Position = 0
      ElseIf DataRow.Table Is DataTable Then
        tblBindingSource.Position = FindRowPosition(tblBindingSource, DataRow)
      End If
    End If

    Return tblBindingSource

  End Function

  ''' <summary>
  ''' Scans the binding source's items in order and compares each DataRowView's row by reference, so
  ''' a row that is filtered out or not in the list returns -1.
  ''' </summary>
  Public Shared Function FindRowPosition(ByVal bndSrc As BindingSource, ByVal Row As DataRow) As Integer
    For i As Integer = 0 To bndSrc.Count - 1
      Dim drv As DataRowView = TryCast(bndSrc(i), DataRowView)
      If drv IsNot Nothing AndAlso drv.Row Is Row Then
        Return i
      End If
    Next
    Return -1
  End Function


End Class
