<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXFileOptions_OLEDBType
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
        Me.grpConnectionOptions = New Janus.Windows.EditControls.UIGroupBox()
        Me.ctlConnectionStringEditor = New EvlaVan.TorbeRel.BrivaBex.CCCOLEDBConnectionStringEditor()
        CType(Me.grpConnectionOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpConnectionOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpConnectionOptions
        '
        Me.grpConnectionOptions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grpConnectionOptions.Controls.Add(Me.ctlConnectionStringEditor)
        Me.grpConnectionOptions.Location = New System.Drawing.Point(0, 3)
        Me.grpConnectionOptions.Name = "grpConnectionOptions"
        Me.grpConnectionOptions.Size = New System.Drawing.Size(638, 235)
        Me.grpConnectionOptions.TabIndex = 0
        Me.grpConnectionOptions.Text = "Connection Options"
        '
        'ctlConnectionStringEditor
        '
        Me.ctlConnectionStringEditor.AllowEditFileNameFormat = True
        Me.ctlConnectionStringEditor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.ctlConnectionStringEditor.ConnectionTypeReadonlyOverride = False
        Me.ctlConnectionStringEditor.IsReadOnly = False
        Me.ctlConnectionStringEditor.Location = New System.Drawing.Point(11, 19)
        Me.ctlConnectionStringEditor.Name = "ctlConnectionStringEditor"
        Me.ctlConnectionStringEditor.ShowRequiredFieldsAsOptional = False
        Me.ctlConnectionStringEditor.Size = New System.Drawing.Size(621, 210)
        Me.ctlConnectionStringEditor.TabIndex = 0
        '
        'FENSALIXFileOptions_OLEDBType
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.grpConnectionOptions)
        Me.Name = "FENSALIXFileOptions_OLEDBType"
        Me.Size = New System.Drawing.Size(638, 241)
        CType(Me.grpConnectionOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpConnectionOptions.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpConnectionOptions As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents ctlConnectionStringEditor As CCCOLEDBConnectionStringEditor
End Class
