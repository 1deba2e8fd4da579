<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXAuditTrailAPIDetailsForm
    Inherits BrivaBex.CCCbaseDetailsForm(Of VallaDor.FENSALIX_AuditTrail_APIRow, VallaDor.FENSALIXDataSet)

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
        Dim FensalixTagProperty3 As BrivaBex.ControlExtensionProperites = New BrivaBex.ControlExtensionProperites()
        Dim FensalixTagProperty4 As BrivaBex.ControlExtensionProperites = New BrivaBex.ControlExtensionProperites()
        Dim FensalixTagProperty5 As BrivaBex.ControlExtensionProperites = New BrivaBex.ControlExtensionProperites()
        Dim FensalixTagProperty6 As BrivaBex.ControlExtensionProperites = New BrivaBex.ControlExtensionProperites()
        Dim FensalixTagProperty7 As BrivaBex.ControlExtensionProperites = New BrivaBex.ControlExtensionProperites()
        Dim FensalixTagProperty8 As BrivaBex.ControlExtensionProperites = New BrivaBex.ControlExtensionProperites()
        Me.UserNameFENSALIXField = New BrivaBex.CCCField()
        Me.RequestDateTimeFensalixField = New BrivaBex.CCCField()
        Me.RequestURLFensalixField = New BrivaBex.CCCField()
        Me.RequestCodeFensalixField = New BrivaBex.CCCField()
        Me.OriginalRequestURLFensalixField = New BrivaBex.CCCField()
        Me.ErrorMessageFensalixField = New BrivaBex.CCCField()
        Me.grdAuditTrail = New BrivaBex.FENSALIXWinDataGrid()
        Me.FensalixTab1 = New BrivaBex.FENSALIXTab()
        Me.UiTabPage1 = New Janus.Windows.UI.Tab.UITabPage()
        CType(Me.FensalixTab1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FensalixTab1.SuspendLayout()
        Me.UiTabPage1.SuspendLayout()
        Me.SuspendLayout()
        '
        'DetailsToolbar
        '
        Me.DetailsToolbar.Location = New System.Drawing.Point(3, 342)
        Me.DetailsToolbar.Size = New System.Drawing.Size(555, 38)
        '
        'UserNameFENSALIXField
        '
        Me.UserNameFENSALIXField.AutoWidth = False
        Me.UserNameFENSALIXField.ColumnNameForBinding = "UserName"
        Me.UserNameFENSALIXField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UserNameFENSALIXField.LabelWidth = 130
        Me.UserNameFENSALIXField.Location = New System.Drawing.Point(6, 6)
        Me.UserNameFENSALIXField.Name = "UserNameFENSALIXField"
        Me.UserNameFENSALIXField.Size = New System.Drawing.Size(252, 21)
        Me.UserNameFENSALIXField.TabIndex = 1001
        Me.UserNameFENSALIXField.Tag = FensalixTagProperty3
        '
        'RequestDateTimeFensalixField
        '
        Me.RequestDateTimeFensalixField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RequestDateTimeFensalixField.AutoWidth = False
        Me.RequestDateTimeFensalixField.ColumnNameForBinding = "RequestDateTime"
        Me.RequestDateTimeFensalixField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RequestDateTimeFensalixField.LabelWidth = 120
        Me.RequestDateTimeFensalixField.Location = New System.Drawing.Point(264, 6)
        Me.RequestDateTimeFensalixField.Name = "RequestDateTimeFensalixField"
        Me.RequestDateTimeFensalixField.Size = New System.Drawing.Size(291, 21)
        Me.RequestDateTimeFensalixField.TabIndex = 1002
        Me.RequestDateTimeFensalixField.Tag = FensalixTagProperty4
        '
        'RequestURLFensalixField
        '
        Me.RequestURLFensalixField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RequestURLFensalixField.AutoWidth = False
        Me.RequestURLFensalixField.ColumnNameForBinding = "RequestURL"
        Me.RequestURLFensalixField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RequestURLFensalixField.LabelWidth = 130
        Me.RequestURLFensalixField.Location = New System.Drawing.Point(6, 33)
        Me.RequestURLFensalixField.Name = "RequestURLFensalixField"
        Me.RequestURLFensalixField.Size = New System.Drawing.Size(549, 21)
        Me.RequestURLFensalixField.TabIndex = 1003
        Me.RequestURLFensalixField.Tag = FensalixTagProperty5
        '
        'RequestCodeFensalixField
        '
        Me.RequestCodeFensalixField.AutoWidth = False
        Me.RequestCodeFensalixField.ColumnNameForBinding = "RequestCode"
        Me.RequestCodeFensalixField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RequestCodeFensalixField.LabelWidth = 130
        Me.RequestCodeFensalixField.Location = New System.Drawing.Point(6, 87)
        Me.RequestCodeFensalixField.Name = "RequestCodeFensalixField"
        Me.RequestCodeFensalixField.Size = New System.Drawing.Size(252, 21)
        Me.RequestCodeFensalixField.TabIndex = 1004
        Me.RequestCodeFensalixField.Tag = FensalixTagProperty6
        '
        'OriginalRequestURLFensalixField
        '
        Me.OriginalRequestURLFensalixField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OriginalRequestURLFensalixField.AutoWidth = False
        Me.OriginalRequestURLFensalixField.ColumnNameForBinding = "OriginalRequestURL"
        Me.OriginalRequestURLFensalixField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OriginalRequestURLFensalixField.LabelWidth = 130
        Me.OriginalRequestURLFensalixField.Location = New System.Drawing.Point(6, 60)
        Me.OriginalRequestURLFensalixField.Name = "OriginalRequestURLFensalixField"
        Me.OriginalRequestURLFensalixField.Size = New System.Drawing.Size(549, 21)
        Me.OriginalRequestURLFensalixField.TabIndex = 1005
        Me.OriginalRequestURLFensalixField.Tag = FensalixTagProperty7
        '
        'ErrorMessageFensalixField
        '
        Me.ErrorMessageFensalixField.AllowMultiLine = True
        Me.ErrorMessageFensalixField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ErrorMessageFensalixField.AutoHeight = False
        Me.ErrorMessageFensalixField.AutoWidth = False
        Me.ErrorMessageFensalixField.ColumnNameForBinding = "ErrorMessage"
        Me.ErrorMessageFensalixField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ErrorMessageFensalixField.LabelWidth = 130
        Me.ErrorMessageFensalixField.Location = New System.Drawing.Point(6, 114)
        Me.ErrorMessageFensalixField.Name = "ErrorMessageFensalixField"
        Me.ErrorMessageFensalixField.Size = New System.Drawing.Size(549, 36)
        Me.ErrorMessageFensalixField.TabIndex = 1006
        Me.ErrorMessageFensalixField.Tag = FensalixTagProperty8
        '
        'grdAuditTrail
        '
        Me.grdAuditTrail.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdAuditTrail.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.grdAuditTrail.BulkUpdatesCommand.IsEnabled = False
        Me.grdAuditTrail.BulkUpdatesCommand.IsVisible = False
        '
        '
        '
        Me.grdAuditTrail.DefaultReportCommand.IsEnabled = False
        Me.grdAuditTrail.DefaultReportCommand.IsVisible = False
        '
        '
        '
        Me.grdAuditTrail.DeleteCommand.IsEnabled = False
        Me.grdAuditTrail.DeleteCommand.IsVisible = False
        '
        '
        '
        Me.grdAuditTrail.DisplayDataSourceOptionsCommand.IsEnabled = False
        Me.grdAuditTrail.DisplayDataSourceOptionsCommand.IsVisible = False
        Me.grdAuditTrail.Location = New System.Drawing.Point(6, 6)
        Me.grdAuditTrail.Name = "grdAuditTrail"
        '
        '
        '
        Me.grdAuditTrail.NewRecordCommand.IsEnabled = False
        Me.grdAuditTrail.NewRecordCommand.IsVisible = False
        Me.grdAuditTrail.Size = New System.Drawing.Size(535, 146)
        Me.grdAuditTrail.SizeColumnstoFitGrid = True
        Me.grdAuditTrail.TabIndex = 1007
        '
        'FensalixTab1
        '
        Me.FensalixTab1.BackColor = System.Drawing.Color.Transparent
        Me.FensalixTab1.Location = New System.Drawing.Point(6, 156)
        Me.FensalixTab1.Name = "FensalixTab1"
        Me.FensalixTab1.Size = New System.Drawing.Size(549, 180)
        Me.FensalixTab1.TabIndex = 1008
        Me.FensalixTab1.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.UiTabPage1})
        Me.FensalixTab1.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Office2003
        '
        'UiTabPage1
        '
        Me.UiTabPage1.Controls.Add(Me.grdAuditTrail)
        Me.UiTabPage1.Location = New System.Drawing.Point(1, 21)
        Me.UiTabPage1.Name = "UiTabPage1"
        Me.UiTabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.UiTabPage1.Size = New System.Drawing.Size(547, 158)
        Me.UiTabPage1.TabStop = True
        Me.UiTabPage1.Text = "Associated Audit Records"
        '
        'FENSALIXAuditTrailAPIDetailsForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(561, 383)
        Me.Controls.Add(Me.FensalixTab1)
        Me.Controls.Add(Me.ErrorMessageFensalixField)
        Me.Controls.Add(Me.OriginalRequestURLFensalixField)
        Me.Controls.Add(Me.RequestCodeFensalixField)
        Me.Controls.Add(Me.RequestURLFensalixField)
        Me.Controls.Add(Me.RequestDateTimeFensalixField)
        Me.Controls.Add(Me.UserNameFENSALIXField)
        Me.DisplayFullAuditDetails = TorbeRel.VallaDor.FullAuditDetails.Yes
        Me.Name = "FENSALIXAuditTrailAPIDetailsForm"
        Me.ShowDetailsToolbar = True
        Me.Text = "FENSALIXAuditTrailAPIDetailsForm"
        Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
        Me.Controls.SetChildIndex(Me.UserNameFENSALIXField, 0)
        Me.Controls.SetChildIndex(Me.RequestDateTimeFensalixField, 0)
        Me.Controls.SetChildIndex(Me.RequestURLFensalixField, 0)
        Me.Controls.SetChildIndex(Me.RequestCodeFensalixField, 0)
        Me.Controls.SetChildIndex(Me.OriginalRequestURLFensalixField, 0)
        Me.Controls.SetChildIndex(Me.ErrorMessageFensalixField, 0)
        Me.Controls.SetChildIndex(Me.FensalixTab1, 0)
        CType(Me.FensalixTab1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FensalixTab1.ResumeLayout(False)
        Me.UiTabPage1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UserNameFENSALIXField As BrivaBex.CCCField
    Friend WithEvents RequestDateTimeFensalixField As BrivaBex.CCCField
    Friend WithEvents RequestURLFensalixField As BrivaBex.CCCField
    Friend WithEvents RequestCodeFensalixField As BrivaBex.CCCField
    Friend WithEvents OriginalRequestURLFensalixField As BrivaBex.CCCField
    Friend WithEvents ErrorMessageFensalixField As BrivaBex.CCCField
    Friend WithEvents grdAuditTrail As BrivaBex.FENSALIXWinDataGrid
    Friend WithEvents FensalixTab1 As BrivaBex.FENSALIXTab
    Friend WithEvents UiTabPage1 As Janus.Windows.UI.Tab.UITabPage
End Class
