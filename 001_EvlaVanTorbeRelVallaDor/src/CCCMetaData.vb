Imports System.Collections.Concurrent
Imports System.IO
Imports System.Reflection
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

''' <summary>
''' Loads report, data source, import, task, script and directory-sync metadata from embedded
''' resources or databases. Fixed data source definitions and DLL-embedded data sources are held
''' in shared collections, and the virtual columns and links for notes, attachments, lists and
''' audit trails are added to each definition.
''' </summary>
Public Class CCCMetaData
	Inherits CCCbaseDataLibrary(Of CCCMetaData)

	''' <summary>
	''' New Method (since EvlaVan v7.6.12) to allow setting the System Values (previously the developer had to implement the SharedReplaceable of CCCMetaData. This is a short cut).
	''' </summary>
	''' <remarks></remarks>
	Public Shared Event SetSystemValues As SetSystemValuesHandler

	Private Const cblnAllowCacheCAFDataSourcesInWeb As Boolean = False

	Public Sub New()

		' False is passed for UseAsLocalInstance, so this constructor gives the normal shared
		' instance.
		MyBase.New(False)

	End Sub

	Public Sub New(ByVal UseAsLocalInstance As Boolean)

		MyBase.New(UseAsLocalInstance)

	End Sub

	Shared Sub New()

		' A shared constructor runs once per AppDomain, so this handler is attached exactly
		' once, however many instances are created.
		AddHandler CCCDataCache.LocalCacheForDataSourceRemoved, AddressOf LocalCacheForDataSourceRemoved

	End Sub

#Region " Properties "

#Region " KeepHoldOfCCCFixedDataSources "

	Private Shared _KeepHoldOfCCCFixedDataSources As Boolean = False

	Public Shared Property KeepHoldOfCCCFixedDataSources() As Boolean
		Get
			Return _KeepHoldOfCCCFixedDataSources
		End Get
		Set(ByVal value As Boolean)
			_KeepHoldOfCCCFixedDataSources = value
		End Set
	End Property

#End Region

	Private Shared Sub LocalCacheForDataSourceRemoved(ByVal sender As Object, ByVal e As CCCLocalCacheForDataSourceRemovedEventArgs)

		Dim DataSourceName As String = e.DataSourceName
		' "*" clears all local caches. Only removal of the whole cache or of one of the four
		' core metadata tables affects the fixed data source cache held here.
		If DataSourceName = "*" OrElse DataSourceName = "_CCC_DataSource" OrElse DataSourceName = "_CCC_DataSource_Column" OrElse DataSourceName = "_CCC_DataSource_Options" OrElse DataSourceName = "_CCC_DataSource_Column_Options" Then

			Dim lst As List(Of CCCDataTable) = GetCCCCoreDataSourceTables()

			' Remove all LOCALLY cached core data sources
			For Each kvItem As KeyValuePair(Of Guid, CCCDataSourceDataSet) In m_lstFixedDataSources
				Dim DataSource As CCCDataSourceDataSet = kvItem.Value

				Dim blnRemoveIt As Boolean = True

				' With KeepHoldOfCCCFixedDataSources set, entries whose ID belongs to a core
				' CCC table are kept, and every other entry is still removed.
				If KeepHoldOfCCCFixedDataSources AndAlso lst.Where(Function(tbl As CCCDataTable) tbl.DataSourceID = kvItem.Key).FirstOrDefault() IsNot Nothing Then
					' Don't remove cache of Data Sources that have corresponding DataTable Objects cached for CCC Core Data Sources
					blnRemoveIt = False
				End If

				If blnRemoveIt Then
					' Removing entries while enumerating is allowed, because
					' ConcurrentDictionary enumerators tolerate concurrent changes.
					m_lstFixedDataSources.TryRemove(kvItem.Key, Nothing)
				End If

			Next

		End If

	End Sub

	Protected Shared m_DBInfo As CCCDatabaseConnectInfo

	''' <summary>
	''' By calling this Initialise method on a class (that must be inherited from this class) with parameter pointing to a DB different from the configured Main DB,
	''' then you can set the Metadata library to look up the data from the DB specified by supplying the DBInfo parameter.
	''' </summary>
	''' <param name="DBInfo">The DBInfo that contains the MetaData access information.</param>
	''' <remarks></remarks>
	Public Shared Sub InitialiseForDatabase(ByVal DBInfo As CCCDatabaseConnectInfo)

		m_DBInfo = DBInfo

	End Sub

	Protected Function GetDBInfoForMetaData() As CCCDatabaseConnectInfo

		' A database set through InitialiseForDatabase applies to every instance, and a
		' Nothing value falls back to the default database.
		Return If(m_DBInfo Is Nothing, CCCDatabaseConnectInfo.DefaultDatabaseDBInfo, m_DBInfo)

	End Function

#Region " BasicMetaDataOnly "

	Private Shared _BasicMetaDataOnly As Boolean = False

	''' <summary>
	''' Used specialist circumstances to overcome table index error when loading some data sources (i.e. really messed up databases).
	''' Note. When in this mode the framework won't load any columns beyond a Primary keys, DataSourceDefinition object and some caching won't occur.
	''' </summary>
	''' <value></value>
	''' <remarks></remarks>
	Public Shared Property BasicMetaDataOnly() As Boolean
		Get
			Return _BasicMetaDataOnly
		End Get
		Set(ByVal value As Boolean)
			_BasicMetaDataOnly = value
		End Set
	End Property

#End Region

	Public Shared ReadOnly Property SnapshotIDVirtualDataSourceColumnName() As String
		Get
			Return "_SnapshotID"
		End Get
	End Property

	Public Shared ReadOnly Property SnapshotIDVirtualReportColumnName() As String
		Get
			Return "Snapshot ID"
		End Get
	End Property

#End Region

#Region " GetReport "

	Public Shared Function GetReport(ReportID As Guid) As CCCReportDataSet

		Dim Report As CCCReportDataSet = FindReport(ReportID)

		' Final Non CCC Developer attempt to find the Report in the main application database.

		If Report Is Nothing Then
			Report = FindReport(ReportID, CCCDatabaseConnectInfo.DefaultDatabaseDBInfo)
		End If

		If Report Is Nothing Then

			Throw New CCCBusinessException("Unable to get Report definition for ReportID '" & ReportID.ToString() & "'")

		End If

		Return Report

	End Function

#End Region

#Region " FindReport "

	Public Shared Function GetReport(ReportName As String) As CCCReportDataSet

		Dim Report As CCCReportDataSet = FindReport(ReportName)

		If Report Is Nothing Then

			Throw New CCCBusinessException("Unable to get Report definition for ReportName '" & ReportName & "'")

		End If

		Return Report

	End Function

	''' <summary>
	''' Loads the report data set into memory and returns it.
	''' </summary>
	''' <param name="ReportID">ReportID to load.</param>
	''' <returns>CCCReportDataSet</returns>
	''' <remarks></remarks>
	Public Shared Function FindReport(ReportID As Guid) As CCCReportDataSet
		Return FindReport(ReportID, Nothing)
	End Function

	''' <summary>
	''' Loads the report data set into memory and returns it.
	''' </summary>
	''' <param name="ReportID">ReportID to load.</param>
	''' <param name="UserProps">The user properties to use for any database search.</param>
	''' <param name="DBInfoToUse">(Optional) The Database to load the report from. In the not set then the main application database is used.</param>
	''' <returns>CCCReportDataSet</returns>
	''' <remarks></remarks>
	Public Shared Function FindReport(ReportID As Guid, DBInfoToUse As CCCDatabaseConnectInfo, Optional UserProps As CCCUserProps = Nothing) As CCCReportDataSet

		Return GetInstance().LoadReportCore(ReportID, DBInfoToUse, UserProps)

	End Function

	Public Shared Function FindReportOrReplacement(ReportID As Guid, DBInfoToUse As CCCDatabaseConnectInfo, Optional UserProps As CCCUserProps = Nothing) As CCCReportDataSet

		Dim Report As CCCReportDataSet = GetInstance().LoadReportCore(ReportID, DBInfoToUse, UserProps)

		If Report IsNot Nothing Then
			If Report.ReportRow.IsFixed Then
				' Only fixed reports are checked for a replacement, and at most one
				' replacement step is taken. If the replacement ID cannot be loaded, Nothing
				' is returned instead of the original.
				Dim ReportIDToReplaceWith As Guid? = FindReplacementReportID(Report.ReportRow.ReportID.GetValueOrDefault(), UserProps)
				If ReportIDToReplaceWith.HasValue Then

					Report = FindReport(ReportIDToReplaceWith.Value, DBInfoToUse, UserProps)

				End If
			End If
		End If

		Return Report

	End Function

	Public Shared Function FindReportOrReplacement(ReportID As Guid) As CCCReportDataSet
		Return FindReportOrReplacement(ReportID, Nothing, Nothing)
	End Function

	Public Shared Function FindReport(ReportName As String, Optional UserProps As CCCUserProps = Nothing) As CCCReportDataSet

		With GetInstance()

			' Names resolve to IDs without report permissions, and the report is then loaded
			' with no explicit database.
			Dim ReportID As Guid? = .FindReportIDCore(ReportName, UserProps)
			If ReportID.HasValue Then
				Return .LoadReportCore(ReportID.Value, Nothing, UserProps)
			Else
				Return Nothing
			End If

		End With

	End Function

	Public Shared Function FindReplacementReportID(OriginalReportID As Guid, Optional UserProps As CCCUserProps = Nothing) As Guid?

		Dim tblReport As CCC_ReportDataTable = CCCObjectFactory.CreateObject(Of CCC_ReportDataTable)()
		tblReport.UserProps = UserProps

		' Permissions are ignored so a replacement is found even when the current user could
		' not open it.
		tblReport.IgnoreReportPermissionsWhenLoading = True

		Dim dsView As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(tblReport)
		dsView.Columns.RemoveRow(tblReport.CategoriesColumn)
		dsView.Columns.EnsureColumnsAreSelected(False, False, tblReport.ReportIDColumn)
		dsView.Filters.SetColumnFilter(tblReport.ReportIDToReplaceColumn, OriginalReportID)

		tblReport.TableAdapter.Load(tblReport, dsView)
		' When several reports name the same original, the first row loaded wins.
		If tblReport.Count > 0 Then
			Return tblReport(0).ReportID
		Else
			Return Nothing
		End If


	End Function

