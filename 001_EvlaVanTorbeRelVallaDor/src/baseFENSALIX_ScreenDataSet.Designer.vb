Imports EvlaVan.TorbeRel.VallaDor.DataAccess
Imports Microsoft.VisualBasic

<Global.System.Diagnostics.DebuggerStepThrough()> _
Public Class baseFENSALIX_ScreenDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_ScreenRow, FENSALIX_ScreenDataTableAdapter)

    Private columnIsCAF As FENSALIXDataColumn

    Private columnIsPrimaryScreen As FENSALIXDataColumn

    Private columnLastModifiedDate As FENSALIXDataColumn

    Private columnMainDataSourceID As FENSALIXDataColumn

    Private columnMainMenuItemCaption As FENSALIXDataColumn

    Private columnMainMenuItemFullPath As FENSALIXDataColumn

    Private columnScreen As FENSALIXDataColumn

    Private columnScreenCaption As FENSALIXDataColumn

    Private columnScreenID As FENSALIXDataColumn

    Private columnScreenName As FENSALIXDataColumn

    Private columnType As FENSALIXDataColumn

    Protected Overrides Sub OnColumnChanged(ByVal e As Global.System.Data.DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub

    Friend Sub New()
        MyBase.New("CCC_Screen")
        InitClass()
    End Sub

    Public Overrides ReadOnly Property DataSourceID As Guid
        Get
            Return New Guid("7a493230-ca75-44a8-be83-6fad2005e15a")
        End Get
    End Property

    Public ReadOnly Property IsCAFColumn As FENSALIXDataColumn
        Get
            Return Me.columnIsCAF
        End Get
    End Property

    Public ReadOnly Property IsPrimaryScreenColumn As FENSALIXDataColumn
        Get
            Return Me.columnIsPrimaryScreen
        End Get
    End Property

    Public ReadOnly Property LastModifiedDateColumn As FENSALIXDataColumn
        Get
            If ReferenceEquals(Me.columnLastModifiedDate, Nothing) OrElse Not ReferenceEquals(Me.columnLastModifiedDate.Table, Me) Then Me.columnLastModifiedDate = Me.FindColumn("LastModifiedDate", True)
            Return Me.columnLastModifiedDate
        End Get
    End Property

    Public ReadOnly Property MainDataSourceIDColumn As FENSALIXDataColumn
        Get
            If ReferenceEquals(Me.columnMainDataSourceID, Nothing) OrElse Not ReferenceEquals(Me.columnMainDataSourceID.Table, Me) Then Me.columnMainDataSourceID = Me.FindColumn("MainDataSourceID", True)
            Return Me.columnMainDataSourceID
        End Get
    End Property

    Public ReadOnly Property MainMenuItemCaptionColumn As FENSALIXDataColumn
        Get
            If ReferenceEquals(Me.columnMainMenuItemCaption, Nothing) OrElse Not ReferenceEquals(Me.columnMainMenuItemCaption.Table, Me) Then Me.columnMainMenuItemCaption = Me.FindColumn("MainMenuItemCaption", True)
            Return Me.columnMainMenuItemCaption
        End Get
    End Property

    Public ReadOnly Property MainMenuItemFullPathColumn As FENSALIXDataColumn
        Get
            If ReferenceEquals(Me.columnMainMenuItemFullPath, Nothing) OrElse Not ReferenceEquals(Me.columnMainMenuItemFullPath.Table, Me) Then Me.columnMainMenuItemFullPath = Me.FindColumn("MainMenuItemFullPath", True)
            Return Me.columnMainMenuItemFullPath
        End Get
    End Property

    Public ReadOnly Property ScreenColumn As FENSALIXDataColumn
        Get
            Return Me.columnScreen
        End Get
    End Property

    Public ReadOnly Property ScreenCaptionColumn As FENSALIXDataColumn
        Get
            Return Me.columnScreenCaption
        End Get
    End Property

    Public ReadOnly Property ScreenIDColumn As FENSALIXDataColumn
        Get
            Return Me.columnScreenID
        End Get
    End Property

    Public ReadOnly Property ScreenNameColumn As FENSALIXDataColumn
        Get
            Return Me.columnScreenName
        End Get
    End Property

    Public ReadOnly Property TypeColumn As FENSALIXDataColumn
        Get
            Return Me.columnType
        End Get
    End Property

    Public Overrides Sub InitVars()
        If Not ReferenceEquals(Me.columnIsCAF.Table, Me) Then
            Me.columnIsCAF = CType(MyBase.Columns("IsCAF"), FENSALIXDataColumn)
            If Not ReferenceEquals(Me.columnIsCAF, Nothing) Then
                Me.columnIsCAF.DataSourceColumnID = New Guid("7e693929-1d9e-4e52-bfee-d898c7154bec")
                Me.columnIsCAF.ColumnType = CType(1, ColumnType)
                Me.columnIsCAF.DBIsRequired = True
            End If
            Me.columnIsPrimaryScreen = CType(MyBase.Columns("IsPrimaryScreen"), FENSALIXDataColumn)
            If Not ReferenceEquals(Me.columnIsPrimaryScreen, Nothing) Then
                Me.columnIsPrimaryScreen.DataSourceColumnID = New Guid("cc948297-acb8-4ad9-9ece-6d4c85f50178")
                Me.columnIsPrimaryScreen.ColumnType = CType(1, ColumnType)
                Me.columnIsPrimaryScreen.DBIsRequired = True
            End If
            Me.columnLastModifiedDate = CType(MyBase.Columns("LastModifiedDate"), FENSALIXDataColumn)
            If Not ReferenceEquals(Me.columnLastModifiedDate, Nothing) Then
                Me.columnLastModifiedDate.DataSourceColumnID = New Guid("9f3ac967-92b0-4d06-a2df-b914e1dbcaf5")
                Me.columnLastModifiedDate.ColumnType = CType(1, ColumnType)
                Me.columnLastModifiedDate.DBIsRequired = False
            End If
            Me.columnMainDataSourceID = CType(MyBase.Columns("MainDataSourceID"), FENSALIXDataColumn)
            If Not ReferenceEquals(Me.columnMainDataSourceID, Nothing) Then
                Me.columnMainDataSourceID.DataSourceColumnID = New Guid("6d8f90a0-d571-48d0-bf72-1f925f4c0720")
                Me.columnMainDataSourceID.ColumnType = CType(1, ColumnType)
                Me.columnMainDataSourceID.DBIsRequired = False
            End If
            Me.columnMainMenuItemCaption = CType(MyBase.Columns("MainMenuItemCaption"), FENSALIXDataColumn)
            If Not ReferenceEquals(Me.columnMainMenuItemCaption, Nothing) Then
                Me.columnMainMenuItemCaption.DataSourceColumnID = New Guid("6444b546-d891-4da1-875a-0b661fbc7993")
                Me.columnMainMenuItemCaption.ColumnType = CType(1, ColumnType)
                Me.columnMainMenuItemCaption.DBIsRequired = False
            End If
            Me.columnMainMenuItemFullPath = CType(MyBase.Columns("MainMenuItemFullPath"), FENSALIXDataColumn)
            If Not ReferenceEquals(Me.columnMainMenuItemFullPath, Nothing) Then
                Me.columnMainMenuItemFullPath.DataSourceColumnID = New Guid("4c570caf-9339-46f2-8396-4c92dca95c5a")
                Me.columnMainMenuItemFullPath.ColumnType = CType(1, ColumnType)
                Me.columnMainMenuItemFullPath.DBIsRequired = False
            End If
            Me.columnScreen = CType(MyBase.Columns("Screen"), FENSALIXDataColumn)
            If Not ReferenceEquals(Me.columnScreen, Nothing) Then
                Me.columnScreen.DataSourceColumnID = New Guid("70eb0124-b223-4c20-8cea-b58d5618b6bf")
                Me.columnScreen.ColumnType = CType(5, ColumnType)
                Me.columnScreen.DBIsRequired = False
            End If
            Me.columnScreenCaption = CType(MyBase.Columns("ScreenCaption"), FENSALIXDataColumn)
            If Not ReferenceEquals(Me.columnScreenCaption, Nothing) Then
                Me.columnScreenCaption.DataSourceColumnID = New Guid("08bc5311-3acc-4d33-b4e7-ff42ad1cbfab")
                Me.columnScreenCaption.ColumnType = CType(1, ColumnType)
                Me.columnScreenCaption.DBIsRequired = True
            End If
            Me.columnScreenID = CType(MyBase.Columns("ScreenID"), FENSALIXDataColumn)
            If Not ReferenceEquals(Me.columnScreenID, Nothing) Then
                Me.columnScreenID.DataSourceColumnID = New Guid("149b37ae-2f18-4231-91f2-f5ca8230c069")
                Me.columnScreenID.ColumnType = CType(1, ColumnType)
                Me.columnScreenID.DBIsRequired = True
            End If
            Me.columnScreenName = CType(MyBase.Columns("ScreenName"), FENSALIXDataColumn)
            If Not ReferenceEquals(Me.columnScreenName, Nothing) Then
                Me.columnScreenName.DataSourceColumnID = New Guid("38ba3bac-6993-4c02-846a-6b99adee1e28")
                Me.columnScreenName.ColumnType = CType(1, ColumnType)
                Me.columnScreenName.DBIsRequired = True
            End If
            Me.columnType = CType(MyBase.Columns("Type"), FENSALIXDataColumn)
            If Not ReferenceEquals(Me.columnType, Nothing) Then
                Me.columnType.DataSourceColumnID = New Guid("6b759156-05a7-4122-9e94-1b4314a57b95")
                Me.columnType.ColumnType = CType(1, ColumnType)
                Me.columnType.DBIsRequired = True
            End If
        End If
    End Sub

    Private Sub InitClass()
        Me.CanRemoveColumnsNotNeeded = True
        Me.columnIsCAF = New FENSALIXDataColumn("IsCAF", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("7e693929-1d9e-4e52-bfee-d898c7154bec"))
        MyBase.Columns.Add(Me.columnIsCAF)
        Me.columnIsCAF.ColumnType = CType(1, ColumnType)
        Me.columnIsCAF.DBIsRequired = True
        Me.columnIsPrimaryScreen = New FENSALIXDataColumn("IsPrimaryScreen", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("cc948297-acb8-4ad9-9ece-6d4c85f50178"))
        MyBase.Columns.Add(Me.columnIsPrimaryScreen)
        Me.columnIsPrimaryScreen.ColumnType = CType(1, ColumnType)
        Me.columnIsPrimaryScreen.DBIsRequired = True
        Me.columnLastModifiedDate = New FENSALIXDataColumn("LastModifiedDate", GetType(Date), Nothing, System.Data.MappingType.Element, New Guid("9f3ac967-92b0-4d06-a2df-b914e1dbcaf5"))
        MyBase.Columns.Add(Me.columnLastModifiedDate)
        Me.columnLastModifiedDate.ColumnType = CType(1, ColumnType)
        Me.columnLastModifiedDate.DBIsRequired = False
        Me.columnMainDataSourceID = New FENSALIXDataColumn("MainDataSourceID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("6d8f90a0-d571-48d0-bf72-1f925f4c0720"))
        MyBase.Columns.Add(Me.columnMainDataSourceID)
        Me.columnMainDataSourceID.ColumnType = CType(1, ColumnType)
        Me.columnMainDataSourceID.DBIsRequired = False
        Me.columnMainMenuItemCaption = New FENSALIXDataColumn("MainMenuItemCaption", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("6444b546-d891-4da1-875a-0b661fbc7993"))
        MyBase.Columns.Add(Me.columnMainMenuItemCaption)
        Me.columnMainMenuItemCaption.ColumnType = CType(1, ColumnType)
        Me.columnMainMenuItemCaption.DBIsRequired = False
        Me.columnMainMenuItemCaption.MaxLength = 100
        Me.columnMainMenuItemFullPath = New FENSALIXDataColumn("MainMenuItemFullPath", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("4c570caf-9339-46f2-8396-4c92dca95c5a"))
        MyBase.Columns.Add(Me.columnMainMenuItemFullPath)
        Me.columnMainMenuItemFullPath.ColumnType = CType(1, ColumnType)
        Me.columnMainMenuItemFullPath.DBIsRequired = False
        Me.columnMainMenuItemFullPath.MaxLength = 255
        Me.columnScreen = New FENSALIXDataColumn("Screen", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("70eb0124-b223-4c20-8cea-b58d5618b6bf"))
        MyBase.Columns.Add(Me.columnScreen)
        Me.columnScreen.ColumnType = CType(5, ColumnType)
        Me.columnScreen.DBIsRequired = False
        Me.columnScreen.MaxLength = 100
        Me.columnScreenCaption = New FENSALIXDataColumn("ScreenCaption", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("08bc5311-3acc-4d33-b4e7-ff42ad1cbfab"))
        MyBase.Columns.Add(Me.columnScreenCaption)
        Me.columnScreenCaption.ColumnType = CType(1, ColumnType)
        Me.columnScreenCaption.DBIsRequired = True
        Me.columnScreenCaption.MaxLength = 100
        Me.columnScreenID = New FENSALIXDataColumn("ScreenID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("149b37ae-2f18-4231-91f2-f5ca8230c069"))
        MyBase.Columns.Add(Me.columnScreenID)
        Me.columnScreenID.ColumnType = CType(1, ColumnType)
        Me.columnScreenID.DBIsRequired = True
        Me.columnScreenID.AllowDBNull = False
        Me.columnScreenName = New FENSALIXDataColumn("ScreenName", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("38ba3bac-6993-4c02-846a-6b99adee1e28"))
        MyBase.Columns.Add(Me.columnScreenName)
        Me.columnScreenName.ColumnType = CType(1, ColumnType)
        Me.columnScreenName.DBIsRequired = True
        Me.columnScreenName.MaxLength = 100
        Me.columnType = New FENSALIXDataColumn("Type", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("6b759156-05a7-4122-9e94-1b4314a57b95"))
        MyBase.Columns.Add(Me.columnType)
        Me.columnType.ColumnType = CType(1, ColumnType)
        Me.columnType.DBIsRequired = True
        Me.columnType.MaxLength = 32
        Me.Constraints.Add(New Global.System.Data.UniqueConstraint("PK_FENSALIX_Screen", New Global.System.Data.DataColumn() {Me.columnScreenID}, True))
        Me.InitVars()
    End Sub

    Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
        Return New FENSALIX_ScreenRow(builder)
    End Function

    Public Function FindByScreenID(ByVal ScreenID As Global.System.Guid) As FENSALIX_ScreenRow
        Return CType(MyBase.Rows.Find(New Object() {ScreenID}), FENSALIX_ScreenRow)
    End Function

    Public Shared ReadOnly Property LinkFENSALIX_ScreenToFENSALIX_DataSource_MainDataSourceID As Guid
        Get
            Return New Guid("b313aee8-438f-4679-ae58-45abdfe50d86")
        End Get
    End Property

    Public Shared ReadOnly Property LinkFENSALIX_Screen_AlternateDataSourceToFENSALIX_Screen As Guid
        Get
            Return New Guid("c62c8c62-2dbb-4654-82b0-db5e4dae312a")
        End Get
    End Property

End Class

<Global.System.Diagnostics.DebuggerStepThrough()> _
Public Class FENSALIX_ScreenRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_ScreenDataTable)

    Protected Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
        MyBase.New(rb)
    End Sub

    Public Property IsCAF As Global.System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Global.System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.IsCAFColumn))
        End Get
        Set(ByVal Value As Global.System.Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IsCAFColumn, Value)
        End Set
    End Property

    Public Property IsPrimaryScreen As Global.System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Global.System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.IsPrimaryScreenColumn))
        End Get
        Set(ByVal Value As Global.System.Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IsPrimaryScreenColumn, Value)
        End Set
    End Property

    Public Property LastModifiedDate As Global.System.Nullable(Of Date)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Global.System.Nullable(Of Date))(Me.GetItemData(Me.Table.LastModifiedDateColumn))
        End Get
        Set(ByVal Value As Global.System.Nullable(Of Date))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.LastModifiedDateColumn, Value)
        End Set
    End Property

    Public Property MainDataSourceID As Global.System.Nullable(Of Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Global.System.Nullable(Of Guid))(Me.GetItemData(Me.Table.MainDataSourceIDColumn))
        End Get
        Set(ByVal Value As Global.System.Nullable(Of Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.MainDataSourceIDColumn, Value)
        End Set
    End Property

    Public Property MainMenuItemCaption As Global.System.String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Global.System.String)(Me.GetItemData(Me.Table.MainMenuItemCaptionColumn))
        End Get
        Set(ByVal Value As Global.System.String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.MainMenuItemCaptionColumn, Value)
        End Set
    End Property

    Public Property MainMenuItemFullPath As Global.System.String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Global.System.String)(Me.GetItemData(Me.Table.MainMenuItemFullPathColumn))
        End Get
        Set(ByVal Value As Global.System.String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.MainMenuItemFullPathColumn, Value)
        End Set
    End Property

    Public Property Screen As Global.System.String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Global.System.String)(Me.GetItemData(Me.Table.ScreenColumn))
        End Get
        Set(ByVal Value As Global.System.String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ScreenColumn, Value)
        End Set
    End Property

    Public Property ScreenCaption As Global.System.String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Global.System.String)(Me.GetItemData(Me.Table.ScreenCaptionColumn))
        End Get
        Set(ByVal Value As Global.System.String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ScreenCaptionColumn, Value)
        End Set
    End Property

    Public Property ScreenID As Global.System.Nullable(Of Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Global.System.Nullable(Of Guid))(Me.GetItemData(Me.Table.ScreenIDColumn))
        End Get
        Set(ByVal Value As Global.System.Nullable(Of Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ScreenIDColumn, Value)
        End Set
    End Property

    Public Property ScreenName As Global.System.String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Global.System.String)(Me.GetItemData(Me.Table.ScreenNameColumn))
        End Get
        Set(ByVal Value As Global.System.String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ScreenNameColumn, Value)
        End Set
    End Property

    Public Property Type As Global.System.Nullable(Of ScreenType)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Global.System.Nullable(Of ScreenType))(Me.GetItemData(Me.Table.TypeColumn))
        End Get
        Set(ByVal Value As Global.System.Nullable(Of ScreenType))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.TypeColumn, Value)
        End Set
    End Property

End Class
