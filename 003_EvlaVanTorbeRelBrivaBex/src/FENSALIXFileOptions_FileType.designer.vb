<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXFileOptions_FileType
    Inherits System.Windows.Forms.UserControl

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
        Me.btnRegEx = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.grpOptions = New Janus.Windows.EditControls.UIGroupBox()
        Me.chkIncludesRowHeader = New Janus.Windows.EditControls.UICheckBox()
        Me.chkUseColumns = New Janus.Windows.EditControls.UICheckBox()
        Me.grpDelimiter = New Janus.Windows.EditControls.UIGroupBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblTextQualifier = New System.Windows.Forms.Label()
        Me.cboRowDelimiter = New Janus.Windows.EditControls.UIComboBox()
        Me.cboTextQualifier = New Janus.Windows.EditControls.UIComboBox()
        Me.cboFieldDelimiter = New Janus.Windows.EditControls.UIComboBox()
        Me.txtRowDelimiter = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.lblFieldDelimiter = New System.Windows.Forms.Label()
        Me.txtFieldDelimiter = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.lblRowDelimiter = New System.Windows.Forms.Label()
        Me.txtFirstLineFormat = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.lblFirstLineFormat = New System.Windows.Forms.Label()
        Me.txtFileNameFormat = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.lblFileNameFormat = New System.Windows.Forms.Label()
        Me.txtFilename = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.lblFilename = New System.Windows.Forms.Label()
        Me.btnSelectFile = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        CType(Me.grpOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpOptions.SuspendLayout()
        CType(Me.grpDelimiter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDelimiter.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnRegEx
        '
        Me.btnRegEx.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRegEx.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnRegEx.Location = New System.Drawing.Point(651, 130)
        Me.btnRegEx.Name = "btnRegEx"
        Me.btnRegEx.Size = New System.Drawing.Size(26, 26)
        Me.btnRegEx.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.DetailsButon
        Me.btnRegEx.TabIndex = 8
        Me.btnRegEx.Text = "..."
        Me.btnRegEx.ToolTipText = "Maintain Regular Expression"
        '
        'grpOptions
        '
        Me.grpOptions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpOptions.Controls.Add(Me.chkIncludesRowHeader)
        Me.grpOptions.Controls.Add(Me.chkUseColumns)
        Me.grpOptions.Location = New System.Drawing.Point(0, 155)
        Me.grpOptions.Name = "grpOptions"
        Me.grpOptions.Size = New System.Drawing.Size(678, 48)
        Me.grpOptions.TabIndex = 9
        Me.grpOptions.Text = "File Options"
        '
        'chkIncludesRowHeader
        '
        Me.chkIncludesRowHeader.Location = New System.Drawing.Point(11, 17)
        Me.chkIncludesRowHeader.Name = "chkIncludesRowHeader"
        Me.chkIncludesRowHeader.Size = New System.Drawing.Size(149, 23)
        Me.chkIncludesRowHeader.TabIndex = 0
        Me.chkIncludesRowHeader.Text = "File Includes Row Header"
        '
        'chkUseColumns
        '
        Me.chkUseColumns.Location = New System.Drawing.Point(166, 19)
        Me.chkUseColumns.Name = "chkUseColumns"
        Me.chkUseColumns.Size = New System.Drawing.Size(262, 23)
        Me.chkUseColumns.TabIndex = 1
        Me.chkUseColumns.Text = "Use Row Header to find Columns when importing"
        Me.chkUseColumns.Visible = False
        '
        'grpDelimiter
        '
        Me.grpDelimiter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpDelimiter.Controls.Add(Me.TableLayoutPanel1)
        Me.grpDelimiter.Location = New System.Drawing.Point(0, 0)
        Me.grpDelimiter.Margin = New System.Windows.Forms.Padding(10, 3, 10, 3)
        Me.grpDelimiter.Name = "grpDelimiter"
        Me.grpDelimiter.Size = New System.Drawing.Size(678, 75)
        Me.grpDelimiter.TabIndex = 0
        Me.grpDelimiter.Text = "Delimiters/Qualifiers"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel1.ColumnCount = 6
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.lblTextQualifier, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.cboRowDelimiter, 4, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cboTextQualifier, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.cboFieldDelimiter, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtRowDelimiter, 5, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblFieldDelimiter, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtFieldDelimiter, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblRowDelimiter, 3, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(11, 12)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(656, 57)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'lblTextQualifier
        '
        Me.lblTextQualifier.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblTextQualifier.AutoSize = True
        Me.lblTextQualifier.Location = New System.Drawing.Point(0, 35)
        Me.lblTextQualifier.Margin = New System.Windows.Forms.Padding(0)
        Me.lblTextQualifier.Name = "lblTextQualifier"
        Me.lblTextQualifier.Size = New System.Drawing.Size(72, 13)
        Me.lblTextQualifier.TabIndex = 6
        Me.lblTextQualifier.Text = "Text Qualifier:"
        '
        'cboRowDelimiter
        '
        Me.cboRowDelimiter.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboRowDelimiter.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboRowDelimiter.Location = New System.Drawing.Point(427, 3)
        Me.cboRowDelimiter.Name = "cboRowDelimiter"
        Me.cboRowDelimiter.Size = New System.Drawing.Size(140, 20)
        Me.cboRowDelimiter.TabIndex = 4
        '
        'cboTextQualifier
        '
        Me.cboTextQualifier.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboTextQualifier.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboTextQualifier.Location = New System.Drawing.Point(118, 31)
        Me.cboTextQualifier.Name = "cboTextQualifier"
        Me.cboTextQualifier.Size = New System.Drawing.Size(140, 20)
        Me.cboTextQualifier.TabIndex = 7
        '
        'cboFieldDelimiter
        '
        Me.cboFieldDelimiter.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboFieldDelimiter.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboFieldDelimiter.Location = New System.Drawing.Point(118, 3)
        Me.cboFieldDelimiter.Name = "cboFieldDelimiter"
        Me.cboFieldDelimiter.Size = New System.Drawing.Size(140, 20)
        Me.cboFieldDelimiter.TabIndex = 1
        '
        'txtRowDelimiter
        '
        Me.txtRowDelimiter.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.txtRowDelimiter.Enabled = False
        Me.txtRowDelimiter.Location = New System.Drawing.Point(574, 3)
        Me.txtRowDelimiter.MaxLength = 5
        Me.txtRowDelimiter.Name = "txtRowDelimiter"
        Me.txtRowDelimiter.Size = New System.Drawing.Size(79, 20)
        Me.txtRowDelimiter.TabIndex = 5
        '
        'lblFieldDelimiter
        '
        Me.lblFieldDelimiter.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblFieldDelimiter.AutoSize = True
        Me.lblFieldDelimiter.Location = New System.Drawing.Point(0, 6)
        Me.lblFieldDelimiter.Margin = New System.Windows.Forms.Padding(0)
        Me.lblFieldDelimiter.Name = "lblFieldDelimiter"
        Me.lblFieldDelimiter.Size = New System.Drawing.Size(115, 13)
        Me.lblFieldDelimiter.TabIndex = 0
        Me.lblFieldDelimiter.Text = "Field/Column Delimiter:"
        '
        'txtFieldDelimiter
        '
        Me.txtFieldDelimiter.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtFieldDelimiter.Enabled = False
        Me.txtFieldDelimiter.Location = New System.Drawing.Point(264, 3)
        Me.txtFieldDelimiter.MaxLength = 5
        Me.txtFieldDelimiter.Name = "txtFieldDelimiter"
        Me.txtFieldDelimiter.Size = New System.Drawing.Size(79, 20)
        Me.txtFieldDelimiter.TabIndex = 2
        '
        'lblRowDelimiter
        '
        Me.lblRowDelimiter.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblRowDelimiter.AutoSize = True
        Me.lblRowDelimiter.Location = New System.Drawing.Point(349, 6)
        Me.lblRowDelimiter.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblRowDelimiter.Name = "lblRowDelimiter"
        Me.lblRowDelimiter.Size = New System.Drawing.Size(75, 13)
        Me.lblRowDelimiter.TabIndex = 3
        Me.lblRowDelimiter.Text = "Row Delimiter:"
        '
        'txtFirstLineFormat
        '
        Me.txtFirstLineFormat.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFirstLineFormat.Location = New System.Drawing.Point(154, 133)
        Me.txtFirstLineFormat.MaxLength = 500
        Me.txtFirstLineFormat.Name = "txtFirstLineFormat"
        Me.txtFirstLineFormat.Size = New System.Drawing.Size(493, 20)
        Me.txtFirstLineFormat.TabIndex = 7
        '
        'lblFirstLineFormat
        '
        Me.lblFirstLineFormat.AutoSize = True
        Me.lblFirstLineFormat.Location = New System.Drawing.Point(3, 136)
        Me.lblFirstLineFormat.Name = "lblFirstLineFormat"
        Me.lblFirstLineFormat.Size = New System.Drawing.Size(141, 13)
        Me.lblFirstLineFormat.TabIndex = 6
        Me.lblFirstLineFormat.Text = "First Line Format Expression:"
        '
        'txtFileNameFormat
        '
        Me.txtFileNameFormat.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFileNameFormat.Location = New System.Drawing.Point(154, 106)
        Me.txtFileNameFormat.MaxLength = 500
        Me.txtFileNameFormat.Name = "txtFileNameFormat"
        Me.txtFileNameFormat.Size = New System.Drawing.Size(523, 20)
        Me.txtFileNameFormat.TabIndex = 5
        '
        'lblFileNameFormat
        '
        Me.lblFileNameFormat.AutoSize = True
        Me.lblFileNameFormat.Location = New System.Drawing.Point(2, 109)
        Me.lblFileNameFormat.Name = "lblFileNameFormat"
        Me.lblFileNameFormat.Size = New System.Drawing.Size(92, 13)
        Me.lblFileNameFormat.TabIndex = 4
        Me.lblFileNameFormat.Text = "File Name Format:"
        '
        'txtFilename
        '
        Me.txtFilename.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFilename.Location = New System.Drawing.Point(154, 79)
        Me.txtFilename.MaxLength = 255
        Me.txtFilename.Name = "txtFilename"
        Me.txtFilename.Size = New System.Drawing.Size(493, 20)
        Me.txtFilename.TabIndex = 2
        '
        'lblFilename
        '
        Me.lblFilename.AutoSize = True
        Me.lblFilename.Location = New System.Drawing.Point(2, 82)
        Me.lblFilename.Name = "lblFilename"
        Me.lblFilename.Size = New System.Drawing.Size(57, 13)
        Me.lblFilename.TabIndex = 1
        Me.lblFilename.Text = "File Name:"
        '
        'btnSelectFile
        '
        Me.btnSelectFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSelectFile.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnSelectFile.Location = New System.Drawing.Point(651, 76)
        Me.btnSelectFile.Name = "btnSelectFile"
        Me.btnSelectFile.Size = New System.Drawing.Size(26, 26)
        Me.btnSelectFile.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.DetailsButon
        Me.btnSelectFile.TabIndex = 3
        Me.btnSelectFile.Text = "..."
        Me.btnSelectFile.ToolTipText = "Maintain Regular Expression"
        '
        'FENSALIXFileOptions_FileType
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.btnSelectFile)
        Me.Controls.Add(Me.txtFilename)
        Me.Controls.Add(Me.lblFilename)
        Me.Controls.Add(Me.btnRegEx)
        Me.Controls.Add(Me.grpOptions)
        Me.Controls.Add(Me.grpDelimiter)
        Me.Controls.Add(Me.txtFirstLineFormat)
        Me.Controls.Add(Me.lblFirstLineFormat)
        Me.Controls.Add(Me.txtFileNameFormat)
        Me.Controls.Add(Me.lblFileNameFormat)
        Me.Name = "FENSALIXFileOptions_FileType"
        Me.Size = New System.Drawing.Size(678, 208)
        CType(Me.grpOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpOptions.ResumeLayout(False)
        CType(Me.grpDelimiter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDelimiter.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnRegEx As FENSALIXButton
    Friend WithEvents grpOptions As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents chkIncludesRowHeader As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents chkUseColumns As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents grpDelimiter As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents lblTextQualifier As Label
    Friend WithEvents cboRowDelimiter As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents cboTextQualifier As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents cboFieldDelimiter As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents txtRowDelimiter As FENSALIXEditBox
    Friend WithEvents lblFieldDelimiter As Label
    Friend WithEvents txtFieldDelimiter As FENSALIXEditBox
    Friend WithEvents lblRowDelimiter As Label
    Friend WithEvents txtFirstLineFormat As FENSALIXEditBox
    Friend WithEvents lblFirstLineFormat As Label
    Friend WithEvents txtFileNameFormat As FENSALIXEditBox
    Friend WithEvents lblFileNameFormat As Label
    Friend WithEvents txtFilename As FENSALIXEditBox
    Friend WithEvents lblFilename As Label
    Friend WithEvents btnSelectFile As FENSALIXButton
End Class
