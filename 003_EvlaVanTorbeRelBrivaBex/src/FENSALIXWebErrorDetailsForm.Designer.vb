<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXWebErrorDetailsForm
    Inherits EvlaVan.TorbeRel.BrivaBex.CCCbaseDetailsForm(Of EvlaVan.TorbeRel.VallaDor.CCC_Web_ErrorRow, EvlaVan.TorbeRel.VallaDor.FENSALIXDataSet)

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

    'Required by the Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Form Designer
    'It can be modified using the Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.fldType = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.fldSource = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.fldHost = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.fldUser = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.fldStatusCode = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.fldTime = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.fldApplication = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.fldURL = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.fldMessage = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.SuspendLayout()
        '
        'fldType
        '
        Me.fldType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldType.ColumnNameForBinding = "Type"
        Me.fldType.Location = New System.Drawing.Point(7, 7)
        Me.fldType.Name = "fldType"
        Me.fldType.Size = New System.Drawing.Size(638, 23)
        Me.fldType.TabIndex = 0
        '
        'fldSource
        '
        Me.fldSource.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldSource.ColumnNameForBinding = "Source"
        Me.fldSource.Location = New System.Drawing.Point(6, 36)
        Me.fldSource.Name = "fldSource"
        Me.fldSource.Size = New System.Drawing.Size(638, 23)
        Me.fldSource.TabIndex = 1
        '
        'fldHost
        '
        Me.fldHost.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldHost.ColumnNameForBinding = "Host"
        Me.fldHost.Location = New System.Drawing.Point(6, 65)
        Me.fldHost.Name = "fldHost"
        Me.fldHost.Size = New System.Drawing.Size(638, 23)
        Me.fldHost.TabIndex = 2
        '
        'fldUser
        '
        Me.fldUser.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldUser.ColumnNameForBinding = "User"
        Me.fldUser.Location = New System.Drawing.Point(6, 94)
        Me.fldUser.Name = "fldUser"
        Me.fldUser.Size = New System.Drawing.Size(638, 23)
        Me.fldUser.TabIndex = 3
        '
        'fldStatusCode
        '
        Me.fldStatusCode.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldStatusCode.ColumnNameForBinding = "StatusCode"
        Me.fldStatusCode.Location = New System.Drawing.Point(6, 123)
        Me.fldStatusCode.Name = "fldStatusCode"
        Me.fldStatusCode.Size = New System.Drawing.Size(638, 23)
        Me.fldStatusCode.TabIndex = 4
        '
        'fldTime
        '
        Me.fldTime.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldTime.ColumnNameForBinding = "TimeUtc"
        Me.fldTime.Location = New System.Drawing.Point(6, 152)
        Me.fldTime.Name = "fldTime"
        Me.fldTime.Size = New System.Drawing.Size(638, 23)
        Me.fldTime.TabIndex = 5
        '
        'fldApplication
        '
        Me.fldApplication.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldApplication.ColumnNameForBinding = "Application"
        Me.fldApplication.Location = New System.Drawing.Point(6, 181)
        Me.fldApplication.Name = "fldApplication"
        Me.fldApplication.Size = New System.Drawing.Size(638, 23)
        Me.fldApplication.TabIndex = 6
        '
        'fldURL
        '
        Me.fldURL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldURL.ColumnNameForBinding = "Url"
        Me.fldURL.Location = New System.Drawing.Point(6, 210)
        Me.fldURL.Name = "fldURL"
        Me.fldURL.Size = New System.Drawing.Size(638, 23)
        Me.fldURL.TabIndex = 7
        '
        'fldMessage
        '
        Me.fldMessage.AllowMultiLine = True
        Me.fldMessage.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldMessage.AutoHeight = False
        Me.fldMessage.ColumnNameForBinding = "Message"
        Me.fldMessage.Location = New System.Drawing.Point(6, 239)
        Me.fldMessage.Name = "fldMessage"
        Me.fldMessage.Size = New System.Drawing.Size(638, 147)
        Me.fldMessage.TabIndex = 8
        '
        'FENSALIXWebErrorDetailsForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(651, 433)
        Me.Controls.Add(Me.fldMessage)
        Me.Controls.Add(Me.fldURL)
        Me.Controls.Add(Me.fldApplication)
        Me.Controls.Add(Me.fldTime)
        Me.Controls.Add(Me.fldStatusCode)
        Me.Controls.Add(Me.fldUser)
        Me.Controls.Add(Me.fldHost)
        Me.Controls.Add(Me.fldSource)
        Me.Controls.Add(Me.fldType)
        Me.DisplayFullAuditDetails = EvlaVan.TorbeRel.VallaDor.FullAuditDetails.Yes
        Me.Name = "FENSALIXWebErrorDetailsForm"
        Me.ShowDetailsToolbar = True
        Me.Text = "FENSALIXWebErrorDetailsForm"
        Me.Controls.SetChildIndex(Me.fldType, 0)
        Me.Controls.SetChildIndex(Me.fldSource, 0)
        Me.Controls.SetChildIndex(Me.fldHost, 0)
        Me.Controls.SetChildIndex(Me.fldUser, 0)
        Me.Controls.SetChildIndex(Me.fldStatusCode, 0)
        Me.Controls.SetChildIndex(Me.fldTime, 0)
        Me.Controls.SetChildIndex(Me.fldApplication, 0)
        Me.Controls.SetChildIndex(Me.fldURL, 0)
        Me.Controls.SetChildIndex(Me.fldMessage, 0)
        Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents fldType As EvlaVan.TorbeRel.BrivaBex.CCCField
    Friend WithEvents fldSource As EvlaVan.TorbeRel.BrivaBex.CCCField
    Friend WithEvents fldHost As EvlaVan.TorbeRel.BrivaBex.CCCField
    Friend WithEvents fldUser As EvlaVan.TorbeRel.BrivaBex.CCCField
    Friend WithEvents fldStatusCode As EvlaVan.TorbeRel.BrivaBex.CCCField
    Friend WithEvents fldTime As EvlaVan.TorbeRel.BrivaBex.CCCField
    Friend WithEvents fldApplication As EvlaVan.TorbeRel.BrivaBex.CCCField
    Friend WithEvents fldURL As EvlaVan.TorbeRel.BrivaBex.CCCField
    Friend WithEvents fldMessage As EvlaVan.TorbeRel.BrivaBex.CCCField
End Class
