' A menu command, "Templates...", bound to Ctrl+Alt+T, that opens the paper report templates list
' as a child form.
Imports EvlaVan.TorbeRel.VallaDor
Public Class FENSALIXReportTemplatesCommand
    Inherits CCCbaseCommand

    Public Sub New()
        Me.SetProperties("Templates...", _
            "Maintain Paper Report Templates", _
            BrivaBexResourcesLibrary.ReportSmall, _
            New Keys() {Keys.T Or Keys.Alt Or Keys.Control})

    End Sub
    Protected Overrides Sub ExecuteCore(ByVal ctl As System.Windows.Forms.Control)

        Dim picform As New FENSALIXReportTemplatesListForm()
        Me.OpenChildForm(picform)

    End Sub

End Class
