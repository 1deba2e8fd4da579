<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXImportWizardStep_ImportOptionPanelUnit
    Inherits System.Windows.Forms.UserControl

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
        Me.lblImportSource = New System.Windows.Forms.Label()
        Me.pnlImportOptions = New System.Windows.Forms.TableLayoutPanel()
        Me.grpOptions = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        Me.pnlOptions = New System.Windows.Forms.Panel()
        Me.grpBehaviour = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        Me.cboImportBehaviour = New EvlaVan.TorbeRel.BrivaBex.FENSALIXComboBox()
        Me.lblImportBehaviour = New System.Windows.Forms.Label()
        Me.pnlImportOptions.SuspendLayout()
        CType(Me.grpOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpOptions.SuspendLayout()
        CType(Me.grpBehaviour, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBehaviour.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblImportSource
        '
        Me.lblImportSource.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblImportSource.Location = New System.Drawing.Point(3, 0)
        Me.lblImportSource.Name = "lblImportSource"
        Me.lblImportSource.Size = New System.Drawing.Size(488, 29)
        Me.lblImportSource.TabIndex = 8
        Me.lblImportSource.Text = "Source:"
        Me.lblImportSource.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlImportOptions
        '
        Me.pnlImportOptions.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlImportOptions.ColumnCount = 1
        Me.pnlImportOptions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnlImportOptions.Controls.Add(Me.lblImportSource, 0, 0)
        Me.pnlImportOptions.Controls.Add(Me.grpOptions, 0, 2)
        Me.pnlImportOptions.Controls.Add(Me.grpBehaviour, 0, 1)
        Me.pnlImportOptions.Location = New System.Drawing.Point(3, 3)
        Me.pnlImportOptions.Name = "pnlImportOptions"
        Me.pnlImportOptions.RowCount = 3
        Me.pnlImportOptions.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.pnlImportOptions.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.pnlImportOptions.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnlImportOptions.Size = New System.Drawing.Size(494, 394)
        Me.pnlImportOptions.TabIndex = 9
        '
        'grpOptions
        '
        Me.grpOptions.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpOptions.BindableValue = Nothing
        Me.grpOptions.Controls.Add(Me.pnlOptions)
        Me.grpOptions.Location = New System.Drawing.Point(3, 86)
        Me.grpOptions.Name = "grpOptions"
        Me.grpOptions.Size = New System.Drawing.Size(488, 305)
        Me.grpOptions.TabIndex = 7
        Me.grpOptions.Text = "Import Options"
        '
        'pnlOptions
        '
        Me.pnlOptions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlOptions.Location = New System.Drawing.Point(3, 17)
        Me.pnlOptions.Name = "pnlOptions"
        Me.pnlOptions.Size = New System.Drawing.Size(482, 285)
        Me.pnlOptions.TabIndex = 0
        '
        'grpBehaviour
        '
        Me.grpBehaviour.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpBehaviour.BindableValue = Nothing
        Me.grpBehaviour.Controls.Add(Me.cboImportBehaviour)
        Me.grpBehaviour.Controls.Add(Me.lblImportBehaviour)
        Me.grpBehaviour.Location = New System.Drawing.Point(3, 32)
        Me.grpBehaviour.Name = "grpBehaviour"
        Me.grpBehaviour.Size = New System.Drawing.Size(488, 48)
        Me.grpBehaviour.TabIndex = 6
        Me.grpBehaviour.Text = "Import Behaviour"
        '
        'cboImportBehaviour
        '
        Me.cboImportBehaviour.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboImportBehaviour.Location = New System.Drawing.Point(108, 20)
        Me.cboImportBehaviour.Name = "cboImportBehaviour"
        Me.cboImportBehaviour.SelectInDataSource = True
        Me.cboImportBehaviour.Size = New System.Drawing.Size(146, 21)
        Me.cboImportBehaviour.TabIndex = 5
        '
        'lblImportBehaviour
        '
        Me.lblImportBehaviour.AutoSize = True
        Me.lblImportBehaviour.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImportBehaviour.Location = New System.Drawing.Point(8, 24)
        Me.lblImportBehaviour.Name = "lblImportBehaviour"
        Me.lblImportBehaviour.Size = New System.Drawing.Size(94, 13)
        Me.lblImportBehaviour.TabIndex = 4
        Me.lblImportBehaviour.Text = "Import Behaviour:"
        Me.lblImportBehaviour.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FENSALIXImportWizardStep_ImportOptionPanelUnit
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.pnlImportOptions)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "FENSALIXImportWizardStep_ImportOptionPanelUnit"
        Me.Size = New System.Drawing.Size(500, 400)
        Me.pnlImportOptions.ResumeLayout(False)
        CType(Me.grpOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpOptions.ResumeLayout(False)
        CType(Me.grpBehaviour, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBehaviour.ResumeLayout(False)
        Me.grpBehaviour.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cboImportBehaviour As EvlaVan.TorbeRel.BrivaBex.FENSALIXComboBox
    Friend WithEvents lblImportBehaviour As System.Windows.Forms.Label
    Friend WithEvents grpBehaviour As EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox
    Friend WithEvents grpOptions As EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox
    Friend WithEvents pnlOptions As System.Windows.Forms.Panel
    Friend WithEvents lblImportSource As System.Windows.Forms.Label
    Friend WithEvents pnlImportOptions As System.Windows.Forms.TableLayoutPanel

End Class
