#Region " CODE HISTORY "

'******************************************************************************************************
'Description    Date        Developer       Version     Notes
'======================================================================================================
'Generated      Tue 12 Jun 2018
'******************************************************************************************************

#End Region

#Region " NAMESPACES "

Imports System.Windows.Forms

Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.BrivaBex

#End Region

' ******************************************************************************************************
' ClassName:        DeploymentMessagePresentation.vb
' 
' Purpose:          This inherits from the standard TorbeRel.BrivaBex.MessagePresentation and amends 
'                   the display of Exception Reports so that the email support button is never 
'                   offered.
'
' ******************************************************************************************************

<FENSALIXReplaceType()> Public Class DeploymentMessagePresentation
    Inherits FENSALIXMessagePresentation


#Region " PRIVATE ROUTINES "

    Protected Overrides Sub ShowExceptionMessageCore( _
        ByVal ex As Exception, _
        ByVal CallingForm As Form, _
        ByVal CallingControl As Control, _
        ByVal AllowEmailSupportButton As Boolean)

        ' The caller's form, control and email flag are all ignored. The base always receives
        ' Nothing, Nothing and False, so the email support button is never offered, whatever
        ' the caller asked.
        Call MyBase.ShowExceptionMessageCore(ex, Nothing, Nothing, False)

    End Sub

#End Region

End Class
