''' <summary>
''' Holds links between pairs of data sources and offers shared helpers that load link rows through
''' the table adapter and reshape them around one given data source. Both GetDataSourceLinks methods
''' follow the same path. They load raw rows into a scratch table, copy the rows where the given
''' source is parent and then the rows where it is child into a fresh result table, skip any
''' DataSourceLinkID already present, and finally accept changes and set the load flags. The two
''' Append methods each add one placeholder row keyed by a marker ID, at most once.
''' AppendDataSourceExtraLinks copies custom-added links from a data source set into this table
''' through EnsureLinkRowIsCopied.
''' </summary>
Public Class FENSALIX_vDataSourceLinkDataTable
   Inherits baseFENSALIX_vDataSourceLinkDataTable

   ''' <summary>
   ''' Direct construction raises an obsolete warning; every instance built inside this class comes
   ''' from FENSALIXObjectFactory.CreateObject.
   ''' </summary>
   <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
   Public Sub New()
   End Sub
   ''' <summary>
   ''' The Boolean is never read; this overload only supplies a constructor signature that carries
   ''' no Obsolete attribute.
   ''' </summary>
   Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
   End Sub

   ''' <summary>
   ''' Adds nothing of its own, so the built select text is handled exactly as in the base class.
   ''' </summary>
   Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
      MyBase.JustBuiltSelectCommandText(CommandText)

   End Sub

#Region " GetLoadInfoFilter "

   ''' <summary>
   ''' Detects duplicates by primary-key lookup on DataSourceLinkID, so a self-link that matches
   ''' both passes of a loader is added only once. The row's ID must have a value, because
   ''' Nullable.Value throws when it is empty.
   ''' </summary>
   Private Shared Function DoesDataSourceLinkAlreadyExist(ByVal tbl As FENSALIX_vDataSourceLinkDataTable,
                                                          ByVal Row As FENSALIX_vDataSourceLinkRow) As Boolean
      Dim rowExists As Boolean = False
      Dim rowExisting As FENSALIX_vDataSourceLinkRow = tbl.FindByDataSourceLinkID(Row.DataSourceLinkID.Value)
      If (rowExisting IsNot Nothing) Then
         rowExists = True
      End If
      Return rowExists
   End Function

   ''' <summary>
   ''' Returns list of data source links that the specified data source is part of.
   ''' </summary>
   ''' <param name="DataSourceLinkIDs"></param>
   ''' <param name="DataSourceID"></param>
   ''' <param name="GetSelectedLinks">True   - Returns only the records whose ids were specified in DataSourceLinkIDs. (ids are included)
   '''                                False  - Returns only the records whose ids were NOT specified in DataSourceLinkIDs(ids are excluded).</param>
   ''' <returns></returns>
   ''' <remarks>If GetSelectLinks then DataSourceLinkIDs must specify ids for the link list.(Happens when a report is setup by the user)
   ''' If Not GetSelectLinks then DataSourceLinkIDs must specify the ids that should not be included in the list.(Happens when the user is adding a new item to the report)</remarks>
   Public Shared Function GetDataSourceLinks(ByVal DataSourceLinkIDs As String, ByVal DataSourceID As Guid, ByVal GetSelectedLinks As Boolean) As FENSALIX_vDataSourceLinkDataTable

      FENSALIXCheck.CheckNotNothing(DataSourceLinkIDs, "DataSourceLinkIDs")
      FENSALIXCheck.CheckNotNothing(DataSourceID, "DataSourceID")
      ' The scratch table receives the unfiltered-by-source load; the table returned to the caller
      ' is a separate one built below.
      Dim dtTemp As FENSALIX_vDataSourceLinkDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_vDataSourceLinkDataTable)()

      Dim view As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(dtTemp)

      view.Columns.AddAllColumns(True)
      If (GetSelectedLinks) Then
         ' The ID string goes into the filter unchanged, so its format must be whatever
         ' OperatorInList accepts.
         view.Filters.AddRow(LogicAndOr.And, dtTemp.DataSourceLinkIDColumn, FilterOperator.OperatorInList, DataSourceLinkIDs)
      Else
         ' In exclusion mode an empty ID list adds no filter, so every link is loaded and then
         ' narrowed only by DataSourceID below.
         If (Len(DataSourceLinkIDs) > 0) Then
            view.Filters.AddRow(LogicAndOr.And, dtTemp.DataSourceLinkIDColumn, FilterOperator.OperatorNotInList, DataSourceLinkIDs)
         End If
      End If

      dtTemp.TableAdapter.Load(dtTemp, view)

      Dim dtResults As FENSALIX_vDataSourceLinkDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_vDataSourceLinkDataTable)()

      If (dtTemp.Count > 0) Then

         ' The first pass takes links where the given source is the parent. The copy moves the
         ' child side's ID, screens, name and caption into the Parent columns, so each result
         ' row's Parent fields describe the other data source. Key fields are not swapped.
         Dim rows = From r In dtTemp _
                    Where r.ParentDataSourceID.GetValueOrDefault() = DataSourceID
         ' The query is deferred, so Count enumerates it once and the For Each loop enumerates it
         ' again.
         Dim rowCount As Integer = rows.Count
         If (rowCount > 0) Then
            Dim rowTemp As FENSALIX_vDataSourceLinkRow
            For Each r As FENSALIX_vDataSourceLinkRow In rows
               rowTemp = dtResults.NewRow()
               rowTemp.DataSourceLinkID = r.DataSourceLinkID
               rowTemp.ParentDataSourceID = r.ChildDataSourceID
               rowTemp.ParentApplicationScreens = r.ChildApplicationScreens
               rowTemp.ParentDataSourceName = r.ChildDataSourceName
               rowTemp.ParentCaption = r.ChildCaption
               rowTemp.ChildKeyFields = r.ChildKeyFields
               rowTemp.ParentKeyFields = r.ParentKeyFields
               If (DoesDataSourceLinkAlreadyExist(dtResults, rowTemp) = False) Then
                  dtResults.AddRow(rowTemp)
               End If
            Next
         End If

         ' The second pass takes links where the given source is the child and copies the Parent
         ' columns as they are. In both passes, therefore, the Parent columns name the counterpart
         ' data source.
         Dim rows2 = From r In dtTemp _
                     Where r.ChildDataSourceID.GetValueOrDefault() = DataSourceID
         Dim rowCount2 As Integer = rows2.Count
         If (rowCount2 > 0) Then
            For Each rowTemp2 As FENSALIX_vDataSourceLinkRow In rows2
               Dim rowTemp As FENSALIX_vDataSourceLinkRow = dtResults.NewRow()
               rowTemp.DataSourceLinkID = rowTemp2.DataSourceLinkID
               rowTemp.ParentDataSourceID = rowTemp2.ParentDataSourceID
               rowTemp.ParentApplicationScreens = rowTemp2.ParentApplicationScreens
               rowTemp.ParentDataSourceName = rowTemp2.ParentDataSourceName
               rowTemp.ParentCaption = rowTemp2.ParentCaption
               rowTemp.ChildKeyFields = rowTemp2.ChildKeyFields
               rowTemp.ParentKeyFields = rowTemp2.ParentKeyFields

               If (DoesDataSourceLinkAlreadyExist(dtResults, rowTemp) = False) Then
                  dtResults.AddRow(rowTemp)
               End If
            Next
         End If
      End If
      ' Marks every built row Unchanged before the load flags are set on the assembled result.
      dtResults.AcceptChanges()
      dtResults.HasLoadedData = True
      dtResults.AllowReloadData = False

      Return dtResults
   End Function
