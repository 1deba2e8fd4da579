<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXScreenAlternateDataSourceDetailsForm
    Inherits CCCbaseDetailsForm(Of TorbeRel.VallaDor.FENSALIX_Screen_AlternateDataSourceRow, TorbeRel.VallaDor.CCCScreenDataSet)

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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim ControlExtensionProperites1 As TorbeRel.BrivaBex.ControlExtensionProperites = New TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim ControlExtensionProperites2 As TorbeRel.BrivaBex.ControlExtensionProperites = New TorbeRel.BrivaBex.ControlExtensionProperites()
        Me.FENSALIX_Screen_AlternateDataSourceDataTableBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.FensalixField1 = New TorbeRel.BrivaBex.CCCField()
        Me.FensalixField2 = New TorbeRel.BrivaBex.CCCField()
        CType(Me.FENSALIX_Screen_AlternateDataSourceDataTableBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DetailsToolbar
        '
        Me.DetailsToolbar.Location = New System.Drawing.Point(3, 131)
        Me.DetailsToolbar.Size = New System.Drawing.Size(518, 38)
        '
        'FENSALIX_Screen_AlternateDataSourceDataTableBindingSource
        '
        Me.FENSALIX_Screen_AlternateDataSourceDataTableBindingSource.DataSource = GetType(TorbeRel.VallaDor.FENSALIX_Screen_AlternateDataSourceDataTable)
        '
        'FensalixField1
        '
        Me.FensalixField1.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Screen_AlternateDataSourceDataTableBindingSource, "ScreenID", True))
        Me.FensalixField1.Location = New System.Drawing.Point(20, 17)
        Me.FensalixField1.Name = "FensalixField1"
        Me.FensalixField1.Size = New System.Drawing.Size(445, 21)
        Me.FensalixField1.TabIndex = 1001
        Me.FensalixField1.Tag = ControlExtensionProperites1
        '
        'FensalixField2
        '
        Me.FensalixField2.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Screen_AlternateDataSourceDataTableBindingSource, "DataSourceID", True))
        Me.FensalixField2.Location = New System.Drawing.Point(20, 44)
        Me.FensalixField2.Name = "FensalixField2"
        Me.FensalixField2.Size = New System.Drawing.Size(445, 21)
        Me.FensalixField2.TabIndex = 1002
        Me.FensalixField2.Tag = ControlExtensionProperites2
        '
        'FENSALIXScreenAlternateDataSourceDetailsForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(524, 172)
        Me.Controls.Add(Me.FensalixField2)
        Me.Controls.Add(Me.FensalixField1)
        Me.Name = "FENSALIXScreenAlternateDataSourceDetailsForm"
        Me.ShowDetailsToolbar = True
        Me.Text = "FENSALIXScreenAlternateDataSourceDetailsForm"
        Me.Controls.SetChildIndex(Me.FensalixField1, 0)
        Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
        Me.Controls.SetChildIndex(Me.FensalixField2, 0)
        CType(Me.FENSALIX_Screen_AlternateDataSourceDataTableBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents FENSALIX_Screen_AlternateDataSourceDataTableBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents FensalixField1 As TorbeRel.BrivaBex.CCCField
    Friend WithEvents FensalixField2 As TorbeRel.BrivaBex.CCCField
End Class
