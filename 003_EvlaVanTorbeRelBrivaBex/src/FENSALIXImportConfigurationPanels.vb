' Two configuration panels for task steps: one edits an import action, the other a message action
' that links to a report and its criteria. In the import panel, the base class's copy overrides
' call LoadActionData and SaveActionData. LoadActionData fills the source panel from saved
' ActionData and falls back to the first import definition row and line format, then rebuilds the
' tab control with an optional Options tab. SaveActionData reads the same controls back. Edits
' raise OnActionDataChanged once a ConfiguredTaskDataSet exists. The message panel keeps criteria
' in m_CriteriaValues and m_Views and writes them into ActionData.Criteria on change and before
' validation.
Option Explicit On

Imports Janus.Windows.UI.Tab

Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXImportActionConfigurationPanel
    Inherits CCCbaseActionConfigurationPanel(Of FENSALIXImportActionData)

    Public Overrides Sub Initialise(ByVal TaskStepRow As TorbeRel.VallaDor.FENSALIX_Task_ConfiguredTask_StepRow)
        MyBase.Initialise(TaskStepRow)
        ' Read-only is only ever pushed as True; an editable panel leaves the source panel's own
        ' setting alone.
        If IsPanelReadonly = True Then
            FensalixImportSourcePanel1.IsReadOnly = IsPanelReadonly
        End If
        ' Removing before adding keeps repeated Initialise calls from attaching the handler twice,
        ' which would raise OnActionDataChanged twice per edit.
        RemoveHandler FensalixImportSourcePanel1.ValuesUpdated, AddressOf FensalixImportSourcePanel1_ValuesUpdated
        AddHandler FensalixImportSourcePanel1.ValuesUpdated, AddressOf FensalixImportSourcePanel1_ValuesUpdated
    End Sub

    Protected Overrides Sub CopyValuesFromActionDataIntoControls()
        MyBase.CopyValuesFromActionDataIntoControls()
        LoadActionData()
    End Sub

    Protected Overrides Sub CopyValuesFromControlsIntoActionData()
        MyBase.CopyValuesFromControlsIntoActionData()
        SaveActionData()
    End Sub

    Public Overrides Function ValidatePanel() As TorbeRel.VallaDor.FENSALIXBrokenRulesList
        ' ValidateDetails may return Nothing, so an empty list is created; the source panel's
        ' rules come before the base class's rules.
        Dim BR As FENSALIXBrokenRulesList = FensalixImportSourcePanel1.ValidateDetails(Nothing, True)
        If BR Is Nothing Then BR = New FENSALIXBrokenRulesList
        BR.AppendRules(MyBase.ValidatePanel)
        Return BR
    End Function