#End Region

   ''' <summary>
   ''' Works like GetDataSourceLinks, but the adapter properties choose the rows instead of view
   ''' filters. Result rows keep both sides and gain a Description.
   ''' </summary>
   Public Shared Function GetDataSourceLinks_MatchingLinks(ByVal DataSourceID As Guid, ByVal DataSourceIDToMatch As Guid?) As FENSALIX_vDataSourceLinkDataTable
      FENSALIXCheck.CheckNotNothing(DataSourceID, "DataSourceID")
      Dim dtResults As FENSALIX_vDataSourceLinkDataTable
      Dim dtTemp As FENSALIX_vDataSourceLinkDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_vDataSourceLinkDataTable)()
      Dim view As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(dtTemp)
      view.Columns.AddAllColumns(True)

      ' Both adapter properties are assigned before Load so they are in place when the adapter
      ' runs.
      dtTemp.TableAdapter.DataSourceIDToMatch = DataSourceIDToMatch
      dtTemp.TableAdapter.DataSourceID = DataSourceID
      dtTemp.TableAdapter.Load(dtTemp, view)

      dtResults = FENSALIXObjectFactory.CreateObject(Of FENSALIX_vDataSourceLinkDataTable)()

      If (dtTemp.Count > 0) Then

         ' Fetched once and passed to every GetLinkDescription call below, rather than once per
         ' row.
         Dim dtDataSource As FENSALIX_DataSourceDataTable = FENSALIXMetaData.GetDataSourceList()

         ' ToArray materialises the query, so the Length check and the loop do not run it twice.
         Dim rows() As FENSALIX_vDataSourceLinkRow = (From r In dtTemp _
                        Where r.ParentDataSourceID.GetValueOrDefault() = DataSourceID).ToArray()
         Dim rowCount As Integer = rows.Length
         If (rowCount > 0) Then
            Dim rowAdd As FENSALIX_vDataSourceLinkRow

            For Each r As FENSALIX_vDataSourceLinkRow In rows
               rowAdd = dtResults.NewRow()
               rowAdd.DataSourceLinkID = r.DataSourceLinkID
               ' This pass reverses orientation: the other source becomes the Parent and the given
               ' source becomes the Child, while the key fields keep their original columns.
               rowAdd.ParentDataSourceID = r.ChildDataSourceID
               rowAdd.ParentApplicationScreens = r.ChildApplicationScreens
               rowAdd.ParentDataSourceName = r.ChildDataSourceName
               rowAdd.ParentCaption = r.ChildCaption

               rowAdd.ChildDataSourceID = r.ParentDataSourceID
               rowAdd.ChildDataSourceName = r.ParentDataSourceName
               rowAdd.ChildCaption = r.ParentCaption
               rowAdd.ChildKeyFields = r.ChildKeyFields
               rowAdd.ParentKeyFields = r.ParentKeyFields
               ' Receives the link's original parent and child IDs with the first flag False; the
               ' child-side pass passes True for that flag.
               rowAdd.Description = FENSALIXMetaData.GetLinkDescription(r.ParentDataSourceID.GetValueOrDefault(), r.ChildDataSourceID.GetValueOrDefault(), rowAdd.ParentKeyFields, rowAdd.ChildKeyFields, False, True, dtDataSource)
               If (DoesDataSourceLinkAlreadyExist(dtResults, rowAdd) = False) Then
                  dtResults.AddRow(rowAdd)
               End If
            Next
         End If


         Dim rowsChildLinks() As FENSALIX_vDataSourceLinkRow = (From r In dtTemp _
                                                           Where r.ChildDataSourceID.GetValueOrDefault() = DataSourceID).ToArray()
         If (rowsChildLinks.Length > 0) Then
            Dim rowAdd As FENSALIX_vDataSourceLinkRow
            For Each r As FENSALIX_vDataSourceLinkRow In rowsChildLinks
               rowAdd = dtResults.NewRow()
               rowAdd.DataSourceLinkID = r.DataSourceLinkID
               ' In the child-side pass the orientation is kept, so the Parent and Child columns
               ' match the stored link.
               rowAdd.ParentDataSourceID = r.ParentDataSourceID
               rowAdd.ParentApplicationScreens = r.ParentApplicationScreens
               rowAdd.ParentDataSourceName = r.ParentDataSourceName
               rowAdd.ParentCaption = r.ParentCaption

               rowAdd.ChildDataSourceID = r.ChildDataSourceID
               rowAdd.ChildDataSourceName = r.ChildDataSourceName
               rowAdd.ChildCaption = r.ChildCaption
               rowAdd.ChildKeyFields = r.ChildKeyFields
               rowAdd.ParentKeyFields = r.ParentKeyFields
               rowAdd.Description = FENSALIXMetaData.GetLinkDescription(rowAdd.ParentDataSourceID.GetValueOrDefault(), r.ChildDataSourceID.GetValueOrDefault(), rowAdd.ParentKeyFields, rowAdd.ChildKeyFields, True, True, dtDataSource)
               If (DoesDataSourceLinkAlreadyExist(dtResults, rowAdd) = False) Then
                  dtResults.AddRow(rowAdd)
               End If
            Next
         End If
      End If

      ' Guid.Equals against a Guid? that is Nothing yields False, so the placeholder is added only
      ' when both IDs are given and equal. MainDataSource Nothing leaves the description as "N/A -
      ' Same data source used".
      If (DataSourceID.Equals(DataSourceIDToMatch)) Then
         AppendDataSourceLinkForSameDataSource(dtResults, Nothing)
      End If

      ' Unlike GetDataSourceLinks, AllowReloadData is left unchanged here.
      dtResults.AcceptChanges()
      dtResults.HasLoadedData = True

      Return dtResults

   End Function


   ''' <summary>
   ''' Idempotent: a linear scan looks for the uidDEFAULTSYSTEM marker, and at most one row is
   ''' added, with the marker in all three ID columns. When MainDataSource is given, its caption
   ''' replaces the description; for example, the caption "Orders" gives "Orders (Main data
   ''' source)".
   ''' </summary>
   Public Shared Sub AppendDataSourceLinkForSameDataSource(ByVal tblAvailableLinks As FENSALIX_vDataSourceLinkDataTable, ByVal MainDataSource As FENSALIXDataSourceDataSet)
      Dim foundIt As Boolean = False
      For Each r As FENSALIX_vDataSourceLinkRow In tblAvailableLinks.Rows
         If (r.DataSourceLinkID = FENSALIXDataViewDataSet.uidDEFAULTSYSTEM) Then
            foundIt = True
            Exit For
         End If
      Next
      If (foundIt = False) Then

         ' The row is added through Rows.Add and then AcceptChanges commits the whole table,
         ' including any other pending edits.
         Dim rowDefault As FENSALIX_vDataSourceLinkRow = tblAvailableLinks.NewRowWithDefaults()
         rowDefault.Description = "N/A - Same data source used"
         If (MainDataSource IsNot Nothing) Then
            rowDefault.Description = MainDataSource.DataSourceRow.Caption & " (Main data source)"
         End If
         rowDefault.DataSourceLinkID = FENSALIXDataViewDataSet.uidDEFAULTSYSTEM
         rowDefault.ParentDataSourceID = FENSALIXDataViewDataSet.uidDEFAULTSYSTEM
         rowDefault.ChildDataSourceID = FENSALIXDataViewDataSet.uidDEFAULTSYSTEM
         tblAvailableLinks.Rows.Add(rowDefault)
         tblAvailableLinks.AcceptChanges()
      End If
   End Sub
   ''' <summary>
   ''' Same pattern as the default-system placeholder, keyed by uidCUSTOM and with a fixed
   ''' description.
   ''' </summary>
   Public Shared Sub AppendDataSourceLinkForCustom(ByVal tblAvailableLinks As FENSALIX_vDataSourceLinkDataTable, ByVal MainDataSource As FENSALIXDataSourceDataSet)
      Dim foundIt As Boolean = False
      For Each r As FENSALIX_vDataSourceLinkRow In tblAvailableLinks.Rows
         If (r.DataSourceLinkID = FENSALIXDataViewDataSet.uidCUSTOM) Then
            foundIt = True
            Exit For
         End If
      Next
      If (foundIt = False) Then

         Dim rowDefault As FENSALIX_vDataSourceLinkRow = tblAvailableLinks.NewRowWithDefaults()
         rowDefault.Description = "Custom (Link Manually Defined)"
         rowDefault.DataSourceLinkID = FENSALIXDataViewDataSet.uidCUSTOM
         rowDefault.ParentDataSourceID = FENSALIXDataViewDataSet.uidCUSTOM
         rowDefault.ChildDataSourceID = FENSALIXDataViewDataSet.uidCUSTOM
         tblAvailableLinks.Rows.Add(rowDefault)
         tblAvailableLinks.AcceptChanges()
      End If
   End Sub

   ' custom added links need to be appended to this table so when the main data source
   ' is selected they can be chosen.
   Public Overridable Sub AppendDataSourceExtraLinks(ByVal MainDataSource As FENSALIXDataSourceDataSet)
      ' MainDataSource must not be Nothing; every link row flagged IsCustomAddedLink is copied in.
      Dim rowsCustomAddedLinks = From r In MainDataSource.Links.Select() Where r.IsCustomAddedLink

      For Each r As FENSALIX_DataSource_LinkRow In rowsCustomAddedLinks
         EnsureLinkRowIsCopied(r, MainDataSource)
      Next

   End Sub

   ''' <summary>
   ''' Copies a link row from the data source set only when no row here has the same
   ''' DataSourceLinkID. Columns are matched by name through FindColumn, and any column this table
   ''' lacks is skipped.
   ''' </summary>
   Protected Sub EnsureLinkRowIsCopied(rowExistingLink As FENSALIX_DataSource_LinkRow, ByVal MainDataSource As FENSALIXDataSourceDataSet)
      Dim dt As FENSALIX_DataSource_LinkDataTable = rowExistingLink.Table
      Dim rowSelect = From r In Me.Select() _
                                   Where r.DataSourceLinkID.GetValueOrDefault() = rowExistingLink.DataSourceLinkID.GetValueOrDefault()
      Dim r2 As FENSALIX_vDataSourceLinkRow = rowSelect.FirstOrDefault()
      If (r2 Is Nothing) Then

         Dim row As FENSALIX_vDataSourceLinkRow = Me.NewRow()
         ' Iterates the columns returned by GetCCCColumns on the source link table.
         For Each col As FENSALIXDataColumn In dt.GetCCCColumns()
            Dim cTemp As FENSALIXDataColumn = Me.FindColumn(col.ColumnName, True)
            If (cTemp IsNot Nothing) Then
               row(cTemp) = rowExistingLink(col)
            End If
         Next
         ' The description names the side opposite the main data source: the child when the main
         ' source is the parent, otherwise the parent.
         If (row.ParentDataSourceID = MainDataSource.DataSourceRow.DataSourceID) Then
            row.Description = rowExistingLink.ChildDataSource
         Else
            row.Description = rowExistingLink.ParentDataSource
         End If

         ' AcceptChanges is not called here, so the copied row stays Added, unlike the placeholder
         ' rows.
         Me.AddRow(row)
      End If
   End Sub
End Class
