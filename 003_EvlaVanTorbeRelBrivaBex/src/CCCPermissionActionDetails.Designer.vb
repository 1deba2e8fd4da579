<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CCCPermissionActionDetails
    Inherits CCCbaseDetailsForm(Of VallaDor.FENSALIX_Permission_ObjectActionRow, VallaDor.FENSALIXPermissionObjectDataSet)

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
        Me.tabObject = New CCCTab()
        Me.UiTabPage1 = New Janus.Windows.UI.Tab.UITabPage()
        Me.fldIsCAF = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.CCC_Permission_ObjectActionDataTableBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.fldIsFixed = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.fldObjectCaption = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.CccField2 = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.CccField1 = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.fldObjectName = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.UiTabPage2 = New Janus.Windows.UI.Tab.UITabPage()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.grdObjectGroups = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.grdUserGroups = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.AllocUnAllocPermission = New EvlaVan.TorbeRel.BrivaBex.FENSALIXAllocateUnallocate()
        Me.pagUsers = New Janus.Windows.UI.Tab.UITabPage()
        Me.lblUsersOutOfDate = New System.Windows.Forms.Label()
        Me.grdUsers = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.lblUsers = New System.Windows.Forms.Label()
        Me.CccFielDescription = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        CType(Me.tabObject, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabObject.SuspendLayout()
        Me.UiTabPage1.SuspendLayout()
        CType(Me.CCC_Permission_ObjectActionDataTableBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiTabPage2.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.pagUsers.SuspendLayout()
        Me.SuspendLayout()
        '
        'DetailsToolbar
        '
        Me.DetailsToolbar.Location = New System.Drawing.Point(3, 509)
        Me.DetailsToolbar.Size = New System.Drawing.Size(794, 38)
        Me.DetailsToolbar.TabIndex = 1
        '
        'tabObject
        '
        Me.tabObject.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.tabObject.BackColor = System.Drawing.Color.Transparent
        Me.tabObject.Location = New System.Drawing.Point(6, 6)
        Me.tabObject.Name = "tabObject"
        Me.tabObject.Size = New System.Drawing.Size(788, 500)
        Me.tabObject.TabIndex = 0
        Me.tabObject.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.UiTabPage1, Me.UiTabPage2, Me.pagUsers})
        Me.tabObject.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Office2003
        '
        'UiTabPage1
        '
        Me.UiTabPage1.Controls.Add(Me.CccFielDescription)
        Me.UiTabPage1.Controls.Add(Me.fldIsCAF)
        Me.UiTabPage1.Controls.Add(Me.fldIsFixed)
        Me.UiTabPage1.Controls.Add(Me.fldObjectCaption)
        Me.UiTabPage1.Controls.Add(Me.CccField2)
        Me.UiTabPage1.Controls.Add(Me.CccField1)
        Me.UiTabPage1.Controls.Add(Me.fldObjectName)
        Me.UiTabPage1.Location = New System.Drawing.Point(1, 21)
        Me.UiTabPage1.Name = "UiTabPage1"
        Me.UiTabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.UiTabPage1.Size = New System.Drawing.Size(786, 478)
        Me.UiTabPage1.TabStop = True
        Me.UiTabPage1.Text = "Object Action Details"
        '
        'fldIsCAF
        '
        Me.fldIsCAF.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.CCC_Permission_ObjectActionDataTableBindingSource, "IsCAF", True))
        Me.fldIsCAF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldIsCAF.Location = New System.Drawing.Point(15, 127)
        Me.fldIsCAF.Name = "fldIsCAF"
        Me.fldIsCAF.Size = New System.Drawing.Size(426, 21)
        Me.fldIsCAF.TabIndex = 5
        '
        'CCC_Permission_ObjectActionDataTableBindingSource
        '
        Me.CCC_Permission_ObjectActionDataTableBindingSource.DataSource = GetType(EvlaVan.TorbeRel.VallaDor.FENSALIX_Permission_ObjectActionDataTable)
        '
        'fldIsFixed
        '
        Me.fldIsFixed.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.CCC_Permission_ObjectActionDataTableBindingSource, "IsFixed", True))
        Me.fldIsFixed.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldIsFixed.Location = New System.Drawing.Point(15, 100)
        Me.fldIsFixed.Name = "fldIsFixed"
        Me.fldIsFixed.Size = New System.Drawing.Size(426, 21)
        Me.fldIsFixed.TabIndex = 4
        '
        'fldObjectCaption
        '
        Me.fldObjectCaption.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldObjectCaption.AutoWidth = False
        Me.fldObjectCaption.CaptionOverride = Nothing
        Me.fldObjectCaption.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.CCC_Permission_ObjectActionDataTableBindingSource, "ObjectCaption", True))
        Me.fldObjectCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldObjectCaption.Location = New System.Drawing.Point(15, 19)
        Me.fldObjectCaption.Name = "fldObjectCaption"
        Me.fldObjectCaption.Size = New System.Drawing.Size(754, 21)
        Me.fldObjectCaption.TabIndex = 0
        '
        'CccField2
        '
        Me.CccField2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CccField2.CaptionOverride = Nothing
        Me.CccField2.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.CCC_Permission_ObjectActionDataTableBindingSource, "ObjectType", True))
        Me.CccField2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CccField2.Location = New System.Drawing.Point(15, 46)
        Me.CccField2.Name = "CccField2"
        Me.CccField2.Size = New System.Drawing.Size(754, 21)
        Me.CccField2.TabIndex = 1
        '
        'CccField1
        '
        Me.CccField1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CccField1.CaptionOverride = Nothing
        Me.CccField1.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.CCC_Permission_ObjectActionDataTableBindingSource, "ActionName", True))
        Me.CccField1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CccField1.Location = New System.Drawing.Point(15, 73)
        Me.CccField1.Name = "CccField1"
        Me.CccField1.Size = New System.Drawing.Size(754, 21)
        Me.CccField1.TabIndex = 2
        '
        'fldObjectName
        '
        Me.fldObjectName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldObjectName.AutoWidth = False
        Me.fldObjectName.CaptionOverride = Nothing
        Me.fldObjectName.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.CCC_Permission_ObjectActionDataTableBindingSource, "ObjectName", True))
        Me.fldObjectName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldObjectName.Location = New System.Drawing.Point(15, 19)
        Me.fldObjectName.Name = "fldObjectName"
        Me.fldObjectName.Size = New System.Drawing.Size(754, 21)
        Me.fldObjectName.TabIndex = 0
        '
        'UiTabPage2
        '
        Me.UiTabPage2.Controls.Add(Me.TableLayoutPanel2)
        Me.UiTabPage2.Location = New System.Drawing.Point(1, 21)
        Me.UiTabPage2.Name = "UiTabPage2"
        Me.UiTabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.UiTabPage2.Size = New System.Drawing.Size(786, 478)
        Me.UiTabPage2.TabStop = True
        Me.UiTabPage2.Text = "Object's Permission Groups"
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.Panel3, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Panel4, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.AllocUnAllocPermission, 1, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(780, 472)
        Me.TableLayoutPanel2.TabIndex = 8
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Controls.Add(Me.grdObjectGroups)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(410, 3)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(367, 466)
        Me.Panel3.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(3, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(264, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Permission Groups Allocated to this Permission Action:"
        '
        'grdObjectGroups
        '
        Me.grdObjectGroups.AllowEdit = False
        Me.grdObjectGroups.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdObjectGroups.BackColor = System.Drawing.Color.Transparent
        Me.grdObjectGroups.BulkUpdatesCommand.IsVisible = False
        Me.grdObjectGroups.DeleteCommand.IsVisible = False
        Me.grdObjectGroups.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdObjectGroups.Location = New System.Drawing.Point(6, 16)
        Me.grdObjectGroups.Name = "grdObjectGroups"
        Me.grdObjectGroups.NewRecordCommand.DataEntryFormName = ""
        Me.grdObjectGroups.NewRecordCommand.IsVisible = False
        Me.grdObjectGroups.ShowButtonsPanel = False
        Me.grdObjectGroups.Size = New System.Drawing.Size(358, 447)
        Me.grdObjectGroups.SizeColumnstoFitGrid = True
        Me.grdObjectGroups.TabIndex = 1
        Me.grdObjectGroups.UseRecentItems = False
        Me.grdObjectGroups.ViewDetailsCommand.DataEntryFormName = ""
        Me.grdObjectGroups.ViewDetailsCommand.IsVisible = False
        Me.grdObjectGroups.ViewSettingsCommand.AllowChangeColumns = False
        Me.grdObjectGroups.ViewSettingsCommand.AllowFiltering = False
        Me.grdObjectGroups.ViewSettingsCommand.AllowSavingLoadingViews = False
        Me.grdObjectGroups.ViewSettingsCommand.IsVisible = False
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.grdUserGroups)
        Me.Panel4.Controls.Add(Me.Label4)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(3, 3)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(366, 466)
        Me.Panel4.TabIndex = 1
        '
        'grdUserGroups
        '
        Me.grdUserGroups.AllowEdit = False
        Me.grdUserGroups.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdUserGroups.BackColor = System.Drawing.Color.Transparent
        Me.grdUserGroups.BulkUpdatesCommand.IsVisible = False
        Me.grdUserGroups.DeleteCommand.IsVisible = False
        Me.grdUserGroups.DisplayDataSourceOptionsCommand.IsVisible = False
        Me.grdUserGroups.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdUserGroups.Location = New System.Drawing.Point(3, 16)
        Me.grdUserGroups.Name = "grdUserGroups"
        Me.grdUserGroups.NewRecordCommand.DataEntryFormName = ""
        Me.grdUserGroups.NewRecordCommand.IsVisible = False
        Me.grdUserGroups.ShowButtonsPanel = False
        Me.grdUserGroups.Size = New System.Drawing.Size(357, 447)
        Me.grdUserGroups.SizeColumnstoFitGrid = True
        Me.grdUserGroups.TabIndex = 7
        Me.grdUserGroups.UseRecentItems = False
        Me.grdUserGroups.ViewDetailsCommand.DataEntryFormName = ""
        Me.grdUserGroups.ViewDetailsCommand.IsVisible = False
        Me.grdUserGroups.ViewSettingsCommand.AllowChangeColumns = False
        Me.grdUserGroups.ViewSettingsCommand.AllowSavingLoadingViews = False
        Me.grdUserGroups.ViewSettingsCommand.IsVisible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(3, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(144, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Available Permission Groups:"
        '
        'AllocUnAllocPermission
        '
        Me.AllocUnAllocPermission.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.AllocUnAllocPermission.BackColor = System.Drawing.Color.Transparent
        Me.AllocUnAllocPermission.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AllocUnAllocPermission.Location = New System.Drawing.Point(376, 210)
        Me.AllocUnAllocPermission.MaximumSize = New System.Drawing.Size(26, 52)
        Me.AllocUnAllocPermission.MinimumSize = New System.Drawing.Size(26, 52)
        Me.AllocUnAllocPermission.Name = "AllocUnAllocPermission"
        Me.AllocUnAllocPermission.Size = New System.Drawing.Size(26, 52)
        Me.AllocUnAllocPermission.TabIndex = 4
        '
        'pagUsers
        '
        Me.pagUsers.Controls.Add(Me.lblUsersOutOfDate)
        Me.pagUsers.Controls.Add(Me.grdUsers)
        Me.pagUsers.Controls.Add(Me.lblUsers)
        Me.pagUsers.Location = New System.Drawing.Point(1, 21)
        Me.pagUsers.Name = "pagUsers"
        Me.pagUsers.Padding = New System.Windows.Forms.Padding(3)
        Me.pagUsers.Size = New System.Drawing.Size(578, 360)
        Me.pagUsers.TabStop = True
        Me.pagUsers.Text = "Users"
        '
        'lblUsersOutOfDate
        '
        Me.lblUsersOutOfDate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblUsersOutOfDate.BackColor = System.Drawing.Color.Transparent
        Me.lblUsersOutOfDate.ForeColor = System.Drawing.Color.Red
        Me.lblUsersOutOfDate.Location = New System.Drawing.Point(7, 162)
        Me.lblUsersOutOfDate.Name = "lblUsersOutOfDate"
        Me.lblUsersOutOfDate.Size = New System.Drawing.Size(565, 35)
        Me.lblUsersOutOfDate.TabIndex = 3
        Me.lblUsersOutOfDate.Text = "The permission groups assigned to this Permission Action have been changed. Pleas" & _
    "e click Apply to save the Permission Action and reload the users"
        Me.lblUsersOutOfDate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grdUsers
        '
        Me.grdUsers.AllowDefaultViews = CType(VallaDor.DefaultViewSettingsOptions.True, VallaDor.DefaultViewSettingsOptions)
        Me.grdUsers.AllowEdit = False
        Me.grdUsers.AllowListDragDrop = False
        Me.grdUsers.AllowMultiSelect = False
        Me.grdUsers.AllowSelectAll = False
        Me.grdUsers.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdUsers.BackColor = System.Drawing.Color.Transparent
        Me.grdUsers.BulkUpdatesCommand.IsEnabled = False
        Me.grdUsers.BulkUpdatesCommand.IsVisible = False
        Me.grdUsers.DeleteCommand.IsEnabled = False
        Me.grdUsers.DeleteCommand.IsVisible = False
        Me.grdUsers.DisplayDataSourceOptionsCommand.IsEnabled = False
        Me.grdUsers.DisplayDataSourceOptionsCommand.IsVisible = False
        Me.grdUsers.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdUsers.Location = New System.Drawing.Point(6, 44)
        Me.grdUsers.Name = "grdUsers"
        Me.grdUsers.NewRecordCommand.DataEntryFormName = "CCCAssignObjectActionToGroup"
        Me.grdUsers.NewRecordCommand.IsEnabled = False
        Me.grdUsers.NewRecordCommand.IsVisible = False
        Me.grdUsers.ShowButtonsPanel = False
        Me.grdUsers.Size = New System.Drawing.Size(566, 310)
        Me.grdUsers.SizeColumnstoFitGrid = True
        Me.grdUsers.TabIndex = 2
        Me.grdUsers.UseRecentItems = False
        Me.grdUsers.ViewDetailsCommand.IsEnabled = False
        Me.grdUsers.ViewDetailsCommand.IsVisible = False
        Me.grdUsers.ViewSettingsCommand.AllowChangeColumns = False
        Me.grdUsers.ViewSettingsCommand.AllowFiltering = False
        Me.grdUsers.ViewSettingsCommand.AllowSavingLoadingViews = False
        Me.grdUsers.ViewSettingsCommand.AllowSorting = False
        Me.grdUsers.ViewSettingsCommand.SelectingViewsIsEnabled = False
        '
        'lblUsers
        '
        Me.lblUsers.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblUsers.BackColor = System.Drawing.Color.Transparent
        Me.lblUsers.Location = New System.Drawing.Point(7, 7)
        Me.lblUsers.Name = "lblUsers"
        Me.lblUsers.Size = New System.Drawing.Size(565, 34)
        Me.lblUsers.TabIndex = 0
        Me.lblUsers.Text = "This tab shows all users that belong to at least one of the groups assigned to thi" & _
    "s Permission Action. This list is readonly. To modify memberships please use the" & _
    " ""Object's Permission Groups"" tab"
        '
        'CccFielDescription
        '
        Me.CccFielDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CccFielDescription.AutoWidth = False
        Me.CccFielDescription.CaptionOverride = Nothing
        Me.CccFielDescription.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.CCC_Permission_ObjectActionDataTableBindingSource, "Description", True))
        Me.CccFielDescription.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CccFielDescription.Location = New System.Drawing.Point(16, 154)
        Me.CccFielDescription.Name = "CccFielDescription"
        Me.CccFielDescription.Size = New System.Drawing.Size(754, 21)
        Me.CccFielDescription.TabIndex = 6
        '
        'CCCPermissionActionDetails
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(800, 550)
        Me.Controls.Add(Me.tabObject)
        Me.DisplayFullAuditDetails = EvlaVan.TorbeRel.VallaDor.FullAuditDetails.Yes
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.Name = "CCCPermissionActionDetails"
        Me.ShowDetailsToolbar = True
        Me.Text = "Permission Action Details"
        Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
        Me.Controls.SetChildIndex(Me.tabObject, 0)
        CType(Me.tabObject, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabObject.ResumeLayout(False)
        Me.UiTabPage1.ResumeLayout(False)
        CType(Me.CCC_Permission_ObjectActionDataTableBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiTabPage2.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.pagUsers.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents tabObject As CCCTab
    Public WithEvents UiTabPage1 As Janus.Windows.UI.Tab.UITabPage
    Public WithEvents UiTabPage2 As Janus.Windows.UI.Tab.UITabPage
    Public WithEvents CccField2 As CCCField
    Public WithEvents CCC_Permission_ObjectActionDataTableBindingSource As System.Windows.Forms.BindingSource
    Public WithEvents CccField1 As CCCField
    Public WithEvents fldObjectName As CCCField
    Public WithEvents fldObjectCaption As CCCField
    Friend WithEvents fldIsFixed As CCCField
    Friend WithEvents pagUsers As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents lblUsers As System.Windows.Forms.Label
    Public WithEvents grdUsers As CCCWinDataGrid
    Friend WithEvents lblUsersOutOfDate As System.Windows.Forms.Label
    Friend WithEvents fldIsCAF As CCCField
    Public WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Public WithEvents Panel3 As System.Windows.Forms.Panel
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents grdObjectGroups As CCCWinDataGrid
    Public WithEvents Panel4 As System.Windows.Forms.Panel
    Public WithEvents grdUserGroups As CCCWinDataGrid
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents AllocUnAllocPermission As CCCAllocateUnallocate
    Public WithEvents CccFielDescription As CCCField
End Class
