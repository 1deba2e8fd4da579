' Extends the ADO.NET data row with a broken-rules list created on first use, a readable
' description built from the table's description columns, primary-key filters cached per row, get
' and set helpers, and serialization of approved non-null values as strings. Most members reach
' the table definition through the Table property, so the row must belong to a FENSALIXDataTable.
' Value reads and writes go through FENSALIXDataSetLibrary. The set helpers read the current value
' first, so an equal value causes no row change.
Option Explicit On
Option Strict On

Imports System.Data
Imports System.Text
Imports System.Runtime.Serialization
Imports Newtonsoft.Json.Linq

Public Class FENSALIXDataRow
    Inherits Data.DataRow
    Implements Runtime.Serialization.ISerializable

    Public Sub New(ByVal builder As System.Data.DataRowBuilder)
        MyBase.New(builder)
    End Sub

#Region "Validation"

    ''' <summary>
    ''' Stays Nothing until BrokenRules is read or set, and IsValidated depends only on that.
    ''' </summary>
    Private m_lstRules As FENSALIXBrokenRulesList

    Public ReadOnly Property Table As FENSALIXDataTable
        Get
            ' This CType throws if the row belongs to a table that is not a FENSALIXDataTable.
            ' GetTable returns the base table without the cast.
            Return CType(MyBase.Table, FENSALIXDataTable)
        End Get
    End Property

    Public Function GetTable() As DataTable
        Return MyBase.Table
    End Function

    ''' <summary>
    ''' Returns True if the Validate function has been executed (and therefore BrokenRules have been tested)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property IsValidated() As Boolean
        Get
            ' Reading BrokenRules creates the list, so any read makes this True, and setting
            ' BrokenRules to Nothing makes it False again.
            Return (m_lstRules IsNot Nothing)
        End Get
    End Property

    '''<summary>Returns the list of BusinessRules for this bus object</summary>
    Public Property BrokenRules() As FENSALIXBrokenRulesList
        Get
            If m_lstRules Is Nothing Then m_lstRules = New FENSALIXBrokenRulesList()
            Return m_lstRules
        End Get
        Set(value As FENSALIXBrokenRulesList)
            m_lstRules = value
        End Set
    End Property

#End Region

#Region "DESCRIPTION"

    Public Overridable Function GetRowDescription() As String
        Dim DescriptionColumns = GetDescriptionColumns()
        Return GetRowDescriptionFromColumns(DescriptionColumns)
    End Function

    ''' <summary>
    ''' The description columns come from the table's data source definition, and an overriding row
    ''' type can choose others.
    ''' </summary>
    Public Overridable Function GetDescriptionColumns() As IEnumerable(Of FENSALIX_DataSource_ColumnRow)
        Return Table.DataSourceDefinition.Columns.GetDescriptionColumns()
    End Function

    ''' <summary>
    ''' Joins the values of the given columns with ", " and skips nulls. If nothing is left, it
    ''' falls back to the primary key text, then "(New)" for added rows, then an empty string.
    ''' </summary>
    Public Overridable Function GetRowDescriptionFromColumns(DescriptionColumns As IEnumerable(Of FENSALIX_DataSource_ColumnRow)) As String
        Dim sbDescription As New StringBuilder
        'Loop Through columns that have IsDescriptionColumn marked as True
        Dim RowVersion As DataRowVersion
        ' Deleted rows keep only an Original version and detached rows have no Current one, so the
        ' version is chosen from the row state before any value is read.
        Select Case Me.RowState
            Case DataRowState.Detached
                RowVersion = DataRowVersion.Default
            Case DataRowState.Deleted
                RowVersion = DataRowVersion.Original
            Case Else
                RowVersion = DataRowVersion.Current
        End Select
        For Each DescriptionColumn In DescriptionColumns
            ' throwError:=True turns a description column that is missing from the table into an
            ' exception rather than a silent skip.
            Dim col As DataColumn = Table.FindColumn(DescriptionColumn.DataSourceColumnName, throwError:=True)
            ' The separator is added before the null check, so a null column still leaves ", "
            ' after the previous value.
            If sbDescription.Length > 0 Then
                sbDescription.Append(", ")
            End If
            If IsNull(col, RowVersion) = False Then
                Dim Format = FENSALIXFieldLibrary.GetFormat(DescriptionColumn)
                ' Len of Nothing is 0, so a column without a format uses trimmed ToString. With a
                ' format such as N2, the value goes through "{0:N2}", so 3.456 gives 3.46.
                If Len(Format) > 0 Then
                    sbDescription.AppendFormat("{0:" & Format & "}", Me(col, RowVersion))
                Else
                    sbDescription.Append(Me(col, RowVersion).ToString.Trim)
                End If
            End If
        Next
        'Add Data to Data Description
        If sbDescription.Length > 0 Then
            ' Removes the separator a null last column leaves behind: "X, " becomes "X," after
            ' RTrim and then "X".
            Dim DataDescription = RTrim(sbDescription.ToString())
            If DataDescription.EndsWith(",") Then
                DataDescription = DataDescription.Remove(DataDescription.Length - 1)
            End If
            ' Line breaks inside values are dropped so the description stays on one line.
            If DataDescription.Contains(vbCrLf) Then
                DataDescription = DataDescription.Replace(vbCrLf, "")
            End If
            Return DataDescription
        Else
            'Return Primary keys instead
            Dim PrimaryKeysToString = FENSALIXBlankLibrary.NoBlank(Me.RowPrimaryKey, "").ToString()
            If Len(PrimaryKeysToString) > 0 Then
                Return PrimaryKeysToString
            Else
                ' A new row with no description value and no key text shows "(New)", while other
                ' rows give an empty string.
                If Me.RowState = DataRowState.Added Then
                    Return "(New)"
                Else
                    Return ""
                End If
            End If
        End If
    End Function

