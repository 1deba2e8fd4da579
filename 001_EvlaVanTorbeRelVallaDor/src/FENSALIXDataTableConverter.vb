' Reads a JSON array of row objects into a FENSALIXDataTable and writes a table back out as such
' an array. ReadJsonWithParent finds or creates the table, makes sure it belongs to a dataset,
' then calls CreateRow once per row object. CreateRow leaves the property values to UpdateRow,
' which calls itself for "_OriginalRowValues". For a nested array of objects, UpdateRow calls
' UpdateRow_AddSubData, which finds or creates the child table and calls ReadJsonWithParent again
' with the current row as parent. Every step shares one reader, so each step must leave it on the
' token its caller expects next.
Imports Newtonsoft.Json

''' <summary>
''' Json.NET converter that reads and writes a FENSALIXDataTable as a JSON array of row objects.
''' Nested arrays of objects become child tables, and the "_RowState" and "_OriginalRowValues"
''' properties restore each row's state.
''' </summary>
Public Class FENSALIXDataTableConverter
  Inherits Newtonsoft.Json.JsonConverter

  Private _NeedsToWriteTableObject As Boolean
  Public Sub New()
    ' WriteJson writes a bare array unless a caller sets this flag.
    Me.NeedsToWriteTableObject = False
  End Sub

#Region " ReadJson "

  ''' <summary>
  ''' Subclasses of FENSALIXDataTable are accepted as well, not just the exact type.
  ''' </summary>
  Public Overrides Function CanConvert(ByVal objectType As Type) As Boolean
    Return GetType(FENSALIXDataTable).IsAssignableFrom(objectType)
  End Function

  ''' <summary>
  ''' Rows read from here get no parent row and no link.
  ''' </summary>
  Public Overloads Overrides Function ReadJson(ByVal reader As JsonReader, ByVal objectType As Type, ByVal existingValue As Object, ByVal serializer As JsonSerializer) As Object
    Return Me.ReadJsonWithParent(reader, objectType, existingValue, serializer, Nothing, Nothing)
  End Function

  ''' <summary>
  ''' This function can optionally be passed the parent row of which to put the child row under.  This is only used by subclasses, not used by the base class, as it stores its data as a list of tables separately
  ''' </summary>
  ''' <param name="reader"></param>
  ''' <param name="objectType"></param>
  ''' <param name="existingValue"></param>
  ''' <param name="serializer"></param>
  ''' <param name="ParentRow"></param>
  ''' <returns></returns>
  Public Function ReadJsonWithParent(ByVal reader As JsonReader, ByVal objectType As Type, ByVal existingValue As Object, ByVal serializer As JsonSerializer, ByVal ParentRow As FENSALIXDataRow, ByVal ParentRowLink As FENSALIX_DataSource_LinkRow) As Object

    ' Both the wrapped form {"Name":[...]} and the bare array are accepted. Skipping a leading
    ' StartObject lets the property name supply the table name.
    If reader.TokenType = JsonToken.StartObject Then reader.Read()

    Dim dt = TryCast(existingValue, FENSALIXDataTable)
    Dim TableName As String = ""
    If dt Is Nothing Then
      If reader.TokenType = JsonToken.PropertyName Then
        TableName = CStr(reader.Value)
        Dim userprops = If(ParentRow IsNot Nothing, ParentRow.Table.UserProps, Nothing)
        ' The table name is looked up in metadata, using the parent table's user props when there
        ' is a parent row.
        dt = FENSALIXDataTableFactory.CreateDataTable(FENSALIXMetaData.FindDataSource(TableName, Nothing, userprops, Nothing))
        reader.Read()
      Else
        TableName = objectType.Name
        dt = FENSALIXObjectFactory.CreateObject(Of FENSALIXDataTable)(TableName, AssemblyType.Business, Nothing)
      End If
    End If
    If dt Is Nothing Then Throw New FENSALIXTechnicalException("Updable to create/find DataTable for Table:" & TableName)


    ' A table with no dataset is put into a new FENSALIXDataSet, because UpdateRow_AddSubData can
    ' only resolve child tables through dt.DataSet.
    If dt.DataSet Is Nothing Then
      Me.UpdateColumnsAndDataSourceForRawData(dt)
      Dim ds As New FENSALIXDataSet
      ds.Tables.Add(dt)
    End If

    ' The parent row must be attached before its children are added. The row UpdateRow_AddSubData
    ' passes in is still detached, so it is attached here, and that is why CreateRow checks
    ' RowState before adding.
    If ParentRow IsNot Nothing AndAlso ParentRow.RowState = DataRowState.Detached Then
      ParentRow.Table.Rows.Add(ParentRow)
    End If

    ' Each pass reads one row object. CreateRow stops on that object's EndObject, and the next
    ' line moves past it.
    Do While reader.TokenType <> JsonToken.EndArray AndAlso reader.TokenType <> JsonToken.None
      Me.CreateRow(reader, dt, serializer, ParentRow, ParentRowLink)

      If reader.TokenType = JsonToken.EndObject Then reader.Read()
    Loop
    ' These reads consume the closing array and, in the wrapped form, the enclosing object, so the
    ' caller carries on at the next sibling token.
    If reader.TokenType = JsonToken.EndArray Then reader.Read()
    If reader.TokenType = JsonToken.EndObject Then reader.Read()

    Return dt
  End Function

  ''' <summary>
  ''' ShouldAddAllColumnsWhenDeserializing makes UpdateRow add a column for any unknown scalar
  ''' property.
  ''' </summary>
  Protected Overridable Sub UpdateColumnsAndDataSourceForRawData(ByVal table As FENSALIXDataTable)
    ' Tell the table to allow the serializer to create us :)
    table.UpdateColumnsAndDataSourceForRawData()
    table.ShouldAddAllColumnsWhenDeserializing = True
  End Sub

  Private Sub CreateRow(ByVal reader As Newtonsoft.Json.JsonReader, ByVal dt As FENSALIXDataTable, ByVal serializer As JsonSerializer, ByVal ParentRow As FENSALIXDataRow, ByVal ParentRowLink As FENSALIX_DataSource_LinkRow)
    ' The row is built detached, and it is only attached once its values have been read.
    Dim dr As FENSALIXDataRow = dt.NewRow
    Dim drOriginalValues As FENSALIXDataRow = Nothing
    If reader.TokenType = JsonToken.StartArray Then reader.Read()
    If reader.TokenType = JsonToken.StartObject Then reader.Read()

    ' An empty array leaves the reader on EndArray, so no row is created.
    If reader.TokenType <> JsonToken.EndArray Then
      Dim rowstate As DataRowState? = Me.UpdateRow(reader, dt, serializer, dr, drOriginalValues, ParentRow)
      dr.ParentRow = ParentRow
      dr.ParentRowLink = ParentRowLink

      ' If we have original data, import that instead
      If drOriginalValues IsNot Nothing Then    ' We have a new instance
        If drOriginalValues.RowState = DataRowState.Detached Then
          dt.Rows.Add(drOriginalValues)
        End If
        ' Accepting the attached original row fixes its values as the Original version. The values
        ' read into dr are then copied onto it, and this row replaces dr.
        drOriginalValues.AcceptChanges()
        FENSALIXDataSetLibrary.CopyRowData(dr, drOriginalValues)
        dr = drOriginalValues
      Else
        If dr.RowState = DataRowState.Detached Then
          dt.Rows.Add(dr)
        End If
      End If

      ' Example: "_RowState": 16 (Modified). The row is attached as Added, AcceptChanges makes it
      ' Unchanged, and SetModified makes it Modified; SetModified and SetAdded require an
      ' Unchanged row. Any other value, or no value at all, leaves the row Unchanged.
      If rowstate IsNot Nothing Then
        Select Case rowstate.Value
          Case DataRowState.Modified
            If dr.RowState <> DataRowState.Modified Then
              dr.AcceptChanges()                      ' Whatever we're currenly - just u ppdate the values
              dr.SetModified()
            End If
          Case DataRowState.Added
            If dr.RowState <> DataRowState.Added Then
              dr.AcceptChanges()                      ' Whatever we're currenly - just u ppdate the values
              dr.SetAdded()
            End If
          Case Else
            dr.AcceptChanges()
        End Select
      Else
        dr.AcceptChanges()
      End If

    End If
  End Sub

  ''' <summary>
  ''' Walks the property/value pairs of one object and maps each one onto a column of dr. It returns
  ''' the "_RowState" value, or Nothing if there is none. A separate row for "_OriginalRowValues"
  ''' goes back to the caller through the ByRef argument.
  ''' </summary>
  Public Function UpdateRow(ByVal reader As JsonReader, ByVal dt As FENSALIXDataTable, ByVal serializer As JsonSerializer, ByVal dr As FENSALIXDataRow, ByRef drOriginalValues As FENSALIXDataRow, ByVal ParentRow As FENSALIXDataRow) As DataRowState?
    Dim rowstate As DataRowState?
    If reader.TokenType = JsonToken.StartObject Then reader.Read()

    Do While reader.TokenType = JsonToken.PropertyName

      Dim ColumnName As String = reader.Value
      reader.Read()

      Dim objColumn As DataColumn
      objColumn = dt.Columns(ColumnName)
      ' The exact column name is tried first, then FindColumn.
      If objColumn Is Nothing Then objColumn = dt.FindColumn(ColumnName, True)

      If objColumn Is Nothing Then
        If ColumnName = "_RowState" Then
          ' The numeric token is converted to DataRowState.
          rowstate = reader.Value

        ElseIf ColumnName = "_OriginalRowValues" Then
          ' Read in the original values, and apply them to the object.
          drOriginalValues = TryCast(dt.NewRow, FENSALIXDataRow)
          ' The recursion stops on the nested object's EndObject, and the Read at the end of this
          ' pass moves past it.
          UpdateRow(reader, dt, serializer, drOriginalValues, Nothing, Nothing)
        Else
          ' For an array, GetColumnDataType moves the reader onto the first element. An empty
          ' array returns Nothing, so that property is skipped.
          Dim ColumnType = GetColumnDataType(reader)
          If ColumnType Is GetType(DataTable) Then
            UpdateRow_AddSubData(reader, dt, serializer, dr, ParentRow, ColumnName)
          ElseIf ColumnType IsNot Nothing Then
            ' This is new data, that we may need to add as a column.
            Dim scds As FENSALIX_DataSource_ColumnRow = Nothing
            If dt.DataSourceDefinition IsNot Nothing Then scds = dt.DataSourceDefinition.Columns.FindByDataSourceColumnName(ColumnName)
            If scds IsNot Nothing Then
              ' A matching data source column definition yields a FENSALIXDataColumn that carries
              ' the definition's column ID.
              objColumn = New FENSALIXDataColumn(ColumnName, ColumnType, Nothing, MappingType.Element, scds.DataSourceColumnID.GetValueOrDefault)
              dt.Columns.Add(objColumn)

            Else

              ' A public property of the row class takes the value directly, but only when the
              ' value is not blank. objColumn stays Nothing, so no cell is written.
              Dim PropInfo As Reflection.PropertyInfo = dr.GetType.GetProperty(ColumnName)
              If PropInfo IsNot Nothing Then
                If FENSALIXBlankLibrary.IsNotBlank(reader.Value) Then
                  PropInfo.SetValue(dr, reader.Value)
                End If
              Else
                If dt.ShouldAddAllColumnsWhenDeserializing Then
                  objColumn = New DataColumn(ColumnName, ColumnType)
                  dt.Columns.Add(objColumn)
                ElseIf ColumnName.StartsWith("_") Then
                  objColumn = New DataColumn(ColumnName, ColumnType)
                  dt.Columns.Add(objColumn)
                End If
              End If
            End If
          End If
        End If
      End If

      If objColumn IsNot Nothing Then
        ' Array columns (Byte() excepted) are built element by element. Example: [1,2] for an
        ' Int32() column reads two Int64 values and converts each one to Int32. An element that
        ' fails to convert keeps its default.
        If objColumn.DataType.IsArray AndAlso objColumn.DataType IsNot GetType(Byte()) Then
          ' When the column already existed, GetColumnDataType was not called, so the reader may
          ' still be on StartArray.
          If reader.TokenType = JsonToken.StartArray Then reader.Read()
          Dim l As New List(Of Object)
          While reader.TokenType <> JsonToken.EndArray
            l.Add(reader.Value)
            reader.Read()
          End While
          Dim a As Array = Array.CreateInstance(objColumn.DataType.GetElementType, l.Count)
          For i As Integer = 0 To l.Count - 1
            Try
              a.SetValue(System.Convert.ChangeType(l(i), objColumn.DataType.GetElementType), i)
            Catch ex As Exception
            End Try
          Next
          dr(ColumnName) = a

        Else
          Dim objNewValue
          If reader.Value Is Nothing Then
            objNewValue = DBNull.Value
          Else
            objNewValue = serializer.Deserialize(reader, objColumn.DataType)
            ' A null result becomes DBNull, so the cell never holds Nothing.
            If objNewValue Is Nothing Then objNewValue = DBNull.Value
          End If

          Dim objOriginalValue = objNewValue
          dr(ColumnName) = objOriginalValue
        End If

      End If

      ' Moves from the value's last token to the next property name. This is skipped when a nested
      ' table read has already left the reader on a PropertyName.
      If reader.TokenType <> JsonToken.PropertyName AndAlso reader.TokenType <> JsonToken.StartObject Then reader.Read()
    Loop
    dr.EndEdit()

    Return rowstate
  End Function

  ''' <summary>
  ''' Read all the subData from dt and put it into the datatable
  ''' </summary>
  ''' <param name="reader"></param>
  ''' <param name="dt"></param>
  ''' <param name="serializer"></param>
  ''' <param name="dr"></param>
  ''' <param name="PropertyName"></param>
  Protected Overridable Sub UpdateRow_AddSubData(ByVal reader As JsonReader, ByVal dt As FENSALIXDataTable, ByVal serializer As JsonSerializer, ByVal dr As FENSALIXDataRow, ByVal ParentRow As FENSALIXDataRow, ByVal PropertyName As String)
    ' GetColumnDataType has already consumed the StartArray, and this line consumes the first
    ' StartObject, so reading begins at the first row's first property.
    If reader.TokenType = JsonToken.StartObject Then reader.Read()
    If ParentRow IsNot Nothing AndAlso ParentRow.RowState = DataRowState.Detached Then
      ParentRow.Table.Rows.Add(ParentRow)
    End If

    ' Find the dataSource for this PropertyName
    Dim ds As FENSALIXDataSourceDataSet
    Dim dt2 As FENSALIXDataTable = Nothing
    Dim dsudl As FENSALIX_DataSource_LinkRow = Nothing
    ' The child table is resolved in this order: a table named like the property, a data source
    ' link, a relation of that name, and finally a metadata data source.
    If dt.DataSet IsNot Nothing Then

      ds = dt.DataSourceDefinition
      dt2 = TryCast(dt.DataSet.FindTableByTableName(PropertyName), FENSALIXDataTable)

      ' See if we can find the relation first
      If ds IsNot Nothing Then
        dsudl = ds.FindDataSourceLink(PropertyName, False, False)
      End If
      If dsudl Is Nothing Then
        ' When a relation matches, its child table's name replaces PropertyName, and that name is
        ' used for the link lookup.
        Dim rel = FENSALIXDataSetLibrary.GetRelations(dt.DataSet).Where(Function(r) r.RelationName = PropertyName).FirstOrDefault
        If rel IsNot Nothing Then
          dt2 = TryCast(dt.DataSet.FindTableByTableName(rel.ChildTable.TableName), FENSALIXDataTable)
          If dt2 IsNot Nothing Then
            If ds IsNot Nothing Then dsudl = ds.FindDataSourceLink(rel.ChildTable.TableName, False, False)
            PropertyName = dt2.TableName
          End If
        End If
      End If

      ' If we haven't found the datatable yet, then use the DataSourceUseLink (or the name) to find it :)
      If dt2 Is Nothing Then
        Dim dsds As FENSALIXDataSourceDataSet
        If dsudl IsNot Nothing Then
          ' When this data source is the child end of the link, the parent end is loaded instead.
          ' Example: the link runs from parent 5 to child 9 and this source is 9, so source 5 is
          ' looked up.
          If ds.DataSourceRow.DataSourceID <> dsudl.ParentDataSourceID AndAlso ds.DataSourceRow.DataSourceID = dsudl.ChildDataSourceID Then
            dsds = FENSALIXMetaData.FindDataSource(dsudl.ParentDataSourceID.GetValueOrDefault, ds.UserProps, Nothing)
          Else
            dsds = FENSALIXMetaData.FindDataSource(dsudl.ChildDataSourceID.GetValueOrDefault, ds.UserProps, Nothing)
          End If
        Else
          If ds IsNot Nothing Then
            dsds = FENSALIXMetaData.FindDataSource(PropertyName, Nothing, ds.UserProps, Nothing)
          Else
            dsds = FENSALIXMetaData.FindDataSource(PropertyName, Nothing, dt.UserProps, Nothing)
          End If
        End If
        If dsds IsNot Nothing Then
          ' A table already in the dataset for that data source is reused. Otherwise a new table
          ' is created, renamed to the property and added.
          dt2 = dt.DataSet.FindTableByDataSourceID(dsds.DataSourceRow.DataSourceID.GetValueOrDefault)
          If dt2 Is Nothing Then
            dt2 = FENSALIXDataTableFactory.CreateDataTable(dsds)
            dt2.TableName = PropertyName
            Me.UpdateColumnsAndDataSourceForRawData(dt2)
            dt.DataSet.Tables.Add(dt2)
          End If
        End If
      End If
    End If

    ' Read in the new table, but don't create the object, as the serializer has already done that :)
    If dt2 IsNot Nothing Then
      Me.ReadJsonWithParent(reader, dt2.GetType, dt2, serializer, dr, dsudl)
    End If
  End Sub

  ''' <summary>
  ''' Returns the column type for the current value and may move the reader forward. Example: 3
  ''' gives Int64, null gives String, ["a"] gives String(), [{...}] gives DataTable, [] gives
  ''' Nothing. Any other token throws.
  ''' </summary>
  Private Shared Function GetColumnDataType(ByVal reader As JsonReader) As Type
    Select Case reader.TokenType
      Case JsonToken.[Integer], JsonToken.Float, JsonToken.[String], JsonToken.[Boolean], JsonToken.[Date], JsonToken.Bytes
        Return reader.ValueType
      Case JsonToken.Null, JsonToken.Undefined
        Return GetType(String)
      Case JsonToken.StartArray
        reader.Read()
        If reader.TokenType = JsonToken.StartObject Then
          Return GetType(DataTable)
        ElseIf reader.TokenType = JsonToken.EndArray Then
          Return Nothing
        Else
          Return GetColumnDataType(reader).MakeArrayType
        End If
      Case Else
        Throw New JsonSerializationException($"Unexpected JSON token when reading DataTable. Expected StartArray, got {reader}.")
    End Select
  End Function
