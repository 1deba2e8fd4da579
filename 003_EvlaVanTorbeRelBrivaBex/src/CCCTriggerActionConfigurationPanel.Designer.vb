<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CCCTriggerActionConfigurationPanel
    Inherits BrivaBex.CCCbaseActionConfigurationPanel(Of VallaDor.FENSALIXTriggerActionData)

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

    'Required by the Control Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim cboDatabase_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CCCTriggerActionConfigurationPanel))
        Dim cboApplicationTriggerID_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboDatabase = New EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiColumnCombo()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboApplicationTriggerID = New EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiColumnCombo()
        Me.Label3 = New System.Windows.Forms.Label()
        CType(Me.cboDatabase, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboApplicationTriggerID, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(99, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Database Name:"
        '
        'cboDatabase
        '
        cboDatabase_DesignTimeLayout.LayoutString = resources.GetString("cboDatabase_DesignTimeLayout.LayoutString")
        Me.cboDatabase.DesignTimeLayout = cboDatabase_DesignTimeLayout
        Me.cboDatabase.Location = New System.Drawing.Point(160, 6)
        Me.cboDatabase.Name = "cboDatabase"
        Me.cboDatabase.Size = New System.Drawing.Size(296, 20)
        Me.cboDatabase.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(6, 35)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(88, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Trigger to run:"
        '
        'cboApplicationTriggerID
        '
        cboApplicationTriggerID_DesignTimeLayout.LayoutString = resources.GetString("cboApplicationTriggerID_DesignTimeLayout.LayoutString")
        Me.cboApplicationTriggerID.DesignTimeLayout = cboApplicationTriggerID_DesignTimeLayout
        Me.cboApplicationTriggerID.Location = New System.Drawing.Point(160, 32)
        Me.cboApplicationTriggerID.Name = "cboApplicationTriggerID"
        Me.cboApplicationTriggerID.Size = New System.Drawing.Size(296, 20)
        Me.cboApplicationTriggerID.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.Label3.Location = New System.Drawing.Point(160, 65)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(306, 60)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = resources.GetString("Label3.Text")
        '
        'CCCTriggerActionConfigurationPanel
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cboApplicationTriggerID)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cboDatabase)
        Me.Name = "CCCTriggerActionConfigurationPanel"
        Me.Size = New System.Drawing.Size(482, 171)
        CType(Me.cboDatabase, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboApplicationTriggerID, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboDatabase As EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiColumnCombo
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboApplicationTriggerID As EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiColumnCombo
    Friend WithEvents Label3 As System.Windows.Forms.Label
End Class
