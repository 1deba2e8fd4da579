' Hosts a single context panel in a standalone form. InitialiseForm must be called before the form
' loads to create the chosen panel and dock it, or OnLoad throws. OnLoad then selects the panel,
' sets its context and copies its caption to the title bar. Closing the form turns off
' auto-updating, deselects the panel and drops the reference. For recent-record panels, opening a
' record closes the form.
Imports EvlaVan.TorbeRel.VallaDor

Partial Public Class CCCContextPanelForm

#Region "Enumeration - Visible Context Panels"
    Public Enum ContextPanel
        Report
        Message
        List
        RecentRecord
    End Enum
#End Region

#Region "Declarations"

    Private m_contextPanel As CCCbaseContextPanel
    ''' <summary>
    ''' This typed reference is set only for the RecentRecord panel, so that its RecentRecordOpening
    ''' handler can be removed on closing.
    ''' </summary>
    Private WithEvents m_RecentRecordPanel As CCCRecentRecordContextPanel

#End Region

#Region "Construction and Destruction"

    Public Sub New()
        MyBase.New()

        m_contextPanel = Nothing
        m_RecentRecordPanel = Nothing

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region

#Region "Public Functions"

    Public Sub InitialiseForm(ByVal Panel As ContextPanel)
        Select Case Panel
            Case ContextPanel.Report
                m_contextPanel = New CCCReportContextPanel
            Case ContextPanel.Message
                m_contextPanel = New CCCMessageContextPanel
            Case ContextPanel.List
                m_contextPanel = New CCCListContextPanel
            Case ContextPanel.RecentRecord
                m_contextPanel = New CCCRecentRecordContextPanel
                m_RecentRecordPanel = m_contextPanel
                ' Opening a recent record closes this form.
                AddHandler m_RecentRecordPanel.RecentRecordOpening, AddressOf CloseForm
            Case Else
                ' Any value outside the enum fails before a panel is added.
                Throw New CCCBusinessException("Context Panel not supported")
        End Select

        If m_contextPanel IsNot Nothing Then
            m_contextPanel.Dock = DockStyle.Fill
            Me.Controls.Add(m_contextPanel)
        End If
    End Sub

#End Region

#Region "Overridden Functions"

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)

        CCCCheck.CheckNotNothing(m_contextPanel, "ContextPanel (InitialiseForm has not been run)")

        ' The panel is marked selected before SetContext runs, and the form title is taken from
        ' the panel's caption.
        m_contextPanel.IsSelected = True
        m_contextPanel.SetContext()
        Me.Text = m_contextPanel.Caption
    End Sub

#End Region


#Region "Context Form Events"

    Private Sub CloseForm(ByVal Sender As Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub CCCContextPanelForm_FormClosing(ByVal sender As Object, _
                                             ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Auto-updates are stopped and the panel deselected before the reference is released.
        m_contextPanel.AutoUpdateContextItems = False
        m_contextPanel.IsSelected = False
        m_contextPanel = Nothing

        If m_RecentRecordPanel IsNot Nothing Then
            RemoveHandler m_RecentRecordPanel.RecentRecordOpening, AddressOf CloseForm
        End If

    End Sub

#End Region

End Class
