<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CCCAssignGroupToGroup
    Inherits EvlaVan.TorbeRel.BrivaBex.CCCbaseDetailsForm(Of EvlaVan.TorbeRel.VallaDor.CCC_Permission_GroupGroupRow, EvlaVan.TorbeRel.VallaDor.FENSALIXDataSet)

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
        Me.ChildPermissionGroupIDCCCField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.CCC_Permission_GroupGroupDataTableBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.CccField1 = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        CType(Me.CCC_Permission_GroupGroupDataTableBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DetailsToolbar
        '
        Me.DetailsToolbar.Location = New System.Drawing.Point(3, 120)
        Me.DetailsToolbar.Size = New System.Drawing.Size(436, 38)
        '
        'ChildPermissionGroupIDCCCField
        '
        Me.ChildPermissionGroupIDCCCField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChildPermissionGroupIDCCCField.AutoWidth = False
        Me.ChildPermissionGroupIDCCCField.ColumnNameForBinding = "ChildPermissionGroupID"
        Me.ChildPermissionGroupIDCCCField.CustomDataControlTooltipTextShowIcon = True
        Me.ChildPermissionGroupIDCCCField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChildPermissionGroupIDCCCField.Location = New System.Drawing.Point(6, 33)
        Me.ChildPermissionGroupIDCCCField.Name = "ChildPermissionGroupIDCCCField"
        Me.ChildPermissionGroupIDCCCField.Size = New System.Drawing.Size(430, 21)
        Me.ChildPermissionGroupIDCCCField.TabIndex = 2
        '
        'CCC_Permission_GroupGroupDataTableBindingSource
        '
        Me.CCC_Permission_GroupGroupDataTableBindingSource.DataSource = GetType(EvlaVan.TorbeRel.VallaDor.CCC_Permission_GroupGroupDataTable)
        '
        'CccField1
        '
        Me.CccField1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CccField1.AutoWidth = False
        Me.CccField1.ColumnNameForBinding = "ParentPermissionGroupID"
        Me.CccField1.CustomDataControlTooltipTextShowIcon = True
        Me.CccField1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CccField1.Location = New System.Drawing.Point(6, 6)
        Me.CccField1.Name = "CccField1"
        Me.CccField1.Size = New System.Drawing.Size(430, 21)
        Me.CccField1.TabIndex = 1001
        '
        'CCCAssignGroupToGroup
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(442, 161)
        Me.ContextType = EvlaVan.TorbeRel.BrivaBex.ContextType.IgnoreMeImNotHere
        Me.Controls.Add(Me.CccField1)
        Me.Controls.Add(Me.ChildPermissionGroupIDCCCField)
        Me.DisplayFullAuditDetails = EvlaVan.TorbeRel.VallaDor.FullAuditDetails.Yes
        Me.Name = "CCCAssignGroupToGroup"
        Me.ShowDetailsToolbar = True
        Me.Text = "Permission Group Child Group"
        Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
        Me.Controls.SetChildIndex(Me.ChildPermissionGroupIDCCCField, 0)
        Me.Controls.SetChildIndex(Me.CccField1, 0)
        CType(Me.CCC_Permission_GroupGroupDataTableBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents ChildPermissionGroupIDCCCField As CCCField
    Public WithEvents CCC_Permission_GroupGroupDataTableBindingSource As System.Windows.Forms.BindingSource
    Public WithEvents CccField1 As CCCField
End Class
