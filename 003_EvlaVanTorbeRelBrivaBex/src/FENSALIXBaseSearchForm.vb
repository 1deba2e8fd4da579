''' <summary>
''' A search form base whose bottom OK/Cancel panel shows by default only at design time. At run
''' time the constructor clears the flag, and OnLoad removes the panel unless ButtonPanelVisible was
''' set True before loading. OK raises OKButton_Clicked and then closes, while Cancel only closes.
''' </summary>
Public Class FENSALIXBaseSearchForm
    Inherits CCCbaseForm

    Private m_ButtomPanelVisible As Boolean = True
    Public Property ButtonPanelVisible() As Boolean
        Get
            Return m_ButtomPanelVisible
        End Get
        Set(ByVal value As Boolean)
            m_ButtomPanelVisible = value
            pnlBottom.Visible = m_ButtomPanelVisible
        End Set
    End Property

    Public Event OKButton_Clicked()

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        'for design time only
        If Not IsDesignTime Then
            m_ButtomPanelVisible = False
        End If

    End Sub
    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)


        ' The panel is removed here, not hidden, so setting the property to True after load cannot
        ' bring it back.
        If ButtonPanelVisible = False Then
            Me.Controls.Remove(Me.pnlBottom)
        End If

    End Sub
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        RaiseEvent OKButton_Clicked()
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Me.Close()
    End Sub

End Class
