Imports System
Imports System.Data.OleDb
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions


''' <summary>
'''   This is an abstract base class used to store OLE-DB connection information.
'''   It has several generated properties that are calculated based off other properties of the object.
'''   It's intended to be inherited by lower-level classes concrete implementations.
''' </summary>
<System.Xml.Serialization.XmlInclude(GetType(CCCOLEDBSQLServerConnectionType)), 
 System.Xml.Serialization.XmlInclude(GetType(CCCOLEDBExcelConnectionType)), 
 System.Xml.Serialization.XmlInclude(GetType(CCCOLEDBCustomConnectionType)), 
 System.Xml.Serialization.XmlInclude(GetType(CCCOLEDBAccessConnectionType))> _
Public MustInherit Class CCCOLEDBBaseConnectionType

  ''' <summary>
  '''   Characters that must be escaped when building a regular expression
  ''' </summary>
  Private Const cCharactersToEscape As String = "\^${}[]().*+?|<>-&"

#Region "Private Member Variables"
  ''' <summary>
  ''' Cache of the regular expression built from m_strDataSourceFileNameMask. Nothing means it has
  ''' not been built yet, and the DataSourceFileNameMask setter resets it to Nothing so the next
  ''' read rebuilds it.
  ''' </summary>
  Private m_strFileNameMask As String = Nothing
  Private m_strDataSourceFileNameMask As String = ""
  Private m_strConnectionString As String = ""
  Private m_strDataSource As String = ""
  Private m_strDatabaseName As String = ""
  Private m_blnUseTrustedConnection As Boolean = False
  Private m_strUsername As String = ""
  Private m_strPassword As String = ""
  Private m_blnFileContainsRowHeader As Boolean = False
#End Region 'Private Member Variables

#Region "Abstract Methods"
  ''' <summary>
  ''' Returned by ToString, so it is also the label used in source descriptions for sources that are
  ''' not files.
  ''' </summary>
  Protected MustOverride ReadOnly Property ConnectionTypeName() As String

  Public MustOverride ReadOnly Property ConnectionTypeKey() As String

#End Region 'Abstract Methods

#Region "Virtual Properties"

  ''' <summary>
  ''' The ...IsApplicable flags gate the property setters. When a flag is False, a value given to
  ''' that setter is dropped and no DataChanged event is raised.
  ''' </summary>
  Public MustOverride ReadOnly Property ConnectionStringDataSourceParameterIsApplicable() As Boolean

  Public MustOverride ReadOnly Property ConnectionStringDatabaseNameParameterIsApplicable() As Boolean

  Public MustOverride ReadOnly Property ConnectionStringUseTrustedConnectionParameterIsApplicable() As Boolean

  Public MustOverride ReadOnly Property ConnectionStringUsernameParameterIsApplicable() As Boolean

  Public MustOverride ReadOnly Property ConnectionStringPasswordParameterIsApplicable() As Boolean

  Public MustOverride ReadOnly Property IsConnectionStringManuallyEditable() As Boolean

  Public MustOverride ReadOnly Property IsDataSourceAFile() As Boolean

  Public MustOverride ReadOnly Property IsFileContainsRowHeaderApplicable() As Boolean

  Public MustOverride ReadOnly Property IsDataSourceRequired() As Boolean

  Public MustOverride ReadOnly Property IsDatabaseNameRequired() As Boolean

#End Region 'Virtual Properties

#Region "Default Methods and Properties"

  Public Overrides Function ToString() As String
    Return ConnectionTypeName
  End Function

  ''' <summary>
  '''   Generates the best source description if a single source is specified
  '''   (i.e. no query per file line type
  ''' </summary>
  ''' <param name="blnSourceIsQuery">
  '''   Boolean flag defining if the SourceIsQuery or not
  ''' </param>
  ''' <param name="strSource">
  '''   The source, whether that is a Table or Query
  ''' </param>
  ''' <returns>
  '''   A fully qualified source description
  ''' </returns>
  Public Overridable Function GetSourceDescriptionForSingleSource(ByVal blnSourceIsQuery As Boolean, ByVal strSource As String) As String
    ' Example: a file source "book.xls" with worksheet "Sheet1$" gives "book.xls [Worksheet:
    ' Sheet1$]". A source that is not a file uses the type name in place of the file name.
    Dim strSrc As String
    Dim strSrcDescription As String = ""

    If blnSourceIsQuery Then
      strSrcDescription = String.Format(" [{0}: {1}]", "Query", strSource)
    Else
      strSrcDescription = String.Format(" [{0}: {1}]", GetCaptionForTableName(), strSource)
    End If

    If IsDataSourceAFile Then
      strSrc = Me.DataSource & strSrcDescription
    Else
      strSrc = Me.ToString() & strSrcDescription
    End If

    Return strSrc
  End Function

  ''' <summary>
  ''' Generates the best source description that it can and returns the string
  ''' </summary>
  ''' <param name="ImportLineFormats">The line formats table that defines the source
  ''' </param>
  ''' <returns>A fully qualified source description</returns>
  Public Overridable Function GetSourceDescription(ByVal ImportLineFormats As FENSALIX_FileImportDefinition_LineFormatDataTable) As String
    Dim strSrc As String

    ' A missing or empty line format table is described with an empty source. A single line uses
    ' that line's method and source. Several lines give only the file or type name, because no one
    ' table applies to all of them.
    If ImportLineFormats IsNot Nothing Then
      If ImportLineFormats.Count = 0 Then
        strSrc = GetSourceDescriptionForSingleSource(False, "")
      ElseIf ImportLineFormats.Count = 1 Then
        ' The method is matched against "Query" ignoring case. Any other value, including Nothing,
        ' is described as a table.
        strSrc = GetSourceDescriptionForSingleSource(String.Equals(ImportLineFormats(0).OLEDBMethod, "Query", System.StringComparison.OrdinalIgnoreCase), ImportLineFormats(0).OLEDBSource)
      Else
        If IsDataSourceAFile Then
          strSrc = Me.DataSource
        Else
          strSrc = Me.ToString()
        End If
      End If
    Else
      strSrc = GetSourceDescriptionForSingleSource(False, "")
    End If

    Return strSrc
  End Function

  Public Overridable Function GetCaptionForTableName() As String
    Return "Table Name"
  End Function

  Public Overridable Function GetDefaultForTableName() As String
    Return Nothing
  End Function

  ''' <summary>
  ''' DefaultDataSourceFileNameMask is overridable and is called from the base constructor. A
  ''' subclass override therefore runs before the subclass constructor body, so it must not depend
  ''' on subclass fields.
  ''' </summary>
  Public Sub New()
    m_strFileNameMask = Nothing
    m_strConnectionString = ""
    m_strDataSourceFileNameMask = DefaultDataSourceFileNameMask
    m_strDataSource = ""
    m_strDatabaseName = ""
    m_blnUseTrustedConnection = False
    m_strUsername = ""
    m_strPassword = ""
    m_blnFileContainsRowHeader = False
  End Sub

  ''' <summary>
  ''' Determines if a character needs to be escaped in a regular expression
  ''' </summary>
  ''' <param name="c">The character to be tested</param>
  ''' <returns>True - Escape the character. False - Do not modify the character</returns>
  Private Function DoesCharacterNeedEscapingForRegex(ByVal c As Char) As Boolean
    Return cCharactersToEscape.IndexOf(c) >= 0
  End Function

  ''' <summary>
  ''' Converts a database mask to a regular expression
  ''' </summary>
  ''' <param name="strMask">
  ''' The mask that should be used for table searching that uses question marks
  ''' and asterisks. These have the same meaning as a Windows file search '?' matches 
  ''' one character. '*' matches any number of any characters including 0.
  ''' </param>
  ''' <returns>The properly escaped and created regular expression</returns>
  Private Function GenerateRegExFromMask(ByVal strMask As String) As String
    Dim strRegEx As String

    ' Len(Nothing) is 0, so a Nothing or empty mask becomes the unanchored ".*", which matches
    ' anything.
    If Len(strMask) = 0 Then
      strRegEx = ".*"
    Else
      Dim sb As New StringBuilder

      ' "^(?i)" anchors the start and makes the rest of the pattern case-insensitive. Example:
      ' "*.xls" becomes "^(?i).*\.xls$".
      sb.Append("^(?i)")

      For i As Integer = 0 To strMask.Length - 1
        If strMask(i) = "*" Then
          sb.Append(".*")
        ElseIf strMask(i) = "?" Then
          ' Matches exactly one character, as '?' does in a Windows file search.
          sb.Append(".{1}")
        Else
          ' Characters not in cCharactersToEscape are copied through literally.
          If DoesCharacterNeedEscapingForRegex(strMask(i)) Then
            sb.Append("\")
          End If
          sb.Append(strMask(i))
        End If
      Next

      sb.Append("$")
      strRegEx = sb.ToString
    End If

    Return strRegEx
  End Function

  ''' <summary>
  '''   Accesses the file name mask for the connection type. This is a regular expression.
  ''' </summary>
  ''' <value>
  ''' This attribute dictates the file mask to use for searching files in Normally a directory.
  ''' </value>
  ''' <remarks>
  '''    This value cannot be set. It is calculated from the data source file name mask.
  ''' </remarks>
  Public Overridable ReadOnly Property FileNameMask() As String
    Get
      ' Built lazily on first read and then cached. The mask is split on ';' with empty entries
      ' dropped, and each part becomes its own anchored pattern, joined with '|'. Example:
      ' "*.xls;*.xlsx" gives "^(?i).*\.xls$|^(?i).*\.xlsx$". Each alternative carries its own
      ' anchors, so no grouping is needed around them.
      If Len(m_strFileNameMask) = 0 Then
        If Len(m_strDataSourceFileNameMask) > 0 Then
          Dim astr() As String = m_strDataSourceFileNameMask.Split(New String() {";"}, StringSplitOptions.RemoveEmptyEntries)

          ' A mask made only of semicolons splits into no entries and falls back to matching every
          ' name.
          If astr Is Nothing OrElse astr.Length <= 0 Then
            'Use an always matching regex
            m_strFileNameMask = "^.*$"
          Else
            Dim sb As New StringBuilder()


            For i As Integer = 0 To astr.Length - 1
              If i > 0 Then
                sb.Append("|")
              End If

              sb.Append(GenerateRegExFromMask(astr(i)))
            Next

            m_strFileNameMask = sb.ToString

          End If
        Else
          'Use an always matching regex
          m_strFileNameMask = "^.*$"
        End If
      End If

      Return m_strFileNameMask
    End Get
  End Property


#End Region 'Default Methods and Properties

#Region "Default Properties"

  ''' <summary>
  ''' Overridable function to generate a connection string. This should be overriden
  ''' </summary>
  ''' <returns></returns>
  Protected Overridable Function GenerateConnectionString() As String
    ' The base returns an empty string, so Validate reports a missing connection string unless a
    ' subclass overrides this or the type is manually editable.
    Return ""
  End Function

  ''' <summary>
  ''' Defaults to the real connection string. Override this to show a different form of it.
  ''' </summary>
  Protected Overridable Function GenerateDisplayConnectionString() As String
    Return GenerateConnectionString()
  End Function

#Region "Common Accessors"

  Public Overridable ReadOnly Property DefaultDataSourceFileNameMask() As String
    Get
      Return "*.*"
    End Get
  End Property

  Public Property DataSourceFileNameMask() As String
    Get
      Return m_strDataSourceFileNameMask
    End Get
    Set(ByVal value As String)
      If value Is Nothing Then
        value = ""
      End If

      ' The mask is stored only for file-based data sources. Clearing m_strFileNameMask forces
      ' FileNameMask to rebuild its regular expression from the new value. For other types the
      ' value is ignored and the cached expression stays as it is.
      If (Me.ConnectionStringDataSourceParameterIsApplicable AndAlso Me.IsDataSourceAFile) Then
        m_strFileNameMask = Nothing
        m_strDataSourceFileNameMask = value
        OnDataChanged(New EventArgs)
      End If
    End Set
  End Property

  Public Property ConnectionString() As String
    Get
      ' Types that are not manually editable regenerate the string from the current properties on
      ' every read, and for them m_strConnectionString is never used.
      If IsConnectionStringManuallyEditable Then
        Return m_strConnectionString
      Else
        Return GenerateConnectionString()
      End If
    End Get
    Set(ByVal value As String)
      If value Is Nothing Then
        value = ""
      End If

      ' On a type that is not manually editable, an assigned connection string is dropped.
      If IsConnectionStringManuallyEditable Then
        m_strConnectionString = value
        OnDataChanged(New EventArgs)
      End If
    End Set
  End Property

  Public ReadOnly Property DisplayConnectionString() As String
    Get
      If IsConnectionStringManuallyEditable Then
        Return ConnectionString
      Else
        Return GenerateDisplayConnectionString()
      End If
    End Get
  End Property

  Public Property DataSource() As String
    Get
      Return m_strDataSource
    End Get
    Set(ByVal value As String)
      If value Is Nothing Then
        value = ""
      End If

      If Me.ConnectionStringDataSourceParameterIsApplicable Then
        m_strDataSource = value
        OnDataChanged(New EventArgs)
      End If
    End Set
  End Property

  Public Overridable ReadOnly Property DataSourceCaption() As String
    Get
      Return "Data Source"
    End Get
  End Property

  Public Property DatabaseName() As String
    Get
      Return m_strDatabaseName
    End Get
    Set(ByVal value As String)
      If value Is Nothing Then
        value = ""
      End If

      If Me.ConnectionStringDatabaseNameParameterIsApplicable Then
        m_strDatabaseName = value
        OnDataChanged(New EventArgs)
      End If
    End Set
  End Property

  Public Property UseTrustedConnection() As Boolean
    Get
      Return m_blnUseTrustedConnection
    End Get
    Set(ByVal value As Boolean)
      If Me.ConnectionStringUseTrustedConnectionParameterIsApplicable Then
        m_blnUseTrustedConnection = value
        OnDataChanged(New EventArgs)
      End If
    End Set
  End Property

  Public Property Username() As String
    Get
      Return m_strUsername
    End Get
    Set(ByVal value As String)
      If value Is Nothing Then
        value = ""
      End If

      If Me.ConnectionStringUsernameParameterIsApplicable Then
        m_strUsername = value
        OnDataChanged(New EventArgs)
      End If
    End Set
  End Property

  Public Property Password() As String
    Get
      Return m_strPassword
    End Get
    Set(ByVal value As String)
      If value Is Nothing Then
        value = ""
      End If

      If Me.ConnectionStringPasswordParameterIsApplicable Then
        m_strPassword = value
        OnDataChanged(New EventArgs)
      End If
    End Set
  End Property

  Public Property FileContainsRowHeader() As Boolean
    Get
      Return m_blnFileContainsRowHeader
    End Get
    Set(ByVal value As Boolean)
      ' The row header flag is kept only when the type has a data source, that source is a file,
      ' and row headers apply.
      If Me.ConnectionStringDataSourceParameterIsApplicable AndAlso Me.IsDataSourceAFile AndAlso Me.IsFileContainsRowHeaderApplicable Then
        m_blnFileContainsRowHeader = value
        OnDataChanged(New EventArgs)
      End If
    End Set
  End Property

#End Region 'Common Accessors

#End Region ' Default Properties

#Region "Validation"

  Public Function Validate(ByVal blnTreatParameterErrorsAsWarnings As Boolean) As FENSALIXBrokenRulesList
    ' The single flag controls how both parameter errors and connection errors are reported.
    Return Validate(blnTreatParameterErrorsAsWarnings, blnTreatParameterErrorsAsWarnings)
  End Function

  Public Function Validate(ByVal blnTreatParameterErrorsAsWarnings As Boolean, ByVal blnTreatConnectionErrorsAsWarnings As Boolean) As FENSALIXBrokenRulesList
    Dim rules As New FENSALIXBrokenRulesList

    If Len(ConnectionString) = 0 Then
      If blnTreatParameterErrorsAsWarnings Then
        rules.Add("No connection string specified", EnforcementLevel.WarningEnforcement)
      Else
        rules.Add("No connection string specified", EnforcementLevel.StrictEnforcement)
      End If
    End If

    If IsDatabaseNameRequired AndAlso Len(DatabaseName) = 0 Then
      If blnTreatParameterErrorsAsWarnings Then
        rules.Add("No database name specified", EnforcementLevel.WarningEnforcement)
      Else
        rules.Add("No database name specified", EnforcementLevel.StrictEnforcement)
      End If
    End If

    If IsDataSourceRequired AndAlso Len(DataSource) = 0 Then
      If blnTreatParameterErrorsAsWarnings Then
        rules.Add("No " & Me.DataSourceCaption & " specified", EnforcementLevel.WarningEnforcement)
      Else
        rules.Add("No " & Me.DataSourceCaption & " specified", EnforcementLevel.StrictEnforcement)
      End If
    End If

    ' The connection test opens a real connection. It runs only when every parameter check passed,
    ' so it is never attempted with required values missing.
    If rules.IsAllValid Then
      Dim connectionstringrules As FENSALIXBrokenRulesList

      connectionstringrules = TestOLEDBConnectionString(blnTreatConnectionErrorsAsWarnings)

      ' A summary entry is added first, followed by the individual exception messages.
      If connectionstringrules IsNot Nothing AndAlso connectionstringrules.IsAllValid = False Then
        If blnTreatConnectionErrorsAsWarnings Then
          rules.Add("The connection was invalid", EnforcementLevel.WarningEnforcement)
        Else
          rules.Add("The connection was invalid", EnforcementLevel.StrictEnforcement)
        End If

        rules.AddRange(connectionstringrules)
      End If
    End If

    Return rules
  End Function

  Private Sub AddExceptionMessageToBrokenRules(ByVal ex As System.Exception, ByVal rules As FENSALIXBrokenRulesList, ByVal blnTreatErrorsAsWarnings As Boolean)
    Dim ex2 As System.Exception = ex

    ' Walks the InnerException chain and adds one rule per level, outermost first.
    Do While Not (ex2 Is Nothing)
      If blnTreatErrorsAsWarnings Then
        rules.Add(ex2.Message, EnforcementLevel.WarningEnforcement)
      Else
        rules.Add(ex2.Message, EnforcementLevel.StrictEnforcement)
      End If

      ex2 = ex2.InnerException()
    Loop
  End Sub

  Private Function TestOLEDBConnectionString(ByVal blnTreatErrorsAsWarnings As Boolean) As FENSALIXBrokenRulesList
    Dim rules As New FENSALIXBrokenRulesList
    Dim con As OleDbConnection = Nothing

    Try
      ' Failures are returned as rules rather than thrown. The only exception is operation
      ' cancellation, which is rethrown after the messages are recorded, so the collected rules
      ' are lost in that case.
      con = New OleDbConnection(ConnectionString)

      con.Open()
      con.Close()
    Catch ex As Exception
      ' The connection may have opened before the failure, so it is closed here if its state is
      ' still Open.
      If con IsNot Nothing AndAlso con.State = ConnectionState.Open Then
        con.Close()
      End If

      AddExceptionMessageToBrokenRules(ex, rules, blnTreatErrorsAsWarnings)

      FENSALIXOperationCanceller.ReThrowIfExceptionIsOperationCancelledException(ex)
    End Try

    Return rules
  End Function

#End Region 'Validationm

#Region "Get Database and Table List"

  Public Overridable Function FormatTableName(ByVal strTableName As String) As String
    'We need to put square brackets around it in case it contains characters that are not allowed in identifiers
    Return FENSALIXStringLibrary.EnsureStringIsEnclosed(strTableName, "[", "]")
  End Function

  ''' <summary>
  '''   Returns the standard select query to load data from a table
  ''' </summary>
  ''' <param name="strTablename">
  '''   The name of the table to get the query for.
  ''' </param>
  ''' <param name="strFilter">
  '''   An optional filter to use in the WHERE clause of the query.
  ''' </param>
  ''' <returns>
  '''   The correct, formatted query
  ''' </returns>
  Public Overridable Function GetStandardQueryToLoadDataFromTable(ByVal strTablename As String, ByVal strFilter As String) As String
    ' Len(Nothing) is 0, so a Nothing or empty filter adds no WHERE clause. The filter is wrapped
    ' in parentheses so any OR inside it stays grouped.
    If Len(strFilter) > 0 Then
      strFilter = " WHERE (" & strFilter & ")"
    End If

    Return String.Format("SELECT * FROM {0}{1}", Me.FormatTableName(strTablename), strFilter)
  End Function

  ''' <summary>
  '''   Returns the query that the CCCOLEDBBaseConnectionType class will use to find the list of
  '''   columns for a given database source.  This can be overridden in the subclasses.
  ''' </summary>
  ''' <param name="strTablename">
  '''   The name of the table / worksheet / file to pull the column information from.
  ''' </param>
  ''' <returns>
  '''   The correct, formatted query
  ''' </returns>
  ''' <remarks>
  '''   Formats table names with the FormatTableName call
  ''' </remarks>
  Public Overridable Function GetQueryToFindDataSourceColumns(ByVal strTablename As String) As String
    ' "0=1" is never true, so the query returns the column layout without reading any rows.
    Return GetStandardQueryToLoadDataFromTable(strTablename, "0=1")
  End Function

  ''' <summary>
  '''   Returns the query that the CCCOLEDBBaseConnectionType class will use to find the data
  '''   for a given database source.  This can be overridden in the subclasses.
  ''' </summary>
  ''' <param name="strTablename">
  '''   The name of the table / worksheet / file to pull the data from.
  ''' </param>
  ''' <returns>
  '''   The correct, formatted query
  ''' </returns>
  ''' <remarks>
  '''   Formats table names with the FormatTableName call
  ''' </remarks>
  Public Overridable Function GetQueryToFindDataSourceData(ByVal strTablename As String) As String
    Return GetStandardQueryToLoadDataFromTable(strTablename, Nothing)
  End Function

  ''' <summary>
  '''   Returns the query that the CCCOLEDBBaseConnectionType class will use to find the number
  '''   of rows in a data source.  This can be overridden in the subclasses.
  ''' </summary>
  ''' <param name="strTablename">
  '''   The name of the table / worksheet / file to get the row count for.
  ''' </param>
  ''' <returns>
  '''   The correct, formatted datarowcountquery
  ''' </returns>
  ''' <remarks>
  '''   Formats table names with the FormatTableName call
  ''' </remarks>
  Public Overridable Function GetQueryToFindDataSourceRowCount(ByVal strTablename As String) As FENSALIXDataRowCountQuery
    ' True marks the query as a real COUNT. The Custom type passes False instead.
    Return New FENSALIXDataRowCountQuery("SELECT Count(*) FROM " & Me.FormatTableName(strTablename), True)
  End Function

  ''' <summary>
  '''   This field tells the program which table types to return for the 
  '''   FindTableList() function
  ''' </summary>
  Protected Overridable ReadOnly Property TableTypesToReturn() As String()
    Get
      ' Only "TABLE" by default, so views and system tables are left out of FindTableList.
      Return New String() {"TABLE"}
    End Get
  End Property

  ''' <summary>
  ''' Makes the Table Types to return comma seperated list
  ''' </summary>
  ''' <returns>The comma separated list of table types to return</returns>
  Private Function GetTableTypesToReturnsAsCSVList() As String
    Dim strTableTypes As String

    ' Each type is quoted for an IN list. Example: {"TABLE", "VIEW"} becomes "'TABLE','VIEW'". A
    ' Nothing or empty array gives Nothing, and FindTableList then applies no type filter.
    If Me.TableTypesToReturn IsNot Nothing AndAlso Me.TableTypesToReturn.Length > 0 Then
      Dim sb As New StringBuilder

      For Each tt As String In Me.TableTypesToReturn
        If sb.Length > 0 Then sb.Append(",")
        sb.Append("'")
        sb.Append(tt)
        sb.Append("'")
      Next
      strTableTypes = sb.ToString
    Else
      strTableTypes = Nothing
    End If

    Return strTableTypes
  End Function

  ''' <summary>
  '''   This function pulls the list of tables from the OLEDB datasource defined by
  '''   the paramter list that it is provided.
  ''' </summary>
  ''' <returns>
  '''   A string array of tables or queries in the data source it can find.
  ''' </returns>
  Public Function FindTableList() As String()
    Dim termporaryconnectionlibrary As CCCOLEDBConnectionLibrary = Nothing
    Dim CurrentConnectionObject As OleDbConnection = Nothing

    Try
      termporaryconnectionlibrary = New CCCOLEDBConnectionLibrary(Me)
      CurrentConnectionObject = termporaryconnectionlibrary.CreateOLEDBConnection()


      ' Nothing restrictions fetch every schema row. Filtering is done afterwards, locally, with
      ' DataTable.Select.
      Dim schematable As DataTable = CurrentConnectionObject.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, Nothing)
      Dim strTableTypes As String = Me.GetTableTypesToReturnsAsCSVList()
      Dim lstTables As New System.Collections.Generic.List(Of String)

      If Len(strTableTypes) > 0 Then
        ' Names matching the '_FENSALIX%' pattern are left out, and the results are sorted by
        ' name.
        For Each row As DataRow In schematable.Select(String.Format("[TABLE_TYPE] IN ({0}) AND [TABLE_NAME] NOT LIKE '_FENSALIX%'", strTableTypes), "TABLE_NAME ASC")
          lstTables.Add(CStr(row("TABLE_NAME")))
        Next
      Else
        ' An empty filter expression selects every row, still sorted by name.
        For Each row As DataRow In schematable.Select("", "TABLE_NAME ASC")
          lstTables.Add(CStr(row("TABLE_NAME")))
        Next
      End If

      Return lstTables.ToArray
    Catch ex As Exception
      ' Any failure other than cancellation is logged and turned into a Nothing result, so callers
      ' must handle Nothing.
      FENSALIXApplicationLoggingLibrary.WriteException(ex, "CCCOLEDBBaseConnectionType.FindTableList()", Nothing)

      FENSALIXOperationCanceller.ReThrowIfExceptionIsOperationCancelledException(ex)

      Return Nothing
    Finally
      ' Errors while closing are swallowed, except cancellation, so a close failure never replaces
      ' the result already returned.
      Try
        If termporaryconnectionlibrary IsNot Nothing Then
          termporaryconnectionlibrary.CloseConnectionIfOpen(CurrentConnectionObject)
        End If
      Catch ex2 As Exception
        FENSALIXOperationCanceller.ReThrowIfExceptionIsOperationCancelledException(ex2)
      End Try
    End Try
  End Function

#End Region 'Get Database and Table List

#Region "Data Changing"

  Public Event DataChanged As EventHandler

  ''' <summary>
  ''' Raised only by setters that actually stored a value, and raised even when the new value equals
  ''' the old one.
  ''' </summary>
  Protected Overridable Sub OnDataChanged(ByVal e As EventArgs)
    RaiseEvent DataChanged(Me, e)
  End Sub

#End Region 'Data Changing

End Class
