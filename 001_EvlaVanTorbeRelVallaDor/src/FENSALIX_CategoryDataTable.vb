' Category table with validation, defaults, copying and name lookups layered on the generated
' base. CustomValidateRow and CustomDefaultValues call the base hooks first, so base rules and
' defaults still apply before the comma rule and IsTemporary default. FindTopCategories builds its
' own table through the object factory, loads it through a filtered and sorted view, and returns
' the rows sorted again in memory. Clone copies the two plain properties by hand because they are
' held outside the DataTable's own state.
Option Compare Binary
Option Explicit On

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Runtime.CompilerServices
Imports System.Security.Permissions

Public Class FENSALIX_CategoryDataTable
	Inherits baseFENSALIX_CategoryDataTable

#Region "Constructors"
	<Obsolete("Use FENSALIXObjectFactory to create this DataTable")> Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' The Boolean is never read; the overload only lets derived code construct without the
	''' obsolete warning on the parameterless constructor.
	''' </summary>
	Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
		MyBase.New()
	End Sub
#End Region

	Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
		MyBase.JustBuiltSelectCommandText(CommandText)
	End Sub

	Private m_strCategoryCSV As String = ""
	Public Property CategoryCSV() As String
		Get
			Return m_strCategoryCSV
		End Get
		Set(ByVal value As String)
			' Len returns 0 for Nothing, so assigning Nothing stores "" and the getter never
			' returns Nothing.
			If Len(value) = 0 Then
				m_strCategoryCSV = ""
			Else
				m_strCategoryCSV = value
			End If
		End Set
	End Property


	Private m_LimitToDataSourceID As System.Nullable(Of System.Guid) = Nothing
	Public Property LimitToDataSourceID() As System.Nullable(Of System.Guid)
		Get
			Return m_LimitToDataSourceID
		End Get
		Set(ByVal value As System.Nullable(Of System.Guid))
			m_LimitToDataSourceID = value
		End Set
	End Property

	Public Overrides Sub CustomValidateRow(ByVal Row As FENSALIX_CategoryRow)
		MyBase.CustomValidateRow(Row)

		If Row.Category.Contains(",") Then
			'It cannot contain commas, because if it did, the CSV methods of passing category lists around would break.
			Row.BrokenRules.Add("Category names cannot contain comma characters", EnforcementLevel.StrictEnforcement)
		End If
	End Sub

	Public Shared Function FindTopCategories(ByVal MaxCount As Integer, ByVal TableThatHasTheCategoryColumn As FENSALIXDataTable) As FENSALIX_CategoryRow()
		FENSALIXCheck.CheckCondition(MaxCount >= 1, "intMaxCount must be at least 1")
		Dim DataSourceID As System.Guid = TableThatHasTheCategoryColumn.DataSourceID
		Dim CategoryDataTable As FENSALIX_CategoryDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_CategoryDataTable)()
		CategoryDataTable.UserProps = TableThatHasTheCategoryColumn.UserProps
		Dim View As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(CategoryDataTable)
		View.Columns.AddAllColumns(False, False)
		' Filters on the given table's DataSourceID property, which is a fixed identifier of that
		' table type, not a value taken from any of its rows.
		View.Filters.SetColumnFilter(CategoryDataTable.DataSourceIDColumn, DataSourceID, FilterOperator.OperatorEquals)
		View.SortOrders.SetColumnSortOrder(SortDirection.Ascending, CategoryDataTable.CategoryColumn)
		' The load request is capped at MaxCount rows, and the check above keeps that cap at 1 or
		' more.
		CategoryDataTable.RowLoadLimit = MaxCount
		CategoryDataTable.TableAdapter.Load(CategoryDataTable, View)

		' Sorting in memory fixes the returned order by Category, whatever order the rows were
		' added to the table in.
		Dim arrRows() As FENSALIX_CategoryRow = (From r As FENSALIX_CategoryRow In CategoryDataTable Order By r.Category).ToArray
		Return arrRows
	End Function

	Public Overrides Sub CustomDefaultValues(ByVal Row As FENSALIX_CategoryRow)
		MyBase.CustomDefaultValues(Row)
		Row.IsTemporary = False
	End Sub

	Public Overrides Function Clone() As System.Data.DataTable
		Dim cloneTable As FENSALIX_CategoryDataTable = DirectCast(MyBase.Clone(), FENSALIX_CategoryDataTable)
		' Without these two lines a clone would fall back to "" and Nothing.
		cloneTable.CategoryCSV = Me.CategoryCSV
		cloneTable.LimitToDataSourceID = Me.LimitToDataSourceID
		Return cloneTable
	End Function

	Public Function FindByCategoryName(ByVal strCategoryName As String) As FENSALIX_CategoryRow()
		' Matches only rows already in memory, ordinally and ignoring case: "Sales" finds both
		' "SALES" and "sales", and no match gives an empty array, not Nothing.
		Dim arrRows() As FENSALIX_CategoryRow = (From r As FENSALIX_CategoryRow In Me Where String.Equals(strCategoryName, r.Category, StringComparison.OrdinalIgnoreCase)).ToArray
		Return arrRows
	End Function

	Public Function CategoryNameExists(ByVal strCategoryName As String) As Boolean
		Return FindByCategoryName(strCategoryName).Length > 0
	End Function

End Class
