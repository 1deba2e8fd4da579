''' <summary>
''' Wraps one row of the criteria expression table in typed properties and adds a few values that
''' exist only on the row object. Each column property reads the raw item with GetItemData, converts
''' it to the property's type with CCCDataTypeConverter.Convert, and writes back through
''' CCCDataSetLibrary.SetRowItemData. The calculated values and BetweenFlag are plain fields, so
''' they are never written to a column. GetNeedToSelectJustASingleValue combines two of the column
''' properties into one answer. Two small Friend classes pair a row with a maximum child count and
''' sort such pairs, largest count first, then by CriteriaName.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class CCC_DataView_CriteriaExpressionRow
	Inherits FENSALIXTypedDataRowBase(Of CCC_DataView_CriteriaExpressionDataTable)

	''' <summary>
	''' Holds CalculatedCriteriaType in the object rather than in a table column, so it starts as
	''' Nothing on every new row object and is never part of the row's stored data.
	''' </summary>
	Private _CalculatedCriteriaType As Nullable(Of CriteriaType)
	''' <summary>
	''' Like the field above, this lookup lives only on this row instance and is not carried by
	''' anything that copies or reloads the table's columns.
	''' </summary>
	Private _CalculatedCriteriaLookup As CCCLookup
	''' <summary>
	''' Stored outside the table alongside CriteriaEffectiveOrder, which is a real column, so
	''' setting this never changes the stored order.
	''' </summary>
	Private _ProposedEffectiveOrder As Nullable(Of Integer)

	''' <summary>
	''' Protected Friend means rows are built by the owning typed table through a DataRowBuilder, as
	''' in standard ADO.NET typed rows, rather than created directly by callers.
	''' </summary>
	Protected Friend Sub New(ByVal rb As Data.DataRowBuilder)
		MyBase.New(rb)
	End Sub


	Public Property AdditionalExpression1() As String
		Get
			' The getter reads the column's raw item and converts it to String; every column
			' property below follows this same read path, changing only the target type.
			Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Table.AdditionalExpression1Column))
		End Get
		Set(ByVal value As String)
			' Writes go through the shared library helper rather than the indexer, so any handling
			' it applies is the same for every column setter in this class.
			CCCDataSetLibrary.SetRowItemData(Me, Table.AdditionalExpression1Column, value)
		End Set
	End Property

	Public Property AdditionalExpression2() As String
		Get
			Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Table.AdditionalExpression2Column))
		End Get
		Set(ByVal value As String)
			CCCDataSetLibrary.SetRowItemData(Me, Table.AdditionalExpression2Column, value)
		End Set
	End Property

	Public Property CopyCriteriaFromTopLevelParentReport() As Nullable(Of Boolean)
		Get
			Return CCCDataTypeConverter.Convert(Of Nullable(Of Boolean))(GetItemData(Table.CopyCriteriaFromTopLevelParentReportColumn))
		End Get
		Set(ByVal value As Nullable(Of Boolean))
			CCCDataSetLibrary.SetRowItemData(Me, Table.CopyCriteriaFromTopLevelParentReportColumn, value)
		End Set
	End Property
	Public Property CriteriaEffectiveOrder() As Nullable(Of Integer)
		Get
			Return CCCDataTypeConverter.Convert(Of Nullable(Of Integer))(GetItemData(Table.CriteriaEffectiveOrderColumn))
		End Get
		Set(ByVal value As Nullable(Of Integer))
			CCCDataSetLibrary.SetRowItemData(Me, Table.CriteriaEffectiveOrderColumn, value)
		End Set
	End Property
    ''' <summary>
    ''' Read by GetNeedToSelectJustASingleValue, where a target of Custom alone is enough to force
    ''' single-value selection.
    ''' </summary>
    Public Property CriteriaFilterTarget() As Nullable(Of CriteriaFilterTarget)
        Get
            Return CCCDataTypeConverter.Convert(Of Nullable(Of CriteriaFilterTarget))(GetItemData(Table.CriteriaFilterTargetColumn))
        End Get
        Set(ByVal value As Nullable(Of CriteriaFilterTarget))
            CCCDataSetLibrary.SetRowItemData(Me, Table.CriteriaFilterTargetColumn, value)
        End Set
    End Property
    Public Property CriteriaName() As String
		Get
			Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Table.CriteriaNameColumn))
		End Get
		Set(ByVal value As String)
			CCCDataSetLibrary.SetRowItemData(Me, Table.CriteriaNameColumn, value)
		End Set
	End Property
	''' <summary>
	''' Despite the ID suffix, the column is read as Nullable(Of CriteriaTypeOverride), a different
	''' enum from the CriteriaType used by CalculatedCriteriaType.
	''' </summary>
	Public Property CriteriaTypeID() As Nullable(Of CriteriaTypeOverride)
		Get
			Return CCCDataTypeConverter.Convert(Of Nullable(Of CriteriaTypeOverride))(GetItemData(Table.CriteriaTypeIDColumn))
		End Get
		Set(ByVal value As Nullable(Of CriteriaTypeOverride))
			CCCDataSetLibrary.SetRowItemData(Me, Table.CriteriaTypeIDColumn, value)
		End Set
	End Property
	Public Property CriteriaUserOrder() As Nullable(Of Integer)
		Get
			Return CCCDataTypeConverter.Convert(Of Nullable(Of Integer))(GetItemData(Table.CriteriaUserOrderColumn))
		End Get
		Set(ByVal value As Nullable(Of Integer))
			CCCDataSetLibrary.SetRowItemData(Me, Table.CriteriaUserOrderColumn, value)
		End Set
	End Property
	Public Property CustomCriteriaType() As Nullable(Of CustomCriteriaDataType)
		Get
			Return CCCDataTypeConverter.Convert(Of Nullable(Of CustomCriteriaDataType))(GetItemData(Table.CustomCriteriaTypeColumn))
		End Get
		Set(ByVal value As Nullable(Of CustomCriteriaDataType))
			CCCDataSetLibrary.SetRowItemData(Me, Table.CustomCriteriaTypeColumn, value)
		End Set
	End Property
	Public Property DataViewCriteriaExpressionID() As Nullable(Of Guid)
		Get
			Return CCCDataTypeConverter.Convert(Of Nullable(Of Guid))(GetItemData(Table.DataViewCriteriaExpressionIDColumn))
		End Get
		Set(ByVal value As Nullable(Of Guid))
			CCCDataSetLibrary.SetRowItemData(Me, Table.DataViewCriteriaExpressionIDColumn, value)
		End Set
	End Property
	Public Property DataViewID() As Nullable(Of Guid)
		Get
			Return CCCDataTypeConverter.Convert(Of Nullable(Of Guid))(GetItemData(Table.DataViewIDColumn))
		End Get
		Set(ByVal value As Nullable(Of Guid))
			CCCDataSetLibrary.SetRowItemData(Me, Table.DataViewIDColumn, value)
		End Set
	End Property

	Public Property DataViewReportID() As Nullable(Of Guid)
		Get
			Return CCCDataTypeConverter.Convert(Of Nullable(Of Guid))(GetItemData(Table.DataViewReportIDColumn))
		End Get
		Set(ByVal value As Nullable(Of Guid))
			CCCDataSetLibrary.SetRowItemData(Me, Table.DataViewReportIDColumn, value)
		End Set
	End Property

	Public Property Expression1() As String
		Get
			Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Table.Expression1Column))
		End Get
		Set(ByVal value As String)
			CCCDataSetLibrary.SetRowItemData(Me, Table.Expression1Column, value)
		End Set
	End Property

	Public Property Expression2() As String
		Get
			Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Table.Expression2Column))
		End Get
		Set(ByVal value As String)
			CCCDataSetLibrary.SetRowItemData(Me, Table.Expression2Column, value)
		End Set
	End Property
	Public Property Expression2DisplayValues() As String
		Get
			Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Table.Expression2DisplayValuesColumn))
		End Get
		Set(ByVal value As String)
			CCCDataSetLibrary.SetRowItemData(Me, Table.Expression2DisplayValuesColumn, value)
		End Set
	End Property
	''' <summary>
	''' Typed as ColumnType, so whatever the column holds is converted to that enum on each read.
	''' </summary>
	Public Property Expression2Type() As Nullable(Of ColumnType)
		Get
			Return CCCDataTypeConverter.Convert(Of Nullable(Of ColumnType))(GetItemData(Table.Expression2TypeColumn))
		End Get
		Set(ByVal value As Nullable(Of ColumnType))
			CCCDataSetLibrary.SetRowItemData(Me, Table.Expression2TypeColumn, value)
		End Set
	End Property

	Public Property IsCriteriaAlsoAvailableForContextReports() As Nullable(Of Boolean)
		Get
			Return CCCDataTypeConverter.Convert(Of Nullable(Of Boolean))(GetItemData(Table.IsCriteriaAlsoAvailableForContextReportsColumn))
		End Get
		Set(ByVal value As Nullable(Of Boolean))
			CCCDataSetLibrary.SetRowItemData(Me, Table.IsCriteriaAlsoAvailableForContextReportsColumn, value)
		End Set
	End Property

    Public Property IsRequired() As Nullable(Of Boolean)
        Get
            Return CCCDataTypeConverter.Convert(Of Nullable(Of Boolean))(GetItemData(Table.IsRequiredColumn))
        End Get
        Set(ByVal value As Nullable(Of Boolean))
            CCCDataSetLibrary.SetRowItemData(Me, Table.IsRequiredColumn, value)
        End Set
    End Property
    Public Property IsUserEditable() As Nullable(Of Boolean)
		Get
            Return CCCDataTypeConverter.Convert(Of Nullable(Of Boolean))(GetItemData(Table.IsUserEditableColumn))
        End Get
		Set(ByVal value As Nullable(Of Boolean))
            CCCDataSetLibrary.SetRowItemData(Me, Table.IsUserEditableColumn, value)
        End Set
	End Property

	Public Property LastModifiedDate() As Nullable(Of Date)
		Get
			Return CCCDataTypeConverter.Convert(Of Nullable(Of Date))(GetItemData(Table.LastModifiedDateColumn))
		End Get
		Set(ByVal value As Nullable(Of Date))
			CCCDataSetLibrary.SetRowItemData(Me, Table.LastModifiedDateColumn, value)
		End Set
	End Property

	Public Property LookupDatabaseLogicalName() As String
		Get
			Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Table.LookupDatabaseLogicalNameColumn))
		End Get
		Set(ByVal value As String)
			CCCDataSetLibrary.SetRowItemData(Me, Table.LookupDatabaseLogicalNameColumn, value)
		End Set
	End Property
	Public Property LookupDataSourceColumnName() As String
		Get
			Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Table.LookupDataSourceColumnNameColumn))
		End Get
		Set(ByVal value As String)
			CCCDataSetLibrary.SetRowItemData(Me, Table.LookupDataSourceColumnNameColumn, value)
		End Set
	End Property
	Public Property LookupDataSourceID() As Nullable(Of Guid)
		Get
			Return CCCDataTypeConverter.Convert(Of Nullable(Of Guid))(GetItemData(Table.LookupDataSourceIDColumn))
		End Get
		Set(ByVal value As Nullable(Of Guid))
			CCCDataSetLibrary.SetRowItemData(Me, Table.LookupDataSourceIDColumn, value)
		End Set
	End Property
    Public Property LookupFilterDataViewID() As Nullable(Of Guid)
        Get
            Return CCCDataTypeConverter.Convert(Of Nullable(Of Guid))(GetItemData(Table.LookupFilterDataViewIDColumn))
        End Get
        Set(ByVal value As Nullable(Of Guid))
            CCCDataSetLibrary.SetRowItemData(Me, Table.LookupFilterDataViewIDColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Typed as Nullable(Of Byte), so values passed through this property are limited to 0 to 255;
    ''' the same holds for MinValues.
    ''' </summary>
    Public Property MaxValues() As Nullable(Of Byte)
		Get
			Return CCCDataTypeConverter.Convert(Of Nullable(Of Byte))(GetItemData(Table.MaxValuesColumn))
		End Get
		Set(ByVal value As Nullable(Of Byte))
			CCCDataSetLibrary.SetRowItemData(Me, Table.MaxValuesColumn, value)
		End Set
	End Property
	Public Property MinValues() As Nullable(Of Byte)
		Get
			Return CCCDataTypeConverter.Convert(Of Nullable(Of Byte))(GetItemData(Table.MinValuesColumn))
		End Get
		Set(ByVal value As Nullable(Of Byte))
			CCCDataSetLibrary.SetRowItemData(Me, Table.MinValuesColumn, value)
		End Set
	End Property
	''' <summary>
	''' A row with no value here counts as False in GetNeedToSelectJustASingleValue, which then
	''' relies on CriteriaFilterTarget alone.
	''' </summary>
	Public Property NeedToSelectJustASingleValue() As Nullable(Of Boolean)
		Get
			Return CCCDataTypeConverter.Convert(Of Nullable(Of Boolean))(GetItemData(Table.NeedToSelectJustASingleValueColumn))
		End Get
		Set(ByVal value As Nullable(Of Boolean))
			CCCDataSetLibrary.SetRowItemData(Me, Table.NeedToSelectJustASingleValueColumn, value)
		End Set
	End Property
    ''' <summary>
    ''' The leading underscore is part of both the property name and the table's column member name,
    ''' so callers must use _Operator.
    ''' </summary>
    Public Property _Operator() As Nullable(Of FilterOperator)
        Get
            Return CCCDataTypeConverter.Convert(Of Nullable(Of FilterOperator))(GetItemData(Table._OperatorColumn))
        End Get
        Set(ByVal value As Nullable(Of FilterOperator))
            CCCDataSetLibrary.SetRowItemData(Me, Table._OperatorColumn, value)
        End Set
    End Property

    Public Property Tooltip() As String
		Get
			Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Table.TooltipColumn))
		End Get
		Set(ByVal value As String)
			CCCDataSetLibrary.SetRowItemData(Me, Table.TooltipColumn, value)
		End Set
	End Property

    Public Property ValueListID() As Nullable(Of Guid)
        Get
            Return CCCDataTypeConverter.Convert(Of Nullable(Of Guid))(GetItemData(Table.ValueListIDColumn))
        End Get
        Set(ByVal value As Nullable(Of Guid))
            CCCDataSetLibrary.SetRowItemData(Me, Table.ValueListIDColumn, value)
        End Set
    End Property


    'PROG-1978 - These criteria expressions are not in the database, but are used by the dialogs that create the criteria expressions.  We add the properties used by these fields here
    Public Property CalculatedCriteriaType() As Nullable(Of CriteriaType)
		Get
			' Returns the field directly, with no conversion and no column read.
			Return _CalculatedCriteriaType
        End Get
		Set(ByVal value As Nullable(Of CriteriaType))
			' Setting a private field does not touch any column, so the row's RowState stays as it
			' was after this assignment.
			_CalculatedCriteriaType = value
		End Set
    End Property

    Public Property CalculatedCriteriaLookup() As CCCLookup
        Get
            Return _CalculatedCriteriaLookup
        End Get
        Set(ByVal value As CCCLookup)
            ' The stored reference is returned as given; the row keeps no copy of its own.
            _CalculatedCriteriaLookup = value
        End Set
    End Property

    Public Property ProposedEffectiveOrder() As Nullable(Of Integer)
        Get
            Return _ProposedEffectiveOrder
        End Get
        Set(ByVal value As Nullable(Of Integer))
            ' Like CalculatedCriteriaType, this value does not make the row count as modified.
            _ProposedEffectiveOrder = value
        End Set
    End Property

    'PROG-1583:Between Aggregator-Not using Operator
    Public Property BetweenFlag() As Integer = 0

    Public Function GetNeedToSelectJustASingleValue() As Boolean
        'The End User interface references the DB field "NeedToSelectJustASingleValue", but this field is often
        'not set for Flex Only fields (instead, the CriteriaFilterTarget is set to "Custom").  Therefore we
        'check both that the "NeedToSelectJustASingleValue" field is set, OR that the CriteriaFilterTarget is "Custom".
        Return (NeedToSelectJustASingleValue.GetValueOrDefault() OrElse CriteriaFilterTarget.GetValueOrDefault() = EvlaVan.TorbeRel.VallaDor.CriteriaFilterTarget.Custom)
    End Function

End Class

''' <summary>
''' Pairs a criteria expression row with a non-negative maximum child count so that the comparer
''' below can sort these pairs.
''' </summary>
Friend Class CCCCriteriaExpressionRowWithChildCount
	Private m_ParentCriteriaExpressionRow As CCC_DataView_CriteriaExpressionRow
	Private m_MaxChildCount As Integer
	Public Sub New( _
	   ByVal ParentCriteriaExpressionRow As CCC_DataView_CriteriaExpressionRow, _
	   ByVal MaxChildCount As Integer _
	)
		' A row of Nothing is rejected here, so ParentCriteriaExpressionRow is set on every
		' instance and the comparer can read its CriteriaName.
		CCCCheck.CheckNotNothing(ParentCriteriaExpressionRow, "ParentCriteriaExpressionRow")
		' Only 0 through Integer.MaxValue passes. This keeps the subtraction in the comparer
		' within range: y minus x then lies between -Integer.MaxValue and Integer.MaxValue and
		' cannot overflow.
		CCCCheck.CheckWithinRange(0, Integer.MaxValue, MaxChildCount, "Count")
		m_ParentCriteriaExpressionRow = ParentCriteriaExpressionRow
		m_MaxChildCount = MaxChildCount
	End Sub
	Public ReadOnly Property ParentCriteriaExpressionRow() As CCC_DataView_CriteriaExpressionRow
		Get
			Return m_ParentCriteriaExpressionRow
		End Get
	End Property
	Public ReadOnly Property MaxChildCount() As Integer
		Get
			Return m_MaxChildCount
		End Get
	End Property
End Class

Friend Class CCCCriteriaExpressionRowWithChildCountComparer
	Implements IComparer(Of CCCCriteriaExpressionRowWithChildCount)
	''' <summary>
	''' Orders pairs by descending MaxChildCount, then by ascending CriteriaName. Sorting a list
	''' with this comparer puts the rows with the most children first.
	''' </summary>
	Public Function Compare(ByVal x As CCCCriteriaExpressionRowWithChildCount, ByVal y As CCCCriteriaExpressionRowWithChildCount) As Integer Implements System.Collections.Generic.IComparer(Of CCCCriteriaExpressionRowWithChildCount).Compare
		Dim retval As Integer
		' Subtracting x from y reverses the natural order. For example, x = 3 and y = 5 gives 2, a
		' positive result, so x sorts after y. Equal counts give 0 and fall through to the name
		' comparison.
		retval = y.MaxChildCount - x.MaxChildCount
		If retval = 0 Then
			' String.Compare treats Nothing as less than any string, so a pair whose row has no
			' CriteriaName comes first among pairs with the same count. The comparison uses the
			' current culture.
			retval = String.Compare(x.ParentCriteriaExpressionRow.CriteriaName, y.ParentCriteriaExpressionRow.CriteriaName)
		End If
		Return retval
	End Function
End Class
