' Two commands open the percentage expression wizard form, one to add a new percentage column and
' one to edit an existing column row. The add command binds the wizard to its own grid in
' new-record mode and always targets the column expression field. The edit command must first
' receive a table, an owner, the row to edit and the expression field to update through
' Initialise, because ExecuteCore reads these stored values. It then loads the row in edit mode
' behind a dummy navigator and reports the wizard's closing through WizardFinished.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXAddPercentageByWizardCommand
    Inherits CCCbaseGridCommand

    Public Sub New()
        MyBase.New()
        MyBase.SetProperties("Add Percentage...", "Add a New Percentage Column using a Wizard", BrivaBexResourcesLibrary.NewRecord, New Keys() {})
    End Sub
    Protected Overrides Sub ExecuteCore(ByVal ctl As System.Windows.Forms.Control)

        Dim WizFrm As FENSALIXPercentExpressionWizardForm
        WizFrm = FENSALIXObjectFactory.CreateObject(Of FENSALIXPercentExpressionWizardForm)(Me)
        ' The add path is fixed to the ColumnExpression field, while the edit path uses whichever
        ' field its caller chose.
        WizFrm.Initialise(FENSALIXPercentExpressionWizardForm.ReportColumnExpressionField.ColumnExpression)
        InitialiseForm(FormDataMode.NewRecord, Me.Grid, WizFrm)
        OpenChildForm(WizFrm)
    End Sub

End Class

Public Class FENSALIXEditPercentageByWizardCommand
    Inherits CCCbaseCommand

    Private m_ReportColumnToEdit As FENSALIX_Report_ColumnRow = Nothing
    Private m_ReportColumnExpressionFieldToUpdate As FENSALIXPercentExpressionWizardForm.ReportColumnExpressionField

    Public Sub New()
        MyBase.New()
        MyBase.SetProperties("%", "Add a New Percentage Column using a Wizard", Nothing, New Keys() {})
    End Sub
    ''' <summary>
    ''' Only Table and CommandOwner are checked. The row and field are stored as given, so a missing
    ''' row surfaces only when ExecuteCore loads it.
    ''' </summary>
    Public Overloads Sub Initialise(ByVal Table As FENSALIXDataTable, ByVal CommandOwner As ICCCCommandOwner, ByVal ReportColumnToEdit As FENSALIX_Report_ColumnRow, ByVal ReportColumnExpressionFieldToUpdate As FENSALIXPercentExpressionWizardForm.ReportColumnExpressionField)
        FENSALIXCheck.CheckNotNothing(Table, "Table")
        FENSALIXCheck.CheckNotNothing(CommandOwner, "CommandOwner")
        MyBase.Initialise(Table, CommandOwner)
        m_ReportColumnToEdit = ReportColumnToEdit
        m_ReportColumnExpressionFieldToUpdate = ReportColumnExpressionFieldToUpdate
    End Sub
    Protected Overrides Sub ExecuteCore(ByVal ctl As System.Windows.Forms.Control)


        Dim WizFrm As FENSALIXPercentExpressionWizardForm
        WizFrm = FENSALIXObjectFactory.CreateObject(Of FENSALIXPercentExpressionWizardForm)(Me)
        ' The handler is attached before the form opens so that every close of this wizard raises
        ' WizardFinished.
        AddHandler WizFrm.FormClosed, AddressOf WizardHasClosed
        WizFrm.Initialise(m_ReportColumnExpressionFieldToUpdate)
        ' The dummy navigator lets the form run in EditRecord mode without a real grid behind it,
        ' because the row comes straight from m_ReportColumnToEdit.
        Dim gn As FENSALIXDummyDataGridNavigator = FENSALIXObjectFactory.CreateObject(Of FENSALIXDummyDataGridNavigator)(Me)
        WizFrm.SetGridNavigator(FormDataMode.EditRecord, gn)

        WizFrm.InitialiseFormForDataRow(m_ReportColumnToEdit, False)

        OpenChildForm(WizFrm)
    End Sub

    Private Sub WizardHasClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        ' The wizard form is passed on as the sender, together with empty EventArgs in place of
        ' the close details.
        RaiseEvent WizardFinished(sender, New EventArgs)
    End Sub

    Public Event WizardFinished(ByVal sender As Object, ByVal e As System.EventArgs)
End Class
