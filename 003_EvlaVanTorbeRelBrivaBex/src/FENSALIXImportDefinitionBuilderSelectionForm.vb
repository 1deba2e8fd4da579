' A form that shows import definitions in a grid and attaches a set of import-related commands to
' that grid. On load it builds a data view over a definition table created by the factory, selects
' and sorts its columns, binds it to the grid and then wires up the commands. Each of the seven
' extra commands is created on first read of its property, and is then shared by the grid's
' command list and the drop-down button. Assigning a command through a setter reruns
' SetupCommands, so both the list and the button pick up the new instance. The base load handler
' runs after the grid and button are ready.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXImportDefinitionBuilderSelectionForm
    Inherits CCCbaseForm

#Region " Commands Area "

    ''' <summary>
    ''' Backing fields for the command properties. Each stays Nothing until its getter first runs or
    ''' its setter assigns it.
    ''' </summary>
    Private m_cmdCopy As FENSALIXImportCopyCommand
    Private m_cmdImport As FENSALIXImportImportCommand
    Private m_cmdExport As FENSALIXImportExportCommand
    Private m_cmdValidate As FENSALIXImportValidateCommand
    Private m_cmdExecute As FENSALIXImportExecuteCommand
    Private m_cmdViewLog As FENSALIXImportViewLogCommand
    Private m_cmdImportTypeCategory As FENSALIXImportTypeCategoryCommand

#End Region

#Region "Constructor"
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
#End Region

