<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXDashboardTemplateDetails
    Inherits CCCbaseDetailsForm(Of VallaDor.FENSALIX_Dashboard_TabRow, VallaDor.FENSALIXDashboardTabTemplateDataSet)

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
        Me.FENSALIX_Dashboard_TabTemplateBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.FensalixTab1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTab()
        Me.UiTabPage1 = New Janus.Windows.UI.Tab.UITabPage()
        Me.cbtnEdit = New EvlaVan.TorbeRel.BrivaBex.CCCCommandButton()
        Me.cbtnCopyTo = New EvlaVan.TorbeRel.BrivaBex.CCCCommandButton()
        Me.cfcName = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        CType(Me.FENSALIX_Dashboard_TabTemplateBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FensalixTab1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FensalixTab1.SuspendLayout()
        Me.UiTabPage1.SuspendLayout()
        Me.SuspendLayout()
        '
        'DetailsToolbar
        '
        Me.DetailsToolbar.Location = New System.Drawing.Point(3, 190)
        Me.DetailsToolbar.Size = New System.Drawing.Size(522, 38)
        '
        'FENSALIX_Dashboard_TabTemplateBindingSource
        '
        Me.FENSALIX_Dashboard_TabTemplateBindingSource.DataSource = GetType(VallaDor.FENSALIX_Dashboard_TabDataTable)
        '
        'FensalixTab1
        '
        Me.FensalixTab1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FensalixTab1.BackColor = System.Drawing.Color.Transparent
        Me.FensalixTab1.FirstTabOffset = 3
        Me.FensalixTab1.Location = New System.Drawing.Point(3, 7)
        Me.FensalixTab1.Name = "FensalixTab1"
        Me.FensalixTab1.Size = New System.Drawing.Size(519, 177)
        Me.FensalixTab1.TabIndex = 1001
        Me.FensalixTab1.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.UiTabPage1})
        Me.FensalixTab1.VisualStyle = CType(2, Janus.Windows.UI.Tab.TabVisualStyle)
        '
        'UiTabPage1
        '
        Me.UiTabPage1.Controls.Add(Me.cbtnEdit)
        Me.UiTabPage1.Controls.Add(Me.cbtnCopyTo)
        Me.UiTabPage1.Controls.Add(Me.cfcName)
        Me.UiTabPage1.Location = New System.Drawing.Point(1, 21)
        Me.UiTabPage1.Name = "UiTabPage1"
        Me.UiTabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.UiTabPage1.Size = New System.Drawing.Size(517, 155)
        Me.UiTabPage1.TabStop = True
        Me.UiTabPage1.Text = "Detail"
        '
        'cbtnEdit
        '
        Me.cbtnEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbtnEdit.Location = New System.Drawing.Point(415, 117)
        Me.cbtnEdit.Name = "cbtnEdit"
        Me.cbtnEdit.Size = New System.Drawing.Size(96, 32)
        Me.cbtnEdit.TabIndex = 1007
        Me.cbtnEdit.Text = ""
        '
        'cbtnCopyTo
        '
        Me.cbtnCopyTo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbtnCopyTo.Location = New System.Drawing.Point(313, 117)
        Me.cbtnCopyTo.Name = "cbtnCopyTo"
        Me.cbtnCopyTo.Size = New System.Drawing.Size(96, 32)
        Me.cbtnCopyTo.TabIndex = 1006
        Me.cbtnCopyTo.Text = ""
        '
        'cfcName
        '
        Me.cfcName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cfcName.AutoWidth = False
        Me.cfcName.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Dashboard_TabTemplateBindingSource, "Caption", True))
        Me.cfcName.LabelWidth = 100
        Me.cfcName.Location = New System.Drawing.Point(7, 7)
        Me.cfcName.Name = "cfcName"
        Me.cfcName.Size = New System.Drawing.Size(504, 23)
        Me.cfcName.TabIndex = 0
        '
        'FENSALIXDashboardTemplateDetails
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(528, 231)
        Me.Controls.Add(Me.FensalixTab1)
        Me.DisplayFullAuditDetails = Global.EvlaVan.TorbeRel.VallaDor.FullAuditDetails.No
        Me.Name = "FENSALIXDashboardTemplateDetails"
        Me.ShowDetailsToolbar = True
        Me.Text = "Dashboard Template Details"
        Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
        Me.Controls.SetChildIndex(Me.FensalixTab1, 0)
        CType(Me.FENSALIX_Dashboard_TabTemplateBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FensalixTab1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FensalixTab1.ResumeLayout(False)
        Me.UiTabPage1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents FENSALIX_Dashboard_TabTemplateBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents cfcName As BrivaBex.CCCField
    Protected WithEvents cbtnCopyTo As BrivaBex.CCCCommandButton
    Protected WithEvents cbtnEdit As BrivaBex.CCCCommandButton
    Protected WithEvents FensalixTab1 As BrivaBex.FENSALIXTab
    Protected WithEvents UiTabPage1 As Janus.Windows.UI.Tab.UITabPage
End Class
