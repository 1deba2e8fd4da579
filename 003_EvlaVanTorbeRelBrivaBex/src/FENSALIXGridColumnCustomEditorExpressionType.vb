' Provides a grid column editor for an expression-type field, built on
' FENSALIXGridColumnCustomEditor. Initialise must run first: it hands the grid and column to the
' base and stores the operator column name and reload flag that later calls read.
' CreateEditControl builds a multi-column combo filled by BuildExpressionTypeDropDownList. Values
' go into the control through SetEditControlValue and back to the row through GetEditControlValue.
' OnGridFormattingRow rewrites each displayed cell's text through FormatValue.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXGridColumnCustomEditorExpressionType
    Inherits FENSALIXGridColumnCustomEditor

    ''' <summary>
    ''' Nothing or empty means the grid has no operator column. Len returns 0 for both, so every
    ''' operator check treats them the same way.
    ''' </summary>
    Private m_strOperatorColumnName As String
    Private m_GridAllowReloadData As Boolean

#Region "Initialisation"
    Public Sub New()
        ' no custom code
    End Sub

    Public Overloads Sub Initialise(Grid As Janus.Windows.GridEX.GridEX, _
                                    ExpressionTypeColumnName As String, OperatorColumnName As String, GridAllowReloadData As Boolean)
        MyBase.Initialise(Grid, ExpressionTypeColumnName, Nothing)
        ' The operator column name is kept here rather than passed to the base initialiser.
        m_strOperatorColumnName = OperatorColumnName
        m_GridAllowReloadData = GridAllowReloadData
    End Sub

#End Region

#Region "Create Edit Control"

    Overrides Function CreateEditControl(row As DataRow, AvailableWidth As Integer) As Windows.Forms.Control
        Dim fldMultiColumn As New Janus.Windows.GridEX.EditControls.MultiColumnCombo
        Dim optOperator As FilterOperator

        ' The operator defaults to 0 when no operator column is configured. Otherwise it is read
        ' from the row's operator cell and converted to FilterOperator.
        optOperator = 0
        If Len(m_strOperatorColumnName) > 0 Then
            optOperator = FENSALIXDataTypeConverter.Convert(Of FilterOperator)(row.Item(m_strOperatorColumnName))
        End If
        Select Case optOperator
            Case FilterOperator.OperatorBetween
                FENSALIXLookupFieldLibrary.BuildExpressionTypeDropDownList(False, m_GridAllowReloadData, False, fldMultiColumn)
            Case FilterOperator.OperatorInList
                FENSALIXLookupFieldLibrary.BuildExpressionTypeDropDownList(False, m_GridAllowReloadData, False, fldMultiColumn)
            Case FilterOperator.OperatorGreaterThan, FilterOperator.OperatorLessThan
                FENSALIXLookupFieldLibrary.BuildExpressionTypeDropDownList(False, m_GridAllowReloadData, False, fldMultiColumn)
            Case Else
                FENSALIXLookupFieldLibrary.BuildExpressionTypeDropDownList(False, m_GridAllowReloadData, False, fldMultiColumn)
        End Select

        ' The standard appearance is applied after the list is filled, and the combo is then
        ' handed back to the base.
        BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(fldMultiColumn)
        Return fldMultiColumn
    End Function

#End Region

#Region "Data Binding"

    Protected Overrides Sub SetEditControlValue(InitialValue As Object, ctl As Windows.Forms.Control, row As DataRow, _
                                                ColumnName As String, PlaceCursorAtEnd As Boolean)
        ' Both Nothing and DBNull reach the base as Nothing. Any other stored value is converted
        ' to Short first, so a stored 3 arrives as Short 3.
        If (InitialValue Is Nothing OrElse InitialValue Is DBNull.Value) Then
            MyBase.SetEditControlValue(Nothing, ctl, row, ColumnName, PlaceCursorAtEnd)
        Else
            MyBase.SetEditControlValue(CShort(InitialValue), ctl, row, ColumnName, PlaceCursorAtEnd)
        End If
    End Sub

    ''' <summary>What value to set in the data row for the given edit control and column</summary>
    Protected Overrides Function GetEditControlValue(ctl As Windows.Forms.Control, row As DataRow, fldType As FENSALIXFieldType) As Object
        ' The chosen kind is only written back once the row has an operator (or the grid has no
        ' operator column, as a bulk update's); otherwise the row gets Nothing.
        If Len(m_strOperatorColumnName) = 0 OrElse row.IsNull(m_strOperatorColumnName) = False Then
            Return FENSALIXFieldFactory.GetControlValue(ctl, fldType)
        Else
            Return Nothing
        End If
    End Function

    Protected Overrides Sub OnGridFormattingRow(sender As Object, e As Janus.Windows.GridEX.RowLoadEventArgs)
        Dim drRow As DataRow
        Dim cell As Janus.Windows.GridEX.GridEXCell

        'Find the appropriate row from the tb
        drRow = FENSALIXJanusGridExLibrary.FindDataRowForGridRow(e.Row)
        ' The cell is found by the base's ColumnName. If the grid has no such column, the row's
        ' text is left untouched.
        cell = e.Row.Cells.Item(ColumnName)
        If (cell IsNot Nothing) Then
            ' Blank cells pass Nothing, so FormatValue shows an empty string instead of a lookup.
            If FENSALIXBlankLibrary.IsBlank(cell.Value) Then
                cell.Text = FormatValue(Nothing, drRow)
            Else
                cell.Text = FormatValue(cell.Value, drRow)
            End If
        End If

    End Sub

    Public Overridable Function FormatValue(Value As Object, row As DataRow) As String
        ' An empty string is returned when no data row matched the grid row or the value is null.
        ' Otherwise the value is converted to Byte and mapped to its display text.
        If row IsNot Nothing AndAlso Value IsNot Nothing AndAlso Value IsNot DBNull.Value Then
            Return FENSALIXLookupFieldLibrary.GetExpressionTypeText(CByte(Value))
        End If
        Return ""
    End Function
#End Region

End Class
