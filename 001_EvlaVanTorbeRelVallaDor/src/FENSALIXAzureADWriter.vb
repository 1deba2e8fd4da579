' Stages one data-source definition into four tables: AzureADObjects, Teams, TeamsObject and
' ChannelObject, each row carrying a processing status and a sending status for a later step.
' InitialiseForProcessing sets the definition first, and LoadStagingDataForProcessing reads the
' existing staging rows so they can be matched instead of duplicated. The view loaders then fill
' each row from the data source and build its ObjectName from a tag template.
' LoadTeamsDataForProcessing, LoadTeamsObjectDataForProcessing and
' LoadChannelObjectDataForProcessing turn those object rows into team, team-object and
' channel-object rows in that order. Instance fields carry state from one pass to the next:
' m_TeamsDic maps object keys to team IDs for the later passes, and the ID lists record every row
' that was matched so UpdateStagingDataForProcessing can mark the rest Deleted.
' SaveDataForProcessing writes the tables back, and ProgressChanged reports each pass from 0 to
' 100.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess
Imports System.ComponentModel
Imports System.Text

Public Class FENSALIXAzureADWriter

#Region "Private Member Vars"


	''' <summary>
	''' Definition set by InitialiseForProcessing; nearly every load method reads it, so it must be
	''' set before any of them run.
	''' </summary>
	Private m_AzureADDefinition As FENSALIXAzureADDataSourceDataSet

	Private m_TextParser As FENSALIXDocumentPlainTextParser

	''' <summary>
	''' IDs of TeamsObject rows matched or created by LoadTeamsObjectDataForProcessing;
	''' UpdateStagingDataForProcessing marks every non-expired row missing from it as Deleted.
	''' Nothing in this class clears it, so it keeps growing across calls on the same instance.
	''' </summary>
	Private m_TeamsObjectID As New List(Of Guid?)

	''' <summary>
	''' Same role for ChannelObject rows, filled by LoadChannelObjectDataForProcessing; placeholder
	''' member rows are never added to it.
	''' </summary>
	Private m_ChannelObjectID As New List(Of Guid?)

	''' <summary>
	''' Map from ObjectName followed by m_FixedString to the ObjectRowPrimaryKeyValue shared by rows
	''' of that name; cleared at the start of each LoadObjectsDataForProcessing, so sharing spans
	''' one load only.
	''' </summary>
	Private m_ObjectsDic As New Dictionary(Of String, Guid)

	''' <summary>
	''' Maps a team's ObjectRowPrimaryKeyValue to its AzureADTeamsID; filled by
	''' LoadTeamsDataForProcessing and read through FindTeamsRowId by the team-object and
	''' channel-object passes, so the teams pass must run before them.
	''' </summary>
	Private m_TeamsDic As New Dictionary(Of Guid?, Guid?)

	''' <summary>
	''' Keys (object key text followed by team ID text) already handled in the current
	''' LoadTeamsObjectDataForProcessing call; stops one object being linked to the same team twice.
	''' </summary>
	Private m_TeamsObjectDic As New Dictionary(Of String, Guid?)

	''' <summary>
	''' Same guard for LoadChannelObjectDataForProcessing, keyed by object key, team-object ID and
	''' team ID text.
	''' </summary>
	Private m_ChannelObjectDic As New Dictionary(Of String, Guid?)

	''' <summary>
	''' Row counter for progress, shared by the load passes; each pass resets it to zero before its
	''' loop.
	''' </summary>
	Private m_dataRowCount As Integer

	''' <summary>
	''' Appended to ObjectName to form the keys of m_ObjectsDic, newPrimaryKeyValues and the
	''' matching dictionary in LoadObjectsDataForProcessing; all three must be built with the same
	''' suffix or lookups between them fail.
	''' </summary>
	Private m_FixedString As String = "1"

	''' <summary>
	''' Staging dataset that every pass reads and writes, created through the factory with this
	''' writer as its argument and replaceable through AzureADTeams.
	''' </summary>
	Private WithEvents m_AzureADTeams As FENSALIXAzureADTeamsDataSet = FENSALIXObjectFactory.CreateObject(Of FENSALIXAzureADTeamsDataSet)(Me)

	''' <summary>
	''' Default value 50, exposed through ObjectCountGenerateWarningThreshold.
	''' </summary>
	Private m_intObjectCountGenerateWarningThreshold As Integer = 50

	Private m_SQLWriterADO As CCCSQLLanguageWriter

	Private m_SystemValues As FENSALIX_Reference_SystemValueDataTable

	''' <summary>
	''' Last percentage reported; UpdateProgress compares against it so an event fires only on a
	''' change.
	''' </summary>
	Private m_intProgress As Integer

#End Region

#Region " Events"

	Public Event ProgressChanged As ProgressChangedEventHandler

	''' <summary>
	''' Raises ProgressChanged with the percentage and no user state; overridable so a derived
	''' writer can react to progress without subscribing.
	''' </summary>
	Protected Overridable Sub OnProgressChanged(ByVal Progress As Integer)

		RaiseEvent ProgressChanged(Me, New ProgressChangedEventArgs(Progress, Nothing))

	End Sub

#End Region

#Region "Public Properties"

	Public ReadOnly Property Progress As Integer
		Get
			Return m_intProgress
		End Get
	End Property

	''' <summary>
	''' Example: with 40 stored, a call with 40 does nothing, 55 is stored and raised, and 120 is
	''' ignored. Values may go down, because each pass restarts its count from zero.
	''' </summary>
	Protected Sub UpdateProgress(ByVal Progress As Integer)
		If Progress <> m_intProgress AndAlso Progress <= 100 Then
			m_intProgress = Progress
			OnProgressChanged(Progress)
		End If
	End Sub

	''' <summary>
	''' Setting this swaps the tables that all passes read and write, so it has to happen before
	''' LoadStagingDataForProcessing.
	''' </summary>
	Public Property AzureADTeams As FENSALIXAzureADTeamsDataSet
		Get
			Return m_AzureADTeams
		End Get
		Set(value As FENSALIXAzureADTeamsDataSet)
			m_AzureADTeams = value
		End Set
	End Property

	Public Property ObjectCountGenerateWarningThreshold As Integer
		Get
			Return m_intObjectCountGenerateWarningThreshold
		End Get
		Set(ByVal Value As Integer)
			m_intObjectCountGenerateWarningThreshold = Value
		End Set
	End Property

#End Region

#Region "Protected Properties"


	''' <summary>
	''' Created through the factory on first use and then reused; AddColumnsNeededForView and
	''' ReplaceTagValues find tags through it, so a derived class can override it to change how tags
	''' are located and formatted.
	''' </summary>
	Protected Overridable ReadOnly Property TextParser As FENSALIXDocumentPlainTextParser
		Get
			If m_TextParser Is Nothing Then
				m_TextParser = FENSALIXObjectFactory.CreateObject(Of FENSALIXDocumentPlainTextParser)()
			End If
			Return m_TextParser
		End Get
	End Property


#End Region

#Region "System Value properties"

	''' <summary>
	''' SQLWriterADO object from TorbeRel/VallaDor/DataAccess
	''' </summary>
	Public Overridable ReadOnly Property SQLWriterADO As CCCSQLLanguageWriter
		Get
			' Created once with the default database connection info; this class uses only its SQL
			' formatter, to turn field and system values into text.
			If IsBlank(m_SQLWriterADO) Then
				m_SQLWriterADO = FENSALIXObjectFactory.CreateObject(Of CCCSQLLanguageWriter)()
				m_SQLWriterADO.SetDBInfo(FENSALIXDatabaseConnectInfo.DefaultDatabaseDBInfo)
			End If
			Return m_SQLWriterADO
		End Get
	End Property

	''' <summary>
	''' SystemValue rows from TorbeRel/VallaDor/DataAccess
	''' </summary>
	Public Property SystemValues As FENSALIX_Reference_SystemValueDataTable
		Get
			' Loaded on first read with GetSystemValues(Nothing); assigning the table through the
			' setter means no load happens.
			If m_SystemValues Is Nothing Then
				m_SystemValues = FENSALIXMetaData.GetSystemValues(Nothing)
			End If
			Return m_SystemValues
		End Get
		Set(ByVal Value As FENSALIX_Reference_SystemValueDataTable)
			m_SystemValues = Value
		End Set
	End Property

#End Region

