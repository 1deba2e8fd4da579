<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class basestepFinish
    Inherits EvlaVan.TorreNo.baseSetupWizardStep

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
        Dim ControlExtensionProperites8 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Me.lblSuccess = New EvlaVan.TorreNo.iwLabel()
        Me.grpLogging = New Janus.Windows.EditControls.UIGroupBox()
        Me.btnOpenfolder = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.lblLogFileLocation = New System.Windows.Forms.Label()
        Me.IwLabel1 = New EvlaVan.TorreNo.iwLabel()
        CType(Me.grpLogging, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLogging.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblSuccess
        '
        Me.lblSuccess.AutoSize = True
        Me.lblSuccess.Location = New System.Drawing.Point(28, 24)
        Me.lblSuccess.Name = "lblSuccess"
        Me.lblSuccess.Size = New System.Drawing.Size(84, 13)
        Me.lblSuccess.TabIndex = 0
        Me.lblSuccess.Text = "<Success text>"
        '
        'grpLogging
        '
        Me.grpLogging.BackColor = System.Drawing.Color.Transparent
        Me.grpLogging.Controls.Add(Me.btnOpenfolder)
        Me.grpLogging.Controls.Add(Me.lblLogFileLocation)
        Me.grpLogging.Location = New System.Drawing.Point(31, 308)
        Me.grpLogging.Name = "grpLogging"
        Me.grpLogging.Size = New System.Drawing.Size(634, 48)
        Me.grpLogging.TabIndex = 6
        Me.grpLogging.Text = "Log File"
        '
        'btnOpenfolder
        '
        Me.btnOpenfolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOpenfolder.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnOpenfolder.Location = New System.Drawing.Point(587, 11)
        Me.btnOpenfolder.MaximumSize = New System.Drawing.Size(40, 32)
        Me.btnOpenfolder.MinimumSize = New System.Drawing.Size(40, 32)
        Me.btnOpenfolder.Name = "btnOpenfolder"
        Me.btnOpenfolder.Size = New System.Drawing.Size(40, 32)
        Me.btnOpenfolder.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.RegularNarrow
        Me.btnOpenfolder.TabIndex = 1
        Me.btnOpenfolder.Tag = ControlExtensionProperites8
        Me.btnOpenfolder.ToolTipText = "Open the folder that contains the Log File (In windows explorer)"
        '
        'lblLogFileLocation
        '
        Me.lblLogFileLocation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLogFileLocation.BackColor = System.Drawing.Color.Transparent
        Me.lblLogFileLocation.Location = New System.Drawing.Point(6, 14)
        Me.lblLogFileLocation.Name = "lblLogFileLocation"
        Me.lblLogFileLocation.Size = New System.Drawing.Size(578, 29)
        Me.lblLogFileLocation.TabIndex = 0
        Me.lblLogFileLocation.Text = "Log file:"
        Me.lblLogFileLocation.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IwLabel1
        '
        Me.IwLabel1.AutoSize = True
        Me.IwLabel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IwLabel1.Location = New System.Drawing.Point(28, 368)
        Me.IwLabel1.Name = "IwLabel1"
        Me.IwLabel1.Size = New System.Drawing.Size(356, 13)
        Me.IwLabel1.TabIndex = 7
        Me.IwLabel1.Text = "Click 'Finish' to close the $ProductName $ActiveInstall Wizard."
        '
        'basestepFinish
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.IwLabel1)
        Me.Controls.Add(Me.grpLogging)
        Me.Controls.Add(Me.lblSuccess)
        Me.Name = "basestepFinish"
        Me.StepDescription = ""
        Me.StepName = "Finish"
        Me.Controls.SetChildIndex(Me.lblSuccess, 0)
        Me.Controls.SetChildIndex(Me.lblLinkInstallInstructions, 0)
        Me.Controls.SetChildIndex(Me.grpLogging, 0)
        Me.Controls.SetChildIndex(Me.IwLabel1, 0)
        CType(Me.grpLogging, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLogging.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Public WithEvents lblSuccess As EvlaVan.TorreNo.iwLabel
    Public WithEvents grpLogging As Janus.Windows.EditControls.UIGroupBox
    Public WithEvents btnOpenfolder As EvlaVan.TorbeRel.BrivaBex.FENSALIXButton
    Public WithEvents lblLogFileLocation As System.Windows.Forms.Label
    Public WithEvents IwLabel1 As EvlaVan.TorreNo.iwLabel
End Class
