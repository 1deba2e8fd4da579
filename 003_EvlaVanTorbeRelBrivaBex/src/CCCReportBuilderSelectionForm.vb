' Shows report definitions and message definitions on two tabs, each with its own grid, a report
' toolbar and an overflow button for extra commands. The constructor builds both toolbars. OnLoad
' wires the grids' commands, loads the data and hides each tab unless its feature pair is enabled.
' After that, row selection and data changes re-bind each toolbar to its grid's current row, and
' tab switches load or refresh the visible grid. Each command property creates its command lazily
' and, when replaced, re-runs SetupCommands for its grid. In a development environment the report
' grid also merges in report definitions read from JSON files on disk.
Imports System.ComponentModel
Imports EvlaVan.TorbeRel.VallaDor
Public Class CCCReportBuilderSelectionForm

    ''' <summary>
    ''' The toolbars are built after InitializeComponent because their positions are taken from
    ''' designer controls (the grids' right edges and the overflow buttons' tops). Those controls
    ''' must already exist, or the position calculations would fail.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        CreateMessageToolbar()
        CreateReportToolbar()
        ' Hands each grid its overflow button. SetupCommands later fills that button with the
        ' grid's extra commands.
        grdReports.AddCustomButtons(btnOtherReportCmds)
        grdMessages.AddCustomButtons(btnOtherMessageCmds)

    End Sub

