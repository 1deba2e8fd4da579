''' <summary>
''' Holds one child form opened inside its calling form: the child fills the container, whose
''' caption, size and border are the child's, so the two move, size and close as one window.
''' </summary>
Public Class CCCContainerForm
    Inherits Form

    Private WithEvents m_Form As Form

    Public Sub Init(ByVal FormToContain As Form)
        m_Form = FormToContain
        Me.Text = FormToContain.Text
        Me.Icon = FormToContain.Icon
        Me.ShowIcon = FormToContain.ShowIcon
        Me.StartPosition = FormStartPosition.Manual
        Me.Location = FormToContain.Location
        Me.FormBorderStyle = FormToContain.FormBorderStyle
        Me.MinimizeBox = False
        Me.Size = FormToContain.Size
        FormToContain.TopLevel = False
        FormToContain.FormBorderStyle = FormBorderStyle.None
        FormToContain.Dock = DockStyle.Fill
        Me.Controls.Add(FormToContain)
        FormToContain.Show()
    End Sub

    ''' <summary>Activates the container, in front in its caller, and the form it holds, which, not being top level, is given no activation (nor the keys) of its own.</summary>
    Public Shadows Sub Activate()
        Me.BringToFront()
        MyBase.Activate()
        m_Form.Focus()
        CCCbaseForm.ActivateForm(m_Form)
    End Sub

    ''' <summary>The focus given to the container (as Mono gives it when its calling form is activated) goes on to the control the form it holds kept as its focused one (Mono has cleared the form's own active control by then).</summary>
    Protected Overrides Sub OnGotFocus(e As EventArgs)
        MyBase.OnGotFocus(e)
        TryCast(m_Form, CCCbaseForm)?.RecallActiveControl()
    End Sub

    ''' <summary>A container may be resized when the form it holds has a sizable border.</summary>
    Public ReadOnly Property AllowResize As Boolean
        Get
            Return Me.FormBorderStyle = FormBorderStyle.Sizable OrElse Me.FormBorderStyle = FormBorderStyle.SizableToolWindow
        End Get
    End Property

    Public ReadOnly Property ContainedForm As Form
        Get
            Return m_Form
        End Get
    End Property

    ''' <summary>Passes a resize of the calling form on to the form held.</summary>
    Public Sub ResizeChildForms(ByVal SizeDelta As Size)
        Dim frm As CCCbaseForm = TryCast(m_Form, CCCbaseForm)
        If frm IsNot Nothing Then frm.ResizeChildForms(SizeDelta)
    End Sub

    ''' <summary>The container of Form: Form itself when it is a container, else the container it sits in, or Nothing.</summary>
    Public Shared Function GetContainerForm(ByVal Form As Control) As CCCContainerForm
        If Form Is Nothing Then Return Nothing
        If TypeOf Form Is CCCContainerForm Then Return DirectCast(Form, CCCContainerForm)
        Return TryCast(Form.Parent, CCCContainerForm)
    End Function

    ''' <summary>The form a container holds, or Form itself when it is no container.</summary>
    Public Shared Function GetContainedForm(ByVal Form As Control) As Form
        Dim container As CCCContainerForm = TryCast(Form, CCCContainerForm)
        If container IsNot Nothing Then Return container.ContainedForm
        Return TryCast(Form, Form)
    End Function

    Private Sub m_Form_TextChanged(sender As Object, e As EventArgs) Handles m_Form.TextChanged
        Me.Text = m_Form.Text
        ' Mono draws the caption of a form that is not top level with its frame, which a new text leaves as it was.
        If Me.IsHandleCreated Then GetType(Form).Assembly.GetType("System.Windows.Forms.XplatUI")?.GetMethod("InvalidateNC", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)?.Invoke(Nothing, {Me.Handle})
    End Sub

    Private Sub m_Form_FormClosed(sender As Object, e As FormClosedEventArgs) Handles m_Form.FormClosed
        Me.Close()
    End Sub

    Protected Overrides Sub OnFormClosing(e As FormClosingEventArgs)
        ' Closing the container closes the form it holds first, which may cancel.
        If m_Form IsNot Nothing AndAlso Not m_Form.IsDisposed AndAlso m_Form.Visible Then
            Dim f As Form = m_Form
            m_Form = Nothing
            f.Close()
            If Not f.IsDisposed AndAlso f.Visible Then
                m_Form = f
                e.Cancel = True
            End If
        End If
        MyBase.OnFormClosing(e)
    End Sub

End Class