#End Region

	''' <summary>
	''' GetDataSource passes ThrowExceptionIfNotFound = True, so load errors throw. A data
	''' source that is simply not found still comes back as Nothing.
	''' </summary>
	Public Shared Function GetDataSource(DataSourceID As Guid, Optional UserProps As CCCUserProps = Nothing, Optional IncludeDataSourceOptions As Boolean? = Nothing) As CCCDataSourceDataSet
		Return GetDataSource(DataSourceID, Nothing, UserProps, IncludeDataSourceOptions)
	End Function

	Public Shared Function GetDataSource(DataSourceID As Guid, LookupDatabaseLogicalName As String, Optional UserProps As CCCUserProps = Nothing, Optional IncludeDataSourceOptions As Boolean? = Nothing) As CCCDataSourceDataSet

		Dim ds As CCCDataSourceDataSet = GetInstance().FindDataSourceCore(DataSourceID, True, LookupDatabaseLogicalName, UserProps, IncludeDataSourceOptions)

		Return ds

	End Function

	''' <summary>
	''' NOTE: This method always checks for Data Sources in the MAIN DATABASE and not ANY OTHER DATABASE.
	''' </summary>
	''' <param name="Lookup"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function FindLookupDataSource(Lookup As CCCLookup) As CCCDataSourceDataSet

		If Lookup Is Nothing Then
			Return Nothing
		End If

		Dim DataSourceName As String = Lookup.DataTable.DataSourceName
		' The database comes from the lookup table's own data source row, and a blank name
		' means the main database.
		Dim LookupDatabaseLogicalName As String = Lookup.DataTable.DataSourceDefinition.DataSourceRow.DatabaseName

		Return FindDataSource(DataSourceName, LookupDatabaseLogicalName, Lookup.DataTable.UserProps)

	End Function

	''' <summary>
	''' NOTE: This method checks for Data Sources in the database specified via the column metadata via the LookupDatabaseLogicalName.
	''' </summary>
	''' <param name="Column"></param>
	''' <returns></returns>
	Public Shared Function FindLookupDataSource(Column As ICCCAvailableColumn) As CCCDataSourceDataSet

		If Column Is Nothing Then
			Return Nothing
		End If

		Dim DataSourceName As String = Column.LookupDataSourceName

		Dim LookupDatabaseLogicalName As String = Column.LookupDatabaseLogicalName

		Dim UserProps As CCCUserProps = Nothing
		' UserProps are carried over only when the column is a data source column row.
		Dim ColumnRow As CCC_DataSource_ColumnRow = TryCast(Column, CCC_DataSource_ColumnRow)
		If ColumnRow IsNot Nothing Then
			UserProps = ColumnRow.Table.UserProps
		End If

		Return FindDataSource(DataSourceName, LookupDatabaseLogicalName, UserProps)

	End Function


	''' <summary>
	''' NOTE: This method always checks for Data Sources in the MAIN DATABASE and not ANY OTHER DATABASE.
	''' </summary>
	''' <param name="DataSourceName"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function FindDataSource(DataSourceName As String) As CCCDataSourceDataSet
		Return FindDataSource(DataSourceName, Nothing)
	End Function

	''' <summary>
	''' This can be called with a DataSourceID value (cast as a String) or a DataSourceName.
	''' </summary>
	''' <param name="DataSourceName"></param>
	''' <param name="LookupDatabaseLogicalName">The name of the database that is being looked up.</param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function FindDataSource(DataSourceName As String, LookupDatabaseLogicalName As String, Optional UserProps As CCCUserProps = Nothing, Optional IncludeDataSourceOptions As Boolean? = Nothing) As CCCDataSourceDataSet

		' A name that parses as a Guid is looked up by ID, and the lookup database and
		' IncludeDataSourceOptions are not passed on for it.
		Dim DataSourceID As Guid? = CCCDataTypeConverter.TryConvert(Of Guid?)(DataSourceName)

		If DataSourceID.HasValue Then

			Return FindDataSource(DataSourceID.Value, UserProps)

		End If

		' If not checking for a DataSourceID then this code attempts to load the DataSource data from the default database.

		EnsureCCCDataSourcesLoaded()	' We don't worry about Data Sources in other than the main database.

		Dim DataSourceLoader As FENSALIXMetaDataLoader(Of CCCDataSourceDataSet) = Nothing

		' We also make sure that any data source requested is the Main Database data source before searching for any special CAF or CCC Data Source.
		Dim strMainSystemDatabase As String = CCCDatabaseConnectInfo.MainSystemDatabaseDBInfo.LogicalDatabaseName
		' The "_ccc_" prefix test uses a case-sensitive StartsWith, so only names spelled with
		' that lower-case prefix skip the database comparison.
		If Len(LookupDatabaseLogicalName) = 0 OrElse String.Equals(strMainSystemDatabase, LookupDatabaseLogicalName, StringComparison.OrdinalIgnoreCase) OrElse DataSourceName.StartsWith("_ccc_") OrElse (CCCDatabaseConnectInfoList.FindMessageStoreDatabaseConnectInfo() IsNot Nothing AndAlso String.Equals(CCCDatabaseConnectInfoList.FindMessageStoreDatabaseConnectInfo().LogicalDatabaseName, LookupDatabaseLogicalName, StringComparison.OrdinalIgnoreCase)) Then
			DataSourceLoader = m_lstDataSourcesFromDLLs.FindByName(DataSourceName)
		End If

		If DataSourceLoader IsNot Nothing Then
			Return DataSourceLoader.Load()
		Else
			' Anything not embedded in a DLL is resolved to an ID first and then loaded by ID.
			' An unknown name returns Nothing instead of throwing.
			DataSourceID = FindDataSourceID(DataSourceName, LookupDatabaseLogicalName, UserProps)
			If DataSourceID Is Nothing Then
				Return Nothing
			Else
				Return FindDataSource(DataSourceID.Value, LookupDatabaseLogicalName, UserProps, IncludeDataSourceOptions)
			End If
		End If

	End Function

	''' <summary>
	''' NOTE: This method always checks for Data Sources in the MAIN DATABASE and not ANY OTHER DATABASE.
	''' </summary>
	''' <param name="DataSourceID"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function FindDataSource(DataSourceID As Guid, Optional UserProps As CCCUserProps = Nothing, Optional IncludeDataSourceOptions As Boolean? = Nothing) As CCCDataSourceDataSet

		Return FindDataSource(DataSourceID, Nothing, UserProps, IncludeDataSourceOptions)

	End Function

	Public Shared Function FindDataSource(DataSourceID As Guid, LookupDatabaseLogicalName As String, Optional UserProps As CCCUserProps = Nothing, Optional IncludeDataSourceOptions As Boolean? = Nothing) As CCCDataSourceDataSet

		With GetInstance()

			Return .FindDataSourceCore(DataSourceID, False, LookupDatabaseLogicalName, UserProps, IncludeDataSourceOptions)

		End With

	End Function

	Public Shared Function FindDataSourceID(DataSourceName As String) As Guid?
		Return FindDataSourceID(DataSourceName, Nothing)
	End Function

	Public Shared Function FindDataSourceID(DataSourceName As String, LookupDatabaseLogicalName As String, Optional UserProps As CCCUserProps = Nothing) As Guid?

		Return GetInstance().FindDataSourceIDCore(DataSourceName, LookupDatabaseLogicalName, UserProps)

	End Function

	Public Shared Function GetDataSourceList() As CCC_DataSourceDataTable

		Return GetDataSourceList(False)

	End Function

	''' <summary>
	''' This method gets the List of Data Sources that are available from the main CCC database (_CCC_DataSource).
	''' </summary>
	''' <param name="ForceUseBasicMetaDataOnly"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function GetDataSourceList(ByVal ForceUseBasicMetaDataOnly As Boolean, Optional UserProps As CCCUserProps = Nothing) As CCC_DataSourceDataTable

		' NOTE: Calls into to database require some DataSources to be loaded.
		' This could fail if you have a standalone application such as Application Lockdown as there is no database access.
		' Old MSAccess datasources cannot be cached to a file but if you know a datasource is a MSAccess datasource and you have the XML Information then you must Deserialize the data from a file.
		Return GetInstance().GetDataSourceListCore(ForceUseBasicMetaDataOnly, UserProps)

	End Function

	Public Shared Function GetDataSourceLinks(DataSourceID As Guid, IncludeParentDataSources As Boolean, IncludeChildDataSources As Boolean, DBInfo As CCCDatabaseConnectInfo) As CCC_DataSource_LinkDataTable

		' Get the Link info from the database for columns of BOTH PARENT and CHILD data sources (the LookupDataSourceID column is populated at run-time if this is a foreign key - note this is not stored in the metadata database).

		Dim strLookupDatabaseLogicalName As String = Nothing
		' A Nothing DBInfo leaves the lookup database blank, so the self-link row is resolved
		' against the main database.
		If DBInfo IsNot Nothing Then
			strLookupDatabaseLogicalName = DBInfo.LogicalDatabaseName
		End If

		Dim tblDataSourceLink As CCC_DataSource_LinkDataTable = CCCObjectFactory.CreateObject(Of CCC_DataSource_LinkDataTable)()
		Dim tblDataSourceLinkView As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataViewDefault(tblDataSourceLink)
		tblDataSourceLinkView.Columns.AddAllColumns(False, False)
		'== the code below is used to only get the link parents or child or only links are available
		If IncludeParentDataSources AndAlso Not IncludeChildDataSources = False Then
			'== this will bring both parents and child links since it does not matter which one is which
			tblDataSourceLinkView.Filters.AddRow(LogicAndOr.And, tblDataSourceLink.ParentDataSourceIDColumn, FilterOperator.OperatorEquals, DataSourceID, False)
			tblDataSourceLinkView.Filters.AddRow(LogicAndOr.Or, tblDataSourceLink.ChildDataSourceIDColumn, FilterOperator.OperatorEquals, DataSourceID, False)
		ElseIf IncludeParentDataSources Then
			'== this will bring only links for parents
			tblDataSourceLinkView.Filters.AddRow(LogicAndOr.And, tblDataSourceLink.ChildDataSourceIDColumn, FilterOperator.OperatorEquals, DataSourceID, False)
		ElseIf IncludeChildDataSources Then
			'== this will bring only links for children
			tblDataSourceLinkView.Filters.AddRow(LogicAndOr.And, tblDataSourceLink.ParentDataSourceIDColumn, FilterOperator.OperatorEquals, DataSourceID, False)
		Else
			'== IF NEITHER CHILD NOR PARENT LINKS WERE TRUE, THEN PRODUCE NO DATA BECAUSE YOU ARE INVOKING THIS METHOD IN ERROR STATE
			tblDataSourceLinkView.Filters.AddRow(LogicAndOr.And, tblDataSourceLink.ParentDataSourceIDColumn, FilterOperator.OperatorIsBlank, Nothing, False)
		End If


		' The main database is recognised by object identity, so a separate DBInfo object
		' pointing at the same database still takes the other-database path.
		If DBInfo Is Nothing OrElse DBInfo Is CCCDatabaseConnectInfo.MainSystemDatabaseDBInfo Then
			tblDataSourceLink.TableAdapter.Load(tblDataSourceLink, tblDataSourceLinkView)
		Else
			Using tx As CCCTransactionScope = New CCCTransactionScope(DBInfo, TransactionScopeOption.Suppress, DataAccess.IsolationLevel.ReadUncommitted)

				tblDataSourceLink.TableAdapter.LoadFromOtherDatabase(tblDataSourceLink, tblDataSourceLinkView, DBInfo)

				tx.Complete()

			End Using
		End If

		Dim ds As CCCDataSourceDataSet = Nothing
		' The self-link row with an empty DataSourceLinkID is added only for a real ID that
		' resolves to a data source. The overload that filters by key column always keeps this
		' row.
		If DataSourceID <> Guid.Empty Then
			ds = GetDataSource(DataSourceID, strLookupDatabaseLogicalName, Nothing, Nothing)
			If ds IsNot Nothing Then

				' In EvlaVan v10.6.0, we handle big "AND" style linking via the Parent / Child Keys fields (these support multiple values comma separated).
				' This legacy handling of this type of link is therefore no longer required.

				Dim row As CCC_DataSource_LinkRow = tblDataSourceLink.NewRow()
				'----------------------------------------------------------------------------------------------------------------
				'== these statements are only here to start off the report with no link to start with also folders like offline data create a link to itself
				row.DataSourceLinkID = Guid.Empty
				row.Description = ds.DataSourceRow.Caption
				row.ChildDataSourceID = DataSourceID
				row.ParentDataSourceID = DataSourceID
				row.ChildDataSourceLinkName = ds.DataSourceRow.DataSourceName
				row.ChildDataSourceLinkCaption = ds.DataSourceRow.Caption
				row.ParentDataSourceLinkName = ds.DataSourceRow.DataSourceName
				row.ParentDataSourceLinkCaption = ds.DataSourceRow.Caption
				row.ParentKeyFields = Nothing
				tblDataSourceLink.AddRow(row)

			End If
		End If
		'----------------------------------------------------------------------------------------------------------------

		GetDataSourceList()

		Dim linkrows As CCC_DataSource_LinkRow() = tblDataSourceLink.Select
		For Each linkrow As CCC_DataSource_LinkRow In linkrows
			If linkrow.ParentDataSourceID = DataSourceID OrElse linkrow.ChildDataSourceID = DataSourceID Then
				' A blank description is filled with the caption from the other end of the
				' link. A link from the data source to itself gets the child caption.
				If Len(linkrow.Description) = 0 Then
					Try
						If linkrow.ParentDataSourceID = DataSourceID Then
							linkrow.Description = linkrow.ChildDataSourceLinkCaption
						Else
							linkrow.Description = linkrow.ParentDataSourceLinkCaption
						End If
					Catch ex As Exception
						linkrow.Description = "[Unable to determine link description]"
					End Try
				End If
			End If
		Next

		Return tblDataSourceLink

	End Function

	Public Shared Function GetDataSourceLinks(DataSourceID As Guid, KeyColumnName As String) As CCC_DataSource_LinkDataTable

		Dim tblDataSourceLink As CCC_DataSource_LinkDataTable = GetDataSourceLinks(DataSourceID, True, True, Nothing)

		For Each linkrow As CCC_DataSource_LinkRow In tblDataSourceLink.Select

			' A row is kept when it is the empty-ID self-link, when its child side matches
			' both this data source and the key column, or when its parent side does.
			Dim IsOtherChildLink As Boolean? = linkrow.DataSourceLinkID <> Guid.Empty AndAlso Not (String.Equals(linkrow.ChildKeyFields, KeyColumnName, StringComparison.OrdinalIgnoreCase) AndAlso linkrow.ChildDataSourceID = DataSourceID)

			If IsOtherChildLink AndAlso Not (String.Equals(linkrow.ParentKeyFields, KeyColumnName, StringComparison.OrdinalIgnoreCase) AndAlso linkrow.ParentDataSourceID = DataSourceID) Then

				tblDataSourceLink.RemoveRow(linkrow)

			End If
		Next

		Return tblDataSourceLink

	End Function

	''' <summary>
	''' This method caches DataSource and Data In Memory when invoked and should NOT BE CALLED FROM A WEB APPLICAITON.
	''' </summary>
	''' <param name="DataSourceID"></param>
	''' <param name="DataSourceLinkID"></param>
	''' <param name="ParentDataSourceLinkCaption"></param>
	''' <param name="ChildDataSourceLinkCaption"></param>
	''' <param name="ParentDataSourceID"></param>
	''' <param name="ParentKeyFields"></param>
	''' <param name="ChildDataSourceID"></param>
	''' <param name="ChildKeyFields"></param>
	''' <param name="UserFriendlyDescription"></param>
	''' <param name="DataSourceList"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function GetLinkDescription(ByVal DataSourceID As Guid?, ByVal DataSourceLinkID As Guid?, ByVal ParentDataSourceLinkCaption As String,
		ByVal ChildDataSourceLinkCaption As String, ByVal ParentDataSourceID As Guid?, ByVal ChildDataSourceID As Guid?, ByVal ParentKeyFields As String,
		ByVal ChildKeyFields As String, ByVal UserFriendlyDescription As Boolean, ByVal DataSourceList As CCC_DataSourceDataTable, IsMessage As Boolean) As String

		Dim strResult As String
		Dim Result As String = ""

		Try

			' A missing or empty link ID means the report uses its own data source only, so
			' the description is built from the data source against itself. DataSourceID must
			' have a value, otherwise the catch below returns the error text.
			If DataSourceLinkID.GetValueOrDefault() = Guid.Empty Then
				Result = GetLinkDescription(DataSourceID.Value, DataSourceID.Value, "", "", False, UserFriendlyDescription, DataSourceList)
			Else

				Dim MainDataSourceIsParent As Boolean = False
				' When the report's data source is the link's parent, the flag is False, so
				' GetLinkCaption returns the parent caption. When it is the child, the flag is
				' True and the child caption is used.
				If DataSourceID.Value = ParentDataSourceID.Value Then
					MainDataSourceIsParent = False
				ElseIf DataSourceID.Value = ChildDataSourceID.Value Then
					MainDataSourceIsParent = True
				Else
					CCCCheck.DeveloperWarning("The DataSourceID of the report/message is neither the Parent nor the Child data source specified by the DataSourceLink. Check that the linked application screens are valid for the report/message.")
					Return "Invalid Data Source Link"
				End If

				Dim LinkCaption As String = GetLinkCaption(ParentDataSourceLinkCaption, ChildDataSourceLinkCaption, MainDataSourceIsParent)

				' A non-blank link caption replaces the generated description only when a
				' user-friendly text is requested.
				If UserFriendlyDescription AndAlso Len(LinkCaption) > 0 Then
					Result = LinkCaption
				Else
					Result = GetLinkDescription(ParentDataSourceID.GetValueOrDefault(), ChildDataSourceID.GetValueOrDefault(), ParentKeyFields, ChildKeyFields, MainDataSourceIsParent, UserFriendlyDescription, DataSourceList)
				End If

			End If

			' "<object>" in a caption is replaced with "messages" or "reports" to match the
			' caller.
			If Len(Result) > 0 Then
				If IsMessage Then
					Result = Result.Replace("<object>", "messages")
				Else
					Result = Result.Replace("<object>", "reports")
				End If
			End If

			strResult = Result

		Catch ex As Exception
			strResult = "Invalid Data Source Link:" & ex.Message
		End Try

		Return strResult

	End Function

	''' <summary>
	''' This method returns the caption text to display for the specified CCCFilterExpression.
	''' </summary>
	''' <param name="ParentLinkCaption"></param>
	''' <param name="ChildLinkCaption"></param>
	''' <param name="MainDataSourceIsParent"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Private Shared Function GetLinkCaption(ByVal ParentLinkCaption As String, ByVal ChildLinkCaption As String, ByVal MainDataSourceIsParent As Boolean) As String

		Dim LinkCaption As String = ""
		' Returns an empty string when the chosen side's caption is blank. It never falls back
		' to the other side's caption.
		If MainDataSourceIsParent AndAlso Not CCCBlankLibrary.IsBlank(ChildLinkCaption) Then
			LinkCaption = ChildLinkCaption
		ElseIf (Not MainDataSourceIsParent) AndAlso Not CCCBlankLibrary.IsBlank(ParentLinkCaption) Then
			LinkCaption = ParentLinkCaption
		End If

		Return LinkCaption

	End Function

	''' <summary>
	''' This method caches DataSource and Data In Memory when invoked and should NOT BE CALLED FROM A WEB APPLICAITON.
	''' </summary>
	''' <param name="ParentDataSourceID"></param>
	''' <param name="ChildDataSourceID"></param>
	''' <param name="ParentKeyFields"></param>
	''' <param name="ChildKeyFields"></param>
	''' <param name="MainDataSourceIsParent"></param>
	''' <param name="UserFriendlyDescription"></param>
	''' <param name="DataSourceList"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function GetLinkDescription(ByVal ParentDataSourceID As Guid, ByVal ChildDataSourceID As Guid, ByVal ParentKeyFields As String,
																		ByVal ChildKeyFields As String, ByVal MainDataSourceIsParent As Boolean, ByVal UserFriendlyDescription As Boolean, ByVal DataSourceList As CCC_DataSourceDataTable) As String

		If DataSourceList Is Nothing Then
			DataSourceList = GetDataSourceList()
		End If

		Dim result As String
		Dim ParentDataSourceRow As CCC_DataSourceRow = DataSourceList.FindByDataSourceID(ParentDataSourceID)
		Dim ChildDataSourceRow As CCC_DataSourceRow = DataSourceList.FindByDataSourceID(ChildDataSourceID)

		' Overcome problem where DataSourceList is not complete.
		If ParentDataSourceRow Is Nothing Then

			Dim ParentDataSource As CCCDataSourceDataSet = FindDataSource(ParentDataSourceID)
			If ParentDataSource IsNot Nothing Then
				ParentDataSourceRow = ParentDataSource.DataSourceRow
				If ParentDataSourceID = ChildDataSourceID Then
					ChildDataSourceRow = ParentDataSourceRow
				End If
			End If

		End If

		If ChildDataSourceRow Is Nothing Then
			Dim ChildDataSource As CCCDataSourceDataSet = FindDataSource(ChildDataSourceID)
			If ChildDataSource IsNot Nothing Then
				ChildDataSourceRow = ChildDataSource.DataSourceRow
			End If
		End If

		' Returns Nothing when either side cannot be resolved.
		If ParentDataSourceRow IsNot Nothing AndAlso ChildDataSourceRow IsNot Nothing Then

			result = GetLinkDescription(ParentKeyFields, ChildKeyFields, ParentDataSourceRow, ChildDataSourceRow, MainDataSourceIsParent, UserFriendlyDescription)

		Else
			result = Nothing
		End If

		Return result

	End Function

	''' <summary>
	''' This method caches DataSource and Data In Memory when invoked and should NOT BE CALLED FROM A WEB APPLICAITON.
	''' </summary>
	''' <param name="ParentKeyFields"></param>
	''' <param name="ChildKeyFields"></param>
	''' <param name="ParentDataSource"></param>
	''' <param name="ChildDataSource"></param>
	''' <param name="MainDataSourceIsParent"></param>
	''' <param name="ShouldUseFriendlyDescription"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function GetLinkDescription(ByVal ParentKeyFields As String, ByVal ChildKeyFields As String,
																			ByVal ParentDataSource As CCC_DataSourceRow, ByVal ChildDataSource As CCC_DataSourceRow,
																			ByVal MainDataSourceIsParent As Boolean, ByVal ShouldUseFriendlyDescription As Boolean) As String

		Dim ChildDescription As String = IIf(ShouldUseFriendlyDescription, ChildDataSource.Caption, ChildDataSource.DataSourceName)
		Dim ParentDescription As String = IIf(ShouldUseFriendlyDescription, ParentDataSource.Caption, ParentDataSource.DataSourceName)

		' DescriptionLeft names the data source at the far end of the link: the child when the
		' main data source is the parent, otherwise the parent.
		Dim DescriptionLeft As String = If(MainDataSourceIsParent, ChildDescription, ParentDescription)

		' Key fields are added only when the parent and child key lists differ (compared
		' case-insensitively) and the child is neither _CCC_Note nor _CCC_ListItem. A
		' non-friendly example is "StudentEvent_StudentID,PersonID".
		If String.Compare(ParentKeyFields, ChildKeyFields, StringComparison.OrdinalIgnoreCase) <> 0 AndAlso ChildDataSource.DataSourceName <> "_CCC_Note" AndAlso ChildDataSource.DataSourceName <> "_CCC_ListItem" Then
			If ShouldUseFriendlyDescription Then
				' e.g.: Student Event (linked Using Student ID, Person ID)
				Dim KeyColumnCaption As New Text.StringBuilder
				Dim KeyColumnArray() As String = ChildKeyFields.Split(","c)
				If KeyColumnArray.Length > 0 Then

					Dim ds As CCCDataSourceDataSet = FindDataSource(ChildDataSource.DataSourceID.GetValueOrDefault())

					For Each keyColumn As String In KeyColumnArray
						Dim strColumn As String = Nothing
						If ds IsNot Nothing Then
							' Each child key is shown by its column caption when the child
							' definition has that column. Otherwise the raw key name is shown.
							Dim dsc As CCC_DataSource_ColumnRow = ds.Columns.FindByDataSourceColumnName(keyColumn)
							If dsc IsNot Nothing Then
								strColumn = dsc.Caption
							Else
								strColumn = keyColumn
							End If
						Else
							strColumn = keyColumn
						End If

						If KeyColumnCaption.Length > 0 Then
							KeyColumnCaption.Append(", ")
						End If

						KeyColumnCaption.Append(strColumn)

					Next
				End If

				DescriptionLeft &= " using " & KeyColumnCaption.ToString
			Else
				DescriptionLeft &= "_" & ChildKeyFields
			End If
		End If

		Return DescriptionLeft

	End Function

	Private Shared m_blnHaveCCDataSourcesLoaded As Boolean = False

	Public Shared Sub EnsureCCCDataSourcesLoaded(Optional DataSourceID As Guid? = Nothing)

		' First of all, are there any databases set up in the config file?
		If CCCDatabaseConnectInfoList.Count = 0 Then
			Exit Sub
		End If

		' For Data Sources embedded in a DLL try to load that data source first as this is to overcome caching issues whereby
		' The DataSource gets loaded with LookupDataSourceInfo before the Data Source is Loaded from its DLL which can cause issues.
		If EnsureDataSourcesLoadedFromDLLs(DataSourceID) = False Then

			If Not m_blnHaveCCDataSourcesLoaded Then

				GetInstance().LoadCCCCoreDataSources()

				' The flag is set only after a successful load. If LoadCCCCoreDataSources
				' throws, the next call tries again.
				m_blnHaveCCDataSourcesLoaded = True

			End If

		End If

	End Sub

	Public Shared Function GetListOfFields(DataSourceDefinition As CCCDataSourceDataSet, blnIgnoreHiddenFields As Boolean, blnIncludeDataTag As Boolean) As String()

		Return GetInstance().GetListOfFieldsCore(DataSourceDefinition, blnIgnoreHiddenFields, blnIncludeDataTag)

	End Function

	Public Shared Sub EnsureDataSourceOptionsAreCreated(ByVal DataSourceID As Guid, Optional UserProps As CCCUserProps = Nothing)

		' MultiTenant
		Dim TenantID As Integer?
		If UserProps IsNot Nothing Then
			TenantID = UserProps.TenantID
		End If

		Dim DBInfo As CCCDatabaseConnectInfo = CCCDatabaseConnectInfo.DefaultDatabaseDBInfo
		If DBInfo IsNot Nothing Then
			Using tx As CCCTransactionScope = New CCCTransactionScope(DBInfo, TransactionScopeOption.Suppress)

				Dim params As CCCDataCommandParameters = New CCCDataCommandParameters("_CCC_DataSourceOptionsCreate", CommandType.StoredProcedure, "_CCC_DataSource_Options", UserProps)
				params.UserProps = UserProps

				' The stored procedure runs in a suppressed scope, so it commits independently
				' of any caller's transaction. Nothing happens when no default database is
				' configured.
				params.AddParameter("@DataSourceID ", DataSourceID)

				GetInstance().DataCommandLibrary.CommandExecute(params)

				tx.Complete()

			End Using
		End If

	End Sub

	Public Shared Function GetSyncMetaDataExecuteScript() As String
		' The execute script uses "server.database" without brackets. The view script below
		' encloses the server name in brackets.
		Return GetSyncMetaDataExecuteScript(CCCDatabaseConnectInfoList.OriginalServerName & "." & CCCDatabaseConnectInfoList.OriginalMainDBName)
	End Function

	Public Shared Function GetSyncMetaDataExecuteScript(DBServerName As String) As String

		Return My.Resources.SyncMetaDataExecute.Replace(
			"<SERVER>", DBServerName
			)

	End Function

#Region " GetSyncMetaDataViewScript "

	Public Shared Function GetSyncMetaDataViewScript() As String
		Return GetSyncMetaDataViewScript(CCCStringLibrary.EnsureStringIsEnclosed(CCCDatabaseConnectInfoList.OriginalServerName, "[", "]") & "." & CCCDatabaseConnectInfoList.OriginalMainDBName)
	End Function

	Public Shared Function GetSyncMetaDataViewScript(DBServerName As String) As String

		Return My.Resources.SyncMetaDataView.Replace(
							 "<SERVER>", DBServerName
							 )

	End Function

#End Region

#Region " GetEnsureUserNameExistsExecuteScript "

	Public Shared Function GetEnsureUserNameExistsExecuteScript(UserName As String) As String

		' Every "<username>" tag in the script is replaced with UserName exactly as given.
		Return My.Resources.EnsureUserNameExists.Replace(
			"<username>", UserName
		)

	End Function

#End Region

#Region " GetDataValidationRules "

	Public Shared Function GetDataValidationRules(ByVal DataSourceID As Guid, Optional UserProps As CCCUserProps = Nothing) As CCCDataValidationRuleDataSet

		Return GetInstance().LoadValidationRulesCore(DataSourceID, UserProps)

	End Function

#End Region

#Region " GetImport "

	Public Shared Function GetImport(ImportID As Guid, Optional UserProps As CCCUserProps = Nothing) As CCCFileImportDefinitionDataSet

		Dim Definition As CCCFileImportDefinitionDataSet = GetInstance().LoadImportCore(ImportID, UserProps)
		If Definition Is Nothing Then
			Throw New CCCBusinessException("Unable to get Import for ImportID '" & ImportID.ToString() & "'")
		End If

		Return Definition

	End Function

#End Region

