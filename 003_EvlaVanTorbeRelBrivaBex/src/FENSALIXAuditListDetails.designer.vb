Option Strict On
Option Explicit On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXAuditListDetails
    Inherits EvlaVan.TorbeRel.BrivaBex.CCCbaseDetailsForm(Of EvlaVan.TorbeRel.VallaDor.FENSALIX_AuditTrailRow, EvlaVan.TorbeRel.VallaDor.FENSALIXDataSet)

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.FENSALIX_AuditTrailDataTableBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.ModifiedByFENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.ModifiedOnFENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.TableNameFENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.WhereClauseFENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.ChangeInfoFENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.RowDescriptionFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.imgError = New System.Windows.Forms.PictureBox()
        Me.ContextFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.ChangeTypeFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.FensalixField1 = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.btnAPIAudit = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        CType(Me.FENSALIX_AuditTrailDataTableBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgError, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DetailsToolbar
        '
        Me.DetailsToolbar.Location = New System.Drawing.Point(3, 295)
        Me.DetailsToolbar.Size = New System.Drawing.Size(607, 38)
        '
        'FENSALIX_AuditTrailDataTableBindingSource
        '
        Me.FENSALIX_AuditTrailDataTableBindingSource.DataSource = GetType(EvlaVan.TorbeRel.VallaDor.FENSALIX_AuditTrailDataTable)
        '
        'ModifiedByFENSALIXField
        '
        Me.ModifiedByFENSALIXField.AutoWidth = False
        Me.ModifiedByFENSALIXField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_AuditTrailDataTableBindingSource, "ModifiedBy", True))
        Me.ModifiedByFENSALIXField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ModifiedByFENSALIXField.LabelWidth = 100
        Me.ModifiedByFENSALIXField.Location = New System.Drawing.Point(6, 6)
        Me.ModifiedByFENSALIXField.Name = "ModifiedByFENSALIXField"
        Me.ModifiedByFENSALIXField.Size = New System.Drawing.Size(252, 21)
        Me.ModifiedByFENSALIXField.TabIndex = 0
        '
        'ModifiedOnFENSALIXField
        '
        Me.ModifiedOnFENSALIXField.AutoWidth = False
        Me.ModifiedOnFENSALIXField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_AuditTrailDataTableBindingSource, "ModifiedOn", True))
        Me.ModifiedOnFENSALIXField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ModifiedOnFENSALIXField.LabelWidth = 100
        Me.ModifiedOnFENSALIXField.Location = New System.Drawing.Point(264, 6)
        Me.ModifiedOnFENSALIXField.Name = "ModifiedOnFENSALIXField"
        Me.ModifiedOnFENSALIXField.Size = New System.Drawing.Size(270, 21)
        Me.ModifiedOnFENSALIXField.TabIndex = 1
        '
        'TableNameFENSALIXField
        '
        Me.TableNameFENSALIXField.AutoWidth = False
        Me.TableNameFENSALIXField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_AuditTrailDataTableBindingSource, "TableName", True))
        Me.TableNameFENSALIXField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TableNameFENSALIXField.LabelWidth = 100
        Me.TableNameFENSALIXField.Location = New System.Drawing.Point(6, 60)
        Me.TableNameFENSALIXField.Name = "TableNameFENSALIXField"
        Me.TableNameFENSALIXField.Size = New System.Drawing.Size(252, 21)
        Me.TableNameFENSALIXField.TabIndex = 2
        '
        'WhereClauseFENSALIXField
        '
        Me.WhereClauseFENSALIXField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WhereClauseFENSALIXField.AutoWidth = False
        Me.WhereClauseFENSALIXField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_AuditTrailDataTableBindingSource, "WhereClause", True))
        Me.WhereClauseFENSALIXField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WhereClauseFENSALIXField.LabelWidth = 100
        Me.WhereClauseFENSALIXField.Location = New System.Drawing.Point(264, 60)
        Me.WhereClauseFENSALIXField.Name = "WhereClauseFENSALIXField"
        Me.WhereClauseFENSALIXField.Size = New System.Drawing.Size(343, 21)
        Me.WhereClauseFENSALIXField.TabIndex = 3
        '
        'ChangeInfoFENSALIXField
        '
        Me.ChangeInfoFENSALIXField.AllowMultiLine = True
        Me.ChangeInfoFENSALIXField.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChangeInfoFENSALIXField.AutoHeight = False
        Me.ChangeInfoFENSALIXField.AutoWidth = False
        Me.ChangeInfoFENSALIXField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_AuditTrailDataTableBindingSource, "ChangeInfo", True))
        Me.ChangeInfoFENSALIXField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChangeInfoFENSALIXField.LabelWidth = 100
        Me.ChangeInfoFENSALIXField.Location = New System.Drawing.Point(6, 141)
        Me.ChangeInfoFENSALIXField.Name = "ChangeInfoFENSALIXField"
        Me.ChangeInfoFENSALIXField.Size = New System.Drawing.Size(601, 148)
        Me.ChangeInfoFENSALIXField.TabIndex = 5
        '
        'RowDescriptionFensalixField
        '
        Me.RowDescriptionFensalixField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RowDescriptionFensalixField.AutoWidth = False
        Me.RowDescriptionFensalixField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_AuditTrailDataTableBindingSource, "RowDescription", True))
        Me.RowDescriptionFensalixField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RowDescriptionFensalixField.LabelWidth = 100
        Me.RowDescriptionFensalixField.Location = New System.Drawing.Point(6, 87)
        Me.RowDescriptionFensalixField.Name = "RowDescriptionFensalixField"
        Me.RowDescriptionFensalixField.Size = New System.Drawing.Size(601, 21)
        Me.RowDescriptionFensalixField.TabIndex = 4
        '
        'imgError
        '
        Me.imgError.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgError.Location = New System.Drawing.Point(538, 8)
        Me.imgError.Name = "imgError"
        Me.imgError.Size = New System.Drawing.Size(18, 17)
        Me.imgError.TabIndex = 1001
        Me.imgError.TabStop = False
        '
        'ContextFensalixField
        '
        Me.ContextFensalixField.AutoWidth = False
        Me.ContextFensalixField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_AuditTrailDataTableBindingSource, "Context", True))
        Me.ContextFensalixField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ContextFensalixField.LabelWidth = 100
        Me.ContextFensalixField.Location = New System.Drawing.Point(6, 33)
        Me.ContextFensalixField.Name = "ContextFensalixField"
        Me.ContextFensalixField.Size = New System.Drawing.Size(252, 21)
        Me.ContextFensalixField.TabIndex = 1002
        '
        'ChangeTypeFensalixField
        '
        Me.ChangeTypeFensalixField.AutoWidth = False
        Me.ChangeTypeFensalixField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_AuditTrailDataTableBindingSource, "ChangeTypeDescription", True))
        Me.ChangeTypeFensalixField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChangeTypeFensalixField.LabelWidth = 100
        Me.ChangeTypeFensalixField.Location = New System.Drawing.Point(6, 114)
        Me.ChangeTypeFensalixField.Name = "ChangeTypeFensalixField"
        Me.ChangeTypeFensalixField.Size = New System.Drawing.Size(252, 21)
        Me.ChangeTypeFensalixField.TabIndex = 1003
        '
        'FensalixField1
        '
        Me.FensalixField1.AutoWidth = False
        Me.FensalixField1.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_AuditTrailDataTableBindingSource, "ProductName", True))
        Me.FensalixField1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FensalixField1.LabelWidth = 100
        Me.FensalixField1.Location = New System.Drawing.Point(264, 33)
        Me.FensalixField1.Name = "FensalixField1"
        Me.FensalixField1.Size = New System.Drawing.Size(270, 21)
        Me.FensalixField1.TabIndex = 1004
        '
        'btnAPIAudit
        '
        Me.btnAPIAudit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAPIAudit.Location = New System.Drawing.Point(6, 297)
        Me.btnAPIAudit.Name = "btnAPIAudit"
        Me.btnAPIAudit.Size = New System.Drawing.Size(96, 32)
        Me.btnAPIAudit.TabIndex = 1005
        Me.btnAPIAudit.Text = "API Audit"
        Me.btnAPIAudit.ToolTipText = "Open API Audit Details Form (Only applies when data is updated using an API call)"
        '
        'FENSALIXAuditListDetails
        '
        Me.AddAnotherCommand.IsEnabled = False
        Me.AddAnotherCommand.IsVisible = False
        Me.ApplyCommand.IsEnabled = False
        Me.ApplyCommand.IsVisible = False
        Me.AuditDetailsCommand.IsEnabled = False
        Me.AuditDetailsCommand.IsVisible = False
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(613, 336)
        Me.Controls.Add(Me.btnAPIAudit)
        Me.Controls.Add(Me.FensalixField1)
        Me.Controls.Add(Me.ChangeTypeFensalixField)
        Me.Controls.Add(Me.ContextFensalixField)
        Me.Controls.Add(Me.imgError)
        Me.Controls.Add(Me.RowDescriptionFensalixField)
        Me.Controls.Add(Me.ChangeInfoFENSALIXField)
        Me.Controls.Add(Me.WhereClauseFENSALIXField)
        Me.Controls.Add(Me.TableNameFENSALIXField)
        Me.Controls.Add(Me.ModifiedOnFENSALIXField)
        Me.Controls.Add(Me.ModifiedByFENSALIXField)
        Me.DisplayFullAuditDetails = EvlaVan.TorbeRel.VallaDor.FullAuditDetails.No
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.MaximiseWhenOpening = False
        Me.MinimumSize = New System.Drawing.Size(540, 225)
        Me.Name = "FENSALIXAuditListDetails"
        Me.OKCommand.IsEnabled = False
        Me.OKCommand.IsVisible = False
        Me.ShowDetailsToolbar = True
        Me.Text = "Audit Record"
        Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
        Me.Controls.SetChildIndex(Me.ModifiedByFENSALIXField, 0)
        Me.Controls.SetChildIndex(Me.ModifiedOnFENSALIXField, 0)
        Me.Controls.SetChildIndex(Me.TableNameFENSALIXField, 0)
        Me.Controls.SetChildIndex(Me.WhereClauseFENSALIXField, 0)
        Me.Controls.SetChildIndex(Me.ChangeInfoFENSALIXField, 0)
        Me.Controls.SetChildIndex(Me.RowDescriptionFensalixField, 0)
        Me.Controls.SetChildIndex(Me.imgError, 0)
        Me.Controls.SetChildIndex(Me.ContextFensalixField, 0)
        Me.Controls.SetChildIndex(Me.ChangeTypeFensalixField, 0)
        Me.Controls.SetChildIndex(Me.FensalixField1, 0)
        Me.Controls.SetChildIndex(Me.btnAPIAudit, 0)
        CType(Me.FENSALIX_AuditTrailDataTableBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgError, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FENSALIX_AuditTrailDataTableBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents ModifiedByFENSALIXField As FENSALIXField
    Friend WithEvents ModifiedOnFENSALIXField As FENSALIXField
    Friend WithEvents TableNameFENSALIXField As FENSALIXField
    Friend WithEvents WhereClauseFENSALIXField As FENSALIXField
    Friend WithEvents ChangeInfoFENSALIXField As FENSALIXField
    Friend WithEvents RowDescriptionFensalixField As FENSALIXField
    Public WithEvents imgError As System.Windows.Forms.PictureBox
    Friend WithEvents ContextFensalixField As FENSALIXField
    Friend WithEvents ChangeTypeFensalixField As FENSALIXField
    Friend WithEvents FensalixField1 As FENSALIXField
    Friend WithEvents btnAPIAudit As FENSALIXButton
End Class
