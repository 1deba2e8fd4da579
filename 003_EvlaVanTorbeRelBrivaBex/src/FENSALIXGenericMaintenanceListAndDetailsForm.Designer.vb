<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXGenericMaintenanceListAndDetailsForm
    Inherits BrivaBex.FENSALIXBaseSearchForm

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
        Me.grdList = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.pnlBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlBottom
        '
        Me.pnlBottom.Location = New System.Drawing.Point(3, 389)
        Me.pnlBottom.Size = New System.Drawing.Size(709, 39)
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(508, 4)
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(610, 4)
        '
        'grdList
        '
        Me.grdList.AllowEdit = False
        Me.grdList.AllowUserToShowOrHideFindPanel = False
        Me.grdList.BackColor = System.Drawing.Color.Transparent
        Me.grdList.BulkUpdatesCommand.IsEnabled = False
        Me.grdList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdList.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdList.Location = New System.Drawing.Point(3, 3)
        Me.grdList.Name = "grdList"
        Me.grdList.Padding = New System.Windows.Forms.Padding(3)
        Me.grdList.Size = New System.Drawing.Size(709, 386)
        Me.grdList.SizeColumnstoFitGrid = True
        Me.grdList.TabIndex = 1
        '
        'FENSALIXGenericMaintenanceListAndDetailsForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(715, 431)
        Me.Controls.Add(Me.grdList)
        Me.Name = "FENSALIXGenericMaintenanceListAndDetailsForm"
        Me.Text = "List"
        Me.Controls.SetChildIndex(Me.pnlBottom, 0)
        Me.Controls.SetChildIndex(Me.grdList, 0)
        Me.pnlBottom.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents grdList As FENSALIXWinDataGrid
End Class
