Imports EvlaVan.TorbeRel.VallaDor

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CCCHelpTopicContextDataSourceDetailsForm
    Inherits CCCbaseDetailsForm(Of CCC_HelpTopicContextDataSourceRow, CCCDataSet)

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
        Dim HelpTopicIDCccFieldProps As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites
        Dim DataSourceIDCccFieldProps As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites
        Me.HelpTopicIDCccField = New EvlaVan.TorbeRel.BrivaBex.CCCField
        Me.DataSourceIDCccField = New EvlaVan.TorbeRel.BrivaBex.CCCField
        Me.grpContextFilter = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox
        Me.optAll = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
        Me.optContext = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
        CType(Me.grpContextFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpContextFilter.SuspendLayout()
        Me.SuspendLayout()
        '
        'DetailsToolbar
        '
        Me.DetailsToolbar.Location = New System.Drawing.Point(3, 122)
        Me.DetailsToolbar.Size = New System.Drawing.Size(546, 38)
        '
        'HelpTopicIDCccField
        '
        Me.HelpTopicIDCccField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpTopicIDCccField.ColumnNameForBinding = "HelpTopicID"
        Me.HelpTopicIDCccField.Location = New System.Drawing.Point(6, 6)
        Me.HelpTopicIDCccField.Name = "HelpTopicIDCccField"
        Me.HelpTopicIDCccField.ShowFindButtonOverride = True
        Me.HelpTopicIDCccField.Size = New System.Drawing.Size(534, 21)
        Me.HelpTopicIDCccField.TabIndex = 1001
        Me.HelpTopicIDCccField.Tag = HelpTopicIDCccFieldProps
        '
        'DataSourceIDCccField
        '
        Me.DataSourceIDCccField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataSourceIDCccField.ColumnNameForBinding = "DataSourceID"
        Me.DataSourceIDCccField.LabelWidth = 154
        Me.DataSourceIDCccField.Location = New System.Drawing.Point(6, 35)
        Me.DataSourceIDCccField.Name = "DataSourceIDCccField"
        Me.DataSourceIDCccField.ShowFindButtonOverride = True
        Me.DataSourceIDCccField.Size = New System.Drawing.Size(528, 21)
        Me.DataSourceIDCccField.TabIndex = 1002
        Me.DataSourceIDCccField.Tag = DataSourceIDCccFieldProps
        '
        'grpContextFilter
        '
        Me.grpContextFilter.BindableValue = Nothing
        Me.grpContextFilter.Controls.Add(Me.optAll)
        Me.grpContextFilter.Controls.Add(Me.DataSourceIDCccField)
        Me.grpContextFilter.Controls.Add(Me.optContext)
        Me.grpContextFilter.Location = New System.Drawing.Point(6, 33)
        Me.grpContextFilter.Name = "grpContextFilter"
        Me.grpContextFilter.Size = New System.Drawing.Size(540, 65)
        Me.grpContextFilter.TabIndex = 1004
        Me.grpContextFilter.Text = "Context Filter"
        '
        'optAll
        '
        Me.optAll.Location = New System.Drawing.Point(117, 12)
        Me.optAll.Name = "optAll"
        Me.optAll.Size = New System.Drawing.Size(92, 23)
        Me.optAll.TabIndex = 1
        Me.optAll.Text = "All Contexts"
        '
        'optContext
        '
        Me.optContext.Checked = True
        Me.optContext.Location = New System.Drawing.Point(6, 12)
        Me.optContext.Name = "optContext"
        Me.optContext.Size = New System.Drawing.Size(104, 23)
        Me.optContext.TabIndex = 0
        Me.optContext.TabStop = True
        Me.optContext.Text = "Current Context"
        '
        'CCCHelpTopicContextDataSourceDetailsForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(552, 163)
        Me.ContextType = EvlaVan.TorbeRel.BrivaBex.ContextType.IgnoreMeImNotHereEvenForHelp
        Me.Controls.Add(Me.grpContextFilter)
        Me.Controls.Add(Me.HelpTopicIDCccField)
        Me.DisplayFullAuditDetails = EvlaVan.TorbeRel.VallaDor.FullAuditDetails.Yes
        Me.Name = "CCCHelpTopicContextDataSourceDetailsForm"
        Me.ShowDetailsToolbar = True
        Me.Text = "CCCHelpTopicContextDataSourceDetailsForm"
        Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
        Me.Controls.SetChildIndex(Me.HelpTopicIDCccField, 0)
        Me.Controls.SetChildIndex(Me.grpContextFilter, 0)
        CType(Me.grpContextFilter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpContextFilter.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents HelpTopicIDCccField As EvlaVan.TorbeRel.BrivaBex.CCCField
    Friend WithEvents DataSourceIDCccField As EvlaVan.TorbeRel.BrivaBex.CCCField
    Friend WithEvents grpContextFilter As EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox
    Friend WithEvents optAll As EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
    Friend WithEvents optContext As EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
End Class
