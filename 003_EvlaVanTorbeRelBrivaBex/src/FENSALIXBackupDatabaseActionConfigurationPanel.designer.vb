<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXBackupDatabaseActionConfigurationPanel
    Inherits CCCbaseActionConfigurationPanel(Of TorbeRel.VallaDor.FENSALIXBackupDatabaseActionData)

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
        Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FENSALIXBackupDatabaseActionConfigurationPanel))
        Me.Label1 = New System.Windows.Forms.Label
        Me.cboDatabase = New EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiColumnCombo
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtBackupPath = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox
        Me.Label3 = New System.Windows.Forms.Label
        CType(Me.cboDatabase, System.ComponentModel.ISupportInitialize).BeginInit()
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
        GridEXLayout1.LayoutString = resources.GetString("cboDatabase_DesignTimeLayout.LayoutString")
        Me.cboDatabase.DesignTimeLayout = GridEXLayout1
        Me.cboDatabase.Location = New System.Drawing.Point(160, 6)
        Me.cboDatabase.Name = "cboDatabase"
        Me.cboDatabase.Size = New System.Drawing.Size(296, 20)
        Me.cboDatabase.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 35)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(94, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Backup file\folder:"
        '
        'txtBackupPath
        '
        Me.txtBackupPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBackupPath.Location = New System.Drawing.Point(160, 32)
        Me.txtBackupPath.Name = "txtBackupPath"
        Me.txtBackupPath.Size = New System.Drawing.Size(358, 20)
        Me.txtBackupPath.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.Label3.Location = New System.Drawing.Point(160, 55)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(358, 61)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "NOTE: This is the location of the backup file or folder as viewed from the SQL se" & _
            "rver. If left blank a file of <DatabaseName>.BAK will be created in the SQL Serv" & _
            "er's default backup folder."
        '
        'FENSALIXBackupDatabaseActionConfigurationPanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtBackupPath)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cboDatabase)
        Me.Name = "FENSALIXBackupDatabaseActionConfigurationPanel"
        Me.Size = New System.Drawing.Size(524, 150)
        CType(Me.cboDatabase, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboDatabase As EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiColumnCombo
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtBackupPath As BrivaBex.FENSALIXEditBox
    Friend WithEvents Label3 As System.Windows.Forms.Label

End Class
