<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXEmailFromAddressListForm
    Inherits FENSALIXBaseSearchForm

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
        Me.grdEmailFromAddress = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.pnlBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlBottom
        '
        Me.pnlBottom.Size = New System.Drawing.Size(642, 39)
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(441, 4)
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(543, 4)
        '
        'grdEmailFromAddress
        '
        Me.grdEmailFromAddress.AllowEdit = False
        Me.grdEmailFromAddress.AllowFindPanel = False
        Me.grdEmailFromAddress.AllowListDragDrop = False
        Me.grdEmailFromAddress.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdEmailFromAddress.BackColor = System.Drawing.Color.Transparent
        Me.grdEmailFromAddress.BulkUpdatesCommand.IsEnabled = False
        Me.grdEmailFromAddress.BulkUpdatesCommand.IsVisible = False
        Me.grdEmailFromAddress.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdEmailFromAddress.Location = New System.Drawing.Point(7, 7)
        Me.grdEmailFromAddress.Name = "grdEmailFromAddress"
        Me.grdEmailFromAddress.NewRecordCommand.DataEntryFormName = "FENSALIXEmailFromAddressDetailsForm"
        Me.grdEmailFromAddress.Size = New System.Drawing.Size(635, 350)
        Me.grdEmailFromAddress.TabIndex = 0
        Me.grdEmailFromAddress.ViewDetailsCommand.DataEntryFormName = "FENSALIXEmailFromAddressDetailsForm"
        '
        'FENSALIXEmailFromAddressListForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(648, 401)
        Me.Controls.Add(Me.grdEmailFromAddress)
        Me.Name = "FENSALIXEmailFromAddressListForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Email From Address"
        Me.Controls.SetChildIndex(Me.grdEmailFromAddress, 0)
        Me.Controls.SetChildIndex(Me.pnlBottom, 0)
        Me.pnlBottom.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grdEmailFromAddress As FENSALIXWinDataGrid
End Class
