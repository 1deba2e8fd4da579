''' <summary>
''' Dataset to hold data for DataDocke Scripts
''' </summary>
''' <remarks></remarks>
Public Class FENSALIXScriptDataSet : Inherits FENSALIXDataSet

    ''' <summary>
    ''' Overriden to individually add our Tables to this DataSet
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub InitClass()

        ' Tables are added before the relations below, because the relations reach the columns
        ' through the typed properties, which look each table up by name.
        EnsureTableIsAdded(FENSALIXObjectFactory.CreateObject(Of FENSALIX_Task_ScriptDefinitionDataTable)(Me))
        EnsureTableIsAdded(FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataViewDataTable)(Me))
        EnsureTableIsAdded(FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataView_FilterExpressionDataTable)(Me))
        ' View is the parent of both Script (through FilterDataViewID) and Filters, so one view
        ' row ties a script to its filter rows.
        EnsureRelationIsAdded(Me.View.DataViewIDColumn, Me.Script.FilterDataViewIDColumn, "")
        EnsureRelationIsAdded(Me.View.DataViewIDColumn, Me.Filters.DataViewIDColumn, "")

    End Sub


    ''' <summary>
    ''' Script holds any metadata that is found about the main object we are viewing
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Script() As FENSALIX_Task_ScriptDefinitionDataTable
        Get
            Script = Me.Tables("FENSALIX_Task_ScriptDefinition")
        End Get
    End Property
    ''' <summary>
    ''' The View we are creating
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property View() As FENSALIX_DataViewDataTable
        Get
            View = Me.Tables("FENSALIX_DataView")
        End Get
    End Property

    ''' <summary>
    ''' The Filters that are found on the View  that we are creating
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Filters() As FENSALIX_DataView_FilterExpressionDataTable
        Get
            Filters = Me.Tables("FENSALIX_DataView_FilterExpression")
        End Get
    End Property


    ''' <summary>
    ''' Always load the Script's Filter when we load it
    ''' </summary>
    ''' <param name="ParentRow"></param>
    ''' <remarks></remarks>
    Public Overrides Sub LoadChildDataForRow(ByVal ParentRow As FENSALIXDataRow)

        ' ParentRow is not used; the view data is loaded whatever row is passed in.
        LoadRelatedChildData(View)

    End Sub

    ''' <summary>
    ''' Overriden to make sure we load our Script (aka View) information with the internal copy of the
    ''' Script we're editing
    ''' </summary>
    ''' <param name="OriginalRow"></param>
    ''' <param name="ForceReloadData"></param>
    ''' <param name="v"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function CopyDataForOriginalRow(ByVal OriginalRow As FENSALIXDataRow, ByVal ForceReloadData As Boolean, ByVal v As FENSALIXDataViewDataSet) As FENSALIXDataRow
        ' This is an exact type match, so a subclass of the script row falls through to the base
        ' copy.
        If OriginalRow.GetType Is GetType(FENSALIX_Task_ScriptDefinitionRow) Then
            ' Edits go to a copy, not to the dataset that GetScript returned.
            Dim ds As FENSALIXScriptDataSet = FENSALIXMetaData.GetScript(OriginalRow(Me.Script.ScriptDefinitionIDColumn.ColumnName)).Copy
            FENSALIXDataSetLibrary.MakeDataSetEditable(ds)
            ' A copied script may have no view row; this adds one so that FilterDataViewID points
            ' at a view before any editing.
            ds.EnsureDataViewDataIsPresent()
            ' This is set after the setup steps so that the added view does not count as a user
            ' edit.
            ds.HasUserEditedData = False
            ' The row returned comes from the copy, not OriginalRow, so callers edit the copy.
            Return ds.Script(0)
        End If
        Return MyBase.CopyDataForOriginalRow(OriginalRow, ForceReloadData, v)
    End Function


    ''' <summary>
    ''' Imports the filters for this DataView into a this FENSALIXScriptDataSet
    '''  because usually the object that we apply to is the owner of the DataView and
    '''  is forgien key to our PK.  This way the keys never come in contact and can't accidentally
    '''  overlap each other in the same key set.
    ''' </summary>
    ''' <param name="ViewDefinitionForDataSource">
    ''' We are binding two FENSALIXScriptDataSets together.  The View defined here must be for a Data Source
    ''' AND the IncludesAllColumns flag should be false.
    ''' </param>
    ''' <remarks></remarks>
    Public Sub ImportViewForDataSource(ByVal ViewDefinition As FENSALIXDataViewDataSet, ByVal GenerateNewPKValues As Boolean)

        ' All checks run before anything is removed, so a failed check leaves the current filters
        ' in place.
        FENSALIXCheck.CheckNotNothing(ViewDefinition, "ViewDefinition")
        ViewDefinition.RunChecks()

        ' The view must be for the script's own data source; filters for any other source are
        ' refused.
        FENSALIXCheck.CheckEquals(Me.Script(0).DataSourceID, _
                             ViewDefinition.GetMainDataViewRow.DataSourceID, _
                             "ViewDefinition.DataSourceID")

        ' The old filters under the current FilterDataViewID go first, so the imported rows
        ' replace them instead of adding to them.
        Me.RemoveViewForDatasource()

        ' The existing view row takes the imported ID, so the script and filters keep a parent row.
        If Me.View.Rows.Count > 0 Then
            Me.View(0).DataViewID = ViewDefinition.GetMainDataViewRow.DataViewID
        End If

        Me.Filters.ImportFilterRows(ViewDefinition.Filters.SelectOrdered(ViewDefinition.GetMainDataViewRow), _
                                      False, GenerateNewPKValues)


        ' Only the ID is taken over here; no view row is copied into View, the existing one is re-keyed.
        Me.Script(0).FilterDataViewID = ViewDefinition.GetMainDataViewRow.DataViewID


    End Sub

    ''' <summary>
    ''' This DataSet must be for a Data Source.
    ''' Returns a DataSet so that we can get a SourcePK that the SetupDataSet can look up,
    '''   because usually the object that we apply to is the owner of the DataView and
    '''   is forgien key to our PK.  This way the keys never come in contact and can't accidentally
    '''   overlap each other in the same key set.
    ''' </summary>
    ''' <remarks>
    ''' This Function must match the Requirements of ImportViewForDataSource() so that the export
    ''' and the import are logically compatable
    ''' </remarks>
    Public Function ExportViewForDataSource(ByVal GenerateNewPKValues As Boolean) As FENSALIXDataViewDataSet


        Dim dsDataSource As FENSALIXDataSourceDataSet = Nothing

        ' Returns Nothing when the data source is not found, so callers must handle Nothing.
        dsDataSource = FENSALIXMetaData.FindDataSource(Me.Script(0).DataSourceID, Me.UserProps, Nothing)

        If dsDataSource Is Nothing Then
            Return Nothing
        End If

        Dim dsDataView As FENSALIXDataViewDataSet
        dsDataView = FENSALIXDataViewDataSet.CreateDataView(dsDataSource, Nothing)

        Dim rowDataView As FENSALIX_DataViewRow
        rowDataView = dsDataView.GetMainDataViewRow

        With rowDataView

            If Me.Script(0).FilterDataViewID IsNot Nothing Then
                ' Reuses the script's filter view ID so an export and import keep the same ID;
                ' with none, the ID from CreateDataView stays.
                .DataViewID = Me.Script(0).FilterDataViewID
            End If

            ' Marks the export as filter only, which is what ImportViewForDataSource reads back.
            .IncludesColumns = False
            .IncludesCriteria = False
            .IncludesFilter = True
            .IncludesSortOrder = False
            .IncludesConditionalFormatting = False
            .IsSavedView = False
            .IsFixed = False


            FENSALIX_DataViewDataTable.SetSystemDataViewName(rowDataView, True)


        End With


        ' This must come after the DataViewID is set above, because it selects the script filters
        ' under that ID.
        dsDataView.Filters.ImportFilterRows(Me.Filters.SelectOrdered(dsDataView.GetMainDataViewRow), _
                                            False, GenerateNewPKValues)


        ' AcceptChanges makes the exported rows show as unchanged rather than added.
        dsDataView.AcceptChanges()

        Return dsDataView
    End Function


    ''' <summary>
    ''' Deletes All the child records for we save
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub Save()

        ' Let's delete everything and take no prisoners.  If the DataView ID is changing,
        '...that means that it is fresh data to overwrite all the exiting data
        Me.Script.TableAdapter.DeleteScriptData(Me.Script(0).ScriptDefinitionID, False, Me.Script(0))


        ' Since we have flushed the data anyway, let's load it all everytime this is set
        Me.Script.MarkAllColumnsAsLoaded()


        ' We just deleted them, so mark them as needing to be added all over again.
        FENSALIXDataSetLibrary.MarkRowsAsAdded(Me.View)
        FENSALIXDataSetLibrary.MarkRowsAsAdded(Me.Filters)

        ' The base save runs last, so the rows just marked as added are inserted after the delete.
        MyBase.Save()
    End Sub


    ''' <summary>
    ''' If we don't already have one, create one.  This happens when we copy a dataset
    ''' but don't copy one of our DataViews as well
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub EnsureDataViewDataIsPresent()


        ' Does nothing unless there is a script row with a data source, no view row yet, and the
        ' advanced tasks feature is on.
        If (Me.Script.Count > 0 AndAlso Not Me.Script(0).IsNull(Me.Script.DataSourceIDColumn) _
            AndAlso Me.View.Rows.Count = 0 _
            AndAlso FENSALIXFeatures.IsAdvancedTasksFeatureEnabled _
           ) Then


            ' A fixed script gets a view only in the development environment; a null IsFixed
            ' counts as not fixed.
            If Me.Script(0).IsFixed.GetValueOrDefault = False OrElse FENSALIXEnvironmentLibrary.IsDevelopmentEnvironment Then
                Dim rowDV As FENSALIX_DataViewRow

                rowDV = Me.View.NewRow

                rowDV.DataSourceID = Me.Script(0).DataSourceID
                ' A new Guid means the view never shares a key with the dataset it was copied
                ' from.
                rowDV.DataViewID = Guid.NewGuid
                rowDV.IsFixed = False
                rowDV.IsSavedView = False

                FENSALIX_DataViewDataTable.SetSystemDataViewName(rowDV, True)

                Me.View.AddRow(rowDV)

                ' Set after AddRow so the parent view row is already in View.
                Me.Script(0).FilterDataViewID = rowDV.DataViewID

            End If

        End If
    End Sub

    ''' <summary>
    ''' Removes the View that we are going to define where we are importing
    ''' into the Script. We will be filling it in the FENSALIXScriptDataSet.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub RemoveViewForDatasource()

        Dim guidDVID As Guid
        ' Expects a script row; with no FilterDataViewID nothing is removed. Only Filters rows are
        ' removed, and the View row stays.
        If Not Me.Script(0).FilterDataViewID.HasValue Then
            Return
        End If
        guidDVID = Me.Script(0).FilterDataViewID.Value

        Me.Filters.RemoveRows(Me.Filters.SelectOrdered(guidDVID))

    End Sub


    ''' <summary>
    ''' The DataSource that we have defined in this DataSet
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property DataSourceDefinition() As FENSALIXDataSourceDataSet
        Get
            DataSourceDefinition = GetDataSourceDefinition()
        End Get
    End Property

    Dim m_dsDefinition As FENSALIXDataSourceDataSet
    Private m_objDefinitionSourceID As Object

    ''' <summary>
    ''' The DataSource that we have defined in this DataSet
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetDataSourceDefinition() As FENSALIXDataSourceDataSet

        ' Throws when there is no script row.
        FENSALIXCheck.CheckCondition((Script.Count > 0), "Must have 1 main row in a Script dataset")

        If (Script(0).DataSourceID.HasValue) Then

            ' Once loaded, the definition is reused while DataSourceID keeps the same value; a null
            ' DataSourceID clears it.
            If m_dsDefinition Is Nothing OrElse Not Object.Equals(m_objDefinitionSourceID, Script(0).DataSourceID.Value) Then
                m_dsDefinition = FENSALIXMetaData.GetDataSource(Script(0).DataSourceID.Value, Me.UserProps, Nothing)
                m_objDefinitionSourceID = Script(0).DataSourceID.Value
            End If
        Else
            m_dsDefinition = Nothing
        End If

        Return m_dsDefinition

    End Function

    ''' <summary>
    ''' Overrides the basic Copy method so that the return is typed correctly
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shadows Function Copy() As FENSALIXScriptDataSet
        ' This is Shadows, not Overrides, so a call through a FENSALIXDataSet reference gets the
        ' base Copy.
        Return MyBase.Copy()
    End Function

    ''' <summary>
    ''' Builds a user view for the script's data source, with the script's saved filters imported
    ''' when it has any. Returns Nothing when there is no data source.
    ''' </summary>
    Public Function CreateDefaultUserViewForScriptDataSource() As FENSALIXDataViewDataSet

        Dim dsDataSource As FENSALIXDataSourceDataSet = Me.GetDataSourceDefinition
        If dsDataSource IsNot Nothing Then

            Dim dsDataView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView( _
                                            dsDataSource, Nothing)


            ' A blank FilterDataViewID leaves the default view from CreateDataView with nothing
            ' imported.
            If Not FENSALIXBlankLibrary.IsBlank(Me.Script(0).FilterDataViewID) Then

                Dim dsView As FENSALIXDataViewDataSet = FENSALIXObjectFactory.CreateObject(Of FENSALIXDataViewDataSet)()
                dsView.Load(Me.Script(0).FilterDataViewID)

                dsDataView.ImportDataViewDefinition(dsView, _
                               True, False, False, _
                               False, False, True)

            End If


            Dim strWhere As String = New DataAccess.CCCSQLLanguageFormatterADONET().GetGUIDValueFormat(Script(0).FilterDataViewID)
            strWhere = String.Format("{0}={1}", dsDataView.View.DataViewIDColumn.ColumnName, strWhere)

            ' These flags are set after the import, so the result shows filter and criteria only,
            ' whatever the loaded view had.
            With dsDataView.GetMainDataViewRow
                .IncludesColumns = False
                .IncludesFilter = True
                .IncludesCriteria = True
                .IncludesSortOrder = False
                .IncludesConditionalFormatting = False
            End With

            Return dsDataView
        Else
            Return Nothing
        End If


    End Function


End Class
