Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' Lists custom paper report templates in a read-only grid. Copy and delete run as grid commands,
''' and a row's details open in CCCReportTemplatesDetailsForm.
''' </summary>
Public Class CCCReportTemplatesListForm

    '*******************************************************************************
    '* Form:  CCCReportTemplatesListForm 
    '*
    '*  Structure
    '* - Nested Classes .. Classes contained within this class
    '* - Constants           .. Constant Values
    '* - Form Variables  .. Form Member Variables
    '* - Constructor         .. Called when the Form is first loaded
    '* - Load Form          .. All Load Form / Setup / Refresh Form related Routines
    '* - Form Routines  .. Any Other Form Subs and Functions
    '* - Commands            .. Subs and Functions called from Toolbar Menu
    '* - Event Handlers  .. Subs to handle events from the grid, toolbar, menus, etc.
    '*******************************************************************************

    '*******************************************************************************
    '* Initialize Form AND Member Variables
    '*******************************************************************************
    Public Sub New()

        InitializeComponent()

        ' Attach the Control to the Grid
        grdTemplates.AddCustomButtons(btnOtherReportCmds)
    End Sub

    '*******************************************************************************
    '* Load Form
    '*******************************************************************************
    Protected Overrides Sub OnLoadSafe(ByVal e As System.EventArgs)
        MyBase.OnLoadSafe(e)

        Call LoadGrid()

    End Sub

    ''' <summary>
    ''' Commands are set up before the data is bound.
    ''' </summary>
    Private Sub LoadGrid()
        ' Load up the Commands
        SetupCommands()

        Dim dtReportTemplates As CCC_Report_TemplateDataTable = CCCObjectFactory.CreateObject(Of CCC_Report_TemplateDataTable)(Me)

        Dim dvDS As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataViewDefault(dtReportTemplates)
        ' The default view must include the IsCAF column, because the designer turns off
        ' AllowChangeColumns and users cannot add it themselves.
        dvDS.Columns.EnsureColumnIsSelected(False, False, dtReportTemplates.IsCAFColumn)

        Call grdTemplates.SetDataSource(dtReportTemplates, dvDS)
    End Sub

    Private Sub grdTemplates_CreateDetailsForm(ByVal sender As Object, ByVal e As BrivaBexDetailsFormEventArgs) Handles grdTemplates.CreateDetailsForm
        e.DetailsForm = CCCObjectFactory.CreateObject(Of CCCReportTemplatesDetailsForm)(Me)
    End Sub

    '*******************************************************************************
    '* Command Structures - these apply to the Commands on the toolbar
    '*******************************************************************************
    Private m_cmdCopyTemplate As CCCCopyTemplateCommand
    Public Property CopyTemplateCommand() As CCCCopyTemplateCommand
        Get
            ' Built on first read and marked as a system command. The same instance is returned
            ' until the setter replaces it.
            If m_cmdCopyTemplate Is Nothing Then
                Dim cmd As CCCCopyTemplateCommand = CCCObjectFactory.CreateObject(Of CCCCopyTemplateCommand)(Me)
                cmd.IsSystemCommand = True

                m_cmdCopyTemplate = cmd
            End If

            Return m_cmdCopyTemplate
        End Get
        Set(ByVal value As CCCCopyTemplateCommand)
            ' Setting Nothing makes the next read build a fresh default. Any other value is
            ' registered with the grid straight away.
            m_cmdCopyTemplate = value
            Call SetupCommands()
        End Set
    End Property

    Private m_cmdTemplateDeleteCommand As CCCReportTemplateDeleteCommand
    Public Property TemplateDeleteCommand() As CCCReportTemplateDeleteCommand
        Get
            If m_cmdTemplateDeleteCommand Is Nothing Then
                Dim cmd As CCCReportTemplateDeleteCommand = CCCObjectFactory.CreateObject(Of CCCReportTemplateDeleteCommand)(Me)
                cmd.IsSystemCommand = True

                m_cmdTemplateDeleteCommand = cmd
            End If

            Return m_cmdTemplateDeleteCommand
        End Get
        Set(ByVal value As CCCReportTemplateDeleteCommand)
            m_cmdTemplateDeleteCommand = value
            Call SetupCommands()
        End Set
    End Property

    ''' <summary>
    ''' Can run more than once without doubling commands, because each is added only when not
    ''' already present.
    ''' </summary>
    Private Sub SetupCommands()
        Dim cmdList As CCCCommandList = grdTemplates.GetCommands(True)
        ' Events are held back while the list changes and must be turned back on at the end.
        cmdList.SuspendEvents = True

        cmdList.EnsureCommandIsAdded(CopyTemplateCommand)
        cmdList.EnsureCommandIsAdded(TemplateDeleteCommand)

        Dim lstButtonCommands As New List(Of ICCCCommand)
        ' Only Copy goes on the drop-down button. Delete is wired to the grid's own delete action
        ' instead.
        lstButtonCommands.Add(CopyTemplateCommand)

        grdTemplates.DeleteCommand = TemplateDeleteCommand
        btnOtherReportCmds.SetCommands(grdTemplates, lstButtonCommands)

        cmdList.SuspendEvents = False
    End Sub


End Class
