<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CCCReportBuilder_CriteriaLinkDetails
    Inherits CCCbaseDetailsForm(Of VallaDor.FENSALIX_DataView_CriteriaLinkRow, VallaDor.CCCReportDataSet)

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
        Me.LinkedToDataViewCriteriaCccField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.LinkedDataSourceColumnNameCccField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.lblHelpExample = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'DetailsToolbar
        '
        Me.DetailsToolbar.Location = New System.Drawing.Point(3, 120)
        Me.DetailsToolbar.Size = New System.Drawing.Size(473, 38)
        '
        'LinkedToDataViewCriteriaCccField
        '
        Me.LinkedToDataViewCriteriaCccField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LinkedToDataViewCriteriaCccField.ColumnNameForBinding = "LinkedToDataViewCriteria"
        Me.LinkedToDataViewCriteriaCccField.Location = New System.Drawing.Point(6, 6)
        Me.LinkedToDataViewCriteriaCccField.Name = "LinkedToDataViewCriteriaCccField"
        Me.LinkedToDataViewCriteriaCccField.Size = New System.Drawing.Size(467, 21)
        Me.LinkedToDataViewCriteriaCccField.TabIndex = 1001
        '
        'LinkedDataSourceColumnNameCccField
        '
        Me.LinkedDataSourceColumnNameCccField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LinkedDataSourceColumnNameCccField.ColumnNameForBinding = "LinkedDataSourceColumnName"
        Me.LinkedDataSourceColumnNameCccField.Location = New System.Drawing.Point(6, 33)
        Me.LinkedDataSourceColumnNameCccField.Name = "LinkedDataSourceColumnNameCccField"
        Me.LinkedDataSourceColumnNameCccField.Size = New System.Drawing.Size(467, 21)
        Me.LinkedDataSourceColumnNameCccField.TabIndex = 1002
        '
        'lblHelpExample
        '
        Me.lblHelpExample.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblHelpExample.ForeColor = System.Drawing.SystemColors.GrayText
        Me.lblHelpExample.Location = New System.Drawing.Point(11, 71)
        Me.lblHelpExample.Name = "lblHelpExample"
        Me.lblHelpExample.Size = New System.Drawing.Size(462, 46)
        Me.lblHelpExample.TabIndex = 1004
        '
        'AddAnotherCommand
        '
        Me.AddAnotherCommand.IsVisible = False
        '
        'ApplyCommand
        '
        Me.ApplyCommand.IsVisible = False
        '
        'CCCReportBuilder_CriteriaLinkDetails
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(479, 161)
        Me.Controls.Add(Me.lblHelpExample)
        Me.Controls.Add(Me.LinkedDataSourceColumnNameCccField)
        Me.Controls.Add(Me.LinkedToDataViewCriteriaCccField)
        Me.DisplayFullAuditDetails = EvlaVan.TorbeRel.VallaDor.FullAuditDetails.Yes
        Me.Name = "CCCReportBuilder_CriteriaLinkDetails"
        Me.ShowDetailsToolbar = True
        Me.Text = "CCCReportBuilder_CriteriaLinkDetails"
        Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
        Me.Controls.SetChildIndex(Me.LinkedToDataViewCriteriaCccField, 0)
        Me.Controls.SetChildIndex(Me.LinkedDataSourceColumnNameCccField, 0)
        Me.Controls.SetChildIndex(Me.lblHelpExample, 0)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LinkedToDataViewCriteriaCccField As CCCField
    Friend WithEvents LinkedDataSourceColumnNameCccField As CCCField
    Friend WithEvents lblHelpExample As Label
End Class
