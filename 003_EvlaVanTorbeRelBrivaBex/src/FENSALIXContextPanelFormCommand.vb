' Opens a modal selection form for one of four context panels. The constructor stores the panel
' and sets the command's caption, tooltip, small icon and Ctrl+Alt shortcut, throwing for any
' other panel value. ExecuteCore builds the form, initialises it with the stored panel and opens
' it modally over the main form.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXContextPanelFormCommand

    Inherits CCCbaseGridCommand

    Private m_Panel As FENSALIXContextPanelForm.ContextPanel

    Public Sub New(ByVal Panel As FENSALIXContextPanelForm.ContextPanel)

        MyBase.New()

        m_Panel = Panel
        Select Case Panel
            Case FENSALIXContextPanelForm.ContextPanel.Report
                ' The key flags are combined with Or, so this shortcut is Ctrl+Alt+R.
                SetProperties("Reports...", "Open reports selection screen", BrivaBexResourcesLibrary.ReportSmall, Keys.R Or Keys.Alt Or Keys.Control)
            Case FENSALIXContextPanelForm.ContextPanel.Message
                SetProperties("Messages...", "Open messages selection screen", BrivaBexResourcesLibrary.MessageSmall, Keys.M Or Keys.Alt Or Keys.Control)
            Case FENSALIXContextPanelForm.ContextPanel.List
                SetProperties("Lists...", "Open lists selection screen", BrivaBexResourcesLibrary.ListSmall, Keys.L Or Keys.Alt Or Keys.Control)
            Case FENSALIXContextPanelForm.ContextPanel.RecentRecord
                SetProperties("Recent Records...", "Open recent records screen", BrivaBexResourcesLibrary.RecentRecordSmall, Keys.E Or Keys.Alt Or Keys.Control)

            Case Else
                Throw New FENSALIXBusinessException("Context Panel not supported")
        End Select

    End Sub

    Protected Overrides Sub ExecuteCore(ByVal ctl As System.Windows.Forms.Control)

        Dim frm As FENSALIXContextPanelForm

        frm = FENSALIXObjectFactory.CreateObject(Of FENSALIXContextPanelForm)(Me)

        ' The form is initialised with the stored panel before it is opened.
        frm.InitialiseForm(m_Panel)

        FENSALIXFormOpener.OpenFormModal(frm, BrivaBexLibrary.MainForm)

    End Sub

End Class
