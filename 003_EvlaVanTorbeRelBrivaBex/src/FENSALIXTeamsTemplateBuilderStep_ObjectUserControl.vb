Imports EvlaVan.TorbeRel.VallaDor
Imports Janus.Windows.GridEX
Imports Janus.Windows.UI.Dock


Friend Class FENSALIXTeamsTemplateBuilderStep_ObjectUserControl
    Inherits CCCbaseSystemUserControl


#Region "Class Level Variables"


    Private m_AzureADTeamsDefinition As FENSALIXAzureADDataSourceDataSet
    Private m_AzureADObjectType As AzureADObjectType

    Private m_DataRow As FENSALIX_AzureAD_DataSource_ObjectRow
    Private m_MainDataSourceID As Guid?
    ''' <summary>
    ''' True while this control is setting its own values, during Initialise and UpdateDataRow. The
    ''' change handlers check it so that programmatic edits never re-enter UpdateDataRow.
    ''' </summary>
    Private m_blnIsInitialised As Boolean

    Public Event DataChanged As FENSALIXDataForTeamChangedEventArgs.CCCDataForTeamChangedEventHandler

    Private m_AzureADChannelObjectID As Guid?

    Private m_ViewForDatasourceHasChanged As Boolean = False

#End Region

#Region "New Code"

    Private ReadOnly Property ObjectDataSourceID As Guid?
        Get
            Dim objMultiColComboRowView As FENSALIX_vDataSourceLinkRow

            'Step 1: Get the link row for the selected data source
            If FENSALIXBlankLibrary.IsBlank(cboDataSource.SelectedValue) Then
                Return Nothing
            End If

            ' An empty Guid selection stands for the main data source itself.
            If CType(cboDataSource.SelectedValue, Guid) = Guid.Empty Then
                Return m_MainDataSourceID
            End If

            objMultiColComboRowView = cboDataSource.GetSelectedRow(Of FENSALIX_vDataSourceLinkRow)()
            If objMultiColComboRowView Is Nothing Then
                Return Nothing
            End If

            'Step 2: Return the correct data source ID based on the main data source ID
            If objMultiColComboRowView.ParentDataSourceID = m_MainDataSourceID Then
                Return objMultiColComboRowView.ChildDataSourceID
            ElseIf objMultiColComboRowView.ChildDataSourceID = m_MainDataSourceID Then
                Return objMultiColComboRowView.ParentDataSourceID
            End If

        End Get
    End Property


    ''' <summary>
    ''' Works on the selected text only, so an added field replaces the selection instead of the
    ''' whole template.
    ''' </summary>
    Private Property SelectedObjectNameText As String
        Get
            Return txtObjectNameText.SelectedText
        End Get
        Set(value As String)
            txtObjectNameText.SelectedText = value
        End Set
    End Property

