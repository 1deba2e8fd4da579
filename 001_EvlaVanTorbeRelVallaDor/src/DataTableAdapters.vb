Imports System.Data.SqlClient
Imports System.Data.SqlDbType
Imports System.Text
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

#Region "CCC_Reference_TextCase"

''' <summary>
''' Adapter for the text-case reference table. After loading, the row with ID 5 gets the caption
''' of the globally configured case appended to its own caption.
''' </summary>
Public Class CCC_Reference_TextCaseDataTableAdapter
  Inherits CCCDataTableAdapter

#Region "  Load "

  Public Overrides Sub Load(data As CCCDataTable, dataView As CCCDataViewDataSet, cmd As DataAccess.FENSALIXDataCommandParameters, StartRowIndex As System.Nullable(Of Integer), MaximumNumberOfRows As System.Nullable(Of Integer))

    ' Load data
    MyBase.Load(data, dataView, cmd, StartRowIndex, MaximumNumberOfRows)

    Dim TextCaseTable As CCC_Reference_TextCaseDataTable = data
    Dim CaseRow As CCC_Reference_TextCaseRow = TextCaseTable.FindByTextCaseID(CByte(5))
    Dim GlobalCaseRow As CCC_Reference_TextCaseRow = TextCaseTable.FindByTextCaseID(CByte(CCCStringLibrary.GlobalCaseSetting))

    ' If either row is missing from what was loaded, no caption changes. When the global setting
    ' is itself 5, the row shows its own caption twice.
    If CaseRow IsNot Nothing AndAlso GlobalCaseRow IsNot Nothing Then
      Dim CaptionText As String = CaseRow.Caption & " (" & GlobalCaseRow.Caption & ")"
      ' Captions "A" and "B" give "A (B)". The result is cut to the caption column's MaxLength.
      CaseRow.Caption = CCCStringLibrary.TruncateText(TextCaseTable.CaptionColumn.MaxLength, CaptionText)
    End If

  End Sub

#End Region

End Class


#End Region

#Region "CCC_RecordAttachment"

''' <summary>
''' Adapter for record attachments. Deleting also removes their stored files, loading can hide
''' confidential rows, and confidential access is kept as per-group "Open" permissions.
''' </summary>
Public Class CCC_RecordAttachmentDataTableAdapter
  Inherits CCCDataTableAdapter