#Region " Overrides "

    ''' <summary>
    ''' LoadImportGrid runs first, and through SetupCommands it gives btnOtherImportCmds its command
    ''' list before the button is added to the grid's custom buttons. MyBase.OnLoadSafe is called
    ''' last.
    ''' </summary>
    Protected Overrides Sub OnLoadSafe(ByVal e As System.EventArgs)
        LoadImportGrid()
        grdImportDefinition.AddCustomButtons(New Control() {btnOtherImportCmds})
        MyBase.OnLoadSafe(e)
    End Sub

#End Region

    Private Sub LoadImportGrid()

        ' The table comes from the object factory, with this form passed as the argument, so the
        ' grid shows whatever rows that object carries.
        Dim dt As FENSALIX_FileImportDefinitionDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_FileImportDefinitionDataTable)(Me)

        Dim dv As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(dt)
        ' The primary key columns are added to the view, together with the name, file name format,
        ' import type and fixed columns selected below. The two Boolean arguments are passed as
        ' True and False.
        dv.Columns.AddPKColumns()
        dv.Columns.EnsureColumnsAreSelected(True, False, dt.FileImportDefinitionNameColumn, dt.FileNameFormatColumn, dt.FileImportTypeColumn, dt.IsFixedColumn)
        ' Rows are ordered by definition name, ascending.
        dv.SortOrders.SetColumnSortOrder(SortDirection.Ascending, dt.FileImportDefinitionNameColumn)
        grdImportDefinition.SetDataSource(dt, dv)
        SetupCommands()
    End Sub

    ''' <summary>
    ''' This method is called from LoadImportGrid and again from every command property setter, so
    ''' it can run several times on one form. Additions go through EnsureCommandIsAdded, and the
    ''' button's list is rebuilt from a new local list on each call.
    ''' </summary>
    Protected Overridable Sub SetupCommands()
        grdImportDefinition.DeleteCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXImportDefinitionBuilderSelectionFrom_DeleteCommand)(Me)
        grdImportDefinition.ViewDetailsCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXImportDefinitionBuilderSelectionFrom_DetailsCommand)(Me)
        grdImportDefinition.NewRecordCommand.CommandDescription = "Create a new import definition"
        ' The form to open is identified by the simple type name of
        ' FENSALIXImportDefinitionBuilder, not by an instance.
        grdImportDefinition.NewRecordCommand.DataEntryFormName = GetType(FENSALIXImportDefinitionBuilder).Name
        grdImportDefinition.DeleteCommand.CommandDescription = "Delete the selected import definition(s)"

        'Add all the commands to the default list 
        Dim lstCmds As FENSALIXCommandList = grdImportDefinition.GetCommands(True)

        ' Events on the grid's command list stay suspended while the seven commands are added and
        ' the button is set up. They are switched back on at the end.
        lstCmds.SuspendEvents = True
        ' Reading each property here creates its command on first access. Because of that, the
        ' grid list and the button list below receive the same instances.
        lstCmds.EnsureCommandIsAdded(ImportCopyCommand)
        lstCmds.EnsureCommandIsAdded(ImportImportCommand)
        lstCmds.EnsureCommandIsAdded(ImportExportCommand)
        lstCmds.EnsureCommandIsAdded(ImportValidateCommand)
        lstCmds.EnsureCommandIsAdded(ImportExecuteCommand)
        lstCmds.EnsureCommandIsAdded(ImportViewLogCommand)
        lstCmds.EnsureCommandIsAdded(ImportTypeCategory)
        ' A second list in the same order, handed only to the drop-down button together with the
        ' grid.
        Dim m_lstOrderEntriesCommands As New List(Of ICCCCommand)
        m_lstOrderEntriesCommands.Add(ImportCopyCommand)
        m_lstOrderEntriesCommands.Add(ImportImportCommand)
        m_lstOrderEntriesCommands.Add(ImportExportCommand)
        m_lstOrderEntriesCommands.Add(ImportValidateCommand)
        m_lstOrderEntriesCommands.Add(ImportExecuteCommand)
        m_lstOrderEntriesCommands.Add(ImportViewLogCommand)
        m_lstOrderEntriesCommands.Add(ImportTypeCategory)

        'setup Order Entry Commands on commandbutton
        btnOtherImportCmds.SetCommands(grdImportDefinition, m_lstOrderEntriesCommands)

        lstCmds.SuspendEvents = False
    End Sub

    ''' <summary>
    ''' The Content serialization visibility makes the Windows Forms designer write out the
    ''' command's contents rather than a reference. The getter creates the command through the
    ''' factory on first use and marks it as a system command.
    ''' </summary>
    <System.ComponentModel.Category("Commands"), _
    System.ComponentModel.DesignerSerializationVisibility( _
      System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public Property ImportCopyCommand() As FENSALIXImportCopyCommand
        Get
            If m_cmdCopy Is Nothing Then
                Dim cmd As FENSALIXImportCopyCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXImportCopyCommand)(Me)
                cmd.IsSystemCommand = True
                m_cmdCopy = cmd
            End If
            Return m_cmdCopy
        End Get
        Set(ByVal Value As FENSALIXImportCopyCommand)
            ' The value is stored exactly as given, and IsSystemCommand is not set here. Assigning
            ' Nothing makes the next read create a fresh system command. In both cases the grid
            ' and button are rewired at once.
            m_cmdCopy = Value
            SetupCommands()
        End Set
    End Property
    ''' <summary>
    ''' The remaining six properties follow the same pattern: lazy creation flagged as a system
    ''' command, and a setter that stores the value and reruns SetupCommands.
    ''' </summary>
    <System.ComponentModel.Category("Commands"), _
        System.ComponentModel.DesignerSerializationVisibility( _
          System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public Property ImportImportCommand() As FENSALIXImportImportCommand
        Get
            If m_cmdImport Is Nothing Then
                Dim cmd As FENSALIXImportImportCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXImportImportCommand)(Me)
                cmd.IsSystemCommand = True
                m_cmdImport = cmd
            End If
            Return m_cmdImport
        End Get
        Set(ByVal Value As FENSALIXImportImportCommand)
            m_cmdImport = Value
            SetupCommands()
        End Set
    End Property
    <System.ComponentModel.Category("Commands"), _
        System.ComponentModel.DesignerSerializationVisibility( _
          System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public Property ImportExportCommand() As FENSALIXImportExportCommand
        Get
            If m_cmdExport Is Nothing Then
                Dim cmd As FENSALIXImportExportCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXImportExportCommand)(Me)
                cmd.IsSystemCommand = True
                m_cmdExport = cmd
            End If
            Return m_cmdExport
        End Get
        Set(ByVal Value As FENSALIXImportExportCommand)
            m_cmdExport = Value
            SetupCommands()
        End Set
    End Property

    <System.ComponentModel.Category("Commands"), _
        System.ComponentModel.DesignerSerializationVisibility( _
          System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public Property ImportValidateCommand() As FENSALIXImportValidateCommand
        Get
            If m_cmdValidate Is Nothing Then
                Dim cmd As FENSALIXImportValidateCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXImportValidateCommand)(Me)
                cmd.IsSystemCommand = True
                m_cmdValidate = cmd
            End If
            Return m_cmdValidate
        End Get
        Set(ByVal Value As FENSALIXImportValidateCommand)
            m_cmdValidate = Value
            SetupCommands()
        End Set
    End Property

    <System.ComponentModel.Category("Commands"), _
        System.ComponentModel.DesignerSerializationVisibility( _
          System.ComponentModel.DesignerSerializationVisibility.Content)> _
   Public Property ImportExecuteCommand() As FENSALIXImportExecuteCommand
        Get
            If m_cmdExecute Is Nothing Then
                Dim cmd As FENSALIXImportExecuteCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXImportExecuteCommand)(Me)
                cmd.IsSystemCommand = True
                m_cmdExecute = cmd
            End If
            Return m_cmdExecute
        End Get
        Set(ByVal Value As FENSALIXImportExecuteCommand)
            m_cmdExecute = Value
            SetupCommands()
        End Set
    End Property

    <System.ComponentModel.Category("Commands"), _
        System.ComponentModel.DesignerSerializationVisibility( _
          System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public Property ImportViewLogCommand() As FENSALIXImportViewLogCommand
        Get
            If m_cmdViewLog Is Nothing Then
                Dim cmd As FENSALIXImportViewLogCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXImportViewLogCommand)(Me)
                cmd.IsSystemCommand = True
                m_cmdViewLog = cmd
            End If
            Return m_cmdViewLog
        End Get
        Set(ByVal Value As FENSALIXImportViewLogCommand)
            m_cmdViewLog = Value
            SetupCommands()
        End Set
    End Property

    ''' <summary>
    ''' This property is named without the Command suffix and is referenced that way in
    ''' SetupCommands.
    ''' </summary>
    <System.ComponentModel.Category("Commands"), _
       System.ComponentModel.DesignerSerializationVisibility( _
         System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public Property ImportTypeCategory() As FENSALIXImportTypeCategoryCommand
        Get
            If m_cmdImportTypeCategory Is Nothing Then
                Dim cmd As FENSALIXImportTypeCategoryCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXImportTypeCategoryCommand)(Me)
                cmd.IsSystemCommand = True
                m_cmdImportTypeCategory = cmd
            End If
            Return m_cmdImportTypeCategory
        End Get
        Set(ByVal Value As FENSALIXImportTypeCategoryCommand)
            m_cmdImportTypeCategory = Value
            SetupCommands()
        End Set
    End Property

End Class
