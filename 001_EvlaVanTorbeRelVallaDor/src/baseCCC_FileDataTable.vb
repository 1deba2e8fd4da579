''' <summary>
''' Typed table of CCC_File rows, paired with CCC_FileDataTableAdapter. Every column carries a
''' fixed DataSourceColumnID GUID, set in both InitClass and InitVars.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class baseCCC_FileDataTable
    Inherits FENSALIXTypedDataTableBase(Of CCC_FileRow, CCC_FileDataTableAdapter)

    ''' <summary>
    ''' Cached column references. InitClass and InitVars set them, and some getters refresh them
    ''' on demand when they no longer belong to this table.
    ''' </summary>
    Private columnAWSBucket As CCCDataColumn
    ''' <summary>
    ''' AWSBucketAccessKey, AWSBucketRegion and AWSBucketSecretKey get a MaxLength of 100 when
    ''' InitClass builds them. That is twice the 50 given to AWSBucket. A column that FindColumn
    ''' already found keeps whatever limit it had.
    ''' </summary>
    Private columnAWSBucketAccessKey As CCCDataColumn
    Private columnAWSBucketRegion As CCCDataColumn
    Private columnAWSBucketSecretKey As CCCDataColumn
    Private columnAWSFileKey As CCCDataColumn
    ''' <summary>
    ''' Categories is a string column with a 255-character cap when InitClass builds it. Its getter
    ''' rechecks the column's Table, so a stale field is looked up again on read.
    ''' </summary>
    Private columnCategories As CCCDataColumn
    ''' <summary>
    ''' CompressionRatio is the only Double column in the table. It is not marked DBIsRequired.
    ''' </summary>
    Private columnCompressionRatio As CCCDataColumn
    ''' <summary>
    ''' CreatedBy and CreatedDate are both marked DBIsRequired. Their getters return these fields
    ''' without any Table check, so these properties see a column only after InitClass or InitVars
    ''' has assigned it.
    ''' </summary>
    Private columnCreatedBy As CCCDataColumn
    Private columnCreatedDate As CCCDataColumn
    ''' <summary>
    ''' File holds a Byte() value. Its getter rechecks the Table, unlike the getters of the required
    ''' columns.
    ''' </summary>
    Private columnFile As CCCDataColumn
    Private columnFileCreatedBy As CCCDataColumn
    Private columnFileCreatedDate As CCCDataColumn
    ''' <summary>
    ''' This is the field InitClass passes to the PK_CCC_File constraint. It must already hold the
    ''' column when the constraint is built. The constraint keeps the column object it was given,
    ''' even if this field is later reassigned.
    ''' </summary>
    Private columnFileID As CCCDataColumn
    Private columnFilePathUploadedFrom As CCCDataColumn
    ''' <summary>
    ''' FileStorageType is an Int32 column that is not required. A row can hold DBNull here instead
    ''' of a number.
    ''' </summary>
    Private columnFileStorageType As CCCDataColumn
    Private columnFileTypeDescription As CCCDataColumn
    ''' <summary>
    ''' ImageThumb is the second Byte() column, next to File. Both are optional and both getters
    ''' recheck the Table.
    ''' </summary>
    Private columnImageThumb As CCCDataColumn
    ''' <summary>
    ''' IsCompressed, IsLibraryFile and IsSystemFile are Boolean columns marked DBIsRequired, and
    ''' their getters return the field directly. IsLinkedFile and IsReferenced are Booleans that are
    ''' not required, and their getters recheck the Table.
    ''' </summary>
    Private columnIsCompressed As CCCDataColumn
    Private columnIsLibraryFile As CCCDataColumn
    Private columnIsLinkedFile As CCCDataColumn
    Private columnIsReferenced As CCCDataColumn
    Private columnIsSystemFile As CCCDataColumn
    ''' <summary>
    ''' OriginalFileName is the only column that is not DBIsRequired and whose getter still returns
    ''' the field without the Table check. When InitClass builds it, it gets a 255-character cap.
    ''' </summary>
    Private columnOriginalFileName As CCCDataColumn
    ''' <summary>
    ''' OriginalSize and Size are both Int64 and both marked DBIsRequired. Neither getter refreshes
    ''' its field.
    ''' </summary>
    Private columnOriginalSize As CCCDataColumn
    Private columnSize As CCCDataColumn
    ''' <summary>
    ''' URL is the last column InitClass handles, so it is already in Columns when the primary key
    ''' constraint is added after it.
    ''' </summary>
    Private columnURL As CCCDataColumn

    ''' <summary>
    ''' This override only forwards to the base implementation, so column changes behave exactly as
    ''' the base class defines. The attribute tells the debugger to treat the method as non-user
    ''' code.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
        ' Removing this call would drop the base class's handling of every column change on this
        ' table.
        MyBase.OnColumnChanged(e)
    End Sub

    ''' <summary>
    ''' Friend keeps code outside this assembly from calling New on this table directly.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Friend Sub New()
        ' CCC_File is the table name passed to the base class. InitClass then picks up or
        ' builds the columns and the primary key before the instance is used.
        MyBase.New("CCC_File")
        ' InitClass has to run after MyBase.New, because it reads and adds to the Columns and
        ' Constraints of the table the base constructor has just set up.
        InitClass()
    End Sub

    ''' <summary>
    ''' Because this overrides the base member, code holding this table through its base type still
    ''' gets this table's identifier.
    ''' </summary>
    Public Overrides ReadOnly Property DataSourceID As System.Guid
        Get
            ' A fixed identifier for this table's data source. A new Guid object is built on
            ' each read, but the value is always the same, so callers compare it by value.
            Return New System.Guid("7cb726c4-3ae5-4d4c-b2b0-741a783b26e8")
        End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public ReadOnly Property AWSBucketColumn() As CCCDataColumn
        Get
            ' Looks the column up again by name when the field is Nothing or still refers to a
            ' column of another table. This way the property follows this table's own column
            ' after the field goes out of step. The other getters with this check behave the
            ' same.
            If (columnAWSBucket Is Nothing) OrElse (Not (columnAWSBucket.Table Is Me)) Then
                ' This getter passes True to FindColumn, whereas InitClass passes False. The
                ' result is stored back in the field, so later reads skip the lookup while the
                ' column stays in this table. InitVars tests this same field's Table, so
                ' refreshing it here makes a later InitVars call skip its whole body.
                columnAWSBucket = FindColumn("AWSBucket", True)
            End If
            Return columnAWSBucket
        End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public ReadOnly Property AWSBucketAccessKeyColumn() As CCCDataColumn
        Get
            ' The test is a reference comparison with Is Me. A same-named column in a second,
            ' identically built table still counts as foreign and triggers the lookup.
            If (columnAWSBucketAccessKey Is Nothing) OrElse (Not (columnAWSBucketAccessKey.Table Is Me)) Then
                columnAWSBucketAccessKey = FindColumn("AWSBucketAccessKey", True)
            End If
            Return columnAWSBucketAccessKey
        End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public ReadOnly Property AWSBucketRegionColumn() As CCCDataColumn
        Get
            ' When InitClass builds AWSBucketRegion, it gets MaxLength 100. A column recovered
            ' here by FindColumn keeps whatever limit it already has.
            If (columnAWSBucketRegion Is Nothing) OrElse (Not (columnAWSBucketRegion.Table Is Me)) Then
                columnAWSBucketRegion = FindColumn("AWSBucketRegion", True)
            End If
            Return columnAWSBucketRegion
        End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public ReadOnly Property AWSBucketSecretKeyColumn() As CCCDataColumn
        Get
            If (columnAWSBucketSecretKey Is Nothing) OrElse (Not (columnAWSBucketSecretKey.Table Is Me)) Then
                ' AWSBucketSecretKey is refreshed on demand in the same way as AWSBucketColumn.
                ' Its cap is 100 characters when InitClass builds it.
                columnAWSBucketSecretKey = FindColumn("AWSBucketSecretKey", True)
            End If
            Return columnAWSBucketSecretKey
        End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public ReadOnly Property AWSFileKeyColumn() As CCCDataColumn
        Get
            If (columnAWSFileKey Is Nothing) OrElse (Not (columnAWSFileKey.Table Is Me)) Then
                ' AWSFileKey shares the 100-character cap of the three AWSBucket key and region
                ' columns, not AWSBucket's 50.
                columnAWSFileKey = FindColumn("AWSFileKey", True)
            End If
            Return columnAWSFileKey
        End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public ReadOnly Property CategoriesColumn() As CCCDataColumn
        Get
            If (columnCategories Is Nothing) OrElse (Not (columnCategories.Table Is Me)) Then
                ' Categories holds up to 255 characters when built by InitClass, the same cap that
                ' OriginalFileName gets.
                columnCategories = FindColumn("Categories", True)
            End If
            Return columnCategories
        End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public ReadOnly Property CompressionRatioColumn() As CCCDataColumn
        Get
            If (columnCompressionRatio Is Nothing) OrElse (Not (columnCompressionRatio.Table Is Me)) Then
                ' CompressionRatio is optional and typed Double. Callers reading its value have to
                ' allow for DBNull.
                columnCompressionRatio = FindColumn("CompressionRatio", True)
            End If
            Return columnCompressionRatio
        End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public ReadOnly Property CreatedByColumn() As CCCDataColumn
        Get
            ' Unlike the rechecking getters, this returns the field exactly as InitClass or
            ' InitVars last set it. It is Nothing if InitVars found no column of this name.
            ' The same holds for every getter that returns its field directly.
            Return columnCreatedBy
        End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public ReadOnly Property CreatedDateColumn() As CCCDataColumn
        Get
            ' CreatedDate is a DateTime column marked DBIsRequired, yet it still accepts DBNull in
            ' memory. Code reading it cannot assume every row holds a date.
            Return columnCreatedDate
        End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public ReadOnly Property FileColumn() As CCCDataColumn
        Get
            If (columnFile Is Nothing) OrElse (Not (columnFile.Table Is Me)) Then
                ' File is refreshed like the other rechecking getters. Its Byte() content may be
                ' DBNull because the column is not required.
                columnFile = FindColumn("File", True)
            End If
            Return columnFile
        End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public ReadOnly Property FileCreatedByColumn() As CCCDataColumn
        Get
            ' No FindColumn refresh happens here. If this field goes out of step, only InitClass
            ' or InitVars can bring it back.
            Return columnFileCreatedBy
        End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public ReadOnly Property FileCreatedDateColumn() As CCCDataColumn
        Get
            ' FileCreatedDate is a DateTime like CreatedDate but is not DBIsRequired. Because of
            ' that, this getter rechecks the Table while CreatedDate's getter does not.
            If (columnFileCreatedDate Is Nothing) OrElse (Not (columnFileCreatedDate.Table Is Me)) Then
                columnFileCreatedDate = FindColumn("FileCreatedDate", True)
            End If
            Return columnFileCreatedDate
        End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public ReadOnly Property FileIDColumn() As CCCDataColumn
        Get
            ' This returns the same column object that InitClass handed to PK_CCC_File when it
            ' built the key. FindByFileID searches through that key, not through this property.
            Return columnFileID
        End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public ReadOnly Property FilePathUploadedFromColumn() As CCCDataColumn
        Get
            ' FilePathUploadedFrom is a string column with no MaxLength set by InitClass, so it
            ' keeps the DataColumn default of -1, which means no length limit.
            If (columnFilePathUploadedFrom Is Nothing) OrElse (Not (columnFilePathUploadedFrom.Table Is Me)) Then
                columnFilePathUploadedFrom = FindColumn("FilePathUploadedFrom", True)
            End If
            Return columnFilePathUploadedFrom
        End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public ReadOnly Property FileStorageTypeColumn() As CCCDataColumn
        Get
            ' FileStorageType is the only Int32 column here. This getter refreshes it by name when
            ' the field is stale.
            If (columnFileStorageType Is Nothing) OrElse (Not (columnFileStorageType.Table Is Me)) Then
                columnFileStorageType = FindColumn("FileStorageType", True)
            End If
            Return columnFileStorageType
        End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public ReadOnly Property FileTypeDescriptionColumn() As CCCDataColumn
        Get
            ' FileTypeDescription is capped at 10 characters when InitClass builds it. That is the
            ' smallest limit set on any column in this table.
            If (columnFileTypeDescription Is Nothing) OrElse (Not (columnFileTypeDescription.Table Is Me)) Then
                columnFileTypeDescription = FindColumn("FileTypeDescription", True)
            End If
            Return columnFileTypeDescription
        End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public ReadOnly Property ImageThumbColumn() As CCCDataColumn
        Get
            ' ImageThumb is refreshed on demand like File, and it is optional in the same way.
            If (columnImageThumb Is Nothing) OrElse (Not (columnImageThumb.Table Is Me)) Then
                columnImageThumb = FindColumn("ImageThumb", True)
            End If
            Return columnImageThumb
        End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public ReadOnly Property IsCompressedColumn() As CCCDataColumn
        Get
            ' IsCompressed is returned without a refresh, like the other DBIsRequired columns.
            Return columnIsCompressed
        End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public ReadOnly Property IsLibraryFileColumn() As CCCDataColumn
        Get
            ' IsLibraryFile is a required Boolean returned straight from its field.
            Return columnIsLibraryFile
        End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public ReadOnly Property IsLinkedFileColumn() As CCCDataColumn
        Get
            ' IsLinkedFile is not required, so it follows the refreshing pattern used by the
            ' optional columns.
            If (columnIsLinkedFile Is Nothing) OrElse (Not (columnIsLinkedFile.Table Is Me)) Then
                columnIsLinkedFile = FindColumn("IsLinkedFile", True)
            End If
            Return columnIsLinkedFile
        End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public ReadOnly Property IsReferencedColumn() As CCCDataColumn
        Get
            ' IsReferenced is an optional Boolean that is refreshed by name when its field no
            ' longer belongs to this table.
            If (columnIsReferenced Is Nothing) OrElse (Not (columnIsReferenced.Table Is Me)) Then
                columnIsReferenced = FindColumn("IsReferenced", True)
            End If
            Return columnIsReferenced
        End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public ReadOnly Property IsSystemFileColumn() As CCCDataColumn
        Get
            ' IsSystemFile is the last of the three required Booleans. It is returned as stored,
            ' even when the field is Nothing.
            Return columnIsSystemFile
        End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public ReadOnly Property OriginalFileNameColumn() As CCCDataColumn
        Get
            ' Because this getter has no refresh, it returns Nothing if InitVars could not find a
            ' column named OriginalFileName.
            Return columnOriginalFileName
        End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public ReadOnly Property OriginalSizeColumn() As CCCDataColumn
        Get
            ' OriginalSize is an Int64 returned directly. Its value can exceed the Int32 range.
            Return columnOriginalSize
        End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public ReadOnly Property SizeColumn() As CCCDataColumn
        Get
            ' Size is typed and required in the same way as OriginalSize, and it is returned
            ' without a refresh.
            Return columnSize
        End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public ReadOnly Property URLColumn() As CCCDataColumn
        Get
            ' URL is refreshed on demand. When InitClass builds it, it accepts up to 512
            ' characters.
            If (columnURL Is Nothing) OrElse (Not (columnURL.Table Is Me)) Then
                columnURL = FindColumn("URL", True)
            End If
            Return columnURL
        End Get
    End Property

    ''' <summary>
    ''' InitVars is Public and Overridable, so it can be called again after construction. When its
    ''' body runs, it only reassigns the fields and three settings: DataSourceColumnID, ColumnType
    ''' and DBIsRequired. It never touches MaxLength, the data type or AllowDBNull. When InitClass
    ''' built and added AWSBucket itself, the column's Table is Me, so the call at the end of
    ''' InitClass skips the body.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Public Overrides Sub InitVars()
        ' The AWSBucket field acts as the marker for the whole set. Only when it refers to a
        ' column of another table are all field references and settings re-read from Columns.
        ' It has to be assigned before this runs, because its Table is read directly.
        If (Not (columnAWSBucket.Table Is Me)) Then
            ' The Columns indexer returns Nothing for an absent name, so each field below may
            ' end up Nothing, and its If guard then skips the setup. A column that exists but
            ' is not a CCCDataColumn makes the CType throw an InvalidCastException.
            columnAWSBucket = CType(Columns("AWSBucket"), CCCDataColumn)
            ' If this table has no column named AWSBucket, the field becomes Nothing and its setup
            ' is skipped. The rechecking AWSBucketColumn getter would then look the name up again.
            If columnAWSBucket IsNot Nothing Then
                ' Each GUID here must equal the one passed for the same column in InitClass.
                ' Otherwise a column's DataSourceColumnID would depend on whether this method
                ' or InitClass set it last.
                columnAWSBucket.DataSourceColumnID = New System.Guid("0dee9f9d-ff04-4180-9967-9357eb399b6e")
                ' ColumnType and DBIsRequired get the same values that InitClass gives this
                ' column, so re-reading the columns does not change how any of them is classed.
                columnAWSBucket.ColumnType = ColumnType.DBColumn
                columnAWSBucket.DBIsRequired = False
            End If
            columnAWSBucketAccessKey = CType(Columns("AWSBucketAccessKey"), CCCDataColumn)
            If columnAWSBucketAccessKey IsNot Nothing Then
                columnAWSBucketAccessKey.DataSourceColumnID = New System.Guid("157125d9-9a59-4c42-b001-25172a0171d4")
                columnAWSBucketAccessKey.ColumnType = ColumnType.DBColumn
                columnAWSBucketAccessKey.DBIsRequired = False
            End If
            columnAWSBucketRegion = CType(Columns("AWSBucketRegion"), CCCDataColumn)
            If columnAWSBucketRegion IsNot Nothing Then
                columnAWSBucketRegion.DataSourceColumnID = New System.Guid("fb3230ee-4624-45c8-9a93-e71be6ed8d39")
                columnAWSBucketRegion.ColumnType = ColumnType.DBColumn
                columnAWSBucketRegion.DBIsRequired = False
            End If
            columnAWSBucketSecretKey = CType(Columns("AWSBucketSecretKey"), CCCDataColumn)
            If columnAWSBucketSecretKey IsNot Nothing Then
                columnAWSBucketSecretKey.DataSourceColumnID = New System.Guid("20507483-172d-4771-976b-a3a1568a11b7")
                columnAWSBucketSecretKey.ColumnType = ColumnType.DBColumn
                columnAWSBucketSecretKey.DBIsRequired = False
            End If
            columnAWSFileKey = CType(Columns("AWSFileKey"), CCCDataColumn)
            If columnAWSFileKey IsNot Nothing Then
                columnAWSFileKey.DataSourceColumnID = New System.Guid("2fedfe9a-84ba-493b-bfef-bbce43dd913f")
                columnAWSFileKey.ColumnType = ColumnType.DBColumn
                columnAWSFileKey.DBIsRequired = False
            End If
            columnCategories = CType(Columns("Categories"), CCCDataColumn)
            If columnCategories IsNot Nothing Then
                columnCategories.DataSourceColumnID = New System.Guid("45ee4c5e-b60d-4f92-9d3a-62f0e09795fb")
                columnCategories.ColumnType = ColumnType.DBColumn
                columnCategories.DBIsRequired = False
            End If
            columnCompressionRatio = CType(Columns("CompressionRatio"), CCCDataColumn)
            If columnCompressionRatio IsNot Nothing Then
                columnCompressionRatio.DataSourceColumnID = New System.Guid("577649da-a723-416f-b58a-348d5fc9ed80")
                columnCompressionRatio.ColumnType = ColumnType.DBColumn
                columnCompressionRatio.DBIsRequired = False
            End If
            ' DBIsRequired is True here, as in InitClass. Every DBIsRequired value in this method
            ' matches the one InitClass sets for the same column.
            columnCreatedBy = CType(Columns("CreatedBy"), CCCDataColumn)
            If columnCreatedBy IsNot Nothing Then
                columnCreatedBy.DataSourceColumnID = New System.Guid("1d615b19-aaea-49cc-adf6-3d95a72f125a")
                columnCreatedBy.ColumnType = ColumnType.DBColumn
                columnCreatedBy.DBIsRequired = True
            End If
            columnCreatedDate = CType(Columns("CreatedDate"), CCCDataColumn)
            If columnCreatedDate IsNot Nothing Then
                columnCreatedDate.DataSourceColumnID = New System.Guid("f0bedf62-e55b-4f37-880b-50a8b77574de")
                columnCreatedDate.ColumnType = ColumnType.DBColumn
                columnCreatedDate.DBIsRequired = True
            End If
            columnFile = CType(Columns("File"), CCCDataColumn)
            If columnFile IsNot Nothing Then
                columnFile.DataSourceColumnID = New System.Guid("41ce35d8-69a9-49c3-9191-02d48b86f1e5")
                columnFile.ColumnType = ColumnType.DBColumn
                columnFile.DBIsRequired = False
            End If
            columnFileCreatedBy = CType(Columns("FileCreatedBy"), CCCDataColumn)
            If columnFileCreatedBy IsNot Nothing Then
                columnFileCreatedBy.DataSourceColumnID = New System.Guid("b5c32b28-78b3-493b-8ecd-d63724770cb9")
                columnFileCreatedBy.ColumnType = ColumnType.DBColumn
                columnFileCreatedBy.DBIsRequired = True
            End If
            columnFileCreatedDate = CType(Columns("FileCreatedDate"), CCCDataColumn)
            If columnFileCreatedDate IsNot Nothing Then
                columnFileCreatedDate.DataSourceColumnID = New System.Guid("abbdfe59-7f39-419d-ac29-84aeaa011297")
                columnFileCreatedDate.ColumnType = ColumnType.DBColumn
                columnFileCreatedDate.DBIsRequired = False
            End If
            ' Reassigning this field does not change PK_CCC_File. That constraint still refers to
            ' the column object it was built with.
            columnFileID = CType(Columns("FileID"), CCCDataColumn)
            If columnFileID IsNot Nothing Then
                columnFileID.DataSourceColumnID = New System.Guid("1506e1c4-c379-4436-8867-8ccc50f0948f")
                columnFileID.ColumnType = ColumnType.DBColumn
                columnFileID.DBIsRequired = True
            End If
            columnFilePathUploadedFrom = CType(Columns("FilePathUploadedFrom"), CCCDataColumn)
            If columnFilePathUploadedFrom IsNot Nothing Then
                columnFilePathUploadedFrom.DataSourceColumnID = New System.Guid("d8efe192-a7fc-49bd-a9ca-f016bcf1a763")
                columnFilePathUploadedFrom.ColumnType = ColumnType.DBColumn
                columnFilePathUploadedFrom.DBIsRequired = False
            End If
            columnFileStorageType = CType(Columns("FileStorageType"), CCCDataColumn)
            If columnFileStorageType IsNot Nothing Then
                columnFileStorageType.DataSourceColumnID = New System.Guid("382aad6a-2eea-412f-97fb-17b35181ec2f")
                columnFileStorageType.ColumnType = ColumnType.DBColumn
                columnFileStorageType.DBIsRequired = False
            End If
            columnFileTypeDescription = CType(Columns("FileTypeDescription"), CCCDataColumn)
            If columnFileTypeDescription IsNot Nothing Then
                columnFileTypeDescription.DataSourceColumnID = New System.Guid("4691005a-9569-467f-8209-27dc06976865")
                ' FileTypeDescription, IsLinkedFile and IsReferenced are the only Calculated
                ' columns, and none of them is DBIsRequired.
                columnFileTypeDescription.ColumnType = ColumnType.DBColumn
                columnFileTypeDescription.DBIsRequired = False
            End If
            columnImageThumb = CType(Columns("ImageThumb"), CCCDataColumn)
            If columnImageThumb IsNot Nothing Then
                columnImageThumb.DataSourceColumnID = New System.Guid("ae9b5b7e-ffda-4a43-b32f-0d071b7d16a5")
                columnImageThumb.ColumnType = ColumnType.DBColumn
                columnImageThumb.DBIsRequired = False
            End If
            ' IsCompressed, IsLibraryFile and IsSystemFile are the three Booleans set to
            ' DBIsRequired True in this method.
            columnIsCompressed = CType(Columns("IsCompressed"), CCCDataColumn)
            If columnIsCompressed IsNot Nothing Then
                columnIsCompressed.DataSourceColumnID = New System.Guid("75a80b89-43fe-4a2e-b235-b99a67c4565f")
                columnIsCompressed.ColumnType = ColumnType.DBColumn
                columnIsCompressed.DBIsRequired = True
            End If
            columnIsLibraryFile = CType(Columns("IsLibraryFile"), CCCDataColumn)
            If columnIsLibraryFile IsNot Nothing Then
                columnIsLibraryFile.DataSourceColumnID = New System.Guid("6a1c54bf-7571-4916-8cdc-c8810a5892f4")
                columnIsLibraryFile.ColumnType = ColumnType.DBColumn
                columnIsLibraryFile.DBIsRequired = True
            End If
            columnIsLinkedFile = CType(Columns("IsLinkedFile"), CCCDataColumn)
            If columnIsLinkedFile IsNot Nothing Then
                columnIsLinkedFile.DataSourceColumnID = New System.Guid("419b3885-ec4f-499b-98c7-2824cb595a91")
                columnIsLinkedFile.ColumnType = ColumnType.DBColumn
                columnIsLinkedFile.DBIsRequired = False
            End If
            columnIsReferenced = CType(Columns("IsReferenced"), CCCDataColumn)
            If columnIsReferenced IsNot Nothing Then
                columnIsReferenced.DataSourceColumnID = New System.Guid("97dc00d9-5108-4ccc-8a55-d3e19292bb3d")
                columnIsReferenced.ColumnType = ColumnType.DBColumn
                columnIsReferenced.DBIsRequired = False
            End If
            columnIsSystemFile = CType(Columns("IsSystemFile"), CCCDataColumn)
            If columnIsSystemFile IsNot Nothing Then
                columnIsSystemFile.DataSourceColumnID = New System.Guid("ba888279-8c4d-4f00-b137-6bdad254ab28")
                columnIsSystemFile.ColumnType = ColumnType.DBColumn
                columnIsSystemFile.DBIsRequired = True
            End If
            columnOriginalFileName = CType(Columns("OriginalFileName"), CCCDataColumn)
            If columnOriginalFileName IsNot Nothing Then
                columnOriginalFileName.DataSourceColumnID = New System.Guid("93717644-baba-4de6-ae55-a6dd2ca91b6b")
                columnOriginalFileName.ColumnType = ColumnType.DBColumn
                columnOriginalFileName.DBIsRequired = False
            End If
            columnOriginalSize = CType(Columns("OriginalSize"), CCCDataColumn)
            If columnOriginalSize IsNot Nothing Then
                columnOriginalSize.DataSourceColumnID = New System.Guid("78433369-029b-4acb-a8e9-b9f1188f0f52")
                columnOriginalSize.ColumnType = ColumnType.DBColumn
                columnOriginalSize.DBIsRequired = True
            End If
            columnSize = CType(Columns("Size"), CCCDataColumn)
            If columnSize IsNot Nothing Then
                columnSize.DataSourceColumnID = New System.Guid("259e10c8-da64-4f9d-82ba-901377572e8a")
                columnSize.ColumnType = ColumnType.DBColumn
                columnSize.DBIsRequired = True
            End If
            ' URL is handled last, as in InitClass. The order of the blocks has no effect on the
            ' result, because each block touches only its own field.
            columnURL = CType(Columns("URL"), CCCDataColumn)
            If columnURL IsNot Nothing Then
                columnURL.DataSourceColumnID = New System.Guid("22135473-8523-42e8-af26-16f6a1e48b5f")
                columnURL.ColumnType = ColumnType.DBColumn
                columnURL.DBIsRequired = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' InitClass is Private and is called only from the constructor, so it runs once per instance.
    ''' Any later re-reading of the columns goes through InitVars instead.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub InitClass()
        ' Set before any column is looked up or added, so it is already in effect for every
        ' column handled below.
        Me.CanRemoveColumnsNotNeeded = True
        ' Each column is reused when FindColumn already finds it and is built only when
        ' missing. The data type, MaxLength and AllowDBNull are set only in the build branch,
        ' so a column found by name keeps its own.
        columnAWSBucket = FindColumn("AWSBucket", False)
        ' When FindColumn returns a column, none of the settings in this block are applied here.
        ' Such a column gets its DataSourceColumnID, ColumnType and DBIsRequired only if InitVars
        ' runs its body.
        If columnAWSBucket Is Nothing Then
            ' MappingType.Element makes the column an XML element when the table is written or
            ' read as XML. Every column InitClass builds uses it.
            columnAWSBucket = New CCCDataColumn("AWSBucket", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("0dee9f9d-ff04-4180-9967-9357eb399b6e"))
            ' The column joins Columns before ColumnType, DBIsRequired and MaxLength are set, so
            ' those settings are applied to a column this table already owns.
            Columns.Add(columnAWSBucket)
            columnAWSBucket.ColumnType = ColumnType.DBColumn
            columnAWSBucket.DBIsRequired = False
            ' A string longer than MaxLength is rejected with an ArgumentException when
            ' assigned to a row. For example, a 51-character bucket name fails here, while 50
            ' characters are accepted.
            columnAWSBucket.MaxLength = 50
        End If
        columnAWSBucketAccessKey = FindColumn("AWSBucketAccessKey", False)
        If columnAWSBucketAccessKey Is Nothing Then
            columnAWSBucketAccessKey = New CCCDataColumn("AWSBucketAccessKey", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("157125d9-9a59-4c42-b001-25172a0171d4"))
            Columns.Add(columnAWSBucketAccessKey)
            columnAWSBucketAccessKey.ColumnType = ColumnType.DBColumn
            columnAWSBucketAccessKey.DBIsRequired = False
            ' The access key is capped at 100 characters. A 101-character value assigned to a row
            ' is rejected, while exactly 100 is accepted.
            columnAWSBucketAccessKey.MaxLength = 100
        End If
        columnAWSBucketRegion = FindColumn("AWSBucketRegion", False)
        If columnAWSBucketRegion Is Nothing Then
            columnAWSBucketRegion = New CCCDataColumn("AWSBucketRegion", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("fb3230ee-4624-45c8-9a93-e71be6ed8d39"))
            Columns.Add(columnAWSBucketRegion)
            columnAWSBucketRegion.ColumnType = ColumnType.DBColumn
            columnAWSBucketRegion.DBIsRequired = False
            ' The region is capped at 100 characters like the key columns. Because the cap is set
            ' only in this branch, a found column may have a different limit.
            columnAWSBucketRegion.MaxLength = 100
        End If
        columnAWSBucketSecretKey = FindColumn("AWSBucketSecretKey", False)
        If columnAWSBucketSecretKey Is Nothing Then
            columnAWSBucketSecretKey = New CCCDataColumn("AWSBucketSecretKey", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("20507483-172d-4771-976b-a3a1568a11b7"))
            Columns.Add(columnAWSBucketSecretKey)
            columnAWSBucketSecretKey.ColumnType = ColumnType.DBColumn
            columnAWSBucketSecretKey.DBIsRequired = False
            ' The secret key gets the same 100-character cap as the access key.
            columnAWSBucketSecretKey.MaxLength = 100
        End If
        columnAWSFileKey = FindColumn("AWSFileKey", False)
        If columnAWSFileKey Is Nothing Then
            columnAWSFileKey = New CCCDataColumn("AWSFileKey", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("2fedfe9a-84ba-493b-bfef-bbce43dd913f"))
            Columns.Add(columnAWSFileKey)
            columnAWSFileKey.ColumnType = ColumnType.DBColumn
            columnAWSFileKey.DBIsRequired = False
            ' AWSFileKey ends the group of AWS-prefixed columns, and all four in the group after
            ' AWSBucket use a cap of 100.
            columnAWSFileKey.MaxLength = 100
        End If
        columnCategories = FindColumn("Categories", False)
        If columnCategories Is Nothing Then
            columnCategories = New CCCDataColumn("Categories", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("45ee4c5e-b60d-4f92-9d3a-62f0e09795fb"))
            Columns.Add(columnCategories)
            columnCategories.ColumnType = ColumnType.DBColumn
            columnCategories.DBIsRequired = False
            ' Categories is capped at 255. A 256-character value fails on assignment.
            columnCategories.MaxLength = 255
        End If
        columnCompressionRatio = FindColumn("CompressionRatio", False)
        If columnCompressionRatio Is Nothing Then
            ' CompressionRatio is a Double and not required, so a row may hold DBNull here.
            columnCompressionRatio = New CCCDataColumn("CompressionRatio", GetType(System.Double), Nothing, System.Data.MappingType.Element, New System.Guid("577649da-a723-416f-b58a-348d5fc9ed80"))
            ' CompressionRatio gets no MaxLength, since that limit applies only to string columns.
            Columns.Add(columnCompressionRatio)
            columnCompressionRatio.ColumnType = ColumnType.DBColumn
            columnCompressionRatio.DBIsRequired = False
        End If
        columnCreatedBy = FindColumn("CreatedBy", False)
        If columnCreatedBy Is Nothing Then
            columnCreatedBy = New CCCDataColumn("CreatedBy", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("1d615b19-aaea-49cc-adf6-3d95a72f125a"))
            Columns.Add(columnCreatedBy)
            columnCreatedBy.ColumnType = ColumnType.DBColumn
            ' CreatedBy, CreatedDate, FileCreatedBy, FileID, IsCompressed, IsLibraryFile,
            ' IsSystemFile, OriginalSize and Size are the columns marked DBIsRequired.
            columnCreatedBy.DBIsRequired = True
            ' CreatedBy shares AWSBucket's 50-character cap, so a 51-character value fails.
            columnCreatedBy.MaxLength = 50
        End If
        columnCreatedDate = FindColumn("CreatedDate", False)
        If columnCreatedDate Is Nothing Then
            ' CreatedDate is typed DateTime. A non-date value assigned to it is rejected by the
            ' column's type conversion.
            columnCreatedDate = New CCCDataColumn("CreatedDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New System.Guid("f0bedf62-e55b-4f37-880b-50a8b77574de"))
            Columns.Add(columnCreatedDate)
            columnCreatedDate.ColumnType = ColumnType.DBColumn
            columnCreatedDate.DBIsRequired = True
        End If
        columnFile = FindColumn("File", False)
        If columnFile Is Nothing Then
            ' File and ImageThumb hold raw bytes and are not required, so a row can exist with
            ' DBNull in place of its content or thumbnail.
            columnFile = New CCCDataColumn("File", GetType(System.Byte()), Nothing, System.Data.MappingType.Element, New System.Guid("41ce35d8-69a9-49c3-9191-02d48b86f1e5"))
            ' File stores the content as a Byte() array, with no size limit set in this code.
            Columns.Add(columnFile)
            columnFile.ColumnType = ColumnType.DBColumn
            columnFile.DBIsRequired = False
        End If
        columnFileCreatedBy = FindColumn("FileCreatedBy", False)
        If columnFileCreatedBy Is Nothing Then
            columnFileCreatedBy = New CCCDataColumn("FileCreatedBy", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("b5c32b28-78b3-493b-8ecd-d63724770cb9"))
            Columns.Add(columnFileCreatedBy)
            columnFileCreatedBy.ColumnType = ColumnType.DBColumn
            columnFileCreatedBy.DBIsRequired = True
            ' FileCreatedBy is capped at 50 characters, matching CreatedBy.
            columnFileCreatedBy.MaxLength = 50
        End If
        columnFileCreatedDate = FindColumn("FileCreatedDate", False)
        If columnFileCreatedDate Is Nothing Then
            ' FileCreatedDate is a DateTime like CreatedDate but is not marked DBIsRequired.
            columnFileCreatedDate = New CCCDataColumn("FileCreatedDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New System.Guid("abbdfe59-7f39-419d-ac29-84aeaa011297"))
            Columns.Add(columnFileCreatedDate)
            columnFileCreatedDate.ColumnType = ColumnType.DBColumn
            columnFileCreatedDate.DBIsRequired = False
        End If
        columnFileID = FindColumn("FileID", False)
        If columnFileID Is Nothing Then
            ' FileID is the only Guid-typed column. FindByFileID looks rows up by this type.
            columnFileID = New CCCDataColumn("FileID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("1506e1c4-c379-4436-8867-8ccc50f0948f"))
            Columns.Add(columnFileID)
            ' FileID is a Guid, and it is the only column the unique constraint below covers.
            columnFileID.ColumnType = ColumnType.DBColumn
            columnFileID.DBIsRequired = True
            ' FileID is the only column that refuses DBNull in memory, and the primary key
            ' added below enforces that again. The other DBIsRequired columns still accept
            ' DBNull inside the DataTable.
            columnFileID.AllowDBNull = False
        End If
        columnFilePathUploadedFrom = FindColumn("FilePathUploadedFrom", False)
        If columnFilePathUploadedFrom Is Nothing Then
            ' No MaxLength is set for FilePathUploadedFrom, so a path of any length is accepted.
            columnFilePathUploadedFrom = New CCCDataColumn("FilePathUploadedFrom", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("d8efe192-a7fc-49bd-a9ca-f016bcf1a763"))
            Columns.Add(columnFilePathUploadedFrom)
            columnFilePathUploadedFrom.ColumnType = ColumnType.DBColumn
            columnFilePathUploadedFrom.DBIsRequired = False
        End If
        columnFileStorageType = FindColumn("FileStorageType", False)
        If columnFileStorageType Is Nothing Then
            ' FileStorageType holds an Int32, and it is the only integer column narrower than
            ' Int64.
            columnFileStorageType = New CCCDataColumn("FileStorageType", GetType(System.Int32), Nothing, System.Data.MappingType.Element, New System.Guid("382aad6a-2eea-412f-97fb-17b35181ec2f"))
            Columns.Add(columnFileStorageType)
            columnFileStorageType.ColumnType = ColumnType.DBColumn
            columnFileStorageType.DBIsRequired = False
        End If
        columnFileTypeDescription = FindColumn("FileTypeDescription", False)
        If columnFileTypeDescription Is Nothing Then
            columnFileTypeDescription = New CCCDataColumn("FileTypeDescription", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("4691005a-9569-467f-8209-27dc06976865"))
            Columns.Add(columnFileTypeDescription)
            columnFileTypeDescription.ColumnType = ColumnType.DBColumn
            columnFileTypeDescription.DBIsRequired = False
            ' At most 10 characters are allowed. An 11-character description is rejected when it
            ' is assigned.
            columnFileTypeDescription.MaxLength = 10
        End If
        columnImageThumb = FindColumn("ImageThumb", False)
        If columnImageThumb Is Nothing Then
            ' ImageThumb has no MaxLength, since that limit does not apply to Byte() columns.
            columnImageThumb = New CCCDataColumn("ImageThumb", GetType(System.Byte()), Nothing, System.Data.MappingType.Element, New System.Guid("ae9b5b7e-ffda-4a43-b32f-0d071b7d16a5"))
            Columns.Add(columnImageThumb)
            columnImageThumb.ColumnType = ColumnType.DBColumn
            columnImageThumb.DBIsRequired = False
        End If
        columnIsCompressed = FindColumn("IsCompressed", False)
        If columnIsCompressed Is Nothing Then
            ' IsCompressed is a required Boolean, and no default value is set on it in this
            ' branch.
            columnIsCompressed = New CCCDataColumn("IsCompressed", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("75a80b89-43fe-4a2e-b235-b99a67c4565f"))
            Columns.Add(columnIsCompressed)
            columnIsCompressed.ColumnType = ColumnType.DBColumn
            columnIsCompressed.DBIsRequired = True
        End If
        columnIsLibraryFile = FindColumn("IsLibraryFile", False)
        If columnIsLibraryFile Is Nothing Then
            columnIsLibraryFile = New CCCDataColumn("IsLibraryFile", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("6a1c54bf-7571-4916-8cdc-c8810a5892f4"))
            Columns.Add(columnIsLibraryFile)
            columnIsLibraryFile.ColumnType = ColumnType.DBColumn
            columnIsLibraryFile.DBIsRequired = True
        End If
        columnIsLinkedFile = FindColumn("IsLinkedFile", False)
        If columnIsLinkedFile Is Nothing Then
            ' IsLinkedFile is a Boolean that is not required.
            columnIsLinkedFile = New CCCDataColumn("IsLinkedFile", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("419b3885-ec4f-499b-98c7-2824cb595a91"))
            Columns.Add(columnIsLinkedFile)
            columnIsLinkedFile.ColumnType = ColumnType.DBColumn
            columnIsLinkedFile.DBIsRequired = False
        End If
        columnIsReferenced = FindColumn("IsReferenced", False)
        If columnIsReferenced Is Nothing Then
            columnIsReferenced = New CCCDataColumn("IsReferenced", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("97dc00d9-5108-4ccc-8a55-d3e19292bb3d"))
            Columns.Add(columnIsReferenced)
            columnIsReferenced.ColumnType = ColumnType.DBColumn
            columnIsReferenced.DBIsRequired = False
        End If
        columnIsSystemFile = FindColumn("IsSystemFile", False)
        If columnIsSystemFile Is Nothing Then
            ' IsSystemFile is the last required Boolean that InitClass builds.
            columnIsSystemFile = New CCCDataColumn("IsSystemFile", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("ba888279-8c4d-4f00-b137-6bdad254ab28"))
            Columns.Add(columnIsSystemFile)
            columnIsSystemFile.ColumnType = ColumnType.DBColumn
            columnIsSystemFile.DBIsRequired = True
        End If
        columnOriginalFileName = FindColumn("OriginalFileName", False)
        If columnOriginalFileName Is Nothing Then
            columnOriginalFileName = New CCCDataColumn("OriginalFileName", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("93717644-baba-4de6-ae55-a6dd2ca91b6b"))
            Columns.Add(columnOriginalFileName)
            columnOriginalFileName.ColumnType = ColumnType.DBColumn
            columnOriginalFileName.DBIsRequired = False
            ' OriginalFileName is capped at 255, the same as Categories.
            columnOriginalFileName.MaxLength = 255
        End If
        columnOriginalSize = FindColumn("OriginalSize", False)
        If columnOriginalSize Is Nothing Then
            ' Sizes are Int64, so byte counts beyond the Int32 limit of 2,147,483,647 still
            ' fit. A 3 GB file, about 3,221,225,472 bytes, needs this.
            columnOriginalSize = New CCCDataColumn("OriginalSize", GetType(System.Int64), Nothing, System.Data.MappingType.Element, New System.Guid("78433369-029b-4acb-a8e9-b9f1188f0f52"))
            Columns.Add(columnOriginalSize)
            columnOriginalSize.ColumnType = ColumnType.DBColumn
            columnOriginalSize.DBIsRequired = True
        End If
        columnSize = FindColumn("Size", False)
        If columnSize Is Nothing Then
            ' Size is an Int64 like OriginalSize, so byte counts above 2,147,483,647 fit here as
            ' well.
            columnSize = New CCCDataColumn("Size", GetType(System.Int64), Nothing, System.Data.MappingType.Element, New System.Guid("259e10c8-da64-4f9d-82ba-901377572e8a"))
            Columns.Add(columnSize)
            columnSize.ColumnType = ColumnType.DBColumn
            columnSize.DBIsRequired = True
        End If
        columnURL = FindColumn("URL", False)
        If columnURL Is Nothing Then
            ' URL is the final column added, just before the constraint that needs FileID to
            ' exist.
            columnURL = New CCCDataColumn("URL", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("22135473-8523-42e8-af26-16f6a1e48b5f"))
            Columns.Add(columnURL)
            columnURL.ColumnType = ColumnType.DBColumn
            columnURL.DBIsRequired = False
            ' URL allows up to 512 characters, the longest limit set on any column of this
            ' table.
            columnURL.MaxLength = 512
        End If
        ' Added only after every column exists. Passing True makes FileID the primary key,
        ' which Rows.Find in FindByFileID depends on. Adding a row whose FileID matches an
        ' existing row throws a ConstraintException, and a row with no FileID throws a
        ' NoNullAllowedException.
        Me.Constraints.Add(New System.Data.UniqueConstraint("PK_CCC_File", New System.Data.DataColumn() {columnFileID}, True))
        ' Called last so that InitVars finds every column field already assigned.
        Me.InitVars()
    End Sub

    ''' <summary>
    ''' DataTable calls this factory when it needs a new row, for example through NewRow. It passes
    ''' the builder that the CCC_FileRow constructor requires.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
        ' Every row of this table is created here, which is what lets callers cast its rows to
        ' CCC_FileRow.
        Return New CCC_FileRow(builder)
    End Function

    ''' <summary>
    ''' Rows.Find matches the key array against the primary key, which covers the single column
    ''' FileID, so the array holds exactly one value. If the primary key were removed, Rows.Find
    ''' would throw a MissingPrimaryKeyException instead of returning Nothing.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Function FindByFileID(ByVal FileID As System.Guid) As CCC_FileRow
        ' Searches the primary key set up in InitClass and returns Nothing when no row has
        ' this FileID. The cast holds because NewRowFromBuilder creates every row as a
        ' CCC_FileRow.
        Return CType(Rows.Find(New Object() {FileID}), CCC_FileRow)
    End Function

    ''' <summary>
    ''' These are fixed keys for the links from other records to a file. Each read returns the
    ''' same value, so code that matches a link by key depends on these staying unchanged.
    ''' </summary>
    Public Shared ReadOnly Property LinkCCC_EmailAttachmentToCCC_File As System.Guid
        Get
            Return New System.Guid("03fe4d5d-81f0-4fe3-9ace-7225c8116f41")
        End Get
    End Property

    ''' <summary>
    ''' These link keys are Shared, so they can be read without an instance. That matters because
    ''' code outside this assembly cannot construct this table.
    ''' </summary>
    Public Shared ReadOnly Property LinkCCC_Envelope_AttachmentToCCC_File As System.Guid
        Get
            Return New System.Guid("0677789f-f22a-4038-a475-96f9c327bb18")
        End Get
    End Property

    ''' <summary>
    ''' Each link property returns its own distinct Guid. Code that tells links apart compares these
    ''' values.
    ''' </summary>
    Public Shared ReadOnly Property LinkCCC_ListItemToCCC_File As System.Guid
        Get
            Return New System.Guid("0be1dd47-f5ed-4bc6-bcad-8e504fc40ee5")
        End Get
    End Property

    ''' <summary>
    ''' Like the others, this builds a new Guid on every read, so callers should compare it by
    ''' value, not by reference.
    ''' </summary>
    Public Shared ReadOnly Property LinkCCC_RecordAttachmentToCCC_File As System.Guid
        Get
            Return New System.Guid("7cf21410-2ab3-45ea-822b-35a4a79e38f7")
        End Get
    End Property

    ''' <summary>
    ''' This is the last of the five link keys. Each one is read-only and has no setter.
    ''' </summary>
    Public Shared ReadOnly Property LinkCCC_Report_MessageAttachmentToCCC_File As System.Guid
        Get
            Return New System.Guid("fca04a07-f302-4af1-83c7-f1007b6be554")
        End Get
    End Property
End Class
