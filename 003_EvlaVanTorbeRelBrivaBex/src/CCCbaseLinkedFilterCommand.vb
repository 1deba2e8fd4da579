Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' A grid command that filters the grid's rows through a linked table: the user ticks rows of the
''' linked filter table (e.g. permission groups), the child table (e.g. group-user links) maps
''' those to the grid's keys, and the grid is filtered to the keys found. A secondary linked table,
''' where a subclass gives one, is offered in the same list.
''' </summary>
Public MustInherit Class CCCbaseLinkedFilterCommand
    Inherits CCCbaseGridCommand

    Protected MustOverride Function GetLinkedFilterNiceName() As String
    Protected MustOverride Function GetLinkedFilterPKColumnName() As String
    Protected MustOverride Function GetLoadedLinkedFilterFormDataTable() As CCCDataTable
    Protected MustOverride Function GetLoadedChildDataTable() As CCCDataTable
    Protected MustOverride Function GetLinkedFilterDescription() As String
    Protected MustOverride Function GetLinkedFilterFormDataViewDataSet(ByVal Table As CCCDataTable) As FENSALIXDataViewDataSet
    Protected MustOverride Function GetLoadedSecondaryLinkedFilterFormDataTable() As CCCDataTable
    Protected MustOverride Function GetSecondaryLinkedFilterDescriptionColumnName() As String
    Protected MustOverride Function GetSecondaryLinkedFilterPKColumnName() As String
    Protected MustOverride Function GetSecondaryLinkedFilterNiceName() As String
    Protected MustOverride Function GetAdditionalLinkedFilterDescription() As String

    Protected Overrides Function GetCommandName() As String
        Return "Filter by " & GetLinkedFilterNiceName()
    End Function

    Protected Overrides Function GetCommandDescription() As String
        Dim strAdditional As String = GetAdditionalLinkedFilterDescription()
        If Len(strAdditional) > 0 Then Return GetLinkedFilterDescription() & " " & strAdditional
        Return GetLinkedFilterDescription()
    End Function

    Private Class LinkedItem
        Public PKColumnName As String
        Public PKValue As Object
        Public Caption As String
        Public Overrides Function ToString() As String
            Return Caption
        End Function
    End Class

    ''' <summary>
    ''' The caption of a linked row: its named description column, else the loaded non-key values.
    ''' </summary>
    Private Shared Function GetRowCaption(ByVal Row As DataRow, ByVal PKColumnName As String, ByVal DescriptionColumnName As String) As String
        If Len(DescriptionColumnName) > 0 AndAlso Row.Table.Columns.Contains(DescriptionColumnName) Then
            Return Row(DescriptionColumnName).ToString()
        End If
        Dim lstParts As New List(Of String)
        For Each col As DataColumn In Row.Table.Columns
            If col.ColumnName <> PKColumnName AndAlso Not IsDBNull(Row(col)) AndAlso col.DataType IsNot GetType(Guid) Then
                lstParts.Add(Row(col).ToString())
            End If
        Next
        Return String.Join(", ", lstParts)
    End Function

    Private Shared Sub AddItems(ByVal lst As CheckedListBox, ByVal Table As DataTable, ByVal PKColumnName As String, ByVal DescriptionColumnName As String, ByVal NiceName As String)
        If Table Is Nothing OrElse Len(PKColumnName) = 0 Then Exit Sub
        For Each Row As DataRow In Table.Rows
            If Row.RowState <> DataRowState.Deleted Then
                Dim strCaption As String = GetRowCaption(Row, PKColumnName, DescriptionColumnName)
                If Len(NiceName) > 0 Then strCaption = NiceName & ": " & strCaption
                lst.Items.Add(New LinkedItem With {.PKColumnName = PKColumnName, .PKValue = Row(PKColumnName), .Caption = strCaption})
            End If
        Next
    End Sub

    ''' <summary>
    ''' Shows the linked rows to tick; Nothing when cancelled.
    ''' </summary>
    Protected Overridable Function PickLinkedRows(ByVal ctl As Control) As List(Of Object())
        Dim lst As New CheckedListBox With {.Dock = DockStyle.Fill, .CheckOnClick = True, .IntegralHeight = False}
        AddItems(lst, GetLoadedLinkedFilterFormDataTable(), GetLinkedFilterPKColumnName(), Nothing, Nothing)
        AddItems(lst, GetLoadedSecondaryLinkedFilterFormDataTable(), GetSecondaryLinkedFilterPKColumnName(), GetSecondaryLinkedFilterDescriptionColumnName(), GetSecondaryLinkedFilterNiceName())

        Using frm As New Form With {.Text = GetCommandName(), .Width = 360, .Height = 420, .StartPosition = FormStartPosition.CenterParent,
                                    .MinimizeBox = False, .MaximizeBox = False, .ShowInTaskbar = False}
            Dim lbl As New Label With {.Dock = DockStyle.Top, .Height = 36, .Text = GetCommandDescription()}
            Dim pnl As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 34, .FlowDirection = FlowDirection.RightToLeft}
            Dim btnCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}
            Dim btnOK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK}
            pnl.Controls.AddRange(New Control() {btnCancel, btnOK})
            frm.Controls.AddRange(New Control() {lst, lbl, pnl})
            frm.AcceptButton = btnOK
            frm.CancelButton = btnCancel
            If frm.ShowDialog(If(ctl IsNot Nothing, ctl.FindForm(), Nothing)) <> DialogResult.OK Then Return Nothing
        End Using

        Dim lstPicked As New List(Of Object())
        For Each itm As LinkedItem In lst.CheckedItems
            lstPicked.Add(New Object() {itm.PKColumnName, itm.PKValue})
        Next
        Return lstPicked
    End Function

    Protected Overrides Sub ExecuteCore(ByVal ctl As System.Windows.Forms.Control)
        If Grid Is Nothing OrElse Grid.DataTable Is Nothing OrElse Grid.DataView Is Nothing Then Exit Sub
        Dim lstPicked As List(Of Object()) = PickLinkedRows(ctl)
        If lstPicked Is Nothing OrElse lstPicked.Count = 0 Then Exit Sub

        ' The grid's key, looked up in the child rows whose link column holds a picked value.
        Dim GridPK As DataColumn = Grid.DataTable.PrimaryKey(0)
        Dim Child As CCCDataTable = GetLoadedChildDataTable()
        Dim lstKeys As New List(Of Object)
        For Each Row As DataRow In Child.Rows
            If Row.RowState = DataRowState.Deleted Then Continue For
            For Each Picked As Object() In lstPicked
                Dim strColumn As String = CStr(Picked(0))
                If Child.Columns.Contains(strColumn) AndAlso Object.Equals(Row(strColumn), Picked(1)) Then
                    Dim Key As Object = Row(GridPK.ColumnName)
                    If Not IsDBNull(Key) AndAlso Not lstKeys.Contains(Key) Then lstKeys.Add(Key)
                End If
            Next
        Next

        Grid.DataView.Filters.SetColumnFilter(GridPK, lstKeys, FilterOperator.OperatorInList)
        Grid.SetDataViewAsChanged(True)
    End Sub

End Class
