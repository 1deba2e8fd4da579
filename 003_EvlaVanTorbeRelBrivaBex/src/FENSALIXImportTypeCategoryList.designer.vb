<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXImportTypeCategoryList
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
        Me.grdImportType = New FENSALIXWinDataGrid
        Me.pnlBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'grdImportType
        '
        Me.grdImportType.BackColor = System.Drawing.Color.Transparent
        Me.grdImportType.BulkUpdatesCommand.IsEnabled = False
        Me.grdImportType.BulkUpdatesCommand.IsVisible = False
        Me.grdImportType.DeleteCommand.AutoDeleteChildData = True
        Me.grdImportType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdImportType.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdImportType.Location = New System.Drawing.Point(3, 3)
        Me.grdImportType.Name = "grdImportType"
        Me.grdImportType.Size = New System.Drawing.Size(444, 356)
        Me.grdImportType.SizeColumnstoFitGrid = True
        Me.grdImportType.TabIndex = 2
        '
        'FENSALIXImportTypeCategoryList
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(450, 401)
        Me.Controls.Add(Me.grdImportType)
        Me.Name = "FENSALIXImportTypeCategoryList"
        Me.Text = "Import Category and Import Type"
        Me.Controls.SetChildIndex(Me.pnlBottom, 0)
        Me.Controls.SetChildIndex(Me.grdImportType, 0)
        Me.pnlBottom.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grdImportType As FENSALIXWinDataGrid
End Class
