' Edits a single data source column row in a details form. It decides which controls are editable
' and visible from the row's column type and the chosen code data type, and checks lookup and link
' settings before the row is saved. InitialiseFormForDataRow runs first. It fills the drop-downs,
' locks the type controls for DBColumn rows, hides fields whose column is missing from the
' metadata schema, and wires the caption editor's key handling. SetupControls runs again whenever
' the data type selection changes. ValidateForm adds this form's rules to the base rules. The
' shared AllowEditDBColumnName flag applies to every instance of the form.
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
Public Class FENSALIXDataSourceColumnDetailsForm
    Inherits CCCbaseDetailsForm(Of VallaDor.CCC_DataSource_ColumnRow, VallaDor.DataSourceAndCodeDataSet)

    ''' <summary>
    ''' Calls the base load first, then assigns the refresh button image.
    ''' </summary>
    Protected Overrides Sub OnLoadSafe(e As System.EventArgs)
        MyBase.OnLoadSafe(e)
        btnRefreshCaption.Image = BrivaBexResourcesLibrary.Refresh
    End Sub

    'Whether the DB Column Name can be edited
    Public Shared Property AllowEditDBColumnName As Boolean = False

    ''' <summary>
    ''' Reads the metadata schema of the default database connection once, then checks every
    ''' FENSALIXField on the form against it. Fields are only ever set hidden here, never made
    ''' visible again.
    ''' </summary>
    Private Sub HideUnsupportedFields()
        'Hide fields where the db columns are not there
        Dim dataSchema As VallaDor.FENSALIXDatabaseSchemaDataSet = VallaDor.CCCMetaDataLibrary.GetMetaDataSchema(VallaDor.FENSALIXDatabaseConnectInfo.DefaultDatabaseDBInfo)

        ' GetAllChildControls is asked for FENSALIXField items, so the DirectCast on the next line
        ' matches the requested type.
        For Each ctl As Object In FENSALIXFormLibrary.GetAllChildControls(Of FENSALIXField)(Me)
            Dim fld As FENSALIXField = DirectCast(ctl, FENSALIXField)

            ' Only fields bound to Core columns are checked. A Core field is hidden when its
            ' column is missing from the _FENSALIX_DataSource_Column table in the metadata schema.
            If fld.BoundColumn IsNot Nothing AndAlso fld.BoundColumn.DataSourceColumnInfo IsNot Nothing AndAlso fld.BoundColumn.DataSourceColumnInfo.ColumnType = VallaDor.ColumnType.DBColumn Then
                ' The lookup uses a fixed table name plus the bound column name. A result of
                ' Nothing means the column is absent, so the field is hidden.
                If dataSchema.DBColumns.FindByColumnName("_FENSALIX_DataSource_Column", fld.BoundColumn.ColumnName) Is Nothing Then
                    fld.Visible = False
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' The base initialisation runs first, so DataRow and the bound fields exist before the
    ''' read-only, visibility and lookup setup below depend on them.
    ''' </summary>
    Public Overrides Sub InitialiseFormForDataRow(ByVal Row As VallaDor.CCC_DataSource_ColumnRow, ByVal MakeFieldsReadOnly As Boolean)
        MyBase.InitialiseFormForDataRow(Row, MakeFieldsReadOnly)

        SetupDropDownLists()

        ' Locks the type controls if either the stored row type or the value currently in the
        ' column-type field is DBColumn. For example, a row whose ColumnType is still null but
        ' whose field shows DBColumn is locked. A null field value goes through NoNull and CByte,
        ' becoming 0.
        If Row.ColumnType = VallaDor.ColumnType.DBColumn OrElse CByte(VallaDor.FENSALIXBlankLibrary.NoNull(FensalixColumnTypeControls1.ColumnTypeFENSALIXField.Value, Nothing)) = VallaDor.ColumnType.DBColumn Then
            'You cannot change the data type for system columns, as the system needs to know the REAL data type so it can show the relevant controls
            FensalixColumnTypeControls1.ColumnTypeFENSALIXField.IsReadOnlyOverride = True
            cboCodeDataType.ReadOnly = True
            ' A plain label font marks the data type as read-only; the bold font in the other
            ' branch marks it as editable.
            CodeDataTypeLabel.Font = Font
            
            ' The column name becomes editable for DBColumn rows only when the shared flag is
            ' True. The flag must be set before this method runs to have any effect.
            If AllowEditDBColumnName Then
                fldDataSourceColumnName.IsReadOnlyOverride = False
            Else
                fldDataSourceColumnName.IsReadOnlyOverride = True
            End If
        Else
            FensalixColumnTypeControls1.ColumnTypeFENSALIXField.IsReadOnlyOverride = False
            cboCodeDataType.ReadOnly = False
            CodeDataTypeLabel.Font = New Font(Font, FontStyle.Bold)
            fldDataSourceColumnName.IsReadOnlyOverride = False
        End If

        Call BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(cboCodeDataType)
        Call BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(cboUICodeDataType)
        ' HideUnsupportedFields runs after the read-only settings, so a field may be configured
        ' and then hidden.
        Call HideUnsupportedFields()
        ' m_ctl is declared WithEvents, so assigning it attaches fldCaption_KeyDown to the inner
        ' edit control.
        m_ctl = fldCaption.DataControl       'get the actual control from within the filed the user is going to edit

        ' With no AcceptButton, pressing Enter is not routed to a default button. This lets the
        ' Shift+Enter handling below work in the caption.
        AcceptButton = Nothing
        ' This is an exact, case-sensitive string match, so only "System.Byte()" shows the
        ' byte-array field type controls.
        If Row.CodeDataType = "System.Byte()" Then
            cboByteArrayFieldType.Visible = True
            lblByteArrayFieldType.Visible = True
        Else
            cboByteArrayFieldType.Visible = False
            lblByteArrayFieldType.Visible = False
        End If

        ' The regex panel is initialised here and again each time the Advanced tab is selected.
        FensalixRegExValidationPanel1.InitialiseForDesignTimeTool(DataRow)
        FensalixColumnLookupControls1.InitialiseControl()
    End Sub


    Protected Friend Overrides Function ValidateForm() As VallaDor.FENSALIXBrokenRulesList
        Dim RulesList As VallaDor.FENSALIXBrokenRulesList = MyBase.ValidateForm()
        RulesList.AddRange(FensalixRegExValidationPanel1.ValidatePanel())

        ' Only one of the three lookup checks can apply, because they are chained with ElseIf. Len
        ' returns 0 for Nothing, so a null name counts as missing.
        If DataRow.LookupType.HasValue AndAlso DataRow.LookupType = VallaDor.LookupType.UseEnum AndAlso Len(DataRow.EnumName) = 0 Then
            RulesList.Add("There must be an Enum Name specified if the Lookup Type is 'Use Enum'")
        ElseIf DataRow.LookupType.HasValue AndAlso DataRow.LookupType = VallaDor.LookupType.UseLookupDataSource AndAlso (Len(DataRow.LookupDataSourceName) = 0 OrElse Len(DataRow.LookupDataSourceColumnName) = 0) Then
            RulesList.Add("There must be an Lookup Data Source and a Lookup Data Source Column specified if the Lookup Type is 'Use Lookup Data Source'")
        ElseIf DataRow.LookupType.HasValue AndAlso DataRow.LookupType.Value = VallaDor.LookupType.Colour Then
            ' The comparison ignores case, so "system.int32" passes, while "System.Int64" or a
            ' blank type adds the rule.
            If Len(DataRow.CodeDataType) = 0 OrElse Not String.Equals(DataRow.CodeDataType, "System.Int32", StringComparison.OrdinalIgnoreCase) Then
                RulesList.Add("Lookups of type Colour must have a data type of Integer (Int32)")   'As they display the colour as a number
            End If
        End If

        ' Added at warning level rather than as a blocking rule.
        If Not DataRow.LookupType.HasValue AndAlso Len(DataRow.LookupDataSourceName) > 0 Then
            RulesList.Add("If specify a Lookup Data Source but don't specify a Lookup Type, no lookup will be used in the system.", VallaDor.EnforcementLevel.WarningEnforcement)
        End If

        ' Counts the comma-separated entries on each side. For example, "A,B" against "C" gives 2
        ' against 1, which adds the rule. Two empty values each split into one entry, so they
        ' match.
        Dim noOFKeyColumnInLinkedTable As Integer = FensalixColumnTypeControls1.cboKeyColumnInLinkedTable.Value.ToString.Split(","c).Count
        Dim noOFLinkTable As Integer = FensalixColumnTypeControls1.cboLinkedColumnFromThisDataSource.Value.ToString.Split(","c).Count
        If noOFKeyColumnInLinkedTable <> noOFLinkTable Then
            RulesList.Add("Selected number of column must be same in both Parent and Child tables.")

        End If


        Return RulesList
    End Function

    ''' <summary>
    ''' Refills the four drop-downs from their enums every time the form is initialised for a row.
    ''' </summary>
    Private Sub SetupDropDownLists()
        DateTimeOptionsFENSALIXField.ReloadDropDownList(VallaDor.FENSALIXLookupFactory.GetLookupFromEnum(Of VallaDor.DateTimeOptions)(True, "DateTimeOptions", New VallaDor.DateTimeOptions() {}))
        LoadColumnWhenEditingDataFensalixField.ReloadDropDownList(VallaDor.FENSALIXLookupFactory.GetLookupFromEnum(Of VallaDor.AutoBoolean)(True, "LoadColumnWhenEditingData", New VallaDor.AutoBoolean() {}))
        fldPermissions.ReloadDropDownList(VallaDor.FENSALIXLookupFactory.GetLookupFromEnum(Of VallaDor.AllowPermissions)(True, "AllowPermissions", New VallaDor.AllowPermissions() {}))
        fldBulkUpdateAvailability.ReloadDropDownList(VallaDor.FENSALIXLookupFactory.GetLookupFromEnum(Of VallaDor.ColumnBulkUpdateAvailability)(True, "ColumnBulkUpdateAvailability", New VallaDor.ColumnBulkUpdateAvailability() {}))
    End Sub

    ''' <summary>
    ''' Turns a null or empty selection into "", so the StartsWith calls in SetupControls never run
    ''' on Nothing.
    ''' </summary>
    Private ReadOnly Property DataTypeName As String
        Get
            Dim RetVal As String = CStr(VallaDor.FENSALIXBlankLibrary.NoNull(Me.cboCodeDataType.SelectedValue, Nothing))
            If Len(RetVal) = 0 Then
                RetVal = ""
            End If
            Return RetVal
        End Get
    End Property

    Public Overrides Sub SetupControls()
        ' Exits before the base setup if there is no usable row or the form is already disposed.
        If DataRow Is Nothing OrElse DataRow.RowState = DataRowState.Deleted OrElse Me.IsDisposed Then Exit Sub

        MyBase.SetupControls()

        ' While binding is suspended, the type-specific visibility below is left unchanged.
        If FENSALIX_DataSource_ColumnDataTableBindingSource.IsBindingSuspended Then Exit Sub

        'Get this to show the right controls for the data type we're editing on the screen
        MaxTextLengthFENSALIXField.Visible = (DataTypeName = "System.String")
        ShouldTruncateTextFENSALIXField.Visible = (DataTypeName = "System.String")
        SupportsSpellCheckingFENSALIXField.Visible = (DataTypeName = "System.String")
        IsUnicodeStringFENSALIXField.Visible = (DataTypeName = "System.String")
        IsCompressedFensalixField.Visible = (DataTypeName = "System.String") Or (DataTypeName = "System.Byte()")

        ' For example, "System.Decimal" shows both range fields but not the enum name field.
        ' "System.String" shows the enum name and text options but not the range fields.
        fldRangeMaxValue.Visible = (DataTypeName.StartsWith("System.Int")) Or (DataTypeName = "System.Byte") Or (DataTypeName = "System.Decimal") Or (DataTypeName = "System.DateTime")
        fldRangeMinValue.Visible = fldRangeMaxValue.Visible

        DateTimeOptionsFENSALIXField.Visible = (DataTypeName = "System.DateTime") OrElse (DataTypeName = "System.Timespan")
        EnumNameFENSALIXField.Visible = (DataTypeName.StartsWith("System.Int")) Or (DataTypeName = "System.Byte") Or (DataTypeName = "System.String")

        FensalixColumnLookupControls1.SetupControls()

        VallaDor.FENSALIXTrace.TraceMessage("SetupControls for Data Source Column form")
    End Sub

    ''' <summary>
    ''' Changes made during form initialisation are ignored. Otherwise the controls are re-laid out
    ''' for the new type.
    ''' </summary>
    Private Sub cboCodeDataType_SelectedItemChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCodeDataType.SelectedItemChanged
        Try
            If Not IsInitialisingFormForDataRow Then
                SetupControls()
                'Set the default value to 4000 for string fields (which we can display comfortably)
                If DataRow.ColumnType.GetValueOrDefault() = VallaDor.ColumnType.DBColumn AndAlso CStr(cboCodeDataType.SelectedValue) = "System.String" AndAlso VallaDor.FENSALIXBlankLibrary.IsBlank(MaxTextLengthFENSALIXField.Value) Then
                    MaxTextLengthFENSALIXField.Value = 4000
                End If
            End If
        Catch ex As System.Exception
            FENSALIXMessagePresentation.ShowExceptionMessage(ex, Me.FindForm(), Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The format controls are rebuilt only when the combo passes validation, not on every
    ''' selection change.
    ''' </summary>
    Private Sub cboCodeDataType_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCodeDataType.Validated
        Try
            FensalixColumnFormatControls1.SetupFormatControls()
        Catch ex As System.Exception
            FENSALIXMessagePresentation.ShowExceptionMessage(ex, Me.FindForm(), Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Holds the inner control of fldCaption so its KeyDown event can be handled; it is set in
    ''' InitialiseFormForDataRow.
    ''' </summary>
    Private WithEvents m_ctl As System.Windows.Forms.Control

    Private Sub fldCaption_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles m_ctl.KeyDown
        Try
            ' Shift+Enter inserts a line break into the caption's EditBox, and marking it handled
            ' stops the key going any further. A plain Enter is left alone.
            If e.Shift AndAlso e.KeyCode = System.Windows.Forms.Keys.Enter Then
                Dim txtBox As Janus.Windows.GridEX.EditControls.EditBox = TryCast(fldCaption.DataControl, Janus.Windows.GridEX.EditControls.EditBox)
                If txtBox IsNot Nothing Then
                    txtBox.SelectedText = vbCrLf
                    e.Handled = True 'Don't submit
                End If
            End If
        Catch ex As Exception
            FENSALIXMessagePresentation.ShowExceptionMessage(ex, Me.FindForm(), Nothing)
        End Try
    End Sub

    Private Sub UiTab1_SelectedTabChanged(ByVal sender As Object, ByVal e As Janus.Windows.UI.Tab.TabEventArgs) Handles UiTab1.SelectedTabChanged
        Try
            ' Re-initialises the regex panel from the current row whenever the Advanced page is
            ' entered.
            If e.Page Is pgAdvanced Then
                FensalixRegExValidationPanel1.InitialiseForDesignTimeTool(DataRow)
            End If
        Catch ex As Exception
            FENSALIXMessagePresentation.ShowExceptionMessage(ex, Me.FindForm(), Nothing)
        End Try
    End Sub

    Private ReadOnly Property CanRefreshCaptionAndColumnName As Boolean
        Get
            ' A linked custom SQL setting always blocks the refresh. Otherwise only LinkedColumn
            ' rows allow it.
            If FensalixColumnTypeControls1.LinkedCustomSQL Then
                Return False
            End If
            If DataRow.ColumnType.HasValue AndAlso DataRow.ColumnType.Value = VallaDor.ColumnType.LinkedColumn Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Builds a column name from the link settings. With linked table "Customer", column "Name"
    ''' gives "CustomerName", while column "description" (any case) gives just "Customer". The name
    ''' is written only when DataSourceColumnName is blank.
    ''' </summary>
    Private Sub btnRefreshCaptionAndColumnName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshCaption.Click
        If CanRefreshCaptionAndColumnName Then
            Dim FullColumnName As String = DataRow.LinkColumnToUseFromLinkedTable
            Dim LinkedTable As String = DataRow.LinkLinkedTable
            If Len(FullColumnName) > 0 AndAlso Len(LinkedTable) > 0 Then
                If String.Equals(FullColumnName, "Description", StringComparison.OrdinalIgnoreCase) Then
                    FullColumnName = DataRow.LinkLinkedTable
                Else
                    FullColumnName = DataRow.LinkLinkedTable & FullColumnName
                End If
            End If

            If Len(FullColumnName) > 0 AndAlso VallaDor.FENSALIXBlankLibrary.IsBlank(DataRow.DataSourceColumnName) Then
                DataRow.DataSourceColumnName = FullColumnName
            End If
        End If

        ' The caption update runs even when the refresh is not allowed, followed by EndEdit to
        ' commit the row's pending edits.
        UpdateMainCaption()

        DataRow.EndEdit()
    End Sub

    ''' <summary>
    ''' Fills the caption from the column name only if the caption is blank, then always tries the
    ''' alternative caption.
    ''' </summary>
    Private Sub UpdateMainCaption()
        Try
            If fldDataSourceColumnName.Value IsNot Nothing Then
                If VallaDor.FENSALIXBlankLibrary.IsBlank(fldCaption.Value) Then
                    fldCaption.Value = VallaDor.FENSALIXFieldLibrary.ChangeDBColumnNameToCaption(CStr(fldDataSourceColumnName.Value))
                End If

                Call Me.UpdateAlternativeCaption()
            End If

        Catch ex As Exception
            FENSALIXMessagePresentation.ShowExceptionMessage(ex, Me.FindForm(), Nothing)
        End Try
    End Sub


    Private Sub UpdateAlternativeCaption()
        Try
            Dim MainCaption As String = VallaDor.FENSALIXDataTypeConverter.Convert(Of String)(fldCaption.Value)
            ' Runs only when the alternative caption is empty and the main caption is not. The
            ' main caption must end in "ID" in any case, so "CustomerId" qualifies.
            If VallaDor.FENSALIXBlankLibrary.IsBlank(AlternativeCaptionFENSALIXField.Value) AndAlso Len(MainCaption) > 0 AndAlso Len(AlternativeCaptionFENSALIXField.Value) = 0 Then
                'populate the AlternativeCaption if it currently doesn't have a value and we change the Caption to something that ends with ID
                If MainCaption.EndsWith("ID", StringComparison.OrdinalIgnoreCase) Then
                    ' Passes the caption to EnsureStringIsNotEnclosed with "ID" as the closing
                    ' argument, then trims the result before storing it.
                    Dim NewCaption As String = VallaDor.CCCStringLibrary.EnsureStringIsNotEnclosed(MainCaption, "", "ID")
                    NewCaption = NewCaption.Trim
                    AlternativeCaptionFENSALIXField.Value = NewCaption
                End If
            End If
        Catch ex As Exception
            FENSALIXMessagePresentation.ShowExceptionMessage(ex, Me.FindForm(), Nothing)
        End Try
    End Sub




End Class
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