#Region "  Delete"

  ''' <summary>
  ''' File IDs must be read before the base delete, because afterwards the attachment rows that
  ''' hold them are gone.
  ''' </summary>
  Public Overrides Sub Delete(ByVal data As CCCDataTable, ByVal filter As CCCDataViewDataSet, ByVal IncludeChildData As Boolean)

    Dim FileIDs As New List(Of Guid)

    Try
      Dim AttachmentTable As CCC_RecordAttachmentDataTable = CCCObjectFactory.CreateObject(Of CCC_RecordAttachmentDataTable)(Me)
      Dim AttachmentDataView As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(AttachmentTable)

      'get a list of fileids from the delete filter
      AttachmentDataView.ImportDataViewDefinition(filter, True, True, False, False, False, False)

      ' If the attachments were a child of a person then we need to add more colums because the first time
      ' we joined to the dynamically loaded table '#'	
      AttachmentDataView.Columns.AddPKColumns()
      AttachmentDataView.Columns.AddDescriptionColumns()
      ' FileID is forced into the select so each loaded row carries the file to clean up.
      AttachmentDataView.Columns.EnsureColumnIsSelected(False, False, AttachmentTable.FileIDColumn)

      AttachmentTable.TableAdapter.Load(AttachmentTable, AttachmentDataView)

      For Each AttachmentRow As CCC_RecordAttachmentRow In AttachmentTable
        FileIDs.Add(AttachmentRow.FileID.Value)
      Next
    Catch ex As Exception
      ' Any failure while collecting leaves the list empty. The attachments are still deleted,
      ' but no file is touched.
      FileIDs.Clear()
    End Try

    ' don't like this but attachments and libraryfile load/save are broken
    MyBase.Delete(data, filter, IncludeChildData)

    ' dont like this either but need a call to delete the file
    Try

      ' Deleting a CCC_RecordAttachmentRow should delete something in the file table 
      ' Assuming what has been done above has deleted the attachments for this run

      ' reload the file table for items to delete
      Dim FileTable As CCC_FileDataTable = CCCObjectFactory.CreateObject(Of CCC_FileDataTable)(Me)
      Dim FileDataView As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(FileTable)

      FileDataView.Columns.AddPKColumns()
      FileDataView.Columns.AddDescriptionColumns()
      FileDataView.Columns.EnsureColumnsAreSelected(False, False, FileTable.FileStorageTypeColumn, FileTable.AWSBucketColumn)

      ' only get files that are not library files and not referenced
      FileDataView.Filters.SetColumnFilter(FileTable.IsLibraryFileColumn, False)
      ' A collected ID whose file is a library file or is still referenced is not loaded, so
      ' that file survives.
      FileDataView.Filters.SetColumnFilter(FileTable.IsReferencedColumn, False)

      Dim RowCount As Integer = 0
      'Here we will make more than one call to database to load file with Batch size = BatchSize. 
      Dim BatchSize As Integer = 250
      Dim FileIDString As New System.Text.StringBuilder()

      ' IDs are sent in comma-separated lists of at most 250. For example, 600 IDs give loads of
      ' 250 and 250 inside the loop and a last one of 100 after it. An empty list makes no file
      ' query at all.
      For i As Integer = 0 To FileIDs.Count - 1
        'Append comma after each FileID
        If FileIDString.Length > 0 Then
          FileIDString.Append(",")
        End If
        'to get FileID
        FileIDString.Append(FileIDs(i).ToString())
        RowCount += 1
        'If rowcount = BatchSize, make a call to database
        If RowCount = BatchSize Then
          FileDataView.Filters.SetColumnFilter(FileTable.FileIDColumn, FileIDString.ToString(), FilterOperator.OperatorInList)
          FileTable.HasLoadedData = False

          ' Each batch starts from an empty table, so rows from the previous batch are not
          ' deleted or saved again.
          FileTable.Clear()
          FileTable.TableAdapter.Load(FileTable, FileDataView)
          ' delete all the fileids selected
          For Each FileRow As CCC_FileRow In FileTable
            FileRow.Delete()
          Next
          ' save after each BatchSize
          FileTable.TableAdapter.Save(FileTable)

          ' Once saved, AcceptChanges drops the deleted rows from the table, so the next batch's
          ' Save does not carry them.
          FileTable.AcceptChanges()
          RowCount = 0
          FileIDString.Clear()
        End If
      Next
      ' Handles the remainder that did not fill a whole batch. It is skipped when the count was
      ' an exact multiple of 250.
      If RowCount > 0 Then
        FileDataView.Filters.SetColumnFilter(FileTable.FileIDColumn, FileIDString.ToString(), FilterOperator.OperatorInList)
        FileTable.HasLoadedData = False

        FileTable.Clear()
        FileTable.TableAdapter.Load(FileTable, FileDataView)
        '  delete all the fileids selected
        For Each FileRow As CCC_FileRow In FileTable
          FileRow.Delete()
        Next
        'save the remaining records
        FileTable.TableAdapter.Save(FileTable)

        FileTable.AcceptChanges()
        RowCount = 0
        FileIDString.Clear()
      End If
    Catch ex As Exception
      ' A missing-file error is rethrown with a storage-specific message. Every other error is
      ' rethrown unchanged with its stack trace.
      If ex.Message.StartsWith("Unable to find file using FileID", StringComparison.OrdinalIgnoreCase) Then
        Throw New Exception("Unable to find file might be Deleted or has been replaced from Amazon.", ex.InnerException)
      End If
      Throw
    End Try

  End Sub

