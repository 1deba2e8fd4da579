' Validates the file and topic references of help topics, filters the form's help grid down to the
' topics that failed, and reports the outcome. ExecuteCore loads its own copy of the topics
' through a data view, then runs both validators on each row in title order. Every failure goes
' into one shared broken-rules list. The IDs of the failing rows become an in-list filter on the
' grid. GetIsEnabled first requires a core licence and only then defers to the base check.
Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.BrivaBex.BrivaBexResourcesLibrary

Public Class FENSALIXHelpValidateCommand
    Inherits CCCbaseGridCommand

    Public Sub New()
        MyBase.New
        SetProperties("Validate", "Validate all the Help Topics (Links, Images)", ValidateSmall)
    End Sub

    Protected Overrides Sub ExecuteCore(ctl As System.Windows.Forms.Control)

        Dim f As Form = ctl.FindForm
        Dim result As FENSALIXBrokenRulesList
        Dim dt As FENSALIX_HelpTopicDataTable
        Dim dv As FENSALIXDataViewDataSet
        Try
            f.Cursor = Cursors.WaitCursor
            result = New FENSALIXBrokenRulesList()

            dt = FENSALIXObjectFactory.CreateObject(Of FENSALIX_HelpTopicDataTable)()

            dv = FENSALIXDataViewDataSet.CreateDataView(dt)
            dv.Columns.AddDBColumns(False, False)

            ' When system help is editable, only fixed topics are loaded; otherwise only non-fixed
            ' ones are.
            If FENSALIX_HelpTopicDataTable.AllowEditSystemHelp Then
                dv.Filters.SetColumnFilter(dt.IsFixedColumn, True)
            Else
                dv.Filters.SetColumnFilter(dt.IsFixedColumn, False)
            End If

            dt.TableAdapter.Load(dt, dv)

            Dim invalidHelpTopicIDs As New List(Of Guid)
            For Each helpTopicRow In dt.Select.OrderBy(Function(r) r.Title)
                ' Taking a snapshot of the count shows whether this row's validators added rules.
                ' For example, if the count is 3 before and 5 after, this row's ID is recorded. A
                ' null HelpTopicID is recorded as the default Guid.
                Dim lastCount As Integer = result.Count
                FENSALIX_HelpTopicDataTable.ValidateHelpTopicFileIDs(helpTopicRow, result)
                FENSALIX_HelpTopicDataTable.ValidateHelpTopicIDs(helpTopicRow, result)
                If result.Count > lastCount Then
                    'Add this HelpTopicID to the filter
                    invalidHelpTopicIDs.Add(helpTopicRow.HelpTopicID.GetValueOrDefault)
                End If
            Next

            'Filter for 'invalid' HelpTopicIDs in the Main Help Grid on the form
            If Grid IsNot Nothing AndAlso Grid.DataView IsNot Nothing Then
                Dim gridDT As FENSALIX_HelpTopicDataTable = TryCast(Grid.DataTable, FENSALIX_HelpTopicDataTable)
                Dim gridDV As FENSALIXDataViewDataSet = Grid.DataView

                If invalidHelpTopicIDs.Count > 0 Then
                    ' Existing user expressions are cleared first, so an earlier validation filter
                    ' is not joined by And with the new in-list row.
                    gridDV.Filters.RemoveAllUserExpressions()
                    gridDV.Filters.AddRow(LogicAndOr.And,
                                                gridDT.HelpTopicIDColumn,
                                                FilterOperator.OperatorInList, invalidHelpTopicIDs, True)
                Else
                    ' With no failures, clearing alone stops a previous filter from hiding valid
                    ' topics.
                    gridDV.Filters.RemoveAllUserExpressions()
                End If
                ' Marks the grid's view as changed after either branch.
                Grid.SetDataViewAsChanged(True)
            End If

            ' The summary is inserted at index 0 so it appears ahead of the individual broken
            ' rules.
            If Not result.IsAllValid Then
                Dim message As String = "There are " & invalidHelpTopicIDs.Count.ToString & " invalid Links or Images." & vbCrLf &
                    "NOTE: The Help Topics with these invalid Links or Images are filtered for in the Help Grid above. " &
                    "(Click [X] to remove this filter)" & vbCrLf &
                    "NOTE: See also list of Invalid Links or Images below..."
                'Add the above message as the first 'broken rule'
                result.Insert(0, New FENSALIXBrokenRule(message, EnforcementLevel.WarningEnforcement))

                FENSALIXMessagePresentation.ShowValidationMessage(result, f, ctl)
            Else
                FENSALIXMessagePresentation.ShowMessage("All Help Topic Links and Images have been checked and they're all Valid", "Complete", f, ctl, MessageIconType.InfoMessage, MessageType.FadingMessage)
            End If
        Catch ex As Exception
            Throw
        Finally
            ' Runs after success and after a rethrown exception, so the wait cursor never sticks.
            f.Cursor = Cursors.Default
        End Try
    End Sub

    Public Overrides Function GetIsEnabled() As Boolean
        ' Without a core licence, the command stays disabled whatever the base class would return.
        If Not FENSALIXLicence.DoesHaveValidCoreLicence Then
            Return False
        End If
        Return MyBase.GetIsEnabled()
    End Function

End Class
