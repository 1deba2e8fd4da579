<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXDateTimeCalendarCombo
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.cboTime = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCalendarCombo()
        Me.cboDate = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCalendarCombo()
        Me.SuspendLayout()
        '
        'cboTime
        '
        Me.cboTime.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboTime.AutoSize = False
        Me.cboTime.CustomFormat = "HH:mm:ss"
        Me.cboTime.DateFormat = Janus.Windows.CalendarCombo.DateFormat.Time
        Me.cboTime.IsNullDate = True
        Me.cboTime.Location = New System.Drawing.Point(123, 1)
        Me.cboTime.MaskedValidation = Janus.Windows.CalendarCombo.MaskedValidation.Enable
        Me.cboTime.Name = "cboTime"
        Me.cboTime.Nullable = True
        Me.cboTime.ShowDropDown = False
        Me.cboTime.ShowUpDown = True
        Me.cboTime.Size = New System.Drawing.Size(69, 20)
        Me.cboTime.TabIndex = 1
        Me.cboTime.Tag = ControlExtensionProperites1
        '
        'cboDate
        '
        Me.cboDate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboDate.AutoSize = False
        Me.cboDate.IsNullDate = True
        Me.cboDate.Location = New System.Drawing.Point(1, 1)
        Me.cboDate.MaskedValidation = Janus.Windows.CalendarCombo.MaskedValidation.Enable
        Me.cboDate.Name = "cboDate"
        Me.cboDate.Nullable = True
        Me.cboDate.Size = New System.Drawing.Size(123, 20)
        Me.cboDate.TabIndex = 0
        Me.cboDate.Tag = ControlExtensionProperites2
        '
        'FENSALIXDateTimeCalendarCombo
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.cboTime)
        Me.Controls.Add(Me.cboDate)
        Me.Name = "FENSALIXDateTimeCalendarCombo"
        Me.Size = New System.Drawing.Size(192, 23)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cboDate As FENSALIXCalendarCombo
    Friend WithEvents cboTime As FENSALIXCalendarCombo

End Class
