<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CCCDataSourceColumnOptionsDefaultViewsDetails
    Inherits CCCbaseDetailsForm(Of TorbeRel.VallaDor.FENSALIX_DataView_DefaultViewRow, TorbeRel.VallaDor.FENSALIXDataSet)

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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.FENSALIX_DataView_DefaultViewDataTableBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DataViewIDCccField = New TorbeRel.BrivaBex.CCCField()
        Me.SystemUserIDCccField = New TorbeRel.BrivaBex.CCCField()
        Me.ViewContextCccField = New TorbeRel.BrivaBex.CCCField()
        Me.IsSharedDefaultViewCccField = New TorbeRel.BrivaBex.CCCField()
        CType(Me.FENSALIX_DataView_DefaultViewDataTableBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FENSALIX_DataView_DefaultViewDataTableBindingSource
        '
        Me.FENSALIX_DataView_DefaultViewDataTableBindingSource.DataSource = GetType(TorbeRel.VallaDor.FENSALIX_DataView_DefaultViewDataTable)
        '
        'DataViewIDCccField
        '
        Me.DataViewIDCccField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_DataView_DefaultViewDataTableBindingSource, "DataViewID", True))
        Me.DataViewIDCccField.Location = New System.Drawing.Point(20, 17)
        Me.DataViewIDCccField.Name = "DataViewIDCccField"
        Me.DataViewIDCccField.Size = New System.Drawing.Size(445, 21)
        Me.DataViewIDCccField.TabIndex = 1001
        '
        'SystemUserIDCccField
        '
        Me.SystemUserIDCccField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_DataView_DefaultViewDataTableBindingSource, "SystemUserID", True))
        Me.SystemUserIDCccField.Location = New System.Drawing.Point(20, 44)
        Me.SystemUserIDCccField.Name = "SystemUserIDCccField"
        Me.SystemUserIDCccField.Size = New System.Drawing.Size(445, 21)
        Me.SystemUserIDCccField.TabIndex = 1002
        '
        'ViewContextCccField
        '
        Me.ViewContextCccField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_DataView_DefaultViewDataTableBindingSource, "ViewContext", True))
        Me.ViewContextCccField.Location = New System.Drawing.Point(20, 71)
        Me.ViewContextCccField.Name = "ViewContextCccField"
        Me.ViewContextCccField.Size = New System.Drawing.Size(445, 21)
        Me.ViewContextCccField.TabIndex = 1003
        '
        'IsSharedDefaultViewCccField
        '
        Me.IsSharedDefaultViewCccField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_DataView_DefaultViewDataTableBindingSource, "IsSharedDefaultView", True))
        Me.IsSharedDefaultViewCccField.Location = New System.Drawing.Point(20, 98)
        Me.IsSharedDefaultViewCccField.Name = "IsSharedDefaultViewCccField"
        Me.IsSharedDefaultViewCccField.Size = New System.Drawing.Size(445, 21)
        Me.IsSharedDefaultViewCccField.TabIndex = 1004
        '
        'DetailsToolbar
        '
        Me.DetailsToolbar.Location = New System.Drawing.Point(3, 135)
        Me.DetailsToolbar.Size = New System.Drawing.Size(518, 38)
        '
        'CCCDataSourceColumnOptionsDefaultViewsDetails
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(524, 177)
        Me.Controls.Add(Me.IsSharedDefaultViewCccField)
        Me.Controls.Add(Me.ViewContextCccField)
        Me.Controls.Add(Me.SystemUserIDCccField)
        Me.Controls.Add(Me.DataViewIDCccField)
        Me.Name = "CCCDataSourceColumnOptionsDefaultViewsDetails"
        Me.ShowDetailsToolbar = True
        Me.Text = "Default View"
        Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
        CType(Me.FENSALIX_DataView_DefaultViewDataTableBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents FENSALIX_DataView_DefaultViewDataTableBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents DataViewIDCccField As TorbeRel.BrivaBex.CCCField
    Friend WithEvents SystemUserIDCccField As TorbeRel.BrivaBex.CCCField
    Friend WithEvents ViewContextCccField As TorbeRel.BrivaBex.CCCField
    Friend WithEvents IsSharedDefaultViewCccField As TorbeRel.BrivaBex.CCCField
End Class
