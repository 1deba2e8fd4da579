<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXActionDataUpdatesSavedFilteredDetailsForm
    Inherits CCCbaseDetailsForm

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
        Me.fldActionWithFilterName = New TorbeRel.BrivaBex.CCCField()
        Me.FENSALIX_ActionWithFilterDataTableBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.fldDataViewID = New TorbeRel.BrivaBex.CCCField()
        Me.fldActionDataUpdateID = New TorbeRel.BrivaBex.CCCField()
        Me.btnNewAction = New Janus.Windows.EditControls.UIButton()
        Me.btnNewFilter = New Janus.Windows.EditControls.UIButton()
        Me.fldDataSourceID = New Global.EvlaVan.TorbeRel.BrivaBex.CCCField()
        CType(Me.FENSALIX_ActionWithFilterDataTableBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DetailsToolbar
        '
        Me.DetailsToolbar.Location = New System.Drawing.Point(3, 152)
        Me.DetailsToolbar.Size = New System.Drawing.Size(491, 38)
        Me.DetailsToolbar.TabIndex = 6
        '
        'fldActionWithFilterName
        '
        Me.fldActionWithFilterName.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_ActionWithFilterDataTableBindingSource, "ActionWithFilterName", True))
        Me.fldActionWithFilterName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldActionWithFilterName.Location = New System.Drawing.Point(6, 6)
        Me.fldActionWithFilterName.Name = "fldActionWithFilterName"
        Me.fldActionWithFilterName.Size = New System.Drawing.Size(384, 21)
        Me.fldActionWithFilterName.TabIndex = 0
        '
        'FENSALIX_ActionWithFilterDataTableBindingSource
        '
        Me.FENSALIX_ActionWithFilterDataTableBindingSource.DataSource = GetType(Global.EvlaVan.TorbeRel.VallaDor.FENSALIX_ActionWithFilterDataTable)
        '
        'fldDataViewID
        '
        Me.fldDataViewID.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_ActionWithFilterDataTableBindingSource, "DataViewID", True))
        Me.fldDataViewID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldDataViewID.Location = New System.Drawing.Point(6, 120)
        Me.fldDataViewID.Name = "fldDataViewID"
        Me.fldDataViewID.Size = New System.Drawing.Size(384, 21)
        Me.fldDataViewID.TabIndex = 4
        '
        'fldActionDataUpdateID
        '
        Me.fldActionDataUpdateID.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_ActionWithFilterDataTableBindingSource, "ActionDataUpdateID", True))
        Me.fldActionDataUpdateID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldActionDataUpdateID.Location = New System.Drawing.Point(6, 82)
        Me.fldActionDataUpdateID.Name = "fldActionDataUpdateID"
        Me.fldActionDataUpdateID.Size = New System.Drawing.Size(384, 21)
        Me.fldActionDataUpdateID.TabIndex = 2
        '
        'btnNewAction
        '
        Me.btnNewAction.Location = New System.Drawing.Point(396, 76)
        Me.btnNewAction.Name = "btnNewAction"
        Me.btnNewAction.Size = New System.Drawing.Size(96, 32)
        Me.btnNewAction.TabIndex = 3
        Me.btnNewAction.Text = "New Action..."
        '
        'btnNewFilter
        '
        Me.btnNewFilter.Location = New System.Drawing.Point(396, 114)
        Me.btnNewFilter.Name = "btnNewFilter"
        Me.btnNewFilter.Size = New System.Drawing.Size(96, 32)
        Me.btnNewFilter.TabIndex = 5
        Me.btnNewFilter.Text = "New Filter..."
        '
        'fldDataSourceID
        '
        Me.fldDataSourceID.CaptionOverride = "Data Source:"
        Me.fldDataSourceID.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_ActionWithFilterDataTableBindingSource, "DataSourceID", True))
        Me.fldDataSourceID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldDataSourceID.IsReadOnlyOverride = True
        Me.fldDataSourceID.Location = New System.Drawing.Point(6, 33)
        Me.fldDataSourceID.Name = "fldDataSourceID"
        Me.fldDataSourceID.Size = New System.Drawing.Size(384, 21)
        Me.fldDataSourceID.TabIndex = 1
        '
        'FENSALIXActionDataUpdatesSavedFilteredDetailsForm
        '
        Me.AllowFeatureUsageLogging = False
        Me.ApplyCommand.IsEnabled = False
        Me.ApplyCommand.IsVisible = False
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(497, 193)
        Me.Controls.Add(Me.fldDataSourceID)
        Me.Controls.Add(Me.btnNewFilter)
        Me.Controls.Add(Me.btnNewAction)
        Me.Controls.Add(Me.fldActionDataUpdateID)
        Me.Controls.Add(Me.fldDataViewID)
        Me.Controls.Add(Me.fldActionWithFilterName)
        Me.Name = "FENSALIXActionDataUpdatesSavedFilteredDetailsForm"
        Me.ShowApplyButton = False
        Me.ShowDetailsToolbar = True
        Me.Text = "Data Update Action with Filter Details"
        Me.Controls.SetChildIndex(Me.fldActionWithFilterName, 0)
        Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
        Me.Controls.SetChildIndex(Me.fldDataViewID, 0)
        Me.Controls.SetChildIndex(Me.fldActionDataUpdateID, 0)
        Me.Controls.SetChildIndex(Me.btnNewAction, 0)
        Me.Controls.SetChildIndex(Me.btnNewFilter, 0)
        Me.Controls.SetChildIndex(Me.fldDataSourceID, 0)
        CType(Me.FENSALIX_ActionWithFilterDataTableBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents fldActionWithFilterName As TorbeRel.BrivaBex.CCCField
    Friend WithEvents fldDataViewID As TorbeRel.BrivaBex.CCCField
    Friend WithEvents fldActionDataUpdateID As TorbeRel.BrivaBex.CCCField
    Friend WithEvents FENSALIX_ActionWithFilterDataTableBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents btnNewAction As Janus.Windows.EditControls.UIButton
    Friend WithEvents btnNewFilter As Janus.Windows.EditControls.UIButton
    Friend WithEvents fldDataSourceID As Global.EvlaVan.TorbeRel.BrivaBex.CCCField
End Class
