' Lets the user choose which data source links (application screens) a report is tied to, by
' moving rows between an available grid and a selected grid. On arrival the step fills the
' checkbox caption and screen label from the data source row and restores the stored link flag. It
' clears the allocated links when the report is not linked to application screens, then binds both
' grids through SetupGrids. Allocate and unallocate events edit MyReportDefinition.AllocatedLinks
' and then rebind, so both grids are always rebuilt from that shared table. Moving forward
' validates each selected link, while moving back or cancelling stores the flags without
' validation.
Imports System.ComponentModel
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXReportBuilderStep_PickApplicationScreens

#Region " Properties "
    Protected Overrides Sub OnWizardStepInitialised(sender As Object, e As EventArgs)
        MyBase.OnWizardStepInitialised(sender, e)

        ScreenAllocateUnallocate.SetAvailableAllocatedGrids(grdAvailableScreens, grdSelectedScreens, True, True)
    End Sub

    Public ReadOnly Property MyDataSourceDefinition() As FENSALIXDataSourceDataSet
        Get
            Return MyReportDefinition.GetDataSourceDefinition
        End Get
    End Property

#End Region

#Region " Overrides Wizards Methods "

    Protected Overrides Sub OnWizardArriveAtStep(ByVal sender As Object, ByVal e As WizardArgs)

        With MyDataSourceDefinition.DataSourceRow
            'Set checkbox text correctly based on datasource
            Dim strText As String = chkIsLinkedToDataSourceScreens.Text
            ' The caption is overwritten with the replaced text, so after the first arrival the
            ' placeholder is gone and later arrivals leave the caption unchanged.
            strText = strText.Replace("<datasource>", .Caption)
            chkIsLinkedToDataSourceScreens.Text = strText

            ' Len returns 0 for Nothing as well as for an empty string. Each comma-separated
            ' screen name is turned into a friendly name, quoted and comma-joined, then prefixed
            ' with "- ", giving a label such as - 'A','B'.
            If Len(.ApplicationScreens) > 0 Then
                Dim Sb As New Text.StringBuilder
                For Each strScreen In .ApplicationScreens.Split(","c)
                    If Sb.Length > 0 Then
                        Sb.Append(",")
                    End If
                    Sb.AppendFormat("'{0}'", FENSALIXStringLibrary.ChangeNameToFriendlyName(strScreen))
                Next
                lblAppScreens.Text = String.Format("- {0}", Sb.ToString)
            Else
                lblAppScreens.Text = ""
            End If
        End With

        ' This runs after the caption replacement and before the checkbox state is restored.
        MyWizard.SetTextBasedOnWizardTypeFromControl(Me)

        With MyReportDefinition.Report(0)

            'Need to see if Link to Datasource Screens
            If .IsLinkedToDataSourceScreens.HasValue Then
                chkIsLinkedToDataSourceScreens.Checked = .IsLinkedToDataSourceScreens.Value
            Else
                ' A report with no stored value defaults to being linked to the data source
                ' screens.
                chkIsLinkedToDataSourceScreens.Checked = True
            End If

        End With

        With MyReportDefinition
            'Removed linked Application screens allocations if user has chosen not to link to application screens
            If Not .ReportRow.IsLinkedToApplicationScreens.GetValueOrDefault Then
                .AllocatedLinks.Clear()
            End If
        End With

        SetupGrids()

        ' When the report replaces an existing one, the whole step is shown but cannot be edited.
        If MyReportDefinition.ReportRow.ReportIDToReplace.HasValue Then
            Me.Enabled = False
        End If

    End Sub

    Protected Overrides Sub OnWizardValidateStep(ByVal sender As Object, ByVal e As WizardArgs)
        ' ValidateStep stores the data itself, but only when the rules pass. Going back stores the
        ' data unconditionally.
        If e.Direction = NavigationDirection.Forward Then
            e.BrokenRules.AppendRules(ValidateStep())
        Else
            StoreData()
        End If
    End Sub

    Protected Overrides Sub OnWizardCancelStep(ByVal sender As Object, ByVal e As WizardArgs)
        StoreData()
    End Sub

#End Region

