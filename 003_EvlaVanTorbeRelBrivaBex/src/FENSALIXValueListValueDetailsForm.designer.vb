<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FENSALIXValueListValueDetailsForm
    Inherits CCCbaseDetailsForm(Of EvlaVan.TorbeRel.VallaDor.CCC_ValueListValueRow, EvlaVan.TorbeRel.VallaDor.FENSALIXDataSet)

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
        Dim ControlExtensionProperites1 As ControlExtensionProperites = New ControlExtensionProperites()
        Dim ControlExtensionProperites2 As ControlExtensionProperites = New ControlExtensionProperites()
        Dim ControlExtensionProperites3 As ControlExtensionProperites = New ControlExtensionProperites()
        Me.FensalixField1 = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.FensalixField2 = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.FensalixField3 = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.SuspendLayout()
        '
        'DetailsToolbar
        '
        Me.DetailsToolbar.Location = New System.Drawing.Point(3, 120)
        Me.DetailsToolbar.Size = New System.Drawing.Size(465, 38)
        '
        'FensalixField1
        '
        Me.FensalixField1.ColumnNameForBinding = "Value"
        Me.FensalixField1.IsRequiredFieldOverride = True
        Me.FensalixField1.Location = New System.Drawing.Point(6, 6)
        Me.FensalixField1.Name = "FensalixField1"
        Me.FensalixField1.Size = New System.Drawing.Size(445, 21)
        Me.FensalixField1.TabIndex = 1001
        Me.FensalixField1.Tag = ControlExtensionProperites1
        '
        'FensalixField2
        '
        Me.FensalixField2.ColumnNameForBinding = "Description"
        Me.FensalixField2.Location = New System.Drawing.Point(6, 33)
        Me.FensalixField2.Name = "FensalixField2"
        Me.FensalixField2.Size = New System.Drawing.Size(445, 21)
        Me.FensalixField2.TabIndex = 1002
        Me.FensalixField2.Tag = ControlExtensionProperites2
        '
        'FensalixField3
        '
        Me.FensalixField3.ColumnNameForBinding = "IsEnabled"
        Me.FensalixField3.Location = New System.Drawing.Point(6, 60)
        Me.FensalixField3.Name = "FensalixField3"
        Me.FensalixField3.Size = New System.Drawing.Size(445, 21)
        Me.FensalixField3.TabIndex = 1003
        Me.FensalixField3.Tag = ControlExtensionProperites3
        '
        'ApplyCommand
        '
        Me.ApplyCommand.IsVisible = False
        '
        'FENSALIXValueListValueDetailsForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(471, 161)
        Me.Controls.Add(Me.FensalixField3)
        Me.Controls.Add(Me.FensalixField2)
        Me.Controls.Add(Me.FensalixField1)
        Me.DisplayFullAuditDetails = EvlaVan.TorbeRel.VallaDor.FullAuditDetails.No
        Me.Name = "FENSALIXValueListValueDetailsForm"
        Me.ShowDetailsToolbar = True
        Me.Text = "FENSALIXValueListValueDetailsForm"
        Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
        Me.Controls.SetChildIndex(Me.FensalixField1, 0)
        Me.Controls.SetChildIndex(Me.FensalixField2, 0)
        Me.Controls.SetChildIndex(Me.FensalixField3, 0)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents FensalixField1 As FENSALIXField
    Friend WithEvents FensalixField2 As FENSALIXField
    Friend WithEvents FensalixField3 As FENSALIXField
End Class
