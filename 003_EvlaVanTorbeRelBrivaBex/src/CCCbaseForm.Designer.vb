<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class CCCbaseForm
  Inherits System.Windows.Forms.Form

#Region " IDisposable Support "

  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    Try
      If (disposing) AndAlso (components IsNot Nothing) Then

        components.Dispose()

      End If

      Me.DisposeItemsToDispose()

      MyBase.Dispose(disposing)

    Catch ex As InvalidOperationException
      'Swallow this exception
      ' Exception is Cannot access a disposed object.
      ' This happens when a grid recreates a detail rows calendar
    Catch ex As Exception
      Throw
    End Try
  End Sub

#End Region

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()>
  Private Sub InitializeComponent()
    Me.SuspendLayout()
    '
    'CCCbaseForm
    '
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
    Me.ClientSize = New System.Drawing.Size(450, 401)
    Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.KeyPreview = True
    Me.Name = "CCCbaseForm"
    Me.Padding = New System.Windows.Forms.Padding(3)
    Me.ShowInTaskbar = False
    Me.ResumeLayout(False)

  End Sub

End Class