#Region " GetImportList "

	Public Shared Function GetImportList() As CCC_FileImportDefinitionDataTable

		Return GetInstance().GetImportListCore()

	End Function

#End Region

#Region " GetImportBehaviours "

	Public Shared Function GetImportBehaviours() As CCC_Reference_ImportBehaviourDataTable

		Dim tblBehaviour As CCC_Reference_ImportBehaviourDataTable = CCCObjectFactory.CreateObject(Of CCC_Reference_ImportBehaviourDataTable)()

		Dim sr As StringReader = New StringReader(My.Resources.ImportBehaviour)
		tblBehaviour.ReadXml(sr)

		Return tblBehaviour

	End Function

#End Region

#Region " GetFilterOperators "

	Public Shared Function GetFilterOperators(Optional ByVal IncludeAdvanced As Boolean = True) As CCC_Reference_FilterOperatorDataTable

		Dim tblFilterOperator As CCC_Reference_FilterOperatorDataTable = CCCObjectFactory.CreateObject(Of CCC_Reference_FilterOperatorDataTable)()

		Dim ms As New MemoryStream(My.Resources.FilterOperator)
		tblFilterOperator.ReadXml(ms)

		' When advanced operators are not requested, custom SQL is removed as well.
		If IncludeAdvanced = False Then

			' Remove all Advanced Operators

			tblFilterOperator.RemoveNonAdvancedOperators()

			tblFilterOperator.RemoveCustomSQL()

		End If

		Return tblFilterOperator

	End Function

#End Region

#Region " GetColumnFormats "

	Public Shared Function GetColumnFormats() As CCC_Reference_ColumnFormatDataTable
		Dim tblColumnFormat As CCC_Reference_ColumnFormatDataTable = CCCObjectFactory.CreateObject(Of CCC_Reference_ColumnFormatDataTable)()

		Dim ms As New MemoryStream(My.Resources.ColumnFormats)
		tblColumnFormat.ReadXml(ms)

		Return tblColumnFormat

	End Function

#End Region

#Region " CountOfAttachmentsAvailableForEachDataRow "

	Public Shared Property CountOfAttachmentsAvailableForEachDataRow() As Boolean = True

#End Region

#Region " GetSystemValues "

	Public Shared Function GetSystemValues(Optional UserProps As CCCUserProps = Nothing) As CCC_Reference_SystemValueDataTable

		Dim SystemValues As CCC_Reference_SystemValueDataTable = CCCObjectFactory.CreateObject(Of CCC_Reference_SystemValueDataTable)()
		SystemValues.UserProps = UserProps

		' Reloading is switched on while loading. GetSystemValuesLookup switches it off again
		' once the table is filled.
		SystemValues.AllowReloadData = True

		' Load ALL of the SystemValues
		LoadSystemValues(SystemValues)

		' Load ALL of the SystemValues that are related to DataSources.
		UpdateSystemValues(SystemValues)

		Return SystemValues

	End Function

	Public Shared Function GetSystemValuesLookup(Optional UserProps As CCCUserProps = Nothing) As CCCLookup

		Dim tblSystemValue As CCC_Reference_SystemValueDataTable = GetSystemValues(UserProps)
		tblSystemValue.AllowReloadData = False

		Dim dvSystemValue As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(tblSystemValue)
		dvSystemValue.Columns.EnsureColumnsAreSelected(True, False, tblSystemValue.SystemValueTagColumn)
		' The name column is shown with an indicator icon and a width of 30 next to the tag
		' column, and the tag is the lookup key.
		Dim dvCol As CCC_DataView_ColumnRow = dvSystemValue.Columns.EnsureColumnIsSelected(True, False, tblSystemValue.SystemValueNameColumn)
		dvCol.UseIndicatorIcon = True
		dvCol.ColumnWidth = 30

		Return New CCCLookup(tblSystemValue, dvSystemValue, tblSystemValue.SystemValueTagColumn)

	End Function

	Private Shared Sub LoadSystemValues(SystemValues As CCC_Reference_SystemValueDataTable)

		Dim dv As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(SystemValues)
		dv.Columns.AddAllColumns()
		SystemValues.TableAdapter.Load(SystemValues, dv)

	End Sub

#End Region

	Private Shared Sub UpdateSystemValues(SystemValues As CCC_Reference_SystemValueDataTable)

		' Built-in values are computed first, so SetSystemValues handlers see them and can
		' override them.
		GetInstance().UpdateSystemValuesCore(SystemValues)

		' We need a Transaction to handle the getting of current user information from a potentially different DB.
		Dim Args As TorbeRelValuesEventArgs = New TorbeRelValuesEventArgs(SystemValues)
		' The handlers run inside a suppressed scope on the main system database, so any user
		' lookups they make do not join a caller's transaction.
		Using tx As CCCTransactionScope = New CCCTransactionScope(CCCDatabaseConnectInfo.MainSystemDatabaseDBInfo, TransactionScopeOption.Suppress)

			RaiseEvent SetSystemValues(Args)

			tx.Complete()

		End Using

	End Sub

#Region " Report Methods "

	Protected Overridable Function FindReportIDCore(ReportName As String, Optional UserProps As CCCUserProps = Nothing) As Guid?

		' NOTE: It is important to ignore the Report Permissions here because we may need the
		' Report ID for a report that the current user would not normally have access to.
		Dim Report As CCC_ReportRow = CCC_ReportDataTable.FindReport(ReportName, UserProps)
		If Report IsNot Nothing Then
			Return Report.ReportID
		Else
			Return Nothing
		End If

	End Function

	Protected Overridable Function LoadReportCore(ReportID As Guid, DBInfoToUse As CCCDatabaseConnectInfo, Optional UserProps As CCCUserProps = Nothing) As CCCReportDataSet

		Dim Report As CCCReportDataSet = CCCObjectFactory.CreateObject(Of CCCReportDataSet)()
		Report.UserProps = UserProps

		Dim DBInfo As CCCDatabaseConnectInfo = DBInfoToUse

		Dim sw As Stopwatch = Stopwatch.StartNew()

		' Try to find the File for this Report from a JSON file
		If CCCFeatures.CanEmbedFixedReportsInJSON Then

			If CCCEnvironmentLibrary.IsDevelopmentEnvironment() Then

				' Support Report JSON Files within the DEVELOPMENT CCC Project (Note - Doesn't exist in the Framework Project).

				Dim ReportFileName As String = Directory.GetFiles(CCCFeatures.GetEmbeddedReportFolder(), "*" & ReportID.ToString & "*.cccrpt.json", SearchOption.AllDirectories).FirstOrDefault()

				If Len(ReportFileName) > 0 Then

					Dim reportFile As CCCReportDataSet = CCCReportDataSet.GetReportFromJSONFile(ReportFileName)
					' File names are matched by substring, so the loaded ReportID is compared
					' again before the file is accepted.
					If reportFile IsNot Nothing AndAlso reportFile.ReportRow IsNot Nothing AndAlso reportFile.ReportRow.ReportID = ReportID Then
						CCCTrace.TraceMessage("Loaded Report Metadata from .cccrpt.json file for ReportID " & ReportID.ToString(), sw)
						Return reportFile
					End If

				End If

			Else

				' Support Report JSON Files within your Assembly
				Dim reportDataSet As CCCReportDataSet = LoadReportFromDLL(ReportID)
				If reportDataSet IsNot Nothing AndAlso reportDataSet.ReportRow IsNot Nothing AndAlso reportDataSet.ReportRow.ReportID = ReportID Then
					CCCTrace.TraceMessage("Loaded Report Metadata from embedded JSON file for ReportID " & ReportID.ToString(), sw)
					Return reportDataSet
				End If

			End If

		End If

		If CCCFeatures.CanEmbedReportsInXML Then

			' Support Report XML Files within your Assembly

			Dim Assembly As Assembly = CCCAssemblyLibrary.MainApplicationAssembly
			' The ReportID must occur after position 0 of the resource name, and the name must
			' end in ".cccrpt.xml". The ID is checked again after reading because a substring
			' match alone is not proof of the right report.
			Dim strReportResourceName As String = Assembly.GetManifestResourceNames.Where(Function(r As String) r.EndsWith(".cccrpt.xml") AndAlso r.IndexOf(ReportID.ToString) > 0).FirstOrDefault()
			If strReportResourceName IsNot Nothing Then

				Using strm As Stream = Assembly.GetManifestResourceStream(strReportResourceName)

				' Compatibility fields are added before ReadXml so older XML fits the current
				' schema. The definition is then fixed up with no database, because none is
				' involved for an embedded file.
				Report.AddFieldsForBackwardsCompatibility(False)
				Report.ReadXml(strm)
				End Using
				Report.FixReportDefinitionForBackwardsCompatibility(Nothing)

				' When the embedded XML holds a different ReportID, the already filled Report
				' dataset goes on to the database lookup below.
				If Report.ReportRow IsNot Nothing AndAlso Report.ReportRow.ReportID = ReportID Then

					CCCTrace.TraceMessage("Loaded Report Metadata from embedded XML file for ReportID " & ReportID.ToString(), sw)

					Return Report

				End If
			End If
		End If

		' Look in the Database for this Report

		If DBInfo Is Nothing Then
			' With no database given, the database is chosen from the report table's data
			' source definition, because no report row has been read yet.
			DBInfo = CCCDatabaseConnectInfoList.FindDatabaseConnectInfo(Report.Report.DataSourceDefinition, True)
		End If

#Region " Get Report Definition from Database "

		Using tx As CCCTransactionScope = New CCCTransactionScope(DBInfo, TransactionScopeOption.Suppress, DataAccess.IsolationLevel.ReadUncommitted)
			Dim params As CCCDataCommandParameters = New CCCDataCommandParameters("_CCC_ReportDefinitionGet", CommandType.StoredProcedure, "_CCC_Report", UserProps)

			params.AddParameter("@ReportID", ReportID)

			If CCCFeatures.UseMultiTenantID Then
				params.AddParameter("@TenantID", If(UserProps IsNot Nothing, UserProps.TenantID, Nothing))
			End If

			DataCommandLibrary.CommandExecuteFillDataSet(params, Report, GetTableListForReportDefinitionGet(Report, DBInfo))
			tx.ReportBeingExecuted = Report	' Store for watching

			' The CCC_DataView_Column table is removed if present, so it never appears in the
			' dataset returned to callers.
			If Report.Tables.Contains("CCC_DataView_Column") Then
				Report.Tables.Remove("CCC_DataView_Column")
			End If

			' A missing report comes back as Nothing rather than an empty dataset. The Nothing
			' also triggers the main-database retry below.
			If Report.Report.Count = 0 Then
				Report = Nothing
			Else

				' Allow the Report Definition DataSet to be written out for test purposes by calling ReportDeveloper.DumpDataSet
				Report.Report.MarkAllColumnsAsLoaded()

				' Make sure that we don't load the Report Document Definition
				Report.Report.DocumentTextColumn.IsColumnLoaded = False

				Report.FixReportDefinitionForBackwardsCompatibility(DBInfo)

				Report.SetupColumnToCopyFrom()

				Dim DBInfoForSubReports As CCCDatabaseConnectInfo = CCCDatabaseConnectInfoList.FindDatabaseConnectInfoDefault(Report, True)

				' Sub-report names are only re-resolved when the report names a linked
				' database and that database is not the main system database. A sub-report
				' missing from that database keeps its row but loses its ReportName.
				If Len(Report.ReportRow.LinkedReportDatabase) > 0 AndAlso DBInfoForSubReports IsNot CCCDatabaseConnectInfo.MainSystemDatabaseDBInfo Then

					' We know that the LinkedReportDatabase is different so we should double check that the subreports are also available from there.

					For Each SubReportRow As CCC_Report_AllocatedSubReportRow In Report.AllocatedSubReports
						Dim rdsSub As CCCReportDataSet = FindReport(SubReportRow.SubReportID.GetValueOrDefault(), DBInfoForSubReports, UserProps)
						If rdsSub IsNot Nothing Then
							SubReportRow.ReportName = rdsSub.ReportRow.ReportName
						Else
							SubReportRow.ReportName = Nothing
						End If
					Next

				End If

				' Make sure that all referenced Criteria and Criterias are in order.
				Report.Criteria.UpdateEffectiveCriteriaOrder(Report.CriteriaLinks)

				' Only a definition changed by the fix-ups above is accepted and stored again
				' through CCCDataCache under the same parameters. An unchanged definition is
				' not stored again.
				If Report.HasChanges Then
					Report.AcceptChanges()
					CCCDataCache.StoreDataFromDataSet(Report, DBInfo, params)
				End If

				' Made read-only last, after every fix-up, because the same dataset may be
				' handed to several callers.
				CCCDataSetLibrary.MakeDataSetReadOnly(Report)

			End If

			tx.Complete()

		End Using
#End Region

		' The retry passes MainSystemDatabaseDBInfo, so this condition is False inside the
		' nested call and the recursion stops after one level. It is only attempted when a
		' different database was requested explicitly and found nothing.
		If Report Is Nothing AndAlso DBInfoToUse IsNot Nothing AndAlso DBInfoToUse IsNot CCCDatabaseConnectInfo.MainSystemDatabaseDBInfo Then
			' Special code to take care of when running offline CAF apps against a different database.
			Report = LoadReportCore(ReportID, CCCDatabaseConnectInfo.MainSystemDatabaseDBInfo, UserProps)
		End If

		CCCTrace.TraceMessage("Loaded Report Metadata from Database for ReportID " & ReportID.ToString(), sw)

		Return Report

	End Function

	''' <summary>
	''' This method needs to return an Assembly that uses the same version number as you CCC dlls.
	''' </summary>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Function LoadReportFromDLL(ReportID As Guid) As CCCReportDataSet

		Dim Assembly As Assembly = Nothing
		Dim lstAssemblies As List(Of Assembly) = CCCObjectFactory.FindAssemblies(AssemblyType.Business)
		If lstAssemblies.Count > 0 Then
			Assembly = lstAssemblies(0)
		End If
		If Assembly Is Nothing Then
			Return Nothing
		End If

		Dim query = Assembly.GetManifestResourceNames.Where(Function(r As String) r.EndsWith(".cccrpt.json") AndAlso r.Contains(ReportID.ToString))
		If query.Count > 0 Then
			Dim dsReport As CCCReportDataSet
			Using strm As Stream = Assembly.GetManifestResourceStream(query.ElementAtOrDefault(0)), reader As New StreamReader(strm)
				dsReport = CCCDataSerializationLibraryJSON.GetValueFromString(Of CCCReportDataSet)(reader.ReadToEnd(), Nothing)
			End Using
			dsReport.UserProps = UserProps
			Return dsReport
		End If

		Return Nothing

	End Function

	''' <summary>
	''' This method inserts a default sort order in the case where no sort orders have yet been added to the report.
	''' </summary>
	''' <param name="reportDataSet"></param>
	''' <remarks></remarks>
	Private Sub InsertDefaultSortOrder(ByRef reportDataSet As CCCReportDataSet)

		' A default sort is added only when the report has no sort orders at all.
		If reportDataSet.SortOrders Is Nothing OrElse reportDataSet.SortOrders.Count = 0 Then

			' sort order is null or empty:
			' query _Ccc_Report_Column for the columns in the report_id provided, order by report_column_order, and create the sort order collection

			Dim reportColumnTable As CCC_Report_ColumnDataTable = CCCObjectFactory.CreateObject(Of CCC_Report_ColumnDataTable)
			reportColumnTable.UserProps = reportDataSet.UserProps

			Dim dataView As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(reportColumnTable)
			dataView.Columns.AddPKColumns()
			dataView.Columns.EnsureColumnIsSelected(True, False, reportColumnTable.CaptionColumn)
			dataView.Filters.SetColumnFilter(reportColumnTable.ReportIDColumn, reportDataSet.ReportID)
			dataView.SortOrders.SetColumnSortOrder(SortDirection.Ascending, reportColumnTable.ReportColumnOrderColumn)

			reportColumnTable.TableAdapter.Load(reportColumnTable, dataView)
			Dim strColumnCaptions As String = String.Empty

			For Each rowReportColumn As CCC_Report_ColumnRow In reportColumnTable.Rows
				' Captions are quoted and comma-separated for the IsOneOfListOfValues filter,
				' for example 'Name','Date'.
				strColumnCaptions = strColumnCaptions & IIf(strColumnCaptions.Length > 0, ",", "").ToString & "'" & rowReportColumn.Caption & "'"
			Next

			Dim strColumnName As String = String.Empty
			Dim dataSourceColumnTable As CCC_DataSource_ColumnDataTable = CCCObjectFactory.CreateObject(Of CCC_DataSource_ColumnDataTable)
			dataSourceColumnTable.UserProps = reportDataSet.UserProps

			Dim dataSourceColumnView As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(dataSourceColumnTable)
			dataSourceColumnView.Columns.AddPKColumns()
			dataSourceColumnView.Filters.SetColumnFilter(dataSourceColumnTable.CaptionColumn, strColumnCaptions, FilterOperator.OperatorInList)
			dataSourceColumnView.Filters.AddRow(LogicAndOr.And, dataSourceColumnTable.DataSourceIDColumn, FilterOperator.OperatorEquals, reportDataSet.ReportRow.DataSourceID, False)
			dataSourceColumnView.Filters.AddRow(LogicAndOr.And, dataSourceColumnTable.IsDescriptionColumnColumn, FilterOperator.OperatorEquals, True, False)
			dataSourceColumnView.Columns.EnsureColumnsAreSelected(False, False, dataSourceColumnTable.CaptionColumn, dataSourceColumnTable.IsDescriptionColumnColumn)
			dataSourceColumnTable.TableAdapter.Load(dataSourceColumnTable, dataSourceColumnView)

			' A description column among the report's columns is preferred. Otherwise the
			' first report column by order is used, and First throws when the report has no
			' columns.
			If dataSourceColumnTable IsNot Nothing AndAlso dataSourceColumnTable.Rows.Count > 0 Then
				strColumnName = dataSourceColumnTable.First().Caption
			End If

			If String.IsNullOrEmpty(strColumnName) Then
				strColumnName = reportColumnTable.First().Caption
			End If

			Dim rowSortOrder As CCC_DataView_SortOrderExpressionRow = reportDataSet.SortOrders.NewRow
			rowSortOrder.DataViewID = reportDataSet.ReportRow.ReportDataViewID
			rowSortOrder.DataSourceColumnName = strColumnName
			rowSortOrder.SortDirection = SortDirection.Ascending
			rowSortOrder.ExpressionOrder = 2
			rowSortOrder.IsUserEditable = False

			rowSortOrder.Caption = strColumnName
			reportDataSet.SortOrders.AddRow(rowSortOrder)

		End If

	End Sub

	Protected Overridable Function GetTableListForReportDefinitionGet(Report As CCCReportDataSet, DBInfo As CCCDatabaseConnectInfo) As DataTable()

		Dim CAFVersion As CCCVersion = CCCVersionLibrary.GetDatabaseCAFVersion(DBInfo, "")
		If CAFVersion >= New CCCVersion(20, 0, 0, 0) OrElse CAFVersion = New CCCVersion(0, 0, 0, 0) Then
			' This array is positional. Nothing entries and repeated tables keep later entries
			' lined up with the data returned by _CCC_ReportDefinitionGet, so adding or
			' removing one entry shifts every entry after it. The newest layout has 21
			' entries.
			Return New DataTable() {
				Report.Report,
				Report.Columns,
				Report.MessageAttachments,
				Report.AllocatedLinks,
				Report.AllocatedSubReports,
				Report.Views,
				Nothing,
				Report.Filters,
				Report.SortOrders,
				Report.Criteria,
				Report.Formats,
				Report.CriteriaLinks,
				Report.Views,
				Nothing,
				Report.Filters,
				Report.SortOrders,
				Report.Criteria,
				Report.Formats,
				Report.CriteriaLinks,
				Report.Column_IndicatorIcon,
				Report.Report_EnvelopeRecipients
			}
		ElseIf CAFVersion >= New CCCVersion(18, 0, 0, 0) Then
			' Same layout as version 20 without Column_IndicatorIcon and
			' Report_EnvelopeRecipients: 19 entries.
			Return New DataTable() {
				Report.Report,
				Report.Columns,
				Report.MessageAttachments,
				Report.AllocatedLinks,
				Report.AllocatedSubReports,
				Report.Views,
				Nothing,
				Report.Filters,
				Report.SortOrders,
				Report.Criteria,
				Report.Formats,
				Report.CriteriaLinks,
				Report.Views,
				Nothing,
				Report.Filters,
				Report.SortOrders,
				Report.Criteria,
				Report.Formats,
				Report.CriteriaLinks
			}
		ElseIf CAFVersion >= New CCCVersion(16, 0, 0, 0) Then
			' Same layout as version 18 without either CriteriaLinks entry: 17 entries.
			Return New DataTable() {
				Report.Report,
				Report.Columns,
				Report.MessageAttachments,
				Report.AllocatedLinks,
				Report.AllocatedSubReports,
				Report.Views,
				Nothing,
				Report.Filters,
				Report.SortOrders,
				Report.Criteria,
				Report.Formats,
				Report.Views,
				Nothing,
				Report.Filters,
				Report.SortOrders,
				Report.Criteria,
				Report.Formats
			}
		Else  ' CAF Version < 16
			' Before version 16 there is an extra Nothing in third position, before
			' MessageAttachments, so every later entry moves down one place: 18 entries.
			Return New DataTable() {
									Report.Report,
									Report.Columns,
									Nothing,
									Report.MessageAttachments,
									Report.AllocatedLinks,
									Report.AllocatedSubReports,
									Report.Views,
									Nothing,
									Report.Filters,
									Report.SortOrders,
									Report.Criteria,
									Report.Formats,
									Report.Views,
									Nothing,
									Report.Filters,
									Report.SortOrders,
									Report.Criteria,
									Report.Formats
			}
		End If

	End Function

