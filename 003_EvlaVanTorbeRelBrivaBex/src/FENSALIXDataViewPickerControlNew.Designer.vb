<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXDataViewPickerControlNew
    Inherits CCCbaseSystemUserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents btnViewSettings As FENSALIXButton

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnViewSettings = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.cboViewList = New EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiColumnComboSearchable()
        Me.lblDataFiltered = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'btnViewSettings
        '
        Me.btnViewSettings.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnViewSettings.Location = New System.Drawing.Point(154, 0)
        Me.btnViewSettings.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.btnViewSettings.MaximumSize = New System.Drawing.Size(40, 32)
        Me.btnViewSettings.MinimumSize = New System.Drawing.Size(40, 32)
        Me.btnViewSettings.Name = "btnViewSettings"
        Me.btnViewSettings.Size = New System.Drawing.Size(40, 32)
        Me.btnViewSettings.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.RegularNarrow
        Me.btnViewSettings.TabIndex = 2
        '
        'cboViewList
        '
        Me.cboViewList.AcceptsReturn = True
        Me.cboViewList.AcceptsTab = True
        Me.cboViewList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboViewList.ButtonStyle = Janus.Windows.GridEX.EditControls.EditButtonStyle.Office2003
        Me.cboViewList.Location = New System.Drawing.Point(3, 1)
        Me.cboViewList.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.cboViewList.Name = "cboViewList"
        Me.cboViewList.Size = New System.Drawing.Size(148, 21)
        Me.cboViewList.TabIndex = 0
        '
        'lblDataFiltered
        '
        Me.lblDataFiltered.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDataFiltered.Font = New System.Drawing.Font("Tahoma", 6.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDataFiltered.ForeColor = System.Drawing.Color.DarkMagenta
        Me.lblDataFiltered.Location = New System.Drawing.Point(1, 23)
        Me.lblDataFiltered.Name = "lblDataFiltered"
        Me.lblDataFiltered.Size = New System.Drawing.Size(145, 15)
        Me.lblDataFiltered.TabIndex = 3
        Me.lblDataFiltered.Text = "Filtered"
        '
        'FENSALIXDataViewPickerControlNew
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.cboViewList)
        Me.Controls.Add(Me.btnViewSettings)
        Me.Controls.Add(Me.lblDataFiltered)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "FENSALIXDataViewPickerControlNew"
        Me.Size = New System.Drawing.Size(195, 32)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblDataFiltered As Label
    Public WithEvents cboViewList As FENSALIXMultiColumnComboSearchable
End Class
