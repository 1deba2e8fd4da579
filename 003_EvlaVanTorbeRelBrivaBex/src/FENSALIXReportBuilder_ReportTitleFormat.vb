Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXReportBuilder_ReportTitleFormat

    Public Sub New()
        InitializeComponent()

        ' Replaces the designer's string tags with Byte values; keep each number equal to that
        ' option's designer Tag.
        optTextColumnCaseNone.Tag = CByte(1)
        optTextColumnCaseUPPER.Tag = CByte(2)
        optTextColumnCaselower.Tag = CByte(3)
        optTextColumnCaseMixed.Tag = CByte(4)
        optTextColumnCaseGlobal.Tag = CByte(5)

        ' Populate Font ComboBox List
        fpTextFont.PopulateFontList()

    End Sub


    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)

        ' DataRow is read only after MyBase.OnLoad has run.
        Me.Text = "Report Title Format(" & DataRow.ReportName & ")"

    End Sub


    ''' <summary>
    ''' Override to ensure that all data bindings are written back when saving
    ''' </summary>
    ''' <returns>A null or Empty list of Broken Rules</returns>
    ''' <remarks></remarks>
    Protected Friend Overrides Function ValidateForm() As FENSALIXBrokenRulesList
        Return EnsureDataBindingsAreWritten()
    End Function

End Class
