' Offers two link labels, each of which copies an RSS feed address to the clipboard and tells the
' user to paste it into a news reader, and a close button that shuts the form.
Imports EvlaVan.TorbeRel.VallaDor
Public Class CCCRSSSubscriptionForm

    Private m_RSSURL As String

    ''' <summary>
    ''' Gets the feed address from CCCRSSLibrary on first use and keeps it; while the stored value
    ''' is blank, each read asks again.
    ''' </summary>
    Private ReadOnly Property RSSURL() As String
        Get
            If (FENSALIXBlankLibrary.IsBlank(m_RSSURL)) Then
                m_RSSURL = CCCRSSLibrary.GetRSSFeedURL
            End If
            Return m_RSSURL
        End Get
    End Property

    Private Sub lblThisOnly_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblThisOnly.LinkClicked
        LinkClicked(Me.RSSURL, lblThisOnly)
    End Sub

    Private Sub lblSubscribeAll_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblSubscribeAll.LinkClicked
        ' This link always copies one fixed address, not the per-product one.
        LinkClicked("https://news.example/prorss/rss/prosuite.aspx", lblSubscribeAll)
    End Sub

    Private Sub LinkClicked(ByVal strURL As String, ByVal control As LinkLabel)
        Clipboard.SetText(strURL)
        FENSALIXMessagePresentation.ShowMessage("The URL of the RSS feed is copied into the clipboard. Please paste it into your News Reader.", "Feed URL is copied", MyBase.ParentForm, control, MessageIconType.InfoMessage)
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        MyBase.Close()
    End Sub

End Class
