' Sets up the editing form for a single data source column on top of the inherited form logic.
' InitialiseFormForDataRow locks or unlocks the column type, code data type and column name
' depending on whether the column is linked. It also sets the Field Order field's caption and
' required flag, and hooks the column type's ValueChanged event. SetupControls shows only the
' extra fields that suit the selected code data type; changing that selection re-runs it. Leaving
' the column name fills the caption, and Shift+Enter in the caption adds a line break.
Imports EvlaVan.TorbeRel.VallaDor
Imports Janus.Windows.EditControls
Imports Janus.Windows.GridEX.EditControls
Public Class CCCDataSourceManagerColumnDetails
  Inherits CCCDataSourceManagerColumnDetailsInner

  Public Overrides Sub InitialiseFormForDataRow(Row As CCC_DataSource_ColumnRow, MakeFieldsReadOnly As Boolean)
    MyBase.InitialiseFormForDataRow(Row, MakeFieldsReadOnly)

    SetupDropDownLists()

    ' Treats the column as linked if either the stored row or the value currently in the type
    ' control says so.
    If Row.ColumnType = ColumnType.LinkedColumn OrElse CType(CCCBlankLibrary.NoNull(CccColumnTypeControls1.ColumnTypeFENSALIXField.Value, Nothing), ColumnType) = ColumnType.LinkedColumn Then
      CccColumnTypeControls1.ColumnTypeFENSALIXField.IsReadOnlyOverride = True
      cboCodeDataType.ReadOnly = True
      ' Linked columns show the code data type label in the normal font; editable ones show it in
      ' bold.
      CodeDataTypeLabel.Font = Font
      fldDataSourceColumnName.IsReadOnlyOverride = True
    Else
      CccColumnTypeControls1.ColumnTypeFENSALIXField.IsReadOnlyOverride = False
      cboCodeDataType.ReadOnly = False
      CodeDataTypeLabel.Font = New Font(Font, FontStyle.Bold)
      fldDataSourceColumnName.IsReadOnlyOverride = False
    End If
    BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(cboCodeDataType)

    ' Assigning the WithEvents field attaches fldCaption_KeyDown to the caption's inner control.
    m_ctl = fldCaption.DataControl

    Me.AcceptButton = Nothing


    CccColumnLookupControls1.InitialiseControl()

    Dim DataSourceRow = DataSet.DataSource.Select().FirstOrDefault
    If DataSourceRow?.DataSourceObjectTypeForRow = DataSourceObjectType.Standard Then
      DefaultFieldOrderCCCField.CaptionOverride = "Field Order"
      DefaultFieldOrderCCCField.IsRequiredFieldOverride = True
    Else
      DefaultFieldOrderCCCField.CaptionOverride = Nothing
      DefaultFieldOrderCCCField.IsRequiredFieldOverride = False
    End If
    UpdateDefaultFieldOrderCCCField()

    ' Removing the handler before adding it keeps repeated initialisation from attaching it more
    ' than once.
    RemoveHandler Me.CccColumnTypeControls1.ColumnTypeFENSALIXField.ValueChanged, AddressOf CccColumnTypeControls1_ColumnTypeCCCField_OnValueChanged
    AddHandler Me.CccColumnTypeControls1.ColumnTypeFENSALIXField.ValueChanged, AddressOf CccColumnTypeControls1_ColumnTypeCCCField_OnValueChanged
  End Sub

  Private Sub CccColumnTypeControls1_ColumnTypeCCCField_OnValueChanged(sender As Object, e As EventArgs)
    UpdateDefaultFieldOrderCCCField()
  End Sub

  ''' <summary>
  ''' Only the first DataSource row counts. With an empty table the null-conditional result is
  ''' Nothing, so the Else branch clears the caption override and the required flag.
  ''' </summary>
  Private Sub UpdateDefaultFieldOrderCCCField()
    Dim DataSourceRow = DataSet.DataSource.Select().FirstOrDefault
    If DataSourceRow?.DataSourceObjectTypeForRow = DataSourceObjectType.Standard Then
      DefaultFieldOrderCCCField.CaptionOverride = "Field Order"
      DefaultFieldOrderCCCField.IsRequiredFieldOverride = True
    Else
      DefaultFieldOrderCCCField.CaptionOverride = Nothing
      DefaultFieldOrderCCCField.IsRequiredFieldOverride = False
    End If
  End Sub

  Private Sub fldDataSourceColumnName_Leave(sender As Object, e As EventArgs) Handles fldDataSourceColumnName.Leave
    ' Skips the update while the form is not yet created.
    If Me.Created Then
      ' A blank name leaves any existing caption unchanged.
      If fldDataSourceColumnName.Value IsNot Nothing Then
        fldCaption.Value = CCCFieldLibrary.ChangeDBColumnNameToCaption(CStr(fldDataSourceColumnName.Value))
      End If
    End If
  End Sub

  Private Sub SetupDropDownLists()
    DateTimeOptionsCCCField.ReloadDropDownList(CCCLookupFactory.GetLookupFromEnum(Of DateTimeOptions)(True, "DateTimeOptions"))
  End Sub

  Public Overrides Sub SetupControls()
    ' Exits when there is no row, the row is deleted or the form is disposed, so the base setup
    ' never reads a deleted row.
    If Me.DataRow Is Nothing OrElse Me.DataRow.RowState = DataRowState.Deleted OrElse IsDisposed Then Exit Sub
    MyBase.SetupControls()

    If Me.CCC_DataSource_ColumnDataTableBindingSource.IsBindingSuspended Then
      ' do nothing
    Else
      ' Setup the visibility of cutstom data type controls
      Dim CodeDataType As String = CStr(CCCBlankLibrary.NoNull(cboCodeDataType.SelectedValue, Nothing))
      If Len(CodeDataType) = 0 Then CodeDataType = ""

      ' For example, "System.String" shows the max length field and hides the date-time options;
      ' any other value hides both.
      MaxTextLengthCCCField.Visible = (CodeDataType = "System.String")
      DateTimeOptionsCCCField.Visible = (CodeDataType = "System.DateTime")
      CccColumnLookupControls1.SetupControls()

      CCCTrace.TraceMessage("SetupControls for Data Source Column form")
    End If
  End Sub

  Private Sub cboCodeDataType_SelectedItemChanged(sender As Object, e As EventArgs) Handles cboCodeDataType.SelectedItemChanged
    ' Ignores selection changes made while the base form is loading the row.
    If IsInitialisingFormForDataRow Then Exit Sub

    SetupControls()

    ' Only DBColumn columns of type String get the default length, and only when the length is
    ' blank.
    If DataRow.ColumnType = ColumnType.DBColumn AndAlso CStr(cboCodeDataType.SelectedValue) = "System.String" Then
      If CCCBlankLibrary.IsBlank(MaxTextLengthCCCField.Value) Then
        MaxTextLengthCCCField.Value = 4000 ' default value
      End If
    End If
  End Sub

  Private Sub cboCodeDataType_Validated(sender As Object, e As EventArgs) Handles cboCodeDataType.Validated
    CccColumnFormatControls1.SetupFormatControls()
  End Sub

  Private WithEvents m_ctl As Control

  Private Sub fldCaption_KeyDown(sender As Object, e As KeyEventArgs) Handles m_ctl.KeyDown
    ' Shift+Enter replaces the selection with CRLF and marks the key handled. A plain Enter is
    ' left alone.
    If e.Shift AndAlso e.KeyCode = Keys.Enter Then
      Dim eb As EditBox = TryCast(fldCaption.DataControl, EditBox)
      If eb IsNot Nothing Then
        eb.SelectedText = vbCrLf
        e.Handled = True
      End If
    End If
  End Sub
End Class
