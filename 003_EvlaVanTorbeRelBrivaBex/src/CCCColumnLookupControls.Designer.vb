<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class CCCColumnLookupControls
    Inherits CCCbaseDetailsFormUserControl(Of EvlaVan.TorbeRel.VallaDor.CCC_DataSource_ColumnRow, Global.EvlaVan.TorbeRel.VallaDor.FENSALIXDataSourceDataSetEditable)

    'UserControl overrides dispose to clean up the component list.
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
        Dim lblDatabase As System.Windows.Forms.Label
        Dim cboDatabase_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CCCColumnLookupControls))
        Dim Label4 As System.Windows.Forms.Label
        Dim cboLookupDataSourceName_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim cboLookupDataSourceColumnName_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim Label5 As System.Windows.Forms.Label
        Dim ControlExtensionProperites1 As ControlExtensionProperites = New ControlExtensionProperites()
        Me.CCC_DataSource_ColumnDataTableBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.cboDatabase = New Janus.Windows.GridEX.EditControls.MultiColumnCombo()
        Me.cboLookupDataSourceName = New Janus.Windows.GridEX.EditControls.MultiColumnCombo()
        Me.cboLookupDataSourceColumnName = New Janus.Windows.GridEX.EditControls.MultiColumnCombo()
        Me.LookupTypeCccField = New CCCField()
        lblDatabase = New System.Windows.Forms.Label()
        Label4 = New System.Windows.Forms.Label()
        Label5 = New System.Windows.Forms.Label()
        CType(Me.CCC_DataSource_ColumnDataTableBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboDatabase, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboLookupDataSourceName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboLookupDataSourceColumnName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CCC_DataSource_ColumnDataTableBindingSource
        '
        Me.CCC_DataSource_ColumnDataTableBindingSource.DataSource = GetType(Global.EvlaVan.TorbeRel.VallaDor.CCC_DataSource_ColumnDataTable)
        '
        'lblDatabase
        '
        lblDatabase.AutoSize = True
        lblDatabase.BackColor = System.Drawing.Color.Transparent
        lblDatabase.Location = New System.Drawing.Point(5, 33)
        lblDatabase.Name = "lblDatabase"
        lblDatabase.Size = New System.Drawing.Size(56, 13)
        lblDatabase.TabIndex = 1
        lblDatabase.Text = "Database:"
        '
        'cboDatabase
        '
        Me.cboDatabase.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.CCC_DataSource_ColumnDataTableBindingSource, "LookupDatabaseLogicalName", True))
        cboDatabase_DesignTimeLayout.LayoutString = resources.GetString("cboDatabase_DesignTimeLayout.LayoutString")
        Me.cboDatabase.DesignTimeLayout = cboDatabase_DesignTimeLayout
        Me.cboDatabase.DisplayMember = "LogicalDatabaseName"
        Me.cboDatabase.Location = New System.Drawing.Point(123, 28)
        Me.cboDatabase.Name = "cboDatabase"
        Me.cboDatabase.SelectedIndex = -1
        Me.cboDatabase.SelectedItem = Nothing
        Me.cboDatabase.Size = New System.Drawing.Size(250, 20)
        Me.cboDatabase.TabIndex = 2
        Me.cboDatabase.ValueMember = "LogicalDatabaseName"
        '
        'Label4
        '
        Label4.AutoSize = True
        Label4.BackColor = System.Drawing.Color.Transparent
        Label4.Location = New System.Drawing.Point(5, 58)
        Label4.Name = "Label4"
        Label4.Size = New System.Drawing.Size(106, 13)
        Label4.TabIndex = 3
        Label4.Text = "Lookup DataSource:"
        '
        'cboLookupDataSourceName
        '
        Me.cboLookupDataSourceName.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.CCC_DataSource_ColumnDataTableBindingSource, "LookupDataSourceName", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        cboLookupDataSourceName_DesignTimeLayout.LayoutString = resources.GetString("cboLookupDataSourceName_DesignTimeLayout.LayoutString")
        Me.cboLookupDataSourceName.DesignTimeLayout = cboLookupDataSourceName_DesignTimeLayout
        Me.cboLookupDataSourceName.DisplayMember = "Caption"
        Me.cboLookupDataSourceName.Location = New System.Drawing.Point(123, 53)
        Me.cboLookupDataSourceName.Name = "cboLookupDataSourceName"
        Me.cboLookupDataSourceName.SelectedIndex = -1
        Me.cboLookupDataSourceName.SelectedItem = Nothing
        Me.cboLookupDataSourceName.Size = New System.Drawing.Size(250, 20)
        Me.cboLookupDataSourceName.TabIndex = 4
        Me.cboLookupDataSourceName.ValueMember = "DataSourceName"
        '
        'cboLookupDataSourceColumnName
        '
        Me.cboLookupDataSourceColumnName.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.CCC_DataSource_ColumnDataTableBindingSource, "LookupDataSourceColumnName", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        cboLookupDataSourceColumnName_DesignTimeLayout.LayoutString = resources.GetString("cboLookupDataSourceColumnName_DesignTimeLayout.LayoutString")
        Me.cboLookupDataSourceColumnName.DesignTimeLayout = cboLookupDataSourceColumnName_DesignTimeLayout
        Me.cboLookupDataSourceColumnName.DisplayMember = "DataSourceColumnName"
        Me.cboLookupDataSourceColumnName.Location = New System.Drawing.Point(123, 78)
        Me.cboLookupDataSourceColumnName.Name = "cboLookupDataSourceColumnName"
        Me.cboLookupDataSourceColumnName.SelectedIndex = -1
        Me.cboLookupDataSourceColumnName.SelectedItem = Nothing
        Me.cboLookupDataSourceColumnName.Size = New System.Drawing.Size(250, 20)
        Me.cboLookupDataSourceColumnName.TabIndex = 6
        Me.cboLookupDataSourceColumnName.ValueMember = "DataSourceColumnName"
        '
        'Label5
        '
        Label5.AutoSize = True
        Label5.BackColor = System.Drawing.Color.Transparent
        Label5.Location = New System.Drawing.Point(5, 82)
        Label5.Name = "Label5"
        Label5.Size = New System.Drawing.Size(105, 13)
        Label5.TabIndex = 5
        Label5.Text = "Lookup Key Column:"
        '
        'LookupTypeCccField
        '
        Me.LookupTypeCccField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.CCC_DataSource_ColumnDataTableBindingSource, "LookupType", True))
        Me.LookupTypeCccField.LabelWidth = 118
        Me.LookupTypeCccField.Location = New System.Drawing.Point(5, 2)
        Me.LookupTypeCccField.Name = "LookupTypeCccField"
        Me.LookupTypeCccField.Size = New System.Drawing.Size(307, 21)
        Me.LookupTypeCccField.TabIndex = 0
        Me.LookupTypeCccField.Tag = ControlExtensionProperites1
        '
        'CCCColumnLookupControls
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.LookupTypeCccField)
        Me.Controls.Add(lblDatabase)
        Me.Controls.Add(Me.cboDatabase)
        Me.Controls.Add(Label4)
        Me.Controls.Add(Me.cboLookupDataSourceName)
        Me.Controls.Add(Me.cboLookupDataSourceColumnName)
        Me.Controls.Add(Label5)
        Me.Name = "CCCColumnLookupControls"
        Me.Size = New System.Drawing.Size(378, 105)
        CType(Me.CCC_DataSource_ColumnDataTableBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboDatabase, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboLookupDataSourceName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboLookupDataSourceColumnName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CCC_DataSource_ColumnDataTableBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents cboDatabase As Janus.Windows.GridEX.EditControls.MultiColumnCombo
    Friend WithEvents cboLookupDataSourceName As Janus.Windows.GridEX.EditControls.MultiColumnCombo
    Friend WithEvents cboLookupDataSourceColumnName As Janus.Windows.GridEX.EditControls.MultiColumnCombo
    Friend WithEvents LookupTypeCccField As CCCField

End Class