#End Region

#Region " DataSource Sync Methods "

	Public Overridable Function LoadDataSourcesSyncInOrder(Optional AdditionalSyncTypeFilter As SyncType? = Nothing, Optional UserProps As CCCUserProps = Nothing) As List(Of CCC_DataSourceRow)

		' =================================================================================================================================
		' Get the List of Data Sources

		' Get the Data Sources from the MAIN / APP DATABASE

		Dim ds As CCC_DataSourceDataTable = CCCObjectFactory.CreateObject(Of CCC_DataSourceDataTable)()
		ds.UserProps = UserProps

		Dim dv As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(ds)
		dv.Columns.AddAllColumns()

		' Only sync Data Sources that are relating to the correct sync type

		dv.Filters.SetColumnFilter(ds.SyncTypeColumn, Nothing, FilterOperator.OperatorNotIsBlank)
		If AdditionalSyncTypeFilter.HasValue Then
			dv.Filters.SetColumnFilter(ds.SyncTypeColumn, AdditionalSyncTypeFilter.Value)
		End If
		dv.Filters.SetColumnFilter(ds.MicroServiceColumn, Nothing, FilterOperator.OperatorNotIsBlank)

		ds.Load(dv)

		' =================================================================================================================================

		' CONVERT the ds into the link array that syncs in order
		Dim lstDSLinks As List(Of CCC_DataSource_LinkRow)
		Dim lst As List(Of Guid) = CCCDataSetLibrary.GetListOfValuesFromColumnAndRows(Of Guid)(ds.DataSourceIDColumn, ds.Select())
		Dim tblDSL As CCC_DataSource_LinkDataTable = CCCObjectFactory.CreateObject(Of CCC_DataSource_LinkDataTable)(Me)
		Dim dvDSL As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(tblDSL)
		dvDSL.Columns.AddAllColumns()
		' Only sync links for the data sources accessible to the current user.
		If lst.Count > 0 Then
			' Links are filtered on the child side only. A link whose parent is outside the
			' loaded list keeps its child out of the ordered part of the result.
			dvDSL.Filters.SetColumnFilter(tblDSL.ChildDataSourceIDColumn, lst, FilterOperator.OperatorInList)
		End If
		tblDSL.Load(dvDSL)

		lstDSLinks = tblDSL.ToList()

		'   need to loop through the syncorder/link table here. While more than one row in the table
		Dim lstResult As List(Of CCC_DataSourceRow) = New List(Of CCC_DataSourceRow)()

		Dim lastCount As Integer = 0

		' Each pass places every data source that is no longer the child of any remaining
		' link, then removes the links where it is the parent. Parents are therefore always
		' placed before their children. Example: with links A→B and B→C, pass 1 places A, pass
		' 2 places B and pass 3 places C.
		Do

			For Each DSRow As CCC_DataSourceRow In ds.Select
				If lstDSLinks.Where(Function(rowL As CCC_DataSource_LinkRow) rowL.ChildDataSourceID.GetValueOrDefault() = DSRow.DataSourceID.GetValueOrDefault()).ToList().Count = 0 Then

					If Not lstResult.Contains(DSRow) Then
						lstResult.Add(DSRow)
					End If

					For Each rowLink As CCC_DataSource_LinkRow In lstDSLinks.Where(Function(rowL As CCC_DataSource_LinkRow) rowL.ParentDataSourceID.GetValueOrDefault() = DSRow.DataSourceID.GetValueOrDefault()).ToList()
						lstDSLinks.Remove(rowLink)
					Next
				End If
			Next

			' A pass that adds nothing means the remaining sources are held by a cycle, or by
			' a link whose parent is not in the list (that link's parent is never placed, so
			' the link is never removed). The loop stops here so it cannot spin forever.
			If lstResult.Count = lastCount Then
				Exit Do
			Else
				lastCount = lstResult.Count
			End If


		Loop While lstResult.Count < ds.Rows.Count	'	Do while there are data sources left to sync in order ( sync in order / foreign key constraint style)

		' Sources left unplaced by a cycle or an unremovable link are appended in their loaded
		' order. The result therefore always contains every loaded data source exactly once.
		If lstResult.Count < ds.Rows.Count Then
			For Each DSRow As CCC_DataSourceRow In ds.Select
				If Not lstResult.Contains(DSRow) Then
					lstResult.Add(DSRow)
				End If
			Next
		End If

		Return lstResult
	End Function

#End Region

#Region " DataSource Methods "

	Protected Overridable Function FindDataSourceCore(DataSourceID As Guid, ThrowExceptionIfNotFound As Boolean, LookupDatabaseLogicalName As String, Optional UserProps As CCCUserProps = Nothing, Optional IncludeDataSourceOptions As Boolean? = Nothing) As CCCDataSourceDataSet

		If CCCDatabaseConnectInfoList.Count = 0 Then
			Return Nothing
		End If

		EnsureCCCDataSourcesLoaded(DataSourceID)	' We don't worry about Data Sources in other than the main database.

		Dim cccds As CCCDataSourceDataSet = Nothing

		' At this point we can be sure that we are not dealing with a Data Source that exists in another database which is not in CCCLanguageDefinitions.dll.

		Dim strMainDatabase As String = ""
		If CCCDatabaseConnectInfo.MainSystemDatabaseDBInfo IsNot Nothing Then
			strMainDatabase = CCCDatabaseConnectInfo.MainSystemDatabaseDBInfo.LogicalDatabaseName
		End If
		Dim strMessageStoreDatabase As String = ""
		Dim MessageStoreDBInfo = CCCDatabaseConnectInfoList.FindMessageStoreDatabaseConnectInfo()
		If MessageStoreDBInfo IsNot Nothing Then
			strMessageStoreDatabase = MessageStoreDBInfo.LogicalDatabaseName
		End If
		Dim IsMainDatabaseOrMessageStoreDatabaseOrDataSourceHasNoLookupDatabase As Boolean = Len(LookupDatabaseLogicalName) = 0 OrElse String.Equals(strMainDatabase, LookupDatabaseLogicalName, StringComparison.OrdinalIgnoreCase) OrElse String.Equals(strMessageStoreDatabase, LookupDatabaseLogicalName, StringComparison.OrdinalIgnoreCase)


		Dim UseCache As Boolean = Not CCCDataCache.DisableAllCaching

		' Data sources embedded in DLLs are used only when the lookup database is blank, the
		' main database or the message store. For any other lookup database the DLL copy is
		' ignored even if the ID matches.
		If IsMainDatabaseOrMessageStoreDatabaseOrDataSourceHasNoLookupDatabase AndAlso m_lstDataSourcesFromDLLs.ContainsKey(DataSourceID) Then
			' Only Look for old DataSources for the main database.
			' Ignore the Lookup Database as all CCC DataSources (Where CCC_DataSource.DatabaseName=NULL) get loaded onto ALL DATABASES.
			cccds = m_lstDataSourcesFromDLLs(DataSourceID).Load()

		ElseIf Not CCCDataCache.DisableAllCaching Then
			m_lstFixedDataSources.TryGetValue(DataSourceID, cccds)
		End If

		If cccds Is Nothing Then

#Region " A Non Cached Data Source "

			Try
				cccds = LoadDataSourceCore(DataSourceID, LookupDatabaseLogicalName, UserProps, IncludeDataSourceOptions)

				' The database name is rewritten only when all of these hold: the loaded name
				' is longer than 2 characters, a lookup database was given, the names differ,
				' the lookup database is configured, and the data source's own database is not
				' configured. The dataset then reports the lookup database instead of an
				' unknown one.
				If cccds IsNot Nothing AndAlso Len(cccds.DataSourceRow.DatabaseName) > 2 AndAlso Len(LookupDatabaseLogicalName) > 0 AndAlso String.Compare(cccds.DataSourceRow.DatabaseName, LookupDatabaseLogicalName, StringComparison.OrdinalIgnoreCase) <> 0 Then

					Dim lookupDatabase As CCCDatabaseConnectInfo = CCCDatabaseConnectInfoList.FindDatabaseConnectInfo(LookupDatabaseLogicalName)
					Dim DataSourceDatabase As CCCDatabaseConnectInfo = CCCDatabaseConnectInfoList.FindDatabaseConnectInfo(cccds.DataSourceRow.DatabaseName)

					If lookupDatabase IsNot Nothing AndAlso DataSourceDatabase Is Nothing Then

						' This is the first data database that should NOT really be store in a lookup database!

						cccds.DataSource.DatabaseNameColumn.ReadOnly = False
						cccds.DataSourceRow.DatabaseName = LookupDatabaseLogicalName

					End If

				End If

			Catch ex As Exception

				' With ThrowExceptionIfNotFound set, load errors are rethrown wrapped in
				' CCCTechnicalException. Otherwise they are only logged, and cccds stays
				' Nothing.
				If ThrowExceptionIfNotFound Then

					Dim strExceptionMessage As String = "Error loading data source for DataSourceID:" + DataSourceID.ToString + ": " & ex.Message
					Dim userinfo As String = CCCUserProps.GetUserPropsInfo(UserProps)
					CCCTrace.TraceMessage($"{strExceptionMessage} {userinfo}")
					Throw New CCCTechnicalException(strExceptionMessage, ex)

				Else

					CCCApplicationLoggingLibrary.WriteException(ex, "Loading data source for DataSourceID:" + DataSourceID.ToString, Nothing)

				End If

			End Try