#Region "Protected Methods"

	''' <summary>
	''' Must be called before the load methods, which all read the stored definition.
	''' </summary>
	Public Overridable Sub InitialiseForProcessing(ByVal dstAzureADDefinition As FENSALIXAzureADDataSourceDataSet)
		Me.m_AzureADDefinition = dstAzureADDefinition
	End Sub

	''' <summary>
	''' Saves the four tables in this order; TeamsObject rows hold team IDs and ChannelObject rows
	''' hold team-object IDs, so the rows they refer to are written first.
	''' </summary>
	Public Overridable Sub SaveDataForProcessing()
		m_AzureADTeams.AzureADObjects.Save()
		m_AzureADTeams.Teams.Save()
		m_AzureADTeams.TeamsObject.Save()
		m_AzureADTeams.ChannelObject.Save()
	End Sub

	''' <summary>
	''' Returns an empty string when valid, otherwise the first broken rule's description behind a
	''' category prefix. Example: a blank name gives "Invalid Data : ..." and skips the email check;
	''' a non-blank owner name that fails the email check gives "Invalid UPN Email : ...". Callers
	''' store the result directly in ErrorMessage.
	''' </summary>
	Public Overridable Function ValidateData(Data As String, ValueCaption As String, IsUpn As Boolean) As String
		Dim brokenRules As New FENSALIXBrokenRulesList()
		Dim message As String = ""

		' The blank check runs first and returns early, so an empty value never reaches the email
		' check.
		ValidateNotBlank(Data, ValueCaption, EnforcementLevel.WarningEnforcement, brokenRules, True)
		If Not brokenRules.IsAllValid Then
			message = "Invalid Data : " & brokenRules(0).Description
			Return message
		End If

		If IsUpn Then
			ValidateEmail(Data, ValueCaption, EnforcementLevel.StrictEnforcement, brokenRules, False)
			If Not brokenRules.IsAllValid Then
				message = "Invalid UPN Email : " & brokenRules(0).Description
				Return message
			End If
		End If

		Return message
	End Function

	''' <summary>
	''' Reads the existing staging rows for this data source into m_AzureADTeams, so the later
	''' passes match them by key instead of creating duplicates.
	''' </summary>
	Public Overridable Sub LoadStagingDataForProcessing()

		Dim dstView As FENSALIXDataViewDataSet
		'Load all the Objects on the table
		dstView = FENSALIXDataViewDataSet.CreateDataViewDefault(m_AzureADTeams.AzureADObjects)
		dstView.Columns.AddDBColumns()
		' Object rows are limited to the definition's data source ID.
		dstView.Filters.SetColumnFilter(m_AzureADTeams.AzureADObjects.AzureADDataSourceIDColumn, m_AzureADDefinition.AzureADDataSourceID)
		m_AzureADTeams.AzureADObjects.TableAdapter.Load(m_AzureADTeams.AzureADObjects, dstView)

		'Load all teams for the specified AzureADDefinition
		Dim dstViewTeams As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(m_AzureADTeams.Teams)
		dstViewTeams.Columns.AddDBColumns()
		' The processing status column is selected explicitly because the passes compare it with
		' Deleted on these rows.
		dstViewTeams.Columns.EnsureColumnIsSelected(False, False, m_AzureADTeams.Teams.AzureADProcessingStatusColumn)
		dstViewTeams.Filters.SetColumnFilter(m_AzureADTeams.Teams.AzureADDataSourceIDColumn, m_AzureADDefinition.AzureADDataSourceID)
		m_AzureADTeams.Teams.TableAdapter.Load(m_AzureADTeams.Teams, dstViewTeams)

		'Load all team objects for the specified azureAD Teams
		Dim dstViewTeamsObject As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(m_AzureADTeams.TeamsObject)
		dstViewTeamsObject.Columns.AddDBColumns()
		dstViewTeamsObject.Columns.EnsureColumnIsSelected(False, False, m_AzureADTeams.TeamsObject.AzureADProcessingStatusColumn)
		' Team objects are limited by a linked filter on the teams view rather than by data source
		' ID, so only objects of this data source's teams load.
		dstViewTeamsObject.Filters.AddLinkedFilter(dstViewTeams)
		m_AzureADTeams.TeamsObject.TableAdapter.Load(m_AzureADTeams.TeamsObject, dstViewTeamsObject)

		'Load all channels for the specified azureAD Teams
		Dim dstViewChannelObject As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(m_AzureADTeams.ChannelObject)
		dstViewChannelObject.Columns.AddDBColumns()
		dstViewChannelObject.Columns.EnsureColumnIsSelected(False, False, m_AzureADTeams.ChannelObject.AzureADProcessingStatusColumn)
		' The team ID and external team-object ID are selected because channel rows are later
		' keyed and compared by team and team object.
		dstViewChannelObject.Columns.EnsureColumnIsSelected(False, False, m_AzureADTeams.ChannelObject.AzureADTeamsIDColumn)
		dstViewChannelObject.Columns.EnsureColumnIsSelected(False, False, m_AzureADTeams.ChannelObject.ExternalAzureADTeamsObjectIDColumn)
		' Linked to the team-object view, which is itself linked to the teams view, so the chain
		' limits channel rows to this data source.
		dstViewChannelObject.Filters.AddLinkedFilter(dstViewTeamsObject)
		m_AzureADTeams.ChannelObject.TableAdapter.Load(m_AzureADTeams.ChannelObject, dstViewChannelObject)


	End Sub

	''' <summary>
	''' Runs last in LoadDataForProcessing, after the team-object and channel-object passes have
	''' filled the ID lists. Each row that is not expired and was not recorded in those passes is
	''' set to Deleted with a Pending sending status, so the deletion is sent.
	''' </summary>
	Public Overridable Sub UpdateStagingDataForProcessing()
		'Mark all items which are no longer de marked for deletion:
		For Each rowDataSTaging As FENSALIX_AzureADTeams_ObjectRow In m_AzureADTeams.TeamsObject.Where(Function(d) d.AzureADSendingStatusID.GetValueOrDefault <> AzureADSendingStatus.Expired).ToArray
			If Not m_TeamsObjectID.Contains(rowDataSTaging.AzureADTeamsObjectID) Then
				rowDataSTaging.AzureADProcessingStatusID = AzureADProcessingStatus.Deleted
				rowDataSTaging.AzureADProcessingStatus = AzureADProcessingStatus.Deleted.ToString()
				rowDataSTaging.AzureADSendingStatusID = AzureADSendingStatus.Pending
				rowDataSTaging.AzureADSendingStatus = AzureADSendingStatus.Pending.ToString()

			End If
		Next
		'Mark all Channel items which are no longer de marked for deletion:
		For Each rowDataSTaging As FENSALIX_AzureADChannel_ObjectRow In m_AzureADTeams.ChannelObject.Where(Function(d) d.AzureADSendingStatusID.GetValueOrDefault <> AzureADSendingStatus.Expired).ToArray
			If Not m_ChannelObjectID.Contains(rowDataSTaging.AzureADChannelObjectID) Then
				' Placeholder rows named "Dummy" are skipped. They are created without being added
				' to m_ChannelObjectID, so without this check each placeholder would be deleted by
				' the run that made it.
				If rowDataSTaging.TeamsObjectName <> "Dummy" Then
					rowDataSTaging.AzureADProcessingStatusID = AzureADProcessingStatus.Deleted
					rowDataSTaging.AzureADProcessingStatus = AzureADProcessingStatus.Deleted.ToString()
					rowDataSTaging.AzureADSendingStatusID = AzureADSendingStatus.Pending
					rowDataSTaging.AzureADSendingStatus = AzureADSendingStatus.Pending.ToString()
				End If
			End If
		Next
		Return

	End Sub

	''' <summary>
	''' Loads the staging rows and the team-level objects. It uses the definition's first team row,
	''' with the team object view as the main view and the data source's export view as the linked
	''' view. LoadDataForProcessing does not load team-level objects itself; its teams pass reads
	''' whatever Teams objects are already in AzureADObjects.
	''' </summary>
	Public Overridable Sub PreviewTeamDataForProcessing()

		LoadStagingDataForProcessing()
		Dim dstViewObject As FENSALIXDataViewDataSet = Me.m_AzureADDefinition.ExportViewForDataSource(False)

		Dim dstViewTeam As FENSALIXDataViewDataSet = Me.m_AzureADDefinition.ExportObjectViewForDataSource(False, Me.m_AzureADDefinition.AzureAD_TeamRow(0))
		' A copy is passed because LoadViewForProcessing adds filters and columns to the views it
		' is given.
		LoadViewForProcessing(Me.m_AzureADDefinition.AzureAD_TeamRow(0), AzureADObjectType.Teams, dstViewTeam.Copy(), dstViewObject, Me.m_AzureADDefinition.AzureAD_DataSourceRow.DataSourceID)


	End Sub
	''' <summary>
	''' Loads the data from the AzureADDefinition (the Source Data) to the Stage for processing
	''' </summary>
	Public Overridable Sub LoadDataForProcessing()

		' The order matters. Owner, channel and channel-member objects load first.
		' LoadTeamsDataForProcessing then fills m_TeamsDic, which the team-object pass needs. The
		' team-object pass creates the channel TeamsObject rows that the channel-object pass looks
		' up. UpdateStagingDataForProcessing runs last, so only rows left untouched by every pass
		' are marked Deleted.
		Dim dstViewObject As FENSALIXDataViewDataSet = Me.m_AzureADDefinition.ExportObjectViewForDataSource(False, Me.m_AzureADDefinition.AzureAD_TeamRow(0))
		Dim dstViewOwner As FENSALIXDataViewDataSet = Me.m_AzureADDefinition.ExportObjectViewForDataSource(False, Me.m_AzureADDefinition.AzureAD_TeamOwnerRow(0))
		' Owners use the team object view as the linked view and the team's data source as parent,
		' so each owner row records the key of its team row as its parent key.
		LoadViewForProcessing(Me.m_AzureADDefinition.AzureAD_TeamOwnerRow(0), AzureADObjectType.TeamOwner, dstViewOwner, dstViewObject.Copy(), Me.m_AzureADDefinition.AzureAD_TeamRow(0).DataSourceID)

		'Do the items for the owners. We want to find the parent objects but they could be filtered


		For Each drAzureADDataSourceChannel As FENSALIX_AzureAD_DataSource_ObjectRow In Me.m_AzureADDefinition.AzureAD_ChannelRow()
			Dim dstViewChannel As FENSALIXDataViewDataSet = Me.m_AzureADDefinition.ExportObjectViewForDataSource(False, drAzureADDataSourceChannel)
			' Each call gets its own copy of the team view, so repeated channels do not pile
			' filters onto one shared view.
			LoadViewForProcessing(drAzureADDataSourceChannel, AzureADObjectType.Channel, dstViewChannel, dstViewObject.Copy(), Me.m_AzureADDefinition.AzureAD_TeamRow(0).DataSourceID)
			For Each drAzureADDataSourceChannelObject As FENSALIX_AzureAD_DataSource_ObjectRow In Me.m_AzureADDefinition.AzureAD_ChannelObjectsRow(drAzureADDataSourceChannel.AzureADChannelObjectID)
				Dim dstViewChannelMember As FENSALIXDataViewDataSet = Me.m_AzureADDefinition.ExportObjectViewForDataSource(False, drAzureADDataSourceChannelObject)
				' Channel members and owners keep their own object type and are linked to the
				' channel view, with the channel's data source as parent.
				LoadViewForProcessing(drAzureADDataSourceChannelObject, drAzureADDataSourceChannelObject.AzureADObjectTypeID, dstViewChannelMember, dstViewChannel.Copy(), drAzureADDataSourceChannel.DataSourceID)
			Next
		Next
		LoadTeamsDataForProcessing()

		' Team owners become TeamsObject rows under the team their parent key resolves to.
		Me.LoadTeamsObjectDataForProcessing(AzureADObjectType.TeamOwner, Me.m_AzureADDefinition.AzureAD_TeamOwnerRow(0).DataSourceID, Me.m_AzureADDefinition.AzureAD_TeamRow(0).DataSourceID, Me.m_AzureADDefinition.AzureAD_TeamOwnerRow(0).AzureADDataSourceObjectID)

		For Each drAzureADDataSourceChannel As FENSALIX_AzureAD_DataSource_ObjectRow In Me.m_AzureADDefinition.AzureAD_ChannelRow()
			' Each channel becomes a TeamsObject row first; its members and owners then become
			' ChannelObject rows under it.
			Me.LoadTeamsObjectDataForProcessing(AzureADObjectType.Channel, drAzureADDataSourceChannel.DataSourceID, Me.m_AzureADDefinition.AzureAD_TeamRow(0).DataSourceID, drAzureADDataSourceChannel.AzureADDataSourceObjectID)
			For Each drAzureADDataSourceChannelObject As FENSALIX_AzureAD_DataSource_ObjectRow In Me.m_AzureADDefinition.AzureAD_ChannelObjectsRow(drAzureADDataSourceChannel.AzureADChannelObjectID)
				Me.LoadChannelObjectDataForProcessing(drAzureADDataSourceChannelObject.AzureADObjectTypeID, drAzureADDataSourceChannelObject.DataSourceID, drAzureADDataSourceChannel.DataSourceID, drAzureADDataSourceChannelObject.AzureADDataSourceObjectID, drAzureADDataSourceChannel.AzureADDataSourceObjectID)
			Next
		Next

		UpdateStagingDataForProcessing()

	End Sub

	''' <summary>
	''' Adds the expression calculated column values that is RowPrimaryKeyValue to the staging tables. These values are used to later find the relationships between
	''' tables
	''' </summary>
	Public Overridable Sub LoadExpressionColumnsDataForProcessing()
		' Each dictionary groups rows by a parent ID, so each count is a lookup rather than a scan
		' per team. No status filter is applied, so counts include rows of any processing status,
		' placeholders included.
		Dim teamObjectsByTeamsID As Dictionary(Of Guid?, FENSALIX_AzureADTeams_ObjectRow()) = m_AzureADTeams.TeamsObject.Where(Function(d) d.AzureADObjectTypeID.GetValueOrDefault = EvlaVan.TorbeRel.VallaDor.AzureADObjectType.Channel).OrderBy(Function(o) o.AzureADTeamsID).GroupBy(Function(d) d.AzureADTeamsID).ToDictionary(Function(d) d.Key, Function(d) d.ToArray)

		Dim teamObjectOwnerByTeamsID As Dictionary(Of Guid?, FENSALIX_AzureADTeams_ObjectRow()) = m_AzureADTeams.TeamsObject.Where(Function(d) d.AzureADObjectTypeID.GetValueOrDefault = EvlaVan.TorbeRel.VallaDor.AzureADObjectType.TeamOwner).OrderBy(Function(o) o.AzureADTeamsID).GroupBy(Function(g) g.AzureADTeamsID).ToDictionary(Function(d) d.Key, Function(d) d.ToArray)

		' Channel members are grouped by team ID, so a team's member count is the total across all
		' its channels; two channels with 3 and 4 member rows give CountOfMember 7.
		Dim channelObjectMemberByParentID As Dictionary(Of Guid?, FENSALIX_AzureADChannel_ObjectRow()) = m_AzureADTeams.ChannelObject.Where(Function(d) d.AzureADObjectTypeID.GetValueOrDefault = EvlaVan.TorbeRel.VallaDor.AzureADObjectType.ChannelMember).OrderBy(Function(o) o.AzureADTeamsID).GroupBy(Function(g) g.AzureADTeamsID).ToDictionary(Function(d) d.Key, Function(d) d.ToArray)

		' Channel owners and members are grouped here by the channel's team-object ID instead, for
		' the per-channel counts below.
		Dim channelObjectOwnerByParentID As Dictionary(Of Guid?, FENSALIX_AzureADChannel_ObjectRow()) = m_AzureADTeams.ChannelObject.Where(Function(d) d.AzureADObjectTypeID.GetValueOrDefault = EvlaVan.TorbeRel.VallaDor.AzureADObjectType.ChannelOwner).OrderBy(Function(o) o.AzureADTeamsObjectID).GroupBy(Function(g) g.AzureADTeamsObjectID).ToDictionary(Function(d) d.Key, Function(d) d.ToArray)

		Dim channelObjectMemberByChannelObjectID As Dictionary(Of Guid?, FENSALIX_AzureADChannel_ObjectRow()) = m_AzureADTeams.ChannelObject.Where(Function(d) d.AzureADObjectTypeID.GetValueOrDefault = EvlaVan.TorbeRel.VallaDor.AzureADObjectType.ChannelMember).OrderBy(Function(o) o.AzureADTeamsObjectID).GroupBy(Function(g) g.AzureADTeamsObjectID).ToDictionary(Function(d) d.Key, Function(d) d.ToArray)
		For Each rowTeams As FENSALIX_AzureADTeamsRow In m_AzureADTeams.Teams
			rowTeams.CountOfChannel = CountOfTeamObjects(rowTeams.AzureADTeamsID, teamObjectsByTeamsID)
			rowTeams.CountOfOwner = CountOfTeamObjects(rowTeams.AzureADTeamsID, teamObjectOwnerByTeamsID)
			rowTeams.CountOfMember = CountOfChannelObjects(rowTeams.AzureADTeamsID, channelObjectMemberByParentID)
		Next

		' Only TeamsObject rows of Channel type get owner and member counts; team-owner rows are
		' left as they are.
		For Each rowChannel As FENSALIX_AzureADTeams_ObjectRow In m_AzureADTeams.TeamsObject.Where(Function(d) d.AzureADObjectTypeID.GetValueOrDefault = AzureADObjectType.Channel)
			rowChannel.CountOfOwner = CountOfChannelObjects(rowChannel.AzureADTeamsObjectID, channelObjectOwnerByParentID)
			rowChannel.CountOfMember = CountOfChannelObjects(rowChannel.AzureADTeamsObjectID, channelObjectMemberByChannelObjectID)
		Next

		Return
	End Sub

	''' <summary>
	''' Returns 0 when the team has no grouped rows of that kind.
	''' </summary>
	Protected Overridable Function CountOfTeamObjects(AzureADTeamsID As Guid?, teamsObjectDic As Dictionary(Of Guid?, FENSALIX_AzureADTeams_ObjectRow())) As Integer
		If teamsObjectDic.ContainsKey(AzureADTeamsID) Then
			Return teamsObjectDic(AzureADTeamsID).Count
		End If
		Return 0
	End Function

	Protected Overridable Function CountOfChannelObjects(AzureADID As Guid?, channelObjectDic As Dictionary(Of Guid?, FENSALIX_AzureADChannel_ObjectRow())) As Integer
		If channelObjectDic.ContainsKey(AzureADID) Then
			Return channelObjectDic(AzureADID).Count
		End If
		Return 0
	End Function

	''' <summary>
	''' Example: no definition or no data source row gives True, an unset flag gives False, and a
	''' set flag gives its value. When it is False, team rows load without parent filtering and
	''' without a parent key.
	''' </summary>
	Public ReadOnly Property FilterTeamsBasedOnFirstDataSource As Boolean
		Get
			If Me.m_AzureADDefinition IsNot Nothing AndAlso Me.m_AzureADDefinition.AzureAD_DataSourceRow IsNot Nothing Then
				Return Me.m_AzureADDefinition.AzureAD_DataSourceRow.FilterTeamsBasedOnFirstDataSource.GetValueOrDefault
			End If
			Return True
		End Get
	End Property


	''' <summary>
	''' Loads the rows for one definition object and passes them to LoadObjectsDataForProcessing.
	''' The object's data source link decides how the main and linked views filter each other. Both
	''' views are changed in place, which is why callers pass copies.
	''' </summary>
	Protected Overridable Sub LoadViewForProcessing(ByVal rowDataSourceObject As FENSALIX_AzureAD_DataSource_ObjectRow, azureADObjectType As AzureADObjectType?, MainView As FENSALIXDataViewDataSet, LinkedView As FENSALIXDataViewDataSet, parentDataSourceID As Guid?)
		Dim mainTable As FENSALIXDataTable = FENSALIXDataTableFactory.CreateDataTable(MainView.GetDataSourceDefinition, False)
		Dim linkedTable As FENSALIXDataTable = FENSALIXDataTableFactory.CreateDataTable(LinkedView.GetDataSourceDefinition, False)
		' Only the first column of each table's primary key is used as the row key.
		Dim MainTablePrimaryKey As String = mainTable.PrimaryKey(0).ColumnName
		Dim LinkedTablePrimaryKey As String = linkedTable.PrimaryKey(0).ColumnName
		Dim FilterMainFirst As Boolean = True
		If LinkedView IsNot Nothing Then
			'this is taking away the filters by creating pks and adding columns.. dont do this for the first level teams or members as we already create all and this is used to narrow down the list of owners users etc
			If rowDataSourceObject.DataSourceLinkID.GetValueOrDefault = Guid.Empty Then
				MainView.Filters.AddLinkedFilter(LinkedView, Guid.Empty)
			Else
				Dim drDataSourceLink As FENSALIX_DataSource_LinkRow = MainView.GetDataSourceDefinition.Links.FindByDataSourceLinkID(rowDataSourceObject.DataSourceLinkID)

				' Team rows follow the link only when FilterTeamsBasedOnFirstDataSource is on;
				' other types always follow it. A link ID not found in the main view's definition
				' links leaves both views without a linked filter.
				If ((azureADObjectType = EvlaVan.TorbeRel.VallaDor.AzureADObjectType.Teams AndAlso FilterTeamsBasedOnFirstDataSource) OrElse Not (azureADObjectType = EvlaVan.TorbeRel.VallaDor.AzureADObjectType.Teams)) AndAlso drDataSourceLink IsNot Nothing Then
					' When the object's data source is the link's parent, filtering is reversed.
					' The main view is filtered by a copy of the linked view and the linked view
					' by a copy of the main view; the linked table's rows are then iterated and
					' take their names from matching main rows. The copies are made first so each
					' view is filtered by the other's state before these changes.
					If drDataSourceLink.ParentDataSourceID.GetValueOrDefault = rowDataSourceObject.DataSourceID.GetValueOrDefault Then
						'we i dont want to filter the parents as we will not then get all the linked children
						Dim viewMain As FENSALIXDataViewDataSet = LinkedView.Copy()
						Dim viewLinked As FENSALIXDataViewDataSet = MainView.Copy()
						FilterMainFirst = False
						' The linked rows need both their own key and the main table's key;
						' LoadObjectsDataForProcessing reads the main key from them and matches
						' them back to main rows by it.
						LinkedView.Columns.AddPKColumns()
						LinkedView.Columns.EnsureColumnIsSelected(False, False, MainTablePrimaryKey)
						MainView.Filters.AddLinkedFilter(viewMain)
						LinkedView.Filters.AddLinkedFilter(viewLinked)
					ElseIf drDataSourceLink.ChildDataSourceID.GetValueOrDefault = rowDataSourceObject.DataSourceID.GetValueOrDefault Then
						MainView.Columns.EnsureColumnIsSelected(False, False, LinkedTablePrimaryKey)
						If Not (azureADObjectType = EvlaVan.TorbeRel.VallaDor.AzureADObjectType.ChannelMember OrElse azureADObjectType = EvlaVan.TorbeRel.VallaDor.AzureADObjectType.ChannelOwner) Then
							'We dont want to filter the members as others may want to have them in the same team/channel and this is nto filtered by the same datasource
							MainView.Filters.AddLinkedFilter(LinkedView)
						End If
					End If
				End If
			End If

		End If

		' Resets MainView's columns to its key columns plus the columns named in the name
		' template; LinkedView keeps the columns added above.
		AddColumnsNeededForView(MainView, rowDataSourceObject.AzureADObjectNameText)

		mainTable.TableAdapter.Load(mainTable, MainView)
		' There are three cases. Unfiltered teams load with no parent key or parent data source.
		' Normal loads iterate the main rows, with the linked key as the parent key. Reversed
		' loads iterate the linked rows and take names from mainTable.
		If Not (FilterTeamsBasedOnFirstDataSource) AndAlso azureADObjectType = EvlaVan.TorbeRel.VallaDor.AzureADObjectType.Teams Then
			LoadObjectsDataForProcessing(mainTable, rowDataSourceObject, azureADObjectType, MainTablePrimaryKey, Nothing, Nothing)
		ElseIf FilterMainFirst Then
			LoadObjectsDataForProcessing(mainTable, rowDataSourceObject, azureADObjectType, MainTablePrimaryKey, LinkedTablePrimaryKey, parentDataSourceID)
		Else
			linkedTable.TableAdapter.Load(linkedTable, LinkedView)
			LoadObjectsDataForProcessing(linkedTable, rowDataSourceObject, azureADObjectType, MainTablePrimaryKey, LinkedTablePrimaryKey, parentDataSourceID, mainTable)
		End If


	End Sub

	''' <summary>
	''' An empty template leaves only the key columns. A failure on one tag is ignored so that an
	''' unknown field does not stop the others.
	''' </summary>
	Protected Overridable Sub AddColumnsNeededForView(dstView As FENSALIXDataViewDataSet, ObjectNameText As String)
		Dim locTag As FENSALIXTagLocation
		Dim intCurrent As Integer = 0

		dstView.Columns.Clear()
		dstView.Columns.AddPKColumns()

		If Len(ObjectNameText) > 0 Then
			locTag = TextParser.GetLocationOfTagByStartText(ObjectNameText, "", intCurrent, True)
			Do Until locTag Is Nothing
				Try

					If locTag.IsNormalDataField Then
						Dim dataColumnName = locTag.GetDataFieldName
						dstView.Columns.EnsureColumnIsSelected(False, False, dataColumnName)
					End If
				Catch ex As Exception

				End Try
				' Moving past EndPosition lets the next search find the following tag, and ends
				' the loop after the last one.
				intCurrent = locTag.EndPosition + 1

				locTag = TextParser.GetLocationOfTagByStartText(ObjectNameText, "", intCurrent, True)

			Loop
		End If
	End Sub

	''' <summary>
	''' Load data into stage for processing for a specific datasource view
	''' </summary>
	Protected Overridable Sub LoadObjectsDataForProcessing(ByVal Data As FENSALIXDataTable, rowDataSourceObject As FENSALIX_AzureAD_DataSource_ObjectRow, azureADObjectType As AzureADObjectType?, primaryKeyColumn As String, parentKeyColumn As String, parentDataSourceID As Guid?, Optional ByVal DataMain As FENSALIXDataTable = Nothing)


           ' Matches each source row to an existing AzureADObjects row or creates a new one, and
           ' sets its ObjectName from the template. Rows with the same name are then given one
           ' shared ObjectRowPrimaryKeyValue. Rows of this object that no source row matched are
           ' marked Deleted.
           Dim rowObjectData As Dictionary(Of String, FENSALIX_AzureADObjectsRow())
           ' Existing rows are keyed by row key, parent key and definition-object ID joined as
           ' text; row key "42", parent key "7" and ID g give "427" followed by g's text.
           rowObjectData = m_AzureADTeams.AzureADObjects.Where(Function(d) d.DataSourceID.GetValueOrDefault = rowDataSourceObject.DataSourceID.GetValueOrDefault AndAlso d.ParentDataSourceID.GetValueOrDefault = parentDataSourceID.GetValueOrDefault AndAlso d.AzureADDataSourceObjectID.GetValueOrDefault = rowDataSourceObject.AzureADDataSourceObjectID.GetValueOrDefault AndAlso d.AzureADObjectTypeID.GetValueOrDefault = azureADObjectType.GetValueOrDefault).OrderBy(Function(o) o.RowPrimaryKeyValue).GroupBy(Function(g) g.RowPrimaryKeyValue & g.ParentRowPrimaryKeyValue & g.AzureADDataSourceObjectID.ToString).ToDictionary(Function(d) d.Key, Function(d) d.ToArray)

           Dim rowDataObject As FENSALIX_AzureADObjectsRow
           Dim objectNameText As String
           Dim newPrimaryKeyValues As New Dictionary(Of String, Guid)
           Dim authObjectIDAdded As New List(Of Guid?)
           Dim TotalNoOfObjects As Integer = Data.Rows.Count
           ' Cleared per call, so key sharing by name applies within this load only.
           m_ObjectsDic.Clear()
           Dim DataMainDic As Dictionary(Of String, DataRow())

		m_dataRowCount = 0

		If DataMain IsNot Nothing Then
			' Main rows are grouped by key text so each linked row can find its main row for the
			' name; only the first match is used.
			DataMainDic = DataMain.Select().OrderBy(Function(o) o.Table.Columns(PrimaryKeyColumn).ToString).GroupBy(Function(d) d(PrimaryKeyColumn).ToString).ToDictionary(Function(d) d.Key, Function(d) d.ToArray)
		End If

		For Each DataRow As FENSALIXDataRow In Data.Rows
			If DataMain Is Nothing Then
				' With no main table, the name template is filled from the row itself.
				objectNameText = BuildObjectNameText(rowDataSourceObject.AzureADObjectNameText, DataRow).Trim
			Else
				If DataMainDic.ContainsKey(DataRow(PrimaryKeyColumn).ToString) Then
					objectNameText = BuildObjectNameText(rowDataSourceObject.AzureADObjectNameText, DataMainDic(DataRow(PrimaryKeyColumn).ToString)(0)).Trim
				Else
					' A linked row with no matching main row gets an empty name.
					objectNameText = ""
				End If
			End If

			rowDataObject = Nothing
			If rowObjectData.Count > 0 Then
                   ' An error during the lookup, such as a missing parent column, leaves the row
                   ' treated as new.
                   Try
                       ' With no parent key column the parent part is empty, which matches rows
                       ' created without a parent key.
                       Dim parentKeyValue As String = If(parentKeyColumn Is Nothing, "", DataRow(parentKeyColumn).ToString)
                       If rowObjectData.ContainsKey(DataRow(PrimaryKeyColumn).ToString & parentKeyValue & rowDataSourceObject.AzureADDataSourceObjectID.ToString) Then
                           rowDataObject = rowObjectData.Item(DataRow(PrimaryKeyColumn).ToString & parentKeyValue & rowDataSourceObject.AzureADDataSourceObjectID.ToString)(0)
                       End If
                   Catch ex As Exception
                   End Try
               End If

               If rowDataObject IsNot Nothing Then
				' A changed name is set back to Added so it is processed again; an unchanged name
				' becomes NoChange. Either way the name is registered, so rows created later in
				' this call with the same name share its key.
				If rowDataObject.ObjectName <> objectNameText Then
					rowDataObject.ObjectName = objectNameText
					rowDataObject.AzureADProcessingStatusID = AzureADProcessingStatus.Added
				Else
					rowDataObject.AzureADProcessingStatusID = AzureADProcessingStatus.NoChange
				End If
				' Passing newPrimaryKeyValues records names whose registered key was replaced by
				' this row's stored key, so the key can be applied to all rows of that name
				' afterwards.
				GetObjectRowPrimaryKeyValue(rowDataObject, newPrimaryKeyValues)

			Else
				rowDataObject = m_AzureADTeams.AzureADObjects.NewRow
				rowDataObject.AzureADDataSourceID = Me.m_AzureADDefinition.AzureADDataSourceID
				rowDataObject.AzureADDataSourceObjectID = rowDataSourceObject.AzureADDataSourceObjectID
				rowDataObject.DataSourceID = rowDataSourceObject.DataSourceID
				rowDataObject.RowPrimaryKeyValue = DataRow(PrimaryKeyColumn).ToString
				' Parent fields are set only when a parent data source is given; unfiltered teams
				' leave them empty.
				If parentDataSourceID.HasValue Then
					rowDataObject.ParentDataSourceID = parentDataSourceID
					rowDataObject.ParentRowPrimaryKeyValue = DataRow(parentKeyColumn).ToString
				End If
				rowDataObject.ObjectName = objectNameText
				rowDataObject.AzureADObjectTypeID = azureADObjectType
				rowDataObject.AzureADProcessingStatusID = AzureADProcessingStatus.Added
				' A new row has no stored key, so it receives the key already registered for its
				' name in this call, or a new Guid.
				rowDataObject.ObjectRowPrimaryKeyValue = GetObjectRowPrimaryKeyValue(rowDataObject, Nothing)
				m_AzureADTeams.AzureADObjects.AddRow(rowDataObject)
			End If
			' Only rows that have an ID are recorded; the deletion step at the end compares
			' against these IDs.
			If rowDataObject IsNot Nothing AndAlso rowDataObject.AzureADObjectsID.HasValue Then
				authObjectIDAdded.Add(rowDataObject.AzureADObjectsID)
			End If

			m_dataRowCount += 1
			' The divisor adds 100, so this pass never reaches 100 by itself; 50 rows end at 5000
			' \ 150 = 33, and the final UpdateProgress(100) completes it.
			Dim percentProgress As Integer = (100 * m_dataRowCount) \ (TotalNoOfObjects + 100)
			UpdateProgress(percentProgress)

		Next

		' The key applied is the first replacement recorded for each name. It goes to every row of
		' this type and data source with that name, across all definition objects of that data
		' source. Example: rows of one name with stored keys k1, k2, k3 in loop order all end with
		' k2.
		If newPrimaryKeyValues.Count > 0 Then
			Dim rowObjectMatching As Dictionary(Of String, FENSALIX_AzureADObjectsRow())
			rowObjectMatching = m_AzureADTeams.AzureADObjects.Where(Function(d) d.AzureADObjectTypeID.GetValueOrDefault = azureADObjectType.GetValueOrDefault AndAlso d.DataSourceID.GetValueOrDefault = rowDataSourceObject.DataSourceID.GetValueOrDefault).OrderBy(Function(o) o.ObjectRowPrimaryKeyValue).GroupBy(Function(g) g.ObjectName & m_FixedString.ToString).ToDictionary(Function(d) d.Key, Function(d) d.ToArray)
			Dim rowUpdate As FENSALIX_AzureADObjectsRow()

			For Each dicNewPrimaryKey As KeyValuePair(Of String, Guid) In newPrimaryKeyValues
				If rowObjectMatching.ContainsKey(dicNewPrimaryKey.Key) Then

					rowUpdate = rowObjectMatching(dicNewPrimaryKey.Key)
					For Each item As FENSALIX_AzureADObjectsRow In rowUpdate
						item.ObjectRowPrimaryKeyValue = dicNewPrimaryKey.Value
					Next
				End If

			Next
		End If

		' Rows of this object, type and data source that no source row matched in this call are
		' marked Deleted. They stay in the table, and the later passes leave out Deleted rows.
		Dim rowDataStage As FENSALIX_AzureADObjectsRow() = m_AzureADTeams.AzureADObjects.Where(Function(d) d.AzureADObjectTypeID.GetValueOrDefault = azureADObjectType.GetValueOrDefault AndAlso d.DataSourceID.GetValueOrDefault = rowDataSourceObject.DataSourceID.GetValueOrDefault AndAlso d.AzureADDataSourceObjectID.GetValueOrDefault = rowDataSourceObject.AzureADDataSourceObjectID.GetValueOrDefault).ToArray
		For Each rowData As FENSALIX_AzureADObjectsRow In rowDataStage
			If Not authObjectIDAdded.Contains(rowData.AzureADObjectsID) Then
				rowData.AzureADProcessingStatusID = AzureADProcessingStatus.Deleted
			End If
		Next
		UpdateProgress(100)

	End Sub


	''' <summary>
	''' Returns the key shared by rows of this name in the current call. The first row with a name
	''' registers its stored key, or a new Guid if it has none. A later row with a different stored
	''' key replaces the registered key, and when objectsDic is given, the first such replacement
	''' for the name is recorded in it. Example: rows with k1 then k2 return k1 then k2, and
	''' objectsDic receives k2.
	''' </summary>
	Protected Overridable Function GetObjectRowPrimaryKeyValue(row As FENSALIX_AzureADObjectsRow, Optional objectsDic As Dictionary(Of String, Guid) = Nothing) As Guid?

		If Not (m_ObjectsDic.ContainsKey(row.ObjectName & m_FixedString)) Then
			Dim newKey As Guid?
			If IsBlankIgnoreSpaces(row.ObjectRowPrimaryKeyValue) Then
				newKey = Guid.NewGuid
			Else
				newKey = row.ObjectRowPrimaryKeyValue
			End If

			m_ObjectsDic.Add(row.ObjectName & m_FixedString, newKey)
		Else
			If Not IsBlankIgnoreSpaces(row.ObjectRowPrimaryKeyValue) AndAlso Not (m_ObjectsDic(row.ObjectName & m_FixedString) = row.ObjectRowPrimaryKeyValue) Then
				m_ObjectsDic(row.ObjectName & m_FixedString) = row.ObjectRowPrimaryKeyValue
				If objectsDic IsNot Nothing AndAlso Not (objectsDic.ContainsKey(row.ObjectName & m_FixedString)) Then
					objectsDic.Add(row.ObjectName & m_FixedString, row.ObjectRowPrimaryKeyValue)
				End If
			End If
		End If

		Return m_ObjectsDic(row.ObjectName & m_FixedString)

	End Function

