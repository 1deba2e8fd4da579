Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' Details form for CCC_HelpTopicContextDataSource
''' </summary>
Public Class CCCHelpTopicContextDataSourceDetailsForm

	Inherits CCCbaseDetailsForm(Of CCC_HelpTopicContextDataSourceRow, CCCDataSet)

    Public Overrides Sub InitialiseFormForDataRow(ByVal Row As CCC_HelpTopicContextDataSourceRow, ByVal MakeFieldsReadOnly As Boolean)

        MyBase.InitialiseFormForDataRow(Row, MakeFieldsReadOnly)

        ' With no data sources in the current help context, Current Context would list nothing, so
        ' the form starts on All Contexts.
        If CCCHelpContextPanel.DataSourceIDs.Count = 0 Then
            optAll.Checked = True
        End If

        SetupCombo()

    End Sub

    Private Sub grpContextFilter_BindableValueChanged(sender As Object, e As EventArgs) Handles grpContextFilter.BindableValueChanged

        ' During initialisation SetupCombo runs once at the end of InitialiseFormForDataRow, so it
        ' is not built here too.
        If Not IsInitialisingFormForDataRow Then
            SetupCombo()
        End If

    End Sub

    ''' <summary>
    ''' Sets up the content of the context control
    ''' </summary>
    ''' <remarks>
    ''' The option All can be called on initialisation of the form or later.
    ''' If they call another option after the form has been initialised and we are giving them
    ''' an existing item to modifiy we must set the context of the Id controls to meet the request of the
    ''' user to furnish the Id in the chosen context.
    ''' The user may choose to use All contexts after defining a new Id. This also needs to be handled.
    ''' </remarks>
    Private Sub SetupCombo()

        If DataRow Is Nothing Then Exit Sub

        With DataRow.Table
            Dim LookupForColumn As CCCLookup = .CreateLookupForColumn(.DataSourceIDColumn, DataRow, Nothing, Nothing)

            Dim DataSourceDataTable As CCC_DataSourceDataTable = TryCast(LookupForColumn.DataTable, CCC_DataSourceDataTable)
            With DataSourceDataTable
                ' Cleared and marked unloaded on every call, so the reload does not keep data
                ' sources from the previous filter choice.
                .Clear()
                .HasLoadedData = False
            End With

            If optContext.Checked Then

                Dim DataSourceIDs As List(Of Guid) = CCCHelpContextPanel.DataSourceIDs

                If DataSourceIDs.Count = 0 Then
                    ' We want to set a filter to show Id=Guid.empty - no records
                    LookupForColumn.DataView.Filters.SetOrRemoveColumnFilter(DataSourceDataTable.DataSourceIDColumn, Guid.Empty)
                Else
                    ' Only data sources of the current help context; with All checked no filter is
                    ' set.
                    LookupForColumn.DataView.Filters.SetOrRemoveColumnFilter(DataSourceDataTable.DataSourceIDColumn,
                                                                             DataSourceIDs, FilterOperator.OperatorInList)

                End If

            End If

            DataSourceIDCccField.ReloadDropDownList(LookupForColumn)
        End With

    End Sub

End Class
