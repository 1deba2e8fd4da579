<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXAuditListOld
    Inherits CCCbaseForm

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
        Me.grdAuditList = New FENSALIXWinDataGrid
        Me.datFrom = New FENSALIXCalendarCombo
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.datTo = New FENSALIXCalendarCombo
        Me.cboDataSource = New FENSALIXMultiColumnComboSearchable
        Me.Label3 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'grdAuditList
        '
        Me.grdAuditList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdAuditList.BackColor = System.Drawing.Color.Transparent
        Me.grdAuditList.BulkUpdatesCommand.IsEnabled = False
        Me.grdAuditList.BulkUpdatesCommand.IsVisible = False
        Me.grdAuditList.DeleteCommand.IsEnabled = False
        Me.grdAuditList.DeleteCommand.IsVisible = False
        Me.grdAuditList.DisplayDataSourceOptionsCommand.IsEnabled = False
        Me.grdAuditList.DisplayDataSourceOptionsCommand.IsVisible = False
        Me.grdAuditList.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdAuditList.Location = New System.Drawing.Point(6, 37)
        Me.grdAuditList.Name = "grdAuditList"
        Me.grdAuditList.NewRecordCommand.IsEnabled = False
        Me.grdAuditList.NewRecordCommand.IsVisible = False
        Me.grdAuditList.Size = New System.Drawing.Size(664, 470)
        Me.grdAuditList.SizeColumnstoFitGrid = True
        Me.grdAuditList.TabIndex = 0
        Me.grdAuditList.ViewDetailsCommand.DataEntryFormName = "FENSALIXAuditListDetails"
        '
        'datFrom
        '
        Me.datFrom.Location = New System.Drawing.Point(44, 8)
        Me.datFrom.Name = "datFrom"
        Me.datFrom.Size = New System.Drawing.Size(95, 21)
        Me.datFrom.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "From:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(152, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(23, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "To:"
        '
        'datTo
        '
        Me.datTo.Location = New System.Drawing.Point(181, 8)
        Me.datTo.Name = "datTo"
        Me.datTo.Size = New System.Drawing.Size(95, 21)
        Me.datTo.TabIndex = 3
        '
        'cboDataSource
        '
        Me.cboDataSource.AcceptsReturn = True
        Me.cboDataSource.AcceptsTab = True
        Me.cboDataSource.ButtonStyle = Janus.Windows.GridEX.EditControls.EditButtonStyle.ComboBox
        Me.cboDataSource.Location = New System.Drawing.Point(377, 9)
        Me.cboDataSource.Name = "cboDataSource"
        Me.cboDataSource.Size = New System.Drawing.Size(212, 21)
        Me.cboDataSource.TabIndex = 9
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(301, 13)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Data Source:"
        '
        'FENSALIXAuditList
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(676, 513)
        Me.Controls.Add(Me.cboDataSource)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.datTo)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.datFrom)
        Me.Controls.Add(Me.grdAuditList)
        Me.Name = "FENSALIXAuditList"
        Me.Text = "Audit Records Explorer"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents datFrom As FENSALIXCalendarCombo
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents datTo As FENSALIXCalendarCombo
    Public WithEvents grdAuditList As FENSALIXWinDataGrid
    Friend WithEvents cboDataSource As FENSALIXMultiColumnComboSearchable
    Friend WithEvents Label3 As System.Windows.Forms.Label
End Class