#End Region

#Region "Teams"

	''' <summary>
	''' Creates or updates one Teams row per distinct team object key, and records the key-to-team
	''' mapping in m_TeamsDic for the later passes. Teams no longer produced by any live object are
	''' then marked Deleted.
	''' </summary>
	Public Overridable Sub LoadTeamsDataForProcessing()

		' Data from the Teams Table, grouped by the ObjectRowPrimaryKeyValue
		Dim authObjectTeamsIDAdded As New List(Of Guid?)
		Dim rowObjectTeamsDic As Dictionary(Of Guid?, FENSALIX_AzureADTeamsRow())
		rowObjectTeamsDic = m_AzureADTeams.Teams.OrderBy(Function(o) o.ObjectRowPrimaryKeyValue).GroupBy(Function(g) g.ObjectRowPrimaryKeyValue).ToDictionary(Function(d) d.Key, Function(d) d.ToArray)

		'Data from the Objects Table (Received from the Datasource).  Grouped by the Team Object
		Dim rowObjectTeamsObjectDic As Dictionary(Of Guid?, FENSALIX_AzureADObjectsRow())
		' Deleted objects are left out, so a team whose objects have all gone gets no group and is
		' deleted below.
		rowObjectTeamsObjectDic = m_AzureADTeams.AzureADObjects.Where(Function(d) d.AzureADObjectTypeID.GetValueOrDefault = AzureADObjectType.Teams AndAlso Not (d.AzureADProcessingStatusID.GetValueOrDefault = AzureADProcessingStatus.Deleted)).OrderBy(Function(o) o.ObjectRowPrimaryKeyValue).GroupBy(Function(g) g.ObjectRowPrimaryKeyValue).ToDictionary(Function(d) d.Key, Function(d) d.ToArray)

		' Add the data from the objects - to the Teams Table.
		'            (do the rows  newly received differ from the team rows - then update appropriately)
		Dim rowDataObject As FENSALIX_AzureADTeamsRow
		Dim TotalNoOfObjects As Integer = rowObjectTeamsObjectDic.Count
		m_dataRowCount = 0
		' The first row of each group stands for the team; all rows in a group share the same
		' ObjectRowPrimaryKeyValue.
		For Each value As FENSALIX_AzureADObjectsRow() In rowObjectTeamsObjectDic.Values      'get a unique ObjectRowPrimaryKeyValue/objectTeamsname 
			' A key already in m_TeamsDic is skipped, and its team is then not recorded in
			' authObjectTeamsIDAdded during this call.
			If Not m_TeamsDic.ContainsKey(value(0).ObjectRowPrimaryKeyValue) Then
				rowDataObject = FindTeamsRow(value(0).ObjectRowPrimaryKeyValue, rowObjectTeamsDic)
				If rowDataObject Is Nothing Then
					rowDataObject = m_AzureADTeams.Teams.NewRow
					rowDataObject.AzureADDataSourceID = Me.m_AzureADDefinition.AzureADDataSourceID
					rowDataObject.ObjectRowPrimaryKeyValue = value(0).ObjectRowPrimaryKeyValue
					rowDataObject.TeamName = value(0).ObjectName
					UpdateTeamsAzureAD(rowDataObject)
					m_AzureADTeams.Teams.AddRow(rowDataObject)
				Else
					If rowDataObject IsNot Nothing Then
						' When the name is unchanged and the team was already sent successfully,
						' only the dates are refreshed, and the name is revalidated if no error is
						' stored. In any other case the row is renamed and reset to Pending
						' through UpdateTeamsAzureAD.
						If rowDataObject.TeamName = value(0).ObjectName AndAlso rowDataObject.AzureADSendingStatusID = AzureADSendingStatus.SentSuccessfully Then
							'this row is sucessfully sent, then check the date values
							UpdateTeamsAzureADDates(rowDataObject)
							If rowDataObject.ErrorMessage = "" Then
								rowDataObject.ErrorMessage = ValidateData(rowDataObject.TeamName, "Team Name", False)
							End If
						Else
							rowDataObject.TeamName = value(0).ObjectName
							UpdateTeamsAzureAD(rowDataObject)
						End If

					End If
				End If
				authObjectTeamsIDAdded.Add(rowDataObject.AzureADTeamsID)
				m_TeamsDic.Add(value(0).ObjectRowPrimaryKeyValue, rowDataObject.AzureADTeamsID)
			End If
			m_dataRowCount += 1
			' Same progress formula as the object load: the added 100 keeps this below 100 until
			' the final update.
			Dim percentProgress As Integer = (100 * m_dataRowCount) \ (TotalNoOfObjects + 100)
			UpdateProgress(percentProgress)
		Next

		' Expired teams are left alone; every other team not recorded above is set to Deleted and
		' Pending so the deletion is sent.
		For Each rowData As FENSALIX_AzureADTeamsRow In m_AzureADTeams.Teams.Where(Function(d) Not (d.AzureADSendingStatusID.GetValueOrDefault = AzureADSendingStatus.Expired)).ToArray
			If Not authObjectTeamsIDAdded.Contains(rowData.AzureADTeamsID) Then
				rowData.AzureADProcessingStatusID = AzureADProcessingStatus.Deleted
				rowData.AzureADProcessingStatus = AzureADProcessingStatus.Deleted.ToString()
				rowData.AzureADSendingStatusID = AzureADSendingStatus.Pending
				rowData.AzureADSendingStatus = AzureADSendingStatus.Pending.ToString()
			End If
		Next
		UpdateProgress(100)

	End Sub

	''' <summary>
	''' Returns the first Teams row with that key, or Nothing.
	''' </summary>
	Protected Overridable Function FindTeamsRow(ObjectRowPrimaryKeyValue As Guid?, rowTeamsDic As Dictionary(Of Guid?, FENSALIX_AzureADTeamsRow())) As FENSALIX_AzureADTeamsRow
		If rowTeamsDic.ContainsKey(ObjectRowPrimaryKeyValue) Then
			Return rowTeamsDic(ObjectRowPrimaryKeyValue)(0)
		End If
		Return Nothing
	End Function

	''' <summary>
	''' A team without an external ID is new and takes the definition's template; one with an
	''' external ID is an update. In both cases the row is queued as Pending, its name revalidated
	''' and its dates refreshed.
	''' </summary>
	Protected Overridable Sub UpdateTeamsAzureAD(teamsRow As FENSALIX_AzureADTeamsRow)
		If (teamsRow.ExternalAzureADTeamsID Is Nothing) Then
			teamsRow.AzureADProcessingStatusID = AzureADProcessingStatus.Added
			teamsRow.AzureADProcessingStatus = AzureADProcessingStatus.Added.ToString()
			teamsRow.TeamsTemplateID = Me.m_AzureADDefinition.AzureADTeamsTemplateID
		Else
			teamsRow.AzureADProcessingStatusID = AzureADProcessingStatus.Updated
			teamsRow.AzureADProcessingStatus = AzureADProcessingStatus.Updated.ToString()
		End If
		teamsRow.AzureADSendingStatusID = AzureADSendingStatus.Pending
		teamsRow.AzureADSendingStatus = AzureADSendingStatus.Pending.ToString()
		teamsRow.ErrorMessage = ValidateData(teamsRow.TeamName, "Team Name", False)
		UpdateTeamsAzureADDates(teamsRow)

	End Sub

	''' <summary>
	''' The expiry date always follows the definition. The due date is written only when auto-create
	''' is True and the team has either no due date or no external ID. With auto-create unset, the
	''' outer check passes but the inner HasValue check fails, so the due date stays unchanged. With
	''' no due date in the definition, the current date is used.
	''' </summary>
	Protected Overridable Sub UpdateTeamsAzureADDates(teamsRow As FENSALIX_AzureADTeamsRow)
		teamsRow.ExpiresOn = Me.m_AzureADDefinition.AzureADExpiresOn
		Dim AzureADAutoCreateDefinition As Boolean? = Me.m_AzureADDefinition.AzureADAutoCreate
		If Not AzureADAutoCreateDefinition.HasValue OrElse AzureADAutoCreateDefinition.Value Then
			'this updates the datetime of the duedate so that it will run the ad automation 
			If Not teamsRow.DueDate.HasValue OrElse (teamsRow.ExternalAzureADTeamsID Is Nothing) Then

				If AzureADAutoCreateDefinition.HasValue Then
					If Me.m_AzureADDefinition.AzureADDueDate.HasValue Then
						teamsRow.DueDate = Me.m_AzureADDefinition.AzureADDueDate.Value
					Else
						teamsRow.DueDate = Now.Date
					End If
				End If

			End If
		End If
	End Sub

#End Region

#Region "Teams Objects"

	''' <summary>
	''' load data from the source objects and people tables into the teams object table for automated processing
	''' </summary>
	Public Overridable Sub LoadTeamsObjectDataForProcessing(AzureADObjectType As AzureADObjectType?, DataSourceID As Guid?, ParentDataSourceID As Guid?, AzureADDataSourceObjectID As Guid?)
		' Team rows from the parent data source, grouped by the row primary key value
		Dim rowObjectData As Dictionary(Of String, FENSALIX_AzureADObjectsRow()) = m_AzureADTeams.AzureADObjects.Where(Function(d) d.DataSourceID.GetValueOrDefault = ParentDataSourceID.GetValueOrDefault AndAlso d.AzureADObjectTypeID.GetValueOrDefault = EvlaVan.TorbeRel.VallaDor.AzureADObjectType.Teams AndAlso Not (d.AzureADProcessingStatusID.GetValueOrDefault = AzureADProcessingStatus.Deleted)).OrderBy(Function(o) o.RowPrimaryKeyValue).GroupBy(Function(g) g.RowPrimaryKeyValue).ToDictionary(Function(d) d.Key, Function(d) d.ToArray)

		'This set is all rows added from that data source (for channels these are linked to the team, for channelmembers to the channel)
		Dim rowObjectDataParent = m_AzureADTeams.AzureADObjects.Where(Function(d) d.AzureADDataSourceObjectID.GetValueOrDefault = AzureADDataSourceObjectID.GetValueOrDefault AndAlso d.DataSourceID.GetValueOrDefault = DataSourceID.GetValueOrDefault AndAlso d.AzureADObjectTypeID.GetValueOrDefault = AzureADObjectType.GetValueOrDefault AndAlso Not (d.AzureADProcessingStatusID.GetValueOrDefault = AzureADProcessingStatus.Deleted)).ToArray()

		' Turns object rows of one type (team owners or channels) into TeamsObject rows under
		' their teams. Each source row's parent key finds its team through the parent data
		' source's team objects and m_TeamsDic; rows whose team cannot be found are skipped.
		Dim rowObjectData_TeamsObject_ByRowPrimaryKeyValueAndTeamsID As Dictionary(Of String, FENSALIX_AzureADTeams_ObjectRow())
		' Live rows of this type, keyed by object key text followed by team ID text, the same form
		' that FindTeamsObjectRow builds.
		rowObjectData_TeamsObject_ByRowPrimaryKeyValueAndTeamsID = m_AzureADTeams.TeamsObject.Where(Function(d) d.AzureADObjectTypeID.GetValueOrDefault = AzureADObjectType.GetValueOrDefault AndAlso Not (d.AzureADProcessingStatusID.GetValueOrDefault = AzureADProcessingStatus.Deleted)).OrderBy(Function(o) o.ObjectRowPrimaryKeyValue).GroupBy(Function(g) g.ObjectRowPrimaryKeyValue.ToString & g.AzureADTeamsID.ToString).ToDictionary(Function(d) d.Key, Function(d) d.ToArray)

		Dim rowDataObject As FENSALIX_AzureADTeams_ObjectRow
		Dim TotalNoOfObjects As Integer = rowObjectDataParent.Count
		' Cleared per call, so duplicates are caught only within one call.
		m_TeamsObjectDic.Clear()

		m_dataRowCount = 0

		For Each value As FENSALIX_AzureADObjectsRow In rowObjectDataParent   ' this is the set of parents so that the  values are linked to the correct team or channel
			Dim TeamsRowID As Guid? = FindTeamsRowId(value.ParentRowPrimaryKeyValue, rowObjectData) 'values from the paremnt data source
			If (TeamsRowID.HasValue) Then
				If Not (m_TeamsObjectDic.ContainsKey(value.ObjectRowPrimaryKeyValue.ToString & TeamsRowID.ToString)) Then
					rowDataObject = FindTeamsObjectRow(value.ObjectRowPrimaryKeyValue, TeamsRowID, rowObjectData_TeamsObject_ByRowPrimaryKeyValueAndTeamsID)

					' A team owner already created externally whose name has changed gets a new
					' row instead of a rename. The old row is not recorded in m_TeamsObjectID, so
					' UpdateStagingDataForProcessing marks it Deleted. Other types, and owners not
					' yet created, are renamed in place.
					If rowDataObject Is Nothing OrElse (rowDataObject IsNot Nothing AndAlso value.AzureADObjectTypeID = EvlaVan.TorbeRel.VallaDor.AzureADObjectType.TeamOwner AndAlso rowDataObject.ExternalAzureADTeamsObjectID IsNot Nothing AndAlso rowDataObject.TeamsObjectName <> value.ObjectName) Then
						rowDataObject = m_AzureADTeams.TeamsObject.NewRow
						rowDataObject.AzureADTeamsID = TeamsRowID.GetValueOrDefault
						rowDataObject.ObjectRowPrimaryKeyValue = value.ObjectRowPrimaryKeyValue
						rowDataObject.TeamsObjectName = value.ObjectName
						rowDataObject.AzureADObjectTypeID = value.AzureADObjectTypeID
						UpdateTeamsObjectAzureAD(rowDataObject, value.AzureADObjectTypeID)
						m_AzureADTeams.TeamsObject.AddRow(rowDataObject)
					Else

						If rowDataObject IsNot Nothing Then
							' When the name is unchanged and the row was already sent, only a
							' missing error message is filled in and the statuses stay as they
							' are.
							If rowDataObject.TeamsObjectName = value.ObjectName AndAlso rowDataObject.AzureADSendingStatusID = AzureADSendingStatus.SentSuccessfully Then
								'this row is sucessfully sent, then just update errormessages
								If rowDataObject.ErrorMessage = "" Then
									UpdateTeamsObjectAzureADErrorMessage(rowDataObject, value.AzureADObjectTypeID)
								End If
							Else
								rowDataObject.TeamsObjectName = value.ObjectName
								UpdateTeamsObjectAzureAD(rowDataObject, value.AzureADObjectTypeID)
							End If
						End If

					End If
                       ' Recording the ID here is what keeps this row from being marked Deleted by
                       ' UpdateStagingDataForProcessing.
                       m_TeamsObjectID.Add(rowDataObject.AzureADTeamsObjectID)
                       m_TeamsObjectDic.Add(value.ObjectRowPrimaryKeyValue.ToString & TeamsRowID.ToString, TeamsRowID)

                   Else
                       'We have already processed this Teams Object (Row primarykey and Teams ID combination) 
                   End If

               End If

               m_dataRowCount += 1

               ' No offset is added here, so 3 of 4 rows gives 75. The loop runs only when there
               ' is at least one row, so the divisor is never zero.
               Dim percentProgress As Integer = (100 * m_dataRowCount) \ TotalNoOfObjects
               UpdateProgress(percentProgress)

           Next
           UpdateProgress(100)
	End Sub

	''' <summary>
	''' Resolves a parent key to a team ID in two steps. The parent key selects a team object row by
	''' its RowPrimaryKeyValue, and that row's ObjectRowPrimaryKeyValue is looked up in m_TeamsDic.
	''' Blank or unknown keys, and teams not yet mapped, give Nothing.
	''' </summary>
	Protected Function FindTeamsRowId(parentRowPrimaryKeyValue As String, rowObjectTeamsDic As Dictionary(Of String, FENSALIX_AzureADObjectsRow())) As Guid?
		If rowObjectTeamsDic IsNot Nothing Then
			If Not (IsBlankIgnoreSpaces(parentRowPrimaryKeyValue)) AndAlso rowObjectTeamsDic.ContainsKey(parentRowPrimaryKeyValue) Then
				Dim TeamRowPrimaryKeyValue = rowObjectTeamsDic(parentRowPrimaryKeyValue)(0).ObjectRowPrimaryKeyValue
				If m_TeamsDic.ContainsKey(TeamRowPrimaryKeyValue) Then
					Return m_TeamsDic(TeamRowPrimaryKeyValue)
				End If
			End If
		End If
		Return Nothing
	End Function

	''' <summary>
	''' Channels are checked only for a non-blank name, while team owners are also checked as UPN
	''' emails; other types keep their current message.
	''' </summary>
	Protected Overridable Sub UpdateTeamsObjectAzureADErrorMessage(teamsObjectRow As FENSALIX_AzureADTeams_ObjectRow, azureADObjectType As AzureADObjectType?)
		If (azureADObjectType = EvlaVan.TorbeRel.VallaDor.AzureADObjectType.Channel) Then
			teamsObjectRow.ErrorMessage = ValidateData(teamsObjectRow.TeamsObjectName, "Channel Name", False)
		ElseIf (azureADObjectType = EvlaVan.TorbeRel.VallaDor.AzureADObjectType.TeamOwner) Then
			teamsObjectRow.ErrorMessage = ValidateData(teamsObjectRow.TeamsObjectName, "Team Owner Name", True)
		Else
			Return
		End If
	End Sub

	''' <summary>
	''' The processing status follows the external ID: Added without one, Updated with one. A team
	''' owner that has an external ID and was already sent is then set back to NoChange and
	''' SentSuccessfully, so it is not sent again; every other row is queued as Pending.
	''' </summary>
	Protected Overridable Sub UpdateTeamsObjectAzureAD(teamsObjectRow As FENSALIX_AzureADTeams_ObjectRow, azureADObjectType As AzureADObjectType?)
		If teamsObjectRow.ExternalAzureADTeamsObjectID Is Nothing Then
			teamsObjectRow.AzureADProcessingStatusID = AzureADProcessingStatus.Added
			teamsObjectRow.AzureADProcessingStatus = AzureADProcessingStatus.Added.ToString()
		Else
			teamsObjectRow.AzureADProcessingStatusID = AzureADProcessingStatus.Updated
			teamsObjectRow.AzureADProcessingStatus = AzureADProcessingStatus.Updated.ToString()
		End If
		If (teamsObjectRow.ExternalAzureADTeamsObjectID IsNot Nothing AndAlso teamsObjectRow.AzureADSendingStatusID = AzureADSendingStatus.SentSuccessfully) AndAlso azureADObjectType = EvlaVan.TorbeRel.VallaDor.AzureADObjectType.TeamOwner Then
			teamsObjectRow.AzureADProcessingStatusID = AzureADProcessingStatus.NoChange
			teamsObjectRow.AzureADProcessingStatus = AzureADProcessingStatus.NoChange.ToString()
			teamsObjectRow.AzureADSendingStatusID = AzureADSendingStatus.SentSuccessfully
			teamsObjectRow.AzureADSendingStatus = AzureADSendingStatus.SentSuccessfully.ToString()
		Else
			teamsObjectRow.AzureADSendingStatusID = AzureADSendingStatus.Pending
			teamsObjectRow.AzureADSendingStatus = AzureADSendingStatus.Pending.ToString()
		End If
		UpdateTeamsObjectAzureADErrorMessage(teamsObjectRow, azureADObjectType)

	End Sub

	''' <summary>
	''' Builds the same joined key as the grouping in LoadTeamsObjectDataForProcessing; a Guid? with
	''' no value becomes empty text.
	''' </summary>
	Protected Overridable Function FindTeamsObjectRow(ObjectRowPrimaryKeyValue As Guid?, AzureADTeamsID As Guid?, rowTeamsObjectDic As Dictionary(Of String, FENSALIX_AzureADTeams_ObjectRow())) As FENSALIX_AzureADTeams_ObjectRow
		If rowTeamsObjectDic.ContainsKey(ObjectRowPrimaryKeyValue.ToString & AzureADTeamsID.ToString) Then
			Return rowTeamsObjectDic(ObjectRowPrimaryKeyValue.ToString & AzureADTeamsID.ToString)(0)
		End If
		Return Nothing
	End Function

