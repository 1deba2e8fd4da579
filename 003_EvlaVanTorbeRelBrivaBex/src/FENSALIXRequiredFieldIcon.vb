Imports EvlaVan.TorbeRel.BrivaBex.BrivaBexResourcesLibrary

<System.ComponentModel.ToolboxItem(True)> _
<System.ComponentModel.DesignTimeVisible(True)> _
Public Class FENSALIXRequiredFieldIcon

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)

        Me.lbl.Image = RequiredField
        ' Shown only when the shared FENSALIXField setting asks for required-field icons; this is
        ' read once, at load.
        Me.lbl.Visible = FENSALIXField.UseRequiredFieldIcon
    End Sub
    
End Class