#End Region

		End If

		If cccds IsNot Nothing Then

			' This runs on every returned definition, including cached and DLL copies. Each
			' step therefore only changes values that are still unset, or removes rows that
			' are still present.
			AddUpdatesToSomeSpecificColumns(cccds)

			' NOTE: As it is cached in memory make sure you put in "MakeDataSetReadOnly" so no other procedures
			' are able to alter this Metadata in memory.

			' Note - This came from the system database, don't move it to the other database!

			CCCDataSetLibrary.MakeDataSetReadOnly(cccds)

			' Only cache a DataSource if that DataSource only has one row in it.

			If UseCache AndAlso cccds.DataSource.Count = 1 Then
				' Only cache fixed data sources

				If cccds.DataSourceRow.IsFixed Then

					' Only cache Data Sources from the main database or message store (for fixed data sources)  OR from CAF Databases (if using the MAIN database)

					Dim IsMessageDatabase As Boolean = String.Equals(cccds.DataSourceDefinitionDatabaseName, CCCDatabaseConnectInfo.MainSystemDatabaseDBInfo.LogicalDatabaseName, StringComparison.OrdinalIgnoreCase) OrElse String.Equals(cccds.DataSourceDefinitionDatabaseName, strMessageStoreDatabase, StringComparison.OrdinalIgnoreCase)

					If cccds.IsCAF AndAlso IsMessageDatabase Then

						m_lstFixedDataSources(DataSourceID) = cccds

					ElseIf Not cccds.IsCAF Then

						' This is an important line of code as it stores CCC (not CAF) datasources which make up the database structure in managing the applications databases.
						m_lstFixedDataSources(DataSourceID) = cccds

					End If

				End If
			End If

			' UserProps is assigned after caching, so a cached dataset carries the UserProps
			' of its latest caller.
			cccds.UserProps = UserProps

		End If

		Return cccds

	End Function

	Public Sub AddUpdatesToSomeSpecificColumns(ds As CCCDataSourceDataSet)

		Dim dsc As CCC_DataSource_ColumnRow

		' Add LookupType Date when Select column exists for Modified and Created Columns

		For Each modDateColName In CCCDataSetLibrary.ModifiedDateColumnNames

			' Only the first modified-date name present gets the AsDateTime default, and an
			' option that is already set is kept.
			dsc = ds.Columns.FindByDataSourceColumnName(modDateColName)
			If dsc IsNot Nothing Then

				If dsc.DateTimeOptions Is Nothing Then
					ds.Columns.DateTimeOptionsColumn.ReadOnly = False
					dsc.DateTimeOptions = DateTimeOptions.DateAndTime
				End If

				Exit For
			End If

		Next

		For Each creDateColName In CCCDataSetLibrary.CreatedDateColumnNames

			dsc = ds.Columns.FindByDataSourceColumnName(creDateColName)
			If dsc IsNot Nothing Then

				If dsc.DateTimeOptions Is Nothing Then
					ds.Columns.DateTimeOptionsColumn.ReadOnly = False
					dsc.DateTimeOptions = DateTimeOptions.DateAndTime
				End If

				Exit For
			End If
		Next

		If CCCDatabaseConnectInfo.MainSystemDatabaseDBInfo.GetProviderType() = CCCDatabaseConnectInfo.ProviderType.MySQL Then

			' If we are using a MySQL database then remove all columns that don't support MySQL databases

			For Each c As CCC_DataSource_ColumnRow In ds.Columns.Select.Where(Function(r As CCC_DataSource_ColumnRow) r.ExcludeInMySQL.GetValueOrDefault())
				ds.Columns.RemoveRow(c)
			Next

		End If

		Dim MessageStoreDBInfo As CCCDatabaseConnectInfo = CCCDatabaseConnectInfoList.FindMessageStoreDatabaseConnectInfo()

		' Without messaging and without a message store, lookups into CCCMessageStore are
		' cleared so they are not resolved against a database that does not exist.
		If CCCFeatures.IsMessagingEnabled = False AndAlso MessageStoreDBInfo Is Nothing Then

			' Auto Generated Columns that relate to DataSource/View/(AllRecord).aspx

			For Each dataSourceColumn In ds.Columns.Where(Function(r As CCC_DataSource_ColumnRow) Len(r.LookupDataSourceName) > 0 AndAlso String.Equals(r.LookupDatabaseLogicalName, "CCCMessageStore", StringComparison.OrdinalIgnoreCase))

				If dataSourceColumn.LookupType IsNot Nothing Then
					ds.Columns.LookupTypeColumn.ReadOnly = False
					dataSourceColumn.LookupType = Nothing

					ds.Columns.LookupDataSourceNameColumn.ReadOnly = False
					dataSourceColumn.LookupDataSourceName = Nothing

					ds.Columns.LookupDataSourceColumnNameColumn.ReadOnly = False
					dataSourceColumn.LookupDataSourceColumnName = Nothing
				End If

			Next

			' DescriptionCaption and ObjectCaption must exist on this data source.
			' RecordAttachmentCaption is removed only when present.
			If ds.DataSourceRow.DataSourceName = "_CCC_Permission_ObjectAction" Then

				Dim dr As CCC_DataSource_ColumnRow

				dr = ds.Columns.FindByDataSourceColumnName("DescriptionCaption")
				ds.Columns.ColumnExpressionTextColumn.ReadOnly = False
				dr.ColumnExpressionText = dr.ColumnExpressionTextMySQL

				dr = ds.Columns.FindByDataSourceColumnName("ObjectCaption")
				ds.Columns.ColumnExpressionTextColumn.ReadOnly = False
				dr.ColumnExpressionText = dr.ColumnExpressionTextMySQL

				dr = ds.Columns.FindByDataSourceColumnName("RecordAttachmentCaption")
				If dr IsNot Nothing Then
					ds.Columns.RemoveRow(dr)
				End If
			End If

		End If

	End Sub

	Public Shared Function GetTableObjectName(DataSourceName As String) As String

		' Example: "_CCC_Note" gives "CCC_NoteDataTable", because the leading underscore is
		' dropped after "DataTable" is appended.
		Dim result As String = DataSourceName & "DataTable"
		If result.StartsWith("_") Then
			result = result.Substring(1)
		End If

		Return result

	End Function

	Public Shared Function GetTableSQLName(DataSourceName As String) As String

		Dim result As String = DataSourceName
		' Example: "CCC_Note" gives "_CCC_Note", and so does the other spelling "FENSALIX_Note"
		' (the typed tables' names): the tables are _CCC_ ones. Names that already start with
		' "_" are unchanged.
		If result.StartsWith("CCC_") Then
			result = "_" & result
		ElseIf result.StartsWith("FENSALIX_") Then
			result = "_CCC_" & result.Substring(Len("FENSALIX_"))
		End If

		' Make sure that Quotes are NOT added to SafeDataSourceName.
		' Also make sure that SingleQuotes are NOT added to SafeDataSourceName. This causes an error due to the system knowing you are selecting a table from SQL.
		result = CCCStringLibrary.EnsureStringIsNotEnclosed(result, "`")
		result = CCCStringLibrary.EnsureStringIsNotEnclosed(result, "'")

		Return result

	End Function

	''' <summary>
	''' Returns Nothing if a. an error occurs, b. it concerns messages AND the Message DB is different from the CCC DB and a DataSourceName is passed rather than a ID.
	''' </summary>
	''' <param name="DBInfo"></param>
	''' <param name="DataSourceName"></param>
	''' <param name="UserProps"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Protected Overridable Function FindDataSourceIDForDataSource(DBInfo As CCCDatabaseConnectInfo, DataSourceName As String, Optional UserProps As CCCUserProps = Nothing) As Guid?

		Dim result As Guid? = Nothing

		Try

			' Names given without the leading underscore are normalised first, so both
			' spellings find the same data source.
			If DataSourceName.StartsWith("CCC_") Then
				DataSourceName = "_" & DataSourceName
			End If

			' First attempt to get DataSourceID through the DataTable Object (if the DLL is configured in DataSourceLoader)

			Try

				Dim tblDS As CCCDataTable = Nothing

				' A data table class for the name, if one exists, supplies the ID without any
				' database access. Errors here are ignored so the database lookup still runs.
				Dim TableType As Type = CCCObjectFactory.FindType(GetTableObjectName(DataSourceName), GetType(CCCDataTable), AssemblyType.Business)
				If TableType IsNot Nothing Then
					tblDS = TryCast(CCCObjectFactory.CreateObject(TableType, Me), CCCDataTable)
				End If

				If tblDS IsNot Nothing Then
					result = tblDS.DataSourceID
				End If

			Catch ex As Exception
			End Try

			' Second attempt to get DataSourceID via DB Lookup if the Table Object DataSourceID not found.
			If result Is Nothing Then

				Using tx As CCCTransactionScope = New CCCTransactionScope(DBInfo, TransactionScopeOption.Suppress)

					Dim Params As CCCDataCommandParameters = Nothing
					' Duplicate names resolve to the fixed data source first. ExecuteScalar
					' returns only the first column of the first row.
					Params = New CCCDataCommandParameters("SELECT DataSourceID FROM _CCC_DataSource DS WHERE DataSourceName = @DataSourceName ORDER BY IsFixed DESC", CommandType.Text, "_CCC_DataSource", UserProps)
					Params.UserProps = UserProps
					Params.AddParameter("@DataSourceName", DataSourceName)

					' Need this to override the existing DBInfo
					result = CCCDataTypeConverter.Convert(Of Guid?)(DataCommandLibrary.CommandExecuteScalar(Params))

					tx.Complete()

				End Using

			End If

		Catch ex As Exception
			' Any failure, including an unreachable database, is reported as "not found".
			Return Nothing
		End Try

		Return result

	End Function

	''' <summary>
	''' This code looks for a DataSourceID in multiple locations, but the Database speified in LookupDatabaseLogicalName is always searched first.
	''' </summary>
	''' <param name="DataSourceName"></param>
	''' <param name="LookupDatabaseLogicalName">The Meta Data database to look the DataSource up in first.</param>
	''' <param name="UserProps">The Current User Props used to determine correct Tenant and Group and other permissions.</param>
	''' <returns></returns>
	''' <remarks></remarks>
	Protected Overridable Function FindDataSourceIDCore(DataSourceName As String, LookupDatabaseLogicalName As String, Optional UserProps As CCCUserProps = Nothing) As Guid?

		Dim result As Guid? = Nothing

		' DLL-embedded names match case-insensitively and are checked before any database.
		For Each kvItem As FENSALIXMetaDataLoader(Of CCCDataSourceDataSet) In m_lstDataSourcesFromDLLs.Values
			If String.Equals(kvItem.MetaDataName, DataSourceName, StringComparison.OrdinalIgnoreCase) Then
				Return kvItem.UniqueID
			End If
		Next

		Try

			Dim DBInfo As CCCDatabaseConnectInfo = Nothing
			If Len(LookupDatabaseLogicalName) > 0 Then

				DBInfo = GetDBInfoForLookupDatabaseLogical(LookupDatabaseLogicalName)

				' For a CAF main lookup database, the lookup database is searched first and
				' the default database second. For any other lookup database, the default
				' database (if it is a different object) and then the main system database are
				' searched, and the lookup database itself is not.
				If DBInfo.IsCAFMainDataBase() Then
					Try
						result = FindDataSourceIDForDataSource(DBInfo, DataSourceName, UserProps)

						If result Is Nothing Then
							result = FindDataSourceIDForDataSource(CCCDatabaseConnectInfo.DefaultDatabaseDBInfo, DataSourceName, UserProps)
						End If
					Catch ex As Exception
						result = FindDataSourceIDForDataSource(CCCDatabaseConnectInfo.DefaultDatabaseDBInfo, DataSourceName, UserProps)
					End Try
				Else
					Dim DBInfoDefault As CCCDatabaseConnectInfo = CCCDatabaseConnectInfo.DefaultDatabaseDBInfo
					If DBInfoDefault IsNot DBInfo Then
						result = FindDataSourceIDForDataSource(DBInfoDefault, DataSourceName, UserProps)
					End If

					If result Is Nothing Then
						result = FindDataSourceIDForDataSource(CCCDatabaseConnectInfo.MainSystemDatabaseDBInfo, DataSourceName, UserProps)
					End If
				End If

			Else

				' If no Database is provided ALWAYS look for data sources in the main application database.

				result = FindDataSourceIDForDataSource(CCCDatabaseConnectInfo.DefaultDatabaseDBInfo, DataSourceName, UserProps)

			End If

		Catch ex As Exception
			' An unknown lookup database name makes GetDBInfoForLookupDatabaseLogical fail,
			' and this catch turns that failure into Nothing.
			Return Nothing
		End Try

		Return result

	End Function

	Private Shared m_CCCCoreDataSourceTables As List(Of CCCDataTable)

	''' <summary>
	''' Built on first use and then reused. LocalCacheForDataSourceRemoved uses the same list to
	''' decide which cached entries KeepHoldOfCCCFixedDataSources protects.
	''' </summary>
	Public Shared Function GetCCCCoreDataSourceTables() As List(Of CCCDataTable)

		If m_CCCCoreDataSourceTables Is Nothing Then

			' This code is slow to load so lets not invoke the Property of each table, but just the object which is more efficient.

			m_CCCCoreDataSourceTables = New List(Of CCCDataTable) From {
				CCCObjectFactory.CreateObject(Of CCC_DatabaseDataTable)(),
				CCCObjectFactory.CreateObject(Of CCC_DataSourceDataTable)(),
				CCCObjectFactory.CreateObject(Of CCC_DataSource_ColumnDataTable)(),
				CCCObjectFactory.CreateObject(Of CCC_DataSource_Column_OptionsDataTable)(),
				CCCObjectFactory.CreateObject(Of CCC_DataSource_LinkDataTable)(),
				CCCObjectFactory.CreateObject(Of CCC_DataSource_OfflineInfoDataTable)(),
				CCCObjectFactory.CreateObject(Of CCC_DataSource_OptionsDataTable)(),
				CCCObjectFactory.CreateObject(Of CCC_DataSource_SnapshotDataTable)(),
				CCCObjectFactory.CreateObject(Of CCC_DataSource_UpdatesDataTable)(),
				CCCObjectFactory.CreateObject(Of CCC_DataViewDataTable)(),
				CCCObjectFactory.CreateObject(Of CCC_DataView_ColumnDataTable)(),
				CCCObjectFactory.CreateObject(Of CCC_DataView_ConditionalFormattingExpressionDataTable)(),
				CCCObjectFactory.CreateObject(Of CCC_DataView_CriteriaExpressionDataTable)(),
				CCCObjectFactory.CreateObject(Of CCC_DataView_CriteriaLinkDataTable)(),
				CCCObjectFactory.CreateObject(Of CCC_DataView_DefaultViewDataTable)(),
				CCCObjectFactory.CreateObject(Of CCC_DataView_FilterExpressionDataTable)(),
				CCCObjectFactory.CreateObject(Of CCC_DataView_SortOrderExpressionDataTable)(),
				CCCObjectFactory.CreateObject(Of CCC_vDataSourceLinkDataTable)(),
				CCCObjectFactory.CreateObject(Of CCC_vReportsWithDataSourceLinksDataTable)()
			}

		End If

		Return m_CCCCoreDataSourceTables

	End Function

	Public Shared Function GetCCCCoreAllTables() As List(Of CCCDataTable)

		Dim result As List(Of CCCDataTable) = New List(Of CCCDataTable)

		' Creates one instance of every CCCDataTable subclass whose type name starts with
		' "CCC_" in the assembly that defines CCCDataTable.
		For Each Type As Type In (GetType(CCCDataTable)).Assembly.GetTypes
			If Type.IsSubclassOf(GetType(CCCDataTable)) AndAlso Type.Name.StartsWith("CCC_") Then
				result.Add(CCCObjectFactory.CreateObject(Type, Nothing))
			End If
		Next

		Return result

	End Function

	Private Shared m_IsAlreadyLoadingCCCDataSources As Boolean

	''' <summary>
	''' A call made while a load is already in progress returns at once without loading.
	''' </summary>
	Protected Overridable Sub LoadCCCCoreDataSources()

		If m_IsAlreadyLoadingCCCDataSources Then Exit Sub

		Try

			m_IsAlreadyLoadingCCCDataSources = True

			' This loads the CCC_ Core DataTables from the CCCLanguageDefinitions.dll when called by
			' invoking the DataSourceDefinition property on each object.
			' Notice that this is accessed on the DataTable class, rather than in the Class that references the Property
			' to cache the metadata in memory.
			Dim CCCDataSourceTables As List(Of CCCDataTable) = GetCCCCoreDataSourceTables()
			' Reading DataSourceDefinition on each core table is what loads and caches its
			' metadata. The value itself is discarded.
			For Each tbl As CCCDataTable In CCCDataSourceTables
				Dim DataSource As CCCDataSourceDataSet = tbl.DataSourceDefinition
			Next
			Return

		Catch ex As Exception
			Throw
		Finally
			' The guard is reset in Finally, so a failed load does not block later attempts.
			m_IsAlreadyLoadingCCCDataSources = False
		End Try

	End Sub

	Protected Overridable Function GetDataSourceListCore(ForceUseBasicMetaDataOnly As Boolean, UserProps As CCCUserProps) As CCC_DataSourceDataTable

		EnsureCCCDataSourcesLoaded()

		Dim tblDataSource As CCC_DataSourceDataTable = CCCObjectFactory.CreateObject(Of CCC_DataSourceDataTable)()
		tblDataSource.UserProps = UserProps

		Dim dv As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(tblDataSource)

		Dim DBInfo As CCCDatabaseConnectInfo = CCCDatabaseConnectInfo.DefaultDatabaseDBInfo

		' BasicMetaDataOnly and ForceUseBasicMetaDataOnly both restrict the list to fixed data
		' sources. They differ only in which columns are selected.
		If BasicMetaDataOnly Then
			CCCMetaDataLibrary.AddColumnsForDataSourceTable(dv.Columns, DBInfo)
			dv.Filters.SetColumnFilter(tblDataSource.IsFixedColumn, True)

		ElseIf ForceUseBasicMetaDataOnly Then
			dv.Columns.AddPKColumns()
			dv.Columns.EnsureColumnsAreSelected(False, False, tblDataSource.DataSourceNameColumn, tblDataSource.CaptionColumn, tblDataSource.DatabaseNameColumn, tblDataSource.DescriptiveTextColumn, tblDataSource.CacheLevelColumn)
			dv.Columns.EnsureColumnsAreSelected(False, False, tblDataSource.SnapshotDBObjectNameColumn, tblDataSource.SnapshotStoredProcedureNameColumn, tblDataSource.IsAvailableForReportsColumn, tblDataSource.ApplicationScreensColumn, tblDataSource.IsAvailableForImportsColumn)
			dv.Columns.EnsureColumnsAreSelected(False, False, tblDataSource.IsFixedColumn, tblDataSource.SupportsNotesColumn, tblDataSource.DataSourceAvailabilityColumn, tblDataSource.IsAvailableForMessagesColumn, tblDataSource.IsTempTableColumn)
			dv.Columns.EnsureColumnsAreSelected(False, False, tblDataSource.ImportStoredProcedureName_AfterSaveColumn, tblDataSource.ImportStoredProcedureName_SaveColumn, tblDataSource.ImportStoredProcedureName_ValidateColumn)
			dv.Columns.EnsureColumnsAreSelected(False, False, tblDataSource.AllowColumnPermissionsColumn, tblDataSource.IsPersonColumn, tblDataSource.SnapshotFrequencyIDColumn, tblDataSource.SQLTextColumn, tblDataSource.SupportsListsColumn, tblDataSource.OLEDBFilePathColumn)
			dv.Filters.SetColumnFilter(tblDataSource.IsFixedColumn, True)

		Else

			dv.Columns.AddDBColumns(False, False)

			' NOTE: We must retrieve these Overridden values because they can be used to put Text into the Menu such as Description.
			dv.Columns.EnsureColumnsAreSelected(False, False, tblDataSource.OverriddenCaptionColumn, tblDataSource.DataSourceOptionsCaptionColumn, tblDataSource.OverriddenDataSourceAvailabilityColumn)

			' Overridden descriptive text and column counts are selected only when the default
			' database is the main system database itself.
			If DBInfo Is CCCDatabaseConnectInfo.MainSystemDatabaseDBInfo Then

				dv.Columns.EnsureColumnsAreSelected(False, False, tblDataSource.OverriddenDescriptiveTextColumn)

				' Adding the count of columns company level setting
				dv.Columns.EnsureColumnsAreSelected(False, False, tblDataSource.CountOfColumnsColumn, tblDataSource.CountOfPrimaryKeyColumnsColumn)

			End If

		End If

		' We need to load the Data Source information from the Main Application Data Source.
		Using tx As CCCTransactionScope = New CCCTransactionScope(DBInfo, TransactionScopeOption.Suppress)

			If DBInfo IsNot CCCDatabaseConnectInfo.MainSystemDatabaseDBInfo Then
				tblDataSource.TableAdapter.LoadFromOtherDatabase(tblDataSource, dv, DBInfo)
			Else
				tblDataSource.TableAdapter.Load(tblDataSource, dv)
			End If

			tx.Complete()

		End Using

		'   BOOKMARK- Add a row to include Embedded DataSources ( Include DataSources loaded from DLLs ).
		AddAllEmbeddedDataSources(tblDataSource)

		' Reloading is switched off so this list keeps its current rows for the rest of its
		' life.
		tblDataSource.AllowReloadData = False

		Return tblDataSource

	End Function

	''' <summary>
	''' Returns the data source loaders of the data sources embedded in DLLs.
	''' </summary>
	''' <returns></returns>
	''' <remarks></remarks>
	Protected Friend Shared Function GetDataSourcesFromDLLs() As IEnumerable(Of CCCDataSourceLoader)
		Return m_lstDataSourcesFromDLLs.Values.Cast(Of CCCDataSourceLoader)()
	End Function

#Region " Load Other DataSources from DLLs "

	Protected Friend Shared Sub AddAllEmbeddedDataSources(tbl As CCC_DataSourceDataTable)

		'   Bookmark- This block loads DataSources Embedded in a DLL

		For Each DataSourceLoader As CCCDataSourceLoader In GetDataSourcesFromDLLs()
			AddEmbeddedDataSource(tbl, DataSourceLoader)
		Next

		' Accepting changes leaves the added rows unmodified, so they do not look like pending
		' inserts to anything that saves this table.
		tbl.AcceptChanges()

	End Sub

	Protected Friend Shared Sub AddEmbeddedDataSource(tbl As CCC_DataSourceDataTable, DataSourceLoader As CCCDataSourceLoader)

		Dim drNote As CCC_DataSourceRow = tbl.FindByDataSourceID(DataSourceLoader.UniqueID)
		' An embedded source is added only when its ID is absent, so a database row always
		' takes precedence over the DLL definition.
		If drNote Is Nothing Then
			drNote = tbl.NewRow()
			With DataSourceLoader
				drNote.CacheLevel = .CacheLevel
				drNote.Caption = .MetaDataCaption
				drNote.OverriddenCaption = .MetaDataCaption
				drNote.DataSourceAvailability = .DataSourceAvailability
				drNote.OverriddenDataSourceAvailability = .DataSourceAvailability
				drNote.DataSourceID = .UniqueID
				drNote.DataSourceName = .MetaDataName
				drNote.DescriptiveText = .DescriptiveText
				drNote.IsAvailableForImports = .IsAvailableForImports
				drNote.IsAvailableForMessages = .IsAvailableForMessages
				drNote.IsAvailableForReports = .IsAvailableForReports
				' Embedded sources are always marked fixed, so the fixed-source caching and
				' data-entry link rules apply to them.
				drNote.IsFixed = True
				drNote.SupportsNotes = .SupportsNotes
			End With
			tbl.AddRow(drNote)
		End If

	End Sub

