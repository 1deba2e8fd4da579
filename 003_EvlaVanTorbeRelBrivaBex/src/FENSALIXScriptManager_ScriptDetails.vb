' Edits a single task script definition row in a details form. The user can write a stand-alone
' script or a template bound to a data source, and can insert data source fields or system value
' tags into the script text at the cursor. InitialiseFormForDataRowCore works out the read-only
' state, prepares the filter panel for the row's data source, picks the matching option and fills
' the field list. It does this with IsInitialising set, so the option handler, SetupMethodControls
' and RemoveFilters skip the user-edit side effects. Later control events re-run the same setup
' steps, and when changes are stored the filter panel's data view is written back to the data set
' for templates.
Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' The base form is typed to the script definition row and its data set, and supplies DataRow,
''' DataSet, FormDataMode and HasUserEditedData.
''' </summary>
Public Class FENSALIXScriptManager_ScriptDetails
    Inherits CCCbaseDetailsForm(Of FENSALIX_Task_ScriptDefinitionRow, FENSALIXScriptDataSet)

    '================================================================================================================================================================
    '================================================================================================================================================================
    '============    CLASS LEVEL OBJECTS
    '================================================================================================================================================================
    '================================================================================================================================================================

#Region "Class Level Objects"

    ' ''System Values
    Private IsInitialising As Boolean