#End Region

#Region "AllowAttachmentC*"

#Region "  GetObjectActionsForAttachments"

  ''' <summary>
  ''' Retrieve record level object permissions for the specified attachment
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Private Function GetObjectActionsForAttachments(DataRow As CCC_RecordAttachmentRow) As CCC_Permission_ObjectActionDataTable

    ' Loads the attachment's "Open" action with empty data source and screen IDs.
    ' AssignOrUnAssignGroups re-applies the same criteria in memory.
    Dim xObjectAction As CCC_Permission_ObjectActionDataTable = CCCObjectFactory.CreateObject(Of CCC_Permission_ObjectActionDataTable)(Me)
    Dim ObjectActionDataView As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(xObjectAction)

    With ObjectActionDataView
      .Columns.AddAllColumns()
      .Filters.SetColumnFilter(xObjectAction.ObjectNameColumn, DataRow.AttachmentID.ToString())
      .Filters.SetColumnFilter(xObjectAction.ObjectTypeColumn, PermissionObjectType.Attachment.ToString())
      .Filters.SetColumnFilter(xObjectAction.ActionNameColumn, "Open")
      .Filters.SetColumnFilter(xObjectAction.DataSourceIDColumn, Guid.Empty)
      .Filters.SetColumnFilter(xObjectAction.ScreenIDColumn, Guid.Empty)

      xObjectAction.TableAdapter.Load(xObjectAction, ObjectActionDataView)
    End With

    Return xObjectAction

  End Function

#End Region

#Region "  GetGroupObjectActionsForAttachments"

  ''' <summary>
  ''' Retrieve record level group object permissions for the specified Object Actions  selectadled
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Private Function GetGroupObjectActionsForAttachments(ObjectActions As CCC_Permission_ObjectActionDataTable) As CCC_Permission_GroupObjectActionDataTable

    Dim xGroupObjectAction As CCC_Permission_GroupObjectActionDataTable = CCCObjectFactory.CreateObject(Of CCC_Permission_GroupObjectActionDataTable)(Me)

    Dim ObjectActionIDs As New System.Text.StringBuilder

    For Each xObjectAction As CCC_Permission_ObjectActionRow In ObjectActions

      If ObjectActionIDs.Length > 0 Then ObjectActionIDs.Append(",")
      ' Each ID is quoted and the IDs are comma-joined for the IN list.
      ObjectActionIDs.Append("'").Append(xObjectAction.PermissionObjectActionID.Value.ToString).Append("'")

    Next

    ' With no object actions no query is made and an empty table is returned, so callers can
    ' always iterate the result.
    If ObjectActionIDs.Length > 0 Then

      Dim GroupObjectActionDataView As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(xGroupObjectAction)

      With GroupObjectActionDataView
        .Columns.AddAllColumns()

        .Filters.SetColumnFilter(xGroupObjectAction.PermissionObjectActionIDColumn, ObjectActionIDs.ToString, FilterOperator.OperatorInList)

        xGroupObjectAction.TableAdapter.Load(xGroupObjectAction, GroupObjectActionDataView)
      End With

    End If

    Return xGroupObjectAction

  End Function

#End Region

