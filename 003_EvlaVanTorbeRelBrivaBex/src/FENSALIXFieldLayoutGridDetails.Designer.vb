<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXFieldLayoutGridDetails
    Inherits CCCbaseDetailsForm(Of TorbeRel.VallaDor.CCC_FieldLayoutGridRow, TorbeRel.VallaDor.CCCFieldLayoutDataSet)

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
        Dim ControlExtensionProperites1 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim ControlExtensionProperites2 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim ControlExtensionProperites3 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim ControlExtensionProperites4 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim ControlExtensionProperites5 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Me.TabOrderFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.TabNameFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.DataSourceLinkFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.DataViewIDFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.DetailsFormFieldLayoutIDFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.SuspendLayout()
        '
        'DetailsToolbar
        '
        Me.DetailsToolbar.Location = New System.Drawing.Point(3, 168)
        Me.DetailsToolbar.Size = New System.Drawing.Size(476, 38)
        '
        'TabOrderFensalixField
        '
        Me.TabOrderFensalixField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabOrderFensalixField.AutoWidth = False
        Me.TabOrderFensalixField.ColumnNameForBinding = "TabOrder"
        Me.TabOrderFensalixField.LabelWidth = 155
        Me.TabOrderFensalixField.Location = New System.Drawing.Point(6, 6)
        Me.TabOrderFensalixField.Name = "TabOrderFensalixField"
        Me.TabOrderFensalixField.Size = New System.Drawing.Size(470, 23)
        Me.TabOrderFensalixField.TabIndex = 1008
        Me.TabOrderFensalixField.Tag = ControlExtensionProperites1
        '
        'TabNameFensalixField
        '
        Me.TabNameFensalixField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabNameFensalixField.AutoWidth = False
        Me.TabNameFensalixField.ColumnNameForBinding = "TabName"
        Me.TabNameFensalixField.LabelWidth = 155
        Me.TabNameFensalixField.Location = New System.Drawing.Point(6, 35)
        Me.TabNameFensalixField.Name = "TabNameFensalixField"
        Me.TabNameFensalixField.Size = New System.Drawing.Size(470, 23)
        Me.TabNameFensalixField.TabIndex = 1009
        Me.TabNameFensalixField.Tag = ControlExtensionProperites2
        '
        'DataSourceLinkFensalixField
        '
        Me.DataSourceLinkFensalixField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataSourceLinkFensalixField.AutoWidth = False
        Me.DataSourceLinkFensalixField.ColumnNameForBinding = "DataSourceLink"
        Me.DataSourceLinkFensalixField.LabelWidth = 155
        Me.DataSourceLinkFensalixField.Location = New System.Drawing.Point(6, 64)
        Me.DataSourceLinkFensalixField.Name = "DataSourceLinkFensalixField"
        Me.DataSourceLinkFensalixField.Size = New System.Drawing.Size(470, 23)
        Me.DataSourceLinkFensalixField.TabIndex = 1010
        Me.DataSourceLinkFensalixField.Tag = ControlExtensionProperites3
        '
        'DataViewIDFensalixField
        '
        Me.DataViewIDFensalixField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataViewIDFensalixField.AutoWidth = False
        Me.DataViewIDFensalixField.ColumnNameForBinding = "DataViewID"
        Me.DataViewIDFensalixField.LabelWidth = 155
        Me.DataViewIDFensalixField.Location = New System.Drawing.Point(6, 93)
        Me.DataViewIDFensalixField.Name = "DataViewIDFensalixField"
        Me.DataViewIDFensalixField.Size = New System.Drawing.Size(470, 23)
        Me.DataViewIDFensalixField.TabIndex = 1011
        Me.DataViewIDFensalixField.Tag = ControlExtensionProperites4
        '
        'DetailsFormFieldLayoutIDFensalixField
        '
        Me.DetailsFormFieldLayoutIDFensalixField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DetailsFormFieldLayoutIDFensalixField.AutoWidth = False
        Me.DetailsFormFieldLayoutIDFensalixField.ColumnNameForBinding = "DetailsFormFieldLayoutID"
        Me.DetailsFormFieldLayoutIDFensalixField.CustomDataControlTooltipTextShowIcon = True
        Me.DetailsFormFieldLayoutIDFensalixField.LabelWidth = 155
        Me.DetailsFormFieldLayoutIDFensalixField.Location = New System.Drawing.Point(6, 122)
        Me.DetailsFormFieldLayoutIDFensalixField.Name = "DetailsFormFieldLayoutIDFensalixField"
        Me.DetailsFormFieldLayoutIDFensalixField.Size = New System.Drawing.Size(470, 23)
        Me.DetailsFormFieldLayoutIDFensalixField.TabIndex = 1012
        Me.DetailsFormFieldLayoutIDFensalixField.Tag = ControlExtensionProperites5
        '
        'AddAnotherCommand
        '
        Me.AddAnotherCommand.IsEnabled = False
        Me.AddAnotherCommand.IsVisible = False
        '
        'ApplyCommand
        '
        Me.ApplyCommand.IsEnabled = False
        Me.ApplyCommand.IsVisible = False
        '
        'FENSALIXFieldLayoutGridDetails
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(482, 209)
        Me.Controls.Add(Me.DetailsFormFieldLayoutIDFensalixField)
        Me.Controls.Add(Me.DataViewIDFensalixField)
        Me.Controls.Add(Me.DataSourceLinkFensalixField)
        Me.Controls.Add(Me.TabNameFensalixField)
        Me.Controls.Add(Me.TabOrderFensalixField)
        Me.DisplayFullAuditDetails = EvlaVan.TorbeRel.VallaDor.FullAuditDetails.No
        Me.Name = "FENSALIXFieldLayoutGridDetails"
        Me.ShowDetailsToolbar = True
        Me.Text = "FENSALIXFieldLayoutGridDetails"
        Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
        Me.Controls.SetChildIndex(Me.TabOrderFensalixField, 0)
        Me.Controls.SetChildIndex(Me.TabNameFensalixField, 0)
        Me.Controls.SetChildIndex(Me.DataSourceLinkFensalixField, 0)
        Me.Controls.SetChildIndex(Me.DataViewIDFensalixField, 0)
        Me.Controls.SetChildIndex(Me.DetailsFormFieldLayoutIDFensalixField, 0)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabOrderFensalixField As FENSALIXField
    Friend WithEvents TabNameFensalixField As FENSALIXField
    Friend WithEvents DataSourceLinkFensalixField As FENSALIXField
    Friend WithEvents DataViewIDFensalixField As FENSALIXField
    Friend WithEvents DetailsFormFieldLayoutIDFensalixField As FENSALIXField
End Class