#End Region


#Region " WriteJSON "

  Public Property NeedsToWriteTableObject As Boolean
    Get
      Return _NeedsToWriteTableObject
    End Get
    Set(ByVal value As Boolean)
      _NeedsToWriteTableObject = value
    End Set
  End Property

  ''' <summary>
  ''' The optional wrapper writes {DataSourceName: [...]}. fensalixDT is only read when the wrapper
  ''' is on, and the list of columns is worked out once for all rows.
  ''' </summary>
  Public Overrides Sub WriteJson(ByVal writer As JsonWriter, ByVal value As Object, ByVal serializer As JsonSerializer)
    Dim table As DataTable = TryCast(value, DataTable)
    Dim fensalixDT As FENSALIXDataTable = TryCast(value, FENSALIXDataTable)
    If Me.NeedsToWriteTableObject Then
      writer.WriteStartObject()
      writer.WritePropertyName(fensalixDT.DataSourceName)
    End If

    Dim cols = FENSALIXDataSerializationLibraryJSON.GetListOfColumnsToWrite(table)

    ' Loop through EVERY row
    writer.WriteStartArray()
    For Each row As DataRow In table.Rows
      FENSALIXDataSerializationLibraryJSON.WriteJson_DataRow(writer, serializer, row, cols)
    Next
    writer.WriteEndArray()

    If Me.NeedsToWriteTableObject Then
      writer.WriteEndObject()
    End If

  End Sub

#End Region

End Class
