' A details form that edits a dashboard tab row as a tab template. When the form is set up for a
' row, it loads the template data for that row's TabID into the dataset that owns the row. For a
' newly added row, it also marks the row as a template and creates a template row if none was
' loaded. Validation copies the name field into the first template row before the base rules run.
' On load, it creates replace-tab and edit-template commands, registers them and binds them to two
' buttons.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXDashboardTemplateDetails
    Inherits CCCbaseDetailsForm(Of FENSALIX_Dashboard_TabRow, FENSALIXDashboardTabTemplateDataSet)

    ''' <summary>
    ''' This is the dataset that owns the bound row's table, so the template rows loaded here live
    ''' beside the tab row being edited.
    ''' </summary>
    Private ReadOnly Property TabTemplateDataSet() As FENSALIXDashboardTabTemplateDataSet
        Get
            Return DirectCast(DataRow.Table.DataSet, FENSALIXDashboardTabTemplateDataSet)
        End Get
    End Property


    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)
        SetUpCustomCommands()
    End Sub

    Public Overrides Sub SetGridNavigator(FormDataMode As FormDataMode, DataGridNavigator As ICCCDataGridNavigator)
        MyBase.SetGridNavigator(FormDataMode, DataGridNavigator)
    End Sub

    Public Overrides Sub InitialiseFormForDataRow(Row As VallaDor.FENSALIX_Dashboard_TabRow, MakeFieldsReadOnly As Boolean)
        MyBase.InitialiseFormForDataRow(Row, MakeFieldsReadOnly)

        'Always load the change dashboard datatable as we dont have 1 to 1 between current dashboard and template 
        TabTemplateDataSet.LoadTemplateData(DataRow.TabID.Value)

        ' Defaults apply only to new rows. If no template row was loaded for this TabID, one is
        ' created so that ValidateForm always has an element at index 0.
        If DataRow.RowState = DataRowState.Added Then
            DataRow.IsTabTemplate = True
            DataRow.TabOrder = 1
            If TabTemplateDataSet.TabTemplate.Rows.Count = 0 Then
                Dim TabTemplate As FENSALIX_Dashboard_TabTemplateRow = TabTemplateDataSet.TabTemplate.NewRowWithDefaults
                TabTemplate.TabID = DataRow.TabID
                TabTemplateDataSet.TabTemplate.Rows.Add(TabTemplate)
            End If
        End If
       
    End Sub

    Protected Friend Overrides Function ValidateForm() As VallaDor.FENSALIXBrokenRulesList
        Dim FENSALIXBrokenRules As New FENSALIXBrokenRulesList
       
        'none of the business rules are applied to a field which makes things much easier.
        TabTemplateDataSet.TabTemplate(0).Name = cfcName.Value

        FENSALIXBrokenRules.AddRange(MyBase.ValidateForm())
        Return FENSALIXBrokenRules
    End Function

    Private Sub SetUpCustomCommands()
        SetUpCustomButtonCommands()
        ' This runs after the custom commands are added to Commands, so the setup includes them.
        CallSetupCommands()
    End Sub

    Protected Overridable Sub SetUpCustomButtonCommands()
        ' Each command comes from the object factory, is added to Commands and is then bound to
        ' its button.
        Dim BtnReplaceTabOnDashboard As FENSALIXReplaceTabOnDashboardCommand = VallaDor.FENSALIXObjectFactory.CreateObject(Of FENSALIXReplaceTabOnDashboardCommand)()
        Dim BtnEditTemplate As FENSALIXEditTabTemplateCommand = VallaDor.FENSALIXObjectFactory.CreateObject(Of FENSALIXEditTabTemplateCommand)()
        Commands.Add(BtnReplaceTabOnDashboard)
        Commands.Add(BtnEditTemplate)
        cbtnCopyTo.Command = BtnReplaceTabOnDashboard
        cbtnEdit.Command = BtnEditTemplate
    End Sub

End Class
