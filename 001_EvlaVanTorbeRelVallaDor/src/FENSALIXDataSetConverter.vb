Imports Newtonsoft.Json

''' <summary>
''' Json.NET converter for FENSALIXDataSet. The JSON is an object whose property names are table
''' names, or a bare array that holds the main table.
''' </summary>
Public Class FENSALIXDataSetConverter
  Inherits Newtonsoft.Json.JsonConverter

  Public Overrides Function CanConvert(ByVal objectType As Type) As Boolean
    Return GetType(FENSALIXDataSet).IsAssignableFrom(objectType)
  End Function

  ''' <summary>
  ''' Here we need to read directly from non-array readers, because our JSON string isn't an array, but is the outer object.
  ''' </summary>
  ''' <param name="reader"></param>
  ''' <param name="objectType"></param>
  ''' <param name="existingValue"></param>
  ''' <param name="serializer"></param>
  ''' <returns></returns>
  Public Overrides Function ReadJson(ByVal reader As Newtonsoft.Json.JsonReader, ByVal objectType As Type, ByVal existingValue As Object, ByVal serializer As Newtonsoft.Json.JsonSerializer) As Object

    If reader.TokenType = Newtonsoft.Json.JsonToken.Null Then

      Return Nothing

    Else

      Dim ds As FENSALIXDataSet = existingValue
      If ds Is Nothing Then
        ds = FENSALIXObjectFactory.CreateObject(Of FENSALIXDataSet)(objectType.Name, AssemblyType.Business, Nothing)
      End If
      ' Constraints are off while reading so child rows can arrive before their parents.
      ds.EnforceConstraints = False

      Dim tableConverter = Me.TableConverter

      ' A root array is read into the main table only. If there is no main table, nothing is
      ' read.
      If reader.TokenType = Newtonsoft.Json.JsonToken.StartArray Then
        ' handle the case where we have just an array of data as the root object.
        reader.Read()

        Dim dt = ds.GetMainTable
        If dt IsNot Nothing Then
          tableConverter.ReadJson(reader, dt.GetType, dt, serializer)
        End If

      ElseIf reader.TokenType = Newtonsoft.Json.JsonToken.StartObject Then

        Dim startDepth As Integer = reader.Depth
        reader.Read()
        ' This 'GoTo' turned out to be a lot faster than my 'TempList'
        GoTo CheckForObjectToRead
' Each property name is a table name. A table missing from the set is created from the metadata,
' or else as a bare table that keeps every column it meets.
LoopStart:

        Dim TableName As String = reader.Value
        Dim dt As DataTable = ds.FindTableByTableName(TableName)
        If dt Is Nothing Then
          Dim FENSALIXDt As FENSALIXDataTable = Nothing
          Try
            Dim userprops As FENSALIXUserProps = Nothing
            Dim mdt = ds.GetMainTable
            If mdt IsNot Nothing Then userprops = mdt.UserProps
            Dim dsds = FENSALIXMetaData.FindDataSource(TableName, Nothing, userprops, Nothing)
            If dsds IsNot Nothing Then
              FENSALIXDt = FENSALIXDataTableFactory.CreateDataTable(dsds)
              FENSALIXDt.ShouldAddAllColumnsWhenDeserializing = True
            End If
          Catch ex As Exception

          End Try
          If FENSALIXDt Is Nothing Then
            FENSALIXDt = New FENSALIXDataTable
            FENSALIXDt.ShouldAddAllColumnsWhenDeserializing = True
            FENSALIXDt.TableName = TableName
          End If
          dt = FENSALIXDt

          ds.Tables.Add(FENSALIXDt)
        End If

        If reader.TokenType = JsonToken.PropertyName Then
          reader.Read()
        End If

        If dt IsNot Nothing Then
          tableConverter.ReadJson(reader, dt.GetType, dt, serializer)
        End If

        ' This is so we can keep reading and loop :)
        Do While reader.TokenType <> JsonToken.PropertyName AndAlso reader.TokenType <> JsonToken.None AndAlso Not (reader.TokenType = JsonToken.EndObject AndAlso reader.Depth = startDepth)
          reader.Read()
        Loop

CheckForObjectToRead:
        ' Now, reader.TokenType should be property again :)
        If reader.TokenType = JsonToken.PropertyName Then GoTo LoopStart

      End If

      ' If the loaded rows break a constraint, enabling constraints throws. The data set is then
      ' returned with constraints still off.
      Try
        ds.EnforceConstraints = True
      Catch
      End Try

      Return ds
    End If

  End Function

  Private m_TableConverter As FENSALIXDataTableConverter
  Protected ReadOnly Property TableConverter As FENSALIXDataTableConverter
    Get
      If m_TableConverter Is Nothing Then
        Dim tc As New FENSALIXDataTableConverter
        ' Tables are written as bare arrays, because the data set already writes the table names
        ' as property names.
        tc.NeedsToWriteTableObject = False
        m_TableConverter = tc
      End If
      Return m_TableConverter
    End Get
  End Property

  Public Overrides Sub WriteJson(ByVal writer As Newtonsoft.Json.JsonWriter, ByVal value As Object, ByVal serializer As Newtonsoft.Json.JsonSerializer)
    If value Is Nothing Then
      writer.WriteNull()

    Else

      Dim resolver As Newtonsoft.Json.Serialization.DefaultContractResolver = serializer.ContractResolver

      Dim tableConverter = Me.TableConverter

      Dim ds As FENSALIXDataSet = TryCast(value, FENSALIXDataSet)
      ' Only one table is written, as a bare array with no enclosing object.
      If ds.AddChildDataInsideParentJsonRow Then
        ' Only output the main table, as all the other ones will be written in child fields of it's data.
        Dim ddt = ds.GetTables.FirstOrDefault
        If ddt IsNot Nothing Then
          tableConverter.WriteJson(writer, ddt, serializer)
        Else
          Dim dt = ds.Tables(0)
          tableConverter.WriteJson(writer, dt, serializer)
        End If


      Else                      ' Default behaviour
        writer.WriteStartObject()

        Dim tables() As DataTable = ds.GetTables
        If tables Is Nothing OrElse tables.Length = 0 Then
          ' Handle the fact that we have dynamically added Tables to a normal DataSet
          Dim dtl As New List(Of DataTable)
          For Each dt In ds.Tables
            dtl.Add(dt)
          Next
          tables = dtl.ToArray
        End If

        For Each dt In tables
          Dim name As String = dt.TableName
          If resolver IsNot Nothing Then
            ' The contract resolver may rename tables, e.g. camel case turns "Orders" into
            ' "orders". An empty resolved name falls back to the table name.
            name = resolver.GetResolvedPropertyName(dt.TableName)
            If Len(name) = 0 Then name = dt.TableName
          End If
          writer.WritePropertyName(name)
          tableConverter.WriteJson(writer, dt, serializer)
        Next

        writer.WriteEndObject()

      End If
    End If
  End Sub

End Class
