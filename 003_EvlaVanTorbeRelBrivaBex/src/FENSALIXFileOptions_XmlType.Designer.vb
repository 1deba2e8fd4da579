<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXFileOptions_XmlType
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
        Me.txtFileNameFormat = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.lblFileNameFormat = New System.Windows.Forms.Label()
        Me.txtFilename = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.lblFilename = New System.Windows.Forms.Label()
        Me.btnSelectFile = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.SuspendLayout()
        '
        'txtFileNameFormat
        '
        Me.txtFileNameFormat.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFileNameFormat.Location = New System.Drawing.Point(154, 35)
        Me.txtFileNameFormat.MaxLength = 500
        Me.txtFileNameFormat.Name = "txtFileNameFormat"
        Me.txtFileNameFormat.Size = New System.Drawing.Size(523, 20)
        Me.txtFileNameFormat.TabIndex = 5
        '
        'lblFileNameFormat
        '
        Me.lblFileNameFormat.AutoSize = True
        Me.lblFileNameFormat.Location = New System.Drawing.Point(2, 38)
        Me.lblFileNameFormat.Name = "lblFileNameFormat"
        Me.lblFileNameFormat.Size = New System.Drawing.Size(92, 13)
        Me.lblFileNameFormat.TabIndex = 4
        Me.lblFileNameFormat.Text = "File Name Format:"
        '
        'txtFilename
        '
        Me.txtFilename.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFilename.Location = New System.Drawing.Point(154, 8)
        Me.txtFilename.MaxLength = 255
        Me.txtFilename.Name = "txtFilename"
        Me.txtFilename.Size = New System.Drawing.Size(493, 20)
        Me.txtFilename.TabIndex = 2
        '
        'lblFilename
        '
        Me.lblFilename.AutoSize = True
        Me.lblFilename.Location = New System.Drawing.Point(2, 11)
        Me.lblFilename.Name = "lblFilename"
        Me.lblFilename.Size = New System.Drawing.Size(57, 13)
        Me.lblFilename.TabIndex = 1
        Me.lblFilename.Text = "File Name:"
        '
        'btnSelectFile
        '
        Me.btnSelectFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSelectFile.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnSelectFile.Location = New System.Drawing.Point(651, 5)
        Me.btnSelectFile.Name = "btnSelectFile"
        Me.btnSelectFile.Size = New System.Drawing.Size(26, 26)
        Me.btnSelectFile.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.DetailsButon
        Me.btnSelectFile.TabIndex = 3
        Me.btnSelectFile.Text = "..."
        Me.btnSelectFile.ToolTipText = "Maintain Regular Expression"
        '
        'FENSALIXFileOptions_XmlType
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.btnSelectFile)
        Me.Controls.Add(Me.txtFilename)
        Me.Controls.Add(Me.lblFilename)
        Me.Controls.Add(Me.txtFileNameFormat)
        Me.Controls.Add(Me.lblFileNameFormat)
        Me.Name = "FENSALIXFileOptions_XmlType"
        Me.Size = New System.Drawing.Size(678, 208)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtFileNameFormat As FENSALIXEditBox
    Friend WithEvents lblFileNameFormat As System.Windows.Forms.Label
    Friend WithEvents txtFilename As FENSALIXEditBox
    Friend WithEvents lblFilename As System.Windows.Forms.Label
    Friend WithEvents btnSelectFile As FENSALIXButton

End Class