#Region " Toolbar "


    ''' <summary>
    ''' Declared WithEvents so that Handles clauses can attach to it. Only
    ''' ReportToolbar.CommandExecuting is handled in this class.
    ''' </summary>
    Public WithEvents MessageToolbar As CCCReportToolbar

    Public WithEvents ReportToolbar As CCCReportToolbar

    ''' <summary>
    ''' Creates the message tab's toolbar through the object factory and places it at the bottom
    ''' right of the message page. Preview commands are hidden because this toolbar is only used for
    ''' sending.
    ''' </summary>
    Private Sub CreateMessageToolbar()
        MessageToolbar = CCCObjectFactory.CreateObject(Of CCCReportToolbar)()
        MessageToolbar.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        MessageToolbar.AutoSize = True
        MessageToolbar.AutoSizeMode = AutoSizeMode.GrowAndShrink
        MessageToolbar.BackColor = Color.Transparent
        MessageToolbar.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        MessageToolbar.IsLinkedReport = False
        MessageToolbar.MyContext = Nothing
        MessageToolbar.Name = "MessageToolbar"
        MessageToolbar.PreviewGridCommand.IsVisible = False
        MessageToolbar.PreviewSSRSCommand.IsVisible = False
        MessageToolbar.PreviewURLCommand.IsVisible = False
        ' The fixed size is set before the location. The X position is then computed from this
        ' width, so the toolbar's right edge lines up with grdMessages' right edge, e.g. a grid
        ' ending at 900 puts the toolbar at X = 900 - 383 = 517.
        MessageToolbar.Size = New System.Drawing.Size(383, 32)
        MessageToolbar.Location = New System.Drawing.Point(grdMessages.Right - MessageToolbar.Width, btnOtherMessageCmds.Top)
        MessageToolbar.TabIndex = 5
        pgMessage.Controls.Add(MessageToolbar)
        ' Added last and brought to front so that it draws above the grid and the overflow button
        ' it sits level with.
        MessageToolbar.BringToFront()


    End Sub

    ''' <summary>
    ''' Mirrors CreateMessageToolbar for the report tab. It hides the sending commands instead of
    ''' the preview ones, so report definitions can be previewed but not sent from here.
    ''' </summary>
    Private Sub CreateReportToolbar()
        ReportToolbar = CCCObjectFactory.CreateObject(Of CCCReportToolbar)
        ReportToolbar.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        ReportToolbar.AutoSize = True
        ReportToolbar.AutoSizeMode = AutoSizeMode.GrowAndShrink
        ReportToolbar.BackColor = Color.Transparent
        ReportToolbar.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        ReportToolbar.IsLinkedReport = False
        ReportToolbar.MyContext = Nothing
        ReportToolbar.Name = "ReportToolbar"
        ReportToolbar.SendDocumentCommand.IsVisible = False
        ReportToolbar.SendEmailCommand.IsVisible = False
        ReportToolbar.SendSMSCommand.IsVisible = False
        ReportToolbar.SendNotificationCommand.IsVisible = False
        ReportToolbar.Size = New System.Drawing.Size(383, 32)
        ' Right-aligned to grdReports and level with btnOtherReportCmds. With the bottom-right
        ' anchor it keeps that place when the form is resized.
        ReportToolbar.Location = New System.Drawing.Point(grdReports.Right - ReportToolbar.Width, btnOtherReportCmds.Top)
        ReportToolbar.TabIndex = 5
        pgReport.Controls.Add(ReportToolbar)
        ReportToolbar.BringToFront()
    End Sub

#End Region

    ''' <summary>
    ''' The order matters: grids and commands are set up first, then tab visibility and the status
    ''' labels, and only then the base OnLoad. Load handlers in the base chain therefore see the
    ''' finished state.
    ''' </summary>
    Protected Overrides Sub OnLoad(e As EventArgs)
        If Not CCCEnvironmentLibrary.IsDesignTime Then
            InitialiseForm()
        End If
        ' A tab shows only when both its basic and advanced feature are on. For example, with
        ' reporting and advanced reporting on but messaging off, only the report tab is visible.
        pgReport.TabVisible = (CCCFeatures.IsReportingEnabled AndAlso CCCFeatures.IsAdvancedReportingEnabled)
        pgMessage.TabVisible = (CCCFeatures.IsMessagingEnabled AndAlso CCCFeatures.IsAdvancedMessagingEnabled)
        SetSendingPausedAndMaxRateExceeded()
        MyBase.OnLoad(e)
    End Sub

    ''' <summary>
    ''' Runs only at run time, from OnLoad. Only grdMessages gets a new-record command here, while
    ''' both grids get delete and details commands. Each grid is loaded before its commands are set
    ''' up.
    ''' </summary>
    Protected Overridable Sub InitialiseForm()
        grdMessages.NewRecordCommand = CCCObjectFactory.CreateObject(Of CCCNewMessageCommand)(Me)
        grdMessages.DeleteCommand = CCCObjectFactory.CreateObject(Of CCCReportDeleteCommand)(Me)
        grdReports.DeleteCommand = CCCObjectFactory.CreateObject(Of CCCReportDeleteCommand)(Me)

        grdMessages.ViewDetailsCommand = CCCObjectFactory.CreateObject(Of CCCReportDetailsCommand)(Me)
        grdReports.ViewDetailsCommand = CCCObjectFactory.CreateObject(Of CCCReportDetailsCommand)(Me)

        LoadGrid(grdReports)
        SetupCommands(grdReports)

        LoadGrid(grdMessages)
        SetupCommands(grdMessages)
    End Sub

    ''' <summary>
    ''' Registers the grid's extra commands in the grid's command list, then gives the overflow
    ''' button its own ordered list. In that list Export comes before Import, unlike the
    ''' registration order. Every command setter calls this again, so it may run many times.
    ''' </summary>
    Protected Overridable Sub SetupCommands(Grid As CCCWinDataGrid)
        Dim C As CCCCommandList
        Dim Commands As List(Of ICCCCommand)
        If Grid Is grdReports Then
            C = ReportCommands
            ' Grid command-list events are suspended while commands are added and switched back on
            ' at the end. If anything between throws, SuspendEvents stays True.
            C.SuspendEvents = True
            C.EnsureCommandIsAdded(CopyReportCommand)
            C.EnsureCommandIsAdded(ReplaceReportCommand)
            C.EnsureCommandIsAdded(ImportReportCommand)
            C.EnsureCommandIsAdded(ExportReportCommand)
            C.EnsureCommandIsAdded(ValidateReportCommand)
            C.EnsureCommandIsAdded(ConvertDocReportToDocMessageCommand)
            C.EnsureCommandIsAdded(ReportTemplatesCommand)
            ' FeatureUsageCommand and ReportPermissionAction are cached in single fields. The same
            ' instances are therefore added to both the report and the message command lists.
            C.EnsureCommandIsAdded(FeatureUsageCommand)
            C.EnsureCommandIsAdded(ReportPermissionAction)

            Commands = New List(Of ICCCCommand)
            Commands.Add(CopyReportCommand)
            Commands.Add(ReplaceReportCommand)
            Commands.Add(ExportReportCommand)
            Commands.Add(ImportReportCommand)
            Commands.Add(ValidateReportCommand)
            Commands.Add(ConvertDocReportToDocMessageCommand)
            Commands.Add(ReportTemplatesCommand)
            Commands.Add(FeatureUsageCommand)
            Commands.Add(ReportPermissionAction)
            btnOtherReportCmds.SetCommands(grdReports, Commands)
            C.SuspendEvents = False
        Else
            C = MessageCommands
            C.SuspendEvents = True
            C.EnsureCommandIsAdded(CopyMessageCommand)
            C.EnsureCommandIsAdded(ReplaceMessageCommand)
            C.EnsureCommandIsAdded(ImportMessageCommand)
            C.EnsureCommandIsAdded(ExportMessageCommand)
            C.EnsureCommandIsAdded(ValidateMessageCommand)
            C.EnsureCommandIsAdded(ConvertDocMessageToDocReportCommand)
            C.EnsureCommandIsAdded(EmailSignaturesCommand)
            C.EnsureCommandIsAdded(FeatureUsageCommand)
            C.EnsureCommandIsAdded(ReportPermissionAction)
            C.EnsureCommandIsAdded(FromAddressCommand)
            C.EnsureCommandIsAdded(MessageSMSTypeCommand)

            Commands = New List(Of ICCCCommand)
            Commands.Add(CopyMessageCommand)
            Commands.Add(ReplaceMessageCommand)
            Commands.Add(ExportMessageCommand)
            Commands.Add(ImportMessageCommand)
            Commands.Add(ValidateMessageCommand)
            Commands.Add(ConvertDocMessageToDocReportCommand)
            Commands.Add(EmailSignaturesCommand)
            Commands.Add(FeatureUsageCommand)
            Commands.Add(ReportPermissionAction)
            Commands.Add(FromAddressCommand)
            Commands.Add(MessageSMSTypeCommand)
            btnOtherMessageCmds.SetCommands(grdMessages, Commands)
            C.SuspendEvents = False
        End If
    End Sub

    ''' <summary>
    ''' Reloads both grids. LoadGrid skips whichever grid is not visible.
    ''' </summary>
    Protected Overridable Sub LoadAllGrids()
        LoadGrid(grdReports)
        LoadGrid(grdMessages)
    End Sub

    ''' <summary>
    ''' Does nothing for a hidden grid. Otherwise it creates a fresh report table that ignores
    ''' report permissions while loading, asks GetReportDataView for the report or message view of
    ''' it, and binds both to the grid. It then shows or hides the new-record command from the
    ''' restricted-builder flag. That needs Grid.NewRecordCommand to be set; for grdMessages,
    ''' InitialiseForm assigns it first.
    ''' </summary>
    Protected Overridable Sub LoadGrid(Grid As CCCWinDataGrid)
        If Grid.Visible Then
            Dim vw As CCCDataViewDataSet = Nothing
            Dim tblReport As CCC_ReportDataTable = CCCObjectFactory.CreateObject(Of CCC_ReportDataTable)(Me)
            tblReport.IgnoreReportPermissionsWhenLoading = True
            ' The view flag is True only for grdMessages. That is how one table type serves both
            ' tabs.
            vw = GetReportDataView(tblReport, Grid Is grdMessages)
            Grid.SetDataSource(tblReport, vw)
            Grid.NewRecordCommand.IsEnabled = Not (CCCFeatures.RestrictedReportBuilder)
            Grid.NewRecordCommand.IsVisible = Not (CCCFeatures.RestrictedReportBuilder)
        End If
    End Sub

    ''' <summary>
    ''' Overridable hook so that derived forms can supply a different view. By default the table
    ''' builds it.
    ''' </summary>
    Protected Overridable Function GetReportDataView(Table As CCC_ReportDataTable, IsMessageView As Boolean) As CCCDataViewDataSet
        Return Table.CreateDataViewForBuilderScreen(IsMessageView)
    End Function



    ''' <summary>
    ''' Any selected tab other than pgReport resolves to the message grid.
    ''' </summary>
    Public Overrides Function FindGrid() As ICCCDataGrid
        If tabReportType.SelectedTab Is pgReport Then
            Return grdReports
        Else
            Return grdMessages
        End If
    End Function

    ''' <summary>
    ''' Uses the same tab test as FindGrid, so the grid and toolbar returned for a given tab always
    ''' belong together.
    ''' </summary>
    Public Overridable Function FindToolbar() As CCCReportToolbar
        If tabReportType.SelectedTab Is pgReport Then
            Return ReportToolbar
        Else
            Return MessageToolbar
        End If
    End Function

    ''' <summary>
    ''' Refuses to open unless at least one basic feature (reporting or messaging) and at least one
    ''' advanced feature (advanced reporting or advanced messaging) are enabled. The base class
    ''' checks run only after both tests pass.
    ''' </summary>
    Public Overrides Sub ThrowExceptionIfFormShouldNotBeOpened()
        If Not CCCFeatures.IsReportingEnabled AndAlso Not CCCFeatures.IsMessagingEnabled Then
            Throw New CCCBusinessException(Me.Text & " form cannot be opened, neither the reporting or messaging feature is enabled")
        End If

        If Not CCCFeatures.IsAdvancedReportingEnabled AndAlso Not CCCFeatures.IsAdvancedMessagingEnabled Then
            Throw New CCCBusinessException(Me.Text & " form cannot be opened, neither the advanced reporting (Report building) or advanced messaging (Message building) is not enabled")
        End If
        MyBase.ThrowExceptionIfFormShouldNotBeOpened()
    End Sub

    Protected Overridable Sub SelectedReportChanged(sender As Object, e As EventArgs)
        SetToolbar(grdReports, ReportToolbar)
    End Sub

    Protected Overridable Sub SelectedMessageChanged(sender As Object, e As EventArgs)
        SetToolbar(grdMessages, MessageToolbar)
    End Sub

    ''' <summary>
    ''' Binds the toolbar to the grid's current selection through the report library. The selection
    ''' and data-change handlers all go through this overridable method.
    ''' </summary>
    Protected Overridable Sub SetToolbar(Grid As CCCWinDataGrid, Toolbar As CCCReportToolbar)
        CCCReportLibrary.SetReportToolbar(Grid, Toolbar, True, False)
    End Sub

    ''' <summary>
    ''' Starts from the base owners and adds only the toolbar of the tab currently selected, so the
    ''' command owners follow the active tab. The function name serves as the result variable.
    ''' </summary>
    Public Overrides Function GetCommandOwnerList() As System.Collections.Generic.List(Of ICCCCommandOwner)
        GetCommandOwnerList = MyBase.GetCommandOwnerList
        GetCommandOwnerList.Add(FindToolbar)
    End Function

    ''' <summary>
    ''' Fills an empty DataSourceDescription cell for every non-header row. Text already in the cell
    ''' is never overwritten, because every branch checks that the cell is blank first. Rows whose
    ''' table has no such column are left alone.
    ''' </summary>
    Private Sub AnyGrid_FormattingRow(sender As Object, e As Janus.Windows.GridEX.RowLoadEventArgs) Handles grdMessages.FormattingRow, grdReports.FormattingRow
        If e.Row.RowType <> Janus.Windows.GridEX.RowType.ColumnHeader AndAlso e.Row.Table.Columns.Contains("DataSourceDescription") Then
            Dim ReportRow As CCC_ReportRow
            Dim GridCell As Janus.Windows.GridEX.GridEXCell
            GridCell = e.Row.Cells("DataSourceDescription")
            ReportRow = TryCast(CCCJanusGridExLibrary.FindDataRowForGridRow(GridCell.Row), CCC_ReportRow)
            ' A caption override wins. For example, an override "Sales feed" on a blank cell shows
            ' "Sales feed". With an override but non-blank text, control falls through to the
            ' later branches, which also leave text in place.
            If ReportRow IsNot Nothing AndAlso Len(ReportRow.DataSourceCaptionOverride) > 0 AndAlso Len(GridCell.Text) = 0 Then
                GridCell.Text = ReportRow.DataSourceCaptionOverride
            ElseIf ReportRow IsNot Nothing AndAlso ReportRow.ReportSourceID = ReportSource.Standard Then
                If Len(GridCell.Text) = 0 Then
                    If Len(ReportRow.LinkedReportDatabase) > 0 Then
                        Dim C As Janus.Windows.GridEX.GridEXFormatStyle
                        C = New Janus.Windows.GridEX.GridEXFormatStyle
                        C.ForeColor = SystemColors.GrayText
                        GridCell.FormatStyle = C
                        GridCell.Text = "Linked Data Source"
                    Else
                        ' A null DataSourceID is looked up as the default Guid. If the lookup
                        ' returns nothing, or a data set with no DataSource rows, the cell shows a
                        ' red "(Invalid DataSource)".
                        Dim DS As CCCDataSourceDataSet = CCCMetaData.FindDataSource(ReportRow.DataSourceID.GetValueOrDefault())
                        If DS IsNot Nothing AndAlso DS.DataSource.Count > 0 Then
                            GridCell.Text = DS.DataSourceRow.Caption
                        Else
                            Dim C As Janus.Windows.GridEX.GridEXFormatStyle
                            C = New Janus.Windows.GridEX.GridEXFormatStyle
                            C.ForeColor = Color.Red
                            GridCell.FormatStyle = C
                            GridCell.Text = "(Invalid DataSource)"
                        End If
                    End If
                End If
            Else
                If Len(GridCell.Text) = 0 Then
                    Dim C As Janus.Windows.GridEX.GridEXFormatStyle
                    C = New Janus.Windows.GridEX.GridEXFormatStyle
                    C.ForeColor = SystemColors.GrayText
                    GridCell.FormatStyle = C
                    GridCell.Text = "Not Applicable"
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The details form depends on the grid: report rows open CCCReportBuilder and message rows
    ''' open CCCMessageBuilder.
    ''' </summary>
    Private Sub grdReports_CreateDetailsForm(sender As Object, e As BrivaBexDetailsFormEventArgs) Handles grdReports.CreateDetailsForm
        e.DetailsForm = CCCObjectFactory.CreateObject(Of CCCReportBuilder)(Me)
    End Sub

    Private Sub grdMessages_CreateDetailsForm(sender As Object, e As BrivaBexDetailsFormEventArgs) Handles grdMessages.CreateDetailsForm
        e.DetailsForm = CCCObjectFactory.CreateObject(Of CCCMessageBuilder)(Me)
    End Sub

    ''' <summary>
    ''' A data change on either grid re-binds both toolbars. Each one then reflects its own grid's
    ''' current row after any reload.
    ''' </summary>
    Private Sub AnyGrid_DataChanged(sender As Object, e As EventArgs) Handles grdReports.DataChanged, grdMessages.DataChanged
        SetToolbar(grdReports, ReportToolbar)
        SetToolbar(grdMessages, MessageToolbar)
    End Sub


    Private Sub grdReports_SelectedRowChanged(sender As Object, e As EventArgs) Handles grdReports.SelectedRowChanged
        SelectedReportChanged(sender, e)
    End Sub


    Private Sub grdMessages_SelectedRowChanged(sender As Object, e As EventArgs) Handles grdMessages.SelectedRowChanged
        SelectedMessageChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Set once the message grid has been loaded by the first switch to the message tab. Later
    ''' switches only refresh it.
    ''' </summary>
    Private m_blnMessageTabInitialised As Boolean = False

    ''' <summary>
    ''' Ignored in the designer or while the form is not yet visible. The first visible switch to
    ''' the message tab does a full LoadGrid; later switches to either tab call
    ''' ReloadListToShowChangedData on that tab's grid.
    ''' </summary>
    Private Sub tabReportType_SelectedTabChanged(sender As Object, e As Janus.Windows.UI.Tab.TabEventArgs) Handles tabReportType.SelectedTabChanged
        If CCCEnvironmentLibrary.IsDesignTime OrElse Not Visible Then
            'Do nothing when in designer or not Visible and selected tab changes
        ElseIf tabReportType.SelectedTab Is pgMessage AndAlso Not m_blnMessageTabInitialised Then
            LoadGrid(grdMessages)
            m_blnMessageTabInitialised = True
        ElseIf tabReportType.SelectedTab Is pgMessage Then
            grdMessages.ReloadListToShowChangedData()
        Else
            grdReports.ReloadListToShowChangedData()
        End If
    End Sub

