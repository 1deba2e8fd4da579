Public Class FENSALIXTypedDataTableSchemaBase(Of R As FENSALIXDataRow)
    Inherits FENSALIXBaseDataTable
    Implements IEnumerable(Of R)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(TableName As String)
        MyBase.New(TableName)
    End Sub

    ''' <summary>
    ''' DataTable.Select and Rows.ToArray build their arrays from this type, which is what lets
    ''' Select's result be cast to R().
    ''' </summary>
    Protected Overrides Function GetRowType() As Type
        Return GetType(R)
    End Function

    ''' <summary>
    ''' Creates Copy of Table Structure Only
    ''' </summary>
    Public Overrides Function Clone() As DataTable
        ' The cast throws unless the concrete table type derives from FENSALIXDataTable.
        Dim cln As FENSALIXDataTable = CType(MyBase.Clone(), FENSALIXDataTable)
        cln.InitVars()
        ' UserProps is carried over so GetCurrentUserName on the clone resolves the same user.
        cln.UserProps = UserProps
        Return cln
    End Function

    Public Shadows Function [Select]() As R()
        Return DirectCast(MyBase.[Select](), R())
    End Function

    Public Shadows ReadOnly Property DataSet() As FENSALIXDataSet
        Get
            Return MyBase.DataSet
        End Get
    End Property

    ''' <summary>
    ''' this method is needed to be implemented for IEnumerable
    ''' </summary>
    Private Function GetEnumeratorBase() As System.Collections.IEnumerator _
            Implements System.Collections.IEnumerable.GetEnumerator
        ' Deleted rows stay in Rows until changes are accepted, so both enumerators skip them.
        Return Me.Rows.Cast(Of DataRow)().Where(Function(row) row.RowState <> DataRowState.Deleted).GetEnumerator()
    End Function

    ''' <summary>
    ''' Return the Typed objects that is not deleted from the enumerator
    ''' </summary>
    Public Function GetEnumerator() As System.Collections.Generic.IEnumerator(Of R) _
            Implements System.Collections.Generic.IEnumerable(Of R).GetEnumerator
        ' The cast throws if any row in Rows is not an R.
        Return Me.Rows.Cast(Of R)().Where(Function(row) row.RowState <> DataRowState.Deleted).GetEnumerator()
    End Function

    ''' <summary>
    ''' Is to remove the row only, not allowing the user to disable it
    ''' </summary>
    Public Sub RemoveRow(row As R)
        ' Remove takes the row out entirely rather than marking it Deleted, so no pending
        ' delete is left for a later update.
        Me.Rows.Remove(row)
    End Sub

    ''' <summary>
    ''' Can be used to create new row
    ''' </summary>
    Public Shadows Function NewRow() As R
        Return DirectCast(NewRowWithDefaults(), R)
    End Function

    ''' <summary>
    ''' Can be used to create a new row
    ''' </summary>
    Public Overridable Function NewRowWithDefaults() As FENSALIXDataRow
        ' The row is not added to Rows here; the caller still has to call AddRow.
        Dim Row As R = CType(MyBase.NewRow(), R)
        AutoDefaultValues(Row)
        ' Runs last so custom defaults can override the generated key and the parent IDs.
        CustomDefaultValues(Row)
        Return Row
    End Function

    Public Overridable Sub AutoDefaultValues(Row As FENSALIXDataRow)
        DefaultPrimaryKeyValue(Row)
        Dim TheDataSet As FENSALIXDataSet = Me.DataSet
        ' Stays False when the table belongs to no data set.
        Dim AllowDefaultOfMultipleColumnRelations As Boolean = False
        If TheDataSet IsNot Nothing Then
            AllowDefaultOfMultipleColumnRelations = TheDataSet.AllowDefaultFromMultipleColumnRelations
        End If
        DefaultIDValuesFromSingleParentRows(Row, AllowDefaultOfMultipleColumnRelations)
    End Sub

    Public Overridable Sub DefaultPrimaryKeyValue(Row As FENSALIXDataRow)
        'Check if the primary key is a single part
        Dim ThePrimaryKey As DataColumn() = PrimaryKey
        ' Composite or non-Guid keys get no generated value and keep their column default.
        If ThePrimaryKey.Length = 1 Then
            Dim TheDataColumn As DataColumn = ThePrimaryKey(0)

            'Check if the single part is a Guid
            If TheDataColumn.DataType Is GetType(Guid) Then

                'Create an Guid ID automatically if the system default is a Guid
                Row(TheDataColumn) = Guid.NewGuid
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unlike the enumerators, this index counts deleted rows, and reading a deleted row's
    ''' current values throws.
    ''' </summary>
    Default Public Overloads ReadOnly Property Item(index As Integer) As R
        Get
            Return DirectCast(Me.Rows(index), R)
        End Get
    End Property

    ''' <summary>
    ''' Should Get the ID from the 1 Parent only.
    ''' </summary>
    Public Overridable Sub DefaultIDValuesFromSingleParentRows(Row As FENSALIXDataRow, AllowDefaultOfMultipleColumnRelations As Boolean)
        FENSALIXDataSetLibrary.DefaultIDValuesFromSingleParentRows(Row, AllowDefaultOfMultipleColumnRelations)
    End Sub

    Public Sub AddRow(row As R)
        Me.Rows.Add(row)
    End Sub


    <FENSALIXDuplicateOverridableMethodIgnore()>
    Public Overridable Sub CustomValidateRow(Row As R)
    End Sub

    ''' <summary>
    ''' Use this to set the default values
    ''' </summary>
    <FENSALIXDuplicateOverridableMethodIgnore()>
    Public Overridable Sub CustomDefaultValues(Row As R)
        'Assign the default Values here
    End Sub

    Public Sub RemoveRows(Rows As IEnumerable(Of R))
        ' Copied first so that passing this table itself does not change Rows while it is
        ' being enumerated.
        Dim ArrayRows As R() = Rows.ToArray
        For i As Integer = 0 To ArrayRows.Length - 1
            Dim row As R = ArrayRows(i)
            Me.Rows.Remove(row)
        Next
    End Sub

    ''' <summary>
    ''' Gets the username of the current user logged in.
    ''' </summary>
    Public ReadOnly Property GetCurrentUserName() As String
        Get
            Return FENSALIXAuthenticationLibrary.GetCurrentUserName(Me.UserProps)
        End Get
    End Property

End Class