#Region " Methods "

    ''' <summary>
    ''' Checks every row in the selected grid against the report's data source, so links made
    ''' invalid by later edits to the data source or its parents are reported.
    ''' </summary>
    Private Function ValidateStep() As FENSALIXBrokenRulesList

        Dim brkRules As New FENSALIXBrokenRulesList
        Dim drv As Janus.Windows.GridEX.GridEXRow()
        Dim LinkData As FENSALIX_vDataSourceLinkRow

        If grdSelectedScreens.RecordCount > 0 Then
            'Each allocated link needs to check that the screens is still a valid screen for the link - especially after any
            'modifications to the data sources links or parent data sources

            drv = grdSelectedScreens.GetDataRows
            For ix As Integer = 0 To drv.Length - 1
                ' The grid row's DataRowView is unwrapped to the typed link row that the validator
                ' expects.
                LinkData = TryCast(CType(drv(ix).DataRow, DataRowView).Row, FENSALIX_vDataSourceLinkRow)
                brkRules.Add(MyReportDefinition.AllocatedLinks.ValidateLinkedDataSource(MyReportDefinition.Report(0).DataSourceID.Value, LinkData))
            Next
        End If

        ' Warnings do not block storing; only rules that fail validity do.
        If brkRules.IsAllValidAllowWarnings Then
            StoreData()
        End If

        Return brkRules

    End Function

    Private Sub StoreData()
        With MyReportDefinition.Report(0)
            .IsLinkedToDataSourceScreens = chkIsLinkedToDataSourceScreens.Checked
            ' The flag follows the selected grid's row count, not the AllocatedLinks table
            ' directly.
            .IsLinkedToApplicationScreens = (grdSelectedScreens.RecordCount > 0)
        End With
    End Sub

#End Region

