Option Strict On
Option Explicit On

#Region "Enum ColumnType"
''' <summary>
''' Values are explicit and stored as Byte, so every member must stay within 0 to 255. Giving an
''' existing number a new meaning changes how any stored value of that number is read.
''' </summary>
Public Enum ColumnType As Byte
    Unspecified = 0
    DBColumn = 1
    LinkedColumn = 2
    ExpressionColumn = 3
    HardCodedValue = 4
    SQLOnlyExpressionColumn = 5
    ReadOnlyColumn = 6
    LinkedFilter = 7
    List = 8
    DataUsedInMessage = 9
    PersonSentMessage = 10
    Percentage = 11
End Enum
#End Region

#Region "Enum GenerateCode"
''' <summary>
''' Never is 0, so an unset GenerateCode value reads as Never.
''' </summary>
Public Enum GenerateCode As Byte
    Never = 0
    Always = 1
    Auto = 2
    AlwaysAndNeverRemove = 3
    DynamicallyAddedColumn = 4
End Enum
#End Region

#Region "Enum ImportBehaviour"
''' <summary>
''' Insert (4) skips the key lookup that InsertWhereNotExists (0) does. Importing the same rows
''' twice with Insert therefore adds them twice, unless the table refuses them.
''' </summary>
Public Enum ImportBehaviour As Byte
    InsertWhereNotExists = 0        'Look in the target db table based on key fields from import table, and where no record is found, insert.
    UpdateWhereExists = 1           'Look in the target db table based on key fields from import table, and where a record is found, update.
    InsertAndUpdate = 2             'Look in the target db table based on key fields from import table, where no record is found, insert, else update.
    ClearAllAndInsert = 3           'First delete every record in the target table, and then insert each row from the import table.
    Insert = 4                      'Just always insert each row from import table.
End Enum
#End Region

#Region "Enum FieldDelimiter"
Public Enum FieldDelimiter As Byte
    Comma = 0
    Semicolon = 1
    Tab = 2
    Space = 3
    Other = 4
End Enum
#End Region

#Region "Enum FieldPermissions"
Public Enum FieldPermissions
    FieldEditable = 0
    FieldReadonly = 1
    FieldDataHidden = 2
End Enum
#End Region

#Region "Enum RowDelimiter"
Public Enum RowDelimiter As Byte
    NewLine = 0
    Other = 1
End Enum
#End Region

#Region "Enum ImportStage"
Public Enum ImportStage As Byte
    NotStarted = 0
    ReadyToValidateData = 1
    ReadyForPreviewInMemory = 2
    ReadyForPreviewInTempTables = 3
    Completed = 4
End Enum
#End Region

#Region "Enum ImportSourceType"
''' <summary>
''' Custom is 4, and the members after it take 5 to 9.
''' </summary>
Public Enum ImportSourceType
    SQLServer = 0
    Access = 1
    Excel = 2
    OLEDB = 3
    Custom = 4
    Delimited = 5
    FixedWidth = 6
    XML = 7
    Import
    ISPImport
End Enum

#End Region

#Region "Enum ImportErrorStatus"
Public Enum ImportErrorStatus As Byte
    Unknown = 0
    Success = 1
    Warnings = 2
    Errors = 3
End Enum
#End Region

#Region "Enum ImportSelectFileType"
Public Enum ImportSelectFileType
    SelectFiles = 0
    AddItem = 1
    AddItemReadonly = 2
    SelectFilesAddItem = 3
End Enum
#End Region

#Region "Enum ImportFileNameOrConnectionMode"
''' <summary>
''' Numbering starts at 1, so a Byte left at 0 matches no member. The two members after it take
''' 2 and 3.
''' </summary>
Public Enum ImportFileNameOrConnectionMode As Byte
    PromptForNewConnection = 1
    AllowConnectionToBeModified
    CannotModifyConnection
End Enum
#End Region

#Region "Enum ExportFormat"
''' <summary>
''' ExportCSV is 1 and ExportExcel is 4, so 0 names no format.
''' </summary>
Public Enum ExportFormat As Byte
    ExportCSV = 1
    ExportTabDelimited
    ExportXML
    ExportExcel
End Enum
#End Region

#Region "Enum QueryStringKey"
''' <summary>
''' Implicit values run 0 to 16 in declaration order. Adding a member anywhere but the end
''' renumbers every key after it.
''' </summary>
Public Enum QueryStringKey
    ChildData = 0
    Columns
    AdditionalColumns
    SortOrder
    Page
    PhotoWidth
    PhotoHeight
    MediaType
    OriginalRequestUrl
    AuditTrailAPILinkID
    ProAPIVersion
    Search
    DeleteOldChildData
    AggregateLevelCollapsedByDefault
    AggregateToggleValues
    OfflineData
    UIVersion
End Enum

#End Region

#Region "Enum HTTPMethods"
Public Enum HTTPMethods
    HTTPGet = 0
    HTTPPost = 1
    HTTPPut = 2
    HTTPDelete = 3
End Enum
#End Region

#Region "Enum LookupType"
Public Enum LookupType As Byte
    UseLookupDataSource = 0
    UseEnum = 1
    Custom = 2
    Colour = 3
End Enum
#End Region

#Region "Enum ValidationRuleType"
''' <summary>
''' Starts at 1, so an unset value of 0 is neither rule type.
''' </summary>
Public Enum ValidationRuleType As Byte
    FindValidData = 1
    FindInvalidData = 2
End Enum
#End Region

#Region "Enum EnforcementLevel"
Public Enum EnforcementLevel As Byte
    NoEnforcement = 0
    WarningEnforcement = 1
    OverridableEnforcement = 2
    StrictEnforcement = 3
End Enum
#End Region

#Region "Enum DateTimeOptions"
''' <summary>
''' DateOnly 1, TimeOnly 2, Seconds 4 and Milliseconds 8 are bits, and each combined member is
''' their sum: DateAndTimeWithSeconds 7 = 1+2+4, TimeOnlyWithMilliseconds 14 = 2+4+8. There is
''' no Flags attribute, so an unnamed sum such as 5 prints as "5".
''' </summary>
Public Enum DateTimeOptions As Byte
    Unspecified = 0
    DateOnly = 1
    TimeOnly = 2
    Seconds = 4
    Milliseconds = 8
    DateAndTime = 3
    DateAndTimeWithSeconds = 7
    DateAndTimeWithMilliseconds = 15
    TimeOnlyWithSeconds = 6
    TimeOnlyWithMilliseconds = 14
End Enum
#End Region

#Region "ColumnsToLoad Enum"
Public Enum ColumnsToLoad
    ReloadAllColumns = 0
    ReloadAlreadyLoadedColumns = 1
    ReloadColumnsForEditing = 2
End Enum
#End Region

#Region "Enum ColumnBulkUpdateAvailability"
Public Enum ColumnBulkUpdateAvailability As Byte
    Automatic = 0
    Always = 1
    Never = 2
End Enum

''' <summary>
''' Implicit values start at 0, so an unset ImageDisplay reads as Fit_Proportional.
''' </summary>
Public Enum ImageDisplay
    Fit_Proportional
    Fit_To_Size
    Original_Size
    Clip
End Enum

Public Enum ImageMIMEType
    image_jpeg
    image_png
    image_bmp
    image_gif
End Enum
#End Region
