<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FENSALIXValueListDetailsForm
    Inherits CCCbaseDetailsForm(Of EvlaVan.TorbeRel.VallaDor.FENSALIX_ValueListRow, EvlaVan.TorbeRel.VallaDor.FENSALIXValueListDataSet)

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
        Me.FensalixField1 = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.grdValues = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.SuspendLayout()
        '
        'FensalixField1
        '
        Me.FensalixField1.ColumnNameForBinding = "ValueListName"
        Me.FensalixField1.Location = New System.Drawing.Point(8, 12)
        Me.FensalixField1.Name = "FensalixField1"
        Me.FensalixField1.Size = New System.Drawing.Size(445, 21)
        Me.FensalixField1.TabIndex = 1001
        Me.FensalixField1.Tag = ControlExtensionProperites1
        '
        'grdValues
        '
        Me.grdValues.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdValues.BackColor = System.Drawing.Color.Transparent
        Me.grdValues.Location = New System.Drawing.Point(8, 39)
        Me.grdValues.MasterLinkBoundColumnName = "ValueListID"
        Me.grdValues.Name = "grdValues"
        Me.grdValues.NewRecordCommand.DataEntryFormName = "FENSALIXValueListValueDetailsForm"
        Me.grdValues.Size = New System.Drawing.Size(637, 347)
        Me.grdValues.SizeColumnstoFitGrid = True
        Me.grdValues.TabIndex = 1002
        Me.grdValues.ViewDetailsCommand.DataEntryFormName = "FENSALIXValueListValueDetailsForm"
        '
        'FENSALIXValueListDetailsForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(651, 433)
        Me.Controls.Add(Me.grdValues)
        Me.Controls.Add(Me.FensalixField1)
        Me.DisplayFullAuditDetails = EvlaVan.TorbeRel.VallaDor.FullAuditDetails.No
        Me.Name = "FENSALIXValueListDetailsForm"
        Me.ShowDetailsToolbar = True
        Me.Text = "FENSALIXValueListDetailsForm"
        Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
        Me.Controls.SetChildIndex(Me.FensalixField1, 0)
        Me.Controls.SetChildIndex(Me.grdValues, 0)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents FensalixField1 As FENSALIXField
    Friend WithEvents grdValues As FENSALIXWinDataGrid
End Class