#Region "Form Initialise Code"

    Protected Overrides Sub OnCreateControl()
        MyBase.OnCreateControl()
        If Not IsDesignTime Then

            Call BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(txtObjectNameText)
            Call BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(lblObjectNameText)

            Call BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(lblDataSource)
            Call BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(cboDataSource)

            Call BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(lblField)
            Call BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(cboDataField)
            Call BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(btnAddDataField)
            Call BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(pnlDataSourceFilter)

        End If
    End Sub


    Public Sub Initialise(ByVal AzureADTeamsDefinition As FENSALIXAzureADDataSourceDataSet, ByVal AzureADObjectType As AzureADObjectType)
        ' Objects that do not belong to a channel pass no channel ID.
        Call Initialise(AzureADTeamsDefinition, AzureADObjectType, Nothing)
    End Sub
    Public Sub Initialise(ByRef AzureADTeamsDefinition As FENSALIXAzureADDataSourceDataSet, ByVal AzureADObjectType As AzureADObjectType, ByVal AzureADChannelObjectID As Guid?)
        Dim rows() As FENSALIX_AzureAD_DataSource_ObjectRow

        ' Set before ClearDataField so that clearing the text box does not write into the previous
        ' m_DataRow, which is still Nothing on the first call.
        m_blnIsInitialised = True

        FENSALIXCheck.CheckNotNothing(AzureADTeamsDefinition, "AzureADTeamsDefinition")

        'Step 1: Need to clear the data field
        Call ClearDataField()

        'Step 2: Get the data row for this object.  If it does not exist then create it
        m_AzureADObjectType = AzureADObjectType
        m_AzureADTeamsDefinition = AzureADTeamsDefinition

        m_AzureADChannelObjectID = AzureADChannelObjectID

        ' Only the first matching row is used. Any further matches are ignored.
        rows = m_AzureADTeamsDefinition.AzureAD_DataSourceObjectRow(AzureADObjectType, AzureADChannelObjectID)
        If rows.Length > 0 Then
            txtObjectNameText.Text = rows(0).AzureADObjectNameText
            cboDataSource.SelectedValue = rows(0).DataSourceLinkID
            m_DataRow = rows(0)
        Else
            'Step 3: We need to create a new datarow
            m_DataRow = m_AzureADTeamsDefinition.Objects.NewRow
            m_DataRow.AzureADDataSourceID = m_AzureADTeamsDefinition.AzureADDataSourceID
            m_DataRow.AzureADObjectTypeID = AzureADObjectType
            m_DataRow.AzureADChannelObjectID = AzureADChannelObjectID

            m_DataRow.DataSourceID = Nothing
            m_DataRow.AzureADObjectNameText = Nothing
            ' The flag is still True here, so this does not trigger UpdateDataRow.
            cboDataSource.SelectedValue = Nothing

            ' Added straight away, so the object has a row even if the user changes nothing.
            m_AzureADTeamsDefinition.Objects.AddRow(m_DataRow)
        End If

        Call SetupDataSourceList()
        Call LoadDataField()
        ' Detached while the filter panel is initialised, so the DataViewChanged events it raises
        ' do not set m_ViewForDatasourceHasChanged or raise DataChanged. Removing before adding
        ' also keeps repeated Initialise calls from subscribing twice.
        RemoveHandler pnlDataSourceFilter.DataViewChanged, AddressOf DataViewDataChangedHandler
        Call InitialiseFilterPanel(pnlDataSourceFilter, m_DataRow.DataSourceID)
        AddHandler pnlDataSourceFilter.DataViewChanged, AddressOf DataViewDataChangedHandler

        m_blnIsInitialised = False

    End Sub


    Private Sub InitialiseFilterPanel(pnlFilter As FENSALIXDataSourceFilter, objDataSourceID As Object)
        If objDataSourceID Is Nothing Then
            pnlFilter.Initialise(Nothing, Nothing)
        Else
            'Step 1: Remove the filters for the selected DataViewID
            Call Me.RemoveFilters(objDataSourceID)

            'Step 2: Make sure that there is a data view present for this main data source
            Call m_AzureADTeamsDefinition.EnsureObjectDataViewDataIsPresent(m_DataRow)

            'Step 3: Now initialise the filter pnl based upon this datasource.
            pnlFilter.Initialise(objDataSourceID, m_AzureADTeamsDefinition.ExportObjectViewForDataSource(True, m_DataRow))

        End If
    End Sub

    Private Sub RemoveFilters(objDataSourceID As Object)
        ' During Initialise the existing filters of a loaded row are kept. Only a data source
        ' change made by the user clears them.
        If m_blnIsInitialised Then Return
        If FENSALIXBlankLibrary.IsBlank(objDataSourceID) Then Return

        'Step 1: Get the view for the selected datasource view row
        If m_DataRow.AzureADDataViewID IsNot Nothing Then
            m_AzureADTeamsDefinition.RemoveFilters(CType(m_DataRow.AzureADDataViewID, Guid))
        End If


    End Sub

    ''' <summary>
    ''' Records that the filter view was edited, so ImportViewForDataSource copies it back into the
    ''' definition.
    ''' </summary>
    Public Overridable Sub DataViewDataChangedHandler(sender As Object, e As FENSALIXViewForReportChangedEventArgs)
        m_ViewForDatasourceHasChanged = True

        RaiseEvent DataChanged()
    End Sub


    Private Sub SetupDataSourceList()
        'Step 1:  Get the main data source ID
        If m_AzureADObjectType = AzureADObjectType.Team Then
            ' GetValueOrDefault turns a missing ID into Guid.Empty, which leaves the combo without
            ' a lookup.
            m_MainDataSourceID = m_AzureADTeamsDefinition.AzureAD_DataSourceRow.DataSourceID.GetValueOrDefault
        ElseIf m_AzureADObjectType = AzureADObjectType.Owner OrElse m_AzureADObjectType = AzureADObjectType.Channel Then
            If m_AzureADTeamsDefinition.AzureAD_TeamRow.Length > 0 Then
                m_MainDataSourceID = m_AzureADTeamsDefinition.AzureAD_TeamRow(0).DataSourceID.GetValueOrDefault
            End If
        ElseIf m_AzureADObjectType = AzureADObjectType.Member OrElse m_AzureADObjectType = AzureADObjectType.Tab Then
            If m_AzureADTeamsDefinition.AzureAD_ChannelRow(m_AzureADChannelObjectID).Length > 0 Then
                m_MainDataSourceID = m_AzureADTeamsDefinition.AzureAD_ChannelRow(m_AzureADChannelObjectID)(0).DataSourceID.GetValueOrDefault
            End If
        End If

        ' m_MainDataSourceID stays Nothing when no team or channel row exists. Nothing <>
        ' Guid.Empty is then Nothing, so the Else branch runs. GetDataSourceLinksLookup relies on
        ' this to use .Value.
        If m_MainDataSourceID <> Guid.Empty Then
            cboDataSource.Lookup = GetDataSourceLinksLookup()
        Else
            cboDataSource.Lookup = Nothing
        End If

    End Sub

    Private Function GetDataSourceLinksLookup() As FENSALIXLookup
        Dim objDataSourceLinkDataTable As FENSALIX_vDataSourceLinkDataTable
        Dim dvwPrincipalSelection As FENSALIXDataViewDataSet
        Dim objDataSourceDefinition As FENSALIXDataSourceDataSet
        Dim objDataSourceTable As FENSALIX_DataSourceDataTable

        'Step 1: Set up the Relationships multicolumn DropDown that selects the link between the data sources
        objDataSourceLinkDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_vDataSourceLinkDataTable)(Me)
        dvwPrincipalSelection = FENSALIXDataViewDataSet.CreateDataView(objDataSourceLinkDataTable)
        dvwPrincipalSelection.Columns.AddAllColumns()
        dvwPrincipalSelection.Columns.EnsureColumnsAreSelected(True, False, objDataSourceLinkDataTable.DescriptionColumn)
        dvwPrincipalSelection.SortOrders.SetColumnsSortOrder(SortDirection.Ascending, objDataSourceLinkDataTable.DescriptionColumn)

        'Add filters
        dvwPrincipalSelection.Filters.StartBracketBlock()
        ' Bracketed so the three ORs form one group. It keeps links where the main source is the
        ' parent or the child, plus the row whose link ID is uidDEFAULTSYSTEM.
        dvwPrincipalSelection.Filters.AddRow(LogicAndOr.[And], objDataSourceLinkDataTable.ParentDataSourceIDColumn, FilterOperator.OperatorEquals, m_MainDataSourceID, False)
        dvwPrincipalSelection.Filters.AddRow(LogicAndOr.[Or], objDataSourceLinkDataTable.ChildDataSourceIDColumn, FilterOperator.OperatorEquals, m_MainDataSourceID, False)
        dvwPrincipalSelection.Filters.AddRow(LogicAndOr.[Or], objDataSourceLinkDataTable.DataSourceLinkIDColumn, FilterOperator.OperatorEquals, FENSALIXDataViewDataSet.uidDEFAULTSYSTEM, False)
        dvwPrincipalSelection.Filters.EndBracketBlock()

        objDataSourceLinkDataTable.Load(dvwPrincipalSelection)

        'Step 2: Build the datasource list required to calculate the link descriptions
        objDataSourceTable = FENSALIXMetaData.GetDataSourceList(False, Nothing)

        For Each row As FENSALIX_vDataSourceLinkRow In objDataSourceLinkDataTable.Select
            Dim blnIsChildLink As Boolean
            Dim strDescription As String


            ' When the main source is the parent the link leads to the child, so the child caption
            ' describes it. Otherwise the parent caption does.
            If row.ParentDataSourceID.GetValueOrDefault = m_MainDataSourceID Then
                blnIsChildLink = True
                strDescription = row.ChildDataSourceLinkCaption
            Else
                blnIsChildLink = False
                strDescription = row.ParentDataSourceLinkCaption
            End If

            ' A generated description is used only when the link has no caption.
            If Len(strDescription) = 0 Then
                strDescription = FENSALIXMetaData.GetLinkDescription(row.ParentDataSourceID.GetValueOrDefault, row.ChildDataSourceID.GetValueOrDefault, row.ParentKeyFields, row.ChildKeyFields, blnIsChildLink, True, objDataSourceTable)
            End If

            row.Description = strDescription

        Next row


        'Retrieve the DataSourceDefinition
        objDataSourceDefinition = FENSALIXMetaData.FindDataSource(m_MainDataSourceID.Value)

        'Append the links for the same datasource (Single Parent/Child link)
        FENSALIX_vDataSourceLinkDataTable.AppendDataSourceLinkForSameDataSource(objDataSourceLinkDataTable, objDataSourceDefinition)

        ' Marked as loaded with reloads disallowed, so the table keeps the descriptions set above
        ' and the appended same-source link.
        objDataSourceLinkDataTable.AllowReloadData = False
        objDataSourceLinkDataTable.HasLoadedData = True

        Return New FENSALIXLookup(objDataSourceLinkDataTable, dvwPrincipalSelection, objDataSourceLinkDataTable.DataSourceLinkIDColumn)
    End Function


    Private Sub LoadDataField()
        Dim lstValues As List(Of String)
        Dim uidObjectDataSourceID As Guid?

        'Step 1: Get the objects Data Source.  This is used to get a list of fields for this datasource
        lstValues = New List(Of String)

        uidObjectDataSourceID = ObjectDataSourceID
        ' With no object data source, only the system value tags are offered.
        If Not FENSALIXBlankLibrary.IsBlank(uidObjectDataSourceID) Then
            lstValues.AddRange(FENSALIXMetaData.GetListOfFields(FENSALIXMetaData.GetDataSource(uidObjectDataSourceID.Value), True, True))
        End If


        'Step 2: Now get the system level variables
        For Each row As FENSALIX_Reference_SystemValueRow In FENSALIXMetaData.GetSystemValues(Nothing)
            lstValues.Add(row.GetSystemValueTag)
        Next row

        'Step 3: Now put together the lookup
        cboDataField.Lookup = FENSALIXLookupFactory.GetSimpleLookup("Field", lstValues.ToArray)

    End Sub


    Private Sub cboDataSource_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDataSource.SelectedValueChanged
        If Not m_blnIsInitialised Then
            Dim objPreviousLinkID As Object = m_DataRow.DataSourceLinkID
            Call UpdateDataRow()

            'Step 1: Initialise the filter panel
            If Not Object.Equals(objPreviousLinkID, m_DataRow.DataSourceLinkID) Then
                Call InitialiseFilterPanel(pnlDataSourceFilter, m_DataRow.DataSourceID)
            End If

        End If
    End Sub