#End Region

	Public Function GetDBInfoForLookupDatabaseLogical(LookupDatabaseLogicalName As String) As CCCDatabaseConnectInfo

		' A blank name or a name with no configured connection fails here through CCCCheck.
		' Callers such as FindDataSourceIDCore catch this and return Nothing.
		CCCCheck.CheckNotBlank(LookupDatabaseLogicalName, "LookupDatabaseLogicalName")

		Dim DBInfo As CCCDatabaseConnectInfo = Nothing

		DBInfo = CCCDatabaseConnectInfoList.FindDatabaseConnectInfo(LookupDatabaseLogicalName)
		CCCCheck.CheckCondition(DBInfo IsNot Nothing, "Could not locate the data source information for the data source '{0}'", LookupDatabaseLogicalName)

		Return DBInfo


	End Function

	Protected Overridable Function FindDataSourceDataSetForDataSourceID(DBInfo As CCCDatabaseConnectInfo, DataSourceID As Guid, Optional UserProps As CCCUserProps = Nothing, Optional IncludeDataSourceOptions As Boolean? = Nothing) As CCCDataSourceDataSet

		' Note - We MUST load the one that is saved in the config file first as in that Data Source there are two database defined that are NOT stored in the Lookup DB.

		Dim ds As CCCDataSourceDataSet = CCCObjectFactory.CreateObject(Of CCCDataSourceDataSet)(Me)

		' The database is first mapped through GetAPIDBInfoWithDBSuffix for these UserProps.
		' All queries below, and the recorded definition database name, use the mapped
		' database.
		DBInfo = CCCDatabaseConnectInfo.GetAPIDBInfoWithDBSuffix(DBInfo, UserProps)

		ds.UserProps = UserProps

		Using tx As CCCTransactionScope = New CCCTransactionScope(DBInfo, TransactionScopeOption.Suppress, DataAccess.IsolationLevel.ReadUncommitted)

			' Try to get the latest version of the data source for YOUR OFFLINE database
			Dim Params As CCCDataCommandParameters

			' Multi-tenant mode reads through _CCC_DataSourceDefinitionCoreGet, and every
			' other mode through _CCC_DataSourceDefinitionGet.
			If CCCFeatures.UseMultiTenantID Then
				Params = New CCCDataCommandParameters("_CCC_DataSourceDefinitionCoreGet", CommandType.StoredProcedure, "_CCC_DataSource", Nothing)
			Else
				Params = New CCCDataCommandParameters("_CCC_DataSourceDefinitionGet", CommandType.StoredProcedure, "_CCC_DataSource", Nothing)
			End If

			Params.AddParameter("@DataSourceID", DataSourceID)

			Try

				DataCommandLibrary.CommandExecuteFillDataSet(Params, ds, New DataTable() {ds.DataSource, ds.Columns, ds.Links})
				CCCMetaDataLibrary.SetAllColumnsAsLoaded(ds)

				' These two lines could be removed in a future version but don't hurt now. 10/10/2008
				ds.AttemptFillInMissingFieldsForBackwardsCompatibility()

			Catch ex As System.Data.ConstraintException

				CCCApplicationLoggingLibrary.WriteException(ex, "ConstraintException during loading of DataSource:" + DataSourceID.ToString, Nothing)

				CCCMetaDataLibrary.SetAllColumnsAsLoaded(ds)

				' These two lines could be removed in a future version but don't hurt now. 10/10/2008
				ds.AttemptFillInMissingFieldsForBackwardsCompatibility()

				CCCDataSetLibrary.ClearDataSetErrors(ds)

				' added 3/09/2007 - not sure why constraints were removed?
				ds.EnforceConstraints = True

			Catch ex As Exception
				Throw
			End Try

			' #13008
			CCCCheck.CheckCondition(ds.Tables.Count = 3, "Should only be 3 tables in DataSourceDefinition DataSet object after it has been loaded from database")

			' A definition with no data source row or with no columns is treated as not found
			' in this database, so the caller moves on to the next database.
			If ds.DataSource.Count = 0 OrElse ds.Columns.Count = 0 Then
				ds = Nothing
			Else

				' Add some Virtual or Expression Columns
				AddVirtualColumnsToDataSource(ds, DBInfo)

				' Need to setup the links correctly here.
				AddVirtualLinksToDataSource(ds, DBInfo)

				' FindDataSourceCore compares this name with the main and message store
				' databases to decide whether a CAF definition may be cached.
				ds.DataSourceDefinitionDatabaseName = DBInfo.LogicalDatabaseName

			End If

			tx.Complete()

		End Using

		Return ds

	End Function

	Private Function Coalesce(ParamArray x() As Object) As Object

		Return x.First(Function(y As Object) Not IsNothing(y))

	End Function

	''' <summary>
	''' Protected overridable because the code to get the offline version of the data source may need to be changed for each client.
	''' </summary>
	''' <param name="DataSourceID"></param>
	''' <param name="LookupDatabaseLogicalName"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Protected Overridable Function LoadDataSourceCore(DataSourceID As Guid, LookupDatabaseLogicalName As String, Optional UserProps As CCCUserProps = Nothing, Optional IncludeDataSourceOptions As Boolean? = Nothing) As CCCDataSourceDataSet

		Dim ds As CCCDataSourceDataSet = Nothing

		Dim sw As Stopwatch = Stopwatch.StartNew()

		' First try the Lookup Database, then the default application database and then the main system database.

		Dim LookupDBInfo As CCCDatabaseConnectInfo = Nothing

		' Search order: for a CAF main lookup database, the lookup database, then the default
		' database, then the main system database, each only if it is a different database.
		' For any other lookup database, the default database then the main system database;
		' the lookup database itself is never queried.
		If Len(LookupDatabaseLogicalName) > 0 Then

			LookupDBInfo = GetDBInfoForLookupDatabaseLogical(LookupDatabaseLogicalName)

			If LookupDBInfo.IsCAFMainDataBase() Then

				' Source data source headers are kept in the offline database for CAF Applications.

				Try

					ds = FindDataSourceDataSetForDataSourceID(LookupDBInfo, DataSourceID, UserProps, IncludeDataSourceOptions)

					If ds Is Nothing AndAlso Not LookupDBInfo.GetIsForSameDatabase(CCCDatabaseConnectInfo.DefaultDatabaseDBInfo) Then
						ds = FindDataSourceDataSetForDataSourceID(CCCDatabaseConnectInfo.DefaultDatabaseDBInfo, DataSourceID, UserProps, IncludeDataSourceOptions)
					End If

					If ds Is Nothing AndAlso Not LookupDBInfo.GetIsForSameDatabase(CCCDatabaseConnectInfo.MainSystemDatabaseDBInfo) AndAlso Not CCCDatabaseConnectInfo.DefaultDatabaseDBInfo.GetIsForSameDatabase(CCCDatabaseConnectInfo.MainSystemDatabaseDBInfo) Then
						ds = FindDataSourceDataSetForDataSourceID(CCCDatabaseConnectInfo.MainSystemDatabaseDBInfo, DataSourceID, UserProps, IncludeDataSourceOptions)
					End If

				Catch ex As Exception

					' Don't worry if we have offline app but not connected to the offline DB.

					ds = FindDataSourceDataSetForDataSourceID(CCCDatabaseConnectInfo.DefaultDatabaseDBInfo, DataSourceID, UserProps, IncludeDataSourceOptions)

				End Try

			Else

				Try
					Dim DBInfo As CCCDatabaseConnectInfo = CCCDatabaseConnectInfo.DefaultDatabaseDBInfo

					' e.g. Person History
					' Data Being stored in CCCMessageStore, but is being looked for in the CCCMessageStore database which is WRONG.
					' This data is being linked to Persons (from the CCC main system database.
					If DBInfo IsNot LookupDBInfo Then
						ds = FindDataSourceDataSetForDataSourceID(DBInfo, DataSourceID, UserProps, IncludeDataSourceOptions)
					End If
				Catch ex As Exception
					ds = Nothing
				End Try

				' The main system database is the last resort in both branches, and exceptions
				' from it are not caught.
				If ds Is Nothing Then
					ds = FindDataSourceDataSetForDataSourceID(CCCDatabaseConnectInfo.MainSystemDatabaseDBInfo, DataSourceID, UserProps, IncludeDataSourceOptions)
				End If

			End If

		Else
			' If no Database is provided ALWAYS look for data sources in the main application database.
			Try
				ds = FindDataSourceDataSetForDataSourceID(CCCDatabaseConnectInfo.DefaultDatabaseDBInfo, DataSourceID, UserProps, IncludeDataSourceOptions)

			Catch ex As Exception
				ds = Nothing
			End Try

			If ds Is Nothing Then
				ds = FindDataSourceDataSetForDataSourceID(CCCDatabaseConnectInfo.MainSystemDatabaseDBInfo, DataSourceID, UserProps, IncludeDataSourceOptions)
			End If

		End If

		If ds IsNot Nothing Then

			' Remove links that have no DataSourceLinkID
			Dim TobeRemoved As CCC_DataSource_LinkRow() = ds.Links.Select.Where(Function(r As CCC_DataSource_LinkRow) r.DataSourceLinkID Is Nothing).ToArray
			If TobeRemoved.Length > 0 Then
				ds.Links.RemoveRows(TobeRemoved)
			End If

		End If

		Return ds

	End Function

	Public Overridable Sub AddVirtualColumnsToDataSource(DataSource As CCCDataSourceDataSet, DBInfo As CCCDatabaseConnectInfo)

		If DataSource.DataSourceRow IsNot Nothing AndAlso DBInfo IsNot Nothing Then

			' The data source's own ID is written as a quoted literal, so every row reports
			' the same TableDataSourceID.
			AddCAFExpressionColumn(DataSource, "TableDataSourceID", "'" & DataSource.DataSourceRow.DataSourceID.ToString() & "'", GetType(Guid), "", "Data SourceID used to join Data to the context panels", DBInfo).IsVisible = False

			Dim PKColumns As IEnumerable(Of CCC_DataSource_ColumnRow) = DataSource.Columns.GetPrimaryKeyColumns()

			' The audit trail table gets no where-clause column of its own.
			If PKColumns.Count() > 0 AndAlso DataSource.DataSourceRow.DataSourceName <> "_CCC_AuditTrail" Then

				Dim WhereClause As String = ""
				WhereClause &= "CONCAT('"

				For Each PKColumn As CCC_DataSource_ColumnRow In PKColumns

					' WhereClause starts as "CONCAT('", which is 8 characters, so a longer
					' value means a key column has already been written and the next one needs
					' " AND ". For an Integer key A and a String key B, the finished
					' expression is CONCAT('[A] = ', [A], ' AND [B] = ''', [B], ''''), which
					' evaluates to text such as [A] = 5 AND [B] = 'x'.
					If Len(WhereClause) > 8 Then
						WhereClause &= " AND "
					End If

					Dim ColumnType As Type = CCCFieldLibrary.FENSALIXConvertDataTypeFromString(PKColumn.CodeDataType)
					Dim ColumnValue As String = "[" & PKColumn.DataSourceColumnName & "]"
					Dim Quote As String = ""
					' Only String and Guid keys are quoted in the generated clause. The
					' doubled quote "''" is how one quote is written inside the SQL string
					' literal that CONCAT builds.
					If ColumnType Is GetType(String) OrElse ColumnType Is GetType(Guid) Then
						Quote = "''"
					End If

					WhereClause &= "[" & PKColumn.DataSourceColumnName & "] = "
					WhereClause &= Quote
					WhereClause &= "', " & ColumnValue & ", '"
					WhereClause &= Quote

				Next

				WhereClause &= "')"

				Dim AuditColumn As CCC_DataSource_ColumnRow = AddCAFExpressionColumn(DataSource, "AuditTrailWhereClause", WhereClause, GetType(String), "", "String used To join Data to the Audit Records", DBInfo)
				AuditColumn.IsVisible = False
				' Long enough for composite keys whose generated clause exceeds the default
				' text length.
				AuditColumn.MaxTextLength = 4000

			End If

			If PKColumns.Count() > 0 Then

				Dim PKValues As String = "CONCAT("

				For Each PKColumn As CCC_DataSource_ColumnRow In PKColumns
					' "CONCAT(" is 7 characters, so a longer value means a key column is
					' already present and a separator is needed. For keys A and B this builds
					' CONCAT([A], ', ', [B], ''), which gives "5, x". A single key gives
					' CONCAT([A], ''), which is just the value as text.
					If PKValues.Length > 7 Then
						PKValues &= ", ', ', "
					End If
					PKValues &= "[" & PKColumn.DataSourceColumnName & "]"
				Next

				PKValues &= ", '')"

				AddCAFExpressionColumn(DataSource, "TableSinglePKValue", PKValues, GetType(String), "", "All the Primary Key Values of each row converted to a String (VARCHAR) and added next to each other separated by comma and used to join Data to the context panels and other parts of the syste,", DBInfo)

			End If

			If DataSource.DataSourceRow.SupportsNotes Then
				AddVirtualColumnsToDataSource_Notes(DataSource, DBInfo)
			End If

			' Attachment counts are added only when reading from the main system database and
			' the data source belongs to it, either with a blank database name or with the
			' main database's name.
			If CountOfAttachmentsAvailableForEachDataRow AndAlso DBInfo Is CCCDatabaseConnectInfo.MainSystemDatabaseDBInfo Then
				If Len(DataSource.DataSourceRow.DatabaseName) = 0 OrElse String.Equals(DataSource.DataSourceRow.DatabaseName, CCCDatabaseConnectInfo.MainSystemDatabaseDBInfo.LogicalDatabaseName, StringComparison.OrdinalIgnoreCase) Then
					AddVirtualColumnsToDataSource_Attachments(DataSource, DBInfo)
				End If
			End If

			AddVirtualColumnsToDataSource_SnapshotID(DataSource, DBInfo)

			' The constant 1 gives a per-row count that sums to the number of rows.
			AddCAFExpressionColumn(DataSource, "RecordCount", "1", GetType(Integer), "", "", DBInfo)

			' The virtual columns are accepted so they are not treated as pending inserts when
			' the definition is used later.
			DataSource.AcceptChanges()

		End If

	End Sub

	Public Overridable Sub AddVirtualLinksToDataSource(DataSource As CCCDataSourceDataSet, DBInfo As CCCDatabaseConnectInfo)

		AddVirtualLinksToDataSource_AuditTrailWhereClause(DataSource)
		AddVirtualLinksToDataSource_Notes(DataSource)
		AddVirtualLinksToDataSource_Lists(DataSource)
		AddVirtualLinksToDataSource_Attachments(DataSource)

	End Sub

	Public Overridable Sub AddVirtualLinksToDataSource_AuditTrailWhereClause(ds As CCCDataSourceDataSet)

		Dim row As CCC_DataSourceRow = ds.DataSourceRow
		CCCObjectFactory.CreateObject(Of CCC_AuditTrailDataTable)()
		Dim AuditTrailDataSourceID As Guid = New Guid("64413ce9-3a19-418a-9772-cd4cbb8453b6")

		' The audit trail definition itself receives a link from every data-entry data source.
		' Any other source receives only its own link to the audit trail.
		If row.DataSourceID.GetValueOrDefault() = AuditTrailDataSourceID Then

			For Each dsRow As CCC_DataSourceRow In GetDataSourceList(False, ds.UserProps)
				If LooksLikeADataEntryDataSource(dsRow, False) Then
					AddVirtualLinksToDataSource_AuditTrailWhereClause_AddRow(dsRow, ds)
				End If
			Next

		ElseIf LooksLikeADataEntryDataSource(row, False) Then

			AddVirtualLinksToDataSource_AuditTrailWhereClause_AddRow(row, ds)

		End If

	End Sub

	Protected Overridable Function LooksLikeADataEntryDataSource(row As CCC_DataSourceRow, SinglePKOnly As Boolean) As Boolean

		' The audit trail and record attachment tables never count as data-entry sources,
		' which keeps them from linking to themselves.
		If row.DataSourceName = "_CCC_AuditTrail" OrElse row.DataSourceName = "_CCC_RecordAttachment" Then
			Return False
		End If

		If Len(row.SQLText) > 0 Then
			Return False
		End If

		If Not row.IsFixed Then
			Return False
		End If

		' An unknown primary key count passes both key checks. Only a known count of 0, or a
		' known count other than 1 when SinglePKOnly is set, excludes the source.
		If row.CountOfPrimaryKeyColumns.HasValue AndAlso row.CountOfPrimaryKeyColumns = 0 Then
			Return False
		End If

		If SinglePKOnly AndAlso row.CountOfPrimaryKeyColumns.HasValue AndAlso row.CountOfPrimaryKeyColumns <> 1 Then
			Return False
		End If

		' The prefix test is ordinal and case-sensitive, so only names beginning with a
		' lower-case "v" are excluded.
		If row.DataSourceName.StartsWith("v", StringComparison.Ordinal) Then
			Return False
		Else
			Return True
		End If

	End Function

	Protected Overridable Sub AddVirtualLinksToDataSource_AuditTrailWhereClause_AddRow(row As CCC_DataSourceRow, ds As CCCDataSourceDataSet)

		Dim AuditTrailDataSourceID As Guid = New Guid("64413ce9-3a19-418a-9772-cd4cbb8453b6")

		' The link is added only if no link from this parent to the audit trail exists yet, so
		' repeated calls do not duplicate it.
		If ds.Links.Select().Where(Function(r As CCC_DataSource_LinkRow) r.ParentDataSourceID.GetValueOrDefault() = row.DataSourceID.GetValueOrDefault() AndAlso r.ChildDataSourceID.GetValueOrDefault() = AuditTrailDataSourceID).FirstOrDefault() Is Nothing Then

			Dim link As CCC_DataSource_LinkRow = ds.Links.NewRowCustomAdded()
			' A Guid string in the default format is 36 characters (8-4-4-4-12). The first 23
			' characters keep everything up to the last group, and only the 12-digit group is
			' replaced. A source ID aaaaaaaa-bbbb-cccc-dddd-eeeeeeeeeeee therefore gives the
			' link ID aaaaaaaa-bbbb-cccc-dddd-000000000011. The suffixes 11, 12, 13 and 14
			' keep the audit, note, list and attachment links of one data source distinct, and
			' the same source always gets the same link ID.
			link.DataSourceLinkID = New Guid(row.DataSourceID.Value.ToString().Substring(0, 23) & "-000000000011")
			link.ParentDataSourceID = row.DataSourceID
			link.ParentDataSource = row.Caption
			link.ParentDataSourceLinkCaption = row.Caption
			link.ParentDataSourceLinkName = row.DataSourceName
			' These parent key names carry the "_" prefix that AddCAFExpressionColumn puts on
			' every virtual column, so they point at TableDataSourceID and
			' AuditTrailWhereClause. Renaming either virtual column breaks this link.
			link.ParentKeyFields = "_TableDataSourceID,_AuditTrailWhereClause"
			link.ChildKeyFields = "DataSourceID,WhereClause"
			link.ChildDataSourceID = AuditTrailDataSourceID
			link.ChildDataSource = "Audit Trail"
			link.ChildDataSourceLinkCaption = "Audit Trail"
			link.ChildDataSourceLinkName = "AuditTrail"
			ds.Links.AddRow(link)

		End If

	End Sub

	Public Overridable Sub AddVirtualLinksToDataSource_Notes(ds As CCCDataSourceDataSet)

		Dim row As CCC_DataSourceRow = ds.DataSourceRow
		Dim NoteDataSourceID As Guid = New Guid("3c720795-5a6c-4189-8deb-aa8095571d50")

		If row.DataSourceID.GetValueOrDefault() = NoteDataSourceID Then

			For Each dsRow As CCC_DataSourceRow In GetDataSourceList(False, ds.UserProps)
				' Comparing a Nullable count with 1 yields Nothing when the count is unknown,
				' and If treats that as False. Unlike the attachment rule, sources with an
				' unknown key count get no note link.
				If dsRow.SupportsNotes AndAlso dsRow.IsFixed AndAlso dsRow.CountOfPrimaryKeyColumns = 1 Then
					AddVirtualLinksToDataSource_Notes_AddRow(dsRow, ds)
				End If
			Next

		ElseIf row.SupportsNotes AndAlso row.IsFixed AndAlso row.CountOfPrimaryKeyColumns = 1 Then

			AddVirtualLinksToDataSource_Notes_AddRow(row, ds)

		End If

	End Sub

	Public Overridable Sub AddVirtualLinksToDataSource_Notes_AddRow(row As CCC_DataSourceRow, dsToAddLinksTo As CCCDataSourceDataSet)

		Dim NoteDataSourceID As Guid = New Guid("3c720795-5a6c-4189-8deb-aa8095571d50")

		If dsToAddLinksTo.Links.Select().Where(Function(r As CCC_DataSource_LinkRow) r.ParentDataSourceID.GetValueOrDefault() = row.DataSourceID.GetValueOrDefault() AndAlso r.ChildDataSourceID.GetValueOrDefault() = NoteDataSourceID).FirstOrDefault() Is Nothing Then

			Dim link As CCC_DataSource_LinkRow = dsToAddLinksTo.Links.NewRowCustomAdded()
			link.DataSourceLinkID = New Guid(row.DataSourceID.Value.ToString().Substring(0, 23) & "-000000000012")
			link.ParentDataSourceID = row.DataSourceID
			link.ParentDataSource = row.Caption
			link.ParentDataSourceLinkCaption = row.Caption
			link.ParentDataSourceLinkName = row.DataSourceName
			' _TableSinglePKValue exists only when the data source has primary key columns.
			' The caller only links sources with exactly one key, so the value is that key's
			' text.
			link.ParentKeyFields = "_TableDataSourceID,_TableSinglePKValue"
			link.ChildKeyFields = "DataSourceID,RowPrimaryKeyValue"
			link.ChildDataSourceID = NoteDataSourceID
			link.ChildDataSource = "Note"
			link.ChildDataSourceLinkCaption = "Note"
			link.ChildDataSourceLinkName = "Note"
			dsToAddLinksTo.Links.AddRow(link)

		End If

	End Sub

	Public Overridable Sub AddVirtualLinksToDataSource_Attachments(ds As CCCDataSourceDataSet)

		Dim row As CCC_DataSourceRow = ds.DataSourceRow
		Dim AttachmentDataSourceID As Guid = New Guid("5cb8229f-911c-4379-9018-3eec5df61544")

		If row.DataSourceID.GetValueOrDefault() = AttachmentDataSourceID Then

			For Each dsRow As CCC_DataSourceRow In GetDataSourceList(False, ds.UserProps)
				If LooksLikeADataEntryDataSource(dsRow, True) Then
					AddVirtualLinksToDataSource_Attachments_AddRow(dsRow, ds)
				End If
			Next

		ElseIf LooksLikeADataEntryDataSource(row, True) Then

			AddVirtualLinksToDataSource_Attachments_AddRow(row, ds)

		End If

	End Sub

	Public Overridable Sub AddVirtualLinksToDataSource_Attachments_AddRow(row As CCC_DataSourceRow, dsToAddLinksTo As CCCDataSourceDataSet)

		Dim AttachmentDataSourceID As Guid = New Guid("5cb8229f-911c-4379-9018-3eec5df61544")

		If dsToAddLinksTo.Links.Select().Where(Function(r As CCC_DataSource_LinkRow) r.ParentDataSourceID.GetValueOrDefault() = row.DataSourceID.GetValueOrDefault() AndAlso r.ChildDataSourceID.GetValueOrDefault() = AttachmentDataSourceID).FirstOrDefault() Is Nothing Then

			Dim link As CCC_DataSource_LinkRow = dsToAddLinksTo.Links.NewRowCustomAdded()
			link.DataSourceLinkID = New Guid(row.DataSourceID.Value.ToString().Substring(0, 23) & "-000000000014")
			link.ParentDataSourceID = row.DataSourceID
			link.ParentDataSource = row.Caption
			link.ParentDataSourceLinkCaption = row.Caption
			link.ParentDataSourceLinkName = row.DataSourceName
			link.ParentKeyFields = "_TableDataSourceID,_TableSinglePKValue"
			link.ChildKeyFields = "DataSourceID,RowPrimaryKeyValue"
			link.ChildDataSourceID = AttachmentDataSourceID
			link.ChildDataSource = "Attachment"
			link.ChildDataSourceLinkCaption = "Attachment"
			link.ChildDataSourceLinkName = "Attachment"
			dsToAddLinksTo.Links.AddRow(link)

		End If

	End Sub

	Public Overridable Sub AddVirtualLinksToDataSource_Lists(ds As CCCDataSourceDataSet)

		Dim row As CCC_DataSourceRow = ds.DataSourceRow
		Dim ListDataSourceID As Guid = New Guid("3619d3b8-aa7e-4839-a7b5-d85b5c411b70")

		If row.DataSourceID.GetValueOrDefault() = ListDataSourceID Then

			For Each dsRow As CCC_DataSourceRow In GetDataSourceList(False, ds.UserProps)
				' As with notes, only fixed sources that support lists and have a known single
				' primary key are linked.
				If dsRow.SupportsLists AndAlso dsRow.IsFixed AndAlso dsRow.CountOfPrimaryKeyColumns = 1 Then
					AddVirtualLinksToDataSource_Lists_AddRow(dsRow, ds)
				End If
			Next

		ElseIf row.SupportsLists AndAlso row.IsFixed AndAlso row.CountOfPrimaryKeyColumns = 1 Then

			AddVirtualLinksToDataSource_Lists_AddRow(row, ds)

		End If

	End Sub

	Public Overridable Sub AddVirtualLinksToDataSource_Lists_AddRow(row As CCC_DataSourceRow, dsToAddLinksTo As CCCDataSourceDataSet)

		Dim ListDataSourceID As Guid = New Guid("3619d3b8-aa7e-4839-a7b5-d85b5c411b70")

		If dsToAddLinksTo.Links.Select().Where(Function(r As CCC_DataSource_LinkRow) r.ParentDataSourceID.GetValueOrDefault() = row.DataSourceID.GetValueOrDefault() AndAlso r.ChildDataSourceID.GetValueOrDefault() = ListDataSourceID).FirstOrDefault() Is Nothing Then

			Dim link As CCC_DataSource_LinkRow = dsToAddLinksTo.Links.NewRowCustomAdded()
			link.DataSourceLinkID = New Guid(row.DataSourceID.Value.ToString().Substring(0, 23) & "-000000000013")
			link.ParentDataSourceID = row.DataSourceID
			link.ParentDataSource = row.Caption
			link.ParentDataSourceLinkCaption = row.Caption
			link.ParentDataSourceLinkName = row.DataSourceName
			link.ParentKeyFields = "_TableDataSourceID,_TableSinglePKValue"
			' List links join the parent's ID and key value to ListDataSourceID and
			' KeyColumn1Value, instead of to the DataSourceID and RowPrimaryKeyValue pair that
			' notes and attachments use.
			link.ChildKeyFields = "ListDataSourceID,KeyColumn1Value"
			link.ChildDataSourceID = ListDataSourceID
			link.ChildDataSource = "List"
			link.ChildDataSourceLinkCaption = "List"
			link.ChildDataSourceLinkName = "List"
			dsToAddLinksTo.Links.AddRow(link)

		End If

	End Sub

	Public Shared ReadOnly Property ListOfAddedExpressionColumns() As String()
		Get
			Return New String() {"_CountOfNotes",
								"_CountOfAlertNotes",
								"_CountOfConfidentialNotes",
								"_CountOfToDoNotes",
								"_CountOfCompleteNotes",
								"_AllNotes",
								"_AlertNotes",
								"_CountOfAttachments",
								"SnapshotID"}
		End Get
	End Property

	''' <summary>
	''' When overriding note that you must always include the correct ColumnName fields or column clash can occur during run-time and your system will look stuck as the error messages will appear every time the page loads.
	''' Note - you should always override this and use DataSource.Columns.Where(Function(dsc) dsc.DataSourceColumnName.Equals(xxx)).Count = 0 to certain you don't have a column clash.
	''' </summary>
	''' <param name="DataSource"></param>
	''' <param name="DBInfo"></param>
	''' <remarks></remarks>
	Protected Overridable Sub AddVirtualColumnsToDataSource_SnapshotID(DataSource As CCCDataSourceDataSet, DBInfo As CCCDatabaseConnectInfo)

		Dim AddSnapshotIDColumn As Boolean
		' The new offline code only recognises "_SnapshotID" as an existing snapshot column.
		' The old code also accepts "SnapshotID". In either case a matching column stops the
		' virtual one from being added.
		If CCCOfflineDataLibrary.GetUseNewOfflineCode() Then
			AddSnapshotIDColumn = (DataSource.Columns.Select.Where(Function(dsc As CCC_DataSource_ColumnRow) dsc.DataSourceColumnName.Equals("_SnapshotID", StringComparison.OrdinalIgnoreCase)).Count() = 0)
		Else
			AddSnapshotIDColumn = (DataSource.Columns.Select.Where(Function(dsc As CCC_DataSource_ColumnRow) dsc.DataSourceColumnName.Equals("SnapshotID", StringComparison.OrdinalIgnoreCase) OrElse dsc.DataSourceColumnName.Equals("_SnapshotID", StringComparison.OrdinalIgnoreCase)).Count() = 0)
		End If

		If AddSnapshotIDColumn Then
			AddCAFSnapshotIDExpressionColumn(DataSource, DataSource.DataSourceRow.DataSourceAvailability.GetValueOrDefault(), DBInfo)
		End If

	End Sub

	Protected Overridable Sub AddVirtualColumnsToDataSource_Notes(DataSource As CCCDataSourceDataSet, DBInfo As CCCDatabaseConnectInfo)

		AddCAFNotesExpressionColumn(DataSource, "CountOfNotes", "0", GetType(Integer), "Count Of Notes against this row Of data (Notes added from Notes context panel)", DBInfo)
		AddCAFNotesExpressionColumn(DataSource, "CountOfAlertNotes", "0", GetType(Integer), "Count Of Notes ticked As 'Is Alert' against this row of data (Notes added from Notes context panel)", DBInfo)
		AddCAFNotesExpressionColumn(DataSource, "CountOfConfidentialNotes", "0", GetType(Integer), "Count of Notes ticked as 'Is Confidential' against this row of data (Notes added from Notes context panel)", DBInfo)
		AddCAFNotesExpressionColumn(DataSource, "CountOfToDoNotes", "0", GetType(Integer), "Count of Notes NOT ticked as 'Is Complete' against this row of data (Notes added from Notes context panel)", DBInfo)
		AddCAFNotesExpressionColumn(DataSource, "CountOfCompleteNotes", "0", GetType(Integer), "Count of Notes ticked as 'Is Complete' against this row of data (Notes added from Notes context panel)", DBInfo)
		AddCAFNotesExpressionColumn(DataSource, "AllNotes", Nothing, GetType(String), "Text added together from all the none confidential Notes against this row of data, ordered by created date (Notes added from Notes context panel)", DBInfo)
		AddCAFNotesExpressionColumn(DataSource, "AlertNotes", Nothing, GetType(String), "Text added together from all none confidential Notes ticked as 'Is Alert' against this row of data, ordered by created date (Notes added from Notes context panel)", DBInfo)

	End Sub

	Protected Overridable Sub AddVirtualColumnsToDataSource_Attachments(DataSource As CCCDataSourceDataSet, DBInfo As CCCDatabaseConnectInfo)

		' If the MessageStore database is used, then we explicitly need to load the Messages.
		Dim MessageStoreConnectInfo = CCCDatabaseConnectInfoList.FindDatabaseConnectInfo("CCCMessageStore")
		' Attachment counts exist only when a "CCCMessageStore" connection is configured,
		' because the count reads _CCC_RecordAttachment from that database.
		If MessageStoreConnectInfo IsNot Nothing Then

			Dim cccMessageStoreDatabaseName As String = "<SystemValue:MessageStoreDatabase>"

			Dim DataSourceID As Guid = DataSource.DataSourceRow.DataSourceID.Value
			Dim PKColumns As IEnumerable(Of CCC_DataSource_ColumnRow) = DataSource.Columns.GetPrimaryKeyColumns()
			Dim TableSQLName As String = SQLLanguageWriter.SQLLanguageFormatter.GetDBObjectAlias(DataSource, False)
			TableSQLName = SQLLanguageWriter.SQLLanguageFormatter.FormatDBObjectName(TableSQLName)

			Dim exp As String
			' Only single-key data sources get a real count. Every other source gets a NULL
			' expression, so the column still exists with the same type.
			If PKColumns IsNot Nothing AndAlso PKColumns.Count = 1 Then

				' The key is cast to VARCHAR(100) to match RowPrimaryKeyValue, and COLLATE
				' Database_Default lets the comparison work across databases. The tags in
				' angle brackets are left for later expansion.
				exp = "(SELECT COUNT(*) FROM [" & cccMessageStoreDatabaseName & "].[dbo].[_CCC_RecordAttachment] RA WHERE RA.DataSourceID='" & DataSourceID.ToString & "' AND RA.[RowPrimaryKeyValue] = CAST(" & TableSQLName & ".[" & PKColumns.ElementAtOrDefault(0).DataSourceColumnName & "] AS VARCHAR(100)) COLLATE Database_Default <AddTenantLink:[_CCC_RecordAttachment]," & TableSQLName & "> ) "

			Else

				exp = "Null"

			End If

			AddCAFExpressionColumn(DataSource, "CountOfAttachments", exp, GetType(Integer), "Attachments", "Count of Attachments against this row of data (Attachments added from the Attachments context panel)", DBInfo)

		End If

	End Sub

	Protected Overridable Function AddCAFSnapshotIDExpressionColumn(DataSource As CCCDataSourceDataSet, DataSourceAvailability As DataToUse, DBInfo As CCCDatabaseConnectInfo) As CCC_DataSource_ColumnRow

		Dim ccc_ds_col As CCC_DataSource_ColumnRow

		If DBInfo IsNot Nothing AndAlso DBInfo.DoesDatabaseUseSnapshotIDs() Then

			Dim SQLExpression As String = "NULL"	' Default to NULL Value as a Snapshot ID.
			' An availability of 0 gives snapshot 0. Every other availability defaults to
			' NULL.
			If DataSourceAvailability = 0 Then
				SQLExpression = "0"
			End If

			ccc_ds_col = AddCAFExpressionColumn(DataSource, "SnapshotID", SQLExpression, GetType(Integer), "Snapshot", Nothing, DBInfo)
			ccc_ds_col.AlternativeCaption = "Snapshot"
			ccc_ds_col.DescriptiveText = "Used to select copies of snapshotted data for use in Reports."
			ccc_ds_col.LookupType = LookupType.UseLookupDataSource
			ccc_ds_col.LookupDataSourceName = "_CCC_DataSource_OfflineInfo"
			ccc_ds_col.LookupDataSourceColumnName = "SnapshotID"
			ccc_ds_col.IsVisible = False

		Else

			' NOTE: In this case we can't always guarantee that a SnapshotID data is available, because the Offline was turned off and is still off.

			Dim SQLExpression As String = "0"
			ccc_ds_col = AddCAFExpressionColumn(DataSource, "SnapshotID", SQLExpression, GetType(Integer), "Snapshot", Nothing, DBInfo)
			ccc_ds_col.IsVisible = False
			ccc_ds_col.UseOfflineOrOnlineData = DataToUse.OnlineOnly

		End If

		Return ccc_ds_col

	End Function

	Protected Overridable Function AddCAFNotesExpressionColumn(DataSource As CCCDataSourceDataSet,
	  ColumnName As String,
	  NullValueExpression As String,
	  DataType As Type,
	  DescriptiveText As String,
	  DBInfo As CCCDatabaseConnectInfo) As CCC_DataSource_ColumnRow

		Dim DataSourceID As Guid = DataSource.DataSourceRow.DataSourceID.Value
		Dim PKColumns As IEnumerable(Of CCC_DataSource_ColumnRow) = DataSource.Columns.GetPrimaryKeyColumns()
		Dim TableSQLName As String = SQLLanguageWriter.SQLLanguageFormatter.GetDBObjectAlias(DataSource, False)
		TableSQLName = SQLLanguageWriter.SQLLanguageFormatter.FormatDBObjectName(TableSQLName)

		Dim ExpressionText As String
		' Only single-key data sources get a subquery, and it must return at most one row from
		' _CCC_vNoteInfo. ColumnName is both the selected view column and the name of the
		' virtual column.
		If PKColumns IsNot Nothing AndAlso PKColumns.Count = 1 Then
			' Need 3 parameters: the tag for the DB Name, The tag for the TableName of the Data Source and the Column Name of the PK Column.

			' The  expression *must* only return one record.

			Dim cccMainDatabaseName As String = "<SystemValue:MainDatabase>"
			ExpressionText = "(SELECT " & ColumnName & " FROM [" & cccMainDatabaseName & "].dbo.[_CCC_vNoteInfo] WHERE DataSourceID='" & DataSourceID.ToString & "' AND [RowPrimaryKeyValue] = CAST(" & TableSQLName & ".[" & PKColumns.ElementAtOrDefault(0).DataSourceColumnName & "] AS VARCHAR(100)) <AddTenantLink: [_CCC_vNoteInfo]," & TableSQLName & "> )"

			' Count columns are wrapped in IsNull with "0" so rows without notes show 0. Text
			' columns pass Nothing and stay NULL.
			If Len(NullValueExpression) > 0 Then
				ExpressionText = "IsNull(" & ExpressionText & "," & NullValueExpression & ")"
			End If
		Else
			ExpressionText = "Null"
		End If

		Return AddCAFExpressionColumn(DataSource, ColumnName, ExpressionText, DataType, "Notes", DescriptiveText, DBInfo)

	End Function

	Protected Overridable Function GetTextAlignForDataType(typ As Type) As TextAlign?

		If typ Is GetType(Integer) Then
			Return TextAlign.Right
		Else
			Return Nothing
		End If

	End Function

	Public Function AddCAFExpressionColumn(DataSource As CCCDataSourceDataSet,
	ColumnName As String,
	ColumnExpression As String,
	DataType As Type,
	ColumnCategoryText As String,
	DescriptiveText As String,
	DBInfo As CCCDatabaseConnectInfo) As CCC_DataSource_ColumnRow

		' Expressions are written in SQL Server syntax and converted only when the main system
		' database is MySQL.
		If DBInfo.GetProviderType() = CCCDatabaseConnectInfo.ProviderType.MySQL Then

			ColumnExpression = CCCObjectFactory.CreateObject(Of CCCChangeSQLServerIntoMySQL)().ConvertSQLServerIntoMySQL(ColumnExpression, False)	' MySQL syntax

		End If

		Dim ds_col As CCC_DataSource_ColumnRow =
	DataSource.Columns.New_CCC_DataSource_ColumnRow("_" & ColumnName, ColumnExpression, DataType)
		ds_col.Caption = CCCStringLibrary.ChangeNameToFriendlyName(ColumnName)
		ds_col.ColumnCategoryText = ColumnCategoryText
		ds_col.DescriptiveText = DescriptiveText

		ds_col.GenerateCode = GenerateCode.DynamicallyAddedColumn

		' Try to default the alignment if appropriate
		Dim TextAlign As TextAlign? = GetTextAlignForDataType(DataType)
		' Only Integer columns get a default alignment (right), so counts line up.
		If TextAlign.HasValue Then
			ds_col.TextAlignID = TextAlign.Value
		End If

		DataSource.Columns.AddRow(ds_col)

		Return ds_col

	End Function

	Protected Overridable Function GetListOfFieldsCore(DataSourceDefinition As CCCDataSourceDataSet, blnIgnoreHiddenFields As Boolean, blnIncludeDataTag As Boolean) As String()

		CCCCheck.CheckCondition(DataSourceDefinition IsNot Nothing AndAlso DataSourceDefinition.Columns.Count > 0, "DataSourceDefinition must contain at least one column")

		Dim result As List(Of String) = New List(Of String)

		For Each Column As CCC_DataSource_ColumnRow In DataSourceDefinition.Columns.SelectOrdered

			' Hidden columns are skipped only when blnIgnoreHiddenFields is set. Names are
			' converted to friendly form, for example wrapped as "<data:Name>" when the data
			' tag is requested.
			If blnIgnoreHiddenFields = False OrElse CCCDataViewDataSet.IsValidAvailableColumn(Column, Nothing) Then
				If blnIncludeDataTag Then
					result.Add(String.Format("<data:{0}>", CCCStringLibrary.ChangeNameToFriendlyName(Column.DataSourceColumnName, False, False)))
				Else
					result.Add(String.Format("{0}", CCCStringLibrary.ChangeNameToFriendlyName(Column.DataSourceColumnName, False, False)))
				End If
			End If
		Next

		Return result.ToArray()

	End Function

