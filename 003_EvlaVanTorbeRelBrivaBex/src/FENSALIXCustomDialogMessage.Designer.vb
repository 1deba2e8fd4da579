<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXCustomDialogMessage
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblIcon As System.Windows.Forms.Label
    Friend WithEvents btn1 As Janus.Windows.EditControls.UIButton


    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btn1 = New Janus.Windows.EditControls.UIButton
        Me.lblMessage = New System.Windows.Forms.Label
        Me.lblTitle = New System.Windows.Forms.Label
        Me.lblIcon = New System.Windows.Forms.Label
        Me.btn2 = New Janus.Windows.EditControls.UIButton
        Me.btn3 = New Janus.Windows.EditControls.UIButton
        Me.btn4 = New Janus.Windows.EditControls.UIButton
        Me.btn5 = New Janus.Windows.EditControls.UIButton
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel
        Me.btnCopy = New Janus.Windows.EditControls.UIButton
        Me.btnEmailSupport = New Janus.Windows.EditControls.UIButton
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btn1
        '
        Me.btn1.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btn1.Appearance = Janus.Windows.UI.Appearance.FlatBorderless
        Me.btn1.FlatBorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.btn1.Location = New System.Drawing.Point(3, 3)
        Me.btn1.MaximumSize = New System.Drawing.Size(130, 25)
        Me.btn1.MinimumSize = New System.Drawing.Size(44, 25)
        Me.btn1.Name = "btn1"
        Me.btn1.Size = New System.Drawing.Size(55, 25)
        Me.btn1.StateStyles.FormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btn1.StateStyles.FormatStyle.ForeColor = System.Drawing.SystemColors.InfoText
        Me.btn1.TabIndex = 0
        Me.btn1.UseThemes = False
        '
        'lblMessage
        '
        Me.lblMessage.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMessage.BackColor = System.Drawing.Color.Transparent
        Me.lblMessage.Location = New System.Drawing.Point(16, 47)
        Me.lblMessage.MaximumSize = New System.Drawing.Size(500, 1000)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(311, 28)
        Me.lblMessage.TabIndex = 1
        Me.lblMessage.Text = "<Message>"
        '
        'lblTitle
        '
        Me.lblTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(59, 5)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(141, 32)
        Me.lblTitle.TabIndex = 2
        Me.lblTitle.Text = "<Title>"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblIcon
        '
        Me.lblIcon.BackColor = System.Drawing.Color.Transparent
        Me.lblIcon.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblIcon.Location = New System.Drawing.Point(10, 7)
        Me.lblIcon.Name = "lblIcon"
        Me.lblIcon.Size = New System.Drawing.Size(45, 40)
        Me.lblIcon.TabIndex = 4
        '
        'btn2
        '
        Me.btn2.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btn2.Appearance = Janus.Windows.UI.Appearance.FlatBorderless
        Me.btn2.FlatBorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.btn2.Location = New System.Drawing.Point(64, 3)
        Me.btn2.MaximumSize = New System.Drawing.Size(130, 25)
        Me.btn2.MinimumSize = New System.Drawing.Size(44, 25)
        Me.btn2.Name = "btn2"
        Me.btn2.Size = New System.Drawing.Size(55, 25)
        Me.btn2.StateStyles.FormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btn2.StateStyles.FormatStyle.ForeColor = System.Drawing.Color.Black
        Me.btn2.TabIndex = 5
        Me.btn2.UseThemes = False
        Me.btn2.Visible = False
        '
        'btn3
        '
        Me.btn3.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btn3.Appearance = Janus.Windows.UI.Appearance.FlatBorderless
        Me.btn3.FlatBorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.btn3.Location = New System.Drawing.Point(125, 3)
        Me.btn3.MaximumSize = New System.Drawing.Size(130, 25)
        Me.btn3.MinimumSize = New System.Drawing.Size(44, 25)
        Me.btn3.Name = "btn3"
        Me.btn3.Size = New System.Drawing.Size(55, 25)
        Me.btn3.StateStyles.FormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btn3.StateStyles.FormatStyle.ForeColor = System.Drawing.Color.Black
        Me.btn3.TabIndex = 6
        Me.btn3.UseThemes = False
        Me.btn3.Visible = False
        '
        'btn4
        '
        Me.btn4.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btn4.Appearance = Janus.Windows.UI.Appearance.FlatBorderless
        Me.btn4.FlatBorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.btn4.Location = New System.Drawing.Point(186, 3)
        Me.btn4.MaximumSize = New System.Drawing.Size(130, 25)
        Me.btn4.MinimumSize = New System.Drawing.Size(44, 25)
        Me.btn4.Name = "btn4"
        Me.btn4.Size = New System.Drawing.Size(55, 25)
        Me.btn4.StateStyles.FormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btn4.StateStyles.FormatStyle.ForeColor = System.Drawing.Color.Black
        Me.btn4.TabIndex = 7
        Me.btn4.UseThemes = False
        Me.btn4.Visible = False
        '
        'btn5
        '
        Me.btn5.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btn5.Appearance = Janus.Windows.UI.Appearance.FlatBorderless
        Me.btn5.FlatBorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.btn5.Location = New System.Drawing.Point(247, 3)
        Me.btn5.MaximumSize = New System.Drawing.Size(130, 25)
        Me.btn5.MinimumSize = New System.Drawing.Size(44, 25)
        Me.btn5.Name = "btn5"
        Me.btn5.Size = New System.Drawing.Size(55, 25)
        Me.btn5.StateStyles.FormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btn5.StateStyles.FormatStyle.ForeColor = System.Drawing.Color.Black
        Me.btn5.TabIndex = 8
        Me.btn5.UseThemes = False
        Me.btn5.Visible = False
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.Controls.Add(Me.btn1)
        Me.FlowLayoutPanel1.Controls.Add(Me.btn2)
        Me.FlowLayoutPanel1.Controls.Add(Me.btn3)
        Me.FlowLayoutPanel1.Controls.Add(Me.btn4)
        Me.FlowLayoutPanel1.Controls.Add(Me.btn5)
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(14, 85)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(309, 31)
        Me.FlowLayoutPanel1.TabIndex = 9
        Me.FlowLayoutPanel1.WrapContents = False
        '
        'btnCopy
        '
        Me.btnCopy.ActiveFormatStyle.BackColor = System.Drawing.Color.Transparent
        Me.btnCopy.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCopy.Appearance = Janus.Windows.UI.Appearance.FlatBorderless
        Me.btnCopy.FlatBorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.btnCopy.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCopy.Location = New System.Drawing.Point(286, 10)
        Me.btnCopy.Name = "btnCopy"
        Me.btnCopy.ShowFocusRectangle = False
        Me.btnCopy.Size = New System.Drawing.Size(38, 20)
        Me.btnCopy.StateStyles.FormatStyle.BackColor = System.Drawing.Color.Transparent
        Me.btnCopy.StateStyles.FormatStyle.BackColorAlphaMode = Janus.Windows.UI.AlphaMode.Transparent
        Me.btnCopy.TabIndex = 10
        Me.btnCopy.TabStop = False
        Me.btnCopy.Text = "Copy"
        Me.btnCopy.ToolTipText = "Copy this message to the windows clipboard"
        Me.btnCopy.UseThemes = False
        '
        'btnEmailSupport
        '
        Me.btnEmailSupport.ActiveFormatStyle.BackColor = System.Drawing.Color.Transparent
        Me.btnEmailSupport.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEmailSupport.Appearance = Janus.Windows.UI.Appearance.FlatBorderless
        Me.btnEmailSupport.FlatBorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.btnEmailSupport.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEmailSupport.Location = New System.Drawing.Point(206, 10)
        Me.btnEmailSupport.Name = "btnEmailSupport"
        Me.btnEmailSupport.ShowFocusRectangle = False
        Me.btnEmailSupport.Size = New System.Drawing.Size(76, 20)
        Me.btnEmailSupport.StateStyles.FormatStyle.BackColor = System.Drawing.Color.Transparent
        Me.btnEmailSupport.StateStyles.FormatStyle.BackColorAlphaMode = Janus.Windows.UI.AlphaMode.Transparent
        Me.btnEmailSupport.StateStyles.FormatStyle.BackColorGradient = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnEmailSupport.StateStyles.FormatStyle.ForeColor = System.Drawing.Color.Black
        Me.btnEmailSupport.TabIndex = 11
        Me.btnEmailSupport.TabStop = False
        Me.btnEmailSupport.Text = "Email Support"
        Me.btnEmailSupport.ToolTipText = "Send this message to support via email"
        Me.btnEmailSupport.UseThemes = False
        '
        'FENSALIXCustomDialogMessage
        '
        Me.AcceptButton = Me.btn1
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Info
        Me.ClientSize = New System.Drawing.Size(335, 157)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnEmailSupport)
        Me.Controls.Add(Me.btnCopy)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.lblIcon)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.lblMessage)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.SystemColors.InfoText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(672, 624)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(335, 152)
        Me.Name = "FENSALIXCustomDialogMessage"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn2 As Janus.Windows.EditControls.UIButton
    Friend WithEvents btn3 As Janus.Windows.EditControls.UIButton
    Friend WithEvents btn4 As Janus.Windows.EditControls.UIButton
    Friend WithEvents btn5 As Janus.Windows.EditControls.UIButton
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents btnCopy As Janus.Windows.EditControls.UIButton
    Friend WithEvents btnEmailSupport As Janus.Windows.EditControls.UIButton
End Class
