' Builds a data-source table whose rows pair each data source's metadata with the paths of its
' generated code, table adapter and designer files, plus flags for which of those files exist on
' disk. LoadTableFromProjectFiles reads each data source's XML copy into a
' DataSourceAndCodeDataSet and copies its first source row into this table.
' UpdateTableFromProjectFiles marks rows whose code files were found, optionally adds error rows
' for code with no matching source, then fills in missing connections and paths. Both route rows
' through SetRowCodeAttributes, which sets Location from the code folder, derives the four paths
' with InferFilePaths and picks a database connection with FindDBInfo. Rows are found by name
' through an index built at the end of the constructor. DataSourceAndCodeRow exposes the extra
' columns as typed properties and copies settings to and from the first source row of another data
' source data set.
Option Infer On
Option Strict On

Public Class DataSourceAndCodeDataTable
  Inherits CCC_DataSourceDataTable
  ''' <summary>
  ''' Lookup of rows by DataSourceName, created as the last step of the constructor once all columns
  ''' exist; FindByDataSourceName reads through it, so it is Nothing until construction finishes.
  ''' </summary>
  Private index As FENSALIXDataTableIndex(Of DataSourceAndCodeRow, String)
  ''' <summary>
  ''' Typed handles to the columns added in the constructor, bound by InitVars from their names; the
  ''' row properties and CustomDefaultValues read and write through these fields rather than by
  ''' column name.
  ''' </summary>
  Public HasCodeColumn As CCCDataColumn
  Public CodePathColumn As CCCDataColumn
  Public CodeDesignerPathColumn As CCCDataColumn
  Public HasTableAdapterColumn As CCCDataColumn
  Public TableAdapterPathColumn As CCCDataColumn
  Public TableAdapterDesignerPathColumn As CCCDataColumn
  Public LocationColumn As CCCDataColumn
  Public ChangesInfoColumn As CCCDataColumn
  Public HasChangedColumn As CCCDataColumn
  Public DataSourceColumn As CCCDataColumn
  Public DBInfoColumn As CCCDataColumn
  Public IsDeletedColumn As CCCDataColumn
  Public HasXMLColumn As CCCDataColumn

  Protected Overrides Sub OnColumnChanging(ByVal e As System.Data.DataColumnChangeEventArgs)
    MyBase.OnColumnChanging(e)
  End Sub 'OnColumnChanging
  ''' <summary>
  ''' Adds thirteen columns on top of the base data source columns, then binds the column fields;
  ''' each name here must match the name InitVars looks up.
  ''' </summary>
  Public Sub New()
    MyBase.New(True)
    Me.Columns.Add(New CCCDataColumn("HasCode", GetType(Boolean)))
    Me.Columns.Add(New CCCDataColumn("CodePath", GetType(String)))
    Me.Columns.Add(New CCCDataColumn("CodeDesignerPath", GetType(String)))
    Me.Columns.Add(New CCCDataColumn("HasTableAdapter", GetType(Boolean)))
    Me.Columns.Add(New CCCDataColumn("TableAdapterPath", GetType(String)))
    Me.Columns.Add(New CCCDataColumn("TableAdapterDesignerPath", GetType(String)))
    Me.Columns.Add(New CCCDataColumn("Location", GetType(String)))
    Me.Columns.Add(New CCCDataColumn("ChangesInfo", GetType(String)))
    Me.Columns.Add(New CCCDataColumn("HasChanged", GetType(Boolean)))
    ' DataSource and DBInfo hold whole objects (a data source data set and a connection info)
    ' rather than scalar values, hence the Object type.
    Me.Columns.Add(New CCCDataColumn("DataSource", GetType(Object)))
    Me.Columns.Add(New CCCDataColumn("DBInfo", GetType(Object)))
    Me.Columns.Add(New CCCDataColumn("IsDeleted", GetType(Boolean)))
    Me.Columns.Add(New CCCDataColumn("HasXML", GetType(Boolean)))
    InitVars()
    ' Missing metadata is inferred only when at least one database connection is registered.
    If CCCDatabaseConnectInfoList.Count <> 0 Then
      InferMissingMetaData()
    End If
    index = New FENSALIXDataTableIndex(Of DataSourceAndCodeRow, String)(Me, DataSourceNameColumn, False)
  End Sub

  ''' <summary>
  ''' The base is called first so its own column fields are bound before these; each cast assumes
  ''' the named column was added as a CCCDataColumn.
  ''' </summary>
  Public Overrides Sub InitVars()
    MyBase.InitVars()
    Me.HasCodeColumn = CType(Me.Columns("HasCode"), CCCDataColumn)
    Me.CodePathColumn = CType(Me.Columns("CodePath"), CCCDataColumn)
    Me.CodeDesignerPathColumn = CType(Me.Columns("CodeDesignerPath"), CCCDataColumn)
    Me.HasTableAdapterColumn = CType(Me.Columns("HasTableAdapter"), CCCDataColumn)
    Me.TableAdapterPathColumn = CType(Me.Columns("TableAdapterPath"), CCCDataColumn)
    Me.TableAdapterDesignerPathColumn = CType(Me.Columns("TableAdapterDesignerPath"), CCCDataColumn)
    Me.LocationColumn = CType(Me.Columns("Location"), CCCDataColumn)
    Me.ChangesInfoColumn = CType(Me.Columns("ChangesInfo"), CCCDataColumn)
    Me.HasChangedColumn = CType(Me.Columns("HasChanged"), CCCDataColumn)
    Me.DataSourceColumn = CType(Me.Columns("DataSource"), CCCDataColumn)
    Me.DBInfoColumn = CType(Me.Columns("DBInfo"), CCCDataColumn)
    Me.IsDeletedColumn = CType(Me.Columns("IsDeleted"), CCCDataColumn)
    Me.HasXMLColumn = CType(Me.Columns("HasXML"), CCCDataColumn)
  End Sub

  ''' <summary>
  ''' Callers treat a Nothing result as no row with that name and cast a found row to
  ''' DataSourceAndCodeRow.
  ''' </summary>
  Public Function FindByDataSourceName(DataSourceName As String) As CCC_DataSourceRow
    Return index.Find(DataSourceName)
  End Function

  ''' <summary>
  ''' The cast holds because GetRowType and NewRowFromBuilder below make the base create
  ''' DataSourceAndCodeRow instances.
  ''' </summary>
  Public Shadows Function NewRow() As DataSourceAndCodeRow
    Return CType(MyBase.NewRow, DataSourceAndCodeRow)
  End Function

  ''' <summary>
  ''' A new row starts with no code, no table adapter, not changed and not deleted, but with notes
  ''' supported and HasXML set.
  ''' </summary>
  Public Overrides Sub CustomDefaultValues(Row As CCC_DataSourceRow)
    MyBase.CustomDefaultValues(Row)
    Row.Item(Me.HasCodeColumn) = False
    Row.Item(Me.HasTableAdapterColumn) = False
    Row.Item(Me.HasChangedColumn) = False
    Row.Item(Me.IsDeletedColumn) = False
    Row.Item(Me.SupportsNotesColumn) = True
    Row.Item(Me.HasXMLColumn) = True
  End Sub
  ''' <summary>
  ''' Only edits to columns whose metadata marks them as database columns flag the row HasChanged;
  ''' edits to columns of other types leave it as it was.
  ''' </summary>
  Protected Overrides Sub CustomAutoUpdateColumn(e As CCCDataColumnChangeEventArgs(Of CCC_DataSourceRow))
    If e.Column.DataSourceColumnInfo.ColumnType = ColumnType.DBColumn Then
      CType(e.Row, DataSourceAndCodeRow).HasChanged = True
    End If
  End Sub
  ''' <summary>
  ''' Builds rows from the XML copies that sit beside the given files; a file whose XML does not
  ''' exist, or a _CCC_ name skipped below, adds nothing. For example, C:\Sln\Data\Orders.cccdt.vb
  ''' gives the name Orders and the XML path C:\Sln\Data\Orders.cccdt.xml.
  ''' </summary>
  Public Overridable Sub LoadTableFromProjectFiles(ByVal files As IEnumerable(Of String), SolutionFolder As String, Dbinfos As IEnumerable(Of CCCDatabaseConnectInfo), DefaultDBInfo As CCCDatabaseConnectInfo, AddNewRows As Boolean)
    Dim IsCAF As Boolean = CCCEnvironmentLibrary.IsCAF()
    For Each codfile As String In files
      Dim DataSourceName As String = System.IO.Path.GetFileName(codfile)
      Dim xmlfile As String = CCCStringLibrary.Replace(codfile, ".vb", ".xml", StringComparison.OrdinalIgnoreCase)
      ' Both suffixes are stripped so the list may hold either file; Orders.cccdt.xml also yields
      ' Orders, and its xmlfile stays unchanged because it contains no .vb.
      DataSourceName = CCCStringLibrary.Replace(DataSourceName, ".cccdt.vb", "", StringComparison.OrdinalIgnoreCase)
      DataSourceName = CCCStringLibrary.Replace(DataSourceName, ".cccdt.xml", "", StringComparison.OrdinalIgnoreCase)
      Dim AddDataSource As Boolean = True
      ' When CCCEnvironmentLibrary.IsCAF returns False, names beginning with _CCC_ are skipped.
      If IsCAF = False Then
        If DataSourceName.StartsWith("_CCC_", StringComparison.OrdinalIgnoreCase) Then
          AddDataSource = False
        End If
      End If
      Dim ds As DataSourceAndCodeDataSet = Nothing
      If AddDataSource = True AndAlso System.IO.File.Exists(xmlfile) = True Then
        ds = CCCObjectFactory.CreateObject(Of DataSourceAndCodeDataSet)(Me)
        Dim fs As New System.IO.FileStream(xmlfile, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
        Try

          ' Constraints are off and loading is batched so the XML can be read into the tables in
          ' any order; if reading throws, the catch leaves ds partly filled and it is still used
          ' below.
          ds.EnforceConstraints = False
          ds.BeginLoadData()
          Using sr As New System.IO.StreamReader(fs)
            If ds IsNot Nothing Then
              CCCMetaDataLibrary.DataSourceReadXML(ds, fs)
            Else
              ds.ReadXml(sr, XmlReadMode.IgnoreSchema)
            End If
          End Using
          ds.DataSource.HasLoadedData = True
          ds.Columns.HasLoadedData = True
          ds.Links.HasLoadedData = True
          ds.DataSourceOptions.HasLoadedData = True
          ds.DataSourceColumnOptions.HasLoadedData = True
          ds.UserDefinedFieldLookupValues.HasLoadedData = True

          ds.EndLoadData()

        Catch ex As Exception
          'This may just be an older XML version
          'Since it is just a form of backup, we can just ignore it
        End Try
        ' An existing row with the same name is reused so the XML values land on it; only a newly
        ' created row is marked fixed.
        Dim r As DataSourceAndCodeRow = CType(FindByDataSourceName(DataSourceName), DataSourceAndCodeRow)
        If r Is Nothing Then
          r = NewRow()
          r.DataSourceName = DataSourceName
          r.IsFixed = True
        End If
        ' Copies each CCC column value of the XML's first source row onto r by name; when the XML
        ' held no source row, r keeps its existing or default values.
        If ds IsNot Nothing AndAlso ds.DataSource IsNot Nothing AndAlso ds.DataSource.Count > 0 Then
          Dim rMaster As CCC_DataSourceRow
          rMaster = ds.DataSource.Select.FirstOrDefault
          For Each c As CCCDataColumn In ds.DataSource.GetCCCColumns(False)
            r.SetItemDataIfChanged(c.ColumnName, rMaster.GetItemData(c.ColumnName))
          Next
          rMaster = Nothing
        End If
        ' The trailing separator makes the relative Location end in a separator, e.g. C:\Sln\Data\
        ' minus C:\Sln\ gives Data\.
        Dim CodeFolder As String = System.IO.Path.GetDirectoryName(codfile) & System.IO.Path.DirectorySeparatorChar
        ' The loaded data set is kept on the row so SetRowCodeAttributes can mirror the code
        ' attributes back into its first source row.
        r.OriginalDataSource = ds
        r.HasXML = True
        ' HasCode is True only when the listed file is the .cccdt.vb code file, not when the list
        ' passed the XML file itself.
        r.HasCode = codfile.EndsWith(".cccdt.vb", StringComparison.OrdinalIgnoreCase)
        SetRowCodeAttributes(r, CodeFolder, SolutionFolder, Dbinfos, DefaultDBInfo)
        Try
          AddRow(r)
        Catch ex As Exception
          'This can happen when a config file has an item that was incorrectly assigned to a DS.
          'e.g. a CCT item accidently assigned to a DS from the wrong DB definition. There is no CCT table in the CCC DB.
          'In this case, we will just skip this row.
        End Try
      End If
    Next
  End Sub
  ''' <summary>
  ''' Marks rows whose code file was listed, adds rows for code with no data source when AddNewRows
  ''' is True, then gives every row lacking a connection or a code path those values. For example,
  ''' SolutionFolder C:\Sln\ and file C:\Sln\Data\Orders.cccdt.vb give the code folder C:\Sln\Data\
  ''' and the Location Data\.
  ''' </summary>
  Public Overridable Sub UpdateTableFromProjectFiles(ByVal files As IEnumerable(Of String), SolutionFolder As String, Dbinfos As IEnumerable(Of CCCDatabaseConnectInfo), DefaultDBInfo As CCCDatabaseConnectInfo, AddNewRows As Boolean)
    Dim CCCLocation As String = ""
    Dim LocationList As New List(Of String)
    For Each codfile As String In files
      Dim DataSourceName As String = System.IO.Path.GetFileName(codfile)
      DataSourceName = CCCStringLibrary.EnsureStringIsNotEnclosed(DataSourceName, "", ".cccdt.vb")
      DataSourceName = CCCStringLibrary.EnsureStringIsNotEnclosed(DataSourceName, "", ".cccdt.xml")
      Dim CodeFolder As String = System.IO.Path.GetDirectoryName(codfile) & System.IO.Path.DirectorySeparatorChar
      Dim r As DataSourceAndCodeRow = CType(FindByDataSourceName(DataSourceName), DataSourceAndCodeRow)
      ' A row created here carries a RowError so it shows up as code without a data source; when
      ' AddNewRows is False such files produce no row.
      If r Is Nothing AndAlso AddNewRows <> False Then
        r = NewRow()
        r.DataSourceName = DataSourceName
        r.IsFixed = True
        SetRowCodeAttributes(r, CodeFolder, SolutionFolder, Dbinfos, DefaultDBInfo)
        r.HasCode = True
        r.RowError = "No Data Source found for '" & DataSourceName & "' (DataSourceID=" & r.DataSourceID.ToString & "')"
        AddRow(r)
      ElseIf r IsNot Nothing Then
        SetRowCodeAttributes(r, CodeFolder, SolutionFolder, Dbinfos, DefaultDBInfo)
        r.HasCode = True
      End If
      ' The folder of the first _CCC_ file, relative to the solution, is kept for _CCC_ rows that
      ' have no code path; folders of all other files are gathered in LocationList without
      ' duplicates.
      If Len(CCCLocation) = 0 AndAlso DataSourceName.StartsWith("_CCC_", StringComparison.OrdinalIgnoreCase) Then
        CCCLocation = CodeFolder.Replace(SolutionFolder, "")
      Else
        If DataSourceName.StartsWith("_CCC_", StringComparison.OrdinalIgnoreCase) = False Then
          Dim CodeLocation As String = CodeFolder.Replace(SolutionFolder, "")
          If LocationList.Contains(CodeLocation) = False Then
            LocationList.Add(CodeLocation)
          End If
        End If
      End If
    Next
    ' Second pass over the rows Select returns, including ones no file matched; a missing
    ' connection falls back to CCCDatabaseConnectInfo.DefaultDatabaseDBInfo, not to the
    ' DefaultDBInfo argument, and a row without a code path gets its paths inferred from Location.
    For Each r As DataSourceAndCodeRow In Me.Select()
      If r.DBInfo Is Nothing Then
        FindDBInfo(r, Dbinfos, CCCDatabaseConnectInfo.DefaultDatabaseDBInfo)
      End If

      If Len(r.CodePath) = 0 Then
        If r.DataSourceName.StartsWith("_CCC_", StringComparison.OrdinalIgnoreCase) Then
          r.Location = CCCLocation
        End If
        InferFilePaths(r, SolutionFolder)
      End If
    Next
  End Sub

  ''' <summary>
  ''' Order matters: Location must be set before InferFilePaths reads it, and the existence checks
  ''' need the inferred paths. IsDeleted is reset and HasTableAdapter follows whether the table
  ''' adapter file exists.
  ''' </summary>
  Public Shared Sub SetRowCodeAttributes(row As DataSourceAndCodeRow, CodeFolder As String, SolutionFolder As String, Dbinfos As IEnumerable(Of CCCDatabaseConnectInfo), DefaultDBInfo As CCCDatabaseConnectInfo)
    row.IsDeleted = False
    ' String.Replace is case-sensitive, so SolutionFolder must match the start of CodeFolder
    ' exactly for Location to become relative.
    row.Location = CodeFolder.Replace(SolutionFolder, "")
    InferFilePaths(row, SolutionFolder)
    row.HasTableAdapter = System.IO.File.Exists(row.TableAdapterPath)
    ' HasXML is recomputed from disk only when either XML setting is on, otherwise the existing
    ' value stays; Data\Orders.cccdt.vb maps to Data\Orders.cccdt.xml.
    If CCCDesignTimeLibrary.UseXMLFilesToStoreCopyOfMetaData OrElse CCCDesignTimeLibrary.UseXMLFilesAsDefinativeSourceOfMetaData Then
      row.HasXML = System.IO.File.Exists(row.CodePath.Replace(".vb", ".xml"))
    End If
    FindDBInfo(row, Dbinfos, DefaultDBInfo)
    ' When XML files are the definitive metadata, the same attributes are copied onto the first
    ' source row of the data set loaded from XML, with HasChanged cleared, so both match.
    If CCCDesignTimeLibrary.UseXMLFilesAsDefinativeSourceOfMetaData AndAlso row.OriginalDataSource IsNot Nothing Then
      Dim r3 As DataSourceAndCodeRow
      r3 = TryCast(row.OriginalDataSource.DataSource.Select.FirstOrDefault, DataSourceAndCodeRow)
      If r3 IsNot Nothing Then
      r3.HasCode = row.HasCode
      r3.HasXML = row.HasXML
      r3.HasChanged = False
      r3.IsDeleted = row.IsDeleted
      r3.Location = row.Location
      r3.HasTableAdapter = row.HasTableAdapter
      r3.CodePath = row.CodePath
      r3.CodeDesignerPath = row.CodeDesignerPath
      r3.TableAdapterPath = row.TableAdapterPath
      r3.TableAdapterDesignerPath = row.TableAdapterDesignerPath
      End If
    End If
  End Sub
  ''' <summary>
  ''' Derives the code, code designer, table adapter and table adapter designer paths from
  ''' SolutionFolder, Location and DataSourceName; C:\Sln, Data\ and Orders give
  ''' C:\Sln\Data\Orders.cccdt.vb and the .cccdt.Designer.vb, .cccdt.TableAdapter.vb and
  ''' .cccdt.TableAdapter.Designer.vb siblings.
  ''' </summary>
  Public Shared Sub InferFilePaths(Row As DataSourceAndCodeRow, SolutionFolder As String)
    Dim LocationFolder As String = Row.Location
    ' Path.Combine returns its second argument alone when that argument starts with a backslash,
    ' which would drop SolutionFolder, so Location is passed through EnsureStringIsNotEnclosed
    ' with a backslash prefix first.
    LocationFolder = CCCStringLibrary.EnsureStringIsNotEnclosed(LocationFolder, "\", "")
    Dim Folder As String = System.IO.Path.Combine(SolutionFolder, LocationFolder)
    Row.CodePath = System.IO.Path.Combine(Folder, Row.DataSourceName & ".cccdt.vb")
    Row.CodeDesignerPath = System.IO.Path.Combine(Folder, Row.DataSourceName & ".cccdt.Designer.vb")
    Row.TableAdapterPath = System.IO.Path.Combine(Folder, Row.DataSourceName & ".cccdt.TableAdapter.vb")
    Row.TableAdapterDesignerPath = System.IO.Path.Combine(Folder, Row.DataSourceName & ".cccdt.TableAdapter.Designer.vb")
  End Sub

  ''' <summary>
  ''' Tries DatabaseName against logical names first, then against physical names, ignoring case; a
  ''' physical match also rewrites DatabaseName to that connection's logical name. With an empty
  ''' name, no list or no match, an existing DBInfo is kept and only a missing one gets
  ''' DefaultDBInfo.
  ''' </summary>
  Public Shared Sub FindDBInfo(row As DataSourceAndCodeRow, Dbinfos As IEnumerable(Of CCCDatabaseConnectInfo), DefaultDBInfo As CCCDatabaseConnectInfo)
    If Len(row.DatabaseName) > 0 AndAlso Dbinfos IsNot Nothing Then
      For Each dbinfo As CCCDatabaseConnectInfo In Dbinfos
        If String.Equals(dbinfo.LogicalDatabaseName, row.DatabaseName, StringComparison.OrdinalIgnoreCase) Then
          row.DBInfo = dbinfo
          Return
        End If
      Next
      If row.DBInfo Is Nothing Then
        'The DS may be referring to a different DB instance (e.g. CCC)
        'Try to match on the Physical Database name
        For Each dbinfo As CCCDatabaseConnectInfo In Dbinfos
          If String.Equals(dbinfo.PhysicalDatabaseName, row.DatabaseName, StringComparison.OrdinalIgnoreCase) Then
            row.DBInfo = dbinfo
            row.DatabaseName = dbinfo.LogicalDatabaseName
            Return
          End If
        Next
      End If
    End If
    If row.DBInfo Is Nothing Then
      row.DBInfo = DefaultDBInfo
    End If
  End Sub
  ''' <summary>
  ''' The cast holds because GetRowType and NewRowFromBuilder make every row of this table a
  ''' DataSourceAndCodeRow.
  ''' </summary>
  Public Overrides Sub CustomValidateRow(Row As CCC_DataSourceRow)
    MyBase.CustomValidateRow(Row)
    CCCDesignTimeLibrary.ValidateDataSource(CType(Row, DataSourceAndCodeRow))
  End Sub
  Protected Overrides Function GetRowType() As Type
    Return GetType(DataSourceAndCodeRow)
  End Function


  ''' <summary>
  ''' Together with GetRowType, makes the base DataTable build DataSourceAndCodeRow instances for
  ''' both new and loaded rows.
  ''' </summary>
  Protected Overrides Function NewRowFromBuilder(builder As DataRowBuilder) As DataRow
    Return New DataSourceAndCodeRow(builder)
  End Function

End Class


Public Class DataSourceAndCodeRow
  Inherits CCC_DataSourceRow
  ''' <summary>
  ''' Data set read from this row's XML file, held in a field rather than a column, so it is not
  ''' part of the row's stored data.
  ''' </summary>
  Private _OriginalDataSource As DataSourceAndCodeDataSet
  Private _DataSourceColumnNamesOriginal As List(Of String)
  Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
    MyBase.New(rb)
  End Sub
  Public Shadows ReadOnly Property Table() As DataSourceAndCodeDataTable
    Get
      Return CType(MyBase.Table, DataSourceAndCodeDataTable)
    End Get
  End Property
  Public Property HasCode As Boolean
    Get
      Return CCCDataTypeConverter.Convert(Of Boolean)(Me.GetItemData(Me.Table.HasCodeColumn))
    End Get
    Set(ByVal value As Boolean)
      CCCDataSetLibrary.SetRowItemData(Me, Me.Table.HasCodeColumn, value)
    End Set
  End Property
  Public Property HasTableAdapter As Boolean
    Get
      Return CCCDataTypeConverter.Convert(Of Boolean)(Me.GetItemData(Me.Table.HasTableAdapterColumn))
    End Get
    Set(value As Boolean)
      CCCDataSetLibrary.SetRowItemData(Me, Me.Table.HasTableAdapterColumn, value)
    End Set
  End Property
  Public Property HasChanged As Boolean
    Get
      Return CCCDataTypeConverter.Convert(Of Boolean)(Me.GetItemData(Me.Table.HasChangedColumn))
    End Get
    Set(value As Boolean)
      CCCDataSetLibrary.SetRowItemData(Me, Me.Table.HasChangedColumn, value)
    End Set
  End Property
  Public Property CodePath As String
    Get
      Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.CodePathColumn))
    End Get
    Set(value As String)
      CCCDataSetLibrary.SetRowItemData(Me, Me.Table.CodePathColumn, value)
    End Set
  End Property
  Public Property CodeDesignerPath As String
    Get
      Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.CodeDesignerPathColumn))
    End Get
    Set(value As String)
      CCCDataSetLibrary.SetRowItemData(Me, Me.Table.CodeDesignerPathColumn, value)
    End Set
  End Property
  Public Property TableAdapterPath As String
    Get
      Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.TableAdapterPathColumn))
    End Get
    Set(value As String)
      CCCDataSetLibrary.SetRowItemData(Me, Me.Table.TableAdapterPathColumn, value)
    End Set
  End Property
  Public Property TableAdapterDesignerPath As String
    Get
      Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.TableAdapterDesignerPathColumn))
    End Get
    Set(value As String)
      CCCDataSetLibrary.SetRowItemData(Me, Me.Table.TableAdapterDesignerPathColumn, value)
    End Set
  End Property
  Public Property ChangesInfo As String
    Get
      Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ChangesInfoColumn))
    End Get
    Set(value As String)
      CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ChangesInfoColumn, value)
    End Set
  End Property
  Public Property Location As String
    Get
      Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.LocationColumn))
    End Get
    Set(value As String)
      CCCDataSetLibrary.SetRowItemData(Me, Me.Table.LocationColumn, value)
    End Set
  End Property
  ''' <summary>
  ''' Stored directly in an Object column; Nothing maps to a null cell and back, so callers such as
  ''' FindDBInfo can test it with Is Nothing.
  ''' </summary>
  Public Property DBInfo As CCCDatabaseConnectInfo
    Get
      If Me.IsNull(Me.Table.DBInfoColumn) Then
        Return Nothing
      Else
        Return CType(Me.Item(Me.Table.DBInfoColumn), CCCDatabaseConnectInfo)
      End If
    End Get
    Set(ByVal value As CCCDatabaseConnectInfo)
      If value Is Nothing Then
        Me.SetNull(Me.Table.DBInfoColumn)
      Else
        Me.Item(Me.Table.DBInfoColumn) = value
      End If
    End Set
  End Property
  Public Property IsDeleted As Boolean
    Get
      Return CCCDataTypeConverter.Convert(Of Boolean)(Me.GetItemData(Me.Table.IsDeletedColumn))
    End Get
    Set(value As Boolean)
      CCCDataSetLibrary.SetRowItemData(Me, Me.Table.IsDeletedColumn, value)
    End Set
  End Property
  Public Property HasXML As Boolean
    Get
      Return CCCDataTypeConverter.Convert(Of Boolean)(Me.GetItemData(Me.Table.HasXMLColumn))
    End Get
    Set(value As Boolean)
      CCCDataSetLibrary.SetRowItemData(Me, Me.Table.HasXMLColumn, value)
    End Set
  End Property

  ''' <summary>
  ''' Copies ten settings from the first source row of ds onto this row, then merges ds's columns
  ''' and links into this row's own data set when that set holds no column for this DataSourceID.
  ''' </summary>
  Public Sub UpdateRowFromDataSource(ds As CCCDataSourceDataSetEditable)
    If ds IsNot Nothing AndAlso ds.DataSource.Count > 0 Then
      Dim rMaster As CCC_DataSourceRow
      rMaster = ds.DataSource.Item(0)
      SetItemDataIfChanged(Me.Table.DataSourceIDColumn, rMaster.DataSourceID)
      SetItemDataIfChanged(Me.Table.CacheLevelColumn, rMaster.CacheLevel)
      SetItemDataIfChanged(Me.Table.CaptionColumn, rMaster.Caption)
      SetItemDataIfChanged(Me.Table.DataSourceAvailabilityColumn, rMaster.DataSourceAvailability)
      SetItemDataIfChanged(Me.Table.IsAvailableForReportsColumn, rMaster.IsAvailableForReports)
      SetItemDataIfChanged(Me.Table.IsAvailableForMessagesColumn, rMaster.IsAvailableForMessages)
      SetItemDataIfChanged(Me.Table.IsAvailableForImportsColumn, rMaster.IsAvailableForImports)
      SetItemDataIfChanged(Me.Table.IsAvailableForTriggeringColumn, rMaster.IsAvailableForTriggering)
      SetItemDataIfChanged(Me.Table.SupportsNotesColumn, rMaster.SupportsNotes)
      SetItemDataIfChanged(Me.Table.DatabaseNameColumn, rMaster.DatabaseName)
      rMaster = Nothing
    End If
    Dim ds2 As CCCDataSourceDataSetEditable = CType(Table.DataSet, CCCDataSourceDataSetEditable)
    ' DataSourceID values are compared with GetValueOrDefault, so a missing ID counts as 0 on both
    ' sides of the match.
    If ds IsNot Nothing AndAlso ds2.Columns.Where(Function(r) r.DataSourceID.GetValueOrDefault = Me.DataSourceID.GetValueOrDefault).Count = 0 Then
      ds2.Columns.Merge(ds.Columns)
      ds2.Links.Merge(ds.Links)
    End If
  End Sub
  ''' <summary>
  ''' Reverse of UpdateRowFromDataSource: pushes the same ten settings into the first source row of
  ''' the data set stored in the DataSource column, doing nothing when that cell is null or the set
  ''' has no source row.
  ''' </summary>
  Public Sub UpdateDataSourceFromRow()
    If Me.IsNull(Me.Table.DataSourceColumn) = False Then
      Dim ds As CCCDataSourceDataSetEditable = CType(Me.Item(Me.Table.DataSourceColumn), CCCDataSourceDataSetEditable)
      If ds IsNot Nothing AndAlso ds.DataSource.Count > 0 Then
        Dim rMaster As CCC_DataSourceRow
        rMaster = ds.DataSource.Item(0)
        rMaster.DataSourceID = DataSourceID
        rMaster.CacheLevel = CacheLevel
        rMaster.Caption = Caption
        rMaster.DataSourceAvailability = DataSourceAvailability
        rMaster.IsAvailableForReports = IsAvailableForReports
        rMaster.IsAvailableForMessages = IsAvailableForMessages
        rMaster.IsAvailableForImports = IsAvailableForImports
        rMaster.IsAvailableForTriggering = IsAvailableForTriggering
        rMaster.SupportsNotes = SupportsNotes
        rMaster.DatabaseName = DatabaseName
      End If
    End If
  End Sub
  ''' <summary>
  ''' Returns the data set that owns this row's table, or Nothing when that is not a
  ''' CCCDataSourceDataSetEditable, not the object held in the DataSource column.
  ''' </summary>
  Public ReadOnly Property DataSource As CCCDataSourceDataSetEditable
    Get
      Return TryCast(Table.DataSet, CCCDataSourceDataSetEditable)
    End Get
  End Property
  Public Property OriginalDataSource As DataSourceAndCodeDataSet
    Get
      Return _OriginalDataSource
    End Get
    Set(value As DataSourceAndCodeDataSet)
      _OriginalDataSource = value
    End Set
  End Property

  Public Property DataSourceColumnNamesOriginal As List(Of String)
    Get
      Return _DataSourceColumnNamesOriginal
    End Get
    Set(value As List(Of String))
      _DataSourceColumnNamesOriginal = value
    End Set
  End Property
End Class