#Region " Setup Grids "

    ''' <summary>
    ''' Builds a list of the allocated DataSourceLinkIDs. The same list is used to query the links
    ''' with False for the available grid and True for the selected grid. Binding keeps the current
    ''' row position across rebinds.
    ''' </summary>
    Private Sub SetupGrids()

        'Work out the datasource links that are in use
        Dim strFilter As String = FENSALIXDataSetLibrary.GetListFromColumn(MyReportDefinition.AllocatedLinks.DataSourceLinkIDColumn, False, False)
        Dim DataSourceID = MyReportDefinition.Report(0).DataSourceID.Value
        Dim DT = FENSALIX_vDataSourceLinkDataTable.GetDataSourceLinks(strFilter, DataSourceID, False)

        'The data view is the one that is going to be filtered
        FENSALIXJanusGridExLibrary.SetDataBindingKeepRowPosition(grdAvailableScreens, DT, "")

        If DT.Count > 0 Then
            'Select the first row in the Repeat Selection Grid
            If grdAvailableScreens.GetRow.RowType = Janus.Windows.GridEX.RowType.TotalRow Then
                ScreenAllocateUnallocate.btnRight.Enabled = False
            Else
                ScreenAllocateUnallocate.btnRight.Enabled = True
            End If
        End If

        ' With no allocations, the selected grid is unbound rather than queried. In that case the
        ' left button keeps its previous state.
        If Len(strFilter) > 0 Then
            DT = FENSALIX_vDataSourceLinkDataTable.GetDataSourceLinks(strFilter, DataSourceID, True)
            FENSALIXJanusGridExLibrary.SetDataBindingKeepRowPosition(grdSelectedScreens, DT, "")
            Dim grdRow = grdSelectedScreens.GetRow
            If grdRow Is Nothing OrElse grdRow.RowType = Janus.Windows.GridEX.RowType.TotalRow Then
                ScreenAllocateUnallocate.btnLeft.Enabled = False
            Else
                ScreenAllocateUnallocate.btnLeft.Enabled = True
            End If
        Else
            grdSelectedScreens.SetDataBinding(Nothing, "")
        End If

    End Sub

    ''' <summary>
    ''' The AllocatedLinks table is changed first, because SetupGrids derives both grids from it.
    ''' </summary>
    Private Sub Screen_AllocateUnallocate(sender As Object, e As FENSALIXAllocateUnallocate.FENSALIXAllocateUnallocateEventArgs) Handles ScreenAllocateUnallocate.AllocateUnallocate
        AllocateUnallocateApplicationScreens(e.Direction)
        SetupGrids()
    End Sub

    Private Sub AllocateUnallocateApplicationScreens(Direction As FENSALIXDataSetLibrary.CCCMoveAllocatedRows)
        ' Allocating adds one AllocatedLink row per selected available row, keyed by its
        ' DataSourceLinkID. Any other direction removes the matching AllocatedLink row for each
        ' selected row in the selected grid.
        If Direction = FENSALIXDataSetLibrary.CCCMoveAllocatedRows.AllocateSelectedRow Then
            Dim LinkData As FENSALIX_vDataSourceLinkRow
            Dim drv = FENSALIXJanusGridExLibrary.GetDataRowsFromSelectedItems(grdAvailableScreens.SelectedItems)
            For Each drw As DataRow In drv
                LinkData = CType(drw, FENSALIX_vDataSourceLinkRow)

                'Creates a NEW datarow in the list of selected application screens
                MyReportDefinition.AllocatedLinks.AddFENSALIX_Report_AllocatedLinkRow(LinkData.DataSourceLinkID.Value)
            Next
        Else
            Dim LinkData As FENSALIX_vDataSourceLinkRow
            Dim drv = FENSALIXJanusGridExLibrary.GetDataRowsFromSelectedItems(grdSelectedScreens.SelectedItems)
            For Each drw As DataRow In drv
                LinkData = CType(drw, FENSALIX_vDataSourceLinkRow)

                'Get the FENSALIX_Report_AllocatedLink row to be deleted
                MyReportDefinition.AllocatedLinks.RemoveRowByDataSourceLinkID(LinkData.DataSourceLinkID.Value)
            Next
        End If
    End Sub

    Private Sub chkIsLinkedToDataSourceScreens_CheckedChanged(sender As Object, e As EventArgs) Handles chkIsLinkedToDataSourceScreens.CheckedChanged
        ' The screens label is greyed out whenever the data source link is unticked.
        lblAppScreens.Enabled = chkIsLinkedToDataSourceScreens.Checked
    End Sub

    Private Sub grdAvailableScreens_MouseDown(sender As Object, e As MouseEventArgs) Handles grdAvailableScreens.MouseDown
        Dim area As Janus.Windows.GridEX.GridArea = grdAvailableScreens.HitTest()
        ' Clicking empty grid space disables the move button. Clicking any grid area enables it
        ' again.
        If area = Janus.Windows.GridEX.GridArea.Nowhere Then
            ScreenAllocateUnallocate.btnRight.Enabled = False
        Else
            ScreenAllocateUnallocate.btnRight.Enabled = True
        End If
    End Sub

    Private Sub grdAvailableScreens_FormattingRow(sender As Object, e As Janus.Windows.GridEX.RowLoadEventArgs) Handles grdAvailableScreens.FormattingRow
        ' Only the displayed cell text is changed. The column names must exist in the bound link
        ' table.
        e.Row.Cells("ParentApplicationScreens").Text = GetAppScreenText(e.Row.Cells("ParentApplicationScreens").Text)
        e.Row.Cells("ChildKeyFields").Text = GetLinkedByText(e.Row.Cells("ChildKeyFields").Text, e.Row.Cells("ParentKeyFields").Text)
    End Sub

    Private Sub grdSelectedScreens_MouseDown(sender As Object, e As MouseEventArgs) Handles grdSelectedScreens.MouseDown
        Dim area As Janus.Windows.GridEX.GridArea = grdSelectedScreens.HitTest()
        If area = Janus.Windows.GridEX.GridArea.Nowhere Then
            ScreenAllocateUnallocate.btnLeft.Enabled = False
        Else
            ScreenAllocateUnallocate.btnLeft.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Uses the same display formatting as the available grid, so both lists read alike.
    ''' </summary>
    Private Sub grdSelectedScreens_FormattingRow(sender As Object, e As Janus.Windows.GridEX.RowLoadEventArgs) Handles grdSelectedScreens.FormattingRow
        e.Row.Cells("ParentApplicationScreens").Text = GetAppScreenText(e.Row.Cells("ParentApplicationScreens").Text)
        e.Row.Cells("ChildKeyFields").Text = GetLinkedByText(e.Row.Cells("ChildKeyFields").Text, e.Row.Cells("ParentKeyFields").Text)
    End Sub

    ''' <summary>
    ''' Returns "" unless both key lists are non-empty. Each side becomes a quoted friendly-name
    ''' list. For example, if the child and parent lists format to the same text, such as 'Id', only
    ''' one copy is returned; otherwise the result is child - parent.
    ''' </summary>
    Private Function GetLinkedByText(strChildCols As String, strParentCols As String) As String
        If Len(strChildCols) > 0 AndAlso Len(strParentCols) > 0 Then
            Dim SbChild As New Text.StringBuilder
            Dim SbParent As New Text.StringBuilder

            For Each strCol In strChildCols.Split(","c)
                If SbChild.Length > 0 Then
                    SbChild.Append(",")
                End If
                SbChild.AppendFormat("'{0}'", FENSALIXStringLibrary.ChangeNameToFriendlyName(strCol))
            Next

            For Each strCol In strParentCols.Split(","c)
                If SbParent.Length > 0 Then
                    SbParent.Append(",")
                End If
                SbParent.AppendFormat("'{0}'", FENSALIXStringLibrary.ChangeNameToFriendlyName(strCol))
            Next

            Dim strChild = SbChild.ToString
            Dim strParent = SbParent.ToString

            ' The comparison is made on the formatted text and ignores case.
            If String.Compare(strChild, strParent, StringComparison.OrdinalIgnoreCase) = 0 Then
                Return strChild
            Else
                Return strChild & " - " & strParent
            End If
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Maps a single screen name to its friendly form. Nothing or empty text gives "".
    ''' </summary>
    Private Function GetAppScreenText(strScreen As String) As String
        If Len(strScreen) > 0 Then
            Return FENSALIXStringLibrary.ChangeNameToFriendlyName(strScreen)
        Else
            Return ""
        End If
    End Function

#End Region

End Class