#Region " GetFieldLevelPermissions "

	Private Shared m_DefaultValueForFieldLevelPermissionsOnColumns As AllowPermissions?

	Public Function GetDefaultValueForFieldLevelPermissionsOnColumns() As AllowPermissions

		' The value is read at most once per process after a successful query. A failure
		' caches ViewEdit, and an empty result leaves the cache unset, so the next call
		' queries again and this call returns the enum's zero value.
		If m_DefaultValueForFieldLevelPermissionsOnColumns Is Nothing Then

			' Now lets determine the AllowPermissions for FieldLevelPermissions in the CCC DataSOurce Columns (no DB access until you need it)

			Try

				' Make sure that it is never stored in the USer Database etc.
				Dim DBInfo As CCCDatabaseConnectInfo = CCCDatabaseConnectInfo.MainSystemDatabaseDBInfo

				Using tx As CCCTransactionScope = New CCCTransactionScope(DBInfo, TransactionScopeOption.Suppress)

					Dim SQLLangFormatter As CCCSQLLanguageFormatter = CCCSQLLanguageFormatter.CreateLanguageFormatter(tx.DBInfo)

					Dim params As CCCDataCommandParameters = New CCCDataCommandParameters("", CommandType.Text, "_CCC_DataSource", Nothing)
					params.CommandText = "SELECT AllowPermissions FROM [dbo].[_CCC_DataSource_Column] " & SQLLangFormatter.SQLServerNOLOCKHint & " WHERE [_CCC_DataSource_Column].DataSourceID = '8036DF65-0E3F-412E-A0FC-AC5DF3D734E6' AND [_CCC_DataSource_Column].DataSourceColumnName = 'AllowPermissions'"

					m_DefaultValueForFieldLevelPermissionsOnColumns = DataCommandLibrary.CommandExecuteScalar(Of AllowPermissions?)(params)

					tx.Complete()

				End Using

			Catch ex As Exception
				' The Framework version does not have this column assigned yet (We must be loading the core CCC DataSources.
				m_DefaultValueForFieldLevelPermissionsOnColumns = AllowPermissions.ViewEdit
			End Try

		End If

		Return m_DefaultValueForFieldLevelPermissionsOnColumns.GetValueOrDefault()

	End Function

#End Region

#Region " DataSource DLL Embedded DataSources "

	Private Shared m_blnHasDataSourcesLoadedFromDLLs As Boolean = False

	''' <summary>
	''' This next block of code loads in extra DataSources from DLLs.
	''' </summary>
	''' <param name="DataSourceID"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function EnsureDataSourcesLoadedFromDLLs(Optional DataSourceID As Guid? = Nothing) As Boolean


		' DLL data sources are never loaded at design time. Otherwise they load once, and the
		' flag is only set after a load that did not throw.
		If CCCEnvironmentLibrary.IsDesignTime() = False AndAlso m_blnHasDataSourcesLoadedFromDLLs = False Then

			' Ensure that Embeded Data Sources have all been loaded into the m_lstAvailableMetaDatas list
			GetInstance().LoadDataSourcesLoadedFromDLLs()

			' Only Attempt to load the data sources once.
			m_blnHasDataSourcesLoadedFromDLLs = True

		End If

		' Returns True only for an ID that belongs to a DLL-embedded data source. A Nothing ID
		' always gives False.
		If DataSourceID IsNot Nothing AndAlso m_lstDataSourcesFromDLLs.Keys.Contains(DataSourceID.Value) Then
			Return True
		End If

		Return False

	End Function

	Protected Shared m_lstDataSourcesFromDLLs As FENSALIXMetaDataList(Of CCCDataSourceDataSet) = New FENSALIXMetaDataList(Of CCCDataSourceDataSet)()
	Protected Shared m_lstFixedDataSources As ConcurrentDictionary(Of Guid, CCCDataSourceDataSet) = New ConcurrentDictionary(Of Guid, CCCDataSourceDataSet)()
	Private Shared m_IsAlreadyLoadingFromDLL As Boolean

	Protected Overridable Sub LoadDataSourcesLoadedFromDLLs()

		If m_IsAlreadyLoadingFromDLL Then Exit Sub

		Try
			m_IsAlreadyLoadingFromDLL = True
			' The list is cleared before refilling, so a reload replaces the embedded sources
			' instead of adding to them.
			m_lstDataSourcesFromDLLs.Clear()

			LoadDataSourcesLoadedFromDLLsInner(m_lstDataSourcesFromDLLs)

			Return

		Catch ex As Exception
			Throw
		Finally
			m_IsAlreadyLoadingFromDLL = False
		End Try

	End Sub

	Protected Overridable Sub LoadDataSourcesLoadedFromDLLsInner(DataSourcesFromDLLs As FENSALIXMetaDataList(Of CCCDataSourceDataSet))

		Dim lstAssemblies As List(Of Assembly) = CCCObjectFactory.FindAssemblies(AssemblyType.Business)

		' CCC Business Project Assembly Name is always CCCLanguageDefinitions
		Dim CCCAssembly As Assembly = GetType(CCC_DataSourceDataTable).Assembly
		' The assembly holding CCC_DataSourceDataTable is always scanned, even when it is not
		' among the business assemblies found.
		If Not lstAssemblies.Contains(CCCAssembly) Then
			lstAssemblies.Add(CCCAssembly)
		End If

		For Each AppAssembly As Assembly In lstAssemblies
			CCCDLLDataSourceLoader.InitMetaDataFromDLL(DataSourcesFromDLLs, AppAssembly)
		Next AppAssembly

	End Sub

