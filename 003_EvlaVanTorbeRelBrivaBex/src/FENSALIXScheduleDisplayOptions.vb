' Lets the user choose a schedule zoom interval and related display options, and keeps a by-name
' map of the form's controls for GetControl. Construction fills the zoom list, builds the map,
' loads settings and falls back to fifteen minutes. The ID constructor runs that setup first, then
' reloads with the ID set and shows the summary pickers. Closing saves and reports OK.
Imports Janus.Windows.Schedule

Public Class FENSALIXScheduleDisplayOptions
    Inherits CCCbaseForm

    Private m_init As Boolean = False
    Private m_UniqueID As Integer?
    Private m_controls As SortedList(Of String, Control) = GetAllControls(Nothing, Me)

    Public Sub New()
        InitializeComponent()

        If m_init = False Then
            'fill combo box with intervals
            Me.cboZoom.Items.Add("1 min", Interval.OneMin)
            Me.cboZoom.Items.Add("2 mins", Interval.TwoMin)
            Me.cboZoom.Items.Add("3 mins", Interval.ThreeMin)
            Me.cboZoom.Items.Add("4 mins", Interval.FourMin)
            Me.cboZoom.Items.Add("5 mins", Interval.FiveMin)
            Me.cboZoom.Items.Add("6 mins", Interval.SixMin)
            Me.cboZoom.Items.Add("10 mins", Interval.TenMin)
            Me.cboZoom.Items.Add("15 mins", Interval.FifteenMin)
            Me.cboZoom.Items.Add("20 mins", Interval.TwentyMin)
            Me.cboZoom.Items.Add("30 mins", Interval.ThirtyMin)
            Me.cboZoom.Items.Add("60 mins", Interval.SixtyMin)

            m_init = True
        End If

        ' Rebuilt after InitializeComponent so the map holds the designer-created controls.
        m_controls = GetAllControls(Nothing, Me)


        LoadSettings()
        If cboZoom.SelectedValue Is Nothing Then
            cboZoom.SelectedValue = Interval.FifteenMin
        End If

        Location = New Point(0, 0)
    End Sub
    Public Sub New(UniqueID As Integer)
        Me.New()
        m_UniqueID = UniqueID


        LoadSettings()

        lblSummaryEnd.Visible = True
        lblSummaryStart.Visible = True
        cboSummaryStart.Visible = True
        cboSummaryEnd.Visible = True

        ControlBox = False
    End Sub
    Private Sub LoadSettings()

    End Sub
    Private Sub SaveSettings()

    End Sub
    ''' <summary>
    ''' Walks the control tree depth-first into one shared list. Unnamed controls are skipped, but
    ''' their children are still visited. A repeated name makes Add throw.
    ''' </summary>
    Private Function GetAllControls(ls As SortedList(Of String, Control), ctl As Control) As SortedList(Of String, Control)
        If ls Is Nothing Then ls = New SortedList(Of String, Control)
        If ctl.Name <> "" Then ls.Add(ctl.Name, ctl)
        For Each c As Control In ctl.Controls
            GetAllControls(ls, c)
        Next
        Return ls
    End Function

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click

        SaveSettings()
        Dim f As Form = FindForm()
        If f IsNot Nothing Then
            f.DialogResult = DialogResult.OK
        End If
        Close()

    End Sub
    Public Function GetControl(ControlName As String) As Control
        ' A name not in the map makes the indexer throw rather than return Nothing.
        Return m_controls(ControlName)
    End Function
End Class
