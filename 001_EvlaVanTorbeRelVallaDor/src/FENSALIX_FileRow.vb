''' <summary>
''' A strongly typed data row for one file record, with a property for each column of
''' FENSALIX_FileDataTable: the file bytes and thumbnail, sizes and compression data, creator and
''' date fields, flags, and the AWS bucket location and credentials. Every getter and setter goes
''' through the table's column objects, which the generic base makes available as a
''' FENSALIX_FileDataTable through Table. SetFileData fills File, Size and OriginalSize from the
''' path in FilePathUploadedFrom, so that path must be set before it is called. GetBucketName picks
''' the bucket for the row and falls back to a library-wide default. DebuggerStepThrough makes the
''' debugger step over these members instead of into them.
''' </summary>
<DebuggerStepThrough()> _
Public Class FENSALIX_FileRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_FileDataTable)

#Region " Constructors "

    ''' <summary>
    ''' DataRowBuilder has no public constructor, so code outside gets instances from the owning
    ''' table rather than by calling New directly.
    ''' </summary>
    Protected Friend Sub New(ByVal rb As DataRowBuilder)
        MyBase.New(rb)
    End Sub

#End Region ' Constructors

#Region " Properties "

    ''' <summary>
    ''' Every property reads through FENSALIXDataTypeConverter.Convert and writes through
    ''' SetRowItemData, so null handling for each column follows those two helpers.
    ''' </summary>
    Public Property AWSBucket As String
        Get
            ' An AWSBucket that is empty or Nothing is not used as is. GetBucketName replaces it
            ' with the default bucket, so callers that need the real bucket should call that
            ' method instead of reading this property.
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.AWSBucketColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.AWSBucketColumn, value)
        End Set
    End Property

    Public Property AWSBucketAccessKey As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.AWSBucketAccessKeyColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.AWSBucketAccessKeyColumn, value)
        End Set
    End Property

    Public Property AWSBucketRegion As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.AWSBucketRegionColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.AWSBucketRegionColumn, value)
        End Set
    End Property

    Public Property AWSBucketSecretKey As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.AWSBucketSecretKeyColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.AWSBucketSecretKeyColumn, value)
        End Set
    End Property

    Public Property AWSFileKey As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.AWSFileKeyColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.AWSFileKeyColumn, value)
        End Set
    End Property

    Public Property Categories As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.CategoriesColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CategoriesColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' The value types in this row are declared Nullable so that a caller can assign Nothing to the
    ''' column instead of a default such as 0 or False.
    ''' </summary>
    Public Property CompressionRatio As Nullable(Of Double)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Double))(GetItemData(Table.CompressionRatioColumn))
        End Get
        Set(ByVal value As Nullable(Of Double))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CompressionRatioColumn, value)
        End Set
    End Property

    Public Property CreatedBy As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.CreatedByColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CreatedByColumn, value)
        End Set
    End Property

    Public Property CreatedDate As Nullable(Of Date)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Date))(GetItemData(Table.CreatedDateColumn))
        End Get
        Set(ByVal value As Nullable(Of Date))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CreatedDateColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Setting File directly writes only this column and leaves Size and OriginalSize as they were.
    ''' In the shown code, only SetFileData sets all three together.
    ''' </summary>
    Public Property File As Byte()
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Byte())(GetItemData(Table.FileColumn))
        End Get
        Set(ByVal value As Byte())
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.FileColumn, value)
        End Set
    End Property

    Public Property FileCreatedBy As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.FileCreatedByColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.FileCreatedByColumn, value)
        End Set
    End Property

    Public Property FileCreatedDate As Nullable(Of Date)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Date))(GetItemData(Table.FileCreatedDateColumn))
        End Get
        Set(ByVal value As Nullable(Of Date))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.FileCreatedDateColumn, value)
        End Set
    End Property

    Public Property FileID As Nullable(Of Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(GetItemData(Table.FileIDColumn))
        End Get
        Set(ByVal value As Nullable(Of Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.FileIDColumn, value)
        End Set
    End Property

    Public Property FilePathUploadedFrom As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.FilePathUploadedFromColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.FilePathUploadedFromColumn, value)
        End Set
    End Property

    Public Property FileStorageType As Nullable(Of Integer)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Integer))(GetItemData(Table.FileStorageTypeColumn))
        End Get
        Set(ByVal value As Nullable(Of Integer))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.FileStorageTypeColumn, value)
        End Set
    End Property

    Public Property FileTypeDescription As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.FileTypeDescriptionColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.FileTypeDescriptionColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' The thumbnail is a separate column from File, and SetFileData never writes it.
    ''' </summary>
    Public Property ImageThumb As Byte()
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Byte())(GetItemData(Table.ImageThumbColumn))
        End Get
        Set(ByVal value As Byte())
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ImageThumbColumn, value)
        End Set
    End Property

    Public Property IsCompressed As Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Boolean))(GetItemData(Table.IsCompressedColumn))
        End Get
        Set(ByVal value As Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.IsCompressedColumn, value)
        End Set
    End Property

    Public Property IsLibraryFile As Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Boolean))(GetItemData(Table.IsLibraryFileColumn))
        End Get
        Set(ByVal value As Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.IsLibraryFileColumn, value)
        End Set
    End Property

    Public Property IsLinkedFile As Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Boolean))(GetItemData(Table.IsLinkedFileColumn))
        End Get
        Set(ByVal value As Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.IsLinkedFileColumn, value)
        End Set
    End Property

    Public Property IsReferenced As Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Boolean))(GetItemData(Table.IsReferencedColumn))
        End Get
        Set(ByVal value As Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.IsReferencedColumn, value)
        End Set
    End Property

    Public Property IsSystemFile As Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Boolean))(GetItemData(Table.IsSystemFileColumn))
        End Get
        Set(ByVal value As Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.IsSystemFileColumn, value)
        End Set
    End Property

    Public Property OriginalFileName As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.OriginalFileNameColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.OriginalFileNameColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' SetFileData writes the same byte count here as it writes to Size.
    ''' </summary>
    Public Property OriginalSize As Nullable(Of Long)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Long))(GetItemData(Table.OriginalSizeColumn))
        End Get
        Set(ByVal value As Nullable(Of Long))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.OriginalSizeColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' The count comes from the byte array that was read in. A 2,048-byte file gives 2048.
    ''' </summary>
    Public Property Size As Nullable(Of Long)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Long))(GetItemData(Table.SizeColumn))
        End Get
        Set(ByVal value As Nullable(Of Long))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.SizeColumn, value)
        End Set
    End Property

    Public Property URL As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.URLColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.URLColumn, value)
        End Set
    End Property

#End Region ' Properties

#Region " Methods "
    ''' <summary>
    ''' Loads the bytes at FilePathUploadedFrom into File and sets Size and OriginalSize to their
    ''' count. Throws FENSALIXBusinessException when both read methods fail.
    ''' </summary>
    Public Sub SetFileData()
        ' This starts as Nothing so that the check after the Try blocks can tell whether either
        ' read returned data.
        Dim fileData As Byte() = Nothing
        ' Because ex is declared here, the bare Catch ex below stores the first failure in this
        ' local. The thrown business exception wraps that first failure, not ex2.
        Dim ex As Exception = Nothing

        Try
            ' IO.File.ReadAllBytes throws for a missing file, a bad path, an access error or a
            ' Nothing path. Any of these sends control to the stream-based fallback instead of
            ' ending the method.
            fileData = IO.File.ReadAllBytes(FilePathUploadedFrom)
        Catch ex
            Try
                ' The second attempt reads the same path through the table's GetBytesUsingStream
                ' helper. The method throws only if this attempt fails as well.
                fileData = Table.GetBytesUsingStream(FilePathUploadedFrom)
            Catch ex2 As Exception
                ' The message includes the path so the caller can see which file could not be
                ' read. Nothing in the row has been changed at this point.
                Throw New FENSALIXBusinessException("Could not read from the specified filename and path '" & FilePathUploadedFrom & "'.", ex)
            End Try
        End Try

        ' ReadAllBytes does not return Nothing, so the Else branch can run only when the fallback
        ' helper returns Nothing without throwing.
        If fileData IsNot Nothing Then
            Me.File = fileData
            ' fileData.Length is an Integer, and it widens into the Nullable(Of Long) size
            ' columns. For example, 2,048 bytes sets both Size and OriginalSize to 2048.
            Size = fileData.Length
            OriginalSize = fileData.Length
        Else
            ' In this branch File is not written, so it keeps whatever bytes it held before, while
            ' both sizes are set to zero.
            Size = 0
            OriginalSize = 0
        End If

    End Sub

    ''' <summary>
    ''' Returns the bucket stored on this row. If the row has none, it returns the bucket name from
    ''' the CCCAWSFileLibrary instance.
    ''' </summary>
    Public Function GetBucketName() As String

        Dim result As String = Me.AWSBucket
        ' In Visual Basic, Len returns 0 for Nothing as well as for "", so both an unset column
        ' and an empty string take the fallback. A value of "archive" is returned as it is.
        If Len(result) = 0 Then
            ' The fallback is read each time the method is called and is not written back into
            ' AWSBucket, so the row itself stays unchanged.
            result = CCCAWSFileLibrary.GetInstance().BucketName
        End If
        Return result

    End Function

#End Region ' Methods

End Class
