<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXDashboardTemplateList
    Inherits CCCbaseForm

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FENSALIXDashboardTemplateList))
        Me.grdTemplate = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.cbtnReplace = New EvlaVan.TorbeRel.BrivaBex.CCCCommandButton()
        Me.cbtnCopy = New EvlaVan.TorbeRel.BrivaBex.CCCCommandButton()
        Me.cbtnEditTemplate = New EvlaVan.TorbeRel.BrivaBex.CCCCommandButton()
        Me.SuspendLayout()
        '
        'grdTemplate
        '
        Me.grdTemplate.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdTemplate.BackColor = System.Drawing.Color.Transparent
        Me.grdTemplate.ForceSaveDirectlyToDatabase = True
        Me.grdTemplate.Location = New System.Drawing.Point(3, 3)
        Me.grdTemplate.Name = "grdTemplate"
        Me.grdTemplate.NewRecordCommand.DataEntryFormName = "FENSALIXDashboardTemplateDetails"
        Me.grdTemplate.ShouldReloadFormWhenNavigate = True
        Me.grdTemplate.Size = New System.Drawing.Size(562, 383)
        Me.grdTemplate.SizeColumnstoFitGrid = True
        Me.grdTemplate.TabIndex = 0
        Me.grdTemplate.ViewDetailsCommand.DataEntryFormName = "FENSALIXDashboardTemplateDetails"
        '
        'cbtnReplace
        '
        Me.cbtnReplace.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cbtnReplace.Image = CType(resources.GetObject("cbtnReplace.Image"), System.Drawing.Image)
        Me.cbtnReplace.Location = New System.Drawing.Point(205, 351)
        Me.cbtnReplace.Name = "cbtnReplace"
        Me.cbtnReplace.Size = New System.Drawing.Size(96, 32)
        Me.cbtnReplace.TabIndex = 6
        Me.cbtnReplace.Text = ""
        '
        'cbtnCopy
        '
        Me.cbtnCopy.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cbtnCopy.Image = CType(resources.GetObject("cbtnCopy.Image"), System.Drawing.Image)
        Me.cbtnCopy.Location = New System.Drawing.Point(307, 351)
        Me.cbtnCopy.Name = "cbtnCopy"
        Me.cbtnCopy.Size = New System.Drawing.Size(96, 32)
        Me.cbtnCopy.TabIndex = 7
        Me.cbtnCopy.Text = ""
        '
        'cbtnEditTemplate
        '
        Me.cbtnEditTemplate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cbtnEditTemplate.Image = CType(resources.GetObject("cbtnEditTemplate.Image"), System.Drawing.Image)
        Me.cbtnEditTemplate.Location = New System.Drawing.Point(453, 351)
        Me.cbtnEditTemplate.Name = "cbtnEditTemplate"
        Me.cbtnEditTemplate.Size = New System.Drawing.Size(96, 32)
        Me.cbtnEditTemplate.TabIndex = 8
        Me.cbtnEditTemplate.Text = ""
        '
        'FENSALIXDashboardTemplateList
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(568, 389)
        Me.Controls.Add(Me.cbtnEditTemplate)
        Me.Controls.Add(Me.cbtnCopy)
        Me.Controls.Add(Me.cbtnReplace)
        Me.Controls.Add(Me.grdTemplate)
        Me.Name = "FENSALIXDashboardTemplateList"
        Me.Text = "Dashboard Template"
        Me.ResumeLayout(False)

    End Sub
  
    Friend WithEvents cbtnReplace As BrivaBex.CCCCommandButton
    Friend WithEvents cbtnCopy As BrivaBex.CCCCommandButton
    Friend WithEvents cbtnEditTemplate As BrivaBex.CCCCommandButton
    Protected Friend WithEvents grdTemplate As BrivaBex.FENSALIXWinDataGrid
End Class