#End Region

	Protected Overridable Function LoadValidationRulesCore(DataSourceID As Guid, Optional UserProps As CCCUserProps = Nothing) As CCCDataValidationRuleDataSet

		Dim dsDefinition As CCCDataValidationRuleDataSet = Nothing

		' Always Load the Validation Rules from the Main database (this is where they will be located unless someone has added rules to another database explicitly on a Data Source in another database.
		' This only ever happens when adding extra CAF databases, which would typically not have much in the way of extra validation rules.

		Dim DBInfo As CCCDatabaseConnectInfo = CCCDatabaseConnectInfo.DefaultDatabaseDBInfo

		If DBInfo IsNot Nothing Then

			' First of all wrap everything in a transaction with no transaction.

			Using tx As CCCTransactionScope = New CCCTransactionScope(DBInfo, TransactionScopeOption.Suppress)

				dsDefinition = New CCCDataValidationRuleDataSet()

				' Constraints are turned off before filling, so rows that break the schema's
				' constraints still load.
				dsDefinition.EnforceConstraints = False

				Dim Params As CCCDataCommandParameters = New CCCDataCommandParameters("_CCC_DataValidationRulesGet", CommandType.StoredProcedure, "_CCC_DataValidationRule", Nothing)

				Params.AddParameter("@DataSourceID", DataSourceID)

				DataCommandLibrary.CommandExecuteFillDataSet(Params, dsDefinition, New DataTable() {dsDefinition.ValidationRule, dsDefinition.View, dsDefinition.Filters})

				CCCDataSetLibrary.MakeDataSetReadOnly(dsDefinition)

				tx.Complete()

			End Using

		End If

		' Returns Nothing only when there is no default database. An ID with no rules gives an
		' empty read-only dataset.
		Return dsDefinition

	End Function

#End Region

#Region " Import Methods "

	Protected Overridable Function LoadImportCore(ImportID As Guid, Optional UserProps As CCCUserProps = Nothing) As CCCFileImportDefinitionDataSet

		Dim dsDefinition As CCCFileImportDefinitionDataSet


		' Always Load the Import from the Main database (this is where they will be located unless someone has added an Import explicitly for a Different Database, in which case the DB Info should 
		' be passed in or an instaneleveloverride can be called in the overriding method of this method.
		Using tx As CCCTransactionScope = New CCCTransactionScope(CCCDatabaseConnectInfo.DefaultDatabaseDBInfo, TransactionScopeOption.Suppress)

			dsDefinition = New CCCFileImportDefinitionDataSet()

			Dim Params As CCCDataCommandParameters = New CCCDataCommandParameters("_CCC_ImportDefinitionGet", CommandType.StoredProcedure, "_CCC_FileImportDefinition", Nothing)

			Params.AddParameter("@ImportID ", ImportID)

			DataCommandLibrary.CommandExecuteFillDataSet(Params, dsDefinition, New DataTable() {dsDefinition.ImportDefinition, dsDefinition.LineFormats, dsDefinition.Fields, dsDefinition.ImportType})

			' An import with no definition row comes back as Nothing, and GetImport turns that
			' into a CCCBusinessException.
			If dsDefinition.ImportDefinition.Count = 0 Then
				dsDefinition = Nothing
			Else

				CCCDataSetLibrary.MakeDataSetReadOnly(dsDefinition)

			End If

			tx.Complete()

		End Using

		Return dsDefinition

	End Function

	Protected Overridable Function GetImportListCore() As CCC_FileImportDefinitionDataTable

		Dim TableObj As CCC_FileImportDefinitionDataTable = CCCObjectFactory.CreateObject(Of CCC_FileImportDefinitionDataTable)

		Dim dv As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(TableObj)
		dv.Columns.AddAllColumns(False, False)
		TableObj.TableAdapter.Load(TableObj, dv)

		Return TableObj

	End Function

#End Region

#Region " ConfiguredTask Methods "

	Public Shared Function GetConfiguredTask(ConfiguredTaskID As Guid, Optional UserProps As CCCUserProps = Nothing) As CCCConfiguredTaskDataSet

		Dim ConfiguredTask As CCCConfiguredTaskDataSet = FindConfiguredTask(ConfiguredTaskID, UserProps)
		If ConfiguredTask Is Nothing Then
			Throw New CCCBusinessException("Unable to get ConfiguredTask definition for ConfiguredTaskID '" & ConfiguredTaskID.ToString() & "'")
		End If

		Return ConfiguredTask

	End Function

	Public Shared Function FindConfiguredTask(ConfiguredTaskID As Guid, Optional UserProps As CCCUserProps = Nothing) As CCCConfiguredTaskDataSet

		Return GetInstance().LoadConfiguredTaskCore(ConfiguredTaskID, UserProps)

	End Function

	Public Shared Function FindConfiguredTask(ConfiguredTaskName As String, Optional UserProps As CCCUserProps = Nothing) As CCCConfiguredTaskDataSet

		With GetInstance()

			Dim ConfiguredTaskID As Guid? = .FindConfiguredTaskIDCore(ConfiguredTaskName, UserProps)
			If ConfiguredTaskID.HasValue Then
				Return .LoadConfiguredTaskCore(ConfiguredTaskID.Value, UserProps)
			Else
				Return Nothing
			End If

		End With

	End Function

	Protected Overridable Function FindConfiguredTaskIDCore(ConfiguredTaskName As String, Optional UserProps As CCCUserProps = Nothing) As Guid?

		' NOTE: It is important to ignore the ConfiguredTask Permissions here because we may need the
		' ConfiguredTask ID for a ConfiguredTask that the current user would not normally have access to.
		Dim ConfiguredTask As CCC_Task_ConfiguredTaskRow = CCC_Task_ConfiguredTaskDataTable.FindConfiguredTask(ConfiguredTaskName, UserProps)
		If ConfiguredTask IsNot Nothing Then
			Return ConfiguredTask.ConfiguredTaskID
		Else
			Return Nothing
		End If

	End Function

	Protected Overridable Function LoadConfiguredTaskCore(ConfiguredTaskID As Guid, Optional UserProps As CCCUserProps = Nothing) As CCCConfiguredTaskDataSet

		Dim ConfiguredTask As CCCConfiguredTaskDataSet = CCCObjectFactory.CreateObject(Of CCCConfiguredTaskDataSet)()
		ConfiguredTask.UserProps = UserProps

		Dim sw As Stopwatch = Stopwatch.StartNew()

		Using tx As CCCTransactionScope = New CCCTransactionScope(CCCDatabaseConnectInfo.DefaultDatabaseDBInfo, TransactionScopeOption.Suppress)

			Dim Params As CCCDataCommandParameters = New CCCDataCommandParameters("_CCC_Task_ConfiguredTaskDefinitionGet", CommandType.StoredProcedure, Nothing, Nothing)
			Params.AddParameter("@ConfiguredTaskID ", ConfiguredTaskID)
			' View and Filters appear twice, with Nothing placeholders between them. The array
			' is positional, so each entry must stay at its index.
			DataCommandLibrary.CommandExecuteFillDataSet(Params, ConfiguredTask, New DataTable() {ConfiguredTask.Task, ConfiguredTask.TaskStep, ConfiguredTask.View, Nothing, ConfiguredTask.Filters, Nothing, Nothing, Nothing, Nothing, ConfiguredTask.View, Nothing, ConfiguredTask.Filters, Nothing, Nothing, Nothing, Nothing})

			If ConfiguredTask.Tables.Contains("CCC_DataView_Column") Then
				ConfiguredTask.Tables.Remove("CCC_DataView_Column")
			End If

			' A task with no Task row is returned as Nothing, and only a found task is made
			' read-only.
			If ConfiguredTask.Task.Count = 0 Then
				ConfiguredTask = Nothing
			Else

				ConfiguredTask.Task.MarkAllColumnsAsLoaded()

				CCCDataSetLibrary.MakeDataSetReadOnly(ConfiguredTask)

			End If

			tx.Complete()

		End Using

		CCCTrace.TraceMessage("Loaded ConfiguredTask Metadata from Database for ConfiguredTaskID " & ConfiguredTaskID.ToString(), sw)

		Return ConfiguredTask

	End Function

#End Region

#Region " Script Methods "

	Public Shared Function GetScript(ScriptID As Guid) As CCCScriptDataSet


		Dim Script As CCCScriptDataSet = FindScript(ScriptID)
		If Script Is Nothing Then
			Throw New CCCBusinessException("Unable to get Script definition for ScriptID '" & ScriptID.ToString() & "'")
		End If

		Return Script

	End Function

	Public Shared Function FindScript(ScriptID As Guid) As CCCScriptDataSet

		Return GetInstance().LoadScriptCore(ScriptID)

	End Function

	Protected Overridable Function LoadScriptCore(ScriptID As Guid) As CCCScriptDataSet

		Dim Script As CCCScriptDataSet = CCCObjectFactory.CreateObject(Of CCCScriptDataSet)

		Dim sw As Stopwatch = Stopwatch.StartNew()

		Using tx As CCCTransactionScope = New CCCTransactionScope(CCCDatabaseConnectInfo.DefaultDatabaseDBInfo, TransactionScopeOption.Suppress)

			Dim Params As CCCDataCommandParameters = New CCCDataCommandParameters("_CCC_Task_ScriptDefinitionGet", CommandType.StoredProcedure, "_CCC_Task_ScriptDefinition", Nothing)

			Params.AddParameter("@ScriptDefinitionID ", ScriptID)

			DataCommandLibrary.CommandExecuteFillDataSet(Params, Script, New DataTable() {Script.Script, Script.View, Nothing, Script.Filters, Nothing, Nothing, Nothing, Nothing})

			If Script.Tables.Contains("CCC_DataView_Column") Then
				Script.Tables.Remove("CCC_DataView_Column")
			End If

			' As with tasks, a missing script is Nothing, and only a found script is made
			' read-only.
			If Script.Script.Count = 0 Then
				Script = Nothing
			Else

				Script.Script.MarkAllColumnsAsLoaded()

				CCCDataSetLibrary.MakeDataSetReadOnly(Script)

			End If

			tx.Complete()

		End Using

		CCCTrace.TraceMessage("Loaded Script Metadata from Database for ScriptID " & ScriptID.ToString(), sw)

		Return Script

	End Function

#End Region

#Region " GetAzureADDataSource Methods "

	Public Shared Function GetAzureADDataSource(AzureADDataSourceID As Guid) As CCCAzureADDataSourceDataSet

		Dim azureadds As CCCAzureADDataSourceDataSet = FindAzureADDataSource(AzureADDataSourceID)
		If azureadds Is Nothing Then
			Throw New CCCBusinessException("Unable to get AzureAD DataSource definition for AzureADDataSourceID '" & AzureADDataSourceID.ToString() & "'")
		End If

		Return azureadds

	End Function

	Public Shared Function FindAzureADDataSource(AzureADDataSourceID As Guid) As CCCAzureADDataSourceDataSet

		Return GetInstance().LoadAzureADDataSource(AzureADDataSourceID)

	End Function

	Protected Overridable Function LoadAzureADDataSource(AzureADDataSourceID As Guid) As CCCAzureADDataSourceDataSet

		Dim ds As CCCAzureADDataSourceDataSet = CCCObjectFactory.CreateObject(Of CCCAzureADDataSourceDataSet)()

		Dim sw As Stopwatch = Stopwatch.StartNew()

		Using tx As CCCTransactionScope = New CCCTransactionScope(CCCDatabaseConnectInfo.DefaultDatabaseDBInfo, TransactionScopeOption.Suppress)

			Dim Params As CCCDataCommandParameters = New CCCDataCommandParameters("_CCC_AzureADDefinitionGet", CommandType.StoredProcedure, "_CCC_AzureADDefinition", Nothing)

			Params.AddParameter("@AzureADDataSourceID ", AzureADDataSourceID)

			'== FILL THE AZUREAD  DATASOURCE , OBJECTS (DATASOURCE COLUMNS)  VIEWS FILTERS AND SORTORDER
			DataCommandLibrary.CommandExecuteFillDataSet(Params, ds, New DataTable() {ds.AzureAD_DataSource, ds.Objects, ds.View, Nothing, ds.Filter, Nothing, Nothing, Nothing, Nothing})

			If ds.AzureAD_DataSource.Count = 0 Then
				ds = Nothing
			Else
				ds.AzureAD_DataSource.MarkAllColumnsAsLoaded()
				' Views are loaded before the dataset is made read-only, because no further
				' changes are possible afterwards.
				ds.LoadViews()
				CCCDataSetLibrary.MakeDataSetReadOnly(ds)
			End If

			tx.Complete()

		End Using

		CCCTrace.TraceMessage("Loaded AzureAD DataSource Metadata from Database for AzureADDataSourceID " & AzureADDataSourceID.ToString(), sw)

		Return ds

	End Function

#End Region

#Region " SystemValues "


	''' <summary>
	''' Modifies the System Values data before they are consumed by Code / reports.
	''' </summary>
	''' <remarks></remarks>
	Protected Overridable Sub UpdateSystemValuesCore(ByVal SystemValues As CCC_Reference_SystemValueDataTable)

		' These System Value should alwaysbe present
		UpdateSystemValuesCore_EnsureAdded(SystemValues, "maindatabase", False)
		' These rows always exist, even when the database table lacks them. The virtual column
		' expressions name the main and message store databases through <SystemValue:...>
		' tags.
		UpdateSystemValuesCore_EnsureAdded(SystemValues, "messagestoredatabase", False)
		UpdateSystemValuesCore_EnsureAdded(SystemValues, "offlinedatabase", False)

		For Each s As CCC_Reference_SystemValueRow In SystemValues

			' IDs are matched in lower case, so stored IDs may use any casing.
			Select Case s.SystemValueID.ToLower()

				Case "currentuser", "loggedonuser"

					s.SystemValue = CCCAuthenticationLibrary.GetUserNameForSystemValues()
					' Each computed value is accepted straight away, so it is not seen as a
					' pending change to save.
					s.AcceptChanges()

				Case "loggedonpcname"

					Dim strMachineName As String
					Try
						strMachineName = Environment.MachineName
						If strMachineName Is Nothing Then strMachineName = String.Empty
					Catch ex As Exception
						strMachineName = String.Empty
					End Try

					s.SystemValue = strMachineName
					s.AcceptChanges()

				Case "today", "date"
					' The date text is always written day/month/year, whatever the culture.
					' "now" uses the current culture's default format.
					s.SystemValue = CCCDateTimeLibrary.Today.ToString("dd/MM/yyyy")
					s.AcceptChanges()

				Case "now"
					s.SystemValue = CCCDateTimeLibrary.Now.ToString()
					s.AcceptChanges()

				Case "loggedonuseremail"

					Try

						' A user record that cannot be found, for example when nobody is
						' logged on, gives an empty value instead of an error.
						Dim User As CCC_SystemUserRow = CCC_SystemUserDataTable.GetCurrentUserRecordForSystemValues(SystemValues.UserProps)
						s.SystemValue = User.EmailAddress
						s.AcceptChanges()

					Catch ex As Exception
						' Allow not logged on situations
						s.SystemValue = ""
						s.AcceptChanges()
					End Try

				Case "loggedonuserforenames"

					Try

						Dim User As CCC_SystemUserRow = CCC_SystemUserDataTable.GetCurrentUserRecordForSystemValues(SystemValues.UserProps)
						s.SystemValue = User.FirstNames
						s.AcceptChanges()

					Catch ex As Exception
						' Allow not logged on situations
						s.SystemValue = ""
						s.AcceptChanges()
					End Try

				Case "loggedonusersurname"

					Try

						Dim User As CCC_SystemUserRow = CCC_SystemUserDataTable.GetCurrentUserRecordForSystemValues(SystemValues.UserProps)
						s.SystemValue = User.Surname
						s.AcceptChanges()

					Catch ex As Exception
						' Allow not logged on situations
						s.SystemValue = ""
						s.AcceptChanges()
					End Try

				Case "maindatabase"
					Dim DBInfo As CCCDatabaseConnectInfo = CCCDatabaseConnectInfo.MainSystemDatabaseDBInfo
					If DBInfo IsNot Nothing Then
						DBInfo = CCCDatabaseConnectInfo.GetAPIDBInfoWithDBSuffix(DBInfo, SystemValues.UserProps)
						' The physical name comes from the database mapped through
						' GetAPIDBInfoWithDBSuffix, so tenants with a suffix get their own
						' database name. A missing connection gives "<Unknown>".
						s.SystemValue = DBInfo.PhysicalDatabaseName
					Else
						s.SystemValue = "<Unknown>"
					End If
					s.AcceptChanges()

				Case "messagestoredatabase"

					Dim DBInfo As CCCDatabaseConnectInfo = CCCDatabaseConnectInfoList.FindMessageStoreDatabaseConnectInfo()
					If DBInfo IsNot Nothing Then
						DBInfo = CCCDatabaseConnectInfo.GetAPIDBInfoWithDBSuffix(DBInfo, SystemValues.UserProps)
						s.SystemValue = DBInfo.PhysicalDatabaseName
					Else
						s.SystemValue = "<Unknown>"
					End If
					s.AcceptChanges()

				Case "offlinedatabase"
					' We can look up the Offline Database on the Main Database, now added to the Config File.
					Dim DBInfo As CCCDatabaseConnectInfo = CCCDatabaseConnectInfoList.FindOfflineDatabaseConnectInfo(CCCDatabaseConnectInfo.MainSystemDatabaseDBInfo.LogicalDatabaseName)
					If DBInfo IsNot Nothing Then
						DBInfo = CCCDatabaseConnectInfo.GetAPIDBInfoWithDBSuffix(DBInfo, SystemValues.UserProps)
						s.SystemValue = DBInfo.PhysicalDatabaseName
					Else
						s.SystemValue = "<Unknown>"
					End If
					s.AcceptChanges()

			End Select

		Next

	End Sub

	Protected Overridable Sub UpdateSystemValuesCore_EnsureAdded(ByVal SystemValues As CCC_Reference_SystemValueDataTable, SystemValueID As String, AddQuotesByDefault As Boolean)

		Dim Value As CCC_Reference_SystemValueRow = SystemValues.FindBySystemValueID(SystemValueID)
		If Value Is Nothing Then

			Value = SystemValues.NewRow()
			Value.SystemValueID = SystemValueID

			' The ID doubles as the display name because no other name is available for a
			' value that is added here.
			Value.SystemValueName = SystemValueID

			Value.IsFixed = True
			Value.IsCAF = True

			Value.IsEditable = False

			Value.AddQuotesByDefault = AddQuotesByDefault

			SystemValues.AddRow(Value)
			' Accepting the added row keeps it from being saved back as a new system value.
			SystemValues.AcceptChanges()
		End If

	End Sub

#End Region

End Class
