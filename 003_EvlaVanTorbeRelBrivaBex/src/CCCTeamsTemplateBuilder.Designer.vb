Imports EvlaVan.TorbeRel.VallaDor

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class CCCTeamsTemplateBuilder
    Inherits CCCBaseDataEntryWizardForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public Sub New()
        MyBase.New

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'AutoScaleDimensions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        '
        'CCCTeamsTemplateBuilder
        '
        Me.ClientSize = New System.Drawing.Size(860, 538)
        Me.MinimumSize = New System.Drawing.Size(700, 550)
        Me.Name = "CCCTeamsTemplateBuilder"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.ResumeLayout(False)

    End Sub

End Class