#End Region

#Region "Channel Tab"

	''' <summary>
	'''  Add the channels to the Teams Object Table for processing
	''' </summary>
	Public Overridable Sub LoadChannelObjectDataForProcessing(AzureADObjectType As AzureADObjectType?, DataSourceID As Guid?, ParentDataSourceID As Guid?, AzureADDataSourceObjectID As Guid?, ChannelAzureADDataSourceObjectID As Guid?)


		' Channel rows from the parent data source, grouped by the row primary key value
		Dim rowObjectAuthParent As Dictionary(Of String, FENSALIX_AzureADObjectsRow()) = m_AzureADTeams.AzureADObjects.Where(Function(d) d.AzureADDataSourceObjectID.GetValueOrDefault = ChannelAzureADDataSourceObjectID.GetValueOrDefault AndAlso d.DataSourceID.GetValueOrDefault = ParentDataSourceID.GetValueOrDefault AndAlso d.AzureADObjectTypeID.GetValueOrDefault = EvlaVan.TorbeRel.VallaDor.AzureADObjectType.Channel AndAlso Not (d.AzureADProcessingStatusID.GetValueOrDefault = AzureADProcessingStatus.Deleted)).OrderBy(Function(o) o.RowPrimaryKeyValue).GroupBy(Function(g) g.RowPrimaryKeyValue).ToDictionary(Function(d) d.Key, Function(d) d.ToArray)

		' Turns channel member or owner object rows into ChannelObject rows under every channel
		' they belong to; after a member pass it also adds a placeholder member to channels left
		' without one. A parent key can match channel rows in several teams, so one source row can
		' produce several ChannelObject rows. This dictionary holds live channel TeamsObject rows
		' keyed by object key text followed by team ID text.
		Dim rowTeamsObjectAuth As Dictionary(Of String, FENSALIX_AzureADTeams_ObjectRow())


		'Data from the Azure_Teams_Object -  - (i.e. The TeamsObject data - either from the previous run or has just been updated)
		rowTeamsObjectAuth = m_AzureADTeams.TeamsObject.Where(Function(d) d.AzureADObjectTypeID.GetValueOrDefault = EvlaVan.TorbeRel.VallaDor.AzureADObjectType.Channel AndAlso Not (d.AzureADProcessingStatusID.GetValueOrDefault = AzureADProcessingStatus.Deleted)).OrderBy(Function(o) o.AzureADTeamsID).GroupBy(Function(g) g.ObjectRowPrimaryKeyValue.ToString & g.AzureADTeamsID.ToString).ToDictionary(Function(d) d.Key, Function(d) d.ToArray)

           ' All live team objects from every data source, keyed by row key; FindTeamsObjectRow
           ' uses them to find each channel's team.
           Dim rowObjectTeams As Dictionary(Of String, FENSALIX_AzureADObjectsRow()) = m_AzureADTeams.AzureADObjects.Where(Function(d) d.AzureADObjectTypeID.GetValueOrDefault = EvlaVan.TorbeRel.VallaDor.AzureADObjectType.Teams AndAlso Not (d.AzureADProcessingStatusID.GetValueOrDefault = AzureADProcessingStatus.Deleted)).OrderBy(Function(o) o.RowPrimaryKeyValue).GroupBy(Function(g) g.RowPrimaryKeyValue).ToDictionary(Function(d) d.Key, Function(d) d.ToArray)

		' Data from the Azure_Object_ObjectPeople - (i.e The Source data)
		Dim rowObjectAuth As IEnumerable(Of FENSALIX_AzureADObjectsRow) = m_AzureADTeams.AzureADObjects.Where(Function(d) d.AzureADDataSourceObjectID.GetValueOrDefault = AzureADDataSourceObjectID.GetValueOrDefault AndAlso d.DataSourceID.GetValueOrDefault = DataSourceID.GetValueOrDefault AndAlso d.AzureADObjectTypeID.GetValueOrDefault = AzureADObjectType.GetValueOrDefault AndAlso Not (d.AzureADProcessingStatusID.GetValueOrDefault = AzureADProcessingStatus.Deleted))

           ' Existing rows keyed by object key, team-object ID and team ID text, the same form
           ' that FindChannelObjectRow builds.
           Dim rowChannelObjectAuth As Dictionary(Of String, FENSALIX_AzureADChannel_ObjectRow()) = m_AzureADTeams.ChannelObject.Where(Function(d) d.AzureADObjectTypeID.GetValueOrDefault = AzureADObjectType.GetValueOrDefault AndAlso Not (d.AzureADProcessingStatusID.GetValueOrDefault = AzureADProcessingStatus.Deleted)).OrderBy(Function(o) o.ObjectRowPrimaryKeyValue).GroupBy(Function(g) g.ObjectRowPrimaryKeyValue.ToString & g.AzureADTeamsObjectID.ToString & g.AzureADTeamsID.ToString).ToDictionary(Function(d) d.Key, Function(d) d.ToArray)


           Dim rowODataObject As FENSALIX_AzureADChannel_ObjectRow
           ' Count runs the query once and the loop runs it again; the loop adds only
           ' ChannelObject rows, so both runs see the same AzureADObjects rows.
           Dim TotalNoOfObjects As Integer = rowObjectAuth.Count
           ' Cleared per call, so a member is handled once per channel and team within this call.
           m_ChannelObjectDic.Clear()

		m_dataRowCount = 0

		For Each row As FENSALIX_AzureADObjectsRow In rowObjectAuth
			Dim rowsParent As List(Of FENSALIX_AzureADTeams_ObjectRow) = FindTeamsObjectRow(row.ParentRowPrimaryKeyValue, rowObjectAuthParent, rowTeamsObjectAuth, rowObjectTeams)
			If rowsParent IsNot Nothing AndAlso rowsParent.Count > 0 Then
				For Each rowParent As FENSALIX_AzureADTeams_ObjectRow In rowsParent ' might be more than one.
					rowODataObject = Nothing
					Dim TeamsObjectId As Guid = rowParent.AzureADTeamsObjectID.GetValueOrDefault  ' this is a the channels' parent id (i.e. the team that the channel belongs to)
					Dim TeamId As Guid = rowParent.AzureADTeamsID.GetValueOrDefault
					Dim TeamObjectName As String = rowParent.TeamsObjectName
					If Not (m_ChannelObjectDic.ContainsKey(row.ObjectRowPrimaryKeyValue.ToString & TeamsObjectId.ToString & TeamId.ToString)) Then
						rowODataObject = FindChannelObjectRow(row.ObjectRowPrimaryKeyValue, TeamsObjectId, TeamId, rowChannelObjectAuth)
						' A member already created externally whose name has changed gets a new
						' row. The old row is not recorded in m_ChannelObjectID, so it is later
						' marked Deleted.
						If rowODataObject Is Nothing OrElse (rowODataObject IsNot Nothing AndAlso rowODataObject.ExternalAzureADChannelObjectID IsNot Nothing AndAlso rowODataObject.ChannelObjectName <> row.ObjectName) Then
							rowODataObject = m_AzureADTeams.ChannelObject.NewRow
							rowODataObject.AzureADTeamsObjectID = TeamsObjectId
							rowODataObject.AzureADTeamsID = TeamId
							rowODataObject.TeamsObjectName = TeamObjectName
							rowODataObject.ObjectRowPrimaryKeyValue = row.ObjectRowPrimaryKeyValue
							rowODataObject.ChannelObjectName = row.ObjectName
							rowODataObject.AzureADObjectTypeID = row.AzureADObjectTypeID
							UpdateChannelObjectAzureAD(rowODataObject, row.AzureADObjectTypeID)
							m_AzureADTeams.ChannelObject.AddRow(rowODataObject)
						Else
							If rowODataObject IsNot Nothing Then
								If rowODataObject.ChannelObjectName = row.ObjectName AndAlso rowODataObject.AzureADSendingStatusID = AzureADSendingStatus.SentSuccessfully Then
									'this row is sucessfully sent, then just update errormessages
									If rowODataObject.ErrorMessage = "" Then
										UpdateChannelObjectAzureADErrorMessage(rowODataObject, row.AzureADObjectTypeID)
									End If
								Else
									rowODataObject.ChannelObjectName = row.ObjectName
									UpdateChannelObjectAzureAD(rowODataObject, row.AzureADObjectTypeID)
								End If
							End If

						End If
						' Recording the ID here is what keeps this row from being marked Deleted
						' by UpdateStagingDataForProcessing.
						m_ChannelObjectID.Add(rowODataObject.AzureADChannelObjectID)
						m_ChannelObjectDic.Add(row.ObjectRowPrimaryKeyValue.ToString & TeamsObjectId.ToString & TeamId.ToString, TeamsObjectId)
					End If
				Next
			End If
			m_dataRowCount += 1
			' Example: 3 of 4 rows gives 75; with no rows the loop never divides.
			Dim percentProgress As Integer = (100 * m_dataRowCount) \ TotalNoOfObjects
			UpdateProgress(percentProgress)

		Next
		If (AzureADObjectType = EvlaVan.TorbeRel.VallaDor.AzureADObjectType.ChannelMember) Then
			' After the member pass, each live channel gets a placeholder member if it has no
			' live member row whose TeamsObjectName equals its name and no placeholder of its
			' own. The placeholder is named
			' by the system value AzureADPrimaryUserUPN.
			For Each rowTeamsObject As FENSALIX_AzureADTeams_ObjectRow In m_AzureADTeams.TeamsObject.Where(Function(d) d.AzureADObjectTypeID.GetValueOrDefault = EvlaVan.TorbeRel.VallaDor.AzureADObjectType.Channel AndAlso Not (d.AzureADProcessingStatusID.GetValueOrDefault = AzureADProcessingStatus.Deleted))
				' The name match is not limited to this team object, so a member row under a
				' same-named channel in another team also stops a placeholder being added here.
				Dim noChannels As Boolean = Not (m_AzureADTeams.ChannelObject.Where(Function(d) d.AzureADObjectTypeID.GetValueOrDefault = EvlaVan.TorbeRel.VallaDor.AzureADObjectType.ChannelMember AndAlso Not (d.AzureADProcessingStatusID.GetValueOrDefault = AzureADProcessingStatus.Deleted) AndAlso (d.TeamsObjectName = rowTeamsObject.TeamsObjectName OrElse (d.TeamsObjectName = "Dummy" AndAlso d.AzureADTeamsObjectID.GetValueOrDefault = rowTeamsObject.AzureADTeamsObjectID.GetValueOrDefault))).Any())
				If noChannels Then
					'Add the users to the channel member so that a dynamic list can be created even if there are no channel members within those propects
					rowODataObject = m_AzureADTeams.ChannelObject.NewRow

					rowODataObject.AzureADTeamsObjectID = rowTeamsObject.AzureADTeamsObjectID
					rowODataObject.AzureADTeamsID = rowTeamsObject.AzureADTeamsID
					rowODataObject.TeamsObjectName = "Dummy"
					' A new Guid keeps the placeholder's key apart from every source key. The row
					' is not added to m_ChannelObjectID, which is why
					' UpdateStagingDataForProcessing skips rows named "Dummy".
					rowODataObject.ObjectRowPrimaryKeyValue = Guid.NewGuid()
					' The member name comes from the AzureADPrimaryUserUPN configuration value; no
					' validation runs here, so ErrorMessage is not set.
					rowODataObject.ChannelObjectName = FENSALIXConfigLibrary.GetValue(Of String)("AzureADPrimaryUserUPN", True)
					rowODataObject.AzureADObjectTypeID = EvlaVan.TorbeRel.VallaDor.AzureADObjectType.ChannelMember
					rowODataObject.AzureADProcessingStatusID = AzureADProcessingStatus.Added
					rowODataObject.AzureADProcessingStatus = "Added"
					rowODataObject.AzureADSendingStatusID = AzureADSendingStatus.Pending
					rowODataObject.AzureADSendingStatus = "Pending"
					m_AzureADTeams.ChannelObject.AddRow(rowODataObject)

				End If

			Next
		End If

		UpdateProgress(100)

	End Sub

	''' <summary>
	''' Find row in Teams object to act as a parent to affect the channel objects
	''' </summary>
	Protected Function FindTeamsObjectRow(parentRowPrimaryKeyValue As String, rowObjectTeamsObjectDic As Dictionary(Of String, FENSALIX_AzureADObjectsRow()), teamsObjectRowDic As Dictionary(Of String, FENSALIX_AzureADTeams_ObjectRow()), rowObjectTeamsDic As Dictionary(Of String, FENSALIX_AzureADObjectsRow())) As List(Of FENSALIX_AzureADTeams_ObjectRow)
		' Returns Nothing when a dictionary is missing or the key is blank or unknown, and
		' otherwise a list, which may be empty. Each matching channel object row finds its team
		' through its own parent key, then its TeamsObject row through the channel key plus the
		' team ID.
		Dim rowTeamsObjectsTeam As New List(Of FENSALIX_AzureADTeams_ObjectRow)
		If rowObjectTeamsObjectDic IsNot Nothing AndAlso teamsObjectRowDic IsNot Nothing AndAlso rowObjectTeamsDic IsNot Nothing Then
			If Not (IsBlankIgnoreSpaces(parentRowPrimaryKeyValue)) AndAlso rowObjectTeamsObjectDic.ContainsKey(parentRowPrimaryKeyValue) Then
				'find the team object rows from our parent obhects which will be either teams or channel objects
				Dim rowObject As FENSALIX_AzureADObjectsRow() = rowObjectTeamsObjectDic(parentRowPrimaryKeyValue)
				If rowObject IsNot Nothing AndAlso rowObject.Count > 0 Then
					For Each rowData As FENSALIX_AzureADObjectsRow In rowObject  ' get possible the teams and see if we ned to process this for each parent team/channel

						' A channel object row whose team is not mapped in m_TeamsDic adds nothing
						' to the list.
						Dim TeamRowPrimaryID As Guid? = FindTeamsRowId(rowData.ParentRowPrimaryKeyValue, rowObjectTeamsDic)
						If TeamRowPrimaryID.HasValue Then
							If teamsObjectRowDic.ContainsKey(rowData.ObjectRowPrimaryKeyValue.ToString & (TeamRowPrimaryID.ToString)) Then
								Dim tempRow As FENSALIX_AzureADTeams_ObjectRow() = teamsObjectRowDic(rowData.ObjectRowPrimaryKeyValue.ToString & (TeamRowPrimaryID.ToString))
								If tempRow IsNot Nothing AndAlso tempRow.Count > 0 Then
									' Only the first TeamsObject row for each key is taken.
									rowTeamsObjectsTeam.Add(tempRow(0))
								End If
							End If
						End If
					Next
					Return rowTeamsObjectsTeam
                   Else
                       Return Nothing
				End If
               End If
               Return Nothing
           End If
           Return Nothing
       End Function

       ''' <summary>
       ''' Uses the same three-part key as rowChannelObjectAuth and returns the first match, or
       ''' Nothing.
       ''' </summary>
       Protected Overridable Function FindChannelObjectRow(ObjectRowPrimaryKeyValue As Guid?, AzureADTeamsObjectID As Guid?, AzureADTeamsID As Guid?, rowChannelObjectDic As Dictionary(Of String, FENSALIX_AzureADChannel_ObjectRow())) As FENSALIX_AzureADChannel_ObjectRow
		If rowChannelObjectDic.ContainsKey(ObjectRowPrimaryKeyValue.ToString & AzureADTeamsObjectID.ToString & AzureADTeamsID.ToString) Then
			Return rowChannelObjectDic(ObjectRowPrimaryKeyValue.ToString & AzureADTeamsObjectID.ToString & AzureADTeamsID.ToString)(0)
		End If
		Return Nothing
	End Function

	''' <summary>
	''' Unlike team objects, a row with an external ID keeps its processing status unless it was
	''' also sent successfully, in which case it becomes NoChange. Example: an external ID with any
	''' other sending status keeps its processing status, and its sending status becomes Pending.
	''' </summary>
	Protected Overridable Sub UpdateChannelObjectAzureAD(channelObjectRow As FENSALIX_AzureADChannel_ObjectRow, azureADObjectType As AzureADObjectType?)
		If channelObjectRow.ExternalAzureADChannelObjectID Is Nothing Then
			channelObjectRow.AzureADProcessingStatusID = AzureADProcessingStatus.Added
			channelObjectRow.AzureADProcessingStatus = AzureADProcessingStatus.Added.ToString()
		End If

		If (channelObjectRow.ExternalAzureADChannelObjectID IsNot Nothing AndAlso channelObjectRow.AzureADSendingStatusID = AzureADSendingStatus.SentSuccessfully) Then

			channelObjectRow.AzureADProcessingStatusID = AzureADProcessingStatus.NoChange
			channelObjectRow.AzureADProcessingStatus = AzureADProcessingStatus.NoChange.ToString()
			channelObjectRow.AzureADSendingStatusID = AzureADSendingStatus.SentSuccessfully
			channelObjectRow.AzureADSendingStatus = AzureADSendingStatus.SentSuccessfully.ToString()

		Else

			channelObjectRow.AzureADSendingStatusID = AzureADSendingStatus.Pending
			channelObjectRow.AzureADSendingStatus = AzureADSendingStatus.Pending.ToString()
		End If
		UpdateChannelObjectAzureADErrorMessage(channelObjectRow, azureADObjectType)
	End Sub

	''' <summary>
	''' Both owners and members are checked as UPN emails; other types keep their current message.
	''' </summary>
	Protected Overridable Sub UpdateChannelObjectAzureADErrorMessage(channelObjectRow As FENSALIX_AzureADChannel_ObjectRow, azureADObjectType As AzureADObjectType?)
		If (azureADObjectType = EvlaVan.TorbeRel.VallaDor.AzureADObjectType.ChannelOwner) Then
			channelObjectRow.ErrorMessage = ValidateData(channelObjectRow.ChannelObjectName, "Channel Owner Name", True)
		ElseIf (azureADObjectType = EvlaVan.TorbeRel.VallaDor.AzureADObjectType.ChannelMember) Then
			channelObjectRow.ErrorMessage = ValidateData(channelObjectRow.ChannelObjectName, "Channel Member Name", True)
		Else
			Return
		End If
	End Sub