#End Region


#End Region

#Region "Add Data Field Group"

    Private Sub btnAddDataField_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddDataField.Click
        Const FIELDTAG As String = "{0}"

        'Step 1: Now add the string
        If cboDataField.SelectedValue IsNot Nothing Then
            ' The "{0}" format leaves the value as it is. Spaces are removed, so "First Name"
            ' becomes "FirstName". It replaces the current selection in the text box.
            SelectedObjectNameText = String.Format(FIELDTAG, cboDataField.SelectedValue.ToString.Replace(" ", ""))
        End If

    End Sub

    Private Sub ClearDataField()
        'Step 1: Clear all the text related fields
        cboDataField.Lookup = Nothing
        cboDataField.SelectedValue = Nothing
        txtObjectNameText.Text = Nothing
    End Sub

    Private Sub txtObjectNameText_ValueChanged(sender As Object, e As EventArgs) Handles txtObjectNameText.TextChanged
        If Not m_blnIsInitialised Then
            Call UpdateDataRow()
        End If

    End Sub

    Private Sub UpdateDataRow()
        Dim blnChangedDataSource As Boolean = False
        Dim blnChangedNameText As Boolean = False

        ' Guards the rest of this method. Reverting cboDataSource after a declined confirmation,
        ' and ClearDataField emptying the text box, would otherwise fire the change handlers and
        ' re-enter here.
        m_blnIsInitialised = True


        ' A comparison involving Nothing yields Nothing, which If treats as False, so the second
        ' clause catches a link being set or cleared. When both are Nothing the branch does not run.
        If (m_DataRow.DataSourceLinkID <> CType(cboDataSource.SelectedValue, Guid?)) OrElse ((cboDataSource.SelectedValue Is Nothing) <> (m_DataRow.DataSourceLinkID Is Nothing)) Then
            'We need to see if we need to confirm datasource link change at this level

            If m_AzureADObjectType = AzureADObjectType.Team Then
                ' Team and Channel changes can invalidate dependent objects and need confirmation.
                ' Other types always accept.
                blnChangedDataSource = GetConformationToChangeDataSource(m_AzureADTeamsDefinition.AzureAD_TeamObjectsRow, AzureADObjectType.Team)
            ElseIf m_AzureADObjectType = AzureADObjectType.Channel Then
                blnChangedDataSource = GetConformationToChangeDataSource(m_AzureADTeamsDefinition.AzureAD_ChannelObjectsRow(m_AzureADChannelObjectID), AzureADObjectType.Channel)
            Else

                'It does not matter if these items are altered so always need to update the DataRow
                blnChangedDataSource = True
            End If
        End If


        ' VB string comparison treats Nothing and "" as equal, so Nothing to empty text is not
        ' counted as a change.
        If m_DataRow.AzureADObjectNameText <> txtObjectNameText.Text Then
            blnChangedNameText = True
            m_DataRow.AzureADObjectNameText = txtObjectNameText.Text
        End If

        If blnChangedDataSource Then
            'Step 1: Now set the data view relationships, field dropdown, and data view 
            'Need to make sure that the field dropdown is re-loaded.  This is important if the data source has changed
            Call ClearDataField()
            ' LoadDataField reads ObjectDataSourceID from the new combo selection, so the field
            ' list matches the new source.
            Call LoadDataField()


            m_DataRow.DataSourceLinkID = cboDataSource.SelectedValue
            ' Derived from the combo selection just stored in DataSourceLinkID.
            m_DataRow.DataSourceID = ObjectDataSourceID
            m_DataRow.DataSourceName = cboDataSource.Text

            'If we get here we can update the text.
            m_DataRow.AzureADObjectNameText = txtObjectNameText.Text


        End If

        If blnChangedDataSource = True OrElse blnChangedNameText = True Then
            RaiseEvent DataChanged()
        End If

        m_blnIsInitialised = False

    End Sub

    Private Sub DataChangedHandler()


    End Sub


    Private Function GetConformationToChangeDataSource(rows() As FENSALIX_AzureAD_DataSource_ObjectRow, AzureADObjectType As AzureADObjectType) As Boolean
        If rows Is Nothing OrElse rows.Count <= 0 Then
            Return True
        ElseIf GetConformationWarningToChangeDataSource(rows, AzureADObjectType) = False Then
            'Step 1: We need to set the cboDataSource back to the original DataSourcelink
            cboDataSource.SelectedValue = m_DataRow.DataSourceLinkID
            Return False
        Else

            'Step 2: Delete the sub rows now
            If AzureADObjectType = AzureADObjectType.Team Then
                m_AzureADTeamsDefinition.DeleteObjectRows(rows)
            ElseIf AzureADObjectType = AzureADObjectType.Channel Then
                For Each row As FENSALIX_AzureAD_DataSource_ObjectRow In rows
                    row.DataSourceID = Nothing
                    row.DataSourceLinkID = Nothing
                    row.AzureADObjectNameText = Nothing
                Next
            End If
            Return True
        End If

    End Function


    Private Function GetConformationWarningToChangeDataSource(rows() As FENSALIX_AzureAD_DataSource_ObjectRow, AzureADObjectType As AzureADObjectType) As Boolean
        Dim blnReturn As Boolean

        'Step 1: Check if there are dependent rows.  If there are no dependent rows then return True
        'Set the return variable
        blnReturn = True

        ' Only rows that already have a DataSourceID count as dependent. If none have one, no
        ' question is asked and the caller still deletes or clears them.
        If rows.Where(Function(o) o.DataSourceID Is Nothing = False).Count > 0 Then
            blnReturn = FENSALIXMessagePresentation.ShowAskQuestion("WARNING: There are dependent objects on this " & AzureADObjectType.ToString() & " Data Source:" & vbNewLine & vbNewLine &
                                                               "Please confirm you really want to change this " & AzureADObjectType.ToString() & " Data Source?",
                                                               "Confirm Change " & AzureADObjectType.ToString() & " Data Source",
                                                               Nothing,
                                                               cboDataSource)
            Return blnReturn
        End If

        Return blnReturn

    End Function

    Public Sub ImportViewForDataSource()

        ' Imports only when the filter panel reported a change and both a data source and a view
        ' exist.
        If m_ViewForDatasourceHasChanged = False OrElse FENSALIXBlankLibrary.IsBlank(m_DataRow.DataSourceID) OrElse FENSALIXBlankLibrary.IsBlank(pnlDataSourceFilter.DataSourceDataView) Then Return

        Call m_AzureADTeamsDefinition.ImportObjectViewForDataSource(pnlDataSourceFilter.DataSourceDataView, True, m_DataRow)

    End Sub

#End Region


End Class
