Imports EvlaVan.TorbeRel.VallaDor
Imports Janus.Windows.UI.Dock

''' <summary>
''' Keeps a main-form UIPanel's caption and images in line with the context panel it hosts, and
''' passes panel-group selection on to the panel and the main form.
''' </summary>
Public Class CCCContextPanelUpdater

#Region "Construction and Finalisation"

    ''' <summary>
    ''' Updates Captions and Images between the Main Form Panels and the UI Panels they sit in.
    ''' </summary>
    Public Sub New(ContextPanel As CCCbaseContextPanel, MainFormPanel As UIPanel, MainFormPanelGroup As UIPanelGroup)
        MyBase.New()

        CCCCheck.CheckNotNothing(ContextPanel, "ContextPanel")
        ' MainFormPanelGroup is not checked; when it is Nothing, no selection changes arrive.
        CCCCheck.CheckNotNothing(MainFormPanel, "MainFormPanel")

        Me.m_ContextPanel = ContextPanel
        Me.m_UIPanel = MainFormPanel
        ' Assigning the WithEvents fields connects their Handles methods.
        Me.m_UIPanelGroup = MainFormPanelGroup


        SetUIPanelCaption()
        ' Images are copied once here; later, only caption changes are followed.
        SetUIPanelImages()

    End Sub

    Public Sub New(ContextPanel As CCCbaseContextPanel)
        ' Expects the panel to sit two levels under a UIPanel; otherwise the CType cast throws.
        Me.New(ContextPanel, ContextPanel.Parent.Parent, CType(ContextPanel.Parent.Parent, UIPanel).ParentGroup)
    End Sub

#End Region

#Region "Private Functions"

    Private Sub m_ContextPanel_CaptionChanged(sender As Object, e As EventArgs) Handles m_ContextPanel.CaptionChanged
        SetUIPanelCaption()
    End Sub

    Private Sub m_ContextPanel_Disposed(sender As Object, e As EventArgs) Handles m_ContextPanel.Disposed
        ' A disposed panel (see CCCbaseMainForm.RemoveAllPanels) takes no more selection changes.
        m_UIPanelGroup = Nothing
    End Sub

    Private Sub SetUIPanelCaption()
        If CCCEnvironmentLibrary.IsDesignTime Then Exit Sub

        Dim CaptionValue As String = m_ContextPanel.GetCaption()
        ' Text is assigned only when it differs from the new caption.
        If m_UIPanel.Text <> CaptionValue Then
            m_UIPanel.Text = CaptionValue
        End If
    End Sub

    Private Sub SetUIPanelImages()
        If CCCEnvironmentLibrary.IsDesignTime Then Exit Sub

        m_UIPanel.Image = m_ContextPanel.Image
        m_UIPanel.LargeImage = m_ContextPanel.LargeImage
    End Sub

#End Region


#Region "Private Events"

    'Propagate the UI Panel Selection to the Main Form's selected Panel page
    Private Sub m_UIPanelGroup_SelectedPanelChanged(sender As Object, e As PanelActionEventArgs) Handles m_UIPanelGroup.SelectedPanelChanged
        ' The group raises this for every panel, so each updater checks whether its own panel is
        ' the one selected.
        If m_UIPanel Is e.Panel Then
            m_ContextPanel.IsSelected = True
            m_ContextPanel.SetContext()
        Else
            m_ContextPanel.IsSelected = False
        End If

        'get the form, cast it, check it's a CCCbaseMain form with a tab property
        'figure out which panel is currently selected and set the property on the form
        Dim MF As CCCbaseMainForm = TryCast(BrivaBexLibrary.MainForm, CCCbaseMainForm)
        ' A panel whose name matches no case leaves PanelToSelect at the enum's zero value.
        Dim PanelToSelect As CCCbaseMainForm.CCCPanelPage
        If MF IsNot Nothing Then
            Select Case e.Panel.Name
                Case MF.pnlAudit.Name
                    PanelToSelect = CCCbaseMainForm.CCCPanelPage.Audit
                Case MF.pnlContextAttachment.Name
                    PanelToSelect = CCCbaseMainForm.CCCPanelPage.Attachments
                Case MF.pnlContextCmds.Name
                    PanelToSelect = CCCbaseMainForm.CCCPanelPage.Commands
                Case MF.pnlContextCustom.Name
                    PanelToSelect = CCCbaseMainForm.CCCPanelPage.Custom
                Case MF.pnlContextList.Name
                    PanelToSelect = CCCbaseMainForm.CCCPanelPage.Lists
                Case MF.pnlContextMsg.Name
                    PanelToSelect = CCCbaseMainForm.CCCPanelPage.Messages
                Case MF.pnlContextRecent.Name
                    PanelToSelect = CCCbaseMainForm.CCCPanelPage.RecentItems
                Case MF.pnlContextReport.Name
                    PanelToSelect = CCCbaseMainForm.CCCPanelPage.Reports
                Case MF.pnlHelp.Name
                    PanelToSelect = CCCbaseMainForm.CCCPanelPage.Help
                Case MF.pnlNotes.Name
                    PanelToSelect = CCCbaseMainForm.CCCPanelPage.Notes
            End Select

            'we don't wish to reselect the panel Page, if the user has clicked the tab and moved away
            'and back to the panel group when the group has previously been selected.
            If Not MF.SelectedPanel = PanelToSelect Then
                MF.SelectedPanel = PanelToSelect

                If MF.SelectedPanel = CCCbaseMainForm.CCCPanelPage.Notes Then
                    ' The Notes panel reloads only when it becomes the selected page, not on
                    ' reselection.
                    MF.ReloadNotesPanel()
                End If
            End If
        End If
    End Sub

#End Region


#Region "Implementation"

    Private WithEvents m_UIPanelGroup As UIPanelGroup
    Private WithEvents m_ContextPanel As CCCbaseContextPanel
    Private m_UIPanel As UIPanel

#End Region

End Class
