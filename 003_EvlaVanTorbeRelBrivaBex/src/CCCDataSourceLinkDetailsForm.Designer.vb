'''<exclude />
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class CCCDataSourceLinkDetailsForm
	Inherits CCCDataSourceLinkDetailsFormInner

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

	'Required by Windows Form Designer
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CCCDataSourceLinkDetailsForm))
		Me.CCC_DataSource_LinkDataTableBindingSource = New System.Windows.Forms.BindingSource(Me.components)
		Me.ParentDataSourceIDCCCField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
		Me.ParentKeyFieldsCCCField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
		Me.ChildDataSourceIDCCCField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
		Me.ChildKeyFieldsCCCField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
		Me.lblNote = New System.Windows.Forms.Label()
		Me.fldParentDataSourceLinkName = New EvlaVan.TorbeRel.BrivaBex.CCCField()
		Me.fldParentDataSourceLinkCaption = New EvlaVan.TorbeRel.BrivaBex.CCCField()
		Me.fldChildDataSourceLinkCaption = New EvlaVan.TorbeRel.BrivaBex.CCCField()
		Me.fldChildDataSourceLinkName = New EvlaVan.TorbeRel.BrivaBex.CCCField()
		Me.lblFormReadOnly = New System.Windows.Forms.Label()
		Me.AllowJoinsBothWaysCccField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
		Me.btnSetChildLink = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
		Me.btnSetParentLink = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
		Me.fldParentMicroService = New EvlaVan.TorbeRel.BrivaBex.CCCField()
		Me.fldChildMicroService = New EvlaVan.TorbeRel.BrivaBex.CCCField()
		Me.btnSetParentMS = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
		Me.btnSetChildMS = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
		Me.btnSetParentLinkCaption = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
		Me.btnSetChildLinkCaption = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
		Me.ParentLinkUsesDBColumnsCccField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
		Me.TableJoinOptionField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
		Me.ChildLinkUsesDBColumnsCccField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
		CType(Me.CCC_DataSource_LinkDataTableBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'DetailsToolbar
		'
		Me.DetailsToolbar.Location = New System.Drawing.Point(3, 449)
		Me.DetailsToolbar.Size = New System.Drawing.Size(505, 38)
		'
		'CCC_DataSource_LinkDataTableBindingSource
		'
		Me.CCC_DataSource_LinkDataTableBindingSource.DataSource = GetType(EvlaVan.TorbeRel.VallaDor.FENSALIX_DataSource_LinkDataTable)
		'
		'ParentDataSourceIDCCCField
		'
		Me.ParentDataSourceIDCCCField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
		Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.ParentDataSourceIDCCCField.ColumnNameForBinding = "ParentDataSourceID"
		Me.ParentDataSourceIDCCCField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ParentDataSourceIDCCCField.LabelWidth = 170
		Me.ParentDataSourceIDCCCField.Location = New System.Drawing.Point(6, 6)
		Me.ParentDataSourceIDCCCField.Name = "ParentDataSourceIDCCCField"
		Me.ParentDataSourceIDCCCField.Size = New System.Drawing.Size(499, 21)
		Me.ParentDataSourceIDCCCField.TabIndex = 1002
		'
		'ParentKeyFieldsCCCField
		'
		Me.ParentKeyFieldsCCCField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
		Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.ParentKeyFieldsCCCField.ColumnNameForBinding = "ParentKeyFields"
		Me.ParentKeyFieldsCCCField.ControlTypeOverride = EvlaVan.TorbeRel.VallaDor.FENSALIXFieldType.DropDown
		Me.ParentKeyFieldsCCCField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ParentKeyFieldsCCCField.LabelWidth = 170
		Me.ParentKeyFieldsCCCField.Location = New System.Drawing.Point(6, 33)
		Me.ParentKeyFieldsCCCField.Name = "ParentKeyFieldsCCCField"
		Me.ParentKeyFieldsCCCField.Size = New System.Drawing.Size(499, 21)
		Me.ParentKeyFieldsCCCField.TabIndex = 1003
		'
		'ChildDataSourceIDCCCField
		'
		Me.ChildDataSourceIDCCCField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
		Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.ChildDataSourceIDCCCField.ColumnNameForBinding = "ChildDataSourceID"
		Me.ChildDataSourceIDCCCField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ChildDataSourceIDCCCField.LabelWidth = 170
		Me.ChildDataSourceIDCCCField.Location = New System.Drawing.Point(6, 171)
		Me.ChildDataSourceIDCCCField.Name = "ChildDataSourceIDCCCField"
		Me.ChildDataSourceIDCCCField.Size = New System.Drawing.Size(499, 21)
		Me.ChildDataSourceIDCCCField.TabIndex = 1004
		'
		'ChildKeyFieldsCCCField
		'
		Me.ChildKeyFieldsCCCField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
		Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.ChildKeyFieldsCCCField.ColumnNameForBinding = "ChildKeyFields"
		Me.ChildKeyFieldsCCCField.ControlTypeOverride = EvlaVan.TorbeRel.VallaDor.FENSALIXFieldType.DropDown
		Me.ChildKeyFieldsCCCField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ChildKeyFieldsCCCField.LabelWidth = 170
		Me.ChildKeyFieldsCCCField.Location = New System.Drawing.Point(6, 198)
		Me.ChildKeyFieldsCCCField.Name = "ChildKeyFieldsCCCField"
		Me.ChildKeyFieldsCCCField.Size = New System.Drawing.Size(499, 21)
		Me.ChildKeyFieldsCCCField.TabIndex = 1005
		'
		'lblNote
		'
		Me.lblNote.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.lblNote.AutoSize = True
		Me.lblNote.ImageAlign = System.Drawing.ContentAlignment.TopLeft
		Me.lblNote.Location = New System.Drawing.Point(6, 405)
		Me.lblNote.Name = "lblNote"
		Me.lblNote.Size = New System.Drawing.Size(467, 39)
		Me.lblNote.TabIndex = 1007
		Me.lblNote.Text = resources.GetString("lblNote.Text")
		'
		'fldParentDataSourceLinkName
		'
		Me.fldParentDataSourceLinkName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
		Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.fldParentDataSourceLinkName.CaptionOverride = "Parent Link Name"
		Me.fldParentDataSourceLinkName.ColumnNameForBinding = "ParentDataSourceLinkName"
		Me.fldParentDataSourceLinkName.CustomDataControlTooltipTextShowIcon = True
		Me.fldParentDataSourceLinkName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.fldParentDataSourceLinkName.IsRequiredFieldOverride = True
		Me.fldParentDataSourceLinkName.LabelWidth = 170
		Me.fldParentDataSourceLinkName.Location = New System.Drawing.Point(6, 87)
		Me.fldParentDataSourceLinkName.Name = "fldParentDataSourceLinkName"
		Me.fldParentDataSourceLinkName.Size = New System.Drawing.Size(449, 21)
		Me.fldParentDataSourceLinkName.TabIndex = 1008
		'
		'fldParentDataSourceLinkCaption
		'
		Me.fldParentDataSourceLinkCaption.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
		Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.fldParentDataSourceLinkCaption.CaptionOverride = "Parent Link Caption"
		Me.fldParentDataSourceLinkCaption.ColumnNameForBinding = "ParentDataSourceLinkCaption"
		Me.fldParentDataSourceLinkCaption.CustomDataControlTooltipTextShowIcon = True
		Me.fldParentDataSourceLinkCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.fldParentDataSourceLinkCaption.LabelWidth = 170
		Me.fldParentDataSourceLinkCaption.Location = New System.Drawing.Point(6, 60)
		Me.fldParentDataSourceLinkCaption.Name = "fldParentDataSourceLinkCaption"
		Me.fldParentDataSourceLinkCaption.Size = New System.Drawing.Size(449, 21)
		Me.fldParentDataSourceLinkCaption.TabIndex = 1009
		'
		'fldChildDataSourceLinkCaption
		'
		Me.fldChildDataSourceLinkCaption.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
		Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.fldChildDataSourceLinkCaption.CaptionOverride = "Child Link Caption"
		Me.fldChildDataSourceLinkCaption.ColumnNameForBinding = "ChildDataSourceLinkCaption"
		Me.fldChildDataSourceLinkCaption.CustomDataControlTooltipTextShowIcon = True
		Me.fldChildDataSourceLinkCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.fldChildDataSourceLinkCaption.LabelWidth = 170
		Me.fldChildDataSourceLinkCaption.Location = New System.Drawing.Point(6, 225)
		Me.fldChildDataSourceLinkCaption.Name = "fldChildDataSourceLinkCaption"
		Me.fldChildDataSourceLinkCaption.Size = New System.Drawing.Size(449, 21)
		Me.fldChildDataSourceLinkCaption.TabIndex = 1011
		'
		'fldChildDataSourceLinkName
		'
		Me.fldChildDataSourceLinkName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
		Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.fldChildDataSourceLinkName.CaptionOverride = "Child Link Name"
		Me.fldChildDataSourceLinkName.ColumnNameForBinding = "ChildDataSourceLinkName"
		Me.fldChildDataSourceLinkName.CustomDataControlTooltipTextShowIcon = True
		Me.fldChildDataSourceLinkName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.fldChildDataSourceLinkName.IsRequiredFieldOverride = True
		Me.fldChildDataSourceLinkName.LabelWidth = 170
		Me.fldChildDataSourceLinkName.Location = New System.Drawing.Point(6, 252)
		Me.fldChildDataSourceLinkName.Name = "fldChildDataSourceLinkName"
		Me.fldChildDataSourceLinkName.Size = New System.Drawing.Size(449, 21)
		Me.fldChildDataSourceLinkName.TabIndex = 1010
		'
		'lblFormReadOnly
		'
		Me.lblFormReadOnly.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.lblFormReadOnly.AutoSize = True
		Me.lblFormReadOnly.ImageAlign = System.Drawing.ContentAlignment.TopLeft
		Me.lblFormReadOnly.Location = New System.Drawing.Point(6, 365)
		Me.lblFormReadOnly.Name = "lblFormReadOnly"
		Me.lblFormReadOnly.Size = New System.Drawing.Size(366, 26)
		Me.lblFormReadOnly.TabIndex = 1012
		Me.lblFormReadOnly.Text = "       This form is readonly as links that have both the parent and child data " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "       sources set to system data sources cannot be edit" &
"ed"
		'
		'AllowJoinsBothWaysCccField
		'
		Me.AllowJoinsBothWaysCccField.ColumnNameForBinding = "AllowJoinsBothWays"
		Me.AllowJoinsBothWaysCccField.CustomDataControlTooltipTextShowIcon = True
		Me.AllowJoinsBothWaysCccField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.AllowJoinsBothWaysCccField.LabelWidth = 170
		Me.AllowJoinsBothWaysCccField.Location = New System.Drawing.Point(6, 306)
		Me.AllowJoinsBothWaysCccField.Name = "AllowJoinsBothWaysCccField"
		Me.AllowJoinsBothWaysCccField.Size = New System.Drawing.Size(239, 21)
		Me.AllowJoinsBothWaysCccField.TabIndex = 1013
		'
		'btnSetChildLink
		'
		Me.btnSetChildLink.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnSetChildLink.Location = New System.Drawing.Point(458, 250)
		Me.btnSetChildLink.MaximumSize = New System.Drawing.Size(9999, 26)
		Me.btnSetChildLink.MinimumSize = New System.Drawing.Size(0, 26)
		Me.btnSetChildLink.Name = "btnSetChildLink"
		Me.btnSetChildLink.Size = New System.Drawing.Size(51, 26)
		Me.btnSetChildLink.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.SmallCustomWidth
		Me.btnSetChildLink.TabIndex = 1014
		Me.btnSetChildLink.Text = "Default"
		Me.btnSetChildLink.ToolTipText = "Set link name using Data Source Names and Column Names that are used to do the li" &
"nk"
		'
		'btnSetParentLink
		'
		Me.btnSetParentLink.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnSetParentLink.Location = New System.Drawing.Point(458, 84)
		Me.btnSetParentLink.MaximumSize = New System.Drawing.Size(9999, 26)
		Me.btnSetParentLink.MinimumSize = New System.Drawing.Size(0, 26)
		Me.btnSetParentLink.Name = "btnSetParentLink"
		Me.btnSetParentLink.Size = New System.Drawing.Size(51, 26)
		Me.btnSetParentLink.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.SmallCustomWidth
		Me.btnSetParentLink.TabIndex = 1015
		Me.btnSetParentLink.Text = "Default"
		Me.btnSetParentLink.ToolTipText = "Set link name using Data Source Names and Column Names that are used to do the li" &
"nk"
		'
		'fldParentMicroService
		'
		Me.fldParentMicroService.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
		Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.fldParentMicroService.ColumnNameForBinding = "ParentMicroService"
		Me.fldParentMicroService.CustomDataControlTooltipTextShowIcon = True
		Me.fldParentMicroService.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.fldParentMicroService.LabelWidth = 170
		Me.fldParentMicroService.Location = New System.Drawing.Point(6, 114)
		Me.fldParentMicroService.Name = "fldParentMicroService"
		Me.fldParentMicroService.Size = New System.Drawing.Size(449, 21)
		Me.fldParentMicroService.TabIndex = 1016
		'
		'fldChildMicroService
		'
		Me.fldChildMicroService.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
		Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.fldChildMicroService.ColumnNameForBinding = "ChildMicroService"
		Me.fldChildMicroService.CustomDataControlTooltipTextShowIcon = True
		Me.fldChildMicroService.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.fldChildMicroService.LabelWidth = 170
		Me.fldChildMicroService.Location = New System.Drawing.Point(6, 279)
		Me.fldChildMicroService.Name = "fldChildMicroService"
		Me.fldChildMicroService.Size = New System.Drawing.Size(449, 21)
		Me.fldChildMicroService.TabIndex = 1017
		'
		'btnSetParentMS
		'
		Me.btnSetParentMS.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnSetParentMS.Location = New System.Drawing.Point(458, 112)
		Me.btnSetParentMS.MaximumSize = New System.Drawing.Size(9999, 26)
		Me.btnSetParentMS.MinimumSize = New System.Drawing.Size(0, 26)
		Me.btnSetParentMS.Name = "btnSetParentMS"
		Me.btnSetParentMS.Size = New System.Drawing.Size(51, 26)
		Me.btnSetParentMS.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.SmallCustomWidth
		Me.btnSetParentMS.TabIndex = 1018
		Me.btnSetParentMS.Text = "Default"
		Me.btnSetParentMS.ToolTipText = "Copy MicroService from the selected Data Source"
		'
		'btnSetChildMS
		'
		Me.btnSetChildMS.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnSetChildMS.Location = New System.Drawing.Point(458, 278)
		Me.btnSetChildMS.MaximumSize = New System.Drawing.Size(9999, 26)
		Me.btnSetChildMS.MinimumSize = New System.Drawing.Size(0, 26)
		Me.btnSetChildMS.Name = "btnSetChildMS"
		Me.btnSetChildMS.Size = New System.Drawing.Size(51, 26)
		Me.btnSetChildMS.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.SmallCustomWidth
		Me.btnSetChildMS.TabIndex = 1019
		Me.btnSetChildMS.Text = "Default"
		Me.btnSetChildMS.ToolTipText = "Copy MicroService from the selected Data Source"
		'
		'btnSetParentLinkCaption
		'
		Me.btnSetParentLinkCaption.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnSetParentLinkCaption.Location = New System.Drawing.Point(458, 56)
		Me.btnSetParentLinkCaption.MaximumSize = New System.Drawing.Size(9999, 26)
		Me.btnSetParentLinkCaption.MinimumSize = New System.Drawing.Size(0, 26)
		Me.btnSetParentLinkCaption.Name = "btnSetParentLinkCaption"
		Me.btnSetParentLinkCaption.Size = New System.Drawing.Size(51, 26)
		Me.btnSetParentLinkCaption.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.SmallCustomWidth
		Me.btnSetParentLinkCaption.TabIndex = 1020
		Me.btnSetParentLinkCaption.Text = "Default"
		Me.btnSetParentLinkCaption.ToolTipText = "Set link Caption using Data Source Caption and Column Names that are used to do t" &
"he link"
		'
		'btnSetChildLinkCaption
		'
		Me.btnSetChildLinkCaption.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnSetChildLinkCaption.Location = New System.Drawing.Point(458, 222)
		Me.btnSetChildLinkCaption.MaximumSize = New System.Drawing.Size(9999, 26)
		Me.btnSetChildLinkCaption.MinimumSize = New System.Drawing.Size(0, 26)
		Me.btnSetChildLinkCaption.Name = "btnSetChildLinkCaption"
		Me.btnSetChildLinkCaption.Size = New System.Drawing.Size(51, 26)
		Me.btnSetChildLinkCaption.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.SmallCustomWidth
		Me.btnSetChildLinkCaption.TabIndex = 1021
		Me.btnSetChildLinkCaption.Text = "Default"
		Me.btnSetChildLinkCaption.ToolTipText = "Set link Caption using Data Source Caption and Column Names that are used to do t" &
"he link"
		'
		'ParentLinkUsesDBColumnsCccField
		'
		Me.ParentLinkUsesDBColumnsCccField.ColumnNameForBinding = "ParentLinkUsesDBColumns"
		Me.ParentLinkUsesDBColumnsCccField.CustomDataControlTooltipTextShowIcon = True
		Me.ParentLinkUsesDBColumnsCccField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ParentLinkUsesDBColumnsCccField.LabelWidth = 170
		Me.ParentLinkUsesDBColumnsCccField.Location = New System.Drawing.Point(6, 141)
		Me.ParentLinkUsesDBColumnsCccField.Name = "ParentLinkUsesDBColumnsCccField"
		Me.ParentLinkUsesDBColumnsCccField.Size = New System.Drawing.Size(239, 21)
		Me.ParentLinkUsesDBColumnsCccField.TabIndex = 1022
		'
		'TableJoinOptionField
		'
		Me.TableJoinOptionField.ControlTypeOverride = EvlaVan.TorbeRel.VallaDor.FENSALIXFieldType.CheckBox
		Me.TableJoinOptionField.CustomDataControlTooltipTextShowIcon = True
		Me.TableJoinOptionField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.CCC_DataSource_LinkDataTableBindingSource, "TableJoinOption", True))
		Me.TableJoinOptionField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.TableJoinOptionField.LabelWidth = 120
		Me.TableJoinOptionField.Location = New System.Drawing.Point(248, 141)
		Me.TableJoinOptionField.Name = "TableJoinOptionField"
		Me.TableJoinOptionField.Size = New System.Drawing.Size(257, 21)
		Me.TableJoinOptionField.TabIndex = 1023
		'
		'ChildLinkUsesDBColumnsCccField
		'
		Me.ChildLinkUsesDBColumnsCccField.ColumnNameForBinding = "ChildLinkUsesDBColumns"
		Me.ChildLinkUsesDBColumnsCccField.CustomDataControlTooltipTextShowIcon = True
		Me.ChildLinkUsesDBColumnsCccField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ChildLinkUsesDBColumnsCccField.LabelWidth = 170
		Me.ChildLinkUsesDBColumnsCccField.Location = New System.Drawing.Point(6, 333)
		Me.ChildLinkUsesDBColumnsCccField.Name = "ChildLinkUsesDBColumnsCccField"
		Me.ChildLinkUsesDBColumnsCccField.Size = New System.Drawing.Size(239, 21)
		Me.ChildLinkUsesDBColumnsCccField.TabIndex = 1024
		'
		'CCCDataSourceLinkDetailsForm
		'
		Me.AllowFeatureUsageLogging = False
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.ClientSize = New System.Drawing.Size(511, 490)
		Me.Controls.Add(Me.ChildLinkUsesDBColumnsCccField)
		Me.Controls.Add(Me.TableJoinOptionField)
		Me.Controls.Add(Me.ParentLinkUsesDBColumnsCccField)
		Me.Controls.Add(Me.btnSetChildLinkCaption)
		Me.Controls.Add(Me.btnSetParentLinkCaption)
		Me.Controls.Add(Me.btnSetChildMS)
		Me.Controls.Add(Me.btnSetParentMS)
		Me.Controls.Add(Me.fldChildMicroService)
		Me.Controls.Add(Me.fldParentMicroService)
		Me.Controls.Add(Me.btnSetParentLink)
		Me.Controls.Add(Me.btnSetChildLink)
		Me.Controls.Add(Me.AllowJoinsBothWaysCccField)
		Me.Controls.Add(Me.lblFormReadOnly)
		Me.Controls.Add(Me.fldChildDataSourceLinkCaption)
		Me.Controls.Add(Me.fldChildDataSourceLinkName)
		Me.Controls.Add(Me.fldParentDataSourceLinkCaption)
		Me.Controls.Add(Me.fldParentDataSourceLinkName)
		Me.Controls.Add(Me.lblNote)
		Me.Controls.Add(Me.ChildKeyFieldsCCCField)
		Me.Controls.Add(Me.ChildDataSourceIDCCCField)
		Me.Controls.Add(Me.ParentDataSourceIDCCCField)
		Me.Controls.Add(Me.ParentKeyFieldsCCCField)
		Me.DisplayFullAuditDetails = EvlaVan.TorbeRel.VallaDor.FullAuditDetails.Yes
		Me.Name = "CCCDataSourceLinkDetailsForm"
		Me.ShowDetailsToolbar = True
		Me.Text = "Data Source Link"
		Me.Controls.SetChildIndex(Me.ParentKeyFieldsCCCField, 0)
		Me.Controls.SetChildIndex(Me.ParentDataSourceIDCCCField, 0)
		Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
		Me.Controls.SetChildIndex(Me.ChildDataSourceIDCCCField, 0)
		Me.Controls.SetChildIndex(Me.ChildKeyFieldsCCCField, 0)
		Me.Controls.SetChildIndex(Me.lblNote, 0)
		Me.Controls.SetChildIndex(Me.fldParentDataSourceLinkName, 0)
		Me.Controls.SetChildIndex(Me.fldParentDataSourceLinkCaption, 0)
		Me.Controls.SetChildIndex(Me.fldChildDataSourceLinkName, 0)
		Me.Controls.SetChildIndex(Me.fldChildDataSourceLinkCaption, 0)
		Me.Controls.SetChildIndex(Me.lblFormReadOnly, 0)
		Me.Controls.SetChildIndex(Me.AllowJoinsBothWaysCccField, 0)
		Me.Controls.SetChildIndex(Me.btnSetChildLink, 0)
		Me.Controls.SetChildIndex(Me.btnSetParentLink, 0)
		Me.Controls.SetChildIndex(Me.fldParentMicroService, 0)
		Me.Controls.SetChildIndex(Me.fldChildMicroService, 0)
		Me.Controls.SetChildIndex(Me.btnSetParentMS, 0)
		Me.Controls.SetChildIndex(Me.btnSetChildMS, 0)
		Me.Controls.SetChildIndex(Me.btnSetParentLinkCaption, 0)
		Me.Controls.SetChildIndex(Me.btnSetChildLinkCaption, 0)
		Me.Controls.SetChildIndex(Me.ParentLinkUsesDBColumnsCccField, 0)
		Me.Controls.SetChildIndex(Me.TableJoinOptionField, 0)
		Me.Controls.SetChildIndex(Me.ChildLinkUsesDBColumnsCccField, 0)
		CType(Me.CCC_DataSource_LinkDataTableBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents CCC_DataSource_LinkDataTableBindingSource As System.Windows.Forms.BindingSource
	Friend WithEvents ParentDataSourceIDCCCField As CCCField
	Friend WithEvents ChildDataSourceIDCCCField As CCCField
	Friend WithEvents ChildKeyFieldsCCCField As CCCField
	Friend WithEvents lblNote As System.Windows.Forms.Label
	Friend WithEvents fldParentDataSourceLinkName As CCCField
	Friend WithEvents fldParentDataSourceLinkCaption As CCCField
	Friend WithEvents fldChildDataSourceLinkCaption As CCCField
	Friend WithEvents fldChildDataSourceLinkName As CCCField
	Friend WithEvents lblFormReadOnly As System.Windows.Forms.Label
	Friend WithEvents AllowJoinsBothWaysCccField As CCCField
	Friend WithEvents ParentKeyFieldsCCCField As CCCField
	Private WithEvents btnSetChildLink As CCCButton
	Private WithEvents btnSetParentLink As CCCButton
   Friend WithEvents fldParentMicroService As CCCField
   Friend WithEvents fldChildMicroService As CCCField
   Private WithEvents btnSetParentMS As CCCButton
   Private WithEvents btnSetChildMS As CCCButton
   Private WithEvents btnSetParentLinkCaption As CCCButton
   Private WithEvents btnSetChildLinkCaption As CCCButton
   Friend WithEvents ParentLinkUsesDBColumnsCccField As CCCField
   Friend WithEvents TableJoinOptionField As CCCField
   Friend WithEvents ChildLinkUsesDBColumnsCccField As CCCField
End Class
