Imports Janus.Windows.GridEX

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXContextStringPickerDialog
  Inherits CCCbaseDialogFormWithButtons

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
    Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FENSALIXContextStringPickerDialog))
    Me.optOnlySelectedContexts = New FENSALIXRadioButton()
    Me.optAllContexts = New FENSALIXRadioButton()
    Me.FensalixGroupBox1 = New FENSALIXGroupBox()
    Me.grdContexts = New Janus.Windows.GridEX.GridEX()
    CType(Me.FensalixGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.FensalixGroupBox1.SuspendLayout()
    CType(Me.grdContexts, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'optOnlySelectedContexts
    '
    Me.optOnlySelectedContexts.AutoSize = True
    Me.optOnlySelectedContexts.Location = New System.Drawing.Point(9, 41)
    Me.optOnlySelectedContexts.Name = "optOnlySelectedContexts"
    Me.optOnlySelectedContexts.Size = New System.Drawing.Size(122, 18)
    Me.optOnlySelectedContexts.TabIndex = 1002
    Me.optOnlySelectedContexts.Text = "Only these contexts:"
    '
    'optAllContexts
    '
    Me.optAllContexts.AutoSize = True
    Me.optAllContexts.Checked = True
    Me.optAllContexts.Location = New System.Drawing.Point(9, 17)
    Me.optAllContexts.Name = "optAllContexts"
    Me.optAllContexts.Size = New System.Drawing.Size(79, 18)
    Me.optAllContexts.TabIndex = 1001
    Me.optAllContexts.TabStop = True
    Me.optAllContexts.Text = "All Contexts"
    '
    'FensalixGroupBox1
    '
    Me.FensalixGroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
    Me.FensalixGroupBox1.BindableValue = Nothing
    Me.FensalixGroupBox1.Controls.Add(Me.grdContexts)
    Me.FensalixGroupBox1.Controls.Add(Me.optAllContexts)
    Me.FensalixGroupBox1.Controls.Add(Me.optOnlySelectedContexts)
    Me.FensalixGroupBox1.Location = New System.Drawing.Point(6, 6)
    Me.FensalixGroupBox1.Name = "FensalixGroupBox1"
    Me.FensalixGroupBox1.Size = New System.Drawing.Size(407, 371)
    Me.FensalixGroupBox1.TabIndex = 1003
    Me.FensalixGroupBox1.Text = "Context:"
    '
    'grdContexts
    '
    Me.grdContexts.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
    Me.grdContexts.ColumnAutoResize = True
    GridEXLayout1.LayoutString = resources.GetString("grdContexts_DesignTimeLayout.LayoutString")
    Me.grdContexts.DesignTimeLayout = GridEXLayout1
    Me.grdContexts.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.grdContexts.GroupByBoxVisible = False
    Me.grdContexts.Location = New System.Drawing.Point(6, 65)
    Me.grdContexts.Name = "grdContexts"
    Me.grdContexts.Size = New System.Drawing.Size(395, 271)
    Me.grdContexts.TabIndex = 1003
    '
    'FENSALIXContextStringPickerDialog
    '
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
    Me.ClientSize = New System.Drawing.Size(419, 421)
    Me.ContextType = EvlaVan.TorbeRel.BrivaBex.ContextType.IgnoreMeImNotHere
    Me.Controls.Add(Me.FensalixGroupBox1)
    Me.Name = "FENSALIXContextStringPickerDialog"
    Me.Text = "Pick Contexts"
    Me.Controls.SetChildIndex(Me.FensalixGroupBox1, 0)
    CType(Me.FensalixGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.FensalixGroupBox1.ResumeLayout(False)
    CType(Me.grdContexts, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents optOnlySelectedContexts As FENSALIXRadioButton
  Friend WithEvents optAllContexts As FENSALIXRadioButton
  Friend WithEvents FensalixGroupBox1 As FENSALIXGroupBox
  Friend WithEvents grdContexts As Janus.Windows.GridEX.GridEX

End Class
