''' <summary>
''' Links needed by a data view for one data source. Each link is held once, and GetLinksInOrder
''' sorts them so every join refers only to aliases joined before it.
''' </summary>
Public Class CCCSQLLanguageWriter_UniqueLinkList
  Inherits List(Of CCCSQLLanguageWriter_UniqueLink)


  Private m_DataSource As FENSALIXDataSourceDataSet


  Public Sub New(ByVal DataSource As FENSALIXDataSourceDataSet)

    MyBase.New()

    ' The data source must be set and must pass its own checks before any links are built from
    ' its columns.
    FENSALIXCheck.CheckNotNothing(DataSource, "DataSource")
    DataSource.RunChecks()

    Me.m_DataSource = DataSource
  End Sub

  Private ReadOnly Property DataSourceName() As String
    Get
      Return Me.m_DataSource.DataSourceRow.DataSourceName
    End Get
  End Property

  Public Sub Initialise(ByVal DataViewDefinition As FENSALIXDataViewDataSet, ByVal UseOfflineData As Boolean, ByVal SQLLanguageFormatter As EvlaVan.TorbeRel.VallaDor.DataAccess.CCCSQLLanguageFormatter)
    Dim objColumn As FENSALIX_DataView_ColumnRow

    For Each objColumn In DataViewDefinition.Columns
      ' A column needs a join unless offline data is in use and the formatter says the column
      ' should be available offline.
      If Not UseOfflineData OrElse Not SQLLanguageFormatter.ShouldColumnBeAvailableOffline(objColumn.AvailableColumn, Me.m_DataSource) Then
        Me.EnsureLinkIsAdded(objColumn.DataViewColumnName, DataViewDefinition)
      End If
    Next
  End Sub

  Public Sub EnsureLinkIsAdded(ByVal ColumnName As String, ByVal DataViewDefinition As FENSALIXDataViewDataSet)
    Dim objSourceColumn As FENSALIX_DataSource_ColumnRow
    Dim objSourceTableColumn As FENSALIX_DataSource_ColumnRow
    Dim strSourceColumnName As String
    Dim objUniqueLink As CCCSQLLanguageWriter_UniqueLink


    objSourceColumn = Me.m_DataSource.Columns.FindByDataSourceColumnName(ColumnName)

    If Not objSourceColumn Is Nothing AndAlso objSourceColumn.ColumnType = ColumnType.LinkedColumn Then
      ' A null HasLocalCopyOfValue counts as no local copy, so the join is kept.
      If Not objSourceColumn.HasLocalCopyOfValue.GetValueOrDefault() OrElse Not DataViewDefinition.UseLocalCopiesOfValues Then
        'if we have a local copy and we are using a local copy of the marix then we dont need to 
        ' add this join

        Call FENSALIXCheck.CheckCondition(Len(objSourceColumn.LinkKeyColumnFromThisDataSource) > 0, "If Column type is specified as 'Linked Column' then LinkKeyColumnFromThisDataSource must be specified ({0})", objSourceColumn.Caption)

        strSourceColumnName = objSourceColumn.LinkKeyColumnFromThisDataSource.Split(","c)(0)

        ' Only the first key of a comma-separated LinkKeyColumnFromThisDataSource is looked up,
        ' e.g. "CustId,SiteId" gives "CustId".
        objSourceTableColumn = Me.m_DataSource.Columns.FindByDataSourceColumnName(strSourceColumnName)

        If Not objSourceTableColumn Is Nothing AndAlso objSourceColumn.ColumnType = ColumnType.LinkedColumn Then
          ' we need the link in the DB to work out the join to the current table
          ' we actually expect ColumnType to have been recursively resolved, by the application,
          ' ie. if A links with B, and B links with C then A links with C.  
          ' However, we recognise that this recursive resolution mightn't be reliable
          ' and therefore we handle the recursive resolution in the resulting tables hereby accepting
          ' additional code complexity, however, we trust the recursive resolution fromt eh application
          ' as being complete, ie. if A links with B, and B links with C then A links with C

          Call FENSALIXCheck.CheckCondition(Len(strSourceColumnName) > 0, "If Column type is specified as 'Linked Column' then LinkKeyColumnFromThisDataSource must be specified ({0})", objSourceColumn.Caption)

          ' we need the link in the DB to work out the join to the current table
          objUniqueLink = New CCCSQLLanguageWriter_UniqueLink(objSourceTableColumn, objSourceColumn, Me.m_DataSource.DataSourceRow.DataSourceName)

          ' A link the list already holds is not aliased, added or followed again.
          If Not Me.Contains(objUniqueLink) Then
            ' The alias is chosen before Add, so the search only compares it with links already
            ' in the list.
            Call Me.SetUniqueLinkedTableAlias(objUniqueLink)
            Me.Add(objUniqueLink)

            ' This follows the key column back, so a link whose key is itself a linked column
            ' brings in the link it depends on. For example, if A links through B, B's link is
            ' added too.
            Call Me.EnsureLinkIsAdded(objUniqueLink.LinkKeyColumnFromThisDataSource, DataViewDefinition)
          End If
        End If
      End If
    End If

  End Sub

  ''' <summary>
  ''' An alias that is already set is kept. Otherwise it is the key column plus "_link" and the
  ''' first free number, compared case-insensitively. For example, "CustId_link1" is taken, so
  ''' "CustId_link2" is used.
  ''' </summary>
  Private Sub SetUniqueLinkedTableAlias(ByVal link As CCCSQLLanguageWriter_UniqueLink)
    Dim strAliasPrefix As String
    Dim intCount As Integer
    Dim strAliasName As String

    If Len(link.LinkedTableAlias) = 0 Then
      strAliasPrefix = link.LinkKeyColumnFromThisDataSource & "_link"
      intCount = 1
      strAliasName = strAliasPrefix & intCount
      Do While Me.FirstOrDefault(Function(l) String.Equals(l.LinkedTableAlias, strAliasName, StringComparison.OrdinalIgnoreCase)) IsNot Nothing
        intCount = intCount + 1
        strAliasName = strAliasPrefix & intCount
      Loop

      link.LinkedTableAlias = strAliasName
    End If
  End Sub

  ''' <summary>
  ''' The first pass needs both the key and the table name to match. The second pass ignores the
  ''' table name and looks for the key inside composite, comma-separated keys. Returns Nothing if
  ''' neither pass matches.
  ''' </summary>
  Public Function FindLinkedTable(ByVal KeyColumnFromThisDataSource As String, ByVal LinkedTableName As String) As CCCSQLLanguageWriter_UniqueLink
    For Each objUniqueLink As CCCSQLLanguageWriter_UniqueLink In Me
      If String.Equals(objUniqueLink.LinkedDataSourceColumn.LinkKeyColumnFromThisDataSource, KeyColumnFromThisDataSource, StringComparison.OrdinalIgnoreCase) AndAlso String.Equals(objUniqueLink.LinkedTableName, LinkedTableName, StringComparison.OrdinalIgnoreCase) Then
        Return objUniqueLink
      End If
    Next

    For Each objUniqueLink As CCCSQLLanguageWriter_UniqueLink In Me
      If objUniqueLink.LinkedDataSourceColumn.LinkKeyColumnFromThisDataSource.Contains(",") Then
        If FENSALIXStringLibrary.EnsureStringIsEnclosed(objUniqueLink.LinkedDataSourceColumn.LinkKeyColumnFromThisDataSource, ",").IndexOf(FENSALIXStringLibrary.EnsureStringIsEnclosed(KeyColumnFromThisDataSource, ",")) >= 0 Then
          Return objUniqueLink
        End If
      End If
    Next

    Return Nothing
  End Function

  ''' <summary>
  ''' Returns the first link whose alias matches case-insensitively, or Nothing.
  ''' </summary>
  Public Function FindLinkedTableByTableAlias(ByVal LinkedTableAliasName As String) As CCCSQLLanguageWriter_UniqueLink
    For Each objUniqueLink As CCCSQLLanguageWriter_UniqueLink In Me
      If String.Compare(objUniqueLink.LinkedTableAlias, LinkedTableAliasName, StringComparison.OrdinalIgnoreCase) = 0 Then
        Return objUniqueLink
      End If
    Next

    Return Nothing
  End Function

  ''' <summary>
  ''' When links are performed in a jumbled order then we have a problem reosolviing them all
  ''' together, for example, the we may link table A with B, and table C with B, however, Table C may be processed first, and therefore we may loose the original mapping of Table A to Column C
  ''' therefore we need to perform the following checks:
  ''' for each entry in this collction that references the current datasource then that entry is first in the list
  ''' for each entru that has already been added at point for entries that link to ENTRIES that link to the current table
  ''' </summary>
  ''' <remarks></remarks>
  Public Function GetLinksInOrder() As CCCSQLLanguageWriter_UniqueLink()
    Dim objInOrderList As CCCSQLLanguageWriter_UniqueLinkList
    Dim blnNewAddition As Boolean
    Dim strOutstandingLinks As System.Text.StringBuilder

    ' With zero or one link there is nothing to order, and no resolution check is made.
    If Me.Count > 1 Then
      objInOrderList = New CCCSQLLanguageWriter_UniqueLinkList(Me.m_DataSource)

      ' first add all links thatr reference the current datasource
      For Each objLink As CCCSQLLanguageWriter_UniqueLink In Me
        ' Links whose local alias is the data source name join directly onto the main table, so
        ' they come first.
        If String.Compare(objLink.LocalTableAlias, Me.DataSourceName, StringComparison.OrdinalIgnoreCase) = 0 Then
          objInOrderList.Add(objLink)
        End If
      Next

      'now cycle through the rest of the list and add links that reference values which have already been added
      Do
        ' Passes repeat until one adds nothing. A link is placed once its local alias is the
        ' alias of a link already placed. For example, if C (from B's alias) comes before B,
        ' pass 1 places B and pass 2 places C.
        blnNewAddition = False
        For Each objLink As CCCSQLLanguageWriter_UniqueLink In Me
          If Not objInOrderList.FindLinkedTableByTableAlias(objLink.LocalTableAlias) Is Nothing Then
            If Not objInOrderList.Contains(objLink) Then
              objInOrderList.Add(objLink)
              blnNewAddition = True
            End If
          End If
        Next
      Loop Until Not blnNewAddition

      ' Leftover links have a local alias that no placed link provides, either through a cycle
      ' or because they point at nothing. The SQL joins cannot be ordered then.
      If objInOrderList.Count <> Me.Count Then
        ' we have some sort of lock in the structure of the joins so report the links that could not be resolved
        strOutstandingLinks = New System.Text.StringBuilder
        ' Formatting a link could itself fail. Catching that here makes sure the technical
        ' exception below is still thrown.
        Try
          For Each objLink As CCCSQLLanguageWriter_UniqueLink In Me
            If Not objInOrderList.Contains(objLink) Then
              If strOutstandingLinks.Length > 0 Then strOutstandingLinks.AppendLine(", ")
              strOutstandingLinks.AppendFormat("Link: {0}.{1} = {2}.{3} (Column: {4})", objLink.LocalTableName, objLink.LocalDataSourceColumn.DataSourceColumnName, objLink.LinkedTableName, objLink.LinkedDataSourceColumn.LinkKeyColumnInLinkedTable, objLink.LinkedDataSourceColumn.DataSourceColumnName)
            End If
          Next
        Catch ex As Exception
          ' to prevent the following exception terminting in the error handling mechanism
          strOutstandingLinks.Append("<Error displaying links>")
        End Try
        Throw New FENSALIXTechnicalException("Not able to correctly calculate Join syntax for SQL query, please check the Linked Column definitions for the '" & Me.DataSourceName & "' data source. The following " & CStr(Me.Count - objInOrderList.Count) & " links appear not to link to anything else and therefore could not be resolved: " & vbCrLf & strOutstandingLinks.ToString())
      End If

      Return objInOrderList.ToArray()
    Else
      Return Me.ToArray()
    End If

  End Function

End Class
