<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class CCCListDetails
    Inherits CCCListDetailsInner

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ListNameCCCField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.CCC_ListDataTableBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.grdListItems = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.fldDescription = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.grpType = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        Me.optSharedList = New Janus.Windows.EditControls.UIRadioButton()
        Me.optMyList = New Janus.Windows.EditControls.UIRadioButton()
        Me.tabDetails = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTab()
        Me.pgListItems = New Janus.Windows.UI.Tab.UITabPage()
        Me.pgPermissionGroups = New Janus.Windows.UI.Tab.UITabPage()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.grdObjectGroups = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.fldOwner = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        CType(Me.CCC_ListDataTableBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpType.SuspendLayout()
        CType(Me.tabDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabDetails.SuspendLayout()
        Me.pgListItems.SuspendLayout()
        Me.pgPermissionGroups.SuspendLayout()
        Me.SuspendLayout()
        '
        'DetailsToolbar
        '
        Me.DetailsToolbar.Location = New System.Drawing.Point(3, 419)
        Me.DetailsToolbar.Size = New System.Drawing.Size(578, 38)
        Me.DetailsToolbar.TabIndex = 3
        '
        'ListNameCCCField
        '
        Me.ListNameCCCField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListNameCCCField.AutoWidth = False
        Me.ListNameCCCField.CaptionOverride = "List Name:"
        Me.ListNameCCCField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.CCC_ListDataTableBindingSource, "ListName", True))
        Me.ListNameCCCField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListNameCCCField.LabelWidth = 80
        Me.ListNameCCCField.Location = New System.Drawing.Point(6, 53)
        Me.ListNameCCCField.Name = "ListNameCCCField"
        Me.ListNameCCCField.Size = New System.Drawing.Size(569, 21)
        Me.ListNameCCCField.TabIndex = 0
        '
        'CCC_ListDataTableBindingSource
        '
        Me.CCC_ListDataTableBindingSource.DataSource = GetType(EvlaVan.TorbeRel.VallaDor.CCC_ListDataTable)
        '
        'grdListItems
        '
        Me.grdListItems.AllowEdit = False
        Me.grdListItems.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdListItems.BackColor = System.Drawing.Color.Transparent
        Me.grdListItems.BulkUpdatesCommand.IsVisible = False
        Me.grdListItems.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdListItems.Location = New System.Drawing.Point(6, 6)
        Me.grdListItems.Name = "grdListItems"
        Me.grdListItems.NewRecordCommand.IsVisible = False
        Me.grdListItems.Size = New System.Drawing.Size(558, 190)
        Me.grdListItems.SizeColumnstoFitGrid = True
        Me.grdListItems.TabIndex = 0
        Me.grdListItems.UseRecentItems = False
        Me.grdListItems.ViewDetailsCommand.IsVisible = False
        Me.grdListItems.ViewSettingsCommand.AllowChangeColumns = False
        Me.grdListItems.ViewSettingsCommand.AllowConditionalFormatting = False
        Me.grdListItems.ViewSettingsCommand.AllowFiltering = False
        Me.grdListItems.ViewSettingsCommand.AllowSavingLoadingViews = False
        Me.grdListItems.ViewSettingsCommand.AllowSettingsRestoreDefault = False
        Me.grdListItems.ViewSettingsCommand.AllowSorting = False
        Me.grdListItems.ViewSettingsCommand.IsEnabled = False
        Me.grdListItems.ViewSettingsCommand.IsVisible = False
        '
        'fldDescription
        '
        Me.fldDescription.AllowMultiLine = True
        Me.fldDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldDescription.AutoHeight = False
        Me.fldDescription.AutoWidth = False
        Me.fldDescription.CaptionOverride = "Description"
        Me.fldDescription.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.CCC_ListDataTableBindingSource, "Description", True))
        Me.fldDescription.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldDescription.LabelWidth = 80
        Me.fldDescription.Location = New System.Drawing.Point(6, 107)
        Me.fldDescription.Name = "fldDescription"
        Me.fldDescription.Size = New System.Drawing.Size(569, 76)
        Me.fldDescription.TabIndex = 1
        '
        'grpType
        '
        Me.grpType.BindableValue = Nothing
        Me.grpType.Controls.Add(Me.optSharedList)
        Me.grpType.Controls.Add(Me.optMyList)
        Me.grpType.DataBindings.Add(New System.Windows.Forms.Binding("BindableValue", Me.CCC_ListDataTableBindingSource, "IsShared", True))
        Me.grpType.Location = New System.Drawing.Point(6, 5)
        Me.grpType.Name = "grpType"
        Me.grpType.Size = New System.Drawing.Size(198, 41)
        Me.grpType.TabIndex = 4
        Me.grpType.Text = "List Type"
        '
        'optSharedList
        '
        Me.optSharedList.Location = New System.Drawing.Point(94, 13)
        Me.optSharedList.Name = "optSharedList"
        Me.optSharedList.Size = New System.Drawing.Size(90, 23)
        Me.optSharedList.TabIndex = 1
        Me.optSharedList.Tag = "1"
        Me.optSharedList.Text = "Shared Lists"
        '
        'optMyList
        '
        Me.optMyList.Checked = True
        Me.optMyList.Location = New System.Drawing.Point(15, 13)
        Me.optMyList.Name = "optMyList"
        Me.optMyList.Size = New System.Drawing.Size(73, 23)
        Me.optMyList.TabIndex = 0
        Me.optMyList.TabStop = True
        Me.optMyList.Tag = "0"
        Me.optMyList.Text = "My Lists"
        '
        'tabDetails
        '
        Me.tabDetails.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabDetails.BackColor = System.Drawing.Color.Transparent
        Me.tabDetails.FirstTabOffset = 3
        Me.tabDetails.Location = New System.Drawing.Point(6, 189)
        Me.tabDetails.Name = "tabDetails"
        Me.tabDetails.Size = New System.Drawing.Size(572, 224)
        Me.tabDetails.TabIndex = 5
        Me.tabDetails.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pgListItems, Me.pgPermissionGroups})
        Me.tabDetails.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Office2003
        '
        'pgListItems
        '
        Me.pgListItems.Controls.Add(Me.grdListItems)
        Me.pgListItems.Location = New System.Drawing.Point(1, 21)
        Me.pgListItems.Name = "pgListItems"
        Me.pgListItems.Padding = New System.Windows.Forms.Padding(3)
        Me.pgListItems.Size = New System.Drawing.Size(570, 202)
        Me.pgListItems.TabStop = True
        Me.pgListItems.Text = "List Items"
        '
        'pgPermissionGroups
        '
        Me.pgPermissionGroups.Controls.Add(Me.Label1)
        Me.pgPermissionGroups.Controls.Add(Me.grdObjectGroups)
        Me.pgPermissionGroups.Location = New System.Drawing.Point(1, 21)
        Me.pgPermissionGroups.Name = "pgPermissionGroups"
        Me.pgPermissionGroups.Padding = New System.Windows.Forms.Padding(3)
        Me.pgPermissionGroups.Size = New System.Drawing.Size(570, 199)
        Me.pgPermissionGroups.TabStop = True
        Me.pgPermissionGroups.Text = "Permission Groups"
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Location = New System.Drawing.Point(400, 158)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(164, 34)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Access is for users in these groups and the Owner"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grdObjectGroups
        '
        Me.grdObjectGroups.AllowEdit = False
        Me.grdObjectGroups.AllowMultiSelect = False
        Me.grdObjectGroups.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdObjectGroups.BackColor = System.Drawing.Color.Transparent
        Me.grdObjectGroups.BulkUpdatesCommand.IsVisible = False
        Me.grdObjectGroups.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdObjectGroups.Location = New System.Drawing.Point(6, 6)
        Me.grdObjectGroups.Name = "grdObjectGroups"
        Me.grdObjectGroups.NewRecordCommand.DataEntryFormName = "CCCAssignObjectActionToGroup"
        Me.grdObjectGroups.Size = New System.Drawing.Size(558, 187)
        Me.grdObjectGroups.SizeColumnstoFitGrid = True
        Me.grdObjectGroups.TabIndex = 2
        Me.grdObjectGroups.UseRecentItems = False
        Me.grdObjectGroups.ViewDetailsCommand.DataEntryFormName = ""
        Me.grdObjectGroups.ViewSettingsCommand.AllowChangeColumns = False
        Me.grdObjectGroups.ViewSettingsCommand.AllowFiltering = False
        Me.grdObjectGroups.ViewSettingsCommand.AllowSavingLoadingViews = False
        Me.grdObjectGroups.ViewSettingsCommand.AllowSorting = False
        '
        'fldOwner
        '
        Me.fldOwner.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldOwner.AutoWidth = False
        Me.fldOwner.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.CCC_ListDataTableBindingSource, "OwnerUserName", True))
        Me.fldOwner.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldOwner.IsReadOnlyOverride = True
        Me.fldOwner.LabelWidth = 80
        Me.fldOwner.Location = New System.Drawing.Point(6, 80)
        Me.fldOwner.Name = "fldOwner"
        Me.fldOwner.Size = New System.Drawing.Size(569, 21)
        Me.fldOwner.TabIndex = 7
        '
        'CCCListDetails
        '
        Me.AddAnotherCommand.IsVisible = False
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(584, 460)
        Me.ContextType = EvlaVan.TorbeRel.BrivaBex.ContextType.IgnoreMeImNotHere
        Me.Controls.Add(Me.fldOwner)
        Me.Controls.Add(Me.tabDetails)
        Me.Controls.Add(Me.grpType)
        Me.Controls.Add(Me.fldDescription)
        Me.Controls.Add(Me.ListNameCCCField)
        Me.DisplayFullAuditDetails = EvlaVan.TorbeRel.VallaDor.FullAuditDetails.Yes
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.Name = "CCCListDetails"
        Me.ShowDetailsToolbar = True
        Me.Text = "List Details"
        Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
        Me.Controls.SetChildIndex(Me.ListNameCCCField, 0)
        Me.Controls.SetChildIndex(Me.fldDescription, 0)
        Me.Controls.SetChildIndex(Me.grpType, 0)
        Me.Controls.SetChildIndex(Me.tabDetails, 0)
        Me.Controls.SetChildIndex(Me.fldOwner, 0)
        CType(Me.CCC_ListDataTableBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpType.ResumeLayout(False)
        CType(Me.tabDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabDetails.ResumeLayout(False)
        Me.pgListItems.ResumeLayout(False)
        Me.pgPermissionGroups.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CCC_ListDataTableBindingSource As BindingSource
    Friend WithEvents grdListItems As CCCWinDataGrid
    Friend WithEvents grpType As CCCGroupBox
    Public WithEvents fldDescription As CCCField
    Friend WithEvents tabDetails As CCCTab
    Friend WithEvents pgListItems As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents pgPermissionGroups As Janus.Windows.UI.Tab.UITabPage
    Public WithEvents grdObjectGroups As CCCWinDataGrid
    Friend WithEvents Label1 As Label
    Public WithEvents optSharedList As Janus.Windows.EditControls.UIRadioButton
    Public WithEvents optMyList As Janus.Windows.EditControls.UIRadioButton
    Public WithEvents ListNameCCCField As CCCField
    Public WithEvents fldOwner As CCCField
End Class
