''' <summary>
''' Grid editor for a filter's operator column: a drop-down of the filter operators (by their
''' description), storing the operator's value.
''' </summary>
Public Class FENSALIXGridColumnCustomEditorFilterOperator
    Inherits FENSALIXGridColumnCustomEditor

    Public Overrides Function CreateEditControl(ByVal row As DataRow, ByVal AvailableWidth As Integer) As Control
        Dim Operators As FENSALIX_Reference_FilterOperatorDataTable = FENSALIXMetaData.GetFilterOperators()
        Dim cbo As New Janus.Windows.GridEX.EditControls.MultiColumnCombo With {.ComboStyle = Janus.Windows.GridEX.ComboStyle.DropDownList}
        cbo.SetDataBinding(Operators, "")
        Dim gcKey As Janus.Windows.GridEX.GridEXColumn = cbo.DropDownList.Columns.Add(Operators._OperatorColumn.ColumnName, Janus.Windows.GridEX.ColumnType.Text, Janus.Windows.GridEX.EditType.NoEdit)
        gcKey.Key = Operators._OperatorColumn.ColumnName
        gcKey.Visible = False
        Dim gcCaption As Janus.Windows.GridEX.GridEXColumn = cbo.DropDownList.Columns.Add(Operators.DescriptionColumn.ColumnName, Janus.Windows.GridEX.ColumnType.Text, Janus.Windows.GridEX.EditType.NoEdit)
        gcCaption.Key = Operators.DescriptionColumn.ColumnName
        gcCaption.Caption = "Operator"
        gcCaption.Width = Math.Max(AvailableWidth, 140)
        cbo.ValueMember = Operators._OperatorColumn.ColumnName
        cbo.DisplayMember = Operators.DescriptionColumn.ColumnName
        Return cbo
    End Function

End Class
