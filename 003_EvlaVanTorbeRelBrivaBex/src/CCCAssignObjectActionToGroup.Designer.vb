<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CCCAssignObjectActionToGroup
    Inherits EvlaVan.TorbeRel.BrivaBex.CCCbaseDetailsForm(Of EvlaVan.TorbeRel.VallaDor.FENSALIX_Permission_GroupObjectActionRow, EvlaVan.TorbeRel.VallaDor.FENSALIXPermissionObjectDataSet)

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
        Me.CCC_Permission_GroupObjectActionDataTableBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.PermissionGroupIDCCCField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        CType(Me.CCC_Permission_GroupObjectActionDataTableBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DetailsToolbar
        '
        Me.DetailsToolbar.Location = New System.Drawing.Point(3, 134)
        Me.DetailsToolbar.Size = New System.Drawing.Size(404, 38)
        '
        'CCC_Permission_GroupObjectActionDataTableBindingSource
        '
        Me.CCC_Permission_GroupObjectActionDataTableBindingSource.DataSource = GetType(EvlaVan.TorbeRel.VallaDor.CCC_Permission_GroupObjectActionDataTable)
        '
        'PermissionGroupIDCCCField
        '
        Me.PermissionGroupIDCCCField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PermissionGroupIDCCCField.AutoWidth = False
        Me.PermissionGroupIDCCCField.CaptionOverride = "Permission Group:"
        Me.PermissionGroupIDCCCField.ColumnNameForBinding = "PermissionGroupID"
        Me.PermissionGroupIDCCCField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PermissionGroupIDCCCField.Location = New System.Drawing.Point(6, 15)
        Me.PermissionGroupIDCCCField.Name = "PermissionGroupIDCCCField"
        Me.PermissionGroupIDCCCField.ShowFindButtonOverride = True
        Me.PermissionGroupIDCCCField.Size = New System.Drawing.Size(398, 21)
        Me.PermissionGroupIDCCCField.TabIndex = 3
        '
        'CCCAssignObjectActionToGroup
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(410, 175)
        Me.ContextType = EvlaVan.TorbeRel.BrivaBex.ContextType.IgnoreMeImNotHere
        Me.Controls.Add(Me.PermissionGroupIDCCCField)
        Me.DisplayFullAuditDetails = EvlaVan.TorbeRel.VallaDor.FullAuditDetails.Yes
        Me.Name = "CCCAssignObjectActionToGroup"
        Me.ShowDetailsToolbar = True
        Me.Text = "Permission Group Object Action"
        Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
        Me.Controls.SetChildIndex(Me.PermissionGroupIDCCCField, 0)
        CType(Me.CCC_Permission_GroupObjectActionDataTableBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents PermissionGroupIDCCCField As CCCField
    Public WithEvents CCC_Permission_GroupObjectActionDataTableBindingSource As System.Windows.Forms.BindingSource
End Class
