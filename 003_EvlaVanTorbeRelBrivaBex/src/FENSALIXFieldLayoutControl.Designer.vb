<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXFieldLayoutControl
    Inherits CCCbaseDetailsFormUserControl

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
        Dim ControlExtensionProperites1 As New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Me.GenericBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.FensalixTab1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTab()
        Me.UiTabPage1 = New Janus.Windows.UI.Tab.UITabPage()
        CType(Me.GenericBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FensalixTab1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FensalixTab1.SuspendLayout()
        Me.SuspendLayout()
        '
        'FensalixTab1
        '
        Me.FensalixTab1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.FensalixTab1.BackColor = System.Drawing.Color.Transparent
        Me.FensalixTab1.Location = New System.Drawing.Point(0, 0)
        Me.FensalixTab1.Name = "FensalixTab1"
        Me.FensalixTab1.Size = New System.Drawing.Size(367, 165)
        Me.FensalixTab1.TabIndex = 0
        Me.FensalixTab1.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.UiTabPage1})
        Me.FensalixTab1.Tag = ControlExtensionProperites1
        Me.FensalixTab1.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Office2003
        '
        'UiTabPage1
        '
        Me.UiTabPage1.Location = New System.Drawing.Point(1, 21)
        Me.UiTabPage1.Name = "UiTabPage1"
        Me.UiTabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.UiTabPage1.Size = New System.Drawing.Size(365, 143)
        Me.UiTabPage1.TabStop = True
        Me.UiTabPage1.Text = "Details"
        '
        'FENSALIXFieldLayoutControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.FensalixTab1)
        Me.Name = "FENSALIXFieldLayoutControl"
        Me.Size = New System.Drawing.Size(367, 165)
        CType(Me.GenericBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FensalixTab1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FensalixTab1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GenericBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents FensalixTab1 As FENSALIXTab
    Friend WithEvents UiTabPage1 As Janus.Windows.UI.Tab.UITabPage

End Class