#End Region

    '================================================================================================================================================================
    '================================================================================================================================================================




    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        btnTaskInfo.Image = BrivaBexResourcesLibrary.InfoSmall
    End Sub

    ''' <summary>
    ''' Returns the row's DataSourceID, or Nothing when it is blank, so callers can test HasValue
    ''' instead of checking for blanks again.
    ''' </summary>
    Private ReadOnly Property ScriptDataSourceID As Nullable(Of Guid)
        Get
            If Not FENSALIXBlankLibrary.IsBlank(DataRow.DataSourceID) Then
                Return DataRow.DataSourceID
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Looks up the data source definition through the metadata library only when an ID exists;
    ''' Nothing means LoadDataField offers no data source fields.
    ''' </summary>
    Private ReadOnly Property ScriptDataSourceDefinition As FENSALIXDataSourceDataSet
        Get
            If FENSALIXBlankLibrary.IsBlank(ScriptDataSourceID) Then
                Return Nothing
            Else
                Return FENSALIXMetaData.GetDataSource(ScriptDataSourceID.Value)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Setting replaces the selected text in txtScript with the value, then moves focus back to the
    ''' script box so the user can keep typing.
    ''' </summary>
    Private Property SelectedDocumentText() As String
        Get
            Return txtScript.SelectedText
        End Get
        Set(ByVal value As String)
            txtScript.SelectedText = value
            txtScript.Focus()
        End Set
    End Property

    Public Property ScriptText() As String
        Get
            Return txtScript.Text
        End Get
        Set(ByVal value As String)
            txtScript.Text = value
        End Set
    End Property

    ''' <summary>
    ''' A null ScriptTypeID becomes the enum's default value, so it matches neither the SQL nor the
    ''' Shell branch unless that default is one of them.
    ''' </summary>
    Private ReadOnly Property ScriptType As TaskScriptType
        Get
            Return DataRow.ScriptTypeID.GetValueOrDefault()
        End Get
    End Property

    ''' <summary>
    ''' The form is read-only when the advanced tasks feature is off, or when the row is fixed
    ''' outside the development environment. For example, a fixed row in development stays editable.
    ''' With no DataRow the result is False.
    ''' </summary>
    Private ReadOnly Property IsFormReadonly As Boolean
        Get
            If DataRow Is Nothing Then
                Return False
            Else
                Return Not FENSALIXFeatures.IsAdvancedTasksFeatureEnabled OrElse _
                    (DataRow.IsFixed.GetValueOrDefault() AndAlso Not FENSALIXEnvironmentLibrary.IsDevelopmentEnvironment)
            End If
        End Get
    End Property

    ''' <summary>
    ''' A caller's True for MakeFieldsReadOnly is kept. Otherwise the value is worked out from Row
    ''' itself with the same rule as IsFormReadonly, before the base call.
    ''' </summary>
    Public Overrides Sub InitialiseFormForDataRowCore(ByVal Row As Object, ByVal MakeFieldsReadOnly As Boolean)
        IsInitialising = True
        If Not MakeFieldsReadOnly Then
            MakeFieldsReadOnly = (CType(Row, FENSALIX_Task_ScriptDefinitionRow).IsFixed.GetValueOrDefault() AndAlso Not FENSALIXEnvironmentLibrary.IsDevelopmentEnvironment) OrElse _
                                Not FENSALIXFeatures.IsAdvancedTasksFeatureEnabled
        End If

        MyBase.InitialiseFormForDataRowCore(Row, MakeFieldsReadOnly)

        ' The DataViewChanged handler is detached while the filter panel is initialised, so a view
        ' change raised during setup does not mark the form as edited. It is attached again
        ' afterwards.
        RemoveHandler pnlDataSourceFilter.DataViewChanged, AddressOf DataViewDataChangedHandler
        InitialiseFilterPanel(pnlDataSourceFilter, ScriptDataSourceID)
        SetControlsForFixedScript()
        AddHandler pnlDataSourceFilter.DataViewChanged, AddressOf DataViewDataChangedHandler

        ' Because IsInitialising is still True, the CheckedChanged event raised here is ignored by
        ' optStandAlong_CheckedChanged, so SetupMethodControls is called directly instead.
        If ScriptDataSourceID.HasValue Then
            optTemplate.Checked = True
        Else
            optStandAlong.Checked = True
        End If
        SetupMethodControls()

        LoadDataField()

        btnParse.Image = BrivaBexResourcesLibrary.ValidateSmall

        IsInitialising = False
    End Sub

    ''' <summary>
    ''' IsInitialising covers the base load as well, so events raised by the base load skip their
    ''' user-edit side effects.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        IsInitialising = True
        MyBase.OnLoad(e)
        ' Task information is looked up by the row's script definition ID, so the button is
        ' enabled only when an existing record is being edited.
        btnTaskInfo.Enabled = (FormDataMode = FormDataMode.EditRecord)
        SetupIsFixedColumn()
        IsInitialising = False
    End Sub

    ''' <summary>
    ''' Sets the label, enables or disables the data source controls, and for stand-alone scripts
    ''' clears the data source selection.
    ''' </summary>
    Private Sub SetupMethodControls()
        Dim DataSourceEnabled As Boolean = False

        If optStandAlong.Checked Then
            lblTemplate.Text = "Script:"
            DataSourceEnabled = False
            ' The clear only happens outside initialisation, so loading a stand-alone row does not
            ' wipe its stored values or mark anything as changed.
            If Not IsInitialising Then
                ClearDataField()
            End If
        Else
            lblTemplate.Text = "Script Template:"
            DataSourceEnabled = True
        End If

        SetupDataSourceControls(DataSourceEnabled)
    End Sub

    ''' <summary>
    ''' The data source field follows IsEnabled. The filter panel follows it only when the form is
    ''' editable, and the field combo and add button depend on the read-only state alone.
    ''' </summary>
    Private Sub SetupDataSourceControls(ByVal IsEnabled As Boolean)
        fldDataSourceID.IsReadOnlyOverride = Not IsEnabled
        If Not IsFormReadonly Then
            pnlDataSourceFilter.Enabled = IsEnabled
        End If
        cboDataField.Enabled = Not IsFormReadonly
        btnAddDataField.Enabled = Not IsFormReadonly
    End Sub

    ''' <summary>
    ''' Builds the list that can be inserted: the data source's fields first, when a data source is
    ''' set, then every system value tag. With no data source the list holds only the system value
    ''' tags.
    ''' </summary>
    Private Sub LoadDataField()
        Dim AllFields As New List(Of String)
        If Not FENSALIXBlankLibrary.IsBlank(ScriptDataSourceDefinition) Then
            AllFields.AddRange(FENSALIXMetaData.GetListOfFields(ScriptDataSourceDefinition, True, True))
        End If
        For Each SystemValue As FENSALIX_Reference_SystemValueRow In FENSALIXMetaData.GetSystemValues(Nothing)
            AllFields.Add(SystemValue.GetSystemValueTag)
        Next
        cboDataField.Lookup = FENSALIXLookupFactory.GetSimpleLookup("Field", AllFields.ToArray)
    End Sub

    ''' <summary>
    ''' Clearing FilterDataViewID detaches the row from its saved filter view, along with the data
    ''' source and the field list.
    ''' </summary>
    Private Sub ClearDataField()
        cboDataField.Lookup = Nothing
        fldDataSourceID.Value = Nothing
        DataRow.FilterDataViewID = Nothing
    End Sub

    ''' <summary>
    ''' Does nothing when no ID is given. Otherwise it removes the old filters, makes sure the view
    ''' data is loaded, and then hands the panel the exported view for that data source.
    ''' </summary>
    Private Sub InitialiseFilterPanel(ByVal pnlFilter As FENSALIXDataSourceFilter, ByVal objDataSourceID As Object)
        If objDataSourceID IsNot Nothing Then
            RemoveFilters(objDataSourceID)
            DataSet.EnsureDataViewDataIsPresent()
            pnlFilter.Initialise(CType(objDataSourceID, Guid), DataSet.ExportViewForDataSource(True))
        End If
    End Sub

    ''' <summary>
    ''' Runs only outside initialisation, with a data source set and at least one view row. The
    ''' filters are removed before the main view row because they are selected through that row, so
    ''' a new data source starts with no filters.
    ''' </summary>
    Private Sub RemoveFilters(ByVal objDataSourceID As Object)
        If Not IsInitialising AndAlso Not FENSALIXBlankLibrary.IsBlank(objDataSourceID) AndAlso DataSet.View.Rows.Count > 0 Then
            DataSet.Filters.RemoveRows(DataSet.Filters.SelectOrdered(DataSet.View.GetMainDataViewRow))
            DataSet.View.RemoveRow(DataSet.View.GetMainDataViewRow)
        End If
    End Sub

    ''' <summary>
    ''' Empty text always gives a broken rule. Otherwise only SQL scripts are checked, so Shell and
    ''' other types add no rules and report a successful validation.
    ''' </summary>
    Private Sub ParseExpression(ByVal CallingControl As Control)
        Dim Broken As New FENSALIXBrokenRulesList
        If FENSALIXBlankLibrary.IsBlank(ScriptText) Then
            Broken.Add("You must enter some text for the Expression")
        Else
            Select Case ScriptType
                Case TaskScriptType.SQL
                    Broken.AppendRules(FENSALIXExpressionValidation.ValidateExpressionSQL(ScriptText, Nothing))
                Case TaskScriptType.Shell

                Case Else
            End Select
        End If
        If Broken.IsAllValid Then
            FENSALIXMessagePresentation.ShowMessage("Expression syntax successfully validated.", "Expression Text", Me, CallingControl, MessageIconType.InfoMessage)
        Else
            FENSALIXMessagePresentation.ShowValidationMessage(Broken, "Expression Text", Me, CallingControl)
        End If
    End Sub

    Private Sub SetupValidationChecks()

    End Sub

    ''' <summary>
    ''' The IsFixed field is shown and editable only in the development environment.
    ''' </summary>
    Private Sub SetupIsFixedColumn()
        fldIsFixed.Visible = FENSALIXEnvironmentLibrary.IsDevelopmentEnvironment
        fldIsFixed.IsReadOnlyOverride = Not FENSALIXEnvironmentLibrary.IsDevelopmentEnvironment
    End Sub

    ''' <summary>
    ''' Locks or unlocks every editing control together. When editable, Parse is enabled only for
    ''' SQL scripts, and the appearance is re-applied after ReadOnly changes in both branches.
    ''' </summary>
    Private Sub SetControlsForFixedScript()
        If IsFormReadonly Then
            'Fixed Scripts in a live environment cannot be edited 
            pnlDataSourceFilter.Enabled = False
            SetupDataSourceControls(False)
            btnParse.Enabled = False
            txtScript.ReadOnly = True
            BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(txtScript)
            optTemplate.Enabled = False
            optStandAlong.Enabled = False
        Else
            pnlDataSourceFilter.Enabled = True
            SetupDataSourceControls(True)
            btnParse.Enabled = (ScriptType = TaskScriptType.SQL)
            txtScript.ReadOnly = False
            BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(txtScript)
            optTemplate.Enabled = True
            optStandAlong.Enabled = True
        End If
    End Sub

    '================================================================================================================================================================
    '================================================================================================================================================================
    '============        CONTROL EVENTS
    '================================================================================================================================================================
    '================================================================================================================================================================

#Region "Control Events"


    ''' <summary>
    ''' Any change made through the filter panel counts as a user edit.
    ''' </summary>
    Public Overridable Sub DataViewDataChangedHandler(ByVal sender As Object, ByVal e As FENSALIXViewForReportChangedEventArgs)
        HasUserEditedData = True
    End Sub

    ''' <summary>
    ''' Ignored during initialisation. Otherwise it re-applies the method controls, reloads the
    ''' field list and marks the form as edited.
    ''' </summary>
    Private Sub optStandAlong_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optStandAlong.CheckedChanged
        If Not IsInitialising Then
            SetupMethodControls()
            LoadDataField()
            HasUserEditedData = True
        End If
    End Sub

    ''' <summary>
    ''' The field list is refreshed on every change. The filter panel is reset only while the user
    ''' is entering a value, not when code sets the field, such as ClearDataField setting it to
    ''' Nothing.
    ''' </summary>
    Private Sub fldDataSourceID_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fldDataSourceID.ValueChanged
        LoadDataField()
        If fldDataSourceID.IsUserEnteringValue Then
            InitialiseFilterPanel(pnlDataSourceFilter, ScriptDataSourceID)
        End If
    End Sub

    Private Sub btnAddDataField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddDataField.Click
        If cboDataField.SelectedValue IsNot Nothing Then
            ' Spaces are stripped from the chosen name before it is inserted. For example, a
            ' selection "Order Date" is inserted as "OrderDate".
            SelectedDocumentText = String.Format("{0}", cboDataField.SelectedValue.ToString.Replace(" ", ""))
        End If
    End Sub

    Private Sub btnParse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnParse.Click
        ParseExpression(btnParse)
    End Sub

    Private Sub btnTaskInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTaskInfo.Click
        Dim TaskInfoText As String = FENSALIXTaskLibrary.GetTaskInfoText(TaskActionType.Script, DataRow.ScriptDefinitionID.GetValueOrDefault())
        Dim TaskHeader As String = "Scheduling && Triggering Information"
        ' A persistent message is shown when task information exists, and a fading notice when
        ' nothing is scheduled or triggered against this script.
        If Not FENSALIXBlankLibrary.IsBlank(TaskInfoText) Then
            FENSALIXMessagePresentation.ShowMessage(TaskInfoText, TaskHeader, Me, btnTaskInfo, MessageIconType.InfoMessage, MessageType.PersistantMessage)
        Else
            FENSALIXMessagePresentation.ShowMessage("No Scheduling or Triggering task has been planned against this script", TaskHeader, Me, btnTaskInfo, MessageIconType.InfoMessage, MessageType.FadingMessage)
        End If

    End Sub

    Private Sub fldScriptTypeID_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fldScriptTypeID.ValueChanged
        ' Keeps the Parse button's rule in step with SetControlsForFixedScript: enabled only for
        ' SQL scripts on an editable form.
        btnParse.Enabled = (Not IsFormReadonly) AndAlso DataRow.ScriptTypeID.GetValueOrDefault() = TaskScriptType.SQL
    End Sub

    '================================================================================================================================================================
    '================================================================================================================================================================

    Protected Overrides Sub OnChangesStoring(ByVal e As System.ComponentModel.CancelEventArgs)
        ' The base handler runs first. Then only a template with a data view in the filter panel
        ' saves that view; stand-alone scripts store no view.
        MyBase.OnChangesStoring(e)
        If optTemplate.Checked AndAlso Not FENSALIXBlankLibrary.IsBlank(pnlDataSourceFilter.DataSourceDataView) Then
            'Save the data view if we are dealing with a script template
            DataSet.ImportViewForDataSource(pnlDataSourceFilter.DataSourceDataView, True)
        End If
    End Sub

    '================================================================================================================================================================

#End Region

End Class
