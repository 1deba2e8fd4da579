<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXCategoryListForm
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
        Me.grdCategories = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.btnOK = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.btnCancel = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.SuspendLayout()
        '
        'grdCategories
        '
        Me.grdCategories.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdCategories.BackColor = System.Drawing.Color.Transparent
        Me.grdCategories.BulkUpdatesCommand.IsEnabled = False
        Me.grdCategories.BulkUpdatesCommand.IsVisible = False
        Me.grdCategories.DisplayDataSourceOptionsCommand.IsEnabled = False
        Me.grdCategories.DisplayDataSourceOptionsCommand.IsVisible = False
        Me.grdCategories.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdCategories.IncludeCheckBoxes = True
        Me.grdCategories.Location = New System.Drawing.Point(7, 7)
        Me.grdCategories.Name = "grdCategories"
        Me.grdCategories.NewRecordCommand.DataEntryFormName = ""
        Me.grdCategories.Size = New System.Drawing.Size(437, 243)
        Me.grdCategories.SizeColumnstoFitGrid = True
        Me.grdCategories.TabIndex = 0
        Me.grdCategories.ViewDetailsCommand.DataEntryFormName = ""
        Me.grdCategories.ViewDetailsCommand.IsEnabled = False
        Me.grdCategories.ViewDetailsCommand.IsVisible = False
        Me.grdCategories.ViewSettingsCommand.AllowChangeColumns = False
        Me.grdCategories.ViewSettingsCommand.AllowConditionalFormatting = False
        Me.grdCategories.ViewSettingsCommand.AllowFiltering = False
        Me.grdCategories.ViewSettingsCommand.AllowSavingLoadingViews = False
        Me.grdCategories.ViewSettingsCommand.AllowSettingsRestoreDefault = False
        Me.grdCategories.ViewSettingsCommand.AllowSorting = False
        Me.grdCategories.ViewSettingsCommand.IsEnabled = False
        Me.grdCategories.ViewSettingsCommand.IsVisible = False
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(246, 256)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 32)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "&OK"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(348, 256)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 32)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "&Cancel"
        '
        'FENSALIXCategoryListForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(450, 294)
        Me.ContextType = EvlaVan.TorbeRel.BrivaBex.ContextType.IgnoreMeImNotHere
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.grdCategories)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FENSALIXCategoryListForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Categories"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grdCategories As FENSALIXWinDataGrid
    Private WithEvents btnOK As FENSALIXButton
    Private WithEvents btnCancel As FENSALIXButton
End Class
