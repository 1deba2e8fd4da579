''' <summary>
''' The report's tool tip shown as wrapped text at the top of a criteria form or report viewer;
''' the owner sizes its panel from lblToolTip's height.
''' </summary>
Public Class FENSALIXReportToolTipDisplay
    Inherits UserControl

    Friend WithEvents lblToolTip As New Label With {.AutoSize = True, .Location = New Point(2, 2)}

    Public Sub New()
        Me.Controls.Add(lblToolTip)
    End Sub

    <System.ComponentModel.DefaultValue("")>
    Public Property ToolTipText As String
        Get
            Return lblToolTip.Text
        End Get
        Set(value As String)
            lblToolTip.Text = value
        End Set
    End Property

    Protected Overrides Sub OnSizeChanged(e As EventArgs)
        MyBase.OnSizeChanged(e)
        lblToolTip.MaximumSize = New Size(Math.Max(1, Me.ClientSize.Width - 4), 0)
    End Sub
End Class
