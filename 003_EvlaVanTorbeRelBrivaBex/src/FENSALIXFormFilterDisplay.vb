Imports System.ComponentModel
Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.VallaDor.CCCDataSetLibrary

''' <summary>
''' Dialog that shows the filter and description of one record and copies them, or the SQL that
''' loads the record list, to the clipboard.
''' </summary>
Public Class FENSALIXFormFilterDisplay
    Inherits FENSALIXBaseDialogForm

    Private m_row As FENSALIXDataRow
    Private m_DataEntryForm As ICCCDataEntryForm

    ''' <summary>
    ''' Returns an empty list, never Nothing, when there is no calling form.
    ''' </summary>
    Public Overrides Function GetHelpAdditionalContextDataSourceIDs() As System.Collections.Generic.IEnumerable(Of System.Guid)
        Dim lstDataSourceIDs As New System.Collections.Generic.List(Of System.Guid)
        If CallingForm IsNot Nothing Then
            lstDataSourceIDs.AddRange(FENSALIXHelpContextPanel.GetContextDefaultDataSourceIDs(CallingForm))
        End If
        Return lstDataSourceIDs
    End Function

    Public Overrides Function GetHelpAdditionalContexts() As System.Collections.Generic.IEnumerable(Of String)
        Dim strContexts As New System.Collections.Generic.List(Of String)
        If CallingForm IsNot Nothing Then
            strContexts.AddRange(FENSALIXHelpContextPanel.GetHelpDefaultContexts(CallingForm))
        End If
        Return strContexts
    End Function

    Public Sub New(ByVal row As FENSALIXDataRow, ByVal dataEntryForm As ICCCDataEntryForm)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.m_row = row
        m_DataEntryForm = dataEntryForm

        btnCopySQL.Image = BrivaBexResourcesLibrary.Copy
        btnCopyRowFilter.Image = BrivaBexResourcesLibrary.Copy
        btnCopyRowDesc.Image = BrivaBexResourcesLibrary.Copy

    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        ' The where clause is built once here. The Copy Row Filter button copies this text and
        ' does not rebuild it.
        Dim strWhere As String = GetRowSQLWhereClause(Me.m_row)

        Me.txtFilter.Text = strWhere

        ' Caption and description are joined with ": ". For example, "Orders" and "1042" give
        ' "Orders: 1042".
        Dim strRowDesc = Me.m_row.Table.DataSourceDefinitionRow.Caption & ": " & Me.m_row.GetRowDescription()

        Me.txtRowDesc.Text = strRowDesc

        Me.Text = "Row Filter For (" & strRowDesc & ")"

        ' The text boxes and title are filled before the base load runs, so Load handlers already
        ' see them.
        MyBase.OnLoad(e)

    End Sub


    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Close()

    End Sub

    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)

        ' Both Escape and Enter close the dialog, and the base handler still runs afterwards.
        If e.KeyCode = Keys.Escape Then

            Me.Close()

        ElseIf e.KeyCode = Keys.Enter Then

            Me.Close()

        End If

        MyBase.OnKeyDown(e)

    End Sub

    Private Sub btnCopySQL_Click(sender As Object, e As EventArgs) Handles btnCopySQL.Click

        ' This gets/builds the row filter from the details form explode row fields
        ' and does lookups for each row field specified in the "Load List Row Lookups" section
        ' of the data dictionary.  Does not bother with "Table Lookups" section fields
        ' because the row filter  should be the same, regardless of whether the user chooses
        ' "Show Table Lookups" in the explode/implode settings.
        Dim filter As FENSALIXDataViewDataSet = Me.m_DataEntryForm.DataRow.GetRowFilter(False, True)

        ' Add in the row filter for the clicked on row
        Dim dt As FENSALIXDataTable = DirectCast(Me.m_row.Table.Copy(), FENSALIXDataTable)
        ' This is set on the copy only, so the row's own table keeps its setting.
        dt.AllowSQLParameters = False
        ' This adds the clicked row to the filter. It must run before BuildSelectCommand, or the
        ' SQL would not be limited to that row.
        Me.m_DataEntryForm.AddColumnsForLoadingRowToEdit(filter, Me.m_row)

        Dim strSql As String = dt.TableAdapter.BuildSelectCommand(dt, dt.DataSourceDefinition, filter, dt.UseOfflineData, dt.GetDBInfoDataWillComeFrom(),
                                                                  dt.GetDBInfoQueryWillBeExecutedUsing()).CommandText
        Clipboard.SetText(strSql)

        FENSALIXMessagePresentation.ShowMessage("SQL copied to clipboard", "Copy SQL", Me, btnCopySQL, MessageIconType.InfoMessage)

    End Sub

    Private Sub btnCopyRowFilter_Click(sender As Object, e As EventArgs) Handles btnCopyRowFilter.Click

        Clipboard.SetText(txtFilter.Text)

        FENSALIXMessagePresentation.ShowMessage("Row Filter copied to clipboard", "Copy Row Filter", Me, btnCopyRowFilter, MessageIconType.InfoMessage)

    End Sub

    Private Sub btnCopyRowDesc_Click(sender As Object, e As EventArgs) Handles btnCopyRowDesc.Click

        Clipboard.SetText(txtRowDesc.Text)

        FENSALIXMessagePresentation.ShowMessage("Row Description copied to clipboard", "Copy Row Description", Me, btnCopyRowDesc, MessageIconType.InfoMessage)

    End Sub

End Class
