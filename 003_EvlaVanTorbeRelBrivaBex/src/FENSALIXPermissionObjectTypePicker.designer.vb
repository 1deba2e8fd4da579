<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXPermissionObjectTypePicker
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
        Me.components = New System.ComponentModel.Container()
        Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FENSALIXPermissionObjectTypePicker))
        Dim ControlExtensionProperites1 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Me.cboObjectType = New EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiColumnCombo()
        CType(Me.cboObjectType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cboObjectType
        '
        Me.cboObjectType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        GridEXLayout1.LayoutString = resources.GetString("cboObjectType_DesignTimeLayout.LayoutString")
        Me.cboObjectType.DesignTimeLayout = GridEXLayout1
        Me.cboObjectType.Location = New System.Drawing.Point(0, 0)
        Me.cboObjectType.Name = "cboObjectType"
        Me.cboObjectType.SelectedIndex = -1
        Me.cboObjectType.SelectedItem = Nothing
        Me.cboObjectType.Size = New System.Drawing.Size(211, 20)
        Me.cboObjectType.TabIndex = 0
        Me.cboObjectType.Tag = ControlExtensionProperites1
        '
        'FENSALIXPermissionObjectTypePicker
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.cboObjectType)
        Me.Name = "FENSALIXPermissionObjectTypePicker"
        Me.Size = New System.Drawing.Size(211, 21)
        CType(Me.cboObjectType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cboObjectType As EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiColumnCombo

End Class
