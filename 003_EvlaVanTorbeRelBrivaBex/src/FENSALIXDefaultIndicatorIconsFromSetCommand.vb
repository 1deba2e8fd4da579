' Opens a form for choosing a default icon set for an indicator column, passing it the column row,
' the report and whether the column is on a chart. The form is hosted as a child of the owning
' form when one is found, and opened modally otherwise. The form's UpdateGrid event is re-raised
' by this command.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXDefaultIndicatorIconsFromSetCommand
    Inherits CCCbaseGridCommand
    Property ReportColumnRow As FENSALIX_Report_ColumnRow = Nothing
    Property Report As FENSALIXReportDataSet = Nothing
    Property IsOnChart As Boolean

    Public Sub New()
        SetProperties("Icon Sets", "Pick a default set of icons from a set of defaults", Nothing)
    End Sub

    Protected Overrides Sub ExecuteCore(ctl As Control)
        Dim frmDefaultIndicatorIconsFromSet As FENSALIXDefaultIndicatorIconsFromSetForm = FENSALIXObjectFactory.CreateObject(Of FENSALIXDefaultIndicatorIconsFromSetForm)(Me)
        ' The handler is attached before the form is initialised and shown, so grid refresh
        ' requests from the form reach this command's listeners.
        AddHandler frmDefaultIndicatorIconsFromSet.UpdateGrid, AddressOf frmDefaultIndicatorIconsFromSet_UpdateGrid
        frmDefaultIndicatorIconsFromSet.Initialise(ReportColumnRow, Report, IsOnChart)
        Dim frm As CCCbaseForm = FindForm()
        If frm Is Nothing Then
            FENSALIXFormOpener.OpenFormModal(frmDefaultIndicatorIconsFromSet)
        Else
            frm.OpenChildForm(frmDefaultIndicatorIconsFromSet)
        End If
    End Sub

    Public Event UpdateGrid(sender As Object, e As EventArgs)
    Private Sub frmDefaultIndicatorIconsFromSet_UpdateGrid(sender As Object, e As EventArgs)
        ' Re-raised with Me as sender, so subscribers see the command rather than the form.
        RaiseEvent UpdateGrid(Me, New EventArgs)
    End Sub

End Class
