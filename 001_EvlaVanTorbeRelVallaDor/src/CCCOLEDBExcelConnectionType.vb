
''' <summary>
'''   This is a OLEDB Excel Connection type (i.e. one that reads / writes Excel files)
''' </summary>
Public Class CCCOLEDBExcelConnectionType
  Inherits CCCOLEDBBaseConnectionType

#Region "Default Properties"

  Public Overrides ReadOnly Property ConnectionTypeKey() As String
    Get
      Return EvlaVan.TorbeRel.VallaDor.ImportSourceType.Excel.ToString()
    End Get
  End Property

  Protected Overrides ReadOnly Property ConnectionTypeName() As String
    Get
      Return "Excel"
    End Get
  End Property

  Public Overrides Function GetCaptionForTableName() As String
    Return "Worksheet"
  End Function

  ''' <summary>
  ''' FindTableList opens a connection to the workbook. When exactly one worksheet is found it
  ''' becomes the default. No worksheets, several worksheets, or a failed lookup (Nothing) all fall
  ''' back to "Sheet1$".
  ''' </summary>
  Public Overrides Function GetDefaultForTableName() As String
    Dim strDefaultName As String
    Dim aTables() As String = FindTableList()

    If aTables IsNot Nothing AndAlso aTables.Length = 1 Then
      strDefaultName = aTables(0)
    Else
      strDefaultName = "Sheet1$"
    End If

    Return strDefaultName
  End Function

  Public Overrides ReadOnly Property ConnectionStringDatabaseNameParameterIsApplicable() As Boolean
    Get
      Return False
    End Get
  End Property

  Public Overrides ReadOnly Property ConnectionStringDataSourceParameterIsApplicable() As Boolean
    Get
      Return True
    End Get
  End Property

  Public Overrides ReadOnly Property ConnectionStringPasswordParameterIsApplicable() As Boolean
    Get
      Return False
    End Get
  End Property

  Public Overrides ReadOnly Property ConnectionStringUsernameParameterIsApplicable() As Boolean
    Get
      Return False
    End Get
  End Property

  Public Overrides ReadOnly Property ConnectionStringUseTrustedConnectionParameterIsApplicable() As Boolean
    Get
      Return False
    End Get
  End Property

  Public Overrides ReadOnly Property IsConnectionStringManuallyEditable() As Boolean
    Get
      Return False
    End Get
  End Property

  Public Overrides ReadOnly Property IsDatabaseNameRequired() As Boolean
    Get
      Return ConnectionStringDatabaseNameParameterIsApplicable
    End Get
  End Property

  Public Overrides ReadOnly Property IsDataSourceAFile() As Boolean
    Get
      Return True
    End Get
  End Property

  Public Overrides ReadOnly Property IsDataSourceRequired() As Boolean
    Get
      Return ConnectionStringDataSourceParameterIsApplicable
    End Get
  End Property

  Public Overrides ReadOnly Property IsFileContainsRowHeaderApplicable() As Boolean
    Get
      Return True
    End Get
  End Property

  Public Overrides ReadOnly Property DefaultDataSourceFileNameMask() As String
    Get
      Return "*.xls;*.xlsx;*.xlsm"
    End Get
  End Property

  Protected Overrides Function GenerateConnectionString() As String
    Dim strConString As String
    ' A blank data source, or a name ending in .xlsx or .xlsm, selects the ACE 12.0 provider.
    ' Everything else, including .xls, uses Jet 4.0. The extension is matched without regard to
    ' letter case.
    Dim allisanexcel2007filetype As Boolean = (Len(Trim(Me.DataSource)) = 0) OrElse (LCase(Me.DataSource) Like "*.xlsx") OrElse (LCase(Me.DataSource) Like "*.xlsm")

    ' HDR follows FileContainsRowHeader. IMEX=1 asks the provider to read columns of mixed types
    ' as text.
    If Me.FileContainsRowHeader Then
      If allisanexcel2007filetype Then
        strConString = "Provider=Microsoft.ACE.OLEDB.12.0;" & "Data Source=" & Me.DataSource & ";" & "Extended Properties=""Excel 12.0 Xml;HDR=Yes;IMEX=1"""
      Else
        strConString = "Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & Me.DataSource & ";" & "Extended Properties=""Excel 8.0;HDR=Yes;IMEX=1"""
      End If
    Else
      If allisanexcel2007filetype Then
        strConString = "Provider=Microsoft.ACE.OLEDB.12.0;" & "Data Source=" & Me.DataSource & ";" & "Extended Properties=""Excel 12.0 Xml;HDR=No;IMEX=1"""
      Else
        strConString = "Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & Me.DataSource & ";" & "Extended Properties=""Excel 8.0;HDR=No;IMEX=1"""
      End If
    End If

    Return strConString
  End Function

  Public Overrides ReadOnly Property DataSourceCaption() As String
    Get
      Return "Filename"
    End Get
  End Property

  ''' <summary>
  ''' Encloses the worksheet name in square brackets and makes sure that
  ''' it ends in a dollar sign inside the brackets.
  ''' </summary>
  ''' <param name="strTableName">The table to modify</param>
  ''' <returns>The formatted table name. Used in the SELECT query</returns>
  Public Overrides Function FormatTableName(ByVal strTableName As String) As String
    'We need to put enclosing characters around it in case it contains characters that are not allowed in identifiers
    'But since it is a worksheet name - check if it is ending in $.  If not, a dollar sign
    'is inserted before the closing character.
    Dim strTablenameToReturn As String

    strTableName = Trim(MyBase.FormatTableName(Trim(strTableName)))

    ' The base call encloses the name, so a dollar sign is inserted before the last character when
    ' it is not already there. Example: "[Sheet1]" becomes "[Sheet1$]", while "[Sheet1$]" is left
    ' unchanged. This assumes the enclosed name ends with a single closing character.
    If Not strTableName.Substring(0, Len(strTableName) - 1).EndsWith("$") Then
      strTablenameToReturn = strTableName.Substring(0, Len(strTableName) - 1) & "$" & strTableName(Len(strTableName) - 1)
    Else
      strTablenameToReturn = strTableName
    End If

    Return strTablenameToReturn
  End Function

#End Region 'Default Properties


End Class
