<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXGridFindPanel
    Inherits CCCbaseSystemUserControl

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
        Dim cboFindColumn_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FENSALIXGridFindPanel))
        Dim cboMatchKind_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.TableLayoutPanelFind = New System.Windows.Forms.TableLayoutPanel()
        Me.txtFindText = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.cboFindColumn = New Janus.Windows.GridEX.EditControls.MultiColumnCombo()
        Me.cboMatchKind = New Janus.Windows.GridEX.EditControls.MultiColumnCombo()
        Me.TableLayoutPanelFind.SuspendLayout()
        CType(Me.cboFindColumn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboMatchKind, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanelFind
        '
        Me.TableLayoutPanelFind.ColumnCount = 6
        Me.TableLayoutPanelFind.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelFind.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanelFind.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 78.0!))
        Me.TableLayoutPanelFind.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanelFind.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelFind.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelFind.Controls.Add(Me.txtFindText, 3, 0)
        Me.TableLayoutPanelFind.Controls.Add(Me.cboFindColumn, 1, 0)
        Me.TableLayoutPanelFind.Controls.Add(Me.cboMatchKind, 2, 0)
        Me.TableLayoutPanelFind.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanelFind.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanelFind.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanelFind.Name = "TableLayoutPanelFind"
        Me.TableLayoutPanelFind.RowCount = 1
        Me.TableLayoutPanelFind.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanelFind.Size = New System.Drawing.Size(663, 24)
        Me.TableLayoutPanelFind.TabIndex = 6
        '
        'txtFindText
        '
        Me.txtFindText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFindText.Location = New System.Drawing.Point(371, 1)
        Me.txtFindText.Margin = New System.Windows.Forms.Padding(1)
        Me.txtFindText.Name = "txtFindText"
        Me.txtFindText.Size = New System.Drawing.Size(290, 20)
        Me.txtFindText.TabIndex = 2
        Me.txtFindText.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'cboFindColumn
        '
        Me.cboFindColumn.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        cboFindColumn_DesignTimeLayout.LayoutString = resources.GetString("cboFindColumn_DesignTimeLayout.LayoutString")
        Me.cboFindColumn.DesignTimeLayout = cboFindColumn_DesignTimeLayout
        Me.cboFindColumn.DisplayMember = "ColumnCaption"
        Me.cboFindColumn.Location = New System.Drawing.Point(1, 1)
        Me.cboFindColumn.Margin = New System.Windows.Forms.Padding(1)
        Me.cboFindColumn.Name = "cboFindColumn"
        Me.cboFindColumn.SelectedIndex = -1
        Me.cboFindColumn.SelectedItem = Nothing
        Me.cboFindColumn.SettingsKey = "cboFindColumn"
        Me.cboFindColumn.Size = New System.Drawing.Size(290, 20)
        Me.cboFindColumn.TabIndex = 0
        Me.cboFindColumn.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.cboFindColumn.ValueMember = "ColumnName"
        '
        'cboMatchKind
        '
        Me.cboMatchKind.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboMatchKind.ComboStyle = Janus.Windows.GridEX.ComboStyle.DropDownList
        cboMatchKind_DesignTimeLayout.LayoutString = resources.GetString("cboMatchKind_DesignTimeLayout.LayoutString")
        Me.cboMatchKind.DesignTimeLayout = cboMatchKind_DesignTimeLayout
        Me.cboMatchKind.Location = New System.Drawing.Point(293, 1)
        Me.cboMatchKind.Margin = New System.Windows.Forms.Padding(1)
        Me.cboMatchKind.Name = "cboMatchKind"
        Me.cboMatchKind.SelectedIndex = -1
        Me.cboMatchKind.SelectedItem = Nothing
        Me.cboMatchKind.Size = New System.Drawing.Size(76, 20)
        Me.cboMatchKind.TabIndex = 1
        '
        'FENSALIXGridFindPanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.TableLayoutPanelFind)
        Me.Name = "FENSALIXGridFindPanel"
        Me.Size = New System.Drawing.Size(663, 24)
        Me.TableLayoutPanelFind.ResumeLayout(False)
        Me.TableLayoutPanelFind.PerformLayout()
        CType(Me.cboFindColumn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboMatchKind, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TableLayoutPanelFind As TableLayoutPanel
    Friend WithEvents txtFindText As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents cboFindColumn As Janus.Windows.GridEX.EditControls.MultiColumnCombo
    Friend WithEvents cboMatchKind As Janus.Windows.GridEX.EditControls.MultiColumnCombo
End Class