#Region " Configuration Data "

    Private Sub LoadActionData()
        If ConfiguredTaskStepRow.ActionID.HasValue = True Then
            FensalixImportSourcePanel1.InitialiseForImportID(ConfiguredTaskStepRow.ActionID.Value)
        Else
            FensalixImportSourcePanel1.InitialiseForImportDefinition(Nothing)
        End If
        ' The connection type is locked before any connection is assigned below.
        FensalixImportSourcePanel1.CCCOLEDBConnectionStringEditor1.ConnectionTypeReadonlyOverride = True
        If FensalixImportSourcePanel1.ImportDefinition Is Nothing = False Then
            If FensalixImportSourcePanel1.IsImportSourceDatabase = True Then
                ' The saved source is used only when it is non-empty and the query flag was
                ' stored; for example, OLEDBSource "X" with no flag falls back to the line format
                ' and "X" is not shown.
                If Len(ActionData.OLEDBSource) > 0 AndAlso ActionData.OLEDBSourceIsQuery.HasValue = True Then
                    FensalixImportSourcePanel1.IsOLEDBSourceQuery = ActionData.OLEDBSourceIsQuery.Value
                    FensalixImportSourcePanel1.OLEDBSource = ActionData.OLEDBSource
                Else
                    Dim LineFormatRow As FENSALIX_FileImportDefinition_LineFormatRow = FensalixImportSourcePanel1.ImportDefinition.LineFormats(0)
                    If LineFormatRow.OLEDBMethod Is Nothing = False AndAlso LineFormatRow.OLEDBMethod = "Query" Then
                        FensalixImportSourcePanel1.IsOLEDBSourceQuery = True
                    Else
                        FensalixImportSourcePanel1.IsOLEDBSourceQuery = False
                    End If
                    FensalixImportSourcePanel1.OLEDBSource = LineFormatRow.OLEDBSource
                End If
                ' A saved connection gets its file name mask refreshed from the current definition
                ' before it is displayed.
                If ActionData.OLEDBConnection Is Nothing = False Then
                    ActionData.OLEDBConnection.DataSourceFileNameMask = FensalixImportSourcePanel1.ImportDefinition.ImportDefinition(0).FileNameFormat
                    FensalixImportSourcePanel1.SetConnectionType(ActionData.OLEDBConnection)
                Else
                    ' When the definition allows the connection to be modified, a new connection
                    ' type is built from the source type name plus the file mask; otherwise the
                    ' factory builds it from the whole definition.
                    If FensalixImportSourcePanel1.ImportDefinition.ImportDefinition(0).FileNameOrConnectionMode.HasValue = True _
                        AndAlso FensalixImportSourcePanel1.ImportDefinition.ImportDefinition(0).FileNameOrConnectionMode.Value = ImportFileNameOrConnectionMode.AllowConnectionToBeModified Then
                        ' A missing ImportSourceType becomes the enum's default value, whose name
                        ' is passed to the factory.
                        Dim ConnectionType As CCCOLEDBBaseConnectionType = CCCOLEDBConnectionTypeFactory.CreateConnectionType(FensalixImportSourcePanel1.ImportDefinition.ImportDefinition(0).ImportSourceType.GetValueOrDefault.ToString)
                        ConnectionType.DataSourceFileNameMask = FensalixImportSourcePanel1.ImportDefinition.ImportDefinition(0).FileNameFormat
                        FensalixImportSourcePanel1.SetConnectionType(ConnectionType)
                    Else
                        Dim ConnectionType As CCCOLEDBBaseConnectionType = CCCOLEDBConnectionTypeFactory.CreateConnectionType(FensalixImportSourcePanel1.ImportDefinition)
                        FensalixImportSourcePanel1.SetConnectionType(ConnectionType)
                    End If
                End If
            Else
                ' A saved file path wins; otherwise the definition's file name is used, except in
                ' AllowConnectionToBeModified mode, where the panel's current name is kept.
                If Len(ActionData.ImportFilePath) > 0 Then
                    FensalixImportSourcePanel1.ImportFileName = ActionData.ImportFilePath
                Else
                    If FensalixImportSourcePanel1.ImportDefinition.ImportDefinition(0).FileNameOrConnectionMode.HasValue = False OrElse FensalixImportSourcePanel1.ImportDefinition.ImportDefinition(0).FileNameOrConnectionMode.Value <> ImportFileNameOrConnectionMode.AllowConnectionToBeModified Then
                        FensalixImportSourcePanel1.ImportFileName = FensalixImportSourcePanel1.ImportDefinition.ImportDefinition(0).TextImportFileName
                    End If
                End If
            End If
            ' Every tab except index 0 is removed, so reloading does not stack Options tabs. The
            ' loop runs backwards so removals don't shift later indexes; with 3 pages it removes
            ' index 2 and then index 1.
            If tabImport.TabPages.Count > 1 Then
                For T As Integer = tabImport.TabPages.Count - 1 To 1 Step -1
                    tabImport.TabPages.RemoveAt(T)
                Next
            End If

            With FensalixImportSourcePanel1.ImportDefinition.ImportDefinition(0)
                ' An Options tab is added only when the user may change the import behaviour or an
                ' option panel name is set.
                If .AllowUserToChangeImportBehaviour.GetValueOrDefault = True _
                OrElse FENSALIXBlankLibrary.IsBlank(.ImportOptionPanelName) = False Then


                    Dim ImportSession As New FENSALIXImportSession

                    ' The controller is created from the first definition row and then given the
                    ' full definition dataset.
                    Dim MyImportController As CCCbaseImportController = ImportSession.CreateImportController(FensalixImportSourcePanel1.ImportDefinition.ImportDefinition(0))
                    MyImportController.UpdateImportDefinition(FensalixImportSourcePanel1.ImportDefinition)

                    Dim ImportOptionTab As New FENSALIXImportWizardStep_ImportOption_Tabpage
                    ImportOptionTab.Name = "pgOptionData"
                    ImportOptionTab.Text = "Options"
                    ImportOptionTab.Initialise(ImportSession, MyImportController, False)
                    If ActionData.ImportOptionData Is Nothing = False Then
                        ' The stored behaviour enum name is converted to its friendly name to
                        ' match the combo's values.
                        ImportOptionTab.ImportOptionUnit.cboImportBehaviour.SelectedValue = FENSALIXStringLibrary.ChangeNameToFriendlyName(ActionData.ImportOptionData.ImportBehaviour.ToString)
                        If ImportOptionTab.ImportOptionUnit.ImportOptionPanel Is Nothing = False Then
                            ImportOptionTab.ImportOptionUnit.ImportOptionPanel.LoadImportData(ActionData.ImportOptionData)
                        End If
                    End If
                    tabImport.TabPages.Add(ImportOptionTab)
                    ' The options unit and its optional inner panel both feed the same change
                    ' handler as the source panel.
                    RemoveHandler ImportOptionTab.ImportOptionUnit.ValuesUpdated, AddressOf FensalixImportSourcePanel1_ValuesUpdated
                    AddHandler ImportOptionTab.ImportOptionUnit.ValuesUpdated, AddressOf FensalixImportSourcePanel1_ValuesUpdated
                    If ImportOptionTab.ImportOptionUnit.ImportOptionPanel IsNot Nothing Then
                        RemoveHandler ImportOptionTab.ImportOptionUnit.ImportOptionPanel.ValuesUpdated, AddressOf FensalixImportSourcePanel1_ValuesUpdated
                        AddHandler ImportOptionTab.ImportOptionUnit.ImportOptionPanel.ValuesUpdated, AddressOf FensalixImportSourcePanel1_ValuesUpdated
                    End If
                End If
            End With
        End If
    End Sub

    Private Sub SaveActionData()

        ' With no import definition nothing is written, so ActionData keeps its previous values.
        If FensalixImportSourcePanel1.ImportDefinition Is Nothing = False Then
            If FensalixImportSourcePanel1.IsImportSourceDatabase = True Then
                ' Only the fields for the current source kind are overwritten; a database source
                ' leaves ImportFilePath as it was, and a file source leaves the OLEDB fields.
                ActionData.OLEDBSourceIsQuery = FensalixImportSourcePanel1.IsOLEDBSourceQuery
                ActionData.OLEDBSource = FensalixImportSourcePanel1.OLEDBSource
                ActionData.OLEDBConnection = FensalixImportSourcePanel1.SelectedConnectionType
            Else
                ActionData.ImportFilePath = FensalixImportSourcePanel1.ImportFileName
            End If

            ' Only the first Options page is read. StoreData runs before its data is taken.
            For Each MyPage As UITabPage In tabImport.TabPages
                If TypeOf MyPage Is FENSALIXImportWizardStep_ImportOption_Tabpage Then
                    Dim ImportOptionPage As FENSALIXImportWizardStep_ImportOption_Tabpage = CType(MyPage, FENSALIXImportWizardStep_ImportOption_Tabpage)
                    ImportOptionPage.StoreData()
                    If ImportOptionPage.ImportOptionUnit.ImportOptionPanel Is Nothing = False Then
                        ActionData.ImportOptionData = ImportOptionPage.ImportOptionUnit.ImportOptionPanel.ImportData
                    Else
                        ' Without a custom option panel only the behaviour is stored, reusing any
                        ' existing ImportOptionData so its other values survive.
                        If ActionData.ImportOptionData Is Nothing = True Then ActionData.ImportOptionData = New CCCbaseImportData
                        ActionData.ImportOptionData.ImportBehaviour = ImportOptionPage.ImportOptionUnit.MyImportController.ImportBehaviour
                    End If
                    Exit For
                End If
            Next

        End If
    End Sub

    Private Sub FensalixImportSourcePanel1_ValuesUpdated(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Change notifications are held back until the dataset exists.
        If ConfiguredTaskDataSet Is Nothing = False Then
            OnActionDataChanged()
        End If

    End Sub

#End Region

End Class

Public Class FENSALIXMessageActionConfigurationPanel
    Inherits CCCbaseActionConfigurationPanel(Of FENSALIXMessageActionData)

    ''' <summary>
    ''' SetupControls runs after base initialisation because it reads TaskType, ConfiguredTaskRow
    ''' and ConfiguredTaskStepRow.
    ''' </summary>
    Public Overrides Sub Initialise(ByVal TaskStepRow As TorbeRel.VallaDor.FENSALIX_Task_ConfiguredTask_StepRow)

        MyBase.Initialise(TaskStepRow)
        SetupControls()

    End Sub

    Public Overrides Function ValidatePanel() As FENSALIXBrokenRulesList

        ' The current criteria views are written into ActionData.Criteria before base validation,
        ' so validation sees the latest edits.
        If m_Views Is Nothing = False Then SaveCriteria(m_Views.UserDataViewDataSource, m_Views.UserDataViewReport)

        ValidatePanel = MyBase.ValidatePanel()
        If TaskType = TorbeRel.VallaDor.TaskTriggerType.DataSource Or TaskType = TorbeRel.VallaDor.TaskTriggerType.DataSource Then
            'Do Nothing
        Else
            ' The link panel's broken rules are appended after the base class's rules.
            ValidatePanel.AppendRules(FensalixReportMessageLinkPanel1.ValidatePanel)
        End If
    End Function

#Region " Configuration Data "

#Region " menu Setup "

    Private Sub SetupControls()
        Select Case TaskType
            Case TorbeRel.VallaDor.TaskTriggerType.DataSource


                ' For a data source trigger, the link panel is shown and initialised only when the
                ' task row has a trigger data source ID; the criteria panel stays hidden.
                If ConfiguredTaskRow.TriggerDataSourceID.HasValue = True Then
                    FensalixReportMessageLinkPanel1.Visible = True
                    FensalixReportMessageLinkPanel1.Initialise(Me, SelectedReport, ConfiguredTaskStepRow)
                Else
                    FensalixReportMessageLinkPanel1.Visible = False
                End If
                pnlCriteria.Visible = False
            Case TorbeRel.VallaDor.TaskTriggerType.DataSource

                pnlCriteria.Visible = False
                FensalixReportMessageLinkPanel1.Initialise(Me, SelectedReport, ConfiguredTaskStepRow)

            Case TorbeRel.VallaDor.TaskTriggerType.DataSource,
                 TorbeRel.VallaDor.TaskTriggerType.DataSource
                pnlCriteria.Dock = DockStyle.Fill
                FensalixReportMessageLinkPanel1.Visible = False

                RemoveHandler pnlCriteria.DataViewChanged, AddressOf DataViewUpdatedHandler
                AddHandler pnlCriteria.DataViewChanged, AddressOf DataViewUpdatedHandler
                If m_Views Is Nothing = False Then
                    StoreCriteria(m_Views.UserDataViewReport)
                    StoreCriteria(m_Views.UserDataViewDataSource)
                End If
                SetupCriteria()
        End Select
    End Sub

#Region " Criteria "

    ''' <summary>
    ''' Browsable(False) keeps this property out of the designer's property grid.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property SelectedReport As FENSALIXReportDataSet
        Get
            ' The step's ActionID serves as the report ID; with no ID there is no report.
            If ConfiguredTaskStepRow.ActionID.HasValue = False Then
                Return Nothing
            Else
                Return FENSALIXMetaData.FindReport(ConfiguredTaskStepRow.ActionID.GetValueOrDefault)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Copies a view's criteria into the m_CriteriaValues cache for the step's ActionID; a missing
    ''' ID is passed as 0.
    ''' </summary>
    Protected Overridable Sub StoreCriteria(ByVal Criteria As FENSALIXDataViewDataSet)
        FENSALIXReportDataSet.StoreCriteria(m_CriteriaValues, Criteria, Me.ConfiguredTaskStepRow.ActionID.GetValueOrDefault)
    End Sub

    ''' <summary>
    ''' With no report, the views are cleared and the criteria panel is initialised empty. Otherwise
    ''' the views are built from the cached values plus the saved ActionData.Criteria.
    ''' </summary>
    Protected Overridable Sub SetupCriteria()
        Dim Report As FENSALIXReportDataSet = Me.SelectedReport
        If Report Is Nothing Then
            m_Views = Nothing
            pnlCriteria.Initialise(Nothing)
        Else
            m_Views = Report.InitialiseAndSetupCriteria(m_CriteriaValues, ActionData.Criteria, True)
            pnlCriteria.Initialise(m_Views)
        End If
    End Sub

    ''' <summary>
    ''' Notifies the change first, then caches both views and writes them into ActionData.Criteria,
    ''' so the stored action data matches the panel after every view change.
    ''' </summary>
    Protected Overridable Sub DataViewUpdatedHandler(sender As Object, e As FENSALIXDataViewChangedEventArgs)
        OnActionDataChanged()
        If m_Views Is Nothing = False Then
            StoreCriteria(m_Views.UserDataViewDataSource)
            StoreCriteria(m_Views.UserDataViewReport)
            SaveCriteria(m_Views.UserDataViewDataSource, m_Views.UserDataViewReport)
        End If
    End Sub

    ''' <summary>
    ''' FENSALIXActionPanelLibrary writes the data source and report views into the action's
    ''' criteria.
    ''' </summary>
    Protected Overridable Sub SaveCriteria(ByVal CriteriaDataSource As FENSALIXDataViewDataSet, ByVal CriteriaReport As FENSALIXDataViewDataSet)
        FENSALIXActionPanelLibrary.SaveCriteria(ActionData.Criteria, CriteriaDataSource, CriteriaReport)
    End Sub

    ''' <summary>
    ''' Nothing when no report is selected; several methods test it before touching the views.
    ''' </summary>
    Private m_Views As FENSALIXReportUserViews
    ''' <summary>
    ''' Created once per panel and reused across SetupCriteria calls, so entered values survive
    ''' rebuilding the views.
    ''' </summary>
    Private m_CriteriaValues As New FENSALIXCriteriaValues

#End Region

#End Region

#End Region

End Class