#Region "  AssignOrUnAssignGroups"
  ''' <summary>
  ''' Makes the stored permission rows match the attachment. Confidential with groups gives one
  ''' "Open" action plus one group row per allowed group. Confidential with no groups keeps the
  ''' action but no group rows. Not confidential removes both. Deleted or detached rows are
  ''' rejected.
  ''' </summary>
  Public Sub AssignOrUnAssignGroups(ByVal DataRow As CCC_RecordAttachmentRow, ByVal ParamArray AllowedGroups() As Guid)

    CCCCheck.CheckNotNothing(DataRow, "DataRow")

    CCCCheck.CheckCondition(DataRow.RowState = DataRowState.Added OrElse DataRow.RowState = DataRowState.Modified OrElse DataRow.RowState = DataRowState.Unchanged, "The row state must be Added, Modified or Unchanged (Parameter: DataRow)")

    ' Pre-Load any data required for processing
    Dim ObjectActions As CCC_Permission_ObjectActionDataTable = GetObjectActionsForAttachments(DataRow)
    Dim GroupObjectActions As CCC_Permission_GroupObjectActionDataTable = GetGroupObjectActionsForAttachments(ObjectActions)

    ' '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' All data is loaded and existing values are present
    ' Apply changes
    ' '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

    Dim IsConfidential As Boolean = CBool(DataRow.IsConfidential)

    ' Matches case-insensitively on the same keys the load filtered on. Nothing means no action
    ' exists yet.
    Dim ObjectAction As CCC_Permission_ObjectActionRow = (From r In ObjectActions
                                                          Where String.Equals(r.ObjectName, DataRow.AttachmentID.Value.ToString, StringComparison.OrdinalIgnoreCase) AndAlso
                                                          String.Equals(r.ObjectType, PermissionObjectType.Attachment.ToString, StringComparison.OrdinalIgnoreCase) AndAlso
                                                          String.Equals(r.ActionName, "Open", StringComparison.OrdinalIgnoreCase) AndAlso
                                                          r.DataSourceID.Value = Guid.Empty AndAlso
                                                          r.ScreenID.Value = Guid.Empty).FirstOrDefault

    ' When no action was loaded, GroupObjectActions was never queried and is empty. So in the
    ' non-confidential branch the predicate that reads ObjectAction's ID is never evaluated on
    ' Nothing.
    If IsConfidential Then

#Region "Set Group Access "

      ' there is no object action for this module call so create one 
      If ObjectAction Is Nothing Then
        ObjectAction = ObjectActions.NewRowWithDefaults
        ObjectAction.PermissionObjectActionID = Guid.NewGuid
        ObjectAction.ObjectName = DataRow.AttachmentID.Value.ToString()
        ObjectAction.ObjectType = PermissionObjectType.Attachment.ToString()
        ObjectAction.ActionName = "Open"
        ObjectAction.IsFixed = False
        ObjectAction.IsCAF = False
        ObjectAction.DataSourceID = Guid.Empty
        ObjectAction.ScreenID = Guid.Empty

        ObjectActions.Rows.Add(ObjectAction)

      End If

      If AllowedGroups IsNot Nothing AndAlso AllowedGroups.Length > 0 Then

#Region "Add permission group object action rows for each groups in AllowedGroups if not already there"

        ' The lookup runs over the table including rows added in earlier passes, so a group
        ' listed twice still gets only one row.
        For Each GroupID As Guid In AllowedGroups

          Dim GroupObjectAction As CCC_Permission_GroupObjectActionRow = (From r In GroupObjectActions
                                                                          Where r.PermissionGroupID.Value = GroupID AndAlso
                                                                            r.PermissionObjectActionID.Value = ObjectAction.PermissionObjectActionID.Value
                                                                          Select r).FirstOrDefault

          If GroupObjectAction Is Nothing Then

            ' 'Create a group object action record for each group in AllowedGroups if not already there
            GroupObjectAction = GroupObjectActions.NewRowWithDefaults
            GroupObjectAction.PermissionGroupObjectActionID = Guid.NewGuid
            GroupObjectAction.PermissionObjectActionID = ObjectAction.PermissionObjectActionID.Value
            GroupObjectAction.PermissionGroupID = GroupID
            GroupObjectAction.IsFixed = False

            GroupObjectActions.Rows.Add(GroupObjectAction)

          End If

        Next

#End Region

