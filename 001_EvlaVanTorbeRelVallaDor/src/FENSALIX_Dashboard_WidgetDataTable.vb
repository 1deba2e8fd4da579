Option Strict On
Option Explicit On

Imports EvlaVan.TorbeRel

Public Class FENSALIX_Dashboard_WidgetDataTable
	Inherits baseFENSALIX_Dashboard_WidgetDataTable
	Private m_WidgetsHaveChanges As Boolean = False
	<Obsolete("Use FENSALIXObjectFactory to create this DataTable")> _
	Public Sub New()
		MyBase.New()
	End Sub


	''' <summary>
	''' This constructor only exists because the factory always wants an "Ignore warnings" version of the constructor.  But it should seldom
	''' be called from code because using this constructor bypasses any customized mgo files that might exist to alter the behavior of this class.
	''' </summary>
	''' <param name="ThisOverloadIgnoresObsoleteWarning"></param>
	''' <remarks></remarks>
	Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
		MyBase.New()
	End Sub


	Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
		'================================================================================
		' This provides the ability to make changes to the command after its built but
		' before it gets used.
		'================================================================================

		MyBase.JustBuiltSelectCommandText(CommandText)
	End Sub


	Public Overrides Sub CustomDefaultValues(ByVal Row As FENSALIX_Dashboard_WidgetRow)
		MyBase.CustomDefaultValues(Row)
		' New rows start unlocked and take one grid cell, 1 by 1, until a layout update sets their
		' size.
		Row.IsLocked = False
		Row.GridHeight = 1
		Row.GridWidth = 1
	End Sub


	Public Shared Function FindWidget(ByVal WidgetID As Guid) As FENSALIX_Dashboard_WidgetRow

		Dim Table As FENSALIX_Dashboard_WidgetDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Dashboard_WidgetDataTable)()
			Using DataView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(Table)
				DataView.Columns.AddAllColumns(False, True)
				DataView.Filters.SetColumnFilter(Table.WidgetIDColumn, WidgetID)


				Table.TableAdapter.Load(Table, DataView)
				If Table.Rows.Count = 1 Then
					Return Table.Item(0)
				Else
					Return Nothing
				End If
			End Using
	End Function


	Public Shared Function FindWidget(ByVal WidgetID As Guid, ByVal lngTicksLastRefreshed As Long?) As FENSALIX_Dashboard_WidgetRow
		Dim R As FENSALIX_Dashboard_WidgetRow = FindWidget(WidgetID)
		' The stored refresh time is written back only when the caller passes a time and it
		' differs from the stored one, or none is stored. A caller with no time gets the row back
		' unchanged, and matching times cause no save.
		If Not R Is Nothing AndAlso lngTicksLastRefreshed.HasValue AndAlso Not (R.TicksLastRefreshed.HasValue AndAlso R.TicksLastRefreshed = lngTicksLastRefreshed) Then
			'================================================================================
			' If the user is refreshing this widget but another user with the same ID has
			' more recently refreshed the widget, then don't resfresh this widget again.
			' However, if we're not refreshing, then we want to save the refresh time so we
			' don't just get an infinite loop when we open the dashboard.
			'================================================================================
			R.TicksLastRefreshed = lngTicksLastRefreshed
			R.Table.TableAdapter.Save(R.Table)
		End If
		Return R
	End Function

	''' <summary>
	''' Load only the columns necessary to create/edit chart settings for the indicated Widget
	''' </summary>
	''' <param name="WidgetID"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function GetWidgetDataTableForWidgetChartSettings(ByVal WidgetID As Guid) As FENSALIX_Dashboard_WidgetDataTable
		Dim table As FENSALIX_Dashboard_WidgetDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Dashboard_WidgetDataTable)()
			Using dataView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(table)
				' Primary key columns are selected so the row can be saved back by
				' UpdateSingleWidgetChartSettings.
				dataView.Columns.AddPKColumns()
				dataView.Columns.EnsureColumnsAreSelected(False, True, _
					table.CaptionColumn, _
					table.MinScaleColumn, _
					table.MaxScaleColumn, _
					table.CriteriaColumn, _
					table.TicksLastRefreshedColumn, _
					table.WidgetOptionsColumn)

				dataView.Filters.SetColumnFilter(table.WidgetIDColumn, WidgetID)
				table.TableAdapter.Load(table, dataView)
				Return table
			End Using
	End Function

	Public Sub UpdateSingleWidgetChartSettings(ByVal Caption As String, ByVal MinScale As Decimal?, ByVal MaxScale As Decimal?, ByVal Criteria As String, ByVal WidgetOptions As String)
		With Me
			' Settings are applied and saved only when the table holds exactly one row, as loaded
			' by GetWidgetDataTableForWidgetChartSettings. Otherwise the call does nothing.
			If .Rows.Count = 1 Then
				Dim Widget As FENSALIX_Dashboard_WidgetRow = .Item(0)
				' Unlike UpdateWidget, this stamps the current time as the refresh time whenever
				' chart settings are saved.
				Widget.TicksLastRefreshed = FENSALIX.FENSALIXDateTimeLibrary.Now.Ticks
				Widget.Caption = Caption
				Widget.Criteria = Criteria
				Widget.MaxScale = MaxScale
				Widget.MinScale = MinScale
				Widget.WidgetOptions = WidgetOptions
				.TableAdapter.Save(Me)
			End If
		End With
	End Sub

	''' <summary>
	''' This function DOES NOT add the newly created widget to the data table, since we may not want to save it
	''' </summary>
	''' <param name="WidgetID"></param>
	''' <param name="Report"></param>
	''' <param name="TabID"></param>
	''' <param name="SystemUserID"></param>
	''' <param name="TicksLastRefreshed"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function CreateTemporaryNewChartWidget(ByVal WidgetID As Guid, ByVal Report As FENSALIX_ReportRow, ByVal TabID As Guid, ByVal SystemUserID As Guid, ByVal TicksLastRefreshed As Long) As FENSALIX_Dashboard_WidgetRow
		Dim Table As FENSALIX_Dashboard_WidgetDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Dashboard_WidgetDataTable)()
		Dim Widget As FENSALIX_Dashboard_WidgetRow = CType(Table.NewRowWithDefaults, FENSALIX_Dashboard_WidgetRow)
		' SystemUserID must name an existing user, because UserName is read from the result with
		' no check.
		Dim SystemUser As FENSALIX_SystemUserRow = FENSALIX_SystemUserDataTable.FindUserRow(SystemUserID)
		With Widget
			.WidgetID = WidgetID
			.TabID = TabID
			.WidgetTypeID = FENSALIX_Dashboard_WidgetTypeDataTable.GetChartWidgetTypeID
			.TicksLastRefreshed = TicksLastRefreshed
			.SystemUserID = SystemUserID
			.UserName = SystemUser.UserName

			' With no report, the widget has no report, caption or snapshot fields set, only
			' ownership, type and refresh time.
			If Not Report Is Nothing Then
				.ReportID = Report.ReportID
				.Caption = Report.ReportName
				.ReportName = Report.ReportName
				.LastSnapshotTime = Report.LastSnapshotTime
				.ReportTooltip = Report.Tooltip
				.ReportUseOfflineData = Report.UseOfflineData
				.ReportIsFixed = Report.IsFixed
			End If
		End With
		' The row goes only into the new table created above and is never saved here, so it is
		' kept out of any table the caller will save.
		Table.Rows.Add(Widget)
		Return Widget
	End Function

	''' Load all the widgets for the particular tab IDs that are visible in the display
	''' <summary>
	''' Load columns for loading chart images when displaying Dashboard Tab
	''' </summary>
	''' <param name="lstTabID"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function GetWidgetDataTableForTabs(ByVal lstTabID As List(Of Guid)) As FENSALIX_Dashboard_WidgetDataTable
		Dim Table As FENSALIX_Dashboard_WidgetDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Dashboard_WidgetDataTable)()
		Dim DataView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(Table)
		With Table
			DataView.Columns.EnsureColumnsAreSelected(False, True, .xColumn, .yColumn, .GridHeightColumn, .GridWidthColumn, .CaptionColumn, .IsLockedColumn, .WidgetTypeIDColumn, .ReportIDColumn, .MinScaleColumn, .MaxScaleColumn, .CriteriaColumn, .WidgetOptionsColumn)
			' One query loads widgets for every listed tab, by matching TabID against the comma
			' list.
			DataView.Filters.AddRow(LogicAndOr.And, .TabIDColumn, FilterOperator.OperatorLike, GetConcatenatedFromGuidList(lstTabID), False)
		End With
		Table.TableAdapter.Load(Table, DataView)
		Return Table
	End Function


	Private Shared Function GetConcatenatedFromGuidList(ByVal List As List(Of Guid)) As String
		'================================================================================
		' Build a CSV string from a List of Guids.
		'================================================================================
		Dim s As String = ""

		For Each TabID As Guid In List
			' A comma goes only between items, so {A, B} gives "A,B". The result feeds a Contains
			' filter on TabID.
			s &= If(s = String.Empty, "", ",") & TabID.ToString
		Next
		Return s
	End Function

	''' <summary>
	''' Gets all widgets for this user so we can populate the widgets on each dashboard
	''' </summary>
	''' <param name="SystemUserID"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function GetWidgetDataTableForSystemUser(ByVal SystemUserID As Guid) As FENSALIX_Dashboard_WidgetDataTable
		Dim Table As FENSALIX_Dashboard_WidgetDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Dashboard_WidgetDataTable)()
		Dim DataView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(Table)
		DataView.Columns.AddAllColumns(False, True)
		With Table
			DataView.Columns.EnsureColumnsAreSelected(False, True, .xColumn, .yColumn, .GridHeightColumn, .GridWidthColumn, .CaptionColumn, .IsLockedColumn, .WidgetTypeIDColumn, .ReportIDColumn, .MinScaleColumn, .MaxScaleColumn, .CriteriaColumn, .TicksLastRefreshedColumn, .WidgetOptionsColumn, .SettingPathColumn)
			DataView.Filters.SetColumnFilter(.SystemUserIDColumn, SystemUserID)
		End With
		Table.TableAdapter.Load(Table, DataView)
		Return Table
	End Function


	''' <summary>
	''' Gets all widgets for this tab so we can display them on the dashboard.
	''' </summary>
	''' <param name="TabID"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function GetWidgetDataTableForTab(ByVal TabID As Guid) As FENSALIX_Dashboard_WidgetDataTable
		Dim Table As FENSALIX_Dashboard_WidgetDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Dashboard_WidgetDataTable)()
		Dim DataView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(Table)
		DataView.Columns.AddAllColumns(False, True)
		With Table
			DataView.Columns.EnsureColumnsAreSelected(False, True, .TabIDColumn, .xColumn, .yColumn, .GridHeightColumn, .GridWidthColumn, .CaptionColumn, .IsLockedColumn, .WidgetTypeIDColumn, .ReportIDColumn, .MinScaleColumn, .MaxScaleColumn, .CriteriaColumn, .TicksLastRefreshedColumn, .WidgetOptionsColumn, .SettingPathColumn)
			DataView.Filters.SetColumnFilter(.TabIDColumn, TabID)
		End With
		Table.TableAdapter.Load(Table, DataView)
		Return Table
	End Function


	''' <summary>
	''' Set by UpdateWidget, UpdateWidgetOptions and DeleteWidgets, and never cleared in this class.
	''' The caller can use it to decide whether a save is needed.
	''' </summary>
	Public ReadOnly Property WidgetsHaveChanges As Boolean
		Get
			Return m_WidgetsHaveChanges
		End Get
	End Property

	Public Sub UpdateWidget(ByVal TabID As Guid, ByVal WidgetID As Guid, ByVal WidgetTypeID As Guid, ByVal Caption As String, ByVal ReportID As Guid?, ByVal x As Integer, ByVal y As Integer, ByVal GridHeight As Integer, ByVal GridWidth As Integer, ByVal IsLocked As Boolean, ByVal WidgetOptions As String)
		'================================================================
		'   Update an existing widget.  If it does not exist. add it.
		'================================================================
		Using DataView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(Me)
			DataView.Columns.AddAllColumns(False, True)
			DataView.Filters.SetColumnFilter(WidgetIDColumn, WidgetID)

			Dim Widgets As FENSALIX_Dashboard_WidgetRow() = Me.Select(DataView)
			' Only exactly one match is updated and no match is added. If more than one row shares
			' the WidgetID, nothing happens.
			If Not Widgets Is Nothing AndAlso Widgets.Length = 1 Then
				Dim Widget As FENSALIX_Dashboard_WidgetRow = Widgets(0)
				' Returning here leaves WidgetsHaveChanges untouched, so a layout post with
				' nothing new does not count as a change. A widget with no stored x or y never
				' matches, so it is always rewritten to give it a position.
				If NoBlank(Widget.ReportID, Guid.Empty) = NoBlank(ReportID, Guid.Empty) _
				AndAlso Widget.Caption = Caption _
				AndAlso Widget.GridHeight = GridHeight _
				AndAlso Widget.GridWidth = GridWidth _
				AndAlso Widget.x.HasValue _
				AndAlso Widget.y.HasValue _
				AndAlso Widget.x = x _
				AndAlso Widget.y = y _
				AndAlso Widget.IsLocked = IsLocked _
				AndAlso Widget.WidgetTypeID = WidgetTypeID _
				AndAlso Widget.WidgetOptions = NoBlank(WidgetOptions, Widget.WidgetOptions) Then
					Exit Sub
				End If


				'==========================================================
				'   There is already a widget record with this WidgetID, so change the record as required by the passed parameters.
				'   Note that we don't want to change TicksLastRefreshed because changing it will cause an unnecessary refresh.
				'==========================================================
				If ReportID.HasValue Then
					Widget.ReportID = ReportID
				End If
				Widget.WidgetTypeID = WidgetTypeID
				Widget.Caption = Caption
				Widget.GridHeight = GridHeight
				Widget.GridWidth = GridWidth
				Widget.x = x
				Widget.y = y
				Widget.IsLocked = IsLocked
				' Blank options keep the stored options, which matches how the equality check
				' above treats them.
				Widget.WidgetOptions = NoBlank(WidgetOptions, Widget.WidgetOptions)

				m_WidgetsHaveChanges = True
			ElseIf Not Widgets Is Nothing AndAlso Widgets.Length = 0 Then
				' NewRowWithDefaults runs CustomDefaultValues, but every field it sets is
				' overwritten here. The row is only added to this table, and nothing is saved
				' until the caller saves it.
				Dim Widget As FENSALIX_Dashboard_WidgetRow = CType(NewRowWithDefaults(), FENSALIX_Dashboard_WidgetRow)
				Widget.TabID = TabID
				Widget.WidgetID = WidgetID
				Widget.WidgetTypeID = WidgetTypeID
				Widget.Caption = Caption
				Widget.ReportID = ReportID
				Widget.GridHeight = GridHeight
				Widget.GridWidth = GridWidth
				Widget.x = x
				Widget.y = y
				Widget.IsLocked = IsLocked
				Widget.WidgetOptions = WidgetOptions

				m_WidgetsHaveChanges = True
				AddRow(Widget)
			End If
		End Using
	End Sub


	Public Sub UpdateWidgetOptions(ByVal WidgetID As Guid, ByVal WidgetOptions As String)
		Using DataView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(Me)
			DataView.Columns.EnsureColumnsAreSelected(False, False, WidgetIDColumn, WidgetOptionsColumn)
			DataView.Filters.SetColumnFilter(WidgetIDColumn, WidgetID, FilterOperator.OperatorEquals)
			Dim Widgets As FENSALIX_Dashboard_WidgetRow() = Me.Select(DataView)
			' Only the first matching widget is changed. No match leaves the flag unset.
			If Widgets.Count > 0 Then
				Dim Widget As FENSALIX_Dashboard_WidgetRow = Widgets(0)
				Widget.WidgetOptions = WidgetOptions
				m_WidgetsHaveChanges = True
			End If
		End Using
	End Sub

	Public Sub DeleteWidgets(ByVal lstWidgetIDToDelete As List(Of Guid))
		For Each WidgetID As Guid In lstWidgetIDToDelete
			Using DataView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(Me)
				DataView.Columns.EnsureColumnsAreSelected(False, True, WidgetIDColumn)
				DataView.Filters.SetColumnFilter(WidgetIDColumn, WidgetID)
				Dim WidgetRecords As FENSALIX_Dashboard_WidgetRow() = Me.Select(DataView)
				DeleteRows(WidgetRecords)
				' The flag is set even when no row matched this ID. An empty list leaves it
				' unchanged, and rows stay in memory until the caller saves.
				m_WidgetsHaveChanges = True
			End Using
		Next
	End Sub

	''' <summary>
	''' Criteria are a List of serialized Lists, one for each Criteria used in Report.  Each Criteria has a name and a value.
	''' </summary>
	''' <param name="CriteriaXML">The XML value declared in the Widget record.
	''' 	The XML must be in the form of a DataTable. This will generally be generated using code like this...
	''' 	'''-----------------------------------------------------------------------------------------	
	''' 	''' <summary>
	''' 	''' If there were previous values, restore them - user-to-user just if the DefaultName matches
	''' 	''' </summary>
	''' 	''' <remarks>
	''' 	''' criteria list example (must have = and / after):
	''' 	''' <ArrayOfFENSALIXCriteriaValue>
	''' 	'''  <FENSALIXCriteriaValue>
	''' 	'''   <SQLColumnName>Resource</SQLColumnName>
	''' 	'''   <DefaultName>Department</DefaultName>
	''' 	'''   <Value>=CritArray</Value>
	''' 	'''   <HighlightTypeBefore>NoChange</HighlightTypeBefore>
	''' 	'''   <Display>True</Display>
	''' 	'''   <Required>False</Required>
	''' 	'''   <ActionOnOperatorChange>NoChange</ActionOnOperatorChange>
	''' 	'''   <MaxOccurs>1</MaxOccurs>
	''' 	'''  </FENSALIXCriteriaValue>
	''' 	'''  <FENSALIXCriteriaValue>
	''' 	'''   <SQLColumnName>Resource</SQLColumnName>
	''' 	'''   <DefaultName>User</DefaultName>
	''' 	'''   <Value>=56d0a6f4-c85a-430d-8675-aa680ae6e436</Value>
	''' 	'''   <HighlightTypeBefore>NoChange</HighlightTypeBefore>
	''' 	'''   <Display>True</Display>
	''' 	'''   <Required>False</Required>
	''' 	'''   <ActionOnOperatorChange>NoChange</ActionOnOperatorChange>
	''' 	'''   <MaxOccurs>1</MaxOccurs>
	''' 	'''  </FENSALIXCriteriaValue>
	''' 	''' </ArrayOfFENSALIXCriteriaValue>
	''' 	''' </remarks>
	Public Shared Function GetReportListOfCriteria(ByVal CriteriaXML As String) As List(Of FENSALIXCriteriaValue)
		'================================================================================
		' WidgetRecord.CriteriaValueXML is an XML representation
		'================================================================================
		If Not IsBlank(CriteriaXML) Then
			Return DeSerializeCriteriaFromXML(CriteriaXML)
		Else
			Return Nothing
		End If
	End Function


	Public Shared Function GetReportCriteriaValues(ByVal ReportID As Guid?, ByVal CriteriaXML As String) As FENSALIXCriteriaValues
		If ReportID.HasValue Then
			Dim CriteriaList As New FENSALIXCriteriaValues
			Dim Criteria As List(Of FENSALIXCriteriaValue) = GetReportListOfCriteria(CriteriaXML)
			If Not Criteria Is Nothing AndAlso Criteria.Count > 0 Then
				For Each CriteriaValue As FENSALIXCriteriaValue In Criteria
					' Each entry is keyed by report and criteria name, so the same XML under
					' another ReportID gives different keys.
					CriteriaList.Add(FENSALIXReportDataSet.GetCriteriaKey(ReportID.Value, CriteriaValue.CriteriaName), CriteriaValue)
				Next
			End If
			' Callers get Nothing, never an empty collection, when there is no ReportID, the XML
			' is blank, or it holds no criteria.
			If CriteriaList.Count = 0 Then
				Return Nothing
			Else
				Return CriteriaList
			End If
		Else
			Return Nothing
		End If
	End Function

	''' <summary>
	''' 	 Dim lstCriteria As List(Of FENSALIXCriteriaValue) = DeSerializeCriteriaFromXML("<ArrayOfFENSALIXCriteriaValue><FENSALIXCriteriaValue><SQLColumnName>Resource</SQLColumnName><DefaultName>Department</DefaultName><Value>=CritArray</Value><HighlightTypeBefore>NoChange</HighlightTypeBefore><Display>True</Display><Required>False</Required><ActionOnOperatorChange>NoChange</ActionOnOperatorChange><MaxOccurs>1</MaxOccurs></FENSALIXCriteriaValue><FENSALIXCriteriaValue><SQLColumnName>Resource</SQLColumnName><DefaultName>User</DefaultName><Value>=56d0a6f4-c85a-430d-8675-aa680ae6e436</Value><HighlightTypeBefore>NoChange</HighlightTypeBefore><Display>True</Display><Required>False</Required><ActionOnOperatorChange>NoChange</ActionOnOperatorChange><MaxOccurs>1</MaxOccurs></FENSALIXCriteriaValue></ArrayOfFENSALIXCriteriaValue>")
	''' </summary>
	''' <param name="xml"></param>
	''' <returns></returns>
	Public Shared Function DeSerializeCriteriaFromXML(ByVal xml As String) As List(Of CCCCriteriaValue)
		' XmlSerializer expects the root element ArrayOfFENSALIXCriteriaValue for a List of
		' FENSALIXCriteriaValue. Malformed XML throws from Deserialize instead of returning an
		' empty list.
		Dim x As New System.Xml.Serialization.XmlSerializer(GetType(List(Of FENSALIXCriteriaValue)))

		' Empty input gives an empty list, not Nothing. GetReportListOfCriteria filters out blank
		' input before calling this.
		If Len(xml) > 0 Then
			Using reader As New System.IO.StringReader(xml)
				Return CType(x.Deserialize(reader), List(Of FENSALIXCriteriaValue))
			End Using
		Else
			Return New List(Of CCCCriteriaValue)
		End If
	End Function

	Public Shared Sub DeleteTabWidgets(ByVal strTabID As String)
		Using Table As FENSALIX_Dashboard_WidgetDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Dashboard_WidgetDataTable)()
			Using DataView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(Table)
				DataView.Columns.EnsureColumnsAreSelected(False, False, Table.SystemUserIDColumn, Table.TabIDColumn)
				DataView.Filters.SetColumnFilter(Table.TabIDColumn, strTabID, FilterOperator.OperatorLike)
				' This deletes straight in the database through the adapter, using a Contains
				' match on TabID, with nothing loaded into memory first.
				Table.TableAdapter.Delete(Table, DataView)
			End Using
		End Using
	End Sub

	Public Shared Function GetWidgetReplacementReports(ByVal WidgetTable As FENSALIX_Dashboard_WidgetDataTable) As FENSALIX_ReportDataTable
		Using DataView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(WidgetTable)
			DataView.Columns.EnsureColumnsAreSelected(False, False, WidgetTable.ReportIDColumn, WidgetTable.ReportIsFixedColumn)
			' Only rows already loaded in WidgetTable are checked, so ReportIsFixed must have been
			' loaded for this to find anything.
			DataView.Filters.SetColumnFilter(WidgetTable.ReportIsFixedColumn, True)
			Dim WidgetRecords As FENSALIX_Dashboard_WidgetRow() = WidgetTable.Select(DataView)
			' Nothing is returned when no loaded widget shows a fixed report, without any query.
			If WidgetRecords.Length > 0 Then
				Dim strReports As String = FENSALIXDataSetLibrary.GetListFromColumnAndRows(WidgetTable.ReportIDColumn, WidgetRecords, False, False)
				Dim ReportTable As FENSALIX_ReportDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_ReportDataTable)()
					Using ReportDataView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(ReportTable)
						With ReportTable
							' Permissions are skipped so a replacement is found even for a report
							' the current user could not load directly.
							.IgnoreReportPermissionsWhenLoading = True
							' Categories are dropped from the default columns because only the
							' report ID mapping columns are needed.
							ReportDataView.Columns.RemoveRow(.CategoriesColumn)
							ReportDataView.Columns.EnsureColumnsAreSelected(False, False, .ReportIDColumn, .ReportIDToReplaceColumn, .DashboardAlternateReportIDColumn)
							' Loads reports whose ReportIDToReplace matches any of the fixed
							' report IDs in the list.
							ReportDataView.Filters.SetColumnFilter(.ReportIDToReplaceColumn, strReports, FilterOperator.OperatorLike)
						End With
						ReportTable.TableAdapter.Load(ReportTable, ReportDataView)
						Return ReportTable
					End Using
			Else
				Return Nothing
			End If
		End Using
	End Function
End Class
