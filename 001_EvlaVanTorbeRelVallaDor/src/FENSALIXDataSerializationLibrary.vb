' Serializes DataTable and DataSet contents into a line-based text format and reads that format
' back. Each table section is a header line of column names (optionally "name;TypeName"), then one
' line per row with values joined by FieldDelimiter, then a closing line holding
' RecordSetDelimiter; dataset output puts a "TableName:" line before each section. WriteTableData
' and LoadTableFromData are a pair: when change recording is on, each row line starts with a row
' version and row state so the loader can rebuild Added, Deleted and Modified rows. Values pass
' through GetStringFromValue and GetValueFromString, which use the shared marker characters to
' keep null, empty and multi-line strings apart from the line structure.
Imports System.Data
Imports System.IO
Imports System.Collections.Generic

Public Class FENSALIXDataSerializationLibrary

    'Char(29) - Unusual FS-Record Seperator
    'Char(30) - RS-Record Start, Enter, Line Feed
    'Char(31) - US-Column Seperator, Unit Seperator
    Private Const cchrDataTypeSeparator As Char = ";"c

    ''' <summary>
    ''' These markers are public shared fields read by both the writer and the reader, so both sides
    ''' must see the same values; text written with one set of markers cannot be read back with
    ''' another.
    ''' </summary>
    Public Shared FieldDelimiter As Char = Convert.ToChar(31)
    Public Shared CrLfReplacement As Char = Convert.ToChar(30)
    Public Shared RecordSetDelimiter As String = Convert.ToChar(29)
    ''' <summary>
    ''' NothingValue and EmptyValue let strings and byte arrays keep null and empty as different
    ''' values across a write and load.
    ''' </summary>
    Public Shared NothingValue As String = Convert.ToChar(0)
    Public Shared EmptyValue As String = Convert.ToChar(1)

    ''' <summary>
    ''' Writes without change recording, so each row is written once at its default version and with
    ''' no state prefix.
    ''' </summary>
    Public Shared Sub WriteTableData(ByVal Writer As TextWriter, ByVal table As DataTable, ByVal IncludeSchemaInfo As Boolean, ByVal IncludeNonLoadedColumns As Boolean)
        WriteTableData(Writer, table, IncludeSchemaInfo, IncludeNonLoadedColumns, False)
    End Sub
    ''' <summary>
    ''' With ShouldRecordChanges set, only pending changes are written, each row prefixed by its row
    ''' version and state, so LoadTableFromData can replay them; otherwise every row is written
    ''' once. Output always ends with the RecordSetDelimiter line and a flush.
    ''' </summary>
    Public Shared Sub WriteTableData(ByVal Writer As TextWriter, ByVal table As DataTable, ByVal IncludeSchemaInfo As Boolean, ByVal IncludeNonLoadedColumns As Boolean, ByVal ShouldRecordChanges As Boolean)
        Dim cols As New List(Of DataColumn)

        ' Only FENSALIXDataColumn columns without an Expression qualify. Computed columns are
        ' skipped because their values cannot be set on load.
        For Each c As DataColumn In table.Columns
            Dim VbColumn As FENSALIXDataColumn = TryCast(c, FENSALIXDataColumn)
            If VbColumn IsNot Nothing Then
                If IncludeNonLoadedColumns OrElse VbColumn.IsColumnLoaded Then
                    If Len(c.Expression) = 0 Then
                        cols.Add(c)
                    End If
                End If
            End If
        Next

        ' When no column qualifies, for example a plain DataTable with no FENSALIXDataColumn,
        ' every column is written, expression columns included.
        If cols.Count = 0 Then
            cols.AddRange(table.Columns.Cast(Of DataColumn)())
        End If

        Dim bFirst As Boolean

        bFirst = True

        'Write Column Name and Type
        If ShouldRecordChanges Then
            ' These two header names line up with the two prefix fields that WriteRowData writes
            ' on each row; the loader recognises change data by the first header being
            ' _RowVersion.
            Writer.Write("_RowVersion")
            Writer.Write(FieldDelimiter)
            Writer.Write("_RowState")
            bFirst = False
        End If

        For Each c As DataColumn In cols
            If bFirst = False Then
                Writer.Write(FieldDelimiter)
            End If
            If IncludeSchemaInfo Then
                ' With schema info a header reads like "Amount;Decimal", using the type's short
                ' Name; the loader splits it at the first ";".
                Writer.Write(c.ColumnName & cchrDataTypeSeparator & c.DataType.Name)
            Else
                Writer.Write(c.ColumnName)
            End If
            bFirst = False
        Next
        Writer.WriteLine()

        If ShouldRecordChanges Then
            ' Unchanged rows are left out by the row state filter, so the section carries only
            ' pending changes.
            For Each row As DataRow In table.Select("", "", DataViewRowState.Added Or DataViewRowState.ModifiedCurrent Or DataViewRowState.Deleted)
                Select Case row.RowState
                    Case DataRowState.Added
                        ' An added row that is being edited may hold only a Proposed version,
                        ' hence the fallback.
                        If row.HasVersion(DataRowVersion.Current) Then
                            WriteRowData(Writer, row, cols, DataRowVersion.Current, row.RowState)
                        ElseIf row.HasVersion(DataRowVersion.Proposed) Then
                            WriteRowData(Writer, row, cols, DataRowVersion.Proposed, row.RowState)
                        End If
                    Case DataRowState.Deleted
                        ' Deleted rows have no Current version, so their values can only be read
                        ' from Original.
                        WriteRowData(Writer, row, cols, DataRowVersion.Original, row.RowState)
                    Case DataRowState.Modified
                        ' A modified row yields two consecutive lines, original then current; the
                        ' loader expects them in exactly that order.
                        WriteRowData(Writer, row, cols, DataRowVersion.Original, row.RowState)
                        WriteRowData(Writer, row, cols, DataRowVersion.Current, row.RowState)
                End Select
            Next
        Else
            For Each row As DataRow In table.Select()
                ' Nothing becomes a Nullable without a value, so WriteRowData writes no version
                ' and state prefix.
                WriteRowData(Writer, row, cols, DataRowVersion.Default, Nothing)
            Next
        End If

        ' WriteLine puts the delimiter on a line of its own, which is what the loader compares
        ' whole lines against.
        Writer.WriteLine(RecordSetDelimiter)
        Writer.Flush()
    End Sub
    ''' <summary>
    ''' Emits one record line: an optional prefix of the row version and row state as integers, then
    ''' each column value in cols order, read at the given RowVersion.
    ''' </summary>
    Private Shared Sub WriteRowData(ByVal Writer As TextWriter, ByVal Row As DataRow, ByVal cols As IEnumerable(Of DataColumn), ByVal RowVersion As DataRowVersion, ByVal RowState As Nullable(Of DataRowState))
        If Row Is Nothing Then
            Exit Sub
        End If
        Dim first As Boolean
        first = True
        If (RowState.HasValue = True) Then
            Writer.Write(CInt(RowVersion).ToString())
            Writer.Write(FieldDelimiter)
            Writer.Write(CInt(RowState.Value).ToString())
            first = False
        End If
        Try
            For Each c As DataColumn In cols
                If first = False Then
                    Writer.Write(FieldDelimiter)
                End If
                Dim strValue As String = GetStringFromValue(Row(c, RowVersion), c.DataType)
                Writer.Write(strValue)
                first = False
            Next
        Finally

        End Try
        Writer.WriteLine()
    End Sub
    ''' <summary>
    ''' Reads one table section up to its RecordSetDelimiter line or the end of input, adding
    ''' missing columns from the header and adding rows in load mode; it always returns True.
    ''' </summary>
    Public Shared Function LoadTableFromData(ByVal Reader As TextReader, ByVal table As DataTable) As Boolean
        Dim HeadersFields As String() = Nothing
        Dim ColsFound As DataColumn() = Nothing

        ' Load mode suspends notifications, index maintenance and constraint checks while the rows
        ' are added.
        table.BeginLoadData()

        Dim line As String = Reader.ReadLine()
        While line IsNot Nothing
            If line = RecordSetDelimiter Then
                Exit While
            End If

            If HeadersFields Is Nothing Then
                'First ROW always headers
                HeadersFields = line.Split(FieldDelimiter)
                ' ColsFound maps each header position to a table column, so row fields are matched
                ' by position, not by the table's own column order.
                ReDim ColsFound(HeadersFields.Length - 1)
                For I As Integer = 0 To HeadersFields.Length - 1
                    Dim Header As String = HeadersFields(I)
                    Dim ValueType As String = Nothing
                    Dim index As Integer = Header.IndexOf(cchrDataTypeSeparator)
                    ' Splits at the first ";": "Amount;Decimal" gives the header Amount and the
                    ' type name Decimal; without schema info ValueType stays Nothing.
                    If index >= 0 Then ValueType = Header.Substring(index + 1) : Header = Header.Substring(0, index)
                    Dim col As DataColumn = table.Columns(Header)
                    If col Is Nothing Then
                        ' A header with no matching column adds a new one, typed String when no
                        ' type is resolved. The _RowVersion and _RowState headers also pass
                        ' through here, and SetRowValues skips their values.
                        Dim DataType As Type = FENSALIXFieldLibrary.FENSALIXConvertDataTypeFromString(ValueType)
                        If DataType Is Nothing Then
                            DataType = GetType(String)
                        End If

                        col = table.Columns.Add(Header, DataType)
                    End If
                    ColsFound(I) = col
                Next
            Else
                ' The split limit keeps any surplus delimiters inside the last field; a line with
                ' fewer fields leaves the later columns unassigned.
                Dim Fields As String() = line.Split(New Char() {FieldDelimiter}, HeadersFields.Length)
                Dim row As DataRow = table.NewRow()

                'Check if we should expect changes serialized
                If (HeadersFields(0) = "_RowVersion") Then
                    'Read row version and row state information
                    Dim OriginalInt As Integer = CInt(Fields(0))
                    ' The second prefix field is the row state, and it alone decides how the row
                    ' is rebuilt.
                    Dim CurrentInt As Integer = CInt(Fields(1))

                    Dim RState As DataRowState = CType(CurrentInt, DataRowState)

                    ' Added rows are added without AcceptChanges, so they keep the Added state.
                    If RState = DataRowState.Added Then
                        'Rebuild a row that was inserted/added
                        SetRowValues(row, Fields, ColsFound)
                        table.Rows.Add(row)
                    ElseIf RState = DataRowState.Deleted Then
                        'Rebuild a row that was deleted
                        SetRowValues(row, Fields, ColsFound)
                        table.Rows.Add(row)
                        ' Accepting first turns the values into the Original version; Delete then
                        ' marks the row Deleted while keeping them.
                        row.AcceptChanges()
                        row.Delete()
                    ElseIf RState = DataRowState.Modified Then
                        'Rebuild a row that was updated
                        SetRowValues(row, Fields, ColsFound)
                        'Add the original row version
                        table.Rows.Add(row)
                        ' After AcceptChanges the first line is the Original version; the next
                        ' line, written right after it by WriteRowData, overwrites the values so
                        ' the row becomes Modified with both versions.
                        row.AcceptChanges()
                        'Move to the next line to get current row version
                        line = Reader.ReadLine()
                        'Parse fields line
                        Fields = line.Split(New Char() {FieldDelimiter}, HeadersFields.Length)
                        'Now that we have the “Original” Row Computed do the values again for the current version
                        SetRowValues(row, Fields, ColsFound)
                    Else
                        ' Any other state is loaded as an unchanged row.
                        SetRowValues(row, Fields, ColsFound)
                        table.Rows.Add(row)
                        row.AcceptChanges()
                    End If
                Else
                    ' Plain data: each row is accepted as soon as it is added.
                    SetRowValues(row, Fields, ColsFound)
                    table.Rows.Add(row)
                    row.AcceptChanges()
                End If

            End If

            line = Reader.ReadLine()
        End While
        ' Table-wide AcceptChanges runs only for plain data; on change data it would wipe out the
        ' rebuilt Added, Deleted and Modified states.
        If HeadersFields Is Nothing OrElse HeadersFields(0) <> "_RowVersion" Then
            table.AcceptChanges()
        End If

        'Mark DataTable as “loaded”, if DataSet is not present, otherwise DataSet code is responsible for calling EndLoadData()
        If table.DataSet Is Nothing Then
            table.EndLoadData()
        End If

        ' For a FENSALIXDataTable the finished load is recorded by setting HasLoadedData.
        Dim VbDataTable As FENSALIXDataTable
        Dim objDataTable As DataTable = table

        VbDataTable = TryCast(objDataTable, FENSALIXDataTable)

        If VbDataTable Is Nothing = False Then
            VbDataTable.HasLoadedData = True
        End If

        Return True
    End Function
    ''' <summary>
    ''' Assigns parsed fields to the row by position through Columns; positions with no column, and
    ''' the two change-prefix columns, are skipped.
    ''' </summary>
    Private Shared Sub SetRowValues(ByVal row As DataRow, ByVal ColumnValues As String(), ByVal Columns As DataColumn())
        For I As Integer = 0 To ColumnValues.Length - 1
            Dim col As DataColumn = Columns(I)
            If col IsNot Nothing Then
                Dim strValue As String = ColumnValues(I)

                Dim ColumnName As String = col.ColumnName

                Select Case ColumnName
                    Case "_RowState", "_RowVersion"
                        Exit Select
                    Case Else
                        Dim Value As Object = GetValueFromString(strValue, col.DataType)
                        ' Null results are not assigned to a new row, so the column keeps its default value.
                        If Value Is Nothing = False Then
                            row(col) = Value
                        ElseIf row.RowState <> DataRowState.Detached Then
                            ' An attached row, such as the Modified row on its second pass, does
                            ' get DBNull, so a value cleared in the current version stays cleared.
                            row(col) = DBNull.Value
                        End If
                End Select
            End If
        Next
    End Sub
    ''' <summary>
    ''' Each table is written as a "TableName:" line followed by its section, always without change
    ''' recording.
    ''' </summary>
    Public Shared Sub WriteDataSetData(ByVal Writer As TextWriter, ByVal dataset As DataSet, ByVal IncludeSchemaInfo As Boolean, ByVal IncludeNonLoadedColumns As Boolean)

        If dataset IsNot Nothing Then
            For Each t As DataTable In dataset.Tables
                Writer.WriteLine("TableName:" & t.TableName)
                WriteTableData(Writer, t, IncludeSchemaInfo, IncludeNonLoadedColumns)
            Next
        End If

    End Sub
    ''' <summary>
    ''' Scans for "TableName:" lines, ignoring case, and loads the section that follows into the
    ''' matching table; other lines outside sections are skipped. Returns True only when the number
    ''' of sections loaded equals the dataset's table count.
    ''' </summary>
    Public Shared Function LoadDataSetFromData(ByVal sr As TextReader, ByVal dataset As DataSet) As Boolean
        Dim NumTablesLoaded As Integer

        Dim Line As String

        Line = sr.ReadLine()

        While Line IsNot Nothing
            If Line.StartsWith("TableName:", StringComparison.OrdinalIgnoreCase) Then
                Dim TableName As String = Line.Substring(Len("TableName:"))

                'Support Table Names Starting With "_" Underscores
                Dim table As DataTable
                ' Names are matched with and without a leading underscore: "_Orders" tries _Orders
                ' then Orders, "Orders" tries Orders then _Orders; if neither exists, a new table
                ' is added under the name as written.
                table = dataset.Tables(TableName)

                If table Is Nothing Then
                    If TableName.StartsWith("_") Then
                        table = dataset.Tables(TableName.Substring(1))
                    End If
                End If

                If table Is Nothing Then
                    If TableName.StartsWith("_") = False Then
                        table = dataset.Tables("_" + TableName)
                    End If
                End If
                If table Is Nothing Then
                    table = New DataTable(TableName)
                    dataset.Tables.Add(table)
                End If

                ' LoadTableFromData consumes lines up to and including the section's delimiter
                ' line, so the next ReadLine starts after that section.
                If LoadTableFromData(sr, table) = True Then
                    NumTablesLoaded += 1
                End If
            End If
            Line = sr.ReadLine()
        End While

        Dim LoadedComplete As Boolean
        ' A dataset table with no section in the input, or one table loaded from two sections,
        ' makes this False.
        LoadedComplete = (dataset.Tables.Count = NumTablesLoaded)

        Dim VbDataSet As FENSALIXDataSet

        VbDataSet = TryCast(dataset, FENSALIXDataSet)

        ' A FENSALIXDataSet gets AllowReloadData cleared and its EndLoadData called here, because
        ' LoadTableFromData leaves EndLoadData to the DataSet when the table belongs to one.
        If VbDataSet Is Nothing = False Then
            VbDataSet.AllowReloadData = False
            VbDataSet.EndLoadData()
        End If

        Return LoadedComplete
    End Function


    ''' <summary>
    ''' Converts a value to its field text. Strings and byte arrays map null to NothingValue and
    ''' empty to EmptyValue. Strings also have each CrLf, CR and LF replaced by CrLfReplacement, so
    ''' a value never splits a record line; for example "a" CrLf "b" becomes "a", CrLfReplacement,
    ''' "b". Other types go straight to FENSALIXDataTypeConverter.
    ''' </summary>
    Public Shared Function GetStringFromValue(ByVal Value As Object, ByVal Type As Type) As String
        ' Without a column type, the runtime type of the value decides the branch.
        If Type Is Nothing AndAlso Value IsNot Nothing Then Type = Value.GetType()

        If Type Is FENSALIXTypeLibrary.StringType Then
            If (FENSALIXBlankLibrary.IsNull(Value)) Then
                Return NothingValue
            Else
                Dim str As String = Value.ToString
                If str = "" Then
                    Return EmptyValue
                ElseIf Len(str) > 0 Then
                    ' CrLf is replaced first so that it yields one marker instead of two.
                    Return str.Replace(vbCrLf, CrLfReplacement).Replace(vbCr(0), CrLfReplacement).Replace(vbLf(0), CrLfReplacement)
                Else
                    Return str
                End If
            End If
        ElseIf (Type Is FENSALIXTypeLibrary.ByteArrayType) Then
            If (FENSALIXBlankLibrary.IsNull(Value)) Then
                Return NothingValue
            Else
                Dim b As Byte() = CType(Value, Byte())
                If b.Length = 0 Then
                    Return EmptyValue
                Else
                    Return FENSALIXDataTypeConverter.Convert(Of String)(Value)
                End If
            End If
        End If

        'Do Definitive Conversion to String
        Return FENSALIXDataTypeConverter.Convert(Of String)(Value)

    End Function
    ''' <summary>
    ''' Reverses GetStringFromValue for the column type. For strings, EmptyValue gives "",
    ''' NothingValue or an empty field gives Nothing, and each CrLfReplacement becomes CrLf, so a
    ''' lone CR or LF that was written comes back as CrLf. For byte arrays, EmptyValue gives a
    ''' zero-length array. For any other type, an empty or NothingValue field gives Nothing, which
    ''' SetRowValues turns into no assignment or DBNull.
    ''' </summary>
    Public Shared Function GetValueFromString(ByVal StringValue As String, ByVal Type As Type) As Object
        If Type Is FENSALIXTypeLibrary.StringType Then
            If StringValue = EmptyValue Then
                Return ""
            ElseIf StringValue = NothingValue Then
                Return Nothing
            ElseIf Len(StringValue) = 0 Then
                Return Nothing
            Else
                StringValue = StringValue.Replace(CrLfReplacement, vbCrLf)
                Return StringValue
            End If
        ElseIf Type Is FENSALIXTypeLibrary.ByteArrayType Then
            If StringValue = EmptyValue Then
                Return CType(New Byte() {}, Byte())
            ElseIf StringValue = NothingValue Then
                Return Nothing
            Else
                Return FENSALIXDataTypeConverter.Convert(StringValue, FENSALIXTypeLibrary.StringType, Type)
            End If
        ElseIf (Len(StringValue) = 0) OrElse StringValue = NothingValue Then
            Return Nothing
        End If

        'Do Definitive Conversion from String
        Return FENSALIXDataTypeConverter.Convert(StringValue, FENSALIXTypeLibrary.StringType, Type)
    End Function

End Class
