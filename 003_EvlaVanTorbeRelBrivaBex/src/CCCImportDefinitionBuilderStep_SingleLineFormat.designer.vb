<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CCCImportDefinitionBuilderStep_SingleLineFormat
    Inherits CCCBaseWizardStep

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
        Me.SuspendLayout()
        '
        'CCCImportDefinitionBuilderStep_SingleLineFormat
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Name = "CCCImportDefinitionBuilderStep_SingleLineFormat"
        Me.Size = New System.Drawing.Size(704, 455)
        Me.StepDescription = "Specify the fields for the line/Database format and its the target data source"
        Me.StepName = "Define File/Database Import Fields"
        Me.ResumeLayout(False)

    End Sub

End Class
