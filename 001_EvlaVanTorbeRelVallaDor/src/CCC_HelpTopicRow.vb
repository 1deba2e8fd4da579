' Typed row for one help topic, built on FENSALIXTypedDataRowBase over CCC_HelpTopicDataTable.
' Each property reads its column through GetItemData and converts it to the declared type with
' CCCDataTypeConverter, and writes through CCCDataSetLibrary.SetRowItemData. Value columns are
' exposed as Nullable types, so callers handle a missing value themselves. Two helpers derive a
' file name and a local path from HelpTopicID.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

''' <summary>
''' The debugger steps over these accessors rather than into them, which keeps stepping through
''' callers short.
''' </summary>
<Diagnostics.DebuggerStepThrough>
Public Class CCC_HelpTopicRow
    Inherits FENSALIXTypedDataRowBase(Of CCC_HelpTopicDataTable)

    ''' <summary>
    ''' Takes the DataRowBuilder supplied during DataTable row creation; Protected Friend limits
    ''' construction to this assembly and derived types.
    ''' </summary>
    Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
        MyBase.New(rb)
    End Sub


    ''' <summary>
    ''' Each property here has the same shape. The getter passes the raw item from GetItemData to
    ''' the converter for its declared type, and the setter hands the value and the matching column
    ''' to SetRowItemData, so type handling lives in those two helpers.
    ''' </summary>
    Public Property [CodeCheckerIgnoreChildItems] As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Table.CodeCheckerIgnoreChildItemsColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Table.CodeCheckerIgnoreChildItemsColumn, value)
        End Set
    End Property
    Public Property [CodeCheckerIgnoreThis] As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Table.CodeCheckerIgnoreThisColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Table.CodeCheckerIgnoreThisColumn, value)
        End Set
    End Property
    ''' <summary>
    ''' Typed Decimal?, unlike the Integer? SortOrder further down, so the two cannot be compared or
    ''' copied without a conversion.
    ''' </summary>
    Public Property [CompleteSortOrder] As Decimal?
        Get
            Return CCCDataTypeConverter.Convert(Of Decimal?)(GetItemData(Table.CompleteSortOrderColumn))
        End Get
        Set(ByVal value As Decimal?)
            CCCDataSetLibrary.SetRowItemData(Me, Table.CompleteSortOrderColumn, value)
        End Set
    End Property
    ''' <summary>
    ''' Holds the markup that the adapter scans for IMG tags. Delete and Save read it only after
    ''' adding ContentTextColumn to the loaded columns, so a row loaded without that column does not
    ''' carry it.
    ''' </summary>
    Public Property [ContentText] As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Table.ContentTextColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Table.ContentTextColumn, value)
        End Set
    End Property
    Public Property [Context] As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Table.ContextColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Table.ContextColumn, value)
        End Set
    End Property
    Public Property [CreatedBy] As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Table.CreatedByColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Table.CreatedByColumn, value)
        End Set
    End Property
    Public Property [CreatedDate] As Date?
        Get
            Return CCCDataTypeConverter.Convert(Of Date?)(GetItemData(Table.CreatedDateColumn))
        End Get
        Set(ByVal value As Date?)
            CCCDataSetLibrary.SetRowItemData(Me, Table.CreatedDateColumn, value)
        End Set
    End Property
    Public Property [Folder] As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Table.FolderColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Table.FolderColumn, value)
        End Set
    End Property
    Public Property [HasALinkToABadHelpTopicID] As Boolean?
        Get
            Return CCCDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.HasALinkToABadHelpTopicIDColumn))
        End Get
        Set(ByVal value As Boolean?)
            CCCDataSetLibrary.SetRowItemData(Me, Table.HasALinkToABadHelpTopicIDColumn, value)
        End Set
    End Property
    ''' <summary>
    ''' The adapter's Load overwrites this with Developer for devel-only topics when the view
    ''' filters on ContextName, so a loaded value can differ from the stored one.
    ''' </summary>
    Public Property [HelpContextLevel] As CCCHelpContextLevel?
        Get
            Return CCCDataTypeConverter.Convert(Of CCCHelpContextLevel?)(GetItemData(Table.HelpContextLevelColumn))
        End Get
        Set(ByVal value As CCCHelpContextLevel?)
            CCCDataSetLibrary.SetRowItemData(Me, Table.HelpContextLevelColumn, value)
        End Set
    End Property
    ''' <summary>
    ''' Key used by GetFileName and by the adapter's soft-delete reload. A Nullable Guid with no
    ''' value gives empty text, so GetFileName would then return just ".htm".
    ''' </summary>
    Public Property [HelpTopicID] As Guid?
        Get
            Return CCCDataTypeConverter.Convert(Of Guid?)(GetItemData(Table.HelpTopicIDColumn))
        End Get
        Set(ByVal value As Guid?)
            CCCDataSetLibrary.SetRowItemData(Me, Table.HelpTopicIDColumn, value)
        End Set
    End Property
    ''' <summary>
    ''' Integer-typed and separate from the enum-typed HelpContextLevel above; nothing in this row
    ''' ties the two together.
    ''' </summary>
    Public Property [HelpTopicLevel] As Integer?
        Get
            Return CCCDataTypeConverter.Convert(Of Integer?)(GetItemData(Table.HelpTopicLevelColumn))
        End Get
        Set(ByVal value As Integer?)
            CCCDataSetLibrary.SetRowItemData(Me, Table.HelpTopicLevelColumn, value)
        End Set
    End Property
    Public Property [IsCAF] As Boolean?
        Get
            Return CCCDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.IsCAFColumn))
        End Get
        Set(ByVal value As Boolean?)
            CCCDataSetLibrary.SetRowItemData(Me, Table.IsCAFColumn, value)
        End Set
    End Property
    ''' <summary>
    ''' Soft-delete flag. The adapter's Save acts only when the original value was False and the new
    ''' value is True, and then flags any images in the topic that are no longer used.
    ''' </summary>
    Public Property [IsDeleted] As Boolean?
        Get
            Return CCCDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.IsDeletedColumn))
        End Get
        Set(ByVal value As Boolean?)
            CCCDataSetLibrary.SetRowItemData(Me, Table.IsDeletedColumn, value)
        End Set
    End Property
    ''' <summary>
    ''' The adapter reads this with GetValueOrDefault, so Nothing counts as False. The context
    ''' table's topic lookup keeps only topics where this is False unless system help editing is
    ''' allowed.
    ''' </summary>
    Public Property [IsDevelOnly] As Boolean?
        Get
            Return CCCDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.IsDevelOnlyColumn))
        End Get
        Set(ByVal value As Boolean?)
            CCCDataSetLibrary.SetRowItemData(Me, Table.IsDevelOnlyColumn, value)
        End Set
    End Property
    Public Property [IsFixed] As Boolean?
        Get
            Return CCCDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.IsFixedColumn))
        End Get
        Set(ByVal value As Boolean?)
            CCCDataSetLibrary.SetRowItemData(Me, Table.IsFixedColumn, value)
        End Set
    End Property
    Public Property [LastModifiedBy] As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Table.LastModifiedByColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Table.LastModifiedByColumn, value)
        End Set
    End Property
    Public Property [LastModifiedDate] As Date?
        Get
            Return CCCDataTypeConverter.Convert(Of Date?)(GetItemData(Table.LastModifiedDateColumn))
        End Get
        Set(ByVal value As Date?)
            CCCDataSetLibrary.SetRowItemData(Me, Table.LastModifiedDateColumn, value)
        End Set
    End Property
    Public Property [OriginalFileName] As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Table.OriginalFileNameColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Table.OriginalFileNameColumn, value)
        End Set
    End Property
    ''' <summary>
    ''' A single Guid?, separate from the string-typed ParentHelpTopicIDs below. Setting one does
    ''' not update the other in this row.
    ''' </summary>
    Public Property [ParentHelpTopicID] As Guid?
        Get
            Return CCCDataTypeConverter.Convert(Of Guid?)(GetItemData(Table.ParentHelpTopicIDColumn))
        End Get
        Set(ByVal value As Guid?)
            CCCDataSetLibrary.SetRowItemData(Me, Table.ParentHelpTopicIDColumn, value)
        End Set
    End Property
    Public Property [ParentHelpTopicIDs] As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Table.ParentHelpTopicIDsColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Table.ParentHelpTopicIDsColumn, value)
        End Set
    End Property
    Public Property [ParentHelpTopicTitle] As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Table.ParentHelpTopicTitleColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Table.ParentHelpTopicTitleColumn, value)
        End Set
    End Property
    Public Property [PlainText] As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Table.PlainTextColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Table.PlainTextColumn, value)
        End Set
    End Property
    Public Property [SortOrder] As Integer?
        Get
            Return CCCDataTypeConverter.Convert(Of Integer?)(GetItemData(Table.SortOrderColumn))
        End Get
        Set(ByVal value As Integer?)
            CCCDataSetLibrary.SetRowItemData(Me, Table.SortOrderColumn, value)
        End Set
    End Property
    Public Property [Title] As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Table.TitleColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Table.TitleColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Joins the default GUID text with ".htm": 36 hyphenated characters plus 4, giving a
    ''' 40-character name when HelpTopicID has a value.
    ''' </summary>
    Public Function GetFileName() As String

        Return Me.HelpTopicID.ToString & ".htm"

    End Function

    Public Function GetFilePath() As String

        ' Resolves the path of GetFileName through a CCCLocalFileLibrary created with "Help"; how
        ' that argument maps to a folder is decided inside that library.
        Dim g As New CCCLocalFileLibrary("Help")

        Return g.GetFilePath(GetFileName)

    End Function

End Class
