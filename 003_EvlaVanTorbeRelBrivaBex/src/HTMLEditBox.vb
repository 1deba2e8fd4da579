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
    ' Design view and HTML code view of the same markup.
    Public WithEvents tabView As TabControl
    Public pagDesign As TabPage
    Public pagHTMLCode As TabPage
    Public txtHTMLCode As TextBox

    Public Sub New()
        MyBase.New()
        tlsEdit = New ToolStrip With {.Dock = DockStyle.Top, .GripStyle = ToolStripGripStyle.Hidden}
        tlsEdit.Items.Add(New ToolStripButton("B", Nothing, Sub() ExecCommand("Bold")) With {.ToolTipText = "Bold"})
        tlsEdit.Items.Add(New ToolStripButton("I", Nothing, Sub() ExecCommand("Italic")) With {.ToolTipText = "Italic"})
        tlsEdit.Items.Add(New ToolStripButton("U", Nothing, Sub() ExecCommand("Underline")) With {.ToolTipText = "Underline"})
        tlsEdit.Items.Add(New ToolStripButton("Link", Nothing, Sub() InsertLink()) With {.ToolTipText = "Insert Link"})
        tlsEdit.Items.Add(New ToolStripButton("Image", Nothing, Sub() InsertImage()) With {.ToolTipText = "Insert Image"})
        webBrowserBody = New WebBrowser With {.Dock = DockStyle.Fill, .IsWebBrowserContextMenuEnabled = False, .AllowWebBrowserDrop = False}
        txtHTMLCode = New TextBox With {.Dock = DockStyle.Fill, .Multiline = True, .ScrollBars = ScrollBars.Both, .WordWrap = False, .AcceptsReturn = True, .AcceptsTab = True}
        pagDesign = New TabPage("Design")
        pagHTMLCode = New TabPage("HTML")
        pagDesign.Controls.Add(webBrowserBody)
        pagHTMLCode.Controls.Add(txtHTMLCode)
        tabView = New TabControl With {.Dock = DockStyle.Fill, .Alignment = TabAlignment.Bottom}
        tabView.TabPages.Add(pagDesign)
        tabView.TabPages.Add(pagHTMLCode)
        Controls.Add(tabView)
        Controls.Add(tlsEdit)
        ' The markup typed in the code view is the markup held, where no browser document holds it.
        AddHandler txtHTMLCode.TextChanged, Sub() If tabView.SelectedTab Is pagHTMLCode Then m_strHtmlText = txtHTMLCode.Text
    End Sub

    <DefaultValue("")>
    Public Property HtmlText As String
        Get
            If webBrowserBody.Document IsNot Nothing AndAlso webBrowserBody.Document.Body IsNot Nothing Then
                Return webBrowserBody.Document.Body.InnerHtml
            End If
            ' As a document's body would give it: of a whole page, what its body holds.
            Dim Body = System.Text.RegularExpressions.Regex.Match(m_strHtmlText, "<body[^>]*>([\s\S]*)</body>", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            Return If(Body.Success, Body.Groups(1).Value, m_strHtmlText)
        End Get
        Set(ByVal value As String)
            m_strHtmlText = If(value, "")
            Try
                If Len(LocalPath) > 0 Then
                    ' Relative images and links resolve against the local folder.
                    webBrowserBody.DocumentText = "<html><head><base href=""" & New Uri(System.IO.Path.GetFullPath(LocalPath) & System.IO.Path.DirectorySeparatorChar).AbsoluteUri & """></head><body>" & m_strHtmlText & "</body></html>"
                Else
                    webBrowserBody.DocumentText = m_strHtmlText
                End If
            Catch ex As Exception
                ' No browser engine: the markup is kept in m_strHtmlText.
            End Try
            If tabView.SelectedTab Is pagHTMLCode Then txtHTMLCode.Text = m_strHtmlText
            RaiseEvent HTMLTextChanged(Me, EventArgs.Empty)
        End Set
    End Property

    ''' <summary>
    ''' The folder relative image and link paths in the markup are read from.
    ''' </summary>
    <DefaultValue("")>
    Public Property LocalPath As String = ""

    Public Sub SetDocumentHtmlText(ByVal Html As String)
        HtmlText = Html
    End Sub

    ''' <summary>
    ''' Shows the design view, taking over any markup typed in the code view.
    ''' </summary>
    Public Sub SwitchToHtmlTextInHtmlEditor()
        tabView.SelectedTab = pagDesign
    End Sub

    Public Overrides Sub ResetText()
        MyBase.ResetText()
        HtmlText = ""
    End Sub

    Private Sub tabView_Selecting(sender As Object, e As TabControlCancelEventArgs) Handles tabView.Selecting
        If e.TabPage Is pagHTMLCode Then
            txtHTMLCode.Text = HtmlText
        ElseIf e.TabPage Is pagDesign AndAlso txtHTMLCode.Text <> HtmlText Then
            HtmlText = txtHTMLCode.Text
        End If
    End Sub

    ''' <summary>
    ''' The text the markup shows, without tags.
    ''' </summary>
    Public Function GetAllPlainText() As String
        If webBrowserBody.Document IsNot Nothing AndAlso webBrowserBody.Document.Body IsNot Nothing Then
            Return If(webBrowserBody.Document.Body.InnerText, "")
        End If
        Dim strText As String = System.Text.RegularExpressions.Regex.Replace(HtmlText, "<br\s*/?>|</p>|</div>", vbCrLf, System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        strText = System.Text.RegularExpressions.Regex.Replace(strText, "<[^>]*>", "")
        Return System.Net.WebUtility.HtmlDecode(strText).Trim()
    End Function

    ''' <summary>
    ''' True where the document shows any text or image.
    ''' </summary>
    Public ReadOnly Property DocumentHasContent As Boolean
        Get
            Return Len(Trim(GetAllPlainText())) > 0 OrElse HtmlText.IndexOf("<img", StringComparison.OrdinalIgnoreCase) >= 0
        End Get
    End Property

    Private Function GetSelectionRange() As Object
        If webBrowserBody.Document Is Nothing Then Return Nothing
        Dim doc As Object = webBrowserBody.Document.DomDocument
        If doc Is Nothing Then Return Nothing
        Return doc.selection.createRange()
    End Function

    Public Function GetSelectedPlainText() As String
        Dim rng As Object = GetSelectionRange()
        If rng Is Nothing Then Return ""
        Return If(CStr(rng.text), "")
    End Function

    ''' <summary>
    ''' Puts markup where the caret is, or at the end where there is no browser document.
    ''' </summary>
    Private Sub PasteHtmlInSelectedLocation(ByVal Html As String)
        Dim rng As Object = GetSelectionRange()
        If rng Is Nothing Then
            HtmlText = HtmlText & Html
        Else
            rng.pasteHTML(Html)
            RaiseEvent HTMLTextChanged(Me, EventArgs.Empty)
        End If
    End Sub

    Public Sub AddPlainText(ByVal Text As String)
        PasteHtmlInSelectedLocation(System.Net.WebUtility.HtmlEncode(Text).Replace(vbCrLf, "<br>").Replace(vbLf, "<br>"))
    End Sub

    ''' <summary>
    ''' A link to Link showing Caption; a link to a help file opens in place, any other in a new window.
    ''' </summary>
    Public Sub PasteHtmlInSelectedLocation_HyperLink(ByVal Link As String, ByVal Caption As String, ByVal IsHelpFile As Boolean)
        Dim strTarget As String = If(IsHelpFile, "", " target=""_blank""")
        PasteHtmlInSelectedLocation(String.Format("<a href=""{0}""{1}>{2}</a>", System.Net.WebUtility.HtmlEncode(Link), strTarget, System.Net.WebUtility.HtmlEncode(If(Len(Caption) > 0, Caption, Link))))
    End Sub

    Public Sub PasteHtmlInSelectedLocation_Image(ByVal Path As String, ByVal Caption As String)
        PasteHtmlInSelectedLocation(String.Format("<img src=""{0}"" alt=""{1}"" title=""{1}"">", System.Net.WebUtility.HtmlEncode(Path), System.Net.WebUtility.HtmlEncode(Caption)))
    End Sub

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
