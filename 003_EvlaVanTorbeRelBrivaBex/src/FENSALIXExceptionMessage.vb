''' <summary>
''' Shows an unexpected error: its message, and below it the full details of the exception.
''' </summary>
Public Class FENSALIXExceptionMessage
    Inherits Form

    Private ReadOnly m_Exception As Exception

    Public Sub New(ByVal ex As Exception)
        m_Exception = ex
        Me.Text = "Error"
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(560, 320)
        Me.MinimizeBox = False
        Me.MaximizeBox = False

        Dim lblMessage As New Label With {.Dock = DockStyle.Top, .Height = 60, .Padding = New Padding(8), .Text = If(ex Is Nothing, "", ex.Message)}
        Dim txtDetails As New TextBox With {.Dock = DockStyle.Fill, .Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both, .WordWrap = False, .Text = If(ex Is Nothing, "", ex.ToString())}
        Dim btnOK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Dock = DockStyle.Bottom}
        AddHandler btnOK.Click, Sub() Me.Close()
        Me.Controls.Add(txtDetails)
        Me.Controls.Add(lblMessage)
        Me.Controls.Add(btnOK)
        Me.AcceptButton = btnOK
        Me.CancelButton = btnOK
    End Sub

    Public ReadOnly Property Exception As Exception
        Get
            Return m_Exception
        End Get
    End Property

End Class