#End Region

#Region "Text substitution Methods"

	''' <summary>
	''' Combine the text from the ObjectTextName and Text from the tags into a text string which can then be used for further processing
	''' </summary>
	Protected Overridable Function BuildObjectNameText(ObjectNameText As String, row As FENSALIXDataRow) As String
		' The caller trims the result and stores it as ObjectName. ObjectName is also the key for
		' sharing ObjectRowPrimaryKeyValue, so a change to the formatting here changes which rows
		' match.
		Dim NewText As String
		NewText = Me.ReplaceTagValues(ObjectNameText, row)
		Return NewText
	End Function

	''' <summary>
	''' Copies the text up to each tag, replaces the tag, continues after it, and finally writes the
	''' rest. Data fields need a row, but system values do not. Any other tag, or a data field with
	''' no row, is written back unchanged. A tag that throws is written as an invalid-tag marker, so
	''' the name shows the problem instead of the whole call failing.
	''' </summary>
	Protected Overridable Function ReplaceTagValues(ByVal Text As String, ByVal row As FENSALIXDataRow) As String
		Dim locTag As FENSALIXTagLocation
		Dim intCurrent As Integer = 0
		Dim sbBuilder As StringBuilder
		Dim sw As IO.StringWriter
		Dim TextReplaced As String


		sbBuilder = New StringBuilder(Len(Text))
		TextReplaced = Text
		' Empty text is returned as given, without running the parser.
		If Len(Text) > 0 Then
			locTag = TextParser.GetLocationOfTagByStartText(Text, "", intCurrent, True)

			sw = New IO.StringWriter(sbBuilder)

			'create another block here to hide the code below from the IDISPosable errors as fortify doesnt recognise this
			Using docwr = New FENSALIXDocumentTextWriter(sw, TextParser)
				Do Until locTag Is Nothing
					' Write the text up until the tag
					docwr.Write(Text.Substring(intCurrent, locTag.StartPosition - intCurrent))

					Try
						If locTag.IsNormalDataField AndAlso row IsNot Nothing Then
							' This is a normal data field tag - Replace it with it's data value
							Dim strFieldData As String = GetFieldData_NormalData(row, locTag)
							docwr.WriteDataValue(strFieldData)
						ElseIf locTag.IsSystemValueDataField Then
							Dim systemvalueValue As String = GetSystemValueForTag(locTag)
							docwr.WriteDataValue(systemvalueValue)
						Else

							' Otherwise just write the tag to the stream.
							docwr.Write(Text.Substring(locTag.StartPosition, locTag.EndPosition - locTag.StartPosition + 1))
						End If
					Catch ex As Exception
						docwr.Write("#Invalid tag: " & locTag.GetTextAtLocationCleaned & "#")
					End Try

					' Moving past the tag end skips the tag's text and leads the search to the
					' next tag, or to none.
					intCurrent = locTag.EndPosition + 1

					locTag = TextParser.GetLocationOfTagByStartText(Text, "", intCurrent, True)

				Loop

				' Writes the text after the last tag, or all of the text when no tag was found.
				docwr.Write(Text.Substring(intCurrent))

				TextReplaced = docwr.ToString


			End Using

		End If
		Return TextReplaced

	End Function

	''' <summary>
	''' Returns the first system value whose ID or name matches the tag in any of the three prefixed
	''' forms, formatted as an equality filter value and passed through FixValueFormatting. No match
	''' gives an empty string. Only whether a form matched is used here, not which form.
	''' </summary>
	Protected Overridable Function GetSystemValueForTag(ByVal Tag As FENSALIXTagLocation) As String
		Dim TagName As String
		Dim Document_strVal As String

		Document_strVal = Tag.GetTextAtLocationCleaned

		TagName = Tag.GetTagWithoutValueFormatSpecifier

		For Each drRow As FENSALIX_Reference_SystemValueRow In SystemValues
			If ShouldAddQuotesToSystemValue(TagName, drRow).HasValue Then
				Dim val = FENSALIXDocumentLibrary.GetDataValue(drRow.CodeDataType, drRow.SystemValue)
				Dim valString = SQLWriterADO.SQLLanguageFormatter.FormatFilterValue(FENSALIXFieldLibrary.FENSALIXConvertDataTypeFromString(drRow.CodeDataType), val, FilterOperator.OperatorEquals, False)
				valString = TextParser.FixValueFormatting(valString)
				Return valString
			End If
		Next
		Return ""

	End Function

	''' <summary>
	''' Compares case-insensitively against both the ID and the name, with three prefixes. For a row
	''' named Region, "SystemValue/Quotes:Region" gives True, "systemvalue:Region" gives Auto and
	''' "systemvalue/noquotes:Region" gives False. A blank tag or a missing row gives Nothing.
	''' </summary>
	Private Function ShouldAddQuotesToSystemValue(TagToCompare As String, ByVal SystemValue As FENSALIX_Reference_SystemValueRow) As AutoBoolean?
		If Len(TagToCompare) = 0 OrElse SystemValue Is Nothing Then
			Return Nothing
		ElseIf String.Equals(TagToCompare, String.Format("systemvalue:{0}", SystemValue.SystemValueID), StringComparison.OrdinalIgnoreCase) OrElse String.Equals(TagToCompare, String.Format("systemvalue:{0}", SystemValue.SystemValueName), StringComparison.OrdinalIgnoreCase) Then
			Return AutoBoolean.Auto
		ElseIf String.Equals(TagToCompare, String.Format("systemvalue/quotes:{0}", SystemValue.SystemValueID), StringComparison.OrdinalIgnoreCase) OrElse String.Equals(TagToCompare, String.Format("systemvalue/quotes:{0}", SystemValue.SystemValueName), StringComparison.OrdinalIgnoreCase) Then
			Return AutoBoolean.True
		ElseIf String.Equals(TagToCompare, String.Format("systemvalue/noquotes:{0}", SystemValue.SystemValueID), StringComparison.OrdinalIgnoreCase) OrElse String.Equals(TagToCompare, String.Format("systemvalue/noquotes:{0}", SystemValue.SystemValueName), StringComparison.OrdinalIgnoreCase) Then
			Return AutoBoolean.False
		Else
			Return Nothing
		End If
	End Function

	''' <summary>
	''' Returns the formatted value of the column named by the tag, or a "(Field 'name' not found)"
	''' text that ends up inside the object name. Byte array columns go to GetImageData. Other
	''' columns are formatted with the tag's format specifier, then as an equality filter value for
	''' the column's data type. A column that is not a FENSALIXDataColumn gives an empty value.
	''' </summary>
	Protected Overridable Function GetFieldData_NormalData(ByVal row As FENSALIXDataRow, ByVal locTag As FENSALIXTagLocation) As String
		Dim strFieldname As String

		' The name is lowercased before the lookup, so the not-found text shows the lowercased
		' name.
		strFieldname = locTag.GetDataFieldName.ToLower

		Dim strDocument_strVal As String
		Dim strFieldData As String

		Dim col As DataColumn
		col = FindColumnFromColumnNameAllowDuplicateSpaces(row, strFieldname)

		If col IsNot Nothing Then
			If col.DataType Is GetType(Byte()) Then
				' This is an image - use a special method
				strFieldData = GetImageData(col, row, locTag)
			Else
				Dim colData As FENSALIXDataColumn

				colData = TryCast(col, FENSALIXDataColumn)

				strDocument_strVal = locTag.GetTextAtLocationCleaned

				Dim strDocument_ValueFormatSpecifier As String
				strDocument_ValueFormatSpecifier = locTag.GetValueFormatSpecifier

				If colData IsNot Nothing AndAlso row IsNot Nothing Then
					strFieldData = FENSALIXFieldLibrary.FormatValue(row, colData, strDocument_ValueFormatSpecifier)
					strFieldData = SQLWriterADO.SQLLanguageFormatter.FormatFilterValue(FENSALIXFieldLibrary.FENSALIXConvertDataTypeFromString(colData.DataSourceColumnInfo.CodeDataType), strFieldData, FilterOperator.OperatorEquals, False)
				Else
					strFieldData = ""
				End If

				strFieldData = TextParser.FixValueFormatting(strFieldData)

			End If

			Return strFieldData
		Else
			Return "(Field '" & strFieldname & "' not found)"
		End If
	End Function

	''' <summary>
	''' Tries the name as given, then with RemoveDuplicateSpaces applied; Nothing when neither
	''' matches.
	''' </summary>
	Protected Overridable Function FindColumnFromColumnNameAllowDuplicateSpaces(ByVal row As FENSALIXDataRow, ByVal strColumnName As String) As DataColumn
		Dim col As DataColumn

		col = FENSALIXFieldLibrary.FindColumn(row.Table, strColumnName)

		If col Is Nothing Then
			col = FENSALIXFieldLibrary.FindColumn(row.Table, RemoveDuplicateSpaces(strColumnName))
			If col Is Nothing Then
				Return Nothing
			End If
		End If

		Return col
	End Function

	''' <summary>
	''' Get the field data for an image from a FENSALIXTagLocation
	''' </summary>
	Protected Overridable Function GetImageData(ByVal col As DataColumn, ByVal row As FENSALIXDataRow, ByVal locTag As FENSALIXTagLocation) As String
		' Reads the width and height from the tag text that follows the column reference. Example:
		' "<data:Photo,200,100>" loses its brackets and "data:Photo", leaving ",200,100", which
		' gives width 200 and height 100. Any other shape, or a size that is not a number, falls
		' back to 0 by 0.
		Dim strImageTag As String
		Dim strFieldData As String

		strImageTag = locTag.GetTextAtLocationCleaned

		' Remove the <> if there are any
		strImageTag = EnsureStringIsNotEnclosed(strImageTag, "<", ">")

		' Remove the data:filename as it's not needed for this method
		strImageTag = Strings.Replace(strImageTag, ("data:" & col.ColumnName), "", , , CompareMethod.Text)

		strFieldData = Nothing

		If Len(strImageTag) > 0 Then
			Try
				' Remove the filename and get the width and height specifiers
				Dim strParts() As String
				strParts = strImageTag.Split(","c)


				' Three parts are expected because removing the column reference leaves an empty
				' first part.
				If strParts.Length = 3 Then
					Dim w As Integer
					Dim h As Integer

					w = CInt(strParts(1))
					h = CInt(strParts(2))

					strFieldData = GetColumnDataAsString_Image(row, col, w, h)
				End If
			Catch ex As Exception

			End Try

		End If

		' Also covers a sized call that returned empty text.
		If Len(strFieldData) = 0 Then
			strFieldData = GetColumnDataAsString_Image(row, col, 0, 0)
		End If

		Return strFieldData
	End Function

	''' <summary>
	''' A null cell gives "(No image present)"; otherwise the bytes go to the text parser's
	''' FormatImage with the given size.
	''' </summary>
	Protected Overridable Function GetColumnDataAsString_Image(ByVal row As DataRow, ByVal col As DataColumn, ByVal Width As Integer, Height As Integer) As String
		If row.IsNull(col) Then
			Return "(No image present)"
		Else
			Dim byData() As Byte

			byData = CType(row.Item(col), Byte())

			Return Me.TextParser.FormatImage(byData, Width, Height)
		End If
	End Function

#End Region

End Class
