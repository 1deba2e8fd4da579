' Drives a wizard form that builds or edits a report definition held in a report dataset. It
' registers a fixed sequence of wizard steps and a set of preview commands. For each step it
' decides whether the step is shown, using the report row's source, its format flags and the
' restricted-builder feature switch. Report criteria views are cached in m_ReportUserViews, either
' injected through SetCriteria or built lazily through ReportDataSet, which reloads report
' metadata by ID when the cached views no longer match the cached row. Finish and cancel set the
' dialog result before the base wizard runs, and the text hooks return their input unchanged
' unless overridden.
Imports System.ComponentModel
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXReportBuilder
    Inherits EvlaVan.TorbeRel.BrivaBex.FENSALIXBaseDataEntryWizardForm
    Implements ICCCMessageWizard


    ''' <summary>
    ''' Holds whatever dataset the caller assigns through ReportPermissions; the setter stores the
    ''' reference as given.
    ''' </summary>
    Dim m_dstReportPermissions As EvlaVan.TorbeRel.VallaDor.FENSALIXPermissionObjectDataSet
    ''' <summary>
    ''' Kept apart from the editable permissions above; being Friend, only code in this assembly can
    ''' read or set the set that is meant to be saved.
    ''' </summary>
    Dim m_dstFinalPermissions As EvlaVan.TorbeRel.VallaDor.FENSALIXPermissionObjectDataSet
    ''' <summary>
    ''' Stays Nothing until MyContext is assigned; nothing in this class reads it.
    ''' </summary>
    Dim m_context As ICCCApplicationContext = Nothing

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' a shortcut to the report definition currently being edited (it also resides in the datatable)
    ''' </summary>
    Public ReadOnly Property ReportDefinition() As EvlaVan.TorbeRel.VallaDor.CCCReportDataSet Implements ICCCMessageWizard.ReportDefinition
        Get
            ' The cast succeeds only when the base DataSet is a CCCReportDataSet or derives from
            ' one; for any other type CType throws, and a Nothing DataSet yields Nothing.
            Return CType(DataSet, EvlaVan.TorbeRel.VallaDor.CCCReportDataSet)
        End Get
    End Property

    Public Property ReportPermissions() As EvlaVan.TorbeRel.VallaDor.FENSALIXPermissionObjectDataSet
        Get
            Return m_dstReportPermissions
        End Get
        Set(ByVal Value As EvlaVan.TorbeRel.VallaDor.FENSALIXPermissionObjectDataSet)
            m_dstReportPermissions = Value
        End Set
    End Property

    Friend Property FinalReportPermissionsToSave() As EvlaVan.TorbeRel.VallaDor.FENSALIXPermissionObjectDataSet
        Get
            Return m_dstFinalPermissions
        End Get
        Set(ByVal Value As EvlaVan.TorbeRel.VallaDor.FENSALIXPermissionObjectDataSet)
            m_dstFinalPermissions = Value
        End Set
    End Property

    <Browsable(False)>
    Public Property MyContext() As ICCCApplicationContext
        Get
            Return m_context
        End Get
        Set(ByVal Value As ICCCApplicationContext)
            m_context = Value
        End Set
    End Property

    ''' <summary>
    ''' returns the current datarow
    ''' </summary>
    Public Shadows ReadOnly Property DataRow() As FENSALIX_ReportRow
        Get
            ' Shadows hides the base property with a typed one; CType throws if the base row is of
            ' another row type.
            Return CType(MyBase.DataRow, FENSALIX_ReportRow)
        End Get
    End Property

    ''' <summary>
    ''' Together with m_rowReport this is the cache shared by SetCriteria, GetUserViews,
    ''' ReportDataRow and ReportDataSet.
    ''' </summary>
    Private m_ReportUserViews As EvlaVan.TorbeRel.VallaDor.CCCReportUserViews
    Private m_rowReport As EvlaVan.TorbeRel.VallaDor.FENSALIX_ReportRow

    ''' <summary>
    ''' Injected views are used as they are, so GetUserViews will not build its own. m_rowReport is
    ''' not reset here, so ReportDataRow keeps a row cached from earlier views.
    ''' </summary>
    Protected Friend Overridable Sub SetCriteria(ByVal ReportUserViews As EvlaVan.TorbeRel.VallaDor.CCCReportUserViews)
        m_ReportUserViews = ReportUserViews
    End Sub

    ''' <summary>
    ''' Builds the views only on the first call that finds none cached. Without SetCriteria and
    ''' without a cached row, ReportDataRow is Nothing, so ReportDataSet returns Nothing and this
    ''' returns Nothing. A later SetCriteria(Nothing) with a row already cached does make this path
    ''' reload by ID.
    ''' </summary>
    Private Function GetUserViews() As EvlaVan.TorbeRel.VallaDor.CCCReportUserViews
        If m_ReportUserViews Is Nothing Then
            ' Reading ReportDataSet can itself assign m_ReportUserViews while it reloads, before
            ' the setup call below runs again on the returned dataset.
            Dim dstReport As EvlaVan.TorbeRel.VallaDor.CCCReportDataSet = ReportDataSet
            If dstReport IsNot Nothing Then
                Dim ruvReportUserViews As EvlaVan.TorbeRel.VallaDor.CCCReportUserViews = dstReport.InitialiseAndSetupCriteria(Nothing,
                 Nothing, True)
                ' A Nothing result leaves the field unset, so the next call tries the build again.
                If ruvReportUserViews IsNot Nothing Then
                    m_ReportUserViews = ruvReportUserViews
                End If
            End If
        End If
        Return m_ReportUserViews
    End Function

    <Browsable(False)>
    Public ReadOnly Property ReportDataRow() As FENSALIX_ReportRow
        Get
            ' The row is taken from the views' report only while nothing is cached; later views
            ' given to SetCriteria do not replace a row that is already cached.
            If m_rowReport Is Nothing AndAlso m_ReportUserViews IsNot Nothing Then
                m_rowReport = m_ReportUserViews.Report.ReportRow
            End If
            Return m_rowReport
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property ReportDataSet() As FENSALIXReportDataSet
        Get
            ' With no report row there is nothing to look up by ID, so no load is attempted.
            If ReportDataRow Is Nothing Then
                Return Nothing
            Else
                ' When GetPrintableItem returns an object, the property returns Nothing and no
                ' metadata is loaded.
                If ReportDataRow.GetPrintableItem IsNot Nothing Then
                    Return Nothing
                End If
                Dim reload As Boolean
                ' Decides whether the cached views still describe the cached row. Nullable
                ' ReportID comparisons with = give Nothing when either side has no value, and that
                ' counts as False here, so a missing ID falls through to a reload.
                If m_ReportUserViews Is Nothing OrElse m_ReportUserViews.Report Is Nothing Then
                    reload = True
                ElseIf m_rowReport IsNot Nothing AndAlso _
                 m_ReportUserViews.Report IsNot Nothing AndAlso _
                 m_ReportUserViews.Report.ReportRow.ReportID = m_rowReport.ReportID Then
                    reload = False
                ElseIf m_ReportUserViews.OriginalReport IsNot Nothing AndAlso _
                 m_ReportUserViews.OriginalReport.ReportRow.ReportID = m_rowReport.ReportID Then
                    reload = False
                Else
                    reload = True
                End If
                If reload Then
                    Dim dstReport As FENSALIXReportDataSet
                    ' PreventDefaultViewsLoading selects FindReport instead of
                    ' FindReportOrReplacement. A missing ReportID is looked up as its type's
                    ' default through GetValueOrDefault.
                    If PreventDefaultViewsLoading Then
                        dstReport = FENSALIXMetaData.FindReport(m_rowReport.ReportID.GetValueOrDefault())
                    Else
                        dstReport = FENSALIXMetaData.FindReportOrReplacement(m_rowReport.ReportID.GetValueOrDefault())
                    End If
                    ' If the lookup returns Nothing, the previous views stay in place, so an older
                    ' Report can still be returned below.
                    If dstReport IsNot Nothing Then
                        m_ReportUserViews = dstReport.InitialiseAndSetupCriteria(Nothing, Nothing, True)
                    End If
                End If
                If m_ReportUserViews Is Nothing Then
                    Return Nothing
                Else
                    Return m_ReportUserViews.Report
                End If
            End If
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property UserViewForReport() As FENSALIXDataViewDataSet
        Get
            ' Reading this property can trigger the lazy build in GetUserViews, and through it a
            ' metadata lookup.
            Dim ruvReportUserViews As EvlaVan.TorbeRel.VallaDor.CCCReportUserViews = GetUserViews()
            If ruvReportUserViews IsNot Nothing Then
                Return ruvReportUserViews.UserDataViewReport
            Else
                Return Nothing
            End If
        End Get
    End Property
    <Browsable(False)>
    Public ReadOnly Property UserViewForReportDataSource() As FENSALIXDataViewDataSet
        Get
            ' Same lazy path as UserViewForReport; it returns the data-source view from the same
            ' cached views object.
            Dim ruvReportUserViews As EvlaVan.TorbeRel.VallaDor.CCCReportUserViews = GetUserViews()
            If ruvReportUserViews IsNot Nothing Then
                Return ruvReportUserViews.UserDataViewDataSource
            Else
                Return Nothing
            End If
        End Get
    End Property
    Dim m_LinkID As Guid

    <Browsable(False)>
    Public ReadOnly Property DataSourceLinkID() As Guid
        Get
            Return m_LinkID
        End Get
    End Property

    ''' <summary>
    ''' Read only by the reload branch of ReportDataSet, so it has to be set before that property
    ''' first loads.
    ''' </summary>
    Dim m_blnPreventDefaultViewsLoading As Boolean

    <Browsable(False)>
    Public Property PreventDefaultViewsLoading() As Boolean
        Get
            Return m_blnPreventDefaultViewsLoading
        End Get
        Set(ByVal Value As Boolean)
            m_blnPreventDefaultViewsLoading = Value
        End Set
    End Property

    ' Is the form processing data for a linked report
    Dim m_blnIsLinkedReport As Boolean

    <Browsable(False)>
    Public Property IsLinkedReport() As Boolean
        Get
            Return m_blnIsLinkedReport
        End Get
        Set(ByVal Value As Boolean)
            m_blnIsLinkedReport = Value
        End Set
    End Property


    Dim m_cmdPreviewPaperReport As FENSALIXPreviewPaperReportContextCommand
    ''' <summary>
    ''' Each preview command is created once on first read, owned by this form through the factory,
    ''' and marked as a visible system command. SetupCommands reads all of them, so they exist from
    ''' then on.
    ''' </summary>
    Public Property PreviewPaperReportCommand() As FENSALIXPreviewPaperReportContextCommand
        Get
            If m_cmdPreviewPaperReport Is Nothing Then
                m_cmdPreviewPaperReport = FENSALIXObjectFactory.CreateObject(Of FENSALIXPreviewPaperReportContextCommand)(Me)
                m_cmdPreviewPaperReport.IsSystemCommand = True
                m_cmdPreviewPaperReport.IsVisible = True
            End If
            Return m_cmdPreviewPaperReport
        End Get
        Set(ByVal Value As FENSALIXPreviewPaperReportContextCommand)
            ' ReplaceCommand runs while the field still holds the old instance, so the collection
            ' can swap the old one for the new one; setting the field first would lose that
            ' reference.
            Commands.ReplaceCommand(m_cmdPreviewPaperReport, Value)
            m_cmdPreviewPaperReport = Value
        End Set
    End Property

    Dim m_cmdPreviewDocumentReport As FENSALIXPreviewDocumentReportContextCommand
    ''' <summary>
    ''' Uses the same lazy create-and-flag pattern as PreviewPaperReportCommand.
    ''' </summary>
    Public Property PreviewDocumentReportCommand() As FENSALIXPreviewDocumentReportContextCommand
        Get
            If m_cmdPreviewDocumentReport Is Nothing Then
                m_cmdPreviewDocumentReport = FENSALIXObjectFactory.CreateObject(Of FENSALIXPreviewDocumentReportContextCommand)(Me)
                m_cmdPreviewDocumentReport.IsSystemCommand = True
                m_cmdPreviewDocumentReport.IsVisible = True
            End If
            Return m_cmdPreviewDocumentReport
        End Get
        Set(ByVal Value As FENSALIXPreviewDocumentReportContextCommand)
            ' The old command is swapped out of Commands before the field moves to the new value.
            Commands.ReplaceCommand(m_cmdPreviewDocumentReport, Value)
            m_cmdPreviewDocumentReport = Value
        End Set
    End Property

    Dim m_cmdPreviewExportReport As FENSALIXPreviewExportReportContextCommand
    ''' <summary>
    ''' Uses the same lazy pattern; the first read creates and flags the export preview command.
    ''' </summary>
    Public Property PreviewExportReportCommand() As FENSALIXPreviewExportReportContextCommand
        Get
            If m_cmdPreviewExportReport Is Nothing Then
                m_cmdPreviewExportReport = FENSALIXObjectFactory.CreateObject(Of FENSALIXPreviewExportReportContextCommand)(Me)
                m_cmdPreviewExportReport.IsSystemCommand = True
                m_cmdPreviewExportReport.IsVisible = True
            End If
            Return m_cmdPreviewExportReport
        End Get
        Set(ByVal Value As FENSALIXPreviewExportReportContextCommand)
            Commands.ReplaceCommand(m_cmdPreviewExportReport, Value)
            m_cmdPreviewExportReport = Value
        End Set
    End Property

    Dim m_cmdPreviewGridReport As FENSALIXPreviewGridReportContextCommand
    ''' <summary>
    ''' Uses the same lazy pattern for the grid preview command.
    ''' </summary>
    Public Property PreviewGridReportCommand() As FENSALIXPreviewGridReportContextCommand
        Get
            If m_cmdPreviewGridReport Is Nothing Then
                m_cmdPreviewGridReport = FENSALIXObjectFactory.CreateObject(Of FENSALIXPreviewGridReportContextCommand)(Me)
                m_cmdPreviewGridReport.IsSystemCommand = True
                m_cmdPreviewGridReport.IsVisible = True
            End If
            Return m_cmdPreviewGridReport
        End Get
        Set(ByVal Value As FENSALIXPreviewGridReportContextCommand)
            Commands.ReplaceCommand(m_cmdPreviewGridReport, Value)
            m_cmdPreviewGridReport = Value
        End Set
    End Property


    Dim m_cmdPreviewPrintableItem As FENSALIXPreviewPrintableItemContextCommand
    ''' <summary>
    ''' Uses the same lazy pattern for the printable-item preview command.
    ''' </summary>
    Public Property PreviewPrintableItemCommand() As FENSALIXPreviewPrintableItemContextCommand
        Get
            If m_cmdPreviewPrintableItem Is Nothing Then
                m_cmdPreviewPrintableItem = FENSALIXObjectFactory.CreateObject(Of FENSALIXPreviewPrintableItemContextCommand)(Me)
                m_cmdPreviewPrintableItem.IsSystemCommand = True
                m_cmdPreviewPrintableItem.IsVisible = True
            End If
            Return m_cmdPreviewPrintableItem
        End Get
        Set(ByVal Value As FENSALIXPreviewPrintableItemContextCommand)
            Commands.ReplaceCommand(m_cmdPreviewPrintableItem, Value)
            m_cmdPreviewPrintableItem = Value
        End Set
    End Property

    Dim m_cmdPreviewSSRSReport As FENSALIXPreviewSSRSReportContextCommand
    ''' <summary>
    ''' Uses the same lazy pattern; the name is used as it stands.
    ''' </summary>
    Public Property PreviewSSRSReportCommand() As FENSALIXPreviewSSRSReportContextCommand
        Get
            If m_cmdPreviewSSRSReport Is Nothing Then
                m_cmdPreviewSSRSReport = FENSALIXObjectFactory.CreateObject(Of FENSALIXPreviewSSRSReportContextCommand)(Me)
                m_cmdPreviewSSRSReport.IsSystemCommand = True
                m_cmdPreviewSSRSReport.IsVisible = True
            End If
            Return m_cmdPreviewSSRSReport
        End Get
        Set(ByVal Value As FENSALIXPreviewSSRSReportContextCommand)
            Commands.ReplaceCommand(m_cmdPreviewSSRSReport, Value)
            m_cmdPreviewSSRSReport = Value
        End Set
    End Property

    Dim m_cmdPreviewURLReport As FENSALIXPreviewURLReportContextCommand
    ''' <summary>
    ''' Uses the same lazy pattern for the URL preview command.
    ''' </summary>
    Public Property PreviewURLReportCommand() As FENSALIXPreviewURLReportContextCommand
        Get
            If m_cmdPreviewURLReport Is Nothing Then
                m_cmdPreviewURLReport = FENSALIXObjectFactory.CreateObject(Of FENSALIXPreviewURLReportContextCommand)(Me)
                m_cmdPreviewURLReport.IsSystemCommand = True
                m_cmdPreviewURLReport.IsVisible = True
            End If
            Return m_cmdPreviewURLReport
        End Get
        Set(ByVal Value As FENSALIXPreviewURLReportContextCommand)
            Commands.ReplaceCommand(m_cmdPreviewURLReport, Value)
            m_cmdPreviewURLReport = Value
        End Set
    End Property

    Protected Overrides Sub SetupCommands()
        ' Command events stay suspended while all the commands are added and Initialise binds
        ' them, and resume only after that.
        Commands.SuspendEvents = True

        Commands.EnsureCommandIsAdded(AuditDetailsCommand)

        ' Each getter read here creates its command on first use, so all seven previews plus the
        ' audit command are present before Initialise.
        Commands.EnsureCommandIsAdded(PreviewPaperReportCommand)
        Commands.EnsureCommandIsAdded(PreviewDocumentReportCommand)
        Commands.EnsureCommandIsAdded(PreviewURLReportCommand)
        Commands.EnsureCommandIsAdded(PreviewPrintableItemCommand)
        Commands.EnsureCommandIsAdded(PreviewSSRSReportCommand)
        Commands.EnsureCommandIsAdded(PreviewGridReportCommand)
        Commands.EnsureCommandIsAdded(PreviewExportReportCommand)

        ' Runs after every EnsureCommandIsAdded call, so Initialise receives the full set together
        ' with DataTable and this form.
        Commands.Initialise(DataTable, Me)

        Commands.SuspendEvents = False
    End Sub

    Protected Overrides Sub OnCreateDataSet(ByVal e As FENSALIXCreateDataSetEventArgs)
        ' The factory-built report dataset becomes the base DataSet that ReportDefinition casts.
        e.DataSet = FENSALIXObjectFactory.CreateObject(Of FENSALIXReportDataSet)(Me)
    End Sub

    Public Overrides Sub InitialiseFormForDataRow(ByVal Row As Object, _
     ByVal MakeFieldsReadOnly As Boolean)
        ' The base call runs first so that DataRow and ReportDefinition refer to the new row
        ' before anything here reads them.
        MyBase.InitialiseFormForDataRow(Row, MakeFieldsReadOnly)

        ' regenerate the seed to get consistant data
        FENSALIXSampleDataGenerator.RegenerateSeed()

        ' An Added row state marks a report that is not yet saved; any other state, Unchanged or
        ' Modified included, counts as existing.
        If DataRow.RowState = DataRowState.Added Then
            IsNew = True
        Else
            IsNew = False
        End If


        ' The data view data is made present before the original dataset's subreport columns are
        ' updated, the order these two calls keep.
        ReportDefinition.EnsureDataViewDataIsPresent()
        ReportDefinition.UpdateOriginalDataSetAllocatedSubReportColumns()

        ' Example: ReportName "Sales" gives the caption "Report Builder Wizard (Sales)".
        Text = "Report Builder Wizard (" & DataRow.ReportName & ")"

    End Sub

    Public Overrides Sub OnWizardInitialise()
        ' The order of these sixteen calls is the order of the steps; each step is then shown or
        ' skipped through OnWizardShouldStepOccur.
        AddWizardStep(FENSALIXObjectFactory.CreateObject(Of FENSALIXReportBuilderStep_PickFormats)(Me))
        AddWizardStep(FENSALIXObjectFactory.CreateObject(Of FENSALIXReportBuilderStep_SelectSQLReportURL)(Me))
        AddWizardStep(FENSALIXObjectFactory.CreateObject(Of FENSALIXReportBuilderStep_SelectWebReportURL)(Me))
        AddWizardStep(FENSALIXObjectFactory.CreateObject(Of FENSALIXReportBuilderStep_SelectLinkedReport)(Me))
        AddWizardStep(FENSALIXObjectFactory.CreateObject(Of FENSALIXReportBuilderStep_PickDataSource)(Me))
        AddWizardStep(FENSALIXObjectFactory.CreateObject(Of FENSALIXReportBuilderStep_PickColumns)(Me))
        AddWizardStep(FENSALIXObjectFactory.CreateObject(Of FENSALIXReportBuilderStep_PickCriteria)(Me))
        AddWizardStep(FENSALIXObjectFactory.CreateObject(Of FENSALIXReportBuilderStep_FilterAndSort)(Me))
        AddWizardStep(FENSALIXObjectFactory.CreateObject(Of FENSALIXReportBuilderStep_PickSubreports)(Me))
        AddWizardStep(FENSALIXObjectFactory.CreateObject(Of FENSALIXReportBuilderStep_SubreportLayout)(Me))
        AddWizardStep(FENSALIXObjectFactory.CreateObject(Of FENSALIXReportBuilderStep_PaperLayout)(Me))
        AddWizardStep(FENSALIXObjectFactory.CreateObject(Of FENSALIXReportBuilderStep_ChartLayout)(Me))
        AddWizardStep(FENSALIXObjectFactory.CreateObject(Of FENSALIXReportBuilderStep_DocumentLayout)(Me))
        AddWizardStep(FENSALIXObjectFactory.CreateObject(Of FENSALIXReportBuilderStep_ExportLayout)(Me))
        AddWizardStep(FENSALIXObjectFactory.CreateObject(Of FENSALIXReportBuilderStep_AllocatePermissions)(Me))
        AddWizardStep(FENSALIXObjectFactory.CreateObject(Of FENSALIXReportBuilderStep_FinalWizardStep)(Me))
    End Sub

    '''<Summary> 
    '''Determines the sub reports are applicable for the given report on given options and settings
    '''</Summary> 
    Public ReadOnly Property SubReportsAreApplicable(ByVal ReportRow As FENSALIX_ReportRow) As Boolean
        Get

            ' Guards the argument before any of its flags are read.
            FENSALIXCheck.CheckNotNothing(ReportRow, "ReportRow")

            ' For message reports only the restricted switch and a non-Standard type count; the
            ' paper and document flags are ignored.
            If ReportRow.IsMessage.GetValueOrDefault() Then
                Return (Not FENSALIXFeatures.RestrictedReportBuilder AndAlso Not ReportRow.ReportTypeID.GetValueOrDefault() = ReportType.Standard)
            ElseIf FENSALIXFeatures.RestrictedReportBuilder Then
                Return False
            Else
                ' Flags with no value count as False through GetValueOrDefault. Example: IsPaper
                ' with a Standard type gives True; IsDocument with a non-Standard type gives True;
                ' IsPaper with a non-Standard type and no document flag gives False.
                Return (ReportRow.IsPaper.GetValueOrDefault() AndAlso ReportRow.ReportTypeID.GetValueOrDefault() = ReportType.Standard) OrElse
                (ReportRow.IsDocument.GetValueOrDefault() AndAlso Not ReportRow.ReportTypeID.GetValueOrDefault() = ReportType.Standard)
            End If

        End Get
    End Property

    Public Overrides Function GetHelpAdditionalContextDataSourceIDs() As IEnumerable(Of Guid)
        ' Returns Nothing, not an empty sequence, when there is no row or when the row's dataset
        ' is not a FENSALIXReportDataSet, since TryCast gives Nothing in that case.
        Dim r As FENSALIX_ReportRow = DataRow
        If r Is Nothing Then
            Return Nothing
        Else
            Dim dst As FENSALIXReportDataSet = TryCast(r.Table.DataSet, FENSALIXReportDataSet)
            If dst Is Nothing Then
                Return Nothing
            Else
                Return dst.GetAllReportDataSourceIDs(True, Nothing)
            End If
        End If
    End Function

    ''' <summary>
    ''' Always returns a list, which stays empty when there is no row. Example: no ReportSourceID
    ''' with IsPaper and IsChart set gives "ReportSource:Standard", "ReportType:IsChart" and
    ''' "ReportType:IsPaper".
    ''' </summary>
    Public Overrides Function GetHelpAdditionalContexts() As IEnumerable(Of String)
        Dim list As New List(Of String)
        Dim r As FENSALIX_ReportRow = DataRow
        If Not r Is Nothing Then
            ' An unset source is reported as Standard, the same default that
            ' OnWizardShouldStepOccur uses.
            Dim rs As ReportSource = ReportSource.Standard

            If r.ReportSourceID.HasValue Then
                rs = r.ReportSourceID.Value
            End If

            list.Add("ReportSource:" & rs.ToString)

            If r.IsChart Then list.Add("ReportType:IsChart")
            If r.IsDocument Then list.Add("ReportType:IsDocument")
            If r.IsEmail Then list.Add("ReportType:IsEmail")
            If r.IsExport Then list.Add("ReportType:IsExport")
            If r.IsGrid Then list.Add("ReportType:IsGrid")
            If r.IsMessage Then list.Add("ReportType:IsMessage")
            If r.IsPaper Then list.Add("ReportType:IsPaper")
            If r.IsReport Then list.Add("ReportType:IsReport")
            If r.IsSMS Then list.Add("ReportType:IsSMS")


            If r.PaperLayoutOptionID = 1 Then list.Add("ReportLayoutOption.CustomLayout")
        End If
        Return list
    End Function

    ''' <summary>
    ''' Whether or not a particular wizard step should occur
    ''' given its type
    ''' </summary>
    Public Overrides Sub OnWizardShouldStepOccur(ByVal sender As Object, ByVal e As WizardOccurArgs)

        ' Reads the row from ReportDefinition rather than from DataRow, so the decision follows
        ' the definition being edited.
        Dim rwReport As FENSALIX_ReportRow = ReportDefinition.ReportRow

        Dim rs As ReportSource = ReportSource.Standard
        If rwReport.ReportSourceID.HasValue Then rs = rwReport.ReportSourceID.Value

        Select Case rs
            Case ReportSource.Standard
                ' In the Standard branch only the step types tested here are assigned.
                ' PickCriteria, AllocatePermissions and FinalWizardStep keep whatever
                ' ShouldStepOccur value the caller passed in.
                If FENSALIXTypeLibrary.IsSameOrInheritedFrom(e.WizardStep, GetType(FENSALIXReportBuilderStep_PickFormats)) Then
                    e.ShouldStepOccur = Not FENSALIXFeatures.RestrictedReportBuilder
                ElseIf FENSALIXTypeLibrary.IsSameOrInheritedFrom(e.WizardStep, GetType(FENSALIXReportBuilderStep_PickDataSource)) Then
                    e.ShouldStepOccur = Not FENSALIXFeatures.RestrictedReportBuilder
                ElseIf FENSALIXTypeLibrary.IsSameOrInheritedFrom(e.WizardStep, GetType(FENSALIXReportBuilderStep_PickColumns)) Then
                    e.ShouldStepOccur = Not FENSALIXFeatures.RestrictedReportBuilder
                ElseIf FENSALIXTypeLibrary.IsSameOrInheritedFrom(e.WizardStep, GetType(FENSALIXReportBuilderStep_FilterAndSort)) Then
                    e.ShouldStepOccur = Not FENSALIXFeatures.RestrictedReportBuilder
                ElseIf FENSALIXTypeLibrary.IsSameOrInheritedFrom(e.WizardStep, GetType(FENSALIXReportBuilderStep_PaperLayout)) Then
                    ' .Value requires IsPaper to hold a value; Nullable.Value throws
                    ' InvalidOperationException when it is empty.
                    e.ShouldStepOccur = rwReport.IsPaper.Value
                ElseIf FENSALIXTypeLibrary.IsSameOrInheritedFrom(e.WizardStep, GetType(FENSALIXReportBuilderStep_ChartLayout)) Then
                    ' Len of Nothing is 0. Example: IsChart and IsPaper with an empty
                    ' PaperLayoutCustom shows the chart step, but a non-empty custom layout hides
                    ' it.
                    e.ShouldStepOccur = Not FENSALIXFeatures.RestrictedReportBuilder AndAlso _
                     (rwReport.IsChart.GetValueOrDefault() AndAlso Not (rwReport.IsPaper.GetValueOrDefault() AndAlso Len(rwReport.PaperLayoutCustom) <> 0))

                ElseIf FENSALIXTypeLibrary.IsSameOrInheritedFrom(e.WizardStep, GetType(FENSALIXReportBuilderStep_DocumentLayout)) Then
                    ' Like the paper step, this needs IsDocument to hold a value.
                    e.ShouldStepOccur = rwReport.IsDocument.Value
                ElseIf FENSALIXTypeLibrary.IsSameOrInheritedFrom(e.WizardStep, GetType(FENSALIXReportBuilderStep_ExportLayout)) Then
                    e.ShouldStepOccur = Not FENSALIXFeatures.RestrictedReportBuilder AndAlso rwReport.IsExport.Value
                ElseIf FENSALIXTypeLibrary.IsSame(e.WizardStep, GetType(FENSALIXReportBuilderStep_PickSubreports)) OrElse
                 (FENSALIXTypeLibrary.IsSameOrInheritedFrom(e.WizardStep, GetType(FENSALIXReportBuilderStep_SubreportLayout))) OrElse
                 FENSALIXTypeLibrary.IsSameOrInheritedFrom(e.WizardStep, GetType(FENSALIXReportBuilderStep_SelectSQLReportURL)) OrElse
                 FENSALIXTypeLibrary.IsSameOrInheritedFrom(e.WizardStep, GetType(FENSALIXReportBuilderStep_SelectWebReportURL)) OrElse
                 FENSALIXTypeLibrary.IsSameOrInheritedFrom(e.WizardStep, GetType(FENSALIXReportBuilderStep_SelectLinkedReport)) Then
                    e.ShouldStepOccur = False
                End If
            ' Every step gets a value here. Formats and the two subreport steps occur only when
            ' the builder is unrestricted, and permissions and the final step always occur.
            Case ReportSource.SQLReportServices
                e.ShouldStepOccur = _
                 (Not FENSALIXFeatures.RestrictedReportBuilder AndAlso FENSALIXTypeLibrary.IsSameOrInheritedFrom(e.WizardStep, GetType(FENSALIXReportBuilderStep_PickFormats))) OrElse _
                 (Not FENSALIXFeatures.RestrictedReportBuilder AndAlso FENSALIXTypeLibrary.IsSameOrInheritedFrom(e.WizardStep, GetType(FENSALIXReportBuilderStep_PickSubreports))) OrElse _
                 (Not FENSALIXFeatures.RestrictedReportBuilder AndAlso FENSALIXTypeLibrary.IsSameOrInheritedFrom(e.WizardStep, GetType(FENSALIXReportBuilderStep_SubreportLayout))) OrElse _
                 (FENSALIXTypeLibrary.IsSameOrInheritedFrom(e.WizardStep, GetType(FENSALIXReportBuilderStep_AllocatePermissions))) OrElse _
                 (FENSALIXTypeLibrary.IsSameOrInheritedFrom(e.WizardStep, GetType(FENSALIXReportBuilderStep_FinalWizardStep)))
            Case ReportSource.Standard
                e.ShouldStepOccur = _
                 (Not FENSALIXFeatures.RestrictedReportBuilder AndAlso FENSALIXTypeLibrary.IsSameOrInheritedFrom(e.WizardStep, GetType(FENSALIXReportBuilderStep_PickFormats))) OrElse _
                 (Not FENSALIXFeatures.RestrictedReportBuilder AndAlso FENSALIXTypeLibrary.IsSameOrInheritedFrom(e.WizardStep, GetType(FENSALIXReportBuilderStep_SelectSQLReportURL))) OrElse _
                 (FENSALIXTypeLibrary.IsSameOrInheritedFrom(e.WizardStep, GetType(FENSALIXReportBuilderStep_AllocatePermissions))) OrElse _
                 (FENSALIXTypeLibrary.IsSameOrInheritedFrom(e.WizardStep, GetType(FENSALIXReportBuilderStep_FinalWizardStep)))
            ' For URL sources the web-URL selection step takes the place of the data, column and
            ' layout steps; every other step is hidden.
            Case ReportSource.URL
                e.ShouldStepOccur = _
                 (Not FENSALIXFeatures.RestrictedReportBuilder AndAlso FENSALIXTypeLibrary.IsSameOrInheritedFrom(e.WizardStep, GetType(FENSALIXReportBuilderStep_PickFormats))) OrElse _
                 (Not FENSALIXFeatures.RestrictedReportBuilder AndAlso FENSALIXTypeLibrary.IsSameOrInheritedFrom(e.WizardStep, GetType(FENSALIXReportBuilderStep_SelectWebReportURL))) OrElse _
                 (FENSALIXTypeLibrary.IsSameOrInheritedFrom(e.WizardStep, GetType(FENSALIXReportBuilderStep_AllocatePermissions))) OrElse _
                 (FENSALIXTypeLibrary.IsSameOrInheritedFrom(e.WizardStep, GetType(FENSALIXReportBuilderStep_FinalWizardStep)))
            ' For linked sources the linked-report selection step replaces the others in the same
            ' way. Source values with no Case leave ShouldStepOccur as it came in.
            Case ReportSource.Linked
                e.ShouldStepOccur = _
                 (Not FENSALIXFeatures.RestrictedReportBuilder AndAlso FENSALIXTypeLibrary.IsSameOrInheritedFrom(e.WizardStep, GetType(FENSALIXReportBuilderStep_PickFormats))) OrElse _
                 (Not FENSALIXFeatures.RestrictedReportBuilder AndAlso FENSALIXTypeLibrary.IsSameOrInheritedFrom(e.WizardStep, GetType(FENSALIXReportBuilderStep_SelectLinkedReport))) OrElse _
                 (FENSALIXTypeLibrary.IsSameOrInheritedFrom(e.WizardStep, GetType(FENSALIXReportBuilderStep_AllocatePermissions))) OrElse _
                 (FENSALIXTypeLibrary.IsSameOrInheritedFrom(e.WizardStep, GetType(FENSALIXReportBuilderStep_FinalWizardStep)))
        End Select
    End Sub

    Public Overrides Sub OnWizardFinish(ByVal Sender As Object, ByVal e As EventArgs)
        ' The result is set before the base runs, so whatever the base finish does, the form
        ' already carries OK.
        MyBase.DialogResult = DialogResult.OK
        MyBase.OnWizardFinish(Sender, e)
    End Sub

    Public Overrides Sub OnWizardCancel(ByVal Sender As Object, ByVal e As CancelEventArgs)
        ' Cancel follows the same order, setting the result before the base handler receives the
        ' CancelEventArgs.
        MyBase.DialogResult = DialogResult.Cancel
        MyBase.OnWizardCancel(Sender, e)
    End Sub

    Protected Overrides Function GetChangesText() As String
        ' The base change text always passes through the overridable hook, which by default
        ' returns it unchanged.
        Dim str As String = MyBase.GetChangesText()
        Return SetTextBasedOnWizardTypeFromText(str)
    End Function

    <Obsolete("This method has been renamed SetTextBasedOnWizardTypeFromControl()")>
    Public Sub SetTextBasedOnWizardType(ByVal ctl As Control)
        SetTextBasedOnWizardTypeFromControl(ctl)
    End Sub

    ''' <summary>
    ''' Empty by default; subclasses override it to adjust a control's text.
    ''' </summary>
    Public Overridable Sub SetTextBasedOnWizardTypeFromControl(ByVal ctl As Control)
        '' do nothing - use this when overriding
    End Sub

    <Obsolete("This method has been renamed SetTextBasedOnWizardTypeFromText()")>
    Public Function SetTextBasedOnWizardType(ByVal text As String) As String
        Return SetTextBasedOnWizardTypeFromText(text)
    End Function

    ''' <summary>
    ''' Fulfils the interface member SetTextBasedOnWizardType under a different name; the default
    ''' returns the text untouched, and Nothing passes through as Nothing.
    ''' </summary>
    Public Overridable Function SetTextBasedOnWizardTypeFromText(ByVal text As String) As String Implements ICCCMessageWizard.SetTextBasedOnWizardType
        Return text
    End Function

End Class
