<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXPermissionGroupDetails
    Inherits BrivaBex.CCCbaseDetailsForm(Of VallaDor.FENSALIX_Permission_GroupRow, VallaDor.FENSALIXDataSet)

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.FENSALIX_Permission_GroupDataTableBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.GroupNameFENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.IsFixedFENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.tabDetails = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTab()
        Me.pagPermissionGroupDetails = New Janus.Windows.UI.Tab.UITabPage()
        Me.pagParentChildGroups = New Janus.Windows.UI.Tab.UITabPage()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.grdChildGroups = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.grdParentGroups = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.pagUsers = New Janus.Windows.UI.Tab.UITabPage()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.grdGroupUsers = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.grdAvailableUsers = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.allocUsers = New EvlaVan.TorbeRel.BrivaBex.FENSALIXAllocateUnallocate()
        Me.pagActions = New Janus.Windows.UI.Tab.UITabPage()
        Me.btnShowPermissions = New Janus.Windows.EditControls.UIButton()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.FensalixPermissionObjectTypePickerAllocated = New EvlaVan.TorbeRel.BrivaBex.FENSALIXPermissionObjectTypePicker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.grdGroupItems = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.lblType = New System.Windows.Forms.Label()
        Me.FensalixPermissionObjectTypePickerAvailable = New EvlaVan.TorbeRel.BrivaBex.FENSALIXPermissionObjectTypePicker()
        Me.grdAvailableItems = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.allocItems = New EvlaVan.TorbeRel.BrivaBex.FENSALIXAllocateUnallocate()
        Me.FensalixFieldDescription = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        CType(Me.FENSALIX_Permission_GroupDataTableBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabDetails.SuspendLayout()
        Me.pagPermissionGroupDetails.SuspendLayout()
        Me.pagParentChildGroups.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.pagUsers.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pagActions.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'DetailsToolbar
        '
        Me.DetailsToolbar.Location = New System.Drawing.Point(3, 520)
        Me.DetailsToolbar.Size = New System.Drawing.Size(786, 38)
        '
        'FENSALIX_Permission_GroupDataTableBindingSource
        '
        Me.FENSALIX_Permission_GroupDataTableBindingSource.DataSource = GetType(EvlaVan.TorbeRel.VallaDor.FENSALIX_Permission_GroupDataTable)
        '
        'GroupNameFENSALIXField
        '
        Me.GroupNameFENSALIXField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupNameFENSALIXField.AutoWidth = False
        Me.GroupNameFENSALIXField.CaptionOverride = Nothing
        Me.GroupNameFENSALIXField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Permission_GroupDataTableBindingSource, "GroupName", True))
        Me.GroupNameFENSALIXField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupNameFENSALIXField.Location = New System.Drawing.Point(9, 15)
        Me.GroupNameFENSALIXField.Name = "GroupNameFENSALIXField"
        Me.GroupNameFENSALIXField.Size = New System.Drawing.Size(763, 21)
        Me.GroupNameFENSALIXField.TabIndex = 0
        '
        'IsFixedFENSALIXField
        '
        Me.IsFixedFENSALIXField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IsFixedFENSALIXField.CaptionOverride = Nothing
        Me.IsFixedFENSALIXField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Permission_GroupDataTableBindingSource, "IsFixed", True))
        Me.IsFixedFENSALIXField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IsFixedFENSALIXField.IsReadOnlyOverride = True
        Me.IsFixedFENSALIXField.Location = New System.Drawing.Point(9, 42)
        Me.IsFixedFENSALIXField.Name = "IsFixedFENSALIXField"
        Me.IsFixedFENSALIXField.Size = New System.Drawing.Size(763, 21)
        Me.IsFixedFENSALIXField.TabIndex = 1
        '
        'tabDetails
        '
        Me.tabDetails.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabDetails.BackColor = System.Drawing.Color.Transparent
        Me.tabDetails.Location = New System.Drawing.Point(6, 6)
        Me.tabDetails.Name = "tabDetails"
        Me.tabDetails.Padding = New System.Windows.Forms.Padding(3)
        Me.tabDetails.Size = New System.Drawing.Size(780, 511)
        Me.tabDetails.TabIndex = 0
        Me.tabDetails.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pagPermissionGroupDetails, Me.pagParentChildGroups, Me.pagUsers, Me.pagActions})
        Me.tabDetails.VisualStyle = CType(2, Janus.Windows.UI.Tab.TabVisualStyle)
        '
        'pagPermissionGroupDetails
        '
        Me.pagPermissionGroupDetails.Controls.Add(Me.FensalixFieldDescription)
        Me.pagPermissionGroupDetails.Controls.Add(Me.IsFixedFENSALIXField)
        Me.pagPermissionGroupDetails.Controls.Add(Me.GroupNameFENSALIXField)
        Me.pagPermissionGroupDetails.Location = New System.Drawing.Point(1, 21)
        Me.pagPermissionGroupDetails.Name = "pagPermissionGroupDetails"
        Me.pagPermissionGroupDetails.Padding = New System.Windows.Forms.Padding(3)
        Me.pagPermissionGroupDetails.Size = New System.Drawing.Size(778, 489)
        Me.pagPermissionGroupDetails.TabStop = True
        Me.pagPermissionGroupDetails.Text = "Permission Group Details"
        '
        'pagParentChildGroups
        '
        Me.pagParentChildGroups.Controls.Add(Me.SplitContainer1)
        Me.pagParentChildGroups.Location = New System.Drawing.Point(1, 21)
        Me.pagParentChildGroups.Name = "pagParentChildGroups"
        Me.pagParentChildGroups.Padding = New System.Windows.Forms.Padding(3)
        Me.pagParentChildGroups.Size = New System.Drawing.Size(778, 489)
        Me.pagParentChildGroups.TabStop = True
        Me.pagParentChildGroups.Text = "Parent/Child Groups"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.grdChildGroups)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label5)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.grdParentGroups)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label7)
        Me.SplitContainer1.Size = New System.Drawing.Size(772, 483)
        Me.SplitContainer1.SplitterDistance = 241
        Me.SplitContainer1.TabIndex = 2
        '
        'grdChildGroups
        '
        Me.grdChildGroups.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdChildGroups.BackColor = System.Drawing.Color.Transparent
        Me.grdChildGroups.BulkUpdatesCommand.IsEnabled = False
        Me.grdChildGroups.BulkUpdatesCommand.IsVisible = False
        Me.grdChildGroups.DisplayDataSourceOptionsCommand.IsVisible = False
        Me.grdChildGroups.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdChildGroups.ForceSaveDirectlyToDatabase = True
        Me.grdChildGroups.Location = New System.Drawing.Point(0, 17)
        Me.grdChildGroups.Name = "grdChildGroups"
        Me.grdChildGroups.NewRecordCommand.DataEntryFormName = "FENSALIXAssignGroupToGroup"
        Me.grdChildGroups.Size = New System.Drawing.Size(772, 221)
        Me.grdChildGroups.SizeColumnstoFitGrid = True
        Me.grdChildGroups.TabIndex = 0
        Me.grdChildGroups.ViewDetailsCommand.DataEntryFormName = "FENSALIXAssignGroupToGroup"
        Me.grdChildGroups.ViewSettingsCommand.AllowChangeColumns = False
        Me.grdChildGroups.ViewSettingsCommand.AllowFiltering = False
        Me.grdChildGroups.ViewSettingsCommand.AllowSavingLoadingViews = False
        Me.grdChildGroups.ViewSettingsCommand.AllowSettingsRestoreDefault = False
        Me.grdChildGroups.ViewSettingsCommand.AllowSorting = False
        Me.grdChildGroups.ViewSettingsCommand.IsEnabled = False
        Me.grdChildGroups.ViewSettingsCommand.IsVisible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(0, 1)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(511, 13)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "Child Groups: Users belonging to this group will also get permissions defined by " & _
            "these additional groups..."
        '
        'grdParentGroups
        '
        Me.grdParentGroups.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdParentGroups.BackColor = System.Drawing.Color.Transparent
        Me.grdParentGroups.BulkUpdatesCommand.IsEnabled = False
        Me.grdParentGroups.BulkUpdatesCommand.IsVisible = False
        Me.grdParentGroups.DisplayDataSourceOptionsCommand.IsVisible = False
        Me.grdParentGroups.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdParentGroups.ForceSaveDirectlyToDatabase = True
        Me.grdParentGroups.Location = New System.Drawing.Point(0, 16)
        Me.grdParentGroups.Name = "grdParentGroups"
        Me.grdParentGroups.NewRecordCommand.DataEntryFormName = "FENSALIXAssignGroupToGroup"
        Me.grdParentGroups.Size = New System.Drawing.Size(772, 221)
        Me.grdParentGroups.SizeColumnstoFitGrid = True
        Me.grdParentGroups.TabIndex = 3
        Me.grdParentGroups.ViewDetailsCommand.DataEntryFormName = "FENSALIXAssignGroupToGroup"
        Me.grdParentGroups.ViewSettingsCommand.AllowChangeColumns = False
        Me.grdParentGroups.ViewSettingsCommand.AllowFiltering = False
        Me.grdParentGroups.ViewSettingsCommand.AllowSavingLoadingViews = False
        Me.grdParentGroups.ViewSettingsCommand.AllowSettingsRestoreDefault = False
        Me.grdParentGroups.ViewSettingsCommand.AllowSorting = False
        Me.grdParentGroups.ViewSettingsCommand.IsEnabled = False
        Me.grdParentGroups.ViewSettingsCommand.IsVisible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(0, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(431, 13)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "Parent Groups: These Groups are using this permission group to get extra permissi" & _
            "ons..."
        '
        'pagUsers
        '
        Me.pagUsers.Controls.Add(Me.TableLayoutPanel1)
        Me.pagUsers.Location = New System.Drawing.Point(1, 21)
        Me.pagUsers.Name = "pagUsers"
        Me.pagUsers.Padding = New System.Windows.Forms.Padding(3)
        Me.pagUsers.Size = New System.Drawing.Size(778, 489)
        Me.pagUsers.TabStop = True
        Me.pagUsers.Text = "Users"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.allocUsers, 1, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(772, 483)
        Me.TableLayoutPanel1.TabIndex = 6
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.grdGroupUsers)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(409, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(360, 477)
        Me.Panel1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(148, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Users allocated to this group:"
        '
        'grdGroupUsers
        '
        Me.grdGroupUsers.AllowEdit = False
        Me.grdGroupUsers.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdGroupUsers.BackColor = System.Drawing.Color.Transparent
        Me.grdGroupUsers.BulkUpdatesCommand.IsVisible = False
        Me.grdGroupUsers.DeleteCommand.IsVisible = False
        Me.grdGroupUsers.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdGroupUsers.Location = New System.Drawing.Point(6, 16)
        Me.grdGroupUsers.Name = "grdGroupUsers"
        Me.grdGroupUsers.NewRecordCommand.DataEntryFormName = ""
        Me.grdGroupUsers.NewRecordCommand.IsVisible = False
        Me.grdGroupUsers.ShowButtonsPanel = False
        Me.grdGroupUsers.Size = New System.Drawing.Size(351, 458)
        Me.grdGroupUsers.SizeColumnstoFitGrid = True
        Me.grdGroupUsers.TabIndex = 1
        Me.grdGroupUsers.UseRecentItems = False
        Me.grdGroupUsers.ViewDetailsCommand.DataEntryFormName = ""
        Me.grdGroupUsers.ViewDetailsCommand.IsVisible = False
        Me.grdGroupUsers.ViewSettingsCommand.AllowChangeColumns = False
        Me.grdGroupUsers.ViewSettingsCommand.AllowFiltering = False
        Me.grdGroupUsers.ViewSettingsCommand.AllowSavingLoadingViews = False
        Me.grdGroupUsers.ViewSettingsCommand.IsVisible = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.grdAvailableUsers)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(3, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(360, 477)
        Me.Panel2.TabIndex = 1
        '
        'grdAvailableUsers
        '
        Me.grdAvailableUsers.AllowEdit = False
        Me.grdAvailableUsers.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdAvailableUsers.BackColor = System.Drawing.Color.Transparent
        Me.grdAvailableUsers.BulkUpdatesCommand.IsVisible = False
        Me.grdAvailableUsers.DeleteCommand.IsVisible = False
        Me.grdAvailableUsers.DisplayDataSourceOptionsCommand.IsVisible = False
        Me.grdAvailableUsers.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdAvailableUsers.Location = New System.Drawing.Point(3, 16)
        Me.grdAvailableUsers.Name = "grdAvailableUsers"
        Me.grdAvailableUsers.NewRecordCommand.DataEntryFormName = ""
        Me.grdAvailableUsers.NewRecordCommand.IsVisible = False
        Me.grdAvailableUsers.ShowButtonsPanel = False
        Me.grdAvailableUsers.Size = New System.Drawing.Size(351, 458)
        Me.grdAvailableUsers.SizeColumnstoFitGrid = True
        Me.grdAvailableUsers.TabIndex = 7
        Me.grdAvailableUsers.UseRecentItems = False
        Me.grdAvailableUsers.ViewDetailsCommand.DataEntryFormName = ""
        Me.grdAvailableUsers.ViewDetailsCommand.IsVisible = False
        Me.grdAvailableUsers.ViewSettingsCommand.AllowChangeColumns = False
        Me.grdAvailableUsers.ViewSettingsCommand.AllowSavingLoadingViews = False
        Me.grdAvailableUsers.ViewSettingsCommand.IsVisible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(3, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(84, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Available Users:"
        '
        'allocUsers
        '
        Me.allocUsers.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.allocUsers.BackColor = System.Drawing.Color.Transparent
        Me.allocUsers.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.allocUsers.Location = New System.Drawing.Point(373, 215)
        Me.allocUsers.MaximumSize = New System.Drawing.Size(26, 52)
        Me.allocUsers.MinimumSize = New System.Drawing.Size(26, 52)
        Me.allocUsers.Name = "allocUsers"
        Me.allocUsers.Size = New System.Drawing.Size(26, 52)
        Me.allocUsers.TabIndex = 4
        '
        'pagActions
        '
        Me.pagActions.Controls.Add(Me.btnShowPermissions)
        Me.pagActions.Controls.Add(Me.TableLayoutPanel2)
        Me.pagActions.Location = New System.Drawing.Point(1, 21)
        Me.pagActions.Name = "pagActions"
        Me.pagActions.Padding = New System.Windows.Forms.Padding(3)
        Me.pagActions.Size = New System.Drawing.Size(778, 489)
        Me.pagActions.TabStop = True
        Me.pagActions.Text = "Actions"
        '
        'btnShowPermissions
        '
        Me.btnShowPermissions.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnShowPermissions.Location = New System.Drawing.Point(649, 453)
        Me.btnShowPermissions.Name = "btnShowPermissions"
        Me.btnShowPermissions.Size = New System.Drawing.Size(120, 30)
        Me.btnShowPermissions.TabIndex = 9
        Me.btnShowPermissions.Text = "Show Permissions..."
        Me.btnShowPermissions.ToolTipText = "Show effective permissions for user"
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.Panel3, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Panel4, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.allocItems, 1, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(772, 444)
        Me.TableLayoutPanel2.TabIndex = 7
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Label6)
        Me.Panel3.Controls.Add(Me.FensalixPermissionObjectTypePickerAllocated)
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Controls.Add(Me.grdGroupItems)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(409, 3)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(360, 438)
        Me.Panel3.TabIndex = 0
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(8, 20)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(35, 13)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Type:"
        '
        'FensalixPermissionObjectTypePickerAllocated
        '
        Me.FensalixPermissionObjectTypePickerAllocated.Location = New System.Drawing.Point(49, 16)
        Me.FensalixPermissionObjectTypePickerAllocated.Name = "FensalixPermissionObjectTypePickerAllocated"
        Me.FensalixPermissionObjectTypePickerAllocated.Size = New System.Drawing.Size(206, 21)
        Me.FensalixPermissionObjectTypePickerAllocated.TabIndex = 10
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(3, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(191, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Object Actions allocated to this group:"
        '
        'grdGroupItems
        '
        Me.grdGroupItems.AllowEdit = False
        Me.grdGroupItems.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdGroupItems.BackColor = System.Drawing.Color.Transparent
        Me.grdGroupItems.BulkUpdatesCommand.IsVisible = False
        Me.grdGroupItems.DeleteCommand.IsVisible = False
        Me.grdGroupItems.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdGroupItems.Location = New System.Drawing.Point(6, 43)
        Me.grdGroupItems.Name = "grdGroupItems"
        Me.grdGroupItems.NewRecordCommand.DataEntryFormName = ""
        Me.grdGroupItems.NewRecordCommand.IsVisible = False
        Me.grdGroupItems.ShowButtonsPanel = False
        Me.grdGroupItems.Size = New System.Drawing.Size(351, 392)
        Me.grdGroupItems.SizeColumnstoFitGrid = True
        Me.grdGroupItems.TabIndex = 1
        Me.grdGroupItems.UseRecentItems = False
        Me.grdGroupItems.ViewDetailsCommand.DataEntryFormName = ""
        Me.grdGroupItems.ViewDetailsCommand.IsVisible = False
        Me.grdGroupItems.ViewSettingsCommand.AllowChangeColumns = False
        Me.grdGroupItems.ViewSettingsCommand.AllowSavingLoadingViews = False
        Me.grdGroupItems.ViewSettingsCommand.AllowSettingsRestoreDefault = False
        Me.grdGroupItems.ViewSettingsCommand.IsVisible = False
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.lblType)
        Me.Panel4.Controls.Add(Me.FensalixPermissionObjectTypePickerAvailable)
        Me.Panel4.Controls.Add(Me.grdAvailableItems)
        Me.Panel4.Controls.Add(Me.Label4)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(3, 3)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(360, 438)
        Me.Panel4.TabIndex = 1
        '
        'lblType
        '
        Me.lblType.AutoSize = True
        Me.lblType.BackColor = System.Drawing.Color.Transparent
        Me.lblType.Location = New System.Drawing.Point(4, 20)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(35, 13)
        Me.lblType.TabIndex = 9
        Me.lblType.Text = "Type:"
        '
        'FensalixPermissionObjectTypePickerAvailable
        '
        Me.FensalixPermissionObjectTypePickerAvailable.Location = New System.Drawing.Point(45, 16)
        Me.FensalixPermissionObjectTypePickerAvailable.Name = "FensalixPermissionObjectTypePickerAvailable"
        Me.FensalixPermissionObjectTypePickerAvailable.Size = New System.Drawing.Size(206, 21)
        Me.FensalixPermissionObjectTypePickerAvailable.TabIndex = 8
        '
        'grdAvailableItems
        '
        Me.grdAvailableItems.AllowEdit = False
        Me.grdAvailableItems.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdAvailableItems.BackColor = System.Drawing.Color.Transparent
        Me.grdAvailableItems.BulkUpdatesCommand.IsVisible = False
        Me.grdAvailableItems.DeleteCommand.IsVisible = False
        Me.grdAvailableItems.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdAvailableItems.Location = New System.Drawing.Point(3, 43)
        Me.grdAvailableItems.Name = "grdAvailableItems"
        Me.grdAvailableItems.NewRecordCommand.DataEntryFormName = ""
        Me.grdAvailableItems.NewRecordCommand.IsVisible = False
        Me.grdAvailableItems.ShowButtonsPanel = False
        Me.grdAvailableItems.Size = New System.Drawing.Size(351, 392)
        Me.grdAvailableItems.SizeColumnstoFitGrid = True
        Me.grdAvailableItems.TabIndex = 7
        Me.grdAvailableItems.UseRecentItems = False
        Me.grdAvailableItems.ViewDetailsCommand.DataEntryFormName = ""
        Me.grdAvailableItems.ViewDetailsCommand.IsVisible = False
        Me.grdAvailableItems.ViewSettingsCommand.AllowChangeColumns = False
        Me.grdAvailableItems.ViewSettingsCommand.AllowSavingLoadingViews = False
        Me.grdAvailableItems.ViewSettingsCommand.IsVisible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(3, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(127, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Available Object Actions:"
        '
        'allocItems
        '
        Me.allocItems.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.allocItems.BackColor = System.Drawing.Color.Transparent
        Me.allocItems.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.allocItems.Location = New System.Drawing.Point(373, 196)
        Me.allocItems.MaximumSize = New System.Drawing.Size(26, 52)
        Me.allocItems.MinimumSize = New System.Drawing.Size(26, 52)
        Me.allocItems.Name = "allocItems"
        Me.allocItems.Size = New System.Drawing.Size(26, 52)
        Me.allocItems.TabIndex = 4
        '
        'FensalixFieldDescription
        '
        Me.FensalixFieldDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FensalixFieldDescription.AutoWidth = False
        Me.FensalixFieldDescription.CaptionOverride = Nothing
        Me.FensalixFieldDescription.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Permission_GroupDataTableBindingSource, "Description", True))
        Me.FensalixFieldDescription.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FensalixFieldDescription.Location = New System.Drawing.Point(8, 70)
        Me.FensalixFieldDescription.Name = "FensalixFieldDescription"
        Me.FensalixFieldDescription.Size = New System.Drawing.Size(763, 21)
        Me.FensalixFieldDescription.TabIndex = 2
        '
        'FENSALIXPermissionGroupDetails
        '
        Me.AddAnotherCommand.IsVisible = False
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(792, 561)
        Me.Controls.Add(Me.tabDetails)
        Me.DisplayFullAuditDetails = EvlaVan.TorbeRel.VallaDor.FullAuditDetails.No
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.MinimumSize = New System.Drawing.Size(600, 250)
        Me.Name = "FENSALIXPermissionGroupDetails"
        Me.ShowDetailsToolbar = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.Text = "Permission Group Details"
        Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
        Me.Controls.SetChildIndex(Me.tabDetails, 0)
        CType(Me.FENSALIX_Permission_GroupDataTableBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabDetails.ResumeLayout(False)
        Me.pagPermissionGroupDetails.ResumeLayout(False)
        Me.pagParentChildGroups.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.pagUsers.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.pagActions.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FENSALIX_Permission_GroupDataTableBindingSource As System.Windows.Forms.BindingSource
    Public WithEvents GroupNameFENSALIXField As BrivaBex.CCCField
    Public WithEvents IsFixedFENSALIXField As BrivaBex.CCCField
    Public WithEvents tabDetails As BrivaBex.FENSALIXTab
    Public WithEvents pagPermissionGroupDetails As Janus.Windows.UI.Tab.UITabPage
    Public WithEvents pagUsers As Janus.Windows.UI.Tab.UITabPage
    Public WithEvents grdGroupUsers As BrivaBex.FENSALIXWinDataGrid
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Public WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents pagParentChildGroups As Janus.Windows.UI.Tab.UITabPage
    Public WithEvents grdChildGroups As BrivaBex.FENSALIXWinDataGrid
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents pagActions As Janus.Windows.UI.Tab.UITabPage
    Public WithEvents Panel2 As System.Windows.Forms.Panel
    Public WithEvents allocUsers As BrivaBex.FENSALIXAllocateUnallocate
    Public WithEvents grdAvailableUsers As BrivaBex.FENSALIXWinDataGrid
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Public WithEvents Panel3 As System.Windows.Forms.Panel
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents grdGroupItems As BrivaBex.FENSALIXWinDataGrid
    Public WithEvents Panel4 As System.Windows.Forms.Panel
    Public WithEvents grdAvailableItems As BrivaBex.FENSALIXWinDataGrid
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents allocItems As BrivaBex.FENSALIXAllocateUnallocate
    Friend WithEvents lblType As System.Windows.Forms.Label
    Public WithEvents FensalixPermissionObjectTypePickerAvailable As BrivaBex.FENSALIXPermissionObjectTypePicker
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents FensalixPermissionObjectTypePickerAllocated As BrivaBex.FENSALIXPermissionObjectTypePicker
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents grdParentGroups As BrivaBex.FENSALIXWinDataGrid
    Public WithEvents btnShowPermissions As Janus.Windows.EditControls.UIButton
    Public WithEvents FensalixFieldDescription As BrivaBex.CCCField
End Class
