<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FENSALIXReportBuilder_ColumnProperties
    Inherits FENSALIXReportBuilder_ColumnPropertiesInner

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed members are released only on the Dispose path (disposing is True), never from
        ' the finalizer, where they may already be finalized. AndAlso short-circuits, so a form
        ' with no container never dereferences Nothing.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs whether or not components exists, so the inherited form still
        ' releases its own controls and handles either way.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer


    ''' <summary>
    ''' No initialiser, so this stays Nothing until assigned, and code that reads it must allow for
    ''' Nothing.
    ''' </summary>
    Private m_AvailableColumns As TorbeRel.VallaDor.ICCCAvailableColumnList
    ''' <summary>
    ''' Also Nothing until assigned; a call through it before then raises NullReferenceException.
    ''' </summary>
    Private m_EditPercentageByWizardCommand As FENSALIXEditPercentageByWizardCommand

    ''' <summary>
    ''' A Boolean field starts as False in VB, so the first pass through any code that tests it sees
    ''' False.
    ''' </summary>
    Private IsRunningSetupIndicatorIconTabAndCheckBox As Boolean

End Class
