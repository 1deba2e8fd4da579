' Edit form for one data view column row. On initialisation it treats the view as an audit view
' when the main data view row has a ReportID. It then loads the available-column combo from the
' dataset, allowing linked data source columns only when opened from FENSALIXDataViewSettings, and
' builds the column-set lookup. After loading, picking a column copies that column's details into
' the row. The width buttons clear auto-adjust and write one width to both the row and its field,
' so the two stay in step.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXViewSettingsColumnDetails
    Inherits CCCbaseDetailsForm(Of FENSALIX_DataView_ColumnRow, FENSALIXDataViewDataSet)

    Private cItem As FENSALIXCacheItem

    Public Overrides Sub InitialiseFormForDataRow(Row As FENSALIX_DataView_ColumnRow, MakeFieldsReadOnly As Boolean)
        MyBase.InitialiseFormForDataRow(Row, MakeFieldsReadOnly)

        Dim blnIsAuditView As Boolean = False

        Dim ds As FENSALIXDataViewDataSet = DataSet
        ' A ReportID on the main data view row marks an audit view, and in that case the caption
        ' is made read-only below.
        If ds.GetMainDataViewRow.ReportID.HasValue Then
            blnIsAuditView = True
        End If

        ' Only string columns unlock the multi-line option. For any other type its read-only state
        ' is left as the base class set it.
        If Row.AvailableColumn IsNot Nothing AndAlso Row.AvailableColumn.CodeDataType = "System.String" Then
            IsMultiLineFENSALIXField.IsReadOnlyOverride = False
        End If

        Dim allowLinkedDSColumn = False
        ' Linked data source columns are allowed only when opened from FENSALIXDataViewSettings.
        If TypeOf (CallingForm) Is FENSALIXDataViewSettings Then
            allowLinkedDSColumn = DirectCast(CallingForm, FENSALIXDataViewSettings).GetAllowLinkedDataSourceColumns
        End If
        ' Clearing the value before Initialise and setting it afterwards selects the row's column
        ' against the newly loaded list.
        FensalixAvailableColumnComboNew1.SelectedValue = Nothing
        FensalixAvailableColumnComboNew1.Initialise(ds.GetAvailableColumnList, Nothing, AvailableColumnPermissionMode.AllVisible, allowLinkedDSColumn)
        FensalixAvailableColumnComboNew1.SelectedValue = Row.DataViewColumnName

        ' A fixed column cannot change its source column. A null IsFixed counts as not fixed.
        FensalixAvailableColumnComboNew1.ReadOnly = Row.IsFixed.GetValueOrDefault

        CaptionFENSALIXField.IsReadOnlyOverride = blnIsAuditView

        SetupCombo()
    End Sub

    Private Sub SetupCombo()

        ' The values come from the original dataset's column table. With no original dataset, the
        ' lookup is left as it was.
        If DataRow.Table.DataSet.OriginalDataSet IsNot Nothing Then
            Dim ds = TryCast(DataRow.Table.DataSet.OriginalDataSet, FENSALIXDataViewDataSet)

            Dim ColumnSetValues As New List(Of String)
            For Each dr As FENSALIX_DataView_ColumnRow In ds.Tables("CCC_DataView_Column").Rows
                If FENSALIXBlankLibrary.IsBlank(dr.ColumnSets) Then Continue For
                Dim lowerCaseVersion = dr.ColumnSets.ToLower
                ' Duplicates are dropped without regard to case, and the first spelling seen is
                ' kept. For example, "Main" followed by "MAIN" gives only "Main".
                If ColumnSetValues.ConvertAll(Function(low) low.ToLowerInvariant).ToList.Contains(lowerCaseVersion) Then
                    Continue For
                End If
                ColumnSetValues.Add(dr.ColumnSets)
            Next


            ColumnColumnSets.Lookup = FENSALIXLookupFactory.GetSimpleLookup("ColumnSets", ColumnSetValues.Distinct.ToArray)
        End If
    End Sub


    Private Sub FensalixAvailableColumnComboNew1_SelectedValueChanged(sender As Object, e As EventArgs) Handles FensalixAvailableColumnComboNew1.SelectedValueChanged
        ' Changes raised while the form loads are ignored, so setting the initial selection does
        ' not overwrite the row.
        If IsInitialisingFormForDataRow Then Return


        Dim SelectedColumn = FensalixAvailableColumnComboNew1.GetSelectedRow(Of FENSALIX_DataSource_ColumnRow)
        If Not (SelectedColumn Is Nothing) Then
            FENSALIX_DataView_ColumnDataTable.UpdateRowFromAvailableColumn(DataRow, SelectedColumn)
        End If

    End Sub


    Private Sub UseIndicatorIconFENSALIXField_ValueChanged(sender As Object, e As EventArgs) Handles UseIndicatorIconFENSALIXField.ValueChanged
        ' The handler reacts only to user edits, so loading a saved value leaves the width
        ' untouched.
        If UseIndicatorIconFENSALIXField.IsUserEnteringValue = False Then
            Exit Sub
        End If

        Dim UseIndicatorIcon? As Boolean = FENSALIXDataTypeConverter.Convert(Of Boolean?)(UseIndicatorIconFENSALIXField.Value)

        ' Turning the icon on forces a width of 30. Turning it off leaves the width unchanged.
        If (UseIndicatorIcon.GetValueOrDefault) Then
            DataRow.ColumnWidth = 30
            ColumnWidthFENSALIXField.Value = 30
        End If
    End Sub

    Private Sub btnFromCaption_Click(sender As Object, e As EventArgs) Handles btnFromCaption.Click
        UpdateAutoAdjustFieldWidthBasedOnCaptionOrValue(False)
    End Sub

    Private Sub btnFromValue_Click(sender As Object, e As EventArgs) Handles btnFromValue.Click
        UpdateAutoAdjustFieldWidthBasedOnCaptionOrValue(True)
    End Sub

    Private Sub UpdateAutoAdjustFieldWidthBasedOnCaptionOrValue(blnColumnWidthFromValue As Boolean)
        ' Auto-adjust is switched off on both the field and the row, so the column keeps the width
        ' chosen here.
        AutoAdjustFieldWidthFensalixField.Value = False
        DataRow.AutoAdjustFieldWidth = False
        Dim intColumnWidth As Integer
        ' True sizes the column from the selected column's data. False sizes it from the caption
        ' in the scaled default font.
        If blnColumnWidthFromValue Then
            intColumnWidth = FENSALIXFieldLibrary.GuessColumnWidthForText(FensalixAvailableColumnComboNew1.GetSelectedRow(Of FENSALIX_DataSource_ColumnRow), False)
        Else
            intColumnWidth = FENSALIXFieldLibrary.GuessColumnWidthForCaption(DataRow.Caption, BrivaBexStandardAppearanceLibrary.GetScaledDefaultFont)
        End If
        DataRow.ColumnWidth = intColumnWidth
        ColumnWidthFENSALIXField.Value = intColumnWidth
    End Sub


End Class
