' Fills a script template with values and saves one queued script row per data row, or a single
' row when no data has been loaded. The template and script type come from the first row of the
' script definition dataset. The calls run in order: InitialiseForProcessing stores the definition
' and user view, LoadDataForProcessing loads Data with every column the template's tags use, and
' GenerateScript builds each row through BuildScript and ReplaceTagValues. ReplaceTagValues sends
' each tag to GetFieldData_NormalData or GetSystemValueForTag, or writes it back unchanged. The
' SQL writer, text parser and system values are each created on first use and reused by later
' calls.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Public Class FENSALIXScriptWriter

#Region "Script Definition"

    Private _ScriptDefinition As FENSALIXScriptDataSet
    Public Property ScriptDefinition As FENSALIXScriptDataSet
        Get
            Return _ScriptDefinition
        End Get
        Set(value As FENSALIXScriptDataSet)
            _ScriptDefinition = value
        End Set
    End Property

    Private _UserViewDataSource As FENSALIXDataViewDataSet
    Public Property UserViewDataSource As FENSALIXDataViewDataSet
        Get
            Return _UserViewDataSource
        End Get
        Set(value As FENSALIXDataViewDataSet)
            _UserViewDataSource = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the first row of the Script table, or Nothing when there is no definition or the
    ''' table is empty; the template, data source and script type are all read through it.
    ''' </summary>
    Public ReadOnly Property ScriptDefinitionRow As FENSALIX_Task_ScriptDefinitionRow
        Get
            If ScriptDefinition Is Nothing OrElse ScriptDefinition.Script.Rows.Count = 0 Then
                Return Nothing
            Else
                Return ScriptDefinition.Script(0)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Nothing when there is no definition row, in which case LoadData loads nothing.
    ''' </summary>
    Public ReadOnly Property DataSourceID As Guid?
        Get
            If ScriptDefinitionRow Is Nothing Then
                Return Nothing
            Else
                Return ScriptDefinitionRow.DataSourceID
            End If
        End Get
    End Property

    Private m_SQLWriterADO As CCCSQLLanguageWriter
    ''' <summary>
    ''' Created on first read once blank and pointed at the default database; its formatter quotes
    ''' and formats every substituted value.
    ''' </summary>
    Public Overridable ReadOnly Property SQLWriterADO As CCCSQLLanguageWriter
        Get
            If FENSALIXBlankLibrary.IsBlank(m_SQLWriterADO) Then
                m_SQLWriterADO = FENSALIXObjectFactory.CreateObject(Of CCCSQLLanguageWriter)()
                m_SQLWriterADO.SetDBInfo(FENSALIXDatabaseConnectInfo.DefaultDatabaseDBInfo)
            End If
            Return m_SQLWriterADO
        End Get
    End Property

    ''' <summary>
    ''' Nothing means no data source was loaded, so GenerateScript writes a single script with no
    ''' field data; an empty table instead makes GenerateScript return False.
    ''' </summary>
    Private _Data As FENSALIXDataTable
    Public Property Data As FENSALIXDataTable
        Get
            Return _Data
        End Get
        Set(value As FENSALIXDataTable)
            _Data = value
        End Set
    End Property

    Protected Overridable ReadOnly Property ScriptTemplate As String
        Get
            If ScriptDefinitionRow Is Nothing Then
                Return Nothing
            Else
                Return ScriptDefinitionRow.ScriptTemplate
            End If
        End Get
    End Property

    Private m_TextParser As FENSALIXDocumentPlainTextParser
    Protected Overridable ReadOnly Property TextParser As FENSALIXDocumentPlainTextParser
        Get
            If m_TextParser Is Nothing Then
                m_TextParser = FENSALIXObjectFactory.CreateObject(Of FENSALIXDocumentPlainTextParser)()
            End If
            Return m_TextParser
        End Get
    End Property

    Private m_SystemValues As FENSALIX_Reference_SystemValueDataTable
    ''' <summary>
    ''' Loaded on the first read when still Nothing, so assigning Nothing makes the next read load
    ''' it again.
    ''' </summary>
    Public Property SystemValues As FENSALIX_Reference_SystemValueDataTable
        Get
            If m_SystemValues Is Nothing Then
                m_SystemValues = FENSALIXMetaData.GetSystemValues(Nothing)
            End If
            Return m_SystemValues
        End Get
        Set(value As FENSALIX_Reference_SystemValueDataTable)
            m_SystemValues = value
        End Set
    End Property

#End Region

#Region "Script Generation"

    ''' <summary>
    ''' Runs the query and generates all the scripts.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GenerateScript() As Boolean
        ' With no queued task, task or step, each row gets "n/a" as its description, the current
        ' user name as creator and Guid.Empty as its history ID.
        Return GenerateScript(Nothing, Nothing, Nothing)
    End Function

    ''' <summary>
    ''' Runs the query and generates all the scripts.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function GenerateScript(QueuedTaskRow As FENSALIX_Task_QueuedTaskRow,
                                               TaskRow As FENSALIX_Task_ConfiguredTaskRow,
                                               StepRow As FENSALIX_Task_ConfiguredTask_StepRow) As Boolean
        ' A script definition must be set before any row can be built.
        FENSALIXCheck.CheckNotNothing(ScriptDefinition, "ScriptDefinition")

        ' A step with no action yields no scripts, and nothing is created or saved.
        If StepRow IsNot Nothing AndAlso Not StepRow.ActionID.HasValue Then
            Return False
        End If

        ' Loaded data with zero rows also returns False, whereas Data being Nothing still produces
        ' one script.
        If Data IsNot Nothing AndAlso Data.Rows.Count = 0 Then
            Return False
        End If

        ' A new table on each call, so only the rows built here are saved.
        Dim GeneratedTable As FENSALIX_Task_QueuedScriptDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Task_QueuedScriptDataTable)()
        Dim NewRow As FENSALIX_Task_QueuedScriptRow = Nothing

        ' For example, Data Nothing gives one row, while Data holding 3 rows gives 3 rows, each
        ' filled in from its own data row.
        If Data Is Nothing Then
            NewRow = GeneratedTable.NewRow
            With ScriptDefinitionRow
                NewRow.ScriptDefinitionID = .ScriptDefinitionID
                If TaskRow IsNot Nothing Then
                    NewRow.ConfiguredTaskID = TaskRow.ConfiguredTaskID
                End If
                NewRow.CreatedDate = FENSALIXDateTimeLibrary.Now
                If QueuedTaskRow IsNot Nothing Then
                    NewRow.CreatedBy = QueuedTaskRow.CreatedBy
                    NewRow.RowPrimaryKeyValue = QueuedTaskRow.RowPrimaryKeyValue
                    ' Len of Nothing is 0, so a null or empty description becomes "n/a".
                    If Len(QueuedTaskRow.RowDescription) = 0 Then
                        NewRow.RowDescription = "n/a"
                    Else
                        NewRow.RowDescription = QueuedTaskRow.RowDescription
                    End If
                Else
                    NewRow.RowDescription = "n/a"
                    ' Without a queued task the creator is the table's current user name, and
                    ' RowPrimaryKeyValue and QueuedTaskID stay unset.
                    NewRow.CreatedBy = NewRow.Table.GetCurrentUserName
                End If
                If StepRow IsNot Nothing Then
                    NewRow.DataSourceLinkID = StepRow.TriggerDataSourceLinkID
                End If

                'Build a new script
                NewRow.Script = BuildScript(Nothing)

                NewRow.StatusID = TaskStatus.Pending
                If QueuedTaskRow IsNot Nothing Then
                    ' The history ID and the queued task ID both take the queued task's ID.
                    NewRow.QueuedTaskHistoryID = QueuedTaskRow.QueuedTaskID
                    NewRow.QueuedTaskID = QueuedTaskRow.QueuedTaskID
                Else
                    NewRow.QueuedTaskHistoryID = Guid.Empty
                End If
            End With

            GeneratedTable.AddRow(NewRow)
        Else
            ' Every field except Script is set just as in the single-row branch above; only the
            ' data row given to BuildScript changes.
            For Each DataRow As FENSALIXDataRow In Data.Rows
                NewRow = GeneratedTable.NewRow
                With ScriptDefinitionRow
                    NewRow.ScriptDefinitionID = .ScriptDefinitionID

                    If TaskRow IsNot Nothing Then
                        NewRow.ConfiguredTaskID = TaskRow.ConfiguredTaskID
                    End If
                    NewRow.CreatedDate = FENSALIXDateTimeLibrary.Now
                    If QueuedTaskRow IsNot Nothing Then
                        NewRow.CreatedBy = QueuedTaskRow.CreatedBy
                        NewRow.RowPrimaryKeyValue = QueuedTaskRow.RowPrimaryKeyValue
                        If Len(QueuedTaskRow.RowDescription) = 0 Then
                            NewRow.RowDescription = "n/a"
                        Else
                            NewRow.RowDescription = QueuedTaskRow.RowDescription
                        End If
                    Else
                        NewRow.RowDescription = "n/a"
                        NewRow.CreatedBy = NewRow.Table.GetCurrentUserName
                    End If
                    If StepRow IsNot Nothing Then
                        NewRow.DataSourceLinkID = StepRow.TriggerDataSourceLinkID
                    End If

                    'Build a new script
                    NewRow.Script = BuildScript(DataRow)

                    NewRow.StatusID = TaskStatus.Pending
                    If QueuedTaskRow IsNot Nothing Then
                        NewRow.QueuedTaskHistoryID = QueuedTaskRow.QueuedTaskID
                        NewRow.QueuedTaskID = QueuedTaskRow.QueuedTaskID
                    Else
                        NewRow.QueuedTaskHistoryID = Guid.Empty
                    End If
                End With

                GeneratedTable.AddRow(NewRow)
            Next
        End If

        ' All rows are saved in one call through the table's adapter.
        GeneratedTable.TableAdapter.Save(GeneratedTable)

        ' The early returns above are the paths that give False.
        Return (GeneratedTable.Rows.Count > 0)
    End Function

    ''' <summary>
    ''' Must run before LoadDataForProcessing; the user view's definition is imported into the load
    ''' view in LoadData.
    ''' </summary>
    Overridable Sub InitialiseForProcessing(dstScriptDefinition As FENSALIXScriptDataSet,
                                            dstUserViewDataSource As FENSALIXDataViewDataSet)
        Me.ScriptDefinition = dstScriptDefinition
        Me.UserViewDataSource = dstUserViewDataSource
    End Sub

    Public Overridable Sub LoadDataForProcessing()
        ' Fails with this message when InitialiseForProcessing has not supplied a definition.
        FENSALIXCheck.CheckCondition(ScriptDefinition IsNot Nothing, "InitialiseForProcessing() has not been called to initialise the Script Writer with a script definition")

        LoadData()
    End Sub

    Protected Sub LoadData()
        ' With no data source, Data is left as it was, so it may stay Nothing and GenerateScript
        ' then builds a single script.
        If Me.DataSourceID.HasValue Then
            Dim dstDataSource As FENSALIXDataSourceDataSet = FENSALIXMetaData.GetDataSource(Me.DataSourceID.Value)
            Data = FENSALIXDataTableFactory.CreateDataTable(dstDataSource)

            ' The view is built over the new table and takes the user view definition before the
            ' template's columns are added, so tags can name fields the user view leaves out.
            Dim dstView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(Data)
            dstView.ImportDataViewDefinition(UserViewDataSource, True, True, True, False, False, True)
            AddColumnsNeededForScript(dstView)
            Me.Data.TableAdapter.Load(Me.Data, dstView)
        End If
    End Sub

    Protected Overridable Sub AddColumnsNeededForScript(dstView As FENSALIXDataViewDataSet)
        ' Primary key and default columns are always selected, whatever the template holds.
        dstView.Columns.AddPKColumns()
        dstView.Columns.AddDefaultColumns()

        'Ensure that the columns used in the tags are loaded too
        Dim locTag As FENSALIXTagLocation
        Dim CurrentPos As Integer = 0
        If Len(ScriptTemplate) > 0 Then
            ' The parser is asked for the next tag from CurrentPos; each pass resumes one past the
            ' previous tag's end, and the loop ends when no further tag is found.
            locTag = TextParser.GetLocationOfTagByStartText(ScriptTemplate, "", CurrentPos, True)
            While locTag IsNot Nothing
                ' An error on one tag is ignored so the columns for later tags are still added;
                ' ReplaceTagValues later reports such a tag inline.
                Try
                    If locTag.IsNormalDataField() Then
                        Dim strFieldName As String = locTag.GetDataFieldName()
                        dstView.Columns.EnsureColumnIsSelected(False, False, strFieldName)
                    End If
                Catch ex As Exception

                End Try
                CurrentPos = locTag.EndPosition + 1
                locTag = TextParser.GetLocationOfTagByStartText(ScriptTemplate, "", CurrentPos, True)
            End While
        End If
    End Sub

#End Region

#Region "Email Script Creation"

    ''' <summary>
    ''' The base version reports no broken rules; overrides can add checks.
    ''' </summary>
    Protected Overridable Function ValidateScriptRow(row As FENSALIX_Task_QueuedScriptRow) As FENSALIXBrokenRulesList
        Return New FENSALIXBrokenRulesList
    End Function

    ''' <summary>
    ''' With row Nothing, data field tags are not replaced and fall through to the branch in
    ''' ReplaceTagValues that writes them back as literal tag text.
    ''' </summary>
    Protected Overridable Function BuildScript(row As FENSALIXDataRow) As String
        Return ReplaceTagValues(ScriptTemplate, row)
    End Function

    ''' <summary>
    ''' Copies the text between tags unchanged and handles each tag in turn. For example, with
    ''' CurrentPos 0 and a tag spanning positions 4 to 9, it writes characters 0 to 3, handles the
    ''' tag, and resumes at 10.
    ''' </summary>
    Public Overridable Function ReplaceTagValues(Text As String, row As FENSALIXDataRow) As String
        Dim Tag As FENSALIXTagLocation
        Dim CurrentPos As Integer = 0
        ' The builder is given the input length as its starting capacity.
        Dim strBuilder As New System.Text.StringBuilder(Len(Text))

        Dim NewText As String = Text
        ' Null or empty text is returned as it is.
        If Len(Text) > 0 Then
            Tag = TextParser.GetLocationOfTagByStartText(Text, "", CurrentPos, True)
            Using DocTextWriter As New FENSALIXDocumentTextWriter(New IO.StringWriter(strBuilder), TextParser)

                While Tag IsNot Nothing
                    DocTextWriter.Write(Text.Substring(CurrentPos, Tag.StartPosition - CurrentPos))
                    Try
                        ' A bare "<>" is written back unchanged.
                        If Tag.GetTextAtLocation = "<>" Then
                            DocTextWriter.Write(Text.Substring(Tag.StartPosition, Tag.EndPosition - Tag.StartPosition + 1))
                        ElseIf Tag.GetTextAtLocationCleaned = "cmd.removelineifnodata" Then
                            ' This tag writes nothing itself; it only marks the writer, which
                            ' decides what happens to the line.
                            DocTextWriter.FoundRemoveLineIfNoDataTag()
                        ElseIf Tag.IsNormalDataField() AndAlso row IsNot Nothing Then
                            Dim strDataValue As String = GetFieldData_NormalData(row, Tag)
                            DocTextWriter.WriteDataValue(strDataValue)
                        ElseIf Tag.IsSystemValueDataField() Then
                            Dim strDataValue As String = GetSystemValueForTag(Tag)
                            DocTextWriter.WriteDataValue(strDataValue)
                        ElseIf Not Tag.GetTextAtLocationCleaned.StartsWith("cmd.", StringComparison.OrdinalIgnoreCase) Then
                            DocTextWriter.Write(Text.Substring(Tag.StartPosition, Tag.EndPosition - Tag.StartPosition + 1))
                        End If
                    Catch ex As Exception
                        ' Any exception while handling a tag replaces it with an inline "#Invalid
                        ' tag: ...#" marker, and processing goes on with the next tag.
                        DocTextWriter.Write("#Invalid tag: " & Tag.GetTextAtLocationCleaned() + "#")
                    End Try
                    CurrentPos = Tag.EndPosition + 1
                    Tag = TextParser.GetLocationOfTagByStartText(Text, "", CurrentPos, True)
                End While
                ' Writes the text that follows the last tag.
                DocTextWriter.Write(Text.Substring(CurrentPos))

                ' The result is taken from the writer rather than from the builder.
                NewText = DocTextWriter.ToString
            End Using

        End If
        Return NewText
    End Function

    ''' <summary>
    ''' Matches the tag to a system value by ID or by name, ignoring case, and the prefix sets the
    ''' quoting: "systemvalue:" gives Auto, "systemvalue/quotes:" gives True and
    ''' "systemvalue/noquotes:" gives False. Nothing means the tag does not refer to this value, for
    ''' example "SystemValue/NoQuotes:X" against a value named X gives False.
    ''' </summary>
    Private Function ShouldAddQuotesToSystemValue(TagToCompare As String, SystemValue As FENSALIX_Reference_SystemValueRow) As AutoBoolean?
        If Len(TagToCompare) = 0 OrElse SystemValue Is Nothing Then
            Return Nothing
        ElseIf String.Equals(TagToCompare, String.Format("systemvalue:{0}", SystemValue.SystemValueID), StringComparison.OrdinalIgnoreCase) _
        OrElse String.Equals(TagToCompare, String.Format("systemvalue:{0}", SystemValue.SystemValueName), StringComparison.OrdinalIgnoreCase) Then
            Return AutoBoolean.Auto
        ElseIf String.Equals(TagToCompare, String.Format("systemvalue/quotes:{0}", SystemValue.SystemValueID), StringComparison.OrdinalIgnoreCase) _
        OrElse String.Equals(TagToCompare, String.Format("systemvalue/quotes:{0}", SystemValue.SystemValueName), StringComparison.OrdinalIgnoreCase) Then
            Return AutoBoolean.True
        ElseIf String.Equals(TagToCompare, String.Format("systemvalue/noquotes:{0}", SystemValue.SystemValueID), StringComparison.OrdinalIgnoreCase) _
        OrElse String.Equals(TagToCompare, String.Format("systemvalue/noquotes:{0}", SystemValue.SystemValueName), StringComparison.OrdinalIgnoreCase) Then
            Return AutoBoolean.False
        Else
            Return Nothing
        End If
    End Function

    Protected Overridable Function GetSystemValueForTag(Tag As FENSALIXTagLocation) As String
        Dim TagText As String = Tag.GetTextAtLocationCleaned
        ' The format specifier is removed before the comparison, so a tag with a format still
        ' matches its value.
        Dim TagToCompare As String = Tag.GetTagWithoutValueFormatSpecifier
        ' The first matching value wins; if none matches, the tag becomes an empty string.
        For Each SystemValue As FENSALIX_Reference_SystemValueRow In Me.SystemValues
            Dim QuotesAroundValue? As AutoBoolean = ShouldAddQuotesToSystemValue(TagToCompare, SystemValue)

            If QuotesAroundValue.HasValue Then
                Dim value As Object = FENSALIXDocumentLibrary.GetDataValue(SystemValue.CodeDataType, SystemValue.SystemValue)

                Dim AddQuotes As Boolean

                ' Quotes are only ever requested for SQL scripts. Non-string types in SQL always
                ' pass True, and string types follow the tag's override, then AddQuotesByDefault,
                ' and then True; for example, an SQL script with a plain "systemvalue:" tag and no
                ' default gives True.
                If ScriptDefinitionRow.ScriptTypeID.GetValueOrDefault = TaskScriptType.SQL Then
                    If Len(SystemValue.CodeDataType) > 0 _
                    AndAlso SystemValue.CodeDataType.Equals("System.String", StringComparison.OrdinalIgnoreCase) Then
                        If QuotesAroundValue = AutoBoolean.True Then
                            AddQuotes = True
                        ElseIf QuotesAroundValue = AutoBoolean.False Then
                            AddQuotes = False
                        Else
                            If SystemValue.AddQuotesByDefault IsNot Nothing Then
                                AddQuotes = SystemValue.AddQuotesByDefault
                            Else
                                AddQuotes = True
                            End If
                        End If
                    Else
                        AddQuotes = True
                    End If
                Else
                    AddQuotes = False
                End If

                ' The value is formatted as it would be for an equals filter, using the value's
                ' declared data type.
                Dim ValueText As String = SQLWriterADO.SQLLanguageFormatter.FormatFilterValue(FENSALIXFieldLibrary.FENSALIXConvertDataTypeFromString(SystemValue.CodeDataType), value, FilterOperator.OperatorEquals, AddQuotes)

                'Call hook method to allow surrounding characters to be added in (e.g. '<' '>')
                ValueText = TextParser.FixValueFormatting(ValueText)

                Return ValueText
            End If
        Next
        Return ""
    End Function

    Protected Overridable Function GetFieldData_NormalData(row As FENSALIXDataRow, locTag As FENSALIXTagLocation) As String
        ' The name is lowercased before lookup, so the not-found message shows it in lowercase.
        Dim strTagName As String = locTag.GetDataFieldName().ToLower

        Dim FieldDataString As String

        'If a field was found, convert its data value to a string.
        Dim col As DataColumn = FindColumnFromColumnNameAllowDuplicateSpaces(row, strTagName)

        If col IsNot Nothing Then
            ' Binary columns go to image formatting and skip the value formatting below.
            If col.DataType Is GetType(Byte()) Then
                FieldDataString = GetImageData(col, row, locTag)
            Else
                Dim FENSALIXCol As FENSALIXDataColumn = TryCast(col, FENSALIXDataColumn)
                Dim TagText As String = locTag.GetTextAtLocationCleaned

                Dim strValueFormat As String = locTag.GetValueFormatSpecifier
                ' A column that is not a FENSALIXDataColumn gives an empty value.
                If FENSALIXCol IsNot Nothing AndAlso row IsNot Nothing Then
                    ' The tag's format specifier is applied first, and the text is then passed
                    ' through the SQL formatter with the column's source data type, quoted only
                    ' when the script type is SQL.
                    FieldDataString = FENSALIXFieldLibrary.FormatValue(row, FENSALIXCol, strValueFormat)
                    FieldDataString = SQLWriterADO.SQLLanguageFormatter.FormatFilterValue(FENSALIXFieldLibrary.FENSALIXConvertDataTypeFromString(FENSALIXCol.DataSourceColumnInfo.CodeDataType), FieldDataString, FilterOperator.OperatorEquals, Me.ScriptDefinitionRow.ScriptTypeID.GetValueOrDefault = TaskScriptType.SQL)
                Else
                    FieldDataString = ""
                End If

                'Call hook method to allow surrounding characters to be added in (e.g. '<' '>')
                FieldDataString = TextParser.FixValueFormatting(FieldDataString)
            End If
        Else
            ' A missing column gives an inline message rather than an exception.
            FieldDataString = "(Field '" & strTagName & "' not found)"
        End If

        Return FieldDataString
    End Function

    ''' <summary>
    ''' Tries the name as given, then the name after RemoveDuplicateSpaces, and returns Nothing if
    ''' both fail.
    ''' </summary>
    Protected Overridable Function FindColumnFromColumnNameAllowDuplicateSpaces(row As FENSALIXDataRow, strColumnName As String) As DataColumn
        Dim Column As DataColumn
        Column = FENSALIXFieldLibrary.FindColumn(row.Table, strColumnName)

        If Column Is Nothing Then
            'Check whether the tag contains duplicate spaces
            Column = FENSALIXFieldLibrary.FindColumn(row.Table, FENSALIXGeneralRegExLibrary.RemoveDuplicateSpaces(strColumnName))
            If Column Is Nothing Then
                Return Nothing
            End If
        End If

        Return Column
    End Function

    ''' <summary>
    ''' Removes the enclosing brackets and the "data:" plus column name text, ignoring case, and
    ''' splits what remains on commas. For example, "data:Photo,100,200" leaves ",100,200", which
    ''' splits into "", "100" and "200"; exactly three parts pass 100 and 200 on.
    ''' </summary>
    Protected Overridable Function GetImageData(col As DataColumn, row As FENSALIXDataRow, locTag As FENSALIXTagLocation) As String
        Dim TagText As String = locTag.GetTextAtLocationCleaned
        'Screen the tag from any enclosing brackets
        TagText = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(TagText, "<", ">")
        TagText = Strings.Replace(TagText, "data:" & col.ColumnName, "", , , CompareMethod.Text)

        Dim strImageData As String
        strImageData = Nothing
        If Len(TagText) > 0 Then
            ' A part that is not a number throws here; the error is ignored and the 0, 0 fallback
            ' below is used.
            Try
                Dim StringArray() As String = TagText.Split(","c)
                If StringArray.Length = 3 Then
                    Dim intHeight As Integer = CInt(StringArray(1))
                    Dim intWidth As Integer = CInt(StringArray(2))
                    strImageData = GetColumnDataAsString_Image(row, col, intHeight, intWidth)
                End If
            Catch ex As Exception

            End Try
        End If

        ' Len of Nothing is 0, so no size given, a bad size or an empty result all fall back to 0
        ' and 0.
        If Len(strImageData) = 0 Then
            strImageData = GetColumnDataAsString_Image(row, col, 0, 0)
        End If

        Return strImageData
    End Function

    Protected Overridable Function GetColumnDataAsString_Image(row As DataRow,
                                                               col As DataColumn,
                                                               Width As Integer,
                                                               Height As Integer) As String
        ' A database null gives placeholder text instead of image output.
        If row.IsNull(col) Then
            Return "(No image present)"
        Else
            Dim buffer() As Byte = DirectCast(row(col), Byte())
            Return TextParser.FormatImage(buffer, Width, Height)
        End If
    End Function
#End Region

End Class
