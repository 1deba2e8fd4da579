
'''<summary>
'''Represents the strongly named DataTable class.
'''</summary>
<System.Diagnostics.DebuggerStepThrough()>  _
Public Class baseCCC_DataView_CriteriaExpressionDataTable
    Inherits FENSALIXTypedDataTableBase(Of CCC_DataView_CriteriaExpressionRow, CCC_DataView_CriteriaExpressionDataTableAdapter)
    
    ''' <summary>
    ''' Cached AdditionalExpression1 column: InitClass creates it, InitVars rebinds it by name, and
    ''' AdditionalExpression1Column looks it up again whenever it is Nothing or belongs to another
    ''' table.
    ''' </summary>
    Private columnAdditionalExpression1 As CCCDataColumn
    
    Private columnAdditionalExpression2 As CCCDataColumn
    
    ''' <summary>
    ''' Read only through CopyCriteriaFromTopLevelParentReportColumn, which returns it without any
    ''' lookup, so it holds whatever InitClass or InitVars last assigned.
    ''' </summary>
    Private columnCopyCriteriaFromTopLevelParentReport As CCCDataColumn
    
    Private columnCriteriaEffectiveOrder As CCCDataColumn
    
    Private columnCriteriaFilterTarget As CCCDataColumn
    
    Private columnCriteriaName As CCCDataColumn
    
    Private columnCriteriaTypeID As CCCDataColumn
    
    Private columnCriteriaUserOrder As CCCDataColumn
    
    Private columnCustomCriteriaType As CCCDataColumn
    
    ''' <summary>
    ''' Key column field; the primary-key constraint built in InitClass refers to this same object.
    ''' </summary>
    Private columnDataViewCriteriaExpressionID As CCCDataColumn
    
    Private columnDataViewID As CCCDataColumn
    
    Private columnDataViewReportID As CCCDataColumn
    
    Private columnExpression1 As CCCDataColumn
    
    Private columnExpression2 As CCCDataColumn
    
    Private columnExpression2DisplayValues As CCCDataColumn
    
    Private columnExpression2Type As CCCDataColumn
    
    Private columnIsCriteriaAlsoAvailableForContextReports As CCCDataColumn
    
    Private columnIsRequired As CCCDataColumn
    
    Private columnIsUserEditable As CCCDataColumn
    
    Private columnLastModifiedDate As CCCDataColumn
    
    Private columnLookupDatabaseLogicalName As CCCDataColumn
    
    Private columnLookupDataSourceColumnName As CCCDataColumn
    
    Private columnLookupDataSourceID As CCCDataColumn
    
    Private columnLookupFilterDataViewID As CCCDataColumn
    
    Private columnMaxValues As CCCDataColumn
    
    Private columnMinValues As CCCDataColumn
    
    Private columnNeedToSelectJustASingleValue As CCCDataColumn
    
    ''' <summary>
    ''' The leading underscore exists because Operator is a reserved word in Visual Basic, while the
    ''' column itself is still named Operator.
    ''' </summary>
    Private column_Operator As CCCDataColumn
    
    Private columnTooltip As CCCDataColumn
    
    Private columnValueListID As CCCDataColumn
    
    ''' <summary>
    ''' Only forwards to the base handler, so the DataTable ColumnChanged event and any base-class
    ''' handling still run; per-column logic added here must keep this call.
    ''' </summary>
    Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub
    
    ''' <summary>
    ''' Friend limits construction to this assembly. The base constructor receives the table name
    ''' first, as Visual Basic requires, and only then does InitClass build the columns on the named
    ''' table.
    ''' </summary>
    Friend Sub New()
        MyBase.New("CCC_DataView_CriteriaExpression")
        Me.InitClass
    End Sub
    
    ''' <summary>
    ''' Returns a new Guid parsed from the same fixed string on every call, so callers can compare
    ''' the value but should not expect the same boxed instance.
    ''' </summary>
    Public Overrides ReadOnly Property DataSourceID As Global.System.Guid
        Get
            Return New Global.System.Guid("ceed0f76-cad9-45b6-851d-2c60267fdbbf")
        End Get
    End Property
    
    ''' <summary>
    ''' Resolves the column lazily. The cached field is used while it still belongs to this table;
    ''' otherwise the column is looked up by name through FindColumn, and the result is cached for
    ''' later calls.
    ''' </summary>
    Public ReadOnly Property AdditionalExpression1Column As CCCDataColumn
        Get
            ' DataColumn.Table becomes Nothing once a column is removed from its collection. A
            ' column dropped from this table, or one bound to another table, therefore fails this
            ' test and is looked up again, while a column still in this table returns with no
            ' lookup.
            If (Me.columnAdditionalExpression1 Is Nothing) OrElse (Me.columnAdditionalExpression1.Table IsNot Me) Then
                ' CType raises InvalidCastException if the found object is a plain DataColumn
                ' rather than a CCCDataColumn. A Nothing result passes the cast unchanged and is
                ' cached, so the next call tries the lookup again.
                Me.columnAdditionalExpression1 = CType(Me.FindColumn("AdditionalExpression1", True),CCCDataColumn)
            End If
            Return Me.columnAdditionalExpression1
        End Get
    End Property
    
    ''' <summary>
    ''' Same lazy rebinding as AdditionalExpression1Column, keyed on the name AdditionalExpression2.
    ''' The string must match the name used in InitClass and InitVars, or the lookup targets no
    ''' column.
    ''' </summary>
    Public ReadOnly Property AdditionalExpression2Column As CCCDataColumn
        Get
            If (Me.columnAdditionalExpression2 Is Nothing) OrElse (Me.columnAdditionalExpression2.Table IsNot Me) Then
                Me.columnAdditionalExpression2 = CType(Me.FindColumn("AdditionalExpression2", True),CCCDataColumn)
            End If
            Return Me.columnAdditionalExpression2
        End Get
    End Property
    
    ''' <summary>
    ''' Returns the field without the Table check used by the lazily resolved properties. The result
    ''' is whatever InitClass or InitVars last stored, including Nothing if InitVars found no column
    ''' of that name.
    ''' </summary>
    Public ReadOnly Property CopyCriteriaFromTopLevelParentReportColumn As CCCDataColumn
        Get
            Return Me.columnCopyCriteriaFromTopLevelParentReport
        End Get
    End Property
    
    ''' <summary>
    ''' Lazily resolved. This is one of the two Integer columns, and the only one whose ColumnType
    ''' is 5 rather than 1.
    ''' </summary>
    Public ReadOnly Property CriteriaEffectiveOrderColumn As CCCDataColumn
        Get
            ' The Table test is what lets this getter recover after the column is removed and
            ' re-added. For example, a removed column has Table Nothing, so the next call fetches
            ' the current CriteriaEffectiveOrder column by name.
            If (Me.columnCriteriaEffectiveOrder Is Nothing) OrElse (Me.columnCriteriaEffectiveOrder.Table IsNot Me) Then
                Me.columnCriteriaEffectiveOrder = CType(Me.FindColumn("CriteriaEffectiveOrder", True),CCCDataColumn)
            End If
            Return Me.columnCriteriaEffectiveOrder
        End Get
    End Property
    
    ''' <summary>
    ''' Direct field return for a Byte column flagged DBIsRequired True. Its AllowDBNull stays at
    ''' the DataColumn default, so DBNull is still accepted in memory.
    ''' </summary>
    Public ReadOnly Property CriteriaFilterTargetColumn As CCCDataColumn
        Get
            Return Me.columnCriteriaFilterTarget
        End Get
    End Property
    
    ''' <summary>
    ''' Direct field return, so the string column comes back as cached, with no check that it still
    ''' sits in this table.
    ''' </summary>
    Public ReadOnly Property CriteriaNameColumn As CCCDataColumn
        Get
            Return Me.columnCriteriaName
        End Get
    End Property
    
    ''' <summary>
    ''' Lazily resolved Byte column. Assigning a value outside 0 to 255 fails with a conversion
    ''' error from the DataColumn instead of being stored.
    ''' </summary>
    Public ReadOnly Property CriteriaTypeIDColumn As CCCDataColumn
        Get
            If (Me.columnCriteriaTypeID Is Nothing) OrElse (Me.columnCriteriaTypeID.Table IsNot Me) Then
                Me.columnCriteriaTypeID = CType(Me.FindColumn("CriteriaTypeID", True),CCCDataColumn)
            End If
            Return Me.columnCriteriaTypeID
        End Get
    End Property
    
    ''' <summary>
    ''' Lazily resolved Integer column kept separate from CriteriaEffectiveOrder. This table
    ''' enforces no relation or ordering rule between the two values.
    ''' </summary>
    Public ReadOnly Property CriteriaUserOrderColumn As CCCDataColumn
        Get
            If (Me.columnCriteriaUserOrder Is Nothing) OrElse (Me.columnCriteriaUserOrder.Table IsNot Me) Then
                Me.columnCriteriaUserOrder = CType(Me.FindColumn("CriteriaUserOrder", True),CCCDataColumn)
            End If
            Return Me.columnCriteriaUserOrder
        End Get
    End Property
    
    ''' <summary>
    ''' Lazily resolved string column whose length limit is the smallest set in InitClass.
    ''' </summary>
    Public ReadOnly Property CustomCriteriaTypeColumn As CCCDataColumn
        Get
            If (Me.columnCustomCriteriaType Is Nothing) OrElse (Me.columnCustomCriteriaType.Table IsNot Me) Then
                Me.columnCustomCriteriaType = CType(Me.FindColumn("CustomCriteriaType", True),CCCDataColumn)
            End If
            Return Me.columnCustomCriteriaType
        End Get
    End Property
    
    ''' <summary>
    ''' Direct return of the key column. It is the only column on which InitClass sets AllowDBNull
    ''' to False, and FindByDataViewCriteriaExpressionID searches on it.
    ''' </summary>
    Public ReadOnly Property DataViewCriteriaExpressionIDColumn As CCCDataColumn
        Get
            Return Me.columnDataViewCriteriaExpressionID
        End Get
    End Property
    
    ''' <summary>
    ''' Direct return of a Guid column marked DBIsRequired True. InitClass sets no AllowDBNull on
    ''' it, so at DataTable level the required flag is metadata only.
    ''' </summary>
    Public ReadOnly Property DataViewIDColumn As CCCDataColumn
        Get
            Return Me.columnDataViewID
        End Get
    End Property
    
    ''' <summary>
    ''' Lazily resolved Guid column. Its ColumnType of 2 is unique in this table and is set the same
    ''' way in InitClass and InitVars.
    ''' </summary>
    Public ReadOnly Property DataViewReportIDColumn As CCCDataColumn
        Get
            If (Me.columnDataViewReportID Is Nothing) OrElse (Me.columnDataViewReportID.Table IsNot Me) Then
                Me.columnDataViewReportID = CType(Me.FindColumn("DataViewReportID", True),CCCDataColumn)
            End If
            Return Me.columnDataViewReportID
        End Get
    End Property
    
    ''' <summary>
    ''' Lazily resolved string column, length-limited in InitClass like AdditionalExpression1 and
    ''' AdditionalExpression2.
    ''' </summary>
    Public ReadOnly Property Expression1Column As CCCDataColumn
        Get
            If (Me.columnExpression1 Is Nothing) OrElse (Me.columnExpression1.Table IsNot Me) Then
                Me.columnExpression1 = CType(Me.FindColumn("Expression1", True),CCCDataColumn)
            End If
            Return Me.columnExpression1
        End Get
    End Property
    
    ''' <summary>
    ''' Lazily resolved. Unlike Expression1, this string column is given no MaxLength, so its length
    ''' is unlimited.
    ''' </summary>
    Public ReadOnly Property Expression2Column As CCCDataColumn
        Get
            If (Me.columnExpression2 Is Nothing) OrElse (Me.columnExpression2.Table IsNot Me) Then
                Me.columnExpression2 = CType(Me.FindColumn("Expression2", True),CCCDataColumn)
            End If
            Return Me.columnExpression2
        End Get
    End Property
    
    ''' <summary>
    ''' Lazily resolved string column, also left without a MaxLength.
    ''' </summary>
    Public ReadOnly Property Expression2DisplayValuesColumn As CCCDataColumn
        Get
            If (Me.columnExpression2DisplayValues Is Nothing) OrElse (Me.columnExpression2DisplayValues.Table IsNot Me) Then
                Me.columnExpression2DisplayValues = CType(Me.FindColumn("Expression2DisplayValues", True),CCCDataColumn)
            End If
            Return Me.columnExpression2DisplayValues
        End Get
    End Property
    
    ''' <summary>
    ''' Direct field return for a Byte column flagged DBIsRequired True. No default value is given,
    ''' so new rows start with DBNull here.
    ''' </summary>
    Public ReadOnly Property Expression2TypeColumn As CCCDataColumn
        Get
            Return Me.columnExpression2Type
        End Get
    End Property
    
    ''' <summary>
    ''' Direct return of a Boolean column marked DBIsRequired True. An unset cell still reads as
    ''' DBNull because InitClass gives it no default.
    ''' </summary>
    Public ReadOnly Property IsCriteriaAlsoAvailableForContextReportsColumn As CCCDataColumn
        Get
            Return Me.columnIsCriteriaAlsoAvailableForContextReports
        End Get
    End Property
    
    ''' <summary>
    ''' Direct return. The per-row IsRequired value stored in this column is separate from the
    ''' DBIsRequired property that InitClass and InitVars set on each column object.
    ''' </summary>
    Public ReadOnly Property IsRequiredColumn As CCCDataColumn
        Get
            Return Me.columnIsRequired
        End Get
    End Property
    
    ''' <summary>
    ''' Direct return of another required-flag Boolean column, likewise without a default value.
    ''' </summary>
    Public ReadOnly Property IsUserEditableColumn As CCCDataColumn
        Get
            Return Me.columnIsUserEditable
        End Get
    End Property
    
    ''' <summary>
    ''' Lazily resolved Date column with DBIsRequired False, so rows may leave it DBNull.
    ''' </summary>
    Public ReadOnly Property LastModifiedDateColumn As CCCDataColumn
        Get
            If (Me.columnLastModifiedDate Is Nothing) OrElse (Me.columnLastModifiedDate.Table IsNot Me) Then
                Me.columnLastModifiedDate = CType(Me.FindColumn("LastModifiedDate", True),CCCDataColumn)
            End If
            Return Me.columnLastModifiedDate
        End Get
    End Property
    
    ''' <summary>
    ''' Lazily resolved string column with the common 128-character limit.
    ''' </summary>
    Public ReadOnly Property LookupDatabaseLogicalNameColumn As CCCDataColumn
        Get
            If (Me.columnLookupDatabaseLogicalName Is Nothing) OrElse (Me.columnLookupDatabaseLogicalName.Table IsNot Me) Then
                Me.columnLookupDatabaseLogicalName = CType(Me.FindColumn("LookupDatabaseLogicalName", True),CCCDataColumn)
            End If
            Return Me.columnLookupDatabaseLogicalName
        End Get
    End Property
    
    ''' <summary>
    ''' Lazily resolved string column, also capped at 128 characters in InitClass.
    ''' </summary>
    Public ReadOnly Property LookupDataSourceColumnNameColumn As CCCDataColumn
        Get
            If (Me.columnLookupDataSourceColumnName Is Nothing) OrElse (Me.columnLookupDataSourceColumnName.Table IsNot Me) Then
                Me.columnLookupDataSourceColumnName = CType(Me.FindColumn("LookupDataSourceColumnName", True),CCCDataColumn)
            End If
            Return Me.columnLookupDataSourceColumnName
        End Get
    End Property
    
    ''' <summary>
    ''' Lazily resolved Guid column, not required, so rows without a lookup source keep DBNull.
    ''' </summary>
    Public ReadOnly Property LookupDataSourceIDColumn As CCCDataColumn
        Get
            If (Me.columnLookupDataSourceID Is Nothing) OrElse (Me.columnLookupDataSourceID.Table IsNot Me) Then
                Me.columnLookupDataSourceID = CType(Me.FindColumn("LookupDataSourceID", True),CCCDataColumn)
            End If
            Return Me.columnLookupDataSourceID
        End Get
    End Property
    
    ''' <summary>
    ''' Lazily resolved Guid column, not required.
    ''' </summary>
    Public ReadOnly Property LookupFilterDataViewIDColumn As CCCDataColumn
        Get
            If (Me.columnLookupFilterDataViewID Is Nothing) OrElse (Me.columnLookupFilterDataViewID.Table IsNot Me) Then
                Me.columnLookupFilterDataViewID = CType(Me.FindColumn("LookupFilterDataViewID", True),CCCDataColumn)
            End If
            Return Me.columnLookupFilterDataViewID
        End Get
    End Property
    
    ''' <summary>
    ''' Lazily resolved Byte column. The table never checks it against MinValues, so a row with
    ''' MinValues 5 and MaxValues 2 is stored as is.
    ''' </summary>
    Public ReadOnly Property MaxValuesColumn As CCCDataColumn
        Get
            If (Me.columnMaxValues Is Nothing) OrElse (Me.columnMaxValues.Table IsNot Me) Then
                Me.columnMaxValues = CType(Me.FindColumn("MaxValues", True),CCCDataColumn)
            End If
            Return Me.columnMaxValues
        End Get
    End Property
    
    ''' <summary>
    ''' Lazily resolved Byte column, limited only by the Byte range of 0 to 255.
    ''' </summary>
    Public ReadOnly Property MinValuesColumn As CCCDataColumn
        Get
            If (Me.columnMinValues Is Nothing) OrElse (Me.columnMinValues.Table IsNot Me) Then
                Me.columnMinValues = CType(Me.FindColumn("MinValues", True),CCCDataColumn)
            End If
            Return Me.columnMinValues
        End Get
    End Property
    
    ''' <summary>
    ''' Direct field return for a required-flag Boolean column with no default value.
    ''' </summary>
    Public ReadOnly Property NeedToSelectJustASingleValueColumn As CCCDataColumn
        Get
            Return Me.columnNeedToSelectJustASingleValue
        End Get
    End Property
    
    ''' <summary>
    ''' The property and field carry a leading underscore, but the lookup uses the column name
    ''' Operator, because Operator is a Visual Basic keyword. Renaming the string would break the
    ''' match with InitClass.
    ''' </summary>
    Public ReadOnly Property _OperatorColumn As CCCDataColumn
        Get
            If (Me.column_Operator Is Nothing) OrElse (Me.column_Operator.Table IsNot Me) Then
                Me.column_Operator = CType(Me.FindColumn("Operator", True),CCCDataColumn)
            End If
            Return Me.column_Operator
        End Get
    End Property
    
    ''' <summary>
    ''' Lazily resolved string column with the largest length limit in this table.
    ''' </summary>
    Public ReadOnly Property TooltipColumn As CCCDataColumn
        Get
            If (Me.columnTooltip Is Nothing) OrElse (Me.columnTooltip.Table IsNot Me) Then
                Me.columnTooltip = CType(Me.FindColumn("Tooltip", True),CCCDataColumn)
            End If
            Return Me.columnTooltip
        End Get
    End Property
    
    ''' <summary>
    ''' Lazily resolved Guid column, the last one declared, with DBIsRequired False.
    ''' </summary>
    Public ReadOnly Property ValueListIDColumn As CCCDataColumn
        Get
            If (Me.columnValueListID Is Nothing) OrElse (Me.columnValueListID.Table IsNot Me) Then
                Me.columnValueListID = CType(Me.FindColumn("ValueListID", True),CCCDataColumn)
            End If
            Return Me.columnValueListID
        End Get
    End Property
    
    ''' <summary>
    ''' Rebinds every column field to the column of the same name in this table's Columns
    ''' collection. It reapplies the DataSourceColumnID, ColumnType and DBIsRequired values that
    ''' InitClass set, but not MaxLength, AllowDBNull or the primary key. It relies on
    ''' columnAdditionalExpression1 being assigned beforehand, as InitClass does.
    ''' </summary>
    Public Overrides Sub InitVars()
        ' Uses the first field as a marker for the whole set: if it already belongs to this table,
        ' all fields are taken as bound and nothing is reapplied. On the InitClass path this
        ' column was just added, so the call at the end of InitClass returns here at once.
        If (Me.columnAdditionalExpression1.Table Is Me) Then Exit Sub
        
        ' The string indexer of DataColumnCollection returns Nothing for an unknown name, so a
        ' missing column leaves the field Nothing and the If below skips its setup. A column of
        ' another class makes CType throw instead.
        Me.columnAdditionalExpression1 = CType(MyBase.Columns("AdditionalExpression1"),CCCDataColumn)
        If (Not (Me.columnAdditionalExpression1) Is Nothing) Then
            ' Same GUID that InitClass passes to the constructor for this column. The two places
            ' must stay in step when either is edited.
            Me.columnAdditionalExpression1.DataSourceColumnID = New Global.System.Guid("c2d355f2-3c87-48af-8052-083c2435d484")
            ' CType(1, Byte) supplies enum value 1 wrapped in a Nullable. Most columns use 1; only
            ' CriteriaEffectiveOrder and DataViewReportID differ.
            Me.columnAdditionalExpression1.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,Byte))
            Me.columnAdditionalExpression1.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
        End If
        ' Each following block repeats the same three assignments for one column, in the same
        ' order as InitClass. Any single block is skipped on its own when its column is absent.
        Me.columnAdditionalExpression2 = CType(MyBase.Columns("AdditionalExpression2"),CCCDataColumn)
        If (Not (Me.columnAdditionalExpression2) Is Nothing) Then
            Me.columnAdditionalExpression2.DataSourceColumnID = New Global.System.Guid("3c8b4fa6-3b9e-46d5-bf70-c94360214ed6")
            Me.columnAdditionalExpression2.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,Byte))
            Me.columnAdditionalExpression2.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
        End If
        Me.columnCopyCriteriaFromTopLevelParentReport = CType(MyBase.Columns("CopyCriteriaFromTopLevelParentReport"),CCCDataColumn)
        If (Not (Me.columnCopyCriteriaFromTopLevelParentReport) Is Nothing) Then
            Me.columnCopyCriteriaFromTopLevelParentReport.DataSourceColumnID = New Global.System.Guid("f0fd92ca-7052-4827-8e26-9906aba47d71")
            Me.columnCopyCriteriaFromTopLevelParentReport.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,Byte))
            ' True matches InitClass, where this Boolean column is also flagged required.
            Me.columnCopyCriteriaFromTopLevelParentReport.DBIsRequired = New Global.System.Nullable(Of Boolean)(true)
        End If
        Me.columnCriteriaEffectiveOrder = CType(MyBase.Columns("CriteriaEffectiveOrder"),CCCDataColumn)
        If (Not (Me.columnCriteriaEffectiveOrder) Is Nothing) Then
            Me.columnCriteriaEffectiveOrder.DataSourceColumnID = New Global.System.Guid("7dd884e3-873d-4cf4-a37a-7d87c4a28b24")
            ' The value 5 mirrors the ColumnType that InitClass gives this column.
            Me.columnCriteriaEffectiveOrder.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(5,Byte))
            Me.columnCriteriaEffectiveOrder.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
        End If
        Me.columnCriteriaFilterTarget = CType(MyBase.Columns("CriteriaFilterTarget"),CCCDataColumn)
        If (Not (Me.columnCriteriaFilterTarget) Is Nothing) Then
            Me.columnCriteriaFilterTarget.DataSourceColumnID = New Global.System.Guid("71df7db1-87d4-4a21-a5dc-1dcb7f30094e")
            Me.columnCriteriaFilterTarget.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,Byte))
            Me.columnCriteriaFilterTarget.DBIsRequired = New Global.System.Nullable(Of Boolean)(true)
        End If
        Me.columnCriteriaName = CType(MyBase.Columns("CriteriaName"),CCCDataColumn)
        If (Not (Me.columnCriteriaName) Is Nothing) Then
            Me.columnCriteriaName.DataSourceColumnID = New Global.System.Guid("1172822c-2eda-427b-9d1b-35a676598c01")
            Me.columnCriteriaName.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,Byte))
            Me.columnCriteriaName.DBIsRequired = New Global.System.Nullable(Of Boolean)(true)
        End If
        Me.columnCriteriaTypeID = CType(MyBase.Columns("CriteriaTypeID"),CCCDataColumn)
        If (Not (Me.columnCriteriaTypeID) Is Nothing) Then
            Me.columnCriteriaTypeID.DataSourceColumnID = New Global.System.Guid("0f164e07-1d42-41da-84ac-a1b8014df0ae")
            Me.columnCriteriaTypeID.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,Byte))
            Me.columnCriteriaTypeID.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
        End If
        Me.columnCriteriaUserOrder = CType(MyBase.Columns("CriteriaUserOrder"),CCCDataColumn)
        If (Not (Me.columnCriteriaUserOrder) Is Nothing) Then
            Me.columnCriteriaUserOrder.DataSourceColumnID = New Global.System.Guid("ea6e383b-17f4-459f-8e02-a00f02b8b9e6")
            Me.columnCriteriaUserOrder.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,Byte))
            Me.columnCriteriaUserOrder.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
        End If
        Me.columnCustomCriteriaType = CType(MyBase.Columns("CustomCriteriaType"),CCCDataColumn)
        If (Not (Me.columnCustomCriteriaType) Is Nothing) Then
            Me.columnCustomCriteriaType.DataSourceColumnID = New Global.System.Guid("f37bcc6c-67bf-4917-8be7-f014eb1a5a50")
            Me.columnCustomCriteriaType.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,Byte))
            Me.columnCustomCriteriaType.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
        End If
        Me.columnDataViewCriteriaExpressionID = CType(MyBase.Columns("DataViewCriteriaExpressionID"),CCCDataColumn)
        If (Not (Me.columnDataViewCriteriaExpressionID) Is Nothing) Then
            Me.columnDataViewCriteriaExpressionID.DataSourceColumnID = New Global.System.Guid("d96cc4b3-c66a-4748-9ff6-ef704bc52efb")
            Me.columnDataViewCriteriaExpressionID.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,Byte))
            ' The key column is flagged required here too, but its AllowDBNull False setting and
            ' its primary-key constraint come only from InitClass and are not restored by this
            ' method.
            Me.columnDataViewCriteriaExpressionID.DBIsRequired = New Global.System.Nullable(Of Boolean)(true)
        End If
        Me.columnDataViewID = CType(MyBase.Columns("DataViewID"),CCCDataColumn)
        If (Not (Me.columnDataViewID) Is Nothing) Then
            Me.columnDataViewID.DataSourceColumnID = New Global.System.Guid("e9cc1b38-4fb4-4231-8017-0df8079c9c04")
            Me.columnDataViewID.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,Byte))
            Me.columnDataViewID.DBIsRequired = New Global.System.Nullable(Of Boolean)(true)
        End If
        Me.columnDataViewReportID = CType(MyBase.Columns("DataViewReportID"),CCCDataColumn)
        If (Not (Me.columnDataViewReportID) Is Nothing) Then
            Me.columnDataViewReportID.DataSourceColumnID = New Global.System.Guid("21976e07-9c00-4a58-b248-fe9bd235b966")
            ' The value 2 mirrors InitClass for this column alone.
            Me.columnDataViewReportID.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(2,Byte))
            Me.columnDataViewReportID.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
        End If
        Me.columnExpression1 = CType(MyBase.Columns("Expression1"),CCCDataColumn)
        If (Not (Me.columnExpression1) Is Nothing) Then
            Me.columnExpression1.DataSourceColumnID = New Global.System.Guid("8234dbaa-6c33-4b45-ae3b-fcb6e41291f1")
            Me.columnExpression1.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,Byte))
            Me.columnExpression1.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
        End If
        Me.columnExpression2 = CType(MyBase.Columns("Expression2"),CCCDataColumn)
        If (Not (Me.columnExpression2) Is Nothing) Then
            Me.columnExpression2.DataSourceColumnID = New Global.System.Guid("a24d6887-f5c3-42bd-9097-0f253fe128d0")
            Me.columnExpression2.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,Byte))
            Me.columnExpression2.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
        End If
        Me.columnExpression2DisplayValues = CType(MyBase.Columns("Expression2DisplayValues"),CCCDataColumn)
        If (Not (Me.columnExpression2DisplayValues) Is Nothing) Then
            Me.columnExpression2DisplayValues.DataSourceColumnID = New Global.System.Guid("7302bba6-ac4a-4f38-be4e-af68d5a3c3b2")
            Me.columnExpression2DisplayValues.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,Byte))
            Me.columnExpression2DisplayValues.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
        End If
        Me.columnExpression2Type = CType(MyBase.Columns("Expression2Type"),CCCDataColumn)
        If (Not (Me.columnExpression2Type) Is Nothing) Then
            Me.columnExpression2Type.DataSourceColumnID = New Global.System.Guid("981d086a-7dc8-493b-943c-b4be2967dd82")
            Me.columnExpression2Type.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,Byte))
            ' True here matches the Byte column's required flag in InitClass.
            Me.columnExpression2Type.DBIsRequired = New Global.System.Nullable(Of Boolean)(true)
        End If
        Me.columnIsCriteriaAlsoAvailableForContextReports = CType(MyBase.Columns("IsCriteriaAlsoAvailableForContextReports"),CCCDataColumn)
        If (Not (Me.columnIsCriteriaAlsoAvailableForContextReports) Is Nothing) Then
            Me.columnIsCriteriaAlsoAvailableForContextReports.DataSourceColumnID = New Global.System.Guid("e2d3d889-b3a1-4e13-acbf-650e2fcc4101")
            Me.columnIsCriteriaAlsoAvailableForContextReports.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,Byte))
            Me.columnIsCriteriaAlsoAvailableForContextReports.DBIsRequired = New Global.System.Nullable(Of Boolean)(true)
        End If
        Me.columnIsRequired = CType(MyBase.Columns("IsRequired"),CCCDataColumn)
        If (Not (Me.columnIsRequired) Is Nothing) Then
            Me.columnIsRequired.DataSourceColumnID = New Global.System.Guid("b3d0fb36-8154-4055-967e-b0fb660c8ecf")
            Me.columnIsRequired.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,Byte))
            Me.columnIsRequired.DBIsRequired = New Global.System.Nullable(Of Boolean)(true)
        End If
        Me.columnIsUserEditable = CType(MyBase.Columns("IsUserEditable"),CCCDataColumn)
        If (Not (Me.columnIsUserEditable) Is Nothing) Then
            Me.columnIsUserEditable.DataSourceColumnID = New Global.System.Guid("8b146062-c310-455b-9d57-3ab846910a9e")
            Me.columnIsUserEditable.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,Byte))
            Me.columnIsUserEditable.DBIsRequired = New Global.System.Nullable(Of Boolean)(true)
        End If
        Me.columnLastModifiedDate = CType(MyBase.Columns("LastModifiedDate"),CCCDataColumn)
        If (Not (Me.columnLastModifiedDate) Is Nothing) Then
            Me.columnLastModifiedDate.DataSourceColumnID = New Global.System.Guid("48501f7a-c803-49be-8781-2563a80050ce")
            Me.columnLastModifiedDate.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,Byte))
            Me.columnLastModifiedDate.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
        End If
        Me.columnLookupDatabaseLogicalName = CType(MyBase.Columns("LookupDatabaseLogicalName"),CCCDataColumn)
        If (Not (Me.columnLookupDatabaseLogicalName) Is Nothing) Then
            Me.columnLookupDatabaseLogicalName.DataSourceColumnID = New Global.System.Guid("be8741d3-23bb-44d4-b19a-79247173a098")
            Me.columnLookupDatabaseLogicalName.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,Byte))
            Me.columnLookupDatabaseLogicalName.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
        End If
        Me.columnLookupDataSourceColumnName = CType(MyBase.Columns("LookupDataSourceColumnName"),CCCDataColumn)
        If (Not (Me.columnLookupDataSourceColumnName) Is Nothing) Then
            Me.columnLookupDataSourceColumnName.DataSourceColumnID = New Global.System.Guid("6cb1ea62-8242-454f-901b-ec3d9351908d")
            Me.columnLookupDataSourceColumnName.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,Byte))
            Me.columnLookupDataSourceColumnName.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
        End If
        Me.columnLookupDataSourceID = CType(MyBase.Columns("LookupDataSourceID"),CCCDataColumn)
        If (Not (Me.columnLookupDataSourceID) Is Nothing) Then
            Me.columnLookupDataSourceID.DataSourceColumnID = New Global.System.Guid("fc4dfb81-880f-4d6e-987a-4eecedc5578a")
            Me.columnLookupDataSourceID.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,Byte))
            Me.columnLookupDataSourceID.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
        End If
        Me.columnLookupFilterDataViewID = CType(MyBase.Columns("LookupFilterDataViewID"),CCCDataColumn)
        If (Not (Me.columnLookupFilterDataViewID) Is Nothing) Then
            Me.columnLookupFilterDataViewID.DataSourceColumnID = New Global.System.Guid("c732a05d-153a-4d05-a85b-4dd160c0ae8d")
            Me.columnLookupFilterDataViewID.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,Byte))
            Me.columnLookupFilterDataViewID.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
        End If
        Me.columnMaxValues = CType(MyBase.Columns("MaxValues"),CCCDataColumn)
        If (Not (Me.columnMaxValues) Is Nothing) Then
            Me.columnMaxValues.DataSourceColumnID = New Global.System.Guid("c86c8c9c-9545-4df0-8ecd-f028ed4d2d71")
            Me.columnMaxValues.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,Byte))
            Me.columnMaxValues.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
        End If
        Me.columnMinValues = CType(MyBase.Columns("MinValues"),CCCDataColumn)
        If (Not (Me.columnMinValues) Is Nothing) Then
            Me.columnMinValues.DataSourceColumnID = New Global.System.Guid("c149244a-bdf5-45dd-bf5c-fbb8920be439")
            Me.columnMinValues.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,Byte))
            Me.columnMinValues.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
        End If
        Me.columnNeedToSelectJustASingleValue = CType(MyBase.Columns("NeedToSelectJustASingleValue"),CCCDataColumn)
        If (Not (Me.columnNeedToSelectJustASingleValue) Is Nothing) Then
            Me.columnNeedToSelectJustASingleValue.DataSourceColumnID = New Global.System.Guid("5f55dfae-a235-45d0-96ce-f832a4881841")
            Me.columnNeedToSelectJustASingleValue.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,Byte))
            Me.columnNeedToSelectJustASingleValue.DBIsRequired = New Global.System.Nullable(Of Boolean)(true)
        End If
        ' Looked up by the bare name Operator, matching InitClass, not by the underscored field
        ' name.
        Me.column_Operator = CType(MyBase.Columns("Operator"),CCCDataColumn)
        If (Not (Me.column_Operator) Is Nothing) Then
            Me.column_Operator.DataSourceColumnID = New Global.System.Guid("ca046f46-0eeb-4f83-8e68-e9bec06bf5a2")
            Me.column_Operator.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,Byte))
            Me.column_Operator.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
        End If
        Me.columnTooltip = CType(MyBase.Columns("Tooltip"),CCCDataColumn)
        If (Not (Me.columnTooltip) Is Nothing) Then
            Me.columnTooltip.DataSourceColumnID = New Global.System.Guid("e6588d70-3505-406a-8a94-f8262291c23d")
            Me.columnTooltip.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,Byte))
            Me.columnTooltip.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
        End If
        ' Last block. After it, each field either points at this table's column of that name or is
        ' Nothing.
        Me.columnValueListID = CType(MyBase.Columns("ValueListID"),CCCDataColumn)
        If (Not (Me.columnValueListID) Is Nothing) Then
            Me.columnValueListID.DataSourceColumnID = New Global.System.Guid("b1ad2541-edaf-41d4-8e27-2b82be80e124")
            Me.columnValueListID.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,Byte))
            Me.columnValueListID.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
        End If
    End Sub
    
    ''' <summary>
    ''' Builds the in-memory schema. Each column is created with its name, .NET type and GUID, added
    ''' to Columns, then given its ColumnType, DBIsRequired and, for some strings, a MaxLength. The
    ''' primary key is declared next, and InitVars runs last.
    ''' </summary>
    Private Sub InitClass()
        Me.CanRemoveColumnsNotNeeded = true
        ' Each column joins the table before its metadata is set. Since the table has no rows yet,
        ' the MaxLength assigned afterwards cannot conflict with existing data.
        Me.columnAdditionalExpression1 = New CCCDataColumn("AdditionalExpression1", GetType(String), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("c2d355f2-3c87-48af-8052-083c2435d484"))
        MyBase.Columns.Add(Me.columnAdditionalExpression1)
        Me.columnAdditionalExpression1.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,Byte))
        Me.columnAdditionalExpression1.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
        ' Strings longer than 128 characters are rejected when assigned; a 129-character value
        ' raises ArgumentException from the DataColumn.
        Me.columnAdditionalExpression1.MaxLength = 128
        Me.columnAdditionalExpression2 = New CCCDataColumn("AdditionalExpression2", GetType(String), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("3c8b4fa6-3b9e-46d5-bf70-c94360214ed6"))
        MyBase.Columns.Add(Me.columnAdditionalExpression2)
        Me.columnAdditionalExpression2.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,Byte))
        Me.columnAdditionalExpression2.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
        Me.columnAdditionalExpression2.MaxLength = 128
        ' Boolean column flagged required with no default value, so new rows start with DBNull
        ' until a value is set.
        Me.columnCopyCriteriaFromTopLevelParentReport = New CCCDataColumn("CopyCriteriaFromTopLevelParentReport", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("f0fd92ca-7052-4827-8e26-9906aba47d71"))
        MyBase.Columns.Add(Me.columnCopyCriteriaFromTopLevelParentReport)
        Me.columnCopyCriteriaFromTopLevelParentReport.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,Byte))
        Me.columnCopyCriteriaFromTopLevelParentReport.DBIsRequired = New Global.System.Nullable(Of Boolean)(true)
        ' Integer column. ColumnType 5 here differs from the 1 used elsewhere, and InitVars
        ' repeats the same 5.
        Me.columnCriteriaEffectiveOrder = New CCCDataColumn("CriteriaEffectiveOrder", GetType(Integer), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("7dd884e3-873d-4cf4-a37a-7d87c4a28b24"))
        MyBase.Columns.Add(Me.columnCriteriaEffectiveOrder)
        Me.columnCriteriaEffectiveOrder.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(5,Byte))
        Me.columnCriteriaEffectiveOrder.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
        ' Stored as Byte, so accepted values run from 0 to 255.
        Me.columnCriteriaFilterTarget = New CCCDataColumn("CriteriaFilterTarget", GetType(Byte), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("71df7db1-87d4-4a21-a5dc-1dcb7f30094e"))
        MyBase.Columns.Add(Me.columnCriteriaFilterTarget)
        Me.columnCriteriaFilterTarget.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,Byte))
        Me.columnCriteriaFilterTarget.DBIsRequired = New Global.System.Nullable(Of Boolean)(true)
        Me.columnCriteriaName = New CCCDataColumn("CriteriaName", GetType(String), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("1172822c-2eda-427b-9d1b-35a676598c01"))
        MyBase.Columns.Add(Me.columnCriteriaName)
        Me.columnCriteriaName.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,Byte))
        Me.columnCriteriaName.DBIsRequired = New Global.System.Nullable(Of Boolean)(true)
        ' CriteriaName shares the 128-character cap used by the expression and lookup-name
        ' columns.
        Me.columnCriteriaName.MaxLength = 128
        Me.columnCriteriaTypeID = New CCCDataColumn("CriteriaTypeID", GetType(Byte), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("0f164e07-1d42-41da-84ac-a1b8014df0ae"))
        MyBase.Columns.Add(Me.columnCriteriaTypeID)
        Me.columnCriteriaTypeID.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,Byte))
        Me.columnCriteriaTypeID.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
        Me.columnCriteriaUserOrder = New CCCDataColumn("CriteriaUserOrder", GetType(Integer), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("ea6e383b-17f4-459f-8e02-a00f02b8b9e6"))
        MyBase.Columns.Add(Me.columnCriteriaUserOrder)
        Me.columnCriteriaUserOrder.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,Byte))
        Me.columnCriteriaUserOrder.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
        Me.columnCustomCriteriaType = New CCCDataColumn("CustomCriteriaType", GetType(String), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("f37bcc6c-67bf-4917-8be7-f014eb1a5a50"))
        MyBase.Columns.Add(Me.columnCustomCriteriaType)
        Me.columnCustomCriteriaType.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,Byte))
        Me.columnCustomCriteriaType.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
        ' Only 25 characters are allowed; a 26-character custom type string is refused on
        ' assignment.
        Me.columnCustomCriteriaType.MaxLength = 25
        Me.columnDataViewCriteriaExpressionID = New CCCDataColumn("DataViewCriteriaExpressionID", GetType(Global.System.Guid), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("d96cc4b3-c66a-4748-9ff6-ef704bc52efb"))
        MyBase.Columns.Add(Me.columnDataViewCriteriaExpressionID)
        Me.columnDataViewCriteriaExpressionID.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,Byte))
        Me.columnDataViewCriteriaExpressionID.DBIsRequired = New Global.System.Nullable(Of Boolean)(true)
        ' Only this column disallows DBNull, so a row added without a key value fails. The unique
        ' constraint below also requires each key to occur once.
        Me.columnDataViewCriteriaExpressionID.AllowDBNull = false
        Me.columnDataViewID = New CCCDataColumn("DataViewID", GetType(Global.System.Guid), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("e9cc1b38-4fb4-4231-8017-0df8079c9c04"))
        MyBase.Columns.Add(Me.columnDataViewID)
        Me.columnDataViewID.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,Byte))
        Me.columnDataViewID.DBIsRequired = New Global.System.Nullable(Of Boolean)(true)
        Me.columnDataViewReportID = New CCCDataColumn("DataViewReportID", GetType(Global.System.Guid), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("21976e07-9c00-4a58-b248-fe9bd235b966"))
        MyBase.Columns.Add(Me.columnDataViewReportID)
        ' ColumnType 2 is set for this Guid column alone.
        Me.columnDataViewReportID.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(2,Byte))
        Me.columnDataViewReportID.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
        Me.columnExpression1 = New CCCDataColumn("Expression1", GetType(String), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("8234dbaa-6c33-4b45-ae3b-fcb6e41291f1"))
        MyBase.Columns.Add(Me.columnExpression1)
        Me.columnExpression1.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,Byte))
        Me.columnExpression1.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
        Me.columnExpression1.MaxLength = 128
        Me.columnExpression2 = New CCCDataColumn("Expression2", GetType(String), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("a24d6887-f5c3-42bd-9097-0f253fe128d0"))
        MyBase.Columns.Add(Me.columnExpression2)
        Me.columnExpression2.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,Byte))
        ' No MaxLength follows, so Expression2 keeps the unlimited default of -1, unlike the
        ' 128-character Expression1 above.
        Me.columnExpression2.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
        Me.columnExpression2DisplayValues = New CCCDataColumn("Expression2DisplayValues", GetType(String), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("7302bba6-ac4a-4f38-be4e-af68d5a3c3b2"))
        MyBase.Columns.Add(Me.columnExpression2DisplayValues)
        Me.columnExpression2DisplayValues.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,Byte))
        Me.columnExpression2DisplayValues.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
        ' Byte column flagged required. As with the other required flags, AllowDBNull is not
        ' changed here.
        Me.columnExpression2Type = New CCCDataColumn("Expression2Type", GetType(Byte), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("981d086a-7dc8-493b-943c-b4be2967dd82"))
        MyBase.Columns.Add(Me.columnExpression2Type)
        Me.columnExpression2Type.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,Byte))
        Me.columnExpression2Type.DBIsRequired = New Global.System.Nullable(Of Boolean)(true)
        Me.columnIsCriteriaAlsoAvailableForContextReports = New CCCDataColumn("IsCriteriaAlsoAvailableForContextReports", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("e2d3d889-b3a1-4e13-acbf-650e2fcc4101"))
        MyBase.Columns.Add(Me.columnIsCriteriaAlsoAvailableForContextReports)
        Me.columnIsCriteriaAlsoAvailableForContextReports.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,Byte))
        Me.columnIsCriteriaAlsoAvailableForContextReports.DBIsRequired = New Global.System.Nullable(Of Boolean)(true)
        Me.columnIsRequired = New CCCDataColumn("IsRequired", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("b3d0fb36-8154-4055-967e-b0fb660c8ecf"))
        MyBase.Columns.Add(Me.columnIsRequired)
        Me.columnIsRequired.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,Byte))
        Me.columnIsRequired.DBIsRequired = New Global.System.Nullable(Of Boolean)(true)
        Me.columnIsUserEditable = New CCCDataColumn("IsUserEditable", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("8b146062-c310-455b-9d57-3ab846910a9e"))
        MyBase.Columns.Add(Me.columnIsUserEditable)
        Me.columnIsUserEditable.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,Byte))
        Me.columnIsUserEditable.DBIsRequired = New Global.System.Nullable(Of Boolean)(true)
        ' Date column with no default value; rows start with DBNull here.
        Me.columnLastModifiedDate = New CCCDataColumn("LastModifiedDate", GetType(Date), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("48501f7a-c803-49be-8781-2563a80050ce"))
        MyBase.Columns.Add(Me.columnLastModifiedDate)
        Me.columnLastModifiedDate.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,Byte))
        Me.columnLastModifiedDate.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
        Me.columnLookupDatabaseLogicalName = New CCCDataColumn("LookupDatabaseLogicalName", GetType(String), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("be8741d3-23bb-44d4-b19a-79247173a098"))
        MyBase.Columns.Add(Me.columnLookupDatabaseLogicalName)
        Me.columnLookupDatabaseLogicalName.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,Byte))
        Me.columnLookupDatabaseLogicalName.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
        Me.columnLookupDatabaseLogicalName.MaxLength = 128
        Me.columnLookupDataSourceColumnName = New CCCDataColumn("LookupDataSourceColumnName", GetType(String), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("6cb1ea62-8242-454f-901b-ec3d9351908d"))
        MyBase.Columns.Add(Me.columnLookupDataSourceColumnName)
        Me.columnLookupDataSourceColumnName.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,Byte))
        Me.columnLookupDataSourceColumnName.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
        Me.columnLookupDataSourceColumnName.MaxLength = 128
        Me.columnLookupDataSourceID = New CCCDataColumn("LookupDataSourceID", GetType(Global.System.Guid), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("fc4dfb81-880f-4d6e-987a-4eecedc5578a"))
        MyBase.Columns.Add(Me.columnLookupDataSourceID)
        Me.columnLookupDataSourceID.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,Byte))
        Me.columnLookupDataSourceID.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
        Me.columnLookupFilterDataViewID = New CCCDataColumn("LookupFilterDataViewID", GetType(Global.System.Guid), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("c732a05d-153a-4d05-a85b-4dd160c0ae8d"))
        MyBase.Columns.Add(Me.columnLookupFilterDataViewID)
        Me.columnLookupFilterDataViewID.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,Byte))
        Me.columnLookupFilterDataViewID.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
        ' Byte range 0 to 255, with no rule tying it to MinValues.
        Me.columnMaxValues = New CCCDataColumn("MaxValues", GetType(Byte), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("c86c8c9c-9545-4df0-8ecd-f028ed4d2d71"))
        MyBase.Columns.Add(Me.columnMaxValues)
        Me.columnMaxValues.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,Byte))
        Me.columnMaxValues.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
        Me.columnMinValues = New CCCDataColumn("MinValues", GetType(Byte), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("c149244a-bdf5-45dd-bf5c-fbb8920be439"))
        MyBase.Columns.Add(Me.columnMinValues)
        Me.columnMinValues.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,Byte))
        Me.columnMinValues.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
        Me.columnNeedToSelectJustASingleValue = New CCCDataColumn("NeedToSelectJustASingleValue", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("5f55dfae-a235-45d0-96ce-f832a4881841"))
        MyBase.Columns.Add(Me.columnNeedToSelectJustASingleValue)
        Me.columnNeedToSelectJustASingleValue.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,Byte))
        Me.columnNeedToSelectJustASingleValue.DBIsRequired = New Global.System.Nullable(Of Boolean)(true)
        ' Created under the bare name Operator; the field name carries the underscore only because
        ' of the keyword clash.
        Me.column_Operator = New CCCDataColumn("Operator", GetType(String), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("ca046f46-0eeb-4f83-8e68-e9bec06bf5a2"))
        MyBase.Columns.Add(Me.column_Operator)
        Me.column_Operator.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,Byte))
        Me.column_Operator.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
        ' Values are capped at 30 characters, so a 31-character operator string is rejected on
        ' assignment.
        Me.column_Operator.MaxLength = 30
        Me.columnTooltip = New CCCDataColumn("Tooltip", GetType(String), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("e6588d70-3505-406a-8a94-f8262291c23d"))
        MyBase.Columns.Add(Me.columnTooltip)
        Me.columnTooltip.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,Byte))
        Me.columnTooltip.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
        ' 2000 characters is the largest string limit in the table.
        Me.columnTooltip.MaxLength = 2000
        Me.columnValueListID = New CCCDataColumn("ValueListID", GetType(Global.System.Guid), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("b1ad2541-edaf-41d4-8e27-2b82be80e124"))
        MyBase.Columns.Add(Me.columnValueListID)
        Me.columnValueListID.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,Byte))
        Me.columnValueListID.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
        ' The True argument makes this constraint the table's primary key on
        ' DataViewCriteriaExpressionID. That lets Rows.Find in FindByDataViewCriteriaExpressionID
        ' work, and it rejects duplicates: adding two rows with the same Guid raises
        ' ConstraintException.
        Me.Constraints.Add(New Global.System.Data.UniqueConstraint("PK_CCC_DataView_CriteriaExpression", New Global.System.Data.DataColumn() {Me.columnDataViewCriteriaExpressionID}, true))
        ' Called last so that InitVars sees the finished columns. Its first check finds
        ' AdditionalExpression1 already in this table and returns without further work.
        Me.InitVars
    End Sub
    
    ''' <summary>
    ''' DataTable calls this whenever it creates a row, such as through NewRow, so each row of this
    ''' table is a CCC_DataView_CriteriaExpressionRow.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
        Return New CCC_DataView_CriteriaExpressionRow(builder)
    End Function
    
    ''' <summary>
    ''' Looks a row up by its key through the primary key declared in InitClass, and returns Nothing
    ''' when no row has that Guid.
    ''' </summary>
    Public Function FindByDataViewCriteriaExpressionID(ByVal DataViewCriteriaExpressionID As Global.System.Guid) As CCC_DataView_CriteriaExpressionRow
       ' The key is passed as a one-element array because Rows.Find takes one value per
       ' primary-key column, and this key has exactly one column.
       Return CType(Me.Rows.Find(New Object() {DataViewCriteriaExpressionID}),CCC_DataView_CriteriaExpressionRow)
    End Function
    
    ''' <summary>
    ''' Fixed identifier rebuilt from the same string on every call. Being Shared, it can be read
    ''' without a table instance.
    ''' </summary>
    Public Shared ReadOnly Property LinkCCC_DataView_CriteriaExpressionToCCC_DataView() As Global.System.Guid
        Get	
            Return new Global.System.Guid("3cf31ee3-e899-4176-b6b8-71eb7118105e")
        End Get
    End Property
    ''' <summary>
    ''' Second Shared link identifier, also rebuilt per call. Its value differs from the first, so
    ''' the two properties are not interchangeable.
    ''' </summary>
    Public Shared ReadOnly Property LinkCCC_DataView_CriteriaLinkToCCC_DataView_CriteriaExpression() As Global.System.Guid
        Get	
            Return new Global.System.Guid("cb754d02-f42a-4b00-8dcb-23abdf898e9f")
        End Get
    End Property
End Class
