Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Windows.Forms.Design
Imports System.Drawing.Design
Imports System.Windows.Forms
Imports EvlaVan.TorbeRel.VallaDor

<ToolboxItem(True)> _
Partial Class CCCCommandContextPanel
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
        Me.pnlCmdButtons = New System.Windows.Forms.Panel()
        Me.btnToTakeFocus = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'pnlCmdButtons
        '
        Me.pnlCmdButtons.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlCmdButtons.AutoScroll = True
        Me.pnlCmdButtons.Location = New System.Drawing.Point(0, 0)
        Me.pnlCmdButtons.Name = "pnlCmdButtons"
        Me.pnlCmdButtons.Size = New System.Drawing.Size(220, 397)
        Me.pnlCmdButtons.TabIndex = 1
        '
        'btnToTakeFocus
        '
        Me.btnToTakeFocus.Location = New System.Drawing.Point(1, 398)
        Me.btnToTakeFocus.Name = "btnToTakeFocus"
        Me.btnToTakeFocus.Size = New System.Drawing.Size(1, 1)
        Me.btnToTakeFocus.TabIndex = 2
        Me.btnToTakeFocus.Text = "Button to take focus when all other buttons removed"
        Me.btnToTakeFocus.UseVisualStyleBackColor = True
        '
        'CCCCommandContextPanel
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.btnToTakeFocus)
        Me.Controls.Add(Me.pnlCmdButtons)
        Me.Name = "CCCCommandContextPanel"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlCmdButtons As System.Windows.Forms.Panel
    Friend WithEvents btnToTakeFocus As System.Windows.Forms.Button
End Class
