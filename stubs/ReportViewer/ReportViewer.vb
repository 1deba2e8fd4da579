' Stand-in for Microsoft.Reporting.WinForms.ReportViewer (the report viewer control).
' It keeps the report definition and data sources the program hands it and shows a plain text
' rendering of them (LocalReport.RenderText); it is not a report renderer.
Imports System.ComponentModel

Public Enum ProcessingMode
    Local = 0
    Remote = 1
End Enum

Public Enum ZoomMode
    FullPage = 0
    PageWidth = 1
    Percent = 2
End Enum

Public Enum DisplayMode
    Normal = 0
    PrintLayout = 1
End Enum

Public Class ReportViewer
    Inherits UserControl

    Public Event ReportError As ReportErrorEventHandler
    Public Event RenderingComplete As RenderingCompleteEventHandler
    Public Event BookmarkNavigation As BookmarkNavigationEventHandler

    Private m_LocalReport As New LocalReport
    Private m_ServerReport As New ServerReport
    Private m_DisplayMode As DisplayMode = DisplayMode.Normal
    ' Its border is the one the program's appearance gives text boxes: under Mono a new border recreates the box's window
    ' and leaves its old scroll bars' windows behind, a stale strip over the first lines.
    Private ReadOnly m_Output As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both, .BorderStyle = BorderStyle.FixedSingle,
                                                  .WordWrap = False, .Dock = DockStyle.Fill, .Font = New Font(FontFamily.GenericMonospace, 9.0F)}

    Public Sub New()
        Controls.Add(m_Output)
    End Sub

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public ReadOnly Property LocalReport As LocalReport
        Get
            Return m_LocalReport
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public ReadOnly Property ServerReport As ServerReport
        Get
            Return m_ServerReport
        End Get
    End Property

    Public Property ProcessingMode As ProcessingMode = ProcessingMode.Local
    Public Property ZoomMode As ZoomMode = ZoomMode.FullPage
    Public Property ZoomPercent As Integer = 100
    Public Property ShowContextMenu As Boolean = True
    Public Property ShowBackButton As Boolean = True
    Public Property ShowRefreshButton As Boolean = True
    Public Property ShowStopButton As Boolean = True
    Public Property ShowProgress As Boolean = True
    Public Property ShowDocumentMapButton As Boolean = True
    Public Property ShowToolBar As Boolean = True
    Public Property ShowPromptAreaButton As Boolean = True
    Public Property ShowPrintButton As Boolean = True
    Public Property ShowParameterPrompts As Boolean = True
    Public Property ShowPageNavigationControls As Boolean = True
    Public Property ShowFindControls As Boolean = True
    Public Property ShowExportButton As Boolean = True
    Public Property ShowCredentialPrompts As Boolean = True
    Public Property ShowZoomControl As Boolean = True
    Public Property DocumentMapCollapsed As Boolean
    Public Property DocumentMapWidth As Integer = 150
    Public Property WaitControlDisplayAfter As Integer = 1000

    Public ReadOnly Property DisplayMode As DisplayMode
        Get
            Return m_DisplayMode
        End Get
    End Property

    Public Sub SetDisplayMode(ByVal Mode As DisplayMode)
        m_DisplayMode = Mode
    End Sub

    ''' <summary>Back to a fresh, empty local and server report.</summary>
    Public Sub Reset()
        m_LocalReport = New LocalReport
        m_ServerReport = New ServerReport
        ProcessingMode = ProcessingMode.Local
        m_DisplayMode = DisplayMode.Normal
        m_Output.Text = ""
    End Sub

    Public Sub CancelRendering(ByVal millisecondsTimeout As Integer)
        ' Rendering here is synchronous, so nothing is ever in progress.
    End Sub

    ''' <summary>Renders the report again into the control, raising ReportError or RenderingComplete.</summary>
    Public Sub RefreshReport()
        Try
            If ProcessingMode = ProcessingMode.Remote Then
                m_Output.Text = "Server report " & m_ServerReport.ReportPath & " on " & If(m_ServerReport.ReportServerUrl Is Nothing, "", m_ServerReport.ReportServerUrl.ToString) &
                                vbCrLf & "(server reports are not shown by this viewer)"
            Else
                m_Output.Text = m_LocalReport.RenderText()
            End If
        Catch ex As Exception
            Dim args As New ReportErrorEventArgs(ex)
            RaiseEvent ReportError(Me, args)
            If Not args.Handled Then Throw
            Exit Sub
        End Try
        RaiseEvent RenderingComplete(Me, New RenderingCompleteEventArgs(New Warning() {}))
    End Sub

    ''' <summary>Follows a bookmark; the program may cancel it (drill-through).</summary>
    Public Function NavigateToBookmark(ByVal BookmarkId As String) As Boolean
        Dim args As New BookmarkNavigationEventArgs(BookmarkId)
        RaiseEvent BookmarkNavigation(Me, args)
        Return Not args.Cancel
    End Function

    ''' <summary>The text the viewer shows.</summary>
    Public ReadOnly Property RenderedText As String
        Get
            Return m_Output.Text
        End Get
    End Property

End Class
