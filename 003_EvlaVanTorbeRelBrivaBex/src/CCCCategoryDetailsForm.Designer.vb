Imports EvlaVan.TorbeRel.VallaDor

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CCCCategoryDetailsForm
    Inherits CCCbaseDetailsForm(Of CCC_CategoryRow, CCCDataSet)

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
        Me.components = New System.ComponentModel.Container()
        Me.fldCategory = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.CCC_CategoryDataTableBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        CType(Me.CCC_CategoryDataTableBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DetailsToolbar
        '
        Me.DetailsToolbar.Location = New System.Drawing.Point(3, 127)
        Me.DetailsToolbar.Size = New System.Drawing.Size(338, 38)
        '
        'fldCategory
        '
        Me.fldCategory.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldCategory.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.CCC_CategoryDataTableBindingSource, "Category", True))
        Me.fldCategory.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldCategory.Location = New System.Drawing.Point(7, 7)
        Me.fldCategory.Name = "fldCategory"
        Me.fldCategory.Size = New System.Drawing.Size(331, 21)
        Me.fldCategory.TabIndex = 1001
        '
        'CCC_CategoryDataTableBindingSource
        '
        Me.CCC_CategoryDataTableBindingSource.DataSource = GetType(EvlaVan.TorbeRel.VallaDor.FENSALIX_CategoryDataTable)
        '
        'ApplyCommand
        '
        Me.ApplyCommand.IsEnabled = False
        Me.ApplyCommand.IsVisible = False
        '
        'CCCCategoryDetailsForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(344, 168)
        Me.Controls.Add(Me.fldCategory)
        Me.Name = "CCCCategoryDetailsForm"
        Me.ShowDetailsToolbar = True
        Me.Text = "CCCCategoryDetailsForm"
        Me.Controls.SetChildIndex(Me.fldCategory, 0)
        Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
        CType(Me.CCC_CategoryDataTableBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents fldCategory As CCCField
    Friend WithEvents CCC_CategoryDataTableBindingSource As System.Windows.Forms.BindingSource
End Class
