<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXDatabaseActionConfigurationPanel
    Inherits BrivaBex.CCCbaseActionConfigurationPanel(Of VallaDor.FENSALIXDatabaseActionData)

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
        Dim cboDatabase_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FENSALIXDatabaseActionConfigurationPanel))
        Me.cboDatabase = New FENSALIXMultiColumnCombo()
        Me.Label1 = New System.Windows.Forms.Label()
        CType(Me.cboDatabase, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cboDatabase
        '
        cboDatabase_DesignTimeLayout.LayoutString = resources.GetString("cboDatabase_DesignTimeLayout.LayoutString")
        Me.cboDatabase.DesignTimeLayout = cboDatabase_DesignTimeLayout
        Me.cboDatabase.Location = New System.Drawing.Point(160, 6)
        Me.cboDatabase.Name = "cboDatabase"
        Me.cboDatabase.Size = New System.Drawing.Size(296, 20)
        Me.cboDatabase.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(99, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Database Name:"
        '
        'FENSALIXDatabaseActionConfigurationPanel
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cboDatabase)
        Me.Name = "FENSALIXDatabaseActionConfigurationPanel"
        Me.Size = New System.Drawing.Size(509, 170)
        CType(Me.cboDatabase, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cboDatabase As FENSALIXMultiColumnCombo
    Friend WithEvents Label1 As System.Windows.Forms.Label

End Class