#End Region

#Region "PRIMARY KEY"

    ''' <summary>
    ''' Return the Primary keys as a structure
    ''' Used for:
    ''' --Setting Form.RowPrimaryKey
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable ReadOnly Property RowPrimaryKey() As Object
        Get
            ' The key value comes from FENSALIXDataSetLibrary, and overriding lets a row type
            ' supply its own key object.
            Return FENSALIXDataSetLibrary.GetSinglePrimaryKeyValue(Me)
        End Get
    End Property

    ''' <summary>
    ''' The parameterless form asks for a filter that includes columns and uses the per-row cache.
    ''' </summary>
    Public Function GetRowFilter() As FENSALIXDataViewDataSet
        Return GetRowFilter(True)
    End Function

    'Returns a new RowFilter based on PrimaryKey
    Public Overridable Function GetRowFilter(IncludeColumns As Boolean, Optional CreateNewFENSALIXDataViewDataSet As Boolean = False) As FENSALIXDataViewDataSet
        Dim Filter As FENSALIXDataViewDataSet
        If CreateNewFENSALIXDataViewDataSet Then
            'Return a new DataSource Filter
            Filter = FENSALIXDataViewDataSet.CreateDataViewForPrimaryKey(Me, IncludeColumns)
        Else
            ' Only Unchanged and Modified rows reuse a cached filter, one for each IncludeColumns
            ' value. Added, deleted and detached rows get a new filter on every call, as does any
            ' call with CreateNewFENSALIXDataViewDataSet set to True.
            Select Case Me.RowState
                Case DataRowState.Unchanged, DataRowState.Modified
                    If IncludeColumns = True Then
                        If m_RowFilterWithColumns Is Nothing Then
                            m_RowFilterWithColumns = FENSALIXDataViewDataSet.CreateDataViewForPrimaryKey(Me, True)
                        End If
                        Filter = m_RowFilterWithColumns
                    Else
                        If m_RowFilter Is Nothing Then
                            m_RowFilter = FENSALIXDataViewDataSet.CreateDataViewForPrimaryKey(Me, False)
                        End If
                        Filter = m_RowFilter
                    End If
                Case Else
                    'Return a new DataSource Filter
                    Filter = FENSALIXDataViewDataSet.CreateDataViewForPrimaryKey(Me, IncludeColumns)
            End Select
        End If
        Return Filter
    End Function

    ''' <summary>
    ''' Built on the first GetRowFilter call and reused by later calls while the row is Unchanged or
    ''' Modified.
    ''' </summary>
    Private m_RowFilter As FENSALIXDataViewDataSet
    Private m_RowFilterWithColumns As FENSALIXDataViewDataSet

#End Region

#Region "GET/SET ITEM DATA VALUE"

    Public Function GetItemData(ByVal col As DataColumn) As Object
        Return GetItemData(col, CheckDataIsLoaded:=True)
    End Function
    Public Function GetItemData(ByVal col As DataColumn, CheckDataIsLoaded As Boolean) As Object
        ' The not-loaded check runs only in development with the debug warning turned on, and only
        ' for rows read from storage, not Added or Detached ones. The value is returned in every
        ' case.
        If CheckDataIsLoaded AndAlso FENSALIXEnvironmentLibrary.IsDevelopmentEnvironment AndAlso FENSALIXDebugFeatures.DebugFeaturesEnabled AndAlso FENSALIXDebugFeatures.WarnAboutNotLoadedColumnsInCode AndAlso Me.RowState <> DataRowState.Added AndAlso Me.RowState <> DataRowState.Detached Then
            Dim DataSetCol As FENSALIXDataColumn = TryCast(col, FENSALIXDataColumn)
            If DataSetCol IsNot Nothing Then
                If DataSetCol.IsColumnLoaded = False AndAlso DataSetCol.IsColumnLoadedIgnore = False Then
                    ' No warning until the table has marked some columns as loaded, so tables that
                    ' never track loading stay silent.
                    If Me.Table.HaveSomeColumnsBeenMarkedAsLoaded Then
                        FENSALIXCheck.DeveloperWarning("The column '" & col.Table.TableName & "." & col.ColumnName & "' is being accessed but is not currently loaded." & vbNewLine & "NOTE: Click || to pause VS, Ignore popup and Step out of the GetItemData(col) function or look at call Stack to follow where this code is running from.")
                    End If
                End If
            End If
        End If
        Return FENSALIXDataSetLibrary.GetRowItemData(Me, col)
    End Function
    Public Function GetItemData(ByVal columnName As String) As Object
        ' throwError:=True means a wrong column name raises an exception here.
        Dim col = Table.FindColumn(columnName, throwError:=True)
        If col IsNot Nothing Then
            Return FENSALIXDataSetLibrary.GetRowItemData(Me, col)
        Else
            Return Nothing
        End If
    End Function
    Public Function GetIsNull(ByVal col As DataColumn) As Boolean
        Return FENSALIXDataSetLibrary.GetRowIsColumnNull(Me, col)
    End Function
    Public Sub SetItemDataIfChanged(ByVal col As DataColumn, ByVal Value As Object)
        ' CheckDataIsLoaded:=False keeps this comparison read from raising the not-loaded warning.
        Dim CurDatabaseValue = Me.GetItemData(col, CheckDataIsLoaded:=False)
        ' Object.Equals compares boxed values by type and value. A stored Integer 5 and a passed
        ' Integer 5 skip the write, but a passed Long 5 still writes.
        If Object.Equals(CurDatabaseValue, Value) Then Return
        FENSALIXDataSetLibrary.SetRowItemData(Me, col, Value)
    End Sub
    ''' <summary>
    ''' Example: with a stored "abc" and a new "ABC", IgnoreCase True returns without writing, while
    ''' IgnoreCase False writes the new value.
    ''' </summary>
    Public Sub SetItemDataIfChanged(ByVal col As DataColumn, ByVal Value As String, ByVal IgnoreDiffBetweenNullAndEmptyStr As Boolean, ByVal IgnoreCase As Boolean)
        Dim CurDatabaseValue = CStr(Me.GetItemData(col, CheckDataIsLoaded:=False))
        'Check if Item is equal before making any changes to the row
        '  (This will stop most not needed row changes)
        If String.Compare(CurDatabaseValue, Value, IgnoreCase) = 0 Then
            Return
        End If
        'If IgnoreDiffBetweenNullAndEmptyStr is true and one is "" and  other is 'Null' then it is considered the same.
        '  so do not update the value
        If IgnoreDiffBetweenNullAndEmptyStr AndAlso Len(CurDatabaseValue) = 0 AndAlso Len(Value) = 0 Then
            'Ignore
            Return
        End If
        FENSALIXDataSetLibrary.SetRowItemData(Me, col, Value)
    End Sub
    Public Sub SetItemDataIfChanged(ByVal ColumnName As String, ByVal Value As Object)
        ' Works like the DataColumn overload after looking the column up by name.
        Dim Col = Table.FindColumn(ColumnName, throwError:=True)
        If Col IsNot Nothing Then
            Dim CurDatabaseValue = Me.GetItemData(Col, CheckDataIsLoaded:=False)
            If Object.Equals(CurDatabaseValue, Value) Then Return
            FENSALIXDataSetLibrary.SetRowItemData(Me, Col, Value)
        End If
    End Sub

    ''' <summary>
    ''' Each written value is converted to a string and stored under its column name. Null values
    ''' are left out, so a reader finds no entry for them.
    ''' </summary>
    Public Sub GetObjectData(info As Runtime.Serialization.SerializationInfo, context As Runtime.Serialization.StreamingContext) Implements Runtime.Serialization.ISerializable.GetObjectData
        'Get Value Data
        For Each column As DataColumn In Me.Table.Columns
            Dim ShouldSerialize = False
            Dim DataSetCol = TryCast(column, FENSALIXDataColumn)
            If DataSetCol IsNot Nothing Then
                ' Only FENSALIXDataColumn columns the table approves are candidates. Plain
                ' DataColumns are never written.
                ShouldSerialize = Me.Table.GetObjecteDataShouldSerialize(DataSetCol)
            End If
            If ShouldSerialize AndAlso Not Me.IsNull(column) Then
                info.AddValue(column.ColumnName, FENSALIXDataTypeConverter.Convert(Of String)(Me(column)))
            End If
        Next
    End Sub

#End Region

#Region "ParentRow"

    ''' <summary>
    ''' Plain storage, because nothing in this class reads or sets these links.
    ''' </summary>
    Public Property ParentRow As FENSALIXDataRow
    Public Property ParentRowLink As FENSALIX_DataSource_LinkRow

#End Region

#Region "jRow"

    ''' <summary>
    ''' Holds a Json.NET object beside the row, and this class neither fills nor reads it.
    ''' </summary>
    Public Property jRow As JObject

#End Region

End Class