#Region "    And delete any  group object action recoed which is in current DB but Not in the AllowedGroups array"

        ' Rows just added all belong to allowed groups, so only stored rows for groups no longer
        ' listed are deleted.
        For Each DBCGroupObjectAction As CCC_Permission_GroupObjectActionRow In GroupObjectActions.Where(Function(r) r.PermissionObjectActionID.Value = ObjectAction.PermissionObjectActionID.Value)

          Dim GroupIDAllowed = AllowedGroups.Where(Function(r) r = DBCGroupObjectAction.PermissionGroupID.Value)

          If GroupIDAllowed Is Nothing OrElse GroupIDAllowed.Count = 0 Then DBCGroupObjectAction.Delete()

        Next

#End Region

      Else

        For Each rCurrentCGroupObjectAction As CCC_Permission_GroupObjectActionRow In
         GroupObjectActions.Where(Function(r) r.PermissionObjectActionID.Value = ObjectAction.PermissionObjectActionID.Value)

          rCurrentCGroupObjectAction.Delete()

        Next

      End If

#End Region

    Else

#Region "Clear Group Access "

      ' This will clear access for all groups with access for this module.
      For Each rCurrentGroupModuleAccess As CCC_Permission_GroupObjectActionRow In
        GroupObjectActions.Where(Function(r) r.PermissionObjectActionID.Value = ObjectAction.PermissionObjectActionID.Value)

        rCurrentGroupModuleAccess.Delete()

      Next

      ' 'Delete any object action 
      If ObjectAction IsNot Nothing Then ObjectAction.Delete()

#End Region

    End If

    ' A new group row carries the ID of a new object action, so object actions are saved first.
    ObjectActions.TableAdapter.Save(ObjectActions)
    GroupObjectActions.TableAdapter.Save(GroupObjectActions)

  End Sub

#End Region

#End Region

#Region " Load "

  ''' <summary>
  ''' When OnlyLoadRowsUserHasPermissionsFor is set, confidential rows are removed after loading.
  ''' A row is kept if the user may view all confidential attachments, created the row, or holds
  ''' "Open" on that attachment.
  ''' </summary>
  Public Overrides Sub Load(data As CCCDataTable, dataView As CCCDataViewDataSet, cmd As DataAccess.FENSALIXDataCommandParameters, StartRowIndex As System.Nullable(Of Integer), MaximumNumberOfRows As System.Nullable(Of Integer))

    Dim AttachmentTable As CCC_RecordAttachmentDataTable = data

    If AttachmentTable.OnlyLoadRowsUserHasPermissionsFor Then
      ' The filter below reads IsConfidential, so it must be selected even if the caller did not
      ' ask for it.
      dataView.Columns.EnsureColumnsAreSelected(False, False, AttachmentTable.IsConfidentialColumn)
    End If

    MyBase.Load(data, dataView, cmd, StartRowIndex, MaximumNumberOfRows)

    Dim strUserName As String = data.GetCurrentUserName

    If AttachmentTable.OnlyLoadRowsUserHasPermissionsFor Then

      ' This returns before BeginLoadData, so the table is never left in load mode.
      If CCCPermissionsLibrary.DoesUserHavePermission(strUserName, "AllowViewConfidentialAttachments", "Allow", "Action", True, data.UserProps) Then

        'user can access confidential attachments, no need to do rest of the code
        Return

      End If

      data.BeginLoadData()

      If data.Rows.Count > 0 Then

        ' Select() returns a snapshot array, so rows can be deleted while looping.
        For Each AttachmentRowLoaded As CCC_RecordAttachmentRow In data.Select()

          ' A null IsConfidential counts as not confidential, and the row is kept.
          If AttachmentRowLoaded.IsConfidential.HasValue AndAlso AttachmentRowLoaded.IsConfidential.Value Then

            ' The creator match is by user name, ignoring case.
            If String.Equals(AttachmentRowLoaded.CreatedBy, strUserName, StringComparison.OrdinalIgnoreCase) = False Then

              If CCCPermissionsLibrary.DoesUserHavePermission(strUserName, AttachmentRowLoaded.AttachmentID.Value.ToString, "Open", PermissionObjectType.Attachment, True, data.UserProps) = False Then

                'user has no access to the confidential attachment, so delete it form the current data table
                AttachmentRowLoaded.Delete()

              End If

            End If

          End If

        Next

      End If

      ' AcceptChanges removes the deleted rows from the table instead of leaving them as pending
      ' deletes.
      data.AcceptChanges()
      data.EndLoadData()

    End If

  End Sub

#End Region

#Region "DeleteRelatedSystemData"
  ''' <summary>Attachment files will not be deleted automatically, those need to be handled manually.</summary>
  Public Overrides Sub DeleteRelatedSystemData(ByVal DeletedRows() As DataRow)
    'no need of doing any operation here, no implementation required.

  End Sub
