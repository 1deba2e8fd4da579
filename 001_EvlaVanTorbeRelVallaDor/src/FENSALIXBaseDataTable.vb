' Validates rows and resolves per-user settings for data tables built on System.Data.DataTable.
' ValidateRow clears old results and adds any missing columns that GetColumnsNeededForValidation
' asks for. Unless an import is running, it lets SetLinkedColumns fill them in. It then runs the
' built-in column checks, then CustomValidateRow, then PerformRowDataDrivenValidation, and returns
' the row's BrokenRules. Most Overridable members here are empty hooks, so derived tables supply
' the real behaviour. UserProps falls back from the table to its DataSet and then to
' FENSALIXUserPropsHolder, and DBSuffix and TenantID are read through that chain.
Imports System.Text.RegularExpressions

Public Class FENSALIXBaseDataTable
    Inherits System.Data.DataTable
    Implements ICCCUserProps

    Private _AllowTenantID0 As Boolean

    Public Sub New()
        ' Both constructors turn automatic column removal off, so a derived table has to set
        ' CanRemoveColumnsNotNeeded to allow it.
        CanRemoveColumnsNotNeeded = False
    End Sub

    Public Sub New(ByVal TableName As String)
        MyBase.New(TableName)
        CanRemoveColumnsNotNeeded = False
    End Sub

    Public Overridable ReadOnly Property DataSourceID() As Guid
        Get
            ' The base table returns the default Guid; tables tied to a data source override this.
            Return Nothing
        End Get
    End Property

    Public Overridable Sub InitVars()
    End Sub

    Protected Friend Overridable Sub CloneInitVarsForColumns(ByVal ClonedTable As FENSALIXBaseDataTable)
        ' Looks up each FENSALIX column of the clone by name with adding allowed, so the clone's
        ' columns are found through the same FindColumn path that validation uses.
        Dim Cols As List(Of FENSALIXDataColumn) = FENSALIXDataTable.GetCCCColumns(ClonedTable, False)
        For Each Col As FENSALIXDataColumn In Cols
            ClonedTable.FindColumn(Col.ColumnName, True)
        Next
    End Sub

    Friend Overridable Sub CustomValidateRow(ByVal Row As FENSALIXDataRow)
    End Sub

    Public Function ValidateRow(ByVal row As FENSALIXDataRow) As FENSALIXBrokenRulesList
        ' Passes an empty array, so SetLinkedColumns treats no column as already loaded.
        Return ValidateRow(row, New FENSALIXDataColumn() {})
    End Function

    Public Overridable Function ValidateRow(ByVal row As FENSALIXDataRow, ByVal ColumnsAlreadyLoaded As FENSALIXDataColumn()) As FENSALIXBrokenRulesList
        ' Clears the rules and errors from any earlier validation so they do not mix with this
        ' run's results.
        row.BrokenRules = Nothing
        If row.HasErrors Then
            row.ClearErrors()
        End If

        Dim ColumnsNeeded As ICCCAvailableColumn() = GetColumnsNeededForValidation()
        Dim LinkedColumnsNeeded As New List(Of FENSALIXDataColumn)

        If ColumnsNeeded IsNot Nothing Then
            For Each AvailableColumn As ICCCAvailableColumn In ColumnsNeeded
                ' If a requested column is not found, it is built from its data source column
                ' definition. It is marked AllowDBNull so it can be added to a table that already
                ' has rows. When no definition matches, the column is skipped.
                Dim Col As FENSALIXDataColumn = FindColumn(AvailableColumn.ColumnName, True)
                If Col Is Nothing Then
                    Dim rowDataSourceColumn As FENSALIX_DataSource_ColumnRow = FENSALIXDataSourceDataSet.FindDataSourceColumn(AvailableColumn)
                    If rowDataSourceColumn IsNot Nothing Then
                        Col = FENSALIXDataTableFactory.CreateDataColumn(rowDataSourceColumn, False, AvailableColumn.ColumnName)
                        Col.AllowDBNull = True
                        Columns.Add(Col)
                    End If
                End If
                If Col IsNot Nothing Then
                    LinkedColumnsNeeded.Add(Col)
                End If
            Next
        End If

        ' Linked values are not fetched while the "Importing" context is active, so the checks
        ' below see only what the row already holds.
        If Not FENSALIXExecutionContext.Contains("Importing") Then
            SetLinkedColumns(row, ColumnsAlreadyLoaded, LinkedColumnsNeeded.ToArray())
        End If

        ' Built-in column checks run first, then the subclass hook, then data-driven rules; all of
        ' them add to the same row.BrokenRules.
        ValidateAllColumnsForRow(row)
        CustomValidateRow(row)
        PerformRowDataDrivenValidation(row)

        Return row.BrokenRules
    End Function

    Protected Sub ValidateAllColumnsForRow(ByVal row As FENSALIXDataRow)
        Dim Col As DataColumn
        For Each Col In Columns
            ' This is an exact type test, so columns of any class derived from FENSALIXDataColumn
            ' are not validated here.
            If Col.GetType() Is GetType(FENSALIXDataColumn) Then
                ValidateIndividualColumn(row, DirectCast(Col, FENSALIXDataColumn))
            End If
        Next
    End Sub

    Protected Overridable Sub ValidateIndividualColumn(ByVal Row As FENSALIXDataRow, ByVal Col As FENSALIXDataColumn)
        ' Only added rows, or columns whose values were loaded, are checked, so an existing row is
        ' not flagged blank for columns it never loaded.
        If Row.RowState = DataRowState.Added OrElse Col.IsColumnLoaded Then
            ' Regular data-source columns are required only by DBIsRequired. Other columns fall
            ' back to AllowDBNull. For example, a Regular column with DBIsRequired False is not
            ' blank-checked even if AllowDBNull is False.
            If Col.DataSourceColumnInfo IsNot Nothing AndAlso
                Col.DataSourceColumnInfo.ColumnType = FENSALIXDataLibrary.ColumnType.Regular Then
                If Col.DataSourceColumnInfo.DBIsRequired Then
                    FENSALIXDataTableValidation.ValidateNotBlank(Row, Col, EnforcementLevel.StrictEnforcement, Row.BrokenRules, False)
                End If
            ElseIf Not Col.AllowDBNull Then
                FENSALIXDataTableValidation.ValidateNotBlank(Row, Col, EnforcementLevel.StrictEnforcement, Row.BrokenRules, False)
            End If

            ValidateIndividualColumn_APIContexts(Row, Col)
            FENSALIXDataTableValidation.ValidateRowDateTimeOutOfRange(Col, Row)
            FENSALIXDataTableValidation.ValidateFieldLength(Row, Col, EnforcementLevel.StrictEnforcement, Row.BrokenRules)

            If Col.DataSourceColumnInfo IsNot Nothing Then
                If Col.DataSourceColumnInfo.ValidationRegexEnforcementLevel.HasValue Then
                    If Col.DataSourceColumnInfo.ValidationRegexRuleType.HasValue Then
                        ' The pattern check runs only when both the enforcement level and the rule
                        ' type are set and the level is not NoEnforcement.
                        If Col.DataSourceColumnInfo.ValidationRegexEnforcementLevel.Value <> EnforcementLevel.NoEnforcement Then
                            Dim IsMatch As Boolean = False
                            Dim IsBlank As Boolean = False
                            Dim IsValid As Boolean = True

                            Try
                                ' A null or empty value skips the pattern and passes. Any
                                ' exception from converting the value or running the pattern
                                ' leaves IsValid False, so the value is reported.
                                IsBlank = Row.IsNull(Col) OrElse Len(CStr(Row(Col))) = 0
                                If Not IsBlank Then
                                    IsMatch = Regex.IsMatch(CStr(Row(Col)), Col.DataSourceColumnInfo.ValidationRegex)
                                End If
                            Catch ex As Exception
                                IsValid = False
                            End Try

                            If IsValid AndAlso Not IsBlank Then
                                ' With FindInvalidData, the pattern describes bad data, so a match
                                ' fails. Otherwise it describes good data and a match passes. For
                                ' example, the pattern "\d" rejects "a1" under FindInvalidData and
                                ' accepts it under the other rule type.
                                If Col.DataSourceColumnInfo.ValidationRegexRuleType.Value = ValidationRuleType.FindInvalidData Then
                                    IsValid = Not IsMatch
                                Else
                                    IsValid = IsMatch
                                End If
                            End If

                            If Not IsValid Then
                                Dim ColumnCaption As String = FENSALIXDataTableValidation.GetValidationCaptionForColumn(Col)
                                ' The rule is added at the column's own regex enforcement level,
                                ' not at strict enforcement.
                                Dim Message As String = String.Format("'{0}' was not valid. {1}", ColumnCaption, Col.DataSourceColumnInfo.ValidationRegexMessage)
                                Row.BrokenRules.Add(Message, Col.DataSourceColumnInfo.ValidationRegexEnforcementLevel.Value)
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    Protected Overridable Sub ValidateIndividualColumn_APIContexts(ByVal Row As FENSALIXDataRow, ByVal Col As FENSALIXDataColumn)
        ' This check applies only inside an API call and only when no rule has been broken yet, so
        ' it adds at most one message per column on top of an otherwise valid row.
        If FENSALIXExecutionContext.IsInAPICall() AndAlso Row.BrokenRules.IsAllValid AndAlso Col.DataSourceColumnInfo IsNot Nothing Then
            If Col.DataSourceColumnInfo.ColumnType = FENSALIXDataLibrary.ColumnType.Regular Then
                If Col.DataSourceColumnInfo.IsRequiredField Then
                    ' Results go into a separate list so that only the first is kept, tagged with
                    ' the reason, and also set as the column's error.
                    Dim RequiredRules As New FENSALIXBrokenRulesList(UserProps)
                    Dim Reason As String = "Data Source Column Options: IsRequiredField=True"

                    ' When screen contexts are configured, the blank check runs only if the
                    ' execution context matches them. For example, the reason becomes "Data Source
                    ' Column Options: IsRequiredField=True, for screen contexts 'X'".
                    If Len(Col.DataSourceColumnInfo.IsRequiredScreenContext) > 0 Then
                        Reason = Reason & ", for screen contexts '" & Col.DataSourceColumnInfo.IsRequiredScreenContext & "'"
                        If FENSALIXExecutionContext.ContainsWhere(Col.DataSourceColumnInfo.IsRequiredScreenContext) Then
                            FENSALIXDataTableValidation.ValidateNotBlank(Row, Col, EnforcementLevel.StrictEnforcement, RequiredRules, False)
                        End If
                    Else
                        FENSALIXDataTableValidation.ValidateNotBlank(Row, Col, EnforcementLevel.StrictEnforcement, RequiredRules, False)
                    End If

                    Dim FirstRule As FENSALIXBrokenRule = RequiredRules.FirstOrDefault()
                    If FirstRule IsNot Nothing Then
                        FirstRule.Description = FirstRule.Description & " (" & Reason & ")"
                        Row.BrokenRules.Add(FirstRule)
                        Row.SetColumnError(Col, FirstRule.Description)
                    End If
                End If
            End If
        End If
    End Sub

    Public Overridable Function GetColumnsNeededForValidation() As ICCCAvailableColumn()
        ' Returning Nothing makes ValidateRow skip column setup and pass an empty array to
        ' SetLinkedColumns.
        Return Nothing
    End Function

    Friend Overridable Sub PerformRowDataDrivenValidation(ByVal Row As FENSALIXDataRow)
    End Sub

    Public Overridable Sub SetLinkedColumns(ByVal Row As FENSALIXDataRow, ByVal ColumnsAlreadyLoaded As FENSALIXDataColumn(), ByVal LinkedColumnsNeeded As FENSALIXDataColumn())
    End Sub

    Public Shadows ReadOnly Property DataSet() As FENSALIXDataSet
        Get
            ' Returns Nothing when the table has no DataSet or its DataSet is not a
            ' FENSALIXDataSet.
            Return TryCast(MyBase.DataSet, FENSALIXDataSet)
        End Get
    End Property

    Public Overridable Function EnsureTableHasDataSet() As FENSALIXDataSet
        Dim TableDataSet As FENSALIXDataSet = DataSet
        ' Creates a DataSet through the overridable factory and adds this table to it, so later
        ' reads of DataSet return it.
        If TableDataSet Is Nothing Then
            TableDataSet = CreateDefaultDataSetForTable()
            TableDataSet.Tables.Add(Me)
        End If
        Return TableDataSet
    End Function

    Public Overridable Function CreateDefaultDataSetForTable() As FENSALIXDataSet
        Return FENSALIXObjectFactory.CreateObject(Of FENSALIXDataSet)(Me)
    End Function

    Public Function FindColumn(ByVal ColumnName As String, Optional ByVal AddColumnIfNeeded As Boolean = True, Optional ByVal throwError As Boolean = False) As FENSALIXDataColumn
        ' The result is Nothing when no match is found or the match is not a FENSALIXDataColumn.
        ' That raises a check failure naming the column and table only when throwError is True.
        FindColumn = TryCast(FENSALIXDataSetLibrary.FindColumn(Me, ColumnName, AddColumnIfNeeded), FENSALIXDataColumn)
        FENSALIXCheck.CheckCondition(FindColumn IsNot Nothing OrElse Not throwError, "Column '" & ColumnName & "' was not found in table '" & TableName & "'")
    End Function

