Imports System.ComponentModel

''' <summary>
''' Edits HTML in a browser control put into design mode. HtmlText is the body markup; the small
''' toolbar sets bold, italic and underline and inserts links and images, raising InsertingLink
''' and InsertingImage first so the form can cancel or do the insert itself. Where the browser
''' has no document (no browser engine), HtmlText keeps the markup it was given.
''' </summary>
<Description("HTML editor")>
Public Class HTMLEditBox
    Inherits UserControl

    Public Event HTMLTextChanged As EventHandler
    Public Event InsertingLink As CancelEventHandler
    Public Event InsertingImage As CancelEventHandler

    Public WithEvents webBrowserBody As WebBrowser
    Private WithEvents tlsEdit As ToolStrip
    Private m_strHtmlText As String = ""

    Public Sub New()
        MyBase.New()
        tlsEdit = New ToolStrip With {.Dock = DockStyle.Top, .GripStyle = ToolStripGripStyle.Hidden}
        tlsEdit.Items.Add(New ToolStripButton("B", Nothing, Sub() ExecCommand("Bold")) With {.ToolTipText = "Bold"})
        tlsEdit.Items.Add(New ToolStripButton("I", Nothing, Sub() ExecCommand("Italic")) With {.ToolTipText = "Italic"})
        tlsEdit.Items.Add(New ToolStripButton("U", Nothing, Sub() ExecCommand("Underline")) With {.ToolTipText = "Underline"})
        tlsEdit.Items.Add(New ToolStripButton("Link", Nothing, Sub() InsertLink()) With {.ToolTipText = "Insert Link"})
        tlsEdit.Items.Add(New ToolStripButton("Image", Nothing, Sub() InsertImage()) With {.ToolTipText = "Insert Image"})
        webBrowserBody = New WebBrowser With {.Dock = DockStyle.Fill, .IsWebBrowserContextMenuEnabled = False, .AllowWebBrowserDrop = False}
        Controls.Add(webBrowserBody)
        Controls.Add(tlsEdit)
    End Sub

    <DefaultValue("")>
    Public Property HtmlText As String
        Get
            If webBrowserBody.Document IsNot Nothing AndAlso webBrowserBody.Document.Body IsNot Nothing Then
                Return webBrowserBody.Document.Body.InnerHtml
            End If
            Return m_strHtmlText
        End Get
        Set(ByVal value As String)
            m_strHtmlText = If(value, "")
            Try
                webBrowserBody.DocumentText = m_strHtmlText
            Catch ex As Exception
                ' No browser engine: the markup is kept in m_strHtmlText.
            End Try
            RaiseEvent HTMLTextChanged(Me, EventArgs.Empty)
        End Set
    End Property

    Private Sub webBrowserBody_DocumentCompleted(sender As Object, e As WebBrowserDocumentCompletedEventArgs) Handles webBrowserBody.DocumentCompleted
        If webBrowserBody.Document IsNot Nothing AndAlso Not DesignMode Then
            webBrowserBody.Document.ExecCommand("EditMode", False, Nothing)
        End If
    End Sub

    Private Sub ExecCommand(ByVal Command As String)
        If webBrowserBody.Document Is Nothing Then Exit Sub
        webBrowserBody.Document.ExecCommand(Command, False, Nothing)
        RaiseEvent HTMLTextChanged(Me, EventArgs.Empty)
    End Sub

    Private Sub InsertLink()
        Dim e As New CancelEventArgs
        RaiseEvent InsertingLink(Me, e)
        If e.Cancel Then Exit Sub
        If webBrowserBody.Document Is Nothing Then Exit Sub
        webBrowserBody.Document.ExecCommand("CreateLink", True, Nothing)
        RaiseEvent HTMLTextChanged(Me, EventArgs.Empty)
    End Sub

    Private Sub InsertImage()
        Dim e As New CancelEventArgs
        RaiseEvent InsertingImage(Me, e)
        If e.Cancel Then Exit Sub
        If webBrowserBody.Document Is Nothing Then Exit Sub
        webBrowserBody.Document.ExecCommand("InsertImage", True, Nothing)
        RaiseEvent HTMLTextChanged(Me, EventArgs.Empty)
    End Sub

End Class
