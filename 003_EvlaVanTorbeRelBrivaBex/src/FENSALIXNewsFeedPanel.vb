''' <summary>
''' Shows an RSS news feed in a grid. The first paint starts a background worker that fetches the
''' feed table. When the worker completes, LoadFeedGrid binds the table through a view that shows
''' the last six months, sorted newest first, with a red highlight on items from the past week.
''' Double-clicking a row or choosing View Details opens the item's link in the default browser.
''' Only absolute http or https links are accepted.
''' </summary>
Public Class FENSALIXNewsFeedPanel
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Guards OnPaint so the feed is fetched only on the first paint, not on every repaint.
    ''' </summary>
    Private m_HasStarted As Boolean = False

#Region " NewsFeedDataTable [Property]"

    Private _NewsFeedDataTable As VallaDor.CCCDataTable

    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property NewsFeedDataTable() As VallaDor.CCCDataTable
        Get
            Return _NewsFeedDataTable
        End Get

        Set(ByVal value As VallaDor.CCCDataTable)
            _NewsFeedDataTable = value
        End Set
    End Property
#End Region

#Region " Public Method: LoadFeedGrid() "

    Public Sub LoadFeedGrid()
        ' Stays Nothing if the worker failed or was never run, so the user sees the unavailable
        ' label instead of an empty grid.
        If NewsFeedDataTable Is Nothing Then
            grdNewsFeed.Visible = False
            lblDownloadUnavailable.Visible = True
            Exit Sub
        End If
        Dim DV As VallaDor.FENSALIXDataViewDataSet = VallaDor.FENSALIXDataViewDataSet.CreateDataView(NewsFeedDataTable)

        With DV
            .Columns.EnsureColumnIsSelected(True, False, CCCRSSLibrary.TitleColumnName)
            .Columns.EnsureColumnIsSelected(True, False, CCCRSSLibrary.DescriptionColumnName)
            .Columns.EnsureColumnIsSelected(True, False, CCCRSSLibrary.DateColumnName)
            .Columns.EnsureColumnIsSelected(False, False, CCCRSSLibrary.LinkColumnName)
            .SortOrders.SetColumnSortOrder(VallaDor.SortDirection.Descending, CCCRSSLibrary.DateColumnName)
            ' Hides older items: with the cutoff at today minus six months, an item dated seven
            ' months ago is filtered out.
            .Filters.AddRow(VallaDor.LogicAndOr.[And], _
                            CCCRSSLibrary.DateColumnName, _
                            VallaDor.FilterOperator.OperatorGreaterThanOrEquals, _
                            VallaDor.FENSALIXDateTimeLibrary.Today.AddMonths(-6), _
                            True)
        End With

        ' This view is never displayed; it serves only as the condition for the format rule added
        ' below.
        Dim MyCondition As VallaDor.FENSALIXDataViewDataSet = VallaDor.FENSALIXDataViewDataSet.CreateDataView(NewsFeedDataTable)
        With MyCondition
            ' The lower bound starts from midnight seven days back, because Today has no time
            ' part. The bracketed upper bound uses Now, with its time. An item three days old
            ' matches; one ten days old or one dated tomorrow does not.
            .Filters.SetColumnFilter(CCCRSSLibrary.DateColumnName, _
                                     GetType(Date), _
                                     VallaDor.FENSALIXDateTimeLibrary.Today.AddDays(-7), _
                                     VallaDor.FilterOperator.OperatorGreaterThanOrEquals)
            .Filters.StartBracketBlock()
            .Filters.AddRow(VallaDor.LogicAndOr.[And], _
                            CCCRSSLibrary.DateColumnName, _
                            VallaDor.FilterOperator.OperatorLessThanOrEquals, _
                            Now(), _
                            False)
            .Filters.EndBracketBlock()
        End With

        DV.Formats.AddRow(Drawing.Color.Empty, Drawing.Color.Red, True, False, False, MyCondition)

        grdNewsFeed.SetDataSource(NewsFeedDataTable, DV)
        grdNewsFeed.Focus()
    End Sub
#End Region

