Imports EvlaVan.TorbeRel.VallaDor
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXListContextPanel
    Inherits CCCbaseContextPanel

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
        grdList = New FENSALIXWinDataGrid
        btnOtherCmd = New FENSALIXMultiCommandButton
        FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel
        Me.SuspendLayout()
        '
        'grdList
        '
        grdList.AllowDrop = True
        grdList.AllowFindPanel = False
        grdList.AllowMultiSelect = False
        grdList.Anchor = CType((((AnchorStyles.Top Or AnchorStyles.Bottom) _
                    Or AnchorStyles.Left) _
                    Or AnchorStyles.Right), AnchorStyles)
        grdList.BackColor = System.Drawing.Color.Transparent
        grdList.BulkUpdatesCommand.IsEnabled = False
        grdList.BulkUpdatesCommand.IsVisible = False
        grdList.DataViewPickerWidth = 135
        grdList.DisplayDataSourceOptionsCommand.IsEnabled = False
        grdList.DisplayDataSourceOptionsCommand.IsVisible = False
        grdList.ExportToExcelCommand.IsEnabled = False
        grdList.ExportToExcelCommand.IsVisible = False
        grdList.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        grdList.Location = New System.Drawing.Point(3, 3)
        grdList.Name = "grdList"
        grdList.NewRecordCommand.DataEntryFormName = "FENSALIXListDetails"
        grdList.ShowButtonsPanel = False
        grdList.Size = New System.Drawing.Size(214, 322)
        grdList.SizeColumnstoFitGrid = True
        grdList.TabIndex = 3
        grdList.ViewDetailsCommand.DataEntryFormName = "FENSALIXListDetails"
        '
        'btnOtherCmd
        '
        btnOtherCmd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        btnOtherCmd.ButtonStyle = Janus.Windows.EditControls.ButtonStyle.DropDownList
        btnOtherCmd.Location = New System.Drawing.Point(3, 293)
        btnOtherCmd.Margin = New System.Windows.Forms.Padding(0, 0, 0, 3)
        btnOtherCmd.MaximumSize = New System.Drawing.Size(40, 32)
        btnOtherCmd.MinimumSize = New System.Drawing.Size(40, 32)
        btnOtherCmd.Name = "btnOtherCmd"
        btnOtherCmd.Size = New System.Drawing.Size(40, 32)
        btnOtherCmd.StandardButtonSize = StandardButtonSize.RegularNarrow
        btnOtherCmd.TabIndex = 6
        btnOtherCmd.ToolTipText = "Use Drop down command list to execute commands"
        '
        'FlowLayoutPanel1
        '
        FlowLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        FlowLayoutPanel1.Location = New System.Drawing.Point(2, 331)
        FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        FlowLayoutPanel1.Size = New System.Drawing.Size(217, 69)
        FlowLayoutPanel1.TabIndex = 7
        '
        'FENSALIXListContextPanel
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.btnOtherCmd)
        Me.Controls.Add(Me.grdList)
        Me.Name = "FENSALIXListContextPanel"
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents grdList As FENSALIXWinDataGrid
    Public WithEvents btnOtherCmd As FENSALIXMultiCommandButton
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel

End Class