#End Region

End Class

#End Region

#Region " CCC_Report_Column_IndicatorIcon "

''' <summary>
''' Report column indicator icons. DefaultInIcons splits a value range evenly across the icons of
''' an indicator set.
''' </summary>
Public Class CCC_Report_Column_IndicatorIconDataTable
  Inherits baseCCC_Report_Column_IndicatorIconDataTable

  ''' <summary>Default constructor, don't use this, use CCCObjectFactory.CreateObject instead.</summary>
  <Obsolete("Use CCCObjectFactory to create this DataTable")>
  Public Sub New()

  End Sub

  ''' <summary>Allows subclasses to pick which constructor they call without the public default constructor being marked as obsolete.</summary>
  Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)

  End Sub

#Region "SetLinkedColumns"

  ''' <summary>create select command</summary>
  Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
    MyBase.JustBuiltSelectCommandText(CommandText)

  End Sub

#End Region

#Region "  CustomDefaultValues"

  Public Overrides Sub CustomDefaultValues(Row As CCC_Report_Column_IndicatorIconRow)
    MyBase.CustomDefaultValues(Row)

    ' Provide a new unique ID
    Row.ReportColumnIndicatorIconID = Guid.NewGuid

  End Sub

#End Region

#Region "CreateReportIndicatorIconRowForPreview"

  ''' <summary>
  ''' Builds a preview row covering 0 to 100 with the given icon and colour.
  ''' </summary>
  Public Function CreateReportIndicatorIconRowForPreview(ReportIndicatorIconID As Guid, Colour As Integer) As CCC_Report_Column_IndicatorIconRow

    Dim Row As CCC_Report_Column_IndicatorIconRow = NewRowWithDefaults

    Row.MinValue = 0
    Row.MaxValue = 100
    Row.Colour = Colour
    Row.ReportIndicatorIconID = ReportIndicatorIconID

    SetLinkedColumnValuesFromDatabase(Row)

    Return Row

  End Function

