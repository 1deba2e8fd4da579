''' <summary>
''' Binds the base action configuration panel to FENSALIXReportActionData without adding any
''' members.
''' </summary>
Public Class FENSALIXReportActionConfigurationPanelInner
	Inherits CCCbaseActionConfigurationPanel(Of TorbeRel.VallaDor.FENSALIXReportActionData)

End Class
