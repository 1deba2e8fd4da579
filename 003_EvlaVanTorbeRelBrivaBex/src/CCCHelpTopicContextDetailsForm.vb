Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' Details form for CCC_HelpTopicContext
''' </summary>
Public Class CCCHelpTopicContextDetailsForm

	Inherits CCCbaseDetailsForm(Of CCC_HelpTopicContextRow, CCCDataSet)


    Public Overrides Sub InitialiseFormForDataRow(ByVal Row As CCC_HelpTopicContextRow, ByVal MakeFieldsReadOnly As Boolean)

        MyBase.InitialiseFormForDataRow(Row, MakeFieldsReadOnly)

        ' The combo is filled before the default name is set, so with Current Context that name is
        ' already in the list.
        SetupCombo()

        ' A new record is initialised with the first context name of the current help context,
        ' so that a context name is already selected in the combo.
        If Row.RowState = DataRowState.Added Then
            ' An empty HelpContexts list leaves the new row without a context name.
            If CCCHelpContextPanel.HelpContexts.Count > 0 Then
                Row.ContextName = CCCHelpContextPanel.HelpContexts(0)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Sets up the content of the context control
    ''' </summary>
    Private Sub grpContextFilter_BindableValueChanged(sender As Object, e As EventArgs) Handles grpContextFilter.BindableValueChanged

        ' Unlike the data source form, this also runs during initialisation.
        SetupCombo()

    End Sub

    ''' <summary>
    ''' Sets up the content of the context name control
    ''' </summary>
    ''' <remarks>
    ''' The option All can be called on initialisation of the form or later.
    ''' If they call another option after the form has been initialised and we are giving them
    ''' an existing item to modifiy we must set the context of the context name control to meet the request of the
    ''' user to furnish the context name in the chosen context.
    ''' The user may choose to use All contexts after defining a new context name. This also needs to be handled.
    ''' </remarks>
    Private Sub SetupCombo()

        If DataRow Is Nothing Then Exit Sub

        With DataRow.Table
            Dim ContextNameLookupForColumn As CCCLookup = .CreateLookupForColumn(.ContextNameColumn, DataRow, Nothing, Nothing)

            If optContext.Checked Then

                Dim ScreenDataTable As CCC_ScreenDataTable = TryCast(ContextNameLookupForColumn.DataTable, CCC_ScreenDataTable)
                ' With Current Context the lookup holds only the current help context names; with
                ' All it stays as created.
                ContextNameLookupForColumn.DataTable.Clear(True)
                For Each ContextName As String In CCCHelpContextPanel.HelpContexts
                    ScreenDataTable.AddRow(ContextName, Nothing)
                Next

            End If

            ContextNameCccField.ReloadDropDownList(ContextNameLookupForColumn)

        End With

    End Sub

End Class