#End Region

  ''' <summary>
  ''' Generate the icon set for the specified report column.
  ''' </summary>
  Public Sub DefaultInIcons(ReportID As Guid, ReportColumn As CCC_Report_ColumnRow, IsOnChart As Boolean,
                            ReportIndicatorSetID As Guid, RangeStart As Integer, RangeEnd As Integer)

    ' Replaces this column's icon rows (same report, column and chart flag) with one row per
    ' default icon of the set. Ranges share boundaries: each row's MaxValue is the next row's
    ' MinValue. An empty icon set deletes and adds nothing.
    CCCCheck.CheckNotNothing(ReportColumn, "ReportColumn")

    Dim IndicatorSetDefaultIcons As CCC_Report_IndicatorSetDefaultIconDataTable = CCC_Report_IndicatorSetDefaultIconDataTable.GetDefaultIcons(ReportIndicatorSetID, UserProps)

    If IndicatorSetDefaultIcons.Count > 0 Then

      Dim TotalMoveRange As Integer = RangeEnd - RangeStart
      If TotalMoveRange = 0 Then Throw New CCCBusinessException("Range Start must not be equal to Range End")

      ' Integer division truncates toward zero. For 3 icons, 0 to 100 gives 33 and 100 to 0
      ' gives -33.
      Dim DivisionSize As Integer = TotalMoveRange \ IndicatorSetDefaultIcons.Count

      ' A gap smaller than the icon count gives 0, for example 0 to 2 with 3 icons, which would
      ' produce empty ranges.
      If DivisionSize = 0 Then
        Throw New CCCBusinessException(String.Format("Range Start and Range End are too close to each other for the number of icons in the indicator set, for {0} icons they must have a gap of at least {0}", IndicatorSetDefaultIcons.Count))
      End If

      ' Get the initial Start and End values
      Dim MinValue As Integer
      Dim MaxValue As Integer

      MinValue = RangeStart
      MaxValue = MinValue + DivisionSize

      ' check if the max value is less than min (i.e.) number is supposed to be moving downwards
      ' we need to do this because we add the division size to the start value
      If TotalMoveRange > 0 Then

        MinValue = RangeStart
        MaxValue = MinValue + DivisionSize

      Else

        ' For a falling range, MaxValue starts at RangeStart and the negative step lowers
        ' MinValue. With 3 icons, 100 to 0 starts with 67-100.
        MaxValue = RangeStart
        MinValue = MaxValue + DivisionSize

      End If

      ' Delete any existing data
      For Each DeleteRow As CCC_Report_Column_IndicatorIconRow In From Result In [Select]()
                                                                  Where Result.ReportID.Value = ReportID AndAlso
                                                                        Result.ReportColumnID.Value = ReportColumn.ReportColumnID.Value AndAlso
                                                                        Result.IsOnChart.Value = IsOnChart

        ' The query runs over a snapshot array, so rows can be deleted during the loop.
        DeleteRow.Delete()

      Next

      ' Generate the new icon sets
      For i As Integer = 0 To IndicatorSetDefaultIcons.Count - 1

        ' Avoid rounding or calculation errors on last entry value
        If i = IndicatorSetDefaultIcons.Count - 1 Then

          ' The last range is pinned to RangeEnd to absorb the truncation remainder. With 3
          ' icons, 0 to 100 gives 0-33, 33-66, 66-100, and 100 to 0 gives 67-100, 34-67, 0-34.
          If TotalMoveRange > 0 Then

            MaxValue = RangeEnd

          Else

            MinValue = RangeEnd

          End If

        End If

        Dim IndicatorIconSetID As CCC_Report_IndicatorSetDefaultIconRow = IndicatorSetDefaultIcons(i)

        '' for some reason create new row doesn't work here ???
        Dim NewContRow As CCC_Report_Column_IndicatorIconRow = NewRow()

        ' Set PK relating to this column
        NewContRow.ReportColumnIndicatorIconID = Guid.NewGuid
        NewContRow.ReportID = ReportID
        NewContRow.ReportColumnID = ReportColumn.ReportColumnID.Value
        NewContRow.ReportColumnCaption = ReportColumn.Caption
        NewContRow.IsOnChart = IsOnChart
        NewContRow.ReportIndicatorIconID = IndicatorIconSetID.ReportIndicatorIconID
        NewContRow.Colour = IndicatorIconSetID.Colour
        NewContRow.MinValue = MinValue
        NewContRow.MaxValue = MaxValue

        Rows.Add(NewContRow)
        SetLinkedColumnValuesFromDatabase(NewContRow, True, ColumnsToLoad.ReloadAllColumns)

        If TotalMoveRange > 0 Then

          MinValue = MaxValue
          MaxValue = MinValue + DivisionSize

        Else

          MaxValue = MinValue
          MinValue = MaxValue + DivisionSize

        End If

      Next

    End If

    ' HasLoadedData is set whether or not any rows were generated.
    HasLoadedData = True

  End Sub

#Region "  SetLinkedColumns"

  Public Overrides Sub SetLinkedColumns(Row As CCCDataRow, ColumnsAlreadyLoaded() As CCCDataColumn, LinkedColumnsNeeded() As CCCDataColumn)

  End Sub

#End Region


End Class

#End Region
