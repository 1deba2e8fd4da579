''' <summary>
''' Edits a field with a NumericUpDown spinner in place of the base field's editor:
''' CreateEditControl builds it, SetControlValue loads a row value into it, GetControlValue reads it
''' back and AddControlValueChangedEventHandler wires its ValueChanged to the base
''' InternalControlValueChanged. Each read, write and hook first checks that the control is a
''' NumericUpDown or derives from one, and does nothing otherwise.
''' </summary>
<System.ComponentModel.ToolboxItem(False)> Public Class FENSALIXFieldSubReportIndent
    Inherits FENSALIXField

    Protected Overrides Function CreateEditControl(ColumnName As String, ControlType As VallaDor.FENSALIXFieldType, LookupType As VallaDor.LookupType?, LookupDatabaseLogicalName As String, LookupDataSourceName As String, LookupKeyField As String, MaxTextLength As Integer, CustomFormat As String, AvailableColumns As VallaDor.ICCCAvailableColumnList, Row As VallaDor.FENSALIXDataRow, MainDataTableName As String, ControlWidth As Integer, RangeMinValue As String, RangeMaxValue As String, LookupDataViewID As Guid?) As Windows.Forms.Control
        Dim ctl As New Windows.Forms.NumericUpDown
        ctl.DecimalPlaces = 2
        ctl.TextAlign = HorizontalAlignment.Right
        ' The spinner steps by 0.25 from 0 to 15 with two decimals (0.00, 0.25 … 15.00). All the
        ' lookup, range, width and format parameters are ignored.
        ctl.Increment = 0.25D
        ctl.Minimum = 0
        ctl.Maximum = 15
        Return ctl
    End Function

    Protected Overrides Function GetControlValue(Control As Windows.Forms.Control, fldType As VallaDor.FENSALIXFieldType) As Object
        Dim Value As Object = Nothing
        If VallaDor.FENSALIXTypeLibrary.IsSameOrInheritedFrom(Control.GetType, GetType(Windows.Forms.NumericUpDown)) Then
            Value = CType(Control, Windows.Forms.NumericUpDown).Value
        End If
        Return Value
    End Function

    Protected Overrides Sub SetControlValue(ctl As Windows.Forms.Control, Value As Object, Row As DataRow, BoundColumnName As String, PlaceCursorAtEnd As Boolean)
        If VallaDor.FENSALIXTypeLibrary.IsSameOrInheritedFrom(ctl.GetType, GetType(Windows.Forms.NumericUpDown)) Then
            With CType(ctl, Windows.Forms.NumericUpDown)
                ' A blank value shows as 0. Any other value must convert to Decimal, and setting a
                ' NumericUpDown outside 0 to 15 throws.
                If VallaDor.FENSALIXBlankLibrary.IsBlank(Value) Then
                    .Value = 0
                Else
                    .Value = CType(Value, Decimal)
                End If
            End With
        End If
    End Sub

    Protected Overrides Sub AddControlValueChangedEventHandler(Control As Windows.Forms.Control)
        If VallaDor.FENSALIXTypeLibrary.IsSameOrInheritedFrom(Control.GetType, GetType(Windows.Forms.NumericUpDown)) Then
            AddHandler CType(Control, Windows.Forms.NumericUpDown).ValueChanged, AddressOf InternalControlValueChanged
        End If
    End Sub

End Class