#Region "Filter"

    Private _CanRemoveColumnsNotNeeded As Boolean
    Private m_UserProps As FENSALIXUserProps

    ''' <summary>Indicates if FENSALIXCollection can automatically remove columns not needed depending on the filter/sort keys (in LoadForAll)</summary>
    Public Property CanRemoveColumnsNotNeeded() As Boolean
        Get
            Return _CanRemoveColumnsNotNeeded
        End Get
        Set(ByVal Value As Boolean)
            _CanRemoveColumnsNotNeeded = Value
        End Set
    End Property

    ''' <summary>
    ''' Derived tables can override this to decide per call; the base returns the stored flag.
    ''' </summary>
    Public Overridable Function GetCanRemoveColumnsNotNeeded() As Boolean
        Return CanRemoveColumnsNotNeeded
    End Function

    Public Property UserProps() As FENSALIXUserProps Implements ICCCUserProps.UserProps
        Get
            Dim RetUserProps As FENSALIXUserProps

            ' The order is: props set on this table, then the DataSet's props, then the holder's
            ' current props. Setting Nothing brings back the fallbacks.
            RetUserProps = m_UserProps

            If RetUserProps Is Nothing AndAlso
                DataSet IsNot Nothing AndAlso
                DataSet.UserProps IsNot Nothing Then
                RetUserProps = DataSet.UserProps
            End If

            If RetUserProps Is Nothing AndAlso
                FENSALIXUserPropsHolder.CurrentUserProps IsNot Nothing Then
                RetUserProps = FENSALIXUserPropsHolder.CurrentUserProps
            End If

            Return RetUserProps
        End Get
        Set(ByVal value As FENSALIXUserProps)
            m_UserProps = value
        End Set
    End Property

    Public ReadOnly Property DBSuffix() As String
        Get
            Dim UserProps As FENSALIXUserProps = Me.UserProps

            ' Gives an empty suffix when no user props can be resolved.
            If UserProps IsNot Nothing Then
                Return UserProps.DBSuffix
            Else
                Return ""
            End If
        End Get
    End Property

    Public ReadOnly Property TenantID() As Integer?
        Get
            Dim UserProps As FENSALIXUserProps = Me.UserProps

            ' Stays Nothing unless the multi-tenant feature is on and the resolved props carry a
            ' tenant.
            If FENSALIXFeatures.UseMultiTenantID AndAlso UserProps IsNot Nothing Then
                If UserProps.TenantID IsNot Nothing Then
                    Return UserProps.TenantID
                End If
            End If
            Return Nothing
        End Get
    End Property

#End Region

    Public Property AllowTenantID0() As Boolean
        Get
            Return _AllowTenantID0
        End Get
        Set(ByVal Value As Boolean)
            _AllowTenantID0 = Value
        End Set
    End Property

End Class