#Region " Handler: grdNewsFeed.ViewDetailsCommandExecuting(s,e) | grdNewsFeed.DoubleClickColumn(s,e) "

    ''' <summary>
    ''' Both this handler and the View Details handler suppress the grid's default action and route
    ''' to VisitWebPage instead.
    ''' </summary>
    Private Sub grdNewsFeed_DoubleClickColumn(ByVal sender As Object, ByVal e As TorbeRel.BrivaBex.CCCColumnClickedEventArgs) Handles grdNewsFeed.DoubleClickColumn
        e.Handled = True
        VisitWebPage()
    End Sub

    Private Sub grdNewsFeed_ViewDetailsCommandExecuting(ByVal sender As Object, ByVal e As FENSALIXCommandCancelEventArgs) Handles grdNewsFeed.ViewDetailsCommandExecuting
        e.Cancel = True
        VisitWebPage()
    End Sub

    ''' <summary>
    ''' Reads the "link" cell of the selected row and checks it in two stages before opening it.
    ''' </summary>
    Private Sub VisitWebPage()
        Dim Link As String = grdNewsFeed.SelectedRow("link").ToString
        If VallaDor.FENSALIXBlankLibrary.IsBlank(Link) Then
            BrivaBex.FENSALIXMessagePresentation.ShowMessage("There is no link specified in the selected rss item", "RSS Error", Me.FindForm, grdNewsFeed)
            Exit Sub
        End If
        Dim LinkUri As System.Uri = Nothing
        ' A relative link such as /news/item fails TryCreate with UriKind.Absolute. An absolute
        ' ftp link passes TryCreate but fails the scheme test. Both cases get the same message.
        If Not System.Uri.TryCreate(Link, System.UriKind.Absolute, LinkUri) OrElse
           (LinkUri.Scheme <> System.Uri.UriSchemeHttp AndAlso LinkUri.Scheme <> System.Uri.UriSchemeHttps) Then
            BrivaBex.FENSALIXMessagePresentation.ShowMessage("The link specified in the selected rss item is not a web address", "RSS Error", Me.FindForm, grdNewsFeed)
            Exit Sub
        End If
        Try
            ' Process.Start hands the URL to the shell's default handler. Any failure is rethrown
            ' as a business exception that carries the link and the original message.
            System.Diagnostics.Process.Start(LinkUri.AbsoluteUri)
        Catch ex As System.Exception
            Throw New VallaDor.FENSALIXBusinessException("Error Trying to open RSS item '" & Link & "' : " & ex.Message)
        End Try
    End Sub
#End Region

#Region "Worker threads"

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        If Not m_HasStarted Then
            m_HasStarted = True
            ' Starting on paint delays the network fetch until the control is actually shown, not
            ' when it is constructed.
            Me.StartWorker_NewsFeed()
        End If
    End Sub
    Public Sub StartWorker_NewsFeed()
        Me.ProgressIndicator.Start("Loading RSS Feeds")
        Me.ProgressIndicator.BringToFront()
        Me.ProgressIndicator.Enabled = True
        ' RunWorkerAsync throws if the worker is still busy, so a second call must wait for the
        ' previous run to complete.
        Me.MyNewsFeedWorker.RunWorkerAsync()
    End Sub
    ''' <summary>
    ''' Runs on a pool thread and only assigns the property; the grid is touched only in
    ''' RunWorkerCompleted, which returns to the UI thread.
    ''' </summary>
    Private Sub MyNewsFeedWorker_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles MyNewsFeedWorker.DoWork
        If Me.MyNewsFeedWorker.CancellationPending Then
            Exit Sub
        End If
        Me.NewsFeedDataTable = CCCRSSLibrary.GetFENSALIXDataTableForTableWithNoMetaData()
    End Sub
    Private Sub MyNewsFeedWorker_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles MyNewsFeedWorker.RunWorkerCompleted
        System.Windows.Forms.Application.DoEvents()
        ' If DoWork threw, e.Error is set but Cancelled is False. LoadFeedGrid still runs and
        ' shows the unavailable label when the table was never assigned.
        If Not e.Cancelled Then LoadFeedGrid()
        Me.ProgressIndicator.Stop()
        System.Windows.Forms.Application.DoEvents()
    End Sub
#End Region

    Private Sub btnSubScribAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSubScribAll.Click

        ' Opened modally with the parent form as owner, so the panel is blocked until the
        ' subscription form closes.
        BrivaBex.FENSALIXFormOpener.OpenFormModal(New TorbeRel.BrivaBex.CCCRSSSubscriptionForm, Me.ParentForm)

    End Sub

End Class