#Region " Message Grid "

    Private m_cmdConvertDocMessageToDocReport As CCCConvertDocMessageToDocReport
    ''' <summary>
    ''' With Content serialization, designer code sets this command's properties through the getter
    ''' rather than assigning a new instance, so the getter's lazy creation supplies the object.
    ''' This pattern repeats for every command property below.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    <Category("Commands - Messages")>
    Public Property ConvertDocMessageToDocReportCommand() As CCCConvertDocMessageToDocReport
        Get
            ' Created on first read, marked as a system command and cached. Every later read
            ' returns the same instance until the setter replaces it.
            If m_cmdConvertDocMessageToDocReport Is Nothing Then
                Dim Command As CCCConvertDocMessageToDocReport
                Command = CCCObjectFactory.CreateObject(Of CCCConvertDocMessageToDocReport)(Me)
                Command.IsSystemCommand = True
                m_cmdConvertDocMessageToDocReport = Command
            End If
            Return m_cmdConvertDocMessageToDocReport
        End Get
        Set(value As CCCConvertDocMessageToDocReport)
            m_cmdConvertDocMessageToDocReport = value
            SetupCommands(grdMessages)
        End Set
    End Property

    Private m_cmdCopyMessage As CCCCopyMessageCommand
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    <Category("Commands - Messages")>
    Public Property CopyMessageCommand() As CCCCopyMessageCommand
        Get
            If m_cmdCopyMessage Is Nothing Then
                Dim Command As CCCCopyMessageCommand
                Command = CCCObjectFactory.CreateObject(Of CCCCopyMessageCommand)(Me)
                Command.IsSystemCommand = True
                m_cmdCopyMessage = Command
            End If
            Return m_cmdCopyMessage
        End Get
        Set(value As CCCCopyMessageCommand)
            m_cmdCopyMessage = value
            SetupCommands(grdMessages)
        End Set
    End Property

    Private m_cmdReplaceMessage As CCCReplaceMessageCommand
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    <Category("Commands - Messages")>
    Public Property ReplaceMessageCommand() As CCCReplaceMessageCommand
        Get
            If m_cmdReplaceMessage Is Nothing Then
                Dim Command As CCCReplaceMessageCommand
                Command = CCCObjectFactory.CreateObject(Of CCCReplaceMessageCommand)(Me)
                Command.IsSystemCommand = True
                m_cmdReplaceMessage = Command
            End If
            Return m_cmdReplaceMessage
        End Get
        Set(value As CCCReplaceMessageCommand)
            m_cmdReplaceMessage = value
            SetupCommands(grdMessages)
        End Set
    End Property

    Private m_cmdImportMessage As CCCImportMessageCommand
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    <Category("Commands - Messages")>
    Public Property ImportMessageCommand() As CCCImportMessageCommand
        Get
            If m_cmdImportMessage Is Nothing Then
                Dim Command As CCCImportMessageCommand
                Command = CCCObjectFactory.CreateObject(Of CCCImportMessageCommand)(Me)
                Command.IsSystemCommand = True
                m_cmdImportMessage = Command
            End If
            Return m_cmdImportMessage
        End Get
        Set(value As CCCImportMessageCommand)
            m_cmdImportMessage = value
            SetupCommands(grdMessages)
        End Set
    End Property

    Private m_cmdExportMessage As CCCExportMessageCommand
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    <Category("Commands - Messages")>
    Public Property ExportMessageCommand() As CCCExportMessageCommand
        Get
            If m_cmdExportMessage Is Nothing Then
                Dim Command As CCCExportMessageCommand
                Command = CCCObjectFactory.CreateObject(Of CCCExportMessageCommand)(Me)
                ' Only this message command and ValidateMessageCommand get a custom description,
                ' worded for messages.
                Command.CommandDescription = "Export the Selected Message(s)"
                Command.IsSystemCommand = True
                m_cmdExportMessage = Command
            End If
            Return m_cmdExportMessage
        End Get
        Set(value As CCCExportMessageCommand)
            m_cmdExportMessage = value
            SetupCommands(grdMessages)
        End Set
    End Property

    ''' <summary>
    ''' Typed as the report validate command, but kept in its own field. It is a separate instance
    ''' from ValidateReportCommand and carries a message-specific description.
    ''' </summary>
    Private m_cmdValidateMessage As CCCValidateReportCommand
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    <Category("Commands - Messages")>
    Public Property ValidateMessageCommand() As CCCValidateReportCommand
        Get
            If m_cmdValidateMessage Is Nothing Then
                Dim Command As CCCValidateReportCommand
                Command = CCCObjectFactory.CreateObject(Of CCCValidateReportCommand)(Me)
                Command.CommandDescription = "Validate the Selected Message Definition(s)"
                Command.IsSystemCommand = True
                m_cmdValidateMessage = Command
            End If
            Return m_cmdValidateMessage
        End Get
        Set(value As CCCValidateReportCommand)
            m_cmdValidateMessage = value
            SetupCommands(grdMessages)
        End Set
    End Property


    Private m_cmdSignature As CCCEmailSignaturesCommand
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    <Category("Commands - Messages")>
    Public Property EmailSignaturesCommand() As CCCEmailSignaturesCommand
        Get
            If m_cmdSignature Is Nothing Then
                Dim Command As CCCEmailSignaturesCommand
                Command = CCCObjectFactory.CreateObject(Of CCCEmailSignaturesCommand)(Me)
                Command.IsSystemCommand = True
                m_cmdSignature = Command
            End If
            Return m_cmdSignature
        End Get
        Set(value As CCCEmailSignaturesCommand)
            m_cmdSignature = value
            SetupCommands(grdMessages)
        End Set
    End Property

    Private m_cmdFromAddress As CCCEmailFromAddressCommand
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    <Category("Commands - Messages")>
    Public Property FromAddressCommand() As CCCEmailFromAddressCommand
        Get
            If m_cmdFromAddress Is Nothing Then
                Dim Command As CCCEmailFromAddressCommand
                Command = CCCObjectFactory.CreateObject(Of CCCEmailFromAddressCommand)(Me)
                Command.IsSystemCommand = True
                m_cmdFromAddress = Command
            End If
            Return m_cmdFromAddress
        End Get
        Set(value As CCCEmailFromAddressCommand)
            m_cmdFromAddress = value
            SetupCommands(grdMessages)
        End Set
    End Property
    Private m_cmdMessageSMSType As CCCMessageSMSTypeCommand
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    <Category("Commands - Messages")>
    Public Property MessageSMSTypeCommand() As CCCMessageSMSTypeCommand
        Get
            If m_cmdMessageSMSType Is Nothing Then
                Dim Command As CCCMessageSMSTypeCommand
                Command = CCCObjectFactory.CreateObject(Of CCCMessageSMSTypeCommand)(Me)
                Command.IsSystemCommand = True
                m_cmdMessageSMSType = Command
            End If
            Return m_cmdMessageSMSType
        End Get
        Set(value As CCCMessageSMSTypeCommand)
            m_cmdMessageSMSType = value
            SetupCommands(grdMessages)
        End Set
    End Property

    ''' <summary>
    ''' The message grid's own command list, which SetupCommands fills while its events are
    ''' suspended.
    ''' </summary>
    Protected ReadOnly Property MessageCommands() As CCCCommandList
        Get
            Return grdMessages.GetCommands(True)
        End Get
    End Property

    ''' <summary>
    ''' Read-only access to the message grid for callers outside the form.
    ''' </summary>
    Public ReadOnly Property MessageDataGrid() As CCCWinDataGrid
        Get
            Return grdMessages
        End Get
    End Property

#End Region

#Region " Report Grid "

#Region " ConvertDocReportToDocMessageCommand Property "

    Private m_cmdConvertDocReportToDocMessage As CCCConvertDocReportToDocMessage
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    <Category("Commands - Reports")>
    Public Property ConvertDocReportToDocMessageCommand() As CCCConvertDocReportToDocMessage
        Get
            If m_cmdConvertDocReportToDocMessage Is Nothing Then
                Dim Command As CCCConvertDocReportToDocMessage
                Command = CCCObjectFactory.CreateObject(Of CCCConvertDocReportToDocMessage)(Me)
                Command.IsSystemCommand = True
                m_cmdConvertDocReportToDocMessage = Command
            End If
            Return m_cmdConvertDocReportToDocMessage
        End Get
        Set(value As CCCConvertDocReportToDocMessage)
            m_cmdConvertDocReportToDocMessage = value
            SetupCommands(grdReports)
        End Set
    End Property

#End Region

#Region " CopyReportCommand Property "

    Private m_cmdCopyReport As CCCCopyReportCommand
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    <Category("Commands - Reports")>
    Public Property CopyReportCommand() As CCCCopyReportCommand
        Get
            If m_cmdCopyReport Is Nothing Then
                Dim Command As CCCCopyReportCommand
                Command = CCCObjectFactory.CreateObject(Of CCCCopyReportCommand)(Me)
                Command.IsSystemCommand = True
                m_cmdCopyReport = Command
            End If
            Return m_cmdCopyReport
        End Get
        Set(value As CCCCopyReportCommand)
            m_cmdCopyReport = value
            SetupCommands(grdReports)
        End Set
    End Property

#End Region

#Region " ReplaceReportCommand Property "

    Private m_cmdReplaceReport As CCCReplaceReportCommand
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    <Category("Commands - Reports")>
    Public Property ReplaceReportCommand() As CCCReplaceReportCommand
        Get
            If m_cmdReplaceReport Is Nothing Then
                Dim Command As CCCReplaceReportCommand
                Command = CCCObjectFactory.CreateObject(Of CCCReplaceReportCommand)(Me)
                Command.IsSystemCommand = True
                m_cmdReplaceReport = Command
            End If
            Return m_cmdReplaceReport
        End Get
        Set(value As CCCReplaceReportCommand)
            m_cmdReplaceReport = value
            SetupCommands(grdReports)
        End Set
    End Property

#End Region

#Region " ImportReportCommand Property "

    Private m_cmdImportReport As CCCImportReportCommand
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    <Category("Commands - Reports")>
    Public Property ImportReportCommand() As CCCImportReportCommand
        Get
            If m_cmdImportReport Is Nothing Then
                Dim Command As CCCImportReportCommand
                Command = CCCObjectFactory.CreateObject(Of CCCImportReportCommand)(Me)
                Command.IsSystemCommand = True
                m_cmdImportReport = Command
            End If
            Return m_cmdImportReport
        End Get
        Set(value As CCCImportReportCommand)
            m_cmdImportReport = value
            SetupCommands(grdReports)
        End Set
    End Property

#End Region

#Region " ExportReportCommand Property "

    Private m_cmdExportReport As CCCExportReportCommand
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    <Category("Commands - Reports")>
    Public Property ExportReportCommand() As CCCExportReportCommand
        Get
            If m_cmdExportReport Is Nothing Then
                Dim Command As CCCExportReportCommand
                Command = CCCObjectFactory.CreateObject(Of CCCExportReportCommand)(Me)
                Command.IsSystemCommand = True
                m_cmdExportReport = Command
            End If
            Return m_cmdExportReport
        End Get
        Set(value As CCCExportReportCommand)
            m_cmdExportReport = value
            SetupCommands(grdReports)
        End Set
    End Property

#End Region

#Region " ValidateReportCommand Property "

    Private m_cmdValidateReport As CCCValidateReportCommand
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    <Category("Commands - Reports")>
    Public Property ValidateReportCommand() As CCCValidateReportCommand
        Get
            If m_cmdValidateReport Is Nothing Then
                Dim Command As CCCValidateReportCommand
                Command = CCCObjectFactory.CreateObject(Of CCCValidateReportCommand)(Me)
                Command.IsSystemCommand = True
                m_cmdValidateReport = Command
            End If
            Return m_cmdValidateReport
        End Get
        Set(value As CCCValidateReportCommand)
            m_cmdValidateReport = value
            SetupCommands(grdReports)
        End Set
    End Property

#End Region

#Region " ReportTemplatesCommand Property "

    Private m_cmdReportTemplates As CCCReportTemplatesCommand
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    <Category("Commands - Reports")>
    Public Property ReportTemplatesCommand() As CCCReportTemplatesCommand
        Get
            If m_cmdReportTemplates Is Nothing Then
                Dim Command As CCCReportTemplatesCommand
                Command = CCCObjectFactory.CreateObject(Of CCCReportTemplatesCommand)(Me)
                Command.IsSystemCommand = True
                m_cmdReportTemplates = Command
            End If
            Return m_cmdReportTemplates
        End Get
        Set(value As CCCReportTemplatesCommand)
            m_cmdReportTemplates = value
            SetupCommands(grdReports)
        End Set
    End Property

#End Region

    ''' <summary>
    ''' The report grid's command list, the report counterpart of MessageCommands.
    ''' </summary>
    Protected ReadOnly Property ReportCommands() As CCCCommandList
        Get
            Return grdReports.GetCommands(True)
        End Get
    End Property

    Public ReadOnly Property ReportDataGrid() As CCCWinDataGrid
        Get
            Return grdReports
        End Get
    End Property
    ''' <summary>
    ''' Registered for both grids by SetupCommands, yet its setter only re-runs setup for
    ''' grdReports. The message list keeps whatever instance it had when that tab was last set up.
    ''' </summary>
    Private m_cmdFeatureUsage As CCCReportFeatureUsageCommand
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    <Category("Commands - Reports")>
    Public Property FeatureUsageCommand() As CCCReportFeatureUsageCommand
        Get
            If m_cmdFeatureUsage Is Nothing Then
                Dim Command As CCCReportFeatureUsageCommand
                Command = CCCObjectFactory.CreateObject(Of CCCReportFeatureUsageCommand)(Me)
                Command.IsSystemCommand = True
                m_cmdFeatureUsage = Command
            End If
            Return m_cmdFeatureUsage
        End Get
        Set(value As CCCReportFeatureUsageCommand)
            m_cmdFeatureUsage = value
            SetupCommands(grdReports)
        End Set
    End Property

    ''' <summary>
    ''' Shared with the message grid like FeatureUsageCommand. Its setter likewise re-runs setup
    ''' only for the report grid.
    ''' </summary>
    Private m_cmdPermission As CCCReportPermissionActionDetailsCommand
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    <Category("Commands - Reports")>
    Public Property ReportPermissionAction() As CCCReportPermissionActionDetailsCommand
        Get
            If m_cmdPermission Is Nothing Then
                Dim Command As CCCReportPermissionActionDetailsCommand
                Command = CCCObjectFactory.CreateObject(Of CCCReportPermissionActionDetailsCommand)(Me)
                Command.IsSystemCommand = True
                m_cmdPermission = Command
            End If
            Return m_cmdPermission
        End Get
        Set(value As CCCReportPermissionActionDetailsCommand)
            m_cmdPermission = value
            SetupCommands(grdReports)
        End Set
    End Property

    ''' <summary>The paused label shows which message services are paused, and hides when none is.</summary>
    Private Sub UpdateSendingPaused()
        ' Checks the four message services: email, SMS, envelope and Teams messages. An empty
        ' result hides the label.
        Dim PausedText As String = CCC_ServicePausedDataTable.GetPausedServicesText(ServiceType.Email, ServiceType.SMS, ServiceType.Envelope, ServiceType.TeamsMessage)
        lblSendingPaused.Text = PausedText
        lblSendingPaused.Visible = Len(PausedText) > 0
    End Sub

    ''' <summary>The backlog label and its info icon show, with the services as the tooltip, while any message service is over its maximum rate.</summary>
    Private Sub UpdateMaxMessageRateExceeded()
        Dim ServicesText As String = CCC_ServicePausedDataTable.GetMaxRateExceededServicesText(ServiceType.Email, ServiceType.SMS, ServiceType.Envelope, ServiceType.TeamsMessage)
        lblMaxMessageRateExceeded.Visible = Len(ServicesText) > 0
        infoMaxMessageRateExceeded.Visible = Len(ServicesText) > 0
        ' The tooltip is only updated when some service is over its rate. When none is, the icon
        ' is hidden and keeps its last text.
        If Len(ServicesText) > 0 Then infoMaxMessageRateExceeded.Tooltip = ServicesText
    End Sub

    ''' <summary>
    ''' Both status checks are skipped in the designer. They are refreshed only from OnLoad.
    ''' </summary>
    Private Sub SetSendingPausedAndMaxRateExceeded()
        If Not CCCEnvironmentLibrary.IsDesignTime Then
            UpdateSendingPaused()
            UpdateMaxMessageRateExceeded()
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Looks at the report bound to ReportToolbar, which follows the selected report row, and
    ''' returns True as soon as one ordered criterion is required. It returns False when no report
    ''' is bound or it has no required criteria.
    ''' </summary>
    Public Function AreAnyRequiredCriteriaInSelectedReport() As Boolean
        If ReportToolbar.ReportDataSet IsNot Nothing Then
            For Each Criterion In ReportToolbar.ReportDataSet.Criteria.SelectOrdered
                If Criterion.IsRequired Then
                    Return True
                End If
            Next
        End If
        Return False
    End Function


    ''' <summary>
    ''' Only the report toolbar's executing event is routed here. Message toolbar commands are never
    ''' checked.
    ''' </summary>
    Private Sub ReportToolbar_CommandExecuting(sender As Object, e As CCCCommandCancelEventArgs) Handles ReportToolbar.CommandExecuting
        ToolbarCommandExecuting(sender, e)
    End Sub

    ''' <summary>
    ''' Applies only to the four print command types and anything derived from them. Other commands,
    ''' such as previews, run even when required criteria exist.
    ''' </summary>
    Protected Overridable Sub ToolbarCommandExecuting(sender As Object, e As CCCCommandCancelEventArgs)
        If CCCTypeLibrary.IsSameOrInheritedFrom(e.Command.GetType, GetType(CCCPrintPaperReportCommand)) OrElse
            CCCTypeLibrary.IsSameOrInheritedFrom(e.Command.GetType, GetType(CCCPrintDocumentMessageCommand)) OrElse
            CCCTypeLibrary.IsSameOrInheritedFrom(e.Command.GetType, GetType(CCCPrintDocumentReportCommand)) OrElse
            CCCTypeLibrary.IsSameOrInheritedFrom(e.Command.GetType, GetType(CCCPrintExportReportCommand)) Then

            'Prevent running of report if Required Criteria exist.
            'in this case we will not require these sort of reports from this form.
            If AreAnyRequiredCriteriaInSelectedReport() Then
                ' Cancelling stops the command before the message is shown.
                e.Cancel = True
                ' The name falls back to "Unknown" when no report is bound. Otherwise it is read
                ' from the first report row of the bound data set.
                Dim ReportName As String = "Unknown"
                If ReportToolbar.ReportDataSet IsNot Nothing Then
                    ReportName = ReportToolbar.ReportDataSet.Report(0).ReportName
                End If
                CCCMessagePresentation.ShowMessage($"Cannot print report '{ReportName}' from report builder as it contains required criteria. Please print the report from the Central Report Selection screen.", "Invalid Criteria", FindForm, ReportToolbar, MessageIconType.ErrorMessage)
            End If
        End If
    End Sub

    ''' <summary>
    ''' After each report grid load, and only when JSON embedding is on and this is a development
    ''' environment, reports read from files are merged into the grid's table. File reports whose ID
    ''' is missing from the table are added as rows.
    ''' </summary>
    Private Sub grdReports_GridLoaded(sender As Object, e As EventArgs) Handles grdReports.GridLoaded
        Dim GridTable As CCC_ReportDataTable = TryCast(grdReports.DataTable, CCC_ReportDataTable)
        If GridTable IsNot Nothing AndAlso CCCFeatures.CanEmbedFixedReportsInJSON AndAlso CCCEnvironmentLibrary.IsDevelopmentEnvironment Then
            Dim MissingRepRows = GetReportsFromFiles()
            For Each RepDS In MissingRepRows
                Dim Exists = GridTable.FindByReportID(RepDS.ReportID)
                ' A new row gets only its ID first. AcceptChanges marks it unchanged, so it is not
                ' treated as an added record waiting to be saved.
                If Exists Is Nothing Then
                    Dim NewRepRow = GridTable.NewRow()
                    NewRepRow.ReportID = RepDS.ReportID
                    GridTable.AddRow(NewRepRow)
                    NewRepRow.AcceptChanges()
                    Exists = NewRepRow
                End If
                Dim FileReportRow = RepDS.ReportRow
                ' Copies every grid column from the file's report row onto the table row, for both
                ' new and existing rows. Only values that differ are set, so matching rows stay
                ' untouched.
                For Each Col As DataColumn In GridTable.Columns
                    Exists.SetItemDataIfChanged(Col, FileReportRow.GetItemData(Col))
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' Cache of reports read from files. It is filled on the first call to GetReportsFromFiles and
    ''' never refreshed afterwards.
    ''' </summary>
    Private m_lst As List(Of CCCReportDataSet)

    ''' <summary>
    ''' Reads every *.cccrpt.json file under the embedded report folder and its subfolders. Each
    ''' file is deserialized into a basic report set and imported into a new CCCReportDataSet. The
    ''' list is built once and reused for the life of the form.
    ''' </summary>
    Protected Overridable Function GetReportsFromFiles() As List(Of CCCReportDataSet)
        If m_lst Is Nothing Then
            Dim lstReports As New List(Of CCCReportDataSet)
            Dim EmbeddedReportFolder = CCCFeatures.GetEmbeddedReportFolder()
            ' Creating the folder first means GetFiles gets a folder that exists. If it already
            ' exists, this does nothing.
            System.IO.Directory.CreateDirectory(EmbeddedReportFolder)
            Dim FilePaths = System.IO.Directory.GetFiles(EmbeddedReportFolder, "*.cccrpt.json", System.IO.SearchOption.AllDirectories)
            For Each FilePath In FilePaths
                Dim FileParts = System.IO.Path.GetFileName(FilePath).Split("."c)
                Dim FileReportID = CCCDataTypeConverter.TryConvert(Of Guid?)(FileParts.Where(Function(part) CCCBlankLibrary.IsNotBlank(CCCDataTypeConverter.TryConvert(Of Guid?)(part))).FirstOrDefault)

                ' The whole file is read as text and parsed as JSON. Nothing is the default passed
                ' to the parser.
                Dim FileReportBasic = CCCDataSerializationLibraryJSON.GetValueFromString(Of CCCReportDataSetBasic)(System.IO.File.ReadAllText(FilePath), Nothing)
                Dim FileReport = CCCObjectFactory.CreateObject(Of CCCReportDataSet)(Me)
                FileReport.ImportData(FileReportBasic)
                lstReports.Add(FileReport)
            Next
            m_lst = lstReports
        End If
        Return m_lst
    End Function
End Class
