Public Class FENSALIXDashboardTabTemplateDataSet
	Inherits FENSALIXDataSet

	'''<summary>
	''' Sets up the core classes when creating a dataset
	''' </summary>
	Protected Overrides Sub InitClass()

		'add the default tables
		EnsureTableIsAdded(FENSALIXObjectFactory.CreateObject(Of FENSALIX_Dashboard_TabTemplateDataTable)(Me))
		' Both tables must be added before the relations below, because Tab, TabTemplate and
		' Widget look up their tables by name.
		EnsureTableIsAdded(FENSALIXObjectFactory.CreateObject(Of FENSALIX_Dashboard_TabDataTable)(Me))
		EnsureTableIsAdded(FENSALIXObjectFactory.CreateObject(Of FENSALIX_Dashboard_WidgetDataTable)(Me))

		EnsureRelationIsAdded(Tab.TabIDColumn, TabTemplate.TabIDColumn, "")
		EnsureRelationIsAdded(Tab.TabIDColumn, Widget.TabIDColumn, "")
	End Sub

	''' <summary>
	''' The template for a tab
	''' </summary>
	''' <remarks></remarks>
	Public ReadOnly Property TabTemplate As FENSALIX_Dashboard_TabTemplateDataTable
		Get
			' This name must match the table name the factory creates, or the lookup finds no
			' table.
			Return Me.Tables("FENSALIX_Dashboard_TabTemplate")
		End Get
	End Property
	''' <summary>
	''' The tabs for a client
	''' </summary>
	''' <remarks></remarks>
	Public ReadOnly Property Tab As FENSALIX_Dashboard_TabDataTable
		Get
			Return Me.Tables("FENSALIX_Dashboard_Tab")
		End Get
	End Property
	''' <summary>
	''' The tab widgets
	''' </summary>
	''' <remarks></remarks>
	Public ReadOnly Property Widget As FENSALIX_Dashboard_WidgetDataTable
		Get
			Return Me.Tables("FENSALIX_Dashboard_Widget")
		End Get
	End Property

	''' <summary>
	''' Loads all of the templates
	''' </summary>
	''' <remarks></remarks>
	Public Sub LoadTemplateData()
		Dim dvTabList As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(Tab)
		dvTabList.Columns.AddDBColumns(False, False)

		' No filter is set here, so every tab row is read, unlike the overload below.
		Tab.TableAdapter.Load(Tab, dvTabList)
		LoadRelatedChildData(Tab)
	End Sub
	''' <summary>
	''' Loads the data for a specific tab
	''' </summary>
	''' <param name="TabID"></param>
	''' <remarks></remarks>
	Public Sub LoadTemplateData(TabID As Guid)
		Dim dvTabList As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(Tab)
		dvTabList.Columns.AddDBColumns(False, False)
		' All three tables are filtered on the same TabID, so only rows for that one tab are
		' loaded.
		dvTabList.Filters.SetColumnFilter(Tab.TabIDColumn, TabID)

		Tab.TableAdapter.Load(Tab, dvTabList)

		Dim dvTabTemplate As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(TabTemplate)
		dvTabTemplate.Columns.AddDBColumns(False, False)
		dvTabTemplate.Filters.SetColumnFilter(TabTemplate.TabIDColumn, TabID)

		TabTemplate.TableAdapter.Load(TabTemplate, dvTabTemplate)

		Dim dvTabWidgets As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(Widget)
		dvTabWidgets.Columns.AddDBColumns(False, False)
		dvTabWidgets.Filters.SetColumnFilter(Widget.TabIDColumn, TabID)


		Widget.TableAdapter.Load(Widget, dvTabWidgets)
	End Sub

	''' <summary>
	''' Creates a new template tab and copies in the widgets
	''' </summary>
	''' <param name="dstToCopy"></param>
	''' <remarks></remarks>
	Public Sub CopyTemplate(dstToCopy As FENSALIXDashboardTabTemplateDataSet)
		'don't do anything if we don't have the right template
		If dstToCopy.Tab.Rows.Count <> 1 Then Exit Sub

		' This dataset must already hold its new tab row, and the source must hold a template row.
		Dim rowTab As FENSALIX_Dashboard_TabRow = Me.Tab(0)
		' Cut to 25 characters. "Copy of " takes 8, so only the first 17 characters of the name
		' are kept.
		rowTab.Caption = Left("Copy of " & dstToCopy.TabTemplate(0).Name, 25)
		rowTab.TabOrder = 1
		rowTab.IsLocked = False 'the template tab is not locked.
		rowTab.IsTabTemplate = True
		rowTab.TemplateName = rowTab.Caption
		'add a row for the template
		Dim templateRow As FENSALIX_Dashboard_TabTemplateRow = Me.TabTemplate.NewRowWithDefaults()
		templateRow.TabID = rowTab.TabID
		templateRow.Name = rowTab.Caption
		Me.TabTemplate.Rows.Add(templateRow)
		' This links the tab back to the template row just created.
		rowTab.TabTemplateID = templateRow.TabTemplateID

		' TabID must already be set on the tab row.
		Me.AddWidgetsToTab(rowTab.TabID.Value, dstToCopy.Widget, Me.Widget)

	End Sub

	''' <summary>
	''' Creates new widget rows for the specified tab
	''' </summary>
	''' <param name="TabID"></param>
	''' <param name="tblTemplateWidget"></param>
	''' <param name="tblWidget"></param>
	''' <remarks></remarks>
	Private Sub AddWidgetsToTab(TabID As Guid, tblTemplateWidget As FENSALIX_Dashboard_WidgetDataTable,
																				tblWidget As FENSALIX_Dashboard_WidgetDataTable)
		' Every widget in the source table is copied, whatever its own TabID.
		Using t As IEnumerator(Of FENSALIX_Dashboard_WidgetRow) = tblTemplateWidget.GetEnumerator
			While t.MoveNext
				Dim rowTemplateWidget As FENSALIX_Dashboard_WidgetRow = t.Current

				'copy the widget info
				Dim rowNewWidget As FENSALIX_Dashboard_WidgetRow = tblWidget.NewRow
				' The source row's ID is not copied; the new row belongs to the new tab.
				rowNewWidget.TabID = TabID
				rowNewWidget.x = rowTemplateWidget.x
				rowNewWidget.y = rowTemplateWidget.y
				rowNewWidget.GridHeight = rowTemplateWidget.GridHeight
				rowNewWidget.GridWidth = rowTemplateWidget.GridWidth
				rowNewWidget.Caption = rowTemplateWidget.Caption
				' The widget lock is copied even though the tab itself is left unlocked.
				rowNewWidget.IsLocked = rowTemplateWidget.IsLocked
				rowNewWidget.WidgetTypeID = rowTemplateWidget.WidgetTypeID
				rowNewWidget.ReportID = rowTemplateWidget.ReportID
				rowNewWidget.MinScale = rowTemplateWidget.MinScale
				rowNewWidget.MaxScale = rowTemplateWidget.MaxScale
				rowNewWidget.WidgetOptions = rowTemplateWidget.WidgetOptions
				rowNewWidget.Criteria = rowTemplateWidget.Criteria

				tblWidget.Rows.Add(rowNewWidget)

			End While
		End Using

	End Sub

End Class
