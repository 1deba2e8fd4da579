Imports System.ComponentModel

<System.Diagnostics.DebuggerStepThrough> _
Public Class baseFENSALIX_WebHomePagePersonalisationDataTable
	Inherits FENSALIXTypedDataTableBase(Of FENSALIX_WebHomePagePersonalisationRow, DataAccess.FENSALIXDataTableAdapter)

       Private columnIsLocked As FENSALIXDataColumn
       Private columnSystemUserID As FENSALIXDataColumn
       Private columnTabCaption As FENSALIXDataColumn
       Private columnTabNumber As FENSALIXDataColumn
       Private columnUseClassic As FENSALIXDataColumn
       Private columnWebHomePagePersonalisationID As FENSALIXDataColumn
       Private columnWebLibraryAssemblyVersion As FENSALIXDataColumn
       Private columnWebPartData As FENSALIXDataColumn

	Protected Overrides Sub OnColumnChanged(ByVal e As DataColumnChangeEventArgs)
		MyBase.OnColumnChanged(e)
	End Sub

	Friend Sub New()
		MyBase.New("FENSALIX_WebHomePagePersonalisation")
		InitClass()
	End Sub

	Public Overrides ReadOnly Property DataSourceID() As Guid
		Get
			Return New Guid("f137e966-4e27-4d95-a970-b646671e22e4")
		End Get
	End Property

       Public ReadOnly Property IsLockedColumn() As FENSALIXDataColumn
           Get
               Return columnIsLocked
           End Get
       End Property

       Public ReadOnly Property SystemUserIDColumn() As FENSALIXDataColumn
           Get
               Return columnSystemUserID
           End Get
       End Property

       Public ReadOnly Property TabCaptionColumn() As FENSALIXDataColumn
           Get
               If (Me.columnTabCaption Is Nothing) OrElse (Not (Me.columnTabCaption.Table Is Me)) Then
                   Me.columnTabCaption = Me.FindColumn("TabCaption", True)
               End If
               Return Me.columnTabCaption
           End Get
       End Property

       Public ReadOnly Property TabNumberColumn() As FENSALIXDataColumn
           Get
               Return columnTabNumber
           End Get
       End Property

       Public ReadOnly Property UseClassicColumn() As FENSALIXDataColumn
           Get
               If (Me.columnUseClassic Is Nothing) OrElse (Not (Me.columnUseClassic.Table Is Me)) Then
                   Me.columnUseClassic = Me.FindColumn("UseClassic", True)
               End If
               Return Me.columnUseClassic
           End Get
       End Property

       Public ReadOnly Property WebHomePagePersonalisationIDColumn() As FENSALIXDataColumn
           Get
               Return columnWebHomePagePersonalisationID
           End Get
       End Property

       Public ReadOnly Property WebLibraryAssemblyVersionColumn() As FENSALIXDataColumn
           Get
               If (Me.columnWebLibraryAssemblyVersion Is Nothing) OrElse (Not (Me.columnWebLibraryAssemblyVersion.Table Is Me)) Then
                   Me.columnWebLibraryAssemblyVersion = Me.FindColumn("WebLibraryAssemblyVersion", True)
               End If
               Return Me.columnWebLibraryAssemblyVersion
           End Get
       End Property

       Public ReadOnly Property WebPartDataColumn() As FENSALIXDataColumn
           Get
               If (Me.columnWebPartData Is Nothing) OrElse (Not (Me.columnWebPartData.Table Is Me)) Then
                   Me.columnWebPartData = Me.FindColumn("WebPartData", True)
               End If
               Return Me.columnWebPartData
           End Get
       End Property

       Public Overrides Sub InitVars()
           If (Me.columnIsLocked.Table IsNot Me) Then
               Me.columnIsLocked = CType(Me.Columns("IsLocked"), FENSALIXDataColumn)
               If (Me.columnIsLocked IsNot Nothing) Then
                   Me.columnIsLocked.DataSourceColumnID = New Guid("1e2ee2f0-e31b-48f9-bf0e-3ea9adc6d012")
                   Me.columnIsLocked.ColumnType = ColumnType.DBColumn
                   Me.columnIsLocked.DBIsRequired = True
               End If

               Me.columnSystemUserID = CType(Me.Columns("SystemUserID"), FENSALIXDataColumn)
               If (Me.columnSystemUserID IsNot Nothing) Then
                   Me.columnSystemUserID.DataSourceColumnID = New Guid("3decb7f8-8e79-43c9-8084-663f4e104ed3")
                   Me.columnSystemUserID.ColumnType = ColumnType.DBColumn
                   Me.columnSystemUserID.DBIsRequired = True
               End If

               Me.columnTabCaption = CType(Me.Columns("TabCaption"), FENSALIXDataColumn)
               If (Me.columnTabCaption IsNot Nothing) Then
                   Me.columnTabCaption.DataSourceColumnID = New Guid("942e7011-efb9-4c76-aee5-26449170a846")
                   Me.columnTabCaption.ColumnType = ColumnType.DBColumn
                   Me.columnTabCaption.DBIsRequired = False
               End If

               Me.columnTabNumber = CType(Me.Columns("TabNumber"), FENSALIXDataColumn)
               If (Me.columnTabNumber IsNot Nothing) Then
                   Me.columnTabNumber.DataSourceColumnID = New Guid("064d0779-39a0-4b66-a52b-7c3e3ad59890")
                   Me.columnTabNumber.ColumnType = ColumnType.DBColumn
                   Me.columnTabNumber.DBIsRequired = True
               End If

               Me.columnUseClassic = CType(Me.Columns("UseClassic"), FENSALIXDataColumn)
               If (Me.columnUseClassic IsNot Nothing) Then
                   Me.columnUseClassic.DataSourceColumnID = New Guid("af5e9cf0-d5dd-4a48-a3d0-ad81d54a5c3f")
                   Me.columnUseClassic.ColumnType = ColumnType.DBColumn
                   Me.columnUseClassic.DBIsRequired = False
               End If

               Me.columnWebHomePagePersonalisationID = CType(Me.Columns("WebHomePagePersonalisationID"), FENSALIXDataColumn)
               If (Me.columnWebHomePagePersonalisationID IsNot Nothing) Then
                   Me.columnWebHomePagePersonalisationID.DataSourceColumnID = New Guid("fd647824-14d3-4d12-b141-f945c24b0710")
                   Me.columnWebHomePagePersonalisationID.ColumnType = ColumnType.DBColumn
                   Me.columnWebHomePagePersonalisationID.DBIsRequired = True
               End If

               Me.columnWebLibraryAssemblyVersion = CType(Me.Columns("WebLibraryAssemblyVersion"), FENSALIXDataColumn)
               If (Me.columnWebLibraryAssemblyVersion IsNot Nothing) Then
                   Me.columnWebLibraryAssemblyVersion.DataSourceColumnID = New Guid("5292ed4b-171c-40fd-9feb-6f671d9b7664")
                   Me.columnWebLibraryAssemblyVersion.ColumnType = ColumnType.DBColumn
                   Me.columnWebLibraryAssemblyVersion.DBIsRequired = False
               End If

               Me.columnWebPartData = CType(Me.Columns("WebPartData"), FENSALIXDataColumn)
               If (Me.columnWebPartData IsNot Nothing) Then
                   Me.columnWebPartData.DataSourceColumnID = New Guid("fcb563d5-652b-43b3-9670-a591dc9950e2")
                   Me.columnWebPartData.ColumnType = ColumnType.DBColumn
                   Me.columnWebPartData.DBIsRequired = False
               End If
           End If
       End Sub

       Private Sub InitClass()
           Me.CanRemoveColumnsNotNeeded = True

           Me.columnIsLocked = New FENSALIXDataColumn("IsLocked", GetType(System.Boolean), Nothing, MappingType.Element, New Guid("1e2ee2f0-e31b-48f9-bf0e-3ea9adc6d012"))
           Me.Columns.Add(CType(Me.columnIsLocked, DataColumn))
           Me.columnIsLocked.ColumnType = ColumnType.DBColumn
           Me.columnIsLocked.DBIsRequired = True

           Me.columnSystemUserID = New FENSALIXDataColumn("SystemUserID", GetType(System.Guid), Nothing, MappingType.Element, New Guid("3decb7f8-8e79-43c9-8084-663f4e104ed3"))
           Me.Columns.Add(CType(Me.columnSystemUserID, DataColumn))
           Me.columnSystemUserID.ColumnType = ColumnType.DBColumn
           Me.columnSystemUserID.DBIsRequired = True

           Me.columnTabCaption = New FENSALIXDataColumn("TabCaption", GetType(System.String), Nothing, MappingType.Element, New Guid("942e7011-efb9-4c76-aee5-26449170a846"))
           Me.Columns.Add(CType(Me.columnTabCaption, DataColumn))
           Me.columnTabCaption.ColumnType = ColumnType.DBColumn
           Me.columnTabCaption.DBIsRequired = False
           Me.columnTabCaption.MaxLength = 25

           Me.columnTabNumber = New FENSALIXDataColumn("TabNumber", GetType(System.Int32), Nothing, MappingType.Element, New Guid("064d0779-39a0-4b66-a52b-7c3e3ad59890"))
           Me.Columns.Add(CType(Me.columnTabNumber, DataColumn))
           Me.columnTabNumber.ColumnType = ColumnType.DBColumn
           Me.columnTabNumber.DBIsRequired = True

           Me.columnUseClassic = New FENSALIXDataColumn("UseClassic", GetType(System.Boolean), Nothing, MappingType.Element, New Guid("af5e9cf0-d5dd-4a48-a3d0-ad81d54a5c3f"))
           Me.Columns.Add(CType(Me.columnUseClassic, DataColumn))
           Me.columnUseClassic.ColumnType = ColumnType.DBColumn
           Me.columnUseClassic.DBIsRequired = False

           Me.columnWebHomePagePersonalisationID = New FENSALIXDataColumn("WebHomePagePersonalisationID", GetType(System.Guid), Nothing, MappingType.Element, New Guid("fd647824-14d3-4d12-b141-f945c24b0710"))
           Me.Columns.Add(CType(Me.columnWebHomePagePersonalisationID, DataColumn))
           Me.columnWebHomePagePersonalisationID.ColumnType = ColumnType.DBColumn
           Me.columnWebHomePagePersonalisationID.DBIsRequired = True
           Me.columnWebHomePagePersonalisationID.AllowDBNull = False

           Me.columnWebLibraryAssemblyVersion = New FENSALIXDataColumn("WebLibraryAssemblyVersion", GetType(System.String), Nothing, MappingType.Element, New Guid("5292ed4b-171c-40fd-9feb-6f671d9b7664"))
           Me.Columns.Add(CType(Me.columnWebLibraryAssemblyVersion, DataColumn))
           Me.columnWebLibraryAssemblyVersion.ColumnType = ColumnType.DBColumn
           Me.columnWebLibraryAssemblyVersion.DBIsRequired = False
           Me.columnWebLibraryAssemblyVersion.MaxLength = 16

           Me.columnWebPartData = New FENSALIXDataColumn("WebPartData", GetType(System.Byte()), Nothing, MappingType.Element, New Guid("fcb563d5-652b-43b3-9670-a591dc9950e2"))
           Me.Columns.Add(CType(Me.columnWebPartData, DataColumn))
           Me.columnWebPartData.ColumnType = ColumnType.DBColumn
           Me.columnWebPartData.DBIsRequired = False

           Me.Constraints.Add(New UniqueConstraint("PK_FENSALIX_WebHomePagePersonalisation", New DataColumn() {Me.columnWebHomePagePersonalisationID}, True))

           Me.InitVars()
       End Sub

       Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
           Return New FENSALIX_WebHomePagePersonalisationRow(builder)
       End Function

       Public Function FindByWebHomePagePersonalisationID(WebHomePagePersonalisationID As Guid) As FENSALIX_WebHomePagePersonalisationRow
           Return CType(Me.Rows.Find(New Object() {WebHomePagePersonalisationID}), FENSALIX_WebHomePagePersonalisationRow)
       End Function

       Public Shared ReadOnly Property LinkFENSALIX_WebHomePagePersonalisationToFENSALIX_SystemUser() As Guid
           Get
               Return New Guid("429b7972-f68c-48c1-8b2b-664302397e88")
           End Get
       End Property

   End Class

   <System.Diagnostics.DebuggerStepThrough> _
   Public Class FENSALIX_WebHomePagePersonalisationRow
       Inherits FENSALIXTypedDataRowBase(Of FENSALIX_WebHomePagePersonalisationDataTable)


       Protected Friend Sub New(ByVal rb As DataRowBuilder)
           MyBase.New(rb)
       End Sub

       Public Property IsLocked() As System.Nullable(Of System.Boolean)
           Get
               Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Boolean))(Me.GetItemData(Me.Table.IsLockedColumn))
           End Get
           Set(ByVal value As System.Nullable(Of System.Boolean))
               FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IsLockedColumn, value)
           End Set
       End Property

       Public Property SystemUserID() As System.Nullable(Of System.Guid)
           Get
               Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(Me.GetItemData(Me.Table.SystemUserIDColumn))
           End Get
           Set(ByVal value As System.Nullable(Of System.Guid))
               FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.SystemUserIDColumn, value)
           End Set
       End Property

       Public Property TabCaption() As String
           Get
               Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.TabCaptionColumn))
           End Get
           Set(ByVal value As String)
               FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.TabCaptionColumn, value)
           End Set
       End Property

       Public Property TabNumber() As System.Nullable(Of System.Int32)
           Get
               Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Int32))(Me.GetItemData(Me.Table.TabNumberColumn))
           End Get
           Set(ByVal value As System.Nullable(Of System.Int32))
               FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.TabNumberColumn, value)
           End Set
       End Property

       Public Property UseClassic() As System.Nullable(Of System.Boolean)
           Get
               Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Boolean))(Me.GetItemData(Me.Table.UseClassicColumn))
           End Get
           Set(ByVal value As System.Nullable(Of System.Boolean))
               FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.UseClassicColumn, value)
           End Set
       End Property

       Public Property WebHomePagePersonalisationID() As System.Nullable(Of System.Guid)
           Get
               Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(Me.GetItemData(Me.Table.WebHomePagePersonalisationIDColumn))
           End Get
           Set(ByVal value As System.Nullable(Of System.Guid))
               FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.WebHomePagePersonalisationIDColumn, value)
           End Set
       End Property

       Public Property WebLibraryAssemblyVersion() As String
           Get
               Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.WebLibraryAssemblyVersionColumn))
           End Get
           Set(ByVal value As String)
               FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.WebLibraryAssemblyVersionColumn, value)
           End Set
       End Property

       Public Property WebPartData() As Byte()
           Get
               Return FENSALIXDataTypeConverter.Convert(Of Byte())(Me.GetItemData(Me.Table.WebPartDataColumn))
           End Get
           Set(ByVal value As Byte())
               FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.WebPartDataColumn, value)
           End Set
       End Property

   End Class
