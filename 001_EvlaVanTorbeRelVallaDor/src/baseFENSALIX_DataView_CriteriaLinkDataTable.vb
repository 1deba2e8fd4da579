''' <summary>
''' Defines a typed data table whose rows link a data view criteria expression to named columns. The
''' constructor passes the table name to the base and runs InitClass. InitClass creates six columns,
''' each tagged with a fixed Guid, the DBColumn type and a required flag, and sets a primary key on
''' DataViewCriteriaLinkID. It ends by calling InitVars, which re-binds the fields by name only when
''' the expression-ID column no longer belongs to this table. The DataViewID and LastModifiedDate
''' accessors re-find their column on demand; the other four return the cached field.
''' </summary>
<Global.System.Diagnostics.DebuggerStepThrough()> _
Public Class baseFENSALIX_DataView_CriteriaLinkDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_DataView_CriteriaLinkRow, FENSALIX_DataView_CriteriaLinkDataTableAdapter)

    ''' <summary>
    ''' The fields stay Nothing until InitClass runs; afterwards InitVars may repoint them at
    ''' same-named columns in Columns.
    ''' </summary>
    Private columnDataViewCriteriaExpressionID As FENSALIXDataColumn
    Private columnDataViewCriteriaLinkID As FENSALIXDataColumn
    Private columnDataViewID As FENSALIXDataColumn
    Private columnLastModifiedDate As FENSALIXDataColumn
    Private columnLinkedDataSourceColumnName As FENSALIXDataColumn
    Private columnLinkedToDataViewCriteria As FENSALIXDataColumn

    ''' <summary>
    ''' Passes the event straight to the base; this table adds no handling of its own.
    ''' </summary>
    Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub
    ''' <summary>
    ''' InitClass has to run here, because every accessor reads fields that only it sets.
    ''' </summary>
    Friend Sub New()
        MyBase.New("FENSALIX_DataView_CriteriaLink")
        Me.InitClass()
    End Sub
    ''' <summary>
    ''' Returns an equal Guid on every call, parsed from the same literal; it is a table-level
    ''' value, separate from any column.
    ''' </summary>
    Public Overrides ReadOnly Property DataSourceID() As Guid
        Get
            Return New Guid("9ef8d373-285d-46ff-88ed-6c60b42265dc")
        End Get
    End Property
    ''' <summary>
    ''' Returns the field as cached, with no check that this table still owns the column.
    ''' </summary>
    Public ReadOnly Property DataViewCriteriaExpressionIDColumn() As FENSALIXDataColumn
        Get
            Return columnDataViewCriteriaExpressionID
        End Get
    End Property
    Public ReadOnly Property DataViewCriteriaLinkIDColumn() As FENSALIXDataColumn
        Get
            Return columnDataViewCriteriaLinkID
        End Get
    End Property
    ''' <summary>
    ''' If the field is Nothing or owned by another table, the column is looked up by name and
    ''' cached again. A later call with the column still in place returns the field directly.
    ''' </summary>
    Public ReadOnly Property DataViewIDColumn() As FENSALIXDataColumn
        Get
            If (Me.columnDataViewID Is Nothing OrElse Me.columnDataViewID.Table IsNot Me) Then
                Me.columnDataViewID = Me.FindColumn("DataViewID", True)
            End If

            Return Me.columnDataViewID
        End Get
    End Property
    Public ReadOnly Property LastModifiedDateColumn() As FENSALIXDataColumn
        Get
            If (Me.columnLastModifiedDate Is Nothing OrElse Me.columnLastModifiedDate.Table IsNot Me) Then
                Me.columnLastModifiedDate = Me.FindColumn("LastModifiedDate", True)
            End If

            Return Me.columnLastModifiedDate
        End Get
    End Property
    Public ReadOnly Property LinkedDataSourceColumnNameColumn() As FENSALIXDataColumn
        Get
            Return columnLinkedDataSourceColumnName
        End Get
    End Property
    Public ReadOnly Property LinkedToDataViewCriteriaColumn() As FENSALIXDataColumn
        Get
            Return columnLinkedToDataViewCriteria
        End Get
    End Property
    ''' <summary>
    ''' Only the DataViewCriteriaExpressionID column is tested, so if it still belongs to this table
    ''' none of the six fields is refreshed. From InitClass that is always the case, and nothing
    ''' runs. Inside the block the Guids, types and required flags match those set in InitClass.
    ''' </summary>
    Public Overrides Sub InitVars()
        If Me.columnDataViewCriteriaExpressionID.Table IsNot Me Then
            columnDataViewCriteriaExpressionID = DirectCast(Me.Columns("DataViewCriteriaExpressionID"), FENSALIXDataColumn)
            If (Not (columnDataViewCriteriaExpressionID) Is Nothing) Then
                columnDataViewCriteriaExpressionID.DataSourceColumnID = New Guid("c701f5a5-dade-4709-a616-61c96112611a")
                columnDataViewCriteriaExpressionID.ColumnType = EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
                columnDataViewCriteriaExpressionID.DBIsRequired = True
            End If
            columnDataViewCriteriaLinkID = DirectCast(Me.Columns("DataViewCriteriaLinkID"), FENSALIXDataColumn)
            If (Not (columnDataViewCriteriaLinkID) Is Nothing) Then
                columnDataViewCriteriaLinkID.DataSourceColumnID = New Guid("f122da39-6862-4218-8955-3e7bbfc956c6")
                columnDataViewCriteriaLinkID.ColumnType = EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
                columnDataViewCriteriaLinkID.DBIsRequired = True
            End If
            columnDataViewID = DirectCast(Me.Columns("DataViewID"), FENSALIXDataColumn)
            If (Not (columnDataViewID) Is Nothing) Then
                columnDataViewID.DataSourceColumnID = New Guid("9da51292-03cb-42ce-b910-2252d3d45555")
                columnDataViewID.ColumnType = EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
                ' DataViewID and LastModifiedDate are the two columns here left not required, the
                ' same as in InitClass.
                columnDataViewID.DBIsRequired = False
            End If
            columnLastModifiedDate = DirectCast(Me.Columns("LastModifiedDate"), FENSALIXDataColumn)
            If (Not (columnLastModifiedDate) Is Nothing) Then
                columnLastModifiedDate.DataSourceColumnID = New Guid("c12efb59-eb90-404f-ac9e-f4eba95fed94")
                columnLastModifiedDate.ColumnType = EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
                columnLastModifiedDate.DBIsRequired = False
            End If
            columnLinkedDataSourceColumnName = DirectCast(Me.Columns("LinkedDataSourceColumnName"), FENSALIXDataColumn)
            If (Not (columnLinkedDataSourceColumnName) Is Nothing) Then
                columnLinkedDataSourceColumnName.DataSourceColumnID = New Guid("b0483116-faa3-43a5-aaec-ae4f831c0cab")
                columnLinkedDataSourceColumnName.ColumnType = EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
                columnLinkedDataSourceColumnName.DBIsRequired = True
            End If
            columnLinkedToDataViewCriteria = DirectCast(Me.Columns("LinkedToDataViewCriteria"), FENSALIXDataColumn)
            If (Not (columnLinkedToDataViewCriteria) Is Nothing) Then
                columnLinkedToDataViewCriteria.DataSourceColumnID = New Guid("0b06496e-5d09-4b91-9d8c-d14ee2b5d323")
                columnLinkedToDataViewCriteria.ColumnType = EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
                columnLinkedToDataViewCriteria.DBIsRequired = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' The columns must all be added before the constraint refers to the key column and before
    ''' InitVars reads them by name.
    ''' </summary>
    Private Sub InitClass()
        Me.CanRemoveColumnsNotNeeded = True
        columnDataViewCriteriaExpressionID = New FENSALIXDataColumn("DataViewCriteriaExpressionID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("c701f5a5-dade-4709-a616-61c96112611a"))
        MyBase.Columns.Add(columnDataViewCriteriaExpressionID)
        columnDataViewCriteriaExpressionID.ColumnType = EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
        columnDataViewCriteriaExpressionID.DBIsRequired = True
        columnDataViewCriteriaLinkID = New FENSALIXDataColumn("DataViewCriteriaLinkID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("f122da39-6862-4218-8955-3e7bbfc956c6"))
        MyBase.Columns.Add(columnDataViewCriteriaLinkID)
        columnDataViewCriteriaLinkID.ColumnType = EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
        columnDataViewCriteriaLinkID.DBIsRequired = True
        ' Only the key column is made non-nullable at the DataTable level; the other required
        ' columns carry DBIsRequired alone.
        columnDataViewCriteriaLinkID.AllowDBNull = False
        columnDataViewID = New FENSALIXDataColumn("DataViewID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("9da51292-03cb-42ce-b910-2252d3d45555"))
        MyBase.Columns.Add(columnDataViewID)
        columnDataViewID.ColumnType = EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
        columnDataViewID.DBIsRequired = False
        columnLastModifiedDate = New FENSALIXDataColumn("LastModifiedDate", GetType(DateTime), Nothing, System.Data.MappingType.Element, New Guid("c12efb59-eb90-404f-ac9e-f4eba95fed94"))
        MyBase.Columns.Add(columnLastModifiedDate)
        columnLastModifiedDate.ColumnType = EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
        columnLastModifiedDate.DBIsRequired = False
        columnLinkedDataSourceColumnName = New FENSALIXDataColumn("LinkedDataSourceColumnName", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("b0483116-faa3-43a5-aaec-ae4f831c0cab"))
        MyBase.Columns.Add(columnLinkedDataSourceColumnName)
        columnLinkedDataSourceColumnName.ColumnType = EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
        columnLinkedDataSourceColumnName.DBIsRequired = True
        ' Both string columns are capped at 128 characters, and DataColumn rejects a longer value
        ' when it is assigned.
        columnLinkedDataSourceColumnName.MaxLength = 128
        columnLinkedToDataViewCriteria = New FENSALIXDataColumn("LinkedToDataViewCriteria", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("0b06496e-5d09-4b91-9d8c-d14ee2b5d323"))
        MyBase.Columns.Add(columnLinkedToDataViewCriteria)
        columnLinkedToDataViewCriteria.ColumnType = EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
        columnLinkedToDataViewCriteria.DBIsRequired = True
        columnLinkedToDataViewCriteria.MaxLength = 128
        ' True makes this the primary key used by Rows.Find. A duplicate DataViewCriteriaLinkID
        ' raises a ConstraintException.
        Me.Constraints.Add(New System.Data.UniqueConstraint("PK_FENSALIX_DataView_CriteriaLink", New System.Data.DataColumn() {columnDataViewCriteriaLinkID}, True))
        ' Placed last because it reads the columns created above.
        InitVars()
    End Sub
    ''' <summary>
    ''' Makes the table produce FENSALIX_DataView_CriteriaLinkRow instances, which the typed casts
    ''' in Find and the derived NewRow depend on.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
        Return New FENSALIX_DataView_CriteriaLinkRow(builder)
    End Function
    ''' <summary>
    ''' Searches on the primary key set in InitClass and gives Nothing when no row has that ID.
    ''' </summary>
    Public Function FindByDataViewCriteriaLinkID(ByVal DataViewCriteriaLinkID As Guid) As FENSALIX_DataView_CriteriaLinkRow
        Return DirectCast(Me.Rows.Find(New Object() {DataViewCriteriaLinkID}), FENSALIX_DataView_CriteriaLinkRow)
    End Function
    ''' <summary>
    ''' Defines the relationship between FENSALIX_DataView_CriteriaLink and FENSALIX_DataView_CriteriaExpression
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_DataView_CriteriaLinkToFENSALIX_DataView_CriteriaExpression() As Guid
        Get
            ' Only the link's identifier is returned; no DataRelation is created in this table.
            Return New Guid("cb754d02-f42a-4b00-8dcb-23abdf898e9f")
        End Get
    End Property
End Class
