' Shows an external report either as a report server report in the ReportViewer control or as a
' web page in an embedded browser. InitialiseReportViewer stores the report definition and shows
' the tab that matches the source of its first Report row. OnLoad then calls LoadReport, which
' reads that stored definition to fill the visible tab, so InitialiseReportViewer must run before
' the form loads.
Option Strict On
Option Explicit On

#Region " Imports "

Imports Microsoft.Reporting.WinForms
Imports EvlaVan.TorbeRel.VallaDor

#End Region

Public Class CCCExternalReportViewer
    Inherits CCCbaseForm

#Region "Constructor"

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Create a new instance of the CCCExternalReportViewer class
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Protected Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region

#Region " Private Fields "

    Private m_dstReportDefinition As CCCReportDataSet
    Private m_blnUseOfflineData As Boolean

#End Region

#Region " Private Properties "

    ''' <summary>
    ''' Nothing when no definition is stored yet or row 0's ReportSourceID is null, so callers test
    ''' HasValue before reading Value.
    ''' </summary>
    Private ReadOnly Property ExternalReportSource() As ReportSource?
        Get
            ExternalReportSource = Nothing

            If (m_dstReportDefinition Is Nothing) Then
                Return Nothing
            End If

            If (m_dstReportDefinition.Report(0).ReportSourceID.HasValue) Then
                Return m_dstReportDefinition.Report(0).ReportSourceID.Value
            End If

            Return Nothing
        End Get
    End Property

#End Region

#Region " Public Sub InitialiseReportViewer "

    Public Sub InitialiseReportViewer(ByVal ReportDefinition As CCCReportDataSet)
        CCCCheck.CheckNotNothing(ReportDefinition, "ReportDefinition")

        ' Stored before the checks below because ExternalReportSource reads this field.
        Me.m_dstReportDefinition = ReportDefinition
        With ReportDefinition.Report()(0)
            CCCCheck.CheckCondition(Me.ExternalReportSource.HasValue, "The Report Source Was Invalid")
            ' Only one tab shows for each of the two known sources; any other source value hides
            ' both.
            Me.pagSQLServerReport.TabVisible = (Me.ExternalReportSource.Value = ReportSource.SQLReportServices)
            Me.pagWebPageReport.TabVisible = (Me.ExternalReportSource.Value = ReportSource.URL)

            ' The null test comes first, since reading a null column through the typed ReportName
            ' property throws.
            If Not .IsNull(ReportDefinition.Report.ReportNameColumn.ColumnName) Then
                Me.Text = "Report Viewer (" & .ReportName & ")"
            Else
                Me.Text = "Report Viewer"
            End If
        End With
    End Sub

    Private Sub LoadReport()
        CCCCheck.CheckCondition(Me.ExternalReportSource.HasValue, "The Report Source Was Invalid")

        ' URL and any other source value fall to the browser branch.
        Select Case ExternalReportSource.Value
            Case ReportSource.SQLReportServices
                Me.ReportViewer.Reset()
                If (Me.ReportViewer.LocalReport IsNot Nothing) Then
                    Me.ReportViewer.LocalReport.EnableExternalImages = True
                End If
                Call Application.DoEvents()

                ' Remote mode is set before LoadExternalReport fills ServerReport, and
                ' RefreshReport runs last so rendering uses the loaded settings.
                Me.ReportViewer.ProcessingMode = ProcessingMode.Remote
                CCCReportLibrary.LoadExternalReport(Me.ReportViewer.ServerReport, Me.m_dstReportDefinition)
                Me.ReportViewer.SetDisplayMode(DisplayMode.Normal)
                Me.ReportViewer.ZoomMode = ZoomMode.PageWidth
                Me.ReportViewer.RefreshReport()
            Case Else
                Call Me.BrowserDocument.Navigate(Me.m_dstReportDefinition.Report()(0).ReportSourceURL)
                Me.lblURL.Text = String.Format("URL: {0}", Me.m_dstReportDefinition.Report()(0).ReportSourceURL)
        End Select
    End Sub

#End Region

#Region " OnLoad "

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        Call MyBase.OnLoad(e)

        ' Load failures are shown to the user instead of escaping OnLoad, so the form still opens.
        Try
            Call LoadReport()
        Catch Ex As Exception
            Call CCCMessagePresentation.ShowExceptionMessage(Ex, Me, Nothing)
        End Try
    End Sub

#End Region

#Region " CloseForm "
    Private Sub CCCReportViewer_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Waits at most 500 milliseconds for any rendering in progress to stop, so closing is not
        ' held up for long.
        Call Me.ReportViewer.CancelRendering(500)
    End Sub
#End Region

#Region " btnOpenExternally_Click "

    Private Sub btnOpenExternally_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOpenExternally.Click
        ' Opens the stored URL whatever the source type.
        Call CCCShellLibrary.OpenFile(Me.m_dstReportDefinition.Report()(0).ReportSourceURL)
    End Sub

#End Region

End Class
