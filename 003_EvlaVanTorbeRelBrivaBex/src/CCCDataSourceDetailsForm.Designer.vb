<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CCCDataSourceDetailsForm
    Inherits FENSALIXDataSourceDetailsFormInner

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
        Me.DataSourceAndCodeDataTableBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.FensalixField1 = New TorbeRel.BrivaBex.CCCField()
        Me.FensalixField2 = New TorbeRel.BrivaBex.CCCField()
        Me.FensalixField3 = New TorbeRel.BrivaBex.CCCField()
        Me.FensalixField4 = New TorbeRel.BrivaBex.CCCField()
        Me.FensalixField5 = New TorbeRel.BrivaBex.CCCField()
        Me.FensalixField6 = New TorbeRel.BrivaBex.CCCField()
        Me.FensalixField7 = New TorbeRel.BrivaBex.CCCField()
        CType(Me.DataSourceAndCodeDataTableBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataSourceAndCodeDataTableBindingSource
        '
        Me.DataSourceAndCodeDataTableBindingSource.DataSource = GetType(TorbeRel.VallaDor.DataSourceAndCodeDataTable)
        '
        'FensalixField1
        '
        Me.FensalixField1.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.DataSourceAndCodeDataTableBindingSource, "DataSourceName", True))
        Me.FensalixField1.Location = New System.Drawing.Point(20, 17)
        Me.FensalixField1.Name = "FensalixField1"
        Me.FensalixField1.Size = New System.Drawing.Size(560, 21)
        Me.FensalixField1.TabIndex = 1001
        '
        'FensalixField2
        '
        Me.FensalixField2.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.DataSourceAndCodeDataTableBindingSource, "Caption", True))
        Me.FensalixField2.Location = New System.Drawing.Point(20, 44)
        Me.FensalixField2.Name = "FensalixField2"
        Me.FensalixField2.Size = New System.Drawing.Size(560, 21)
        Me.FensalixField2.TabIndex = 1002
        '
        'FensalixField3
        '
        Me.FensalixField3.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.DataSourceAndCodeDataTableBindingSource, "DescriptiveText", True))
        Me.FensalixField3.Location = New System.Drawing.Point(20, 71)
        Me.FensalixField3.Name = "FensalixField3"
        Me.FensalixField3.Size = New System.Drawing.Size(560, 21)
        Me.FensalixField3.TabIndex = 1003
        '
        'FensalixField4
        '
        Me.FensalixField4.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.DataSourceAndCodeDataTableBindingSource, "Location", True))
        Me.FensalixField4.Location = New System.Drawing.Point(20, 98)
        Me.FensalixField4.Name = "FensalixField4"
        Me.FensalixField4.Size = New System.Drawing.Size(560, 21)
        Me.FensalixField4.TabIndex = 1004
        '
        'FensalixField5
        '
        Me.FensalixField5.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.DataSourceAndCodeDataTableBindingSource, "CacheLevel", True))
        Me.FensalixField5.Location = New System.Drawing.Point(20, 125)
        Me.FensalixField5.Name = "FensalixField5"
        Me.FensalixField5.Size = New System.Drawing.Size(560, 21)
        Me.FensalixField5.TabIndex = 1005
        '
        'FensalixField6
        '
        Me.FensalixField6.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.DataSourceAndCodeDataTableBindingSource, "DataSourceAvailability", True))
        Me.FensalixField6.Location = New System.Drawing.Point(20, 152)
        Me.FensalixField6.Name = "FensalixField6"
        Me.FensalixField6.Size = New System.Drawing.Size(560, 21)
        Me.FensalixField6.TabIndex = 1006
        '
        'FensalixField7
        '
        Me.FensalixField7.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.DataSourceAndCodeDataTableBindingSource, "SQLText", True))
        Me.FensalixField7.Location = New System.Drawing.Point(20, 179)
        Me.FensalixField7.Name = "FensalixField7"
        Me.FensalixField7.Size = New System.Drawing.Size(560, 120)
        Me.FensalixField7.TabIndex = 1007
        '
        'DetailsToolbar
        '
        Me.DetailsToolbar.Location = New System.Drawing.Point(3, 315)
        Me.DetailsToolbar.Size = New System.Drawing.Size(594, 38)
        '
        'CCCDataSourceDetailsForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(600, 357)
        Me.Controls.Add(Me.FensalixField7)
        Me.Controls.Add(Me.FensalixField6)
        Me.Controls.Add(Me.FensalixField5)
        Me.Controls.Add(Me.FensalixField4)
        Me.Controls.Add(Me.FensalixField3)
        Me.Controls.Add(Me.FensalixField2)
        Me.Controls.Add(Me.FensalixField1)
        Me.Name = "CCCDataSourceDetailsForm"
        Me.ShowDetailsToolbar = True
        Me.Text = "Data Source"
        Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
        CType(Me.DataSourceAndCodeDataTableBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents DataSourceAndCodeDataTableBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents FensalixField1 As TorbeRel.BrivaBex.CCCField
    Friend WithEvents FensalixField2 As TorbeRel.BrivaBex.CCCField
    Friend WithEvents FensalixField3 As TorbeRel.BrivaBex.CCCField
    Friend WithEvents FensalixField4 As TorbeRel.BrivaBex.CCCField
    Friend WithEvents FensalixField5 As TorbeRel.BrivaBex.CCCField
    Friend WithEvents FensalixField6 As TorbeRel.BrivaBex.CCCField
    Friend WithEvents FensalixField7 As TorbeRel.BrivaBex.CCCField
End Class
