' Builds the grid's context menu from command objects created by the object factory.
' InitialiseCommand binds a command to the grid's data table and grid, so the two-argument
' Initialise must run before BuildMenu or any builder that reads Grid. BuildMenu adds nothing when
' the grid or its view settings command is missing, and it gates each section on a view-settings
' flag or grid property. The categories submenu keeps ten reusable set-category commands whose
' names UpdateTopCategories fills from the table's top categories. MenuOpening cancels the menu
' for a disabled grid or certain hit areas, and otherwise moves the current row and column to the
' clicked cell while keeping the earlier selection.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXWinDataGridMenuBuilder
	Inherits CCCbaseMenuBuilder

#Region " Declarations "
	Private m_Grid As FENSALIXWinDataGrid
	''' <summary>
	''' Holds the ten set-category commands created by the latest BuildCategoriesMenu call. Their
	''' order maps one to one onto the ranking that FindTopCategories returns.
	''' </summary>
	Private m_TopCategories As New List(Of FENSALIXSetSpecificCategoryCommand)
#End Region

#Region " Initialisation "
	Public Overloads Sub Initialise(ByVal Menu As FENSALIXMenu, ByVal Grid As FENSALIXWinDataGrid)
		' m_Grid stays Nothing until this overload has run the base Initialise, and every builder
		' method below reads it.
		Initialise(Menu)
		m_Grid = Grid
	End Sub
	Public ReadOnly Property Grid() As FENSALIXWinDataGrid
		Get
			Return m_Grid
		End Get
	End Property
	Protected Overrides Sub InitialiseCommand(ByVal Command As ICCCCommand)
		Command.Initialise(Grid.DataTable, Grid)
	End Sub
#End Region

#Region " Menu creation "
	Public Overrides Sub BuildMenu()
		If m_Grid IsNot Nothing AndAlso m_Grid.ViewSettingsCommand IsNot Nothing Then
			If m_Grid.ViewSettingsCommand.AllowFiltering Then
				Me.BuildFilterMenu()
			End If
			' Separators are added whether or not the preceding section produced any items.
			AddSeparator()
			If m_Grid.ViewSettingsCommand.AllowSorting Then
				Me.BuildSortMenu()
			End If
			AddSeparator()
			If m_Grid.ViewSettingsCommand.AllowChangeColumns Then
				Me.BuildGroupMenu()
			End If
			' The tree expand and collapse items depend on the grid having self-reference columns,
			' not on a view-settings flag.
			If m_Grid.HasSelfReferenceColumns Then
				Me.BuildSelfReferenceMenu()
			End If
			AddSeparator()
			If m_Grid.ViewSettingsCommand.AllowSettingsRestoreDefault Then
				Me.BuildViewMenu()
			End If
			AddSeparator()
			BuildCommandsMenu()
			BuildCategoriesMenu()
			AddSeparator()
			BuildFindSearchMenu()
			AddSeparator()
			BuildMiscMenu()
			AddSeparator()
			BuildSizeAllColumnsMenu()
		End If
	End Sub
	Protected Overridable Sub BuildFilterMenu()
		AddItem(FENSALIXObjectFactory.CreateObject(Of FENSALIXGridFilterBySelectionCommand)())
		AddTextboxItem(FENSALIXObjectFactory.CreateObject(Of FENSALIXGridFilterForCommand)())
		AddItem(FENSALIXObjectFactory.CreateObject(Of FENSALIXGridFilterExcludingSelectionCommand)())
		AddItem(FENSALIXObjectFactory.CreateObject(Of FENSALIXGridRemoveFilterCommand)())
	End Sub
	Protected Overridable Sub BuildSortMenu()
		AddItem(FENSALIXObjectFactory.CreateObject(Of FENSALIXGridSortAscendingCommand)())
		AddItem(FENSALIXObjectFactory.CreateObject(Of FENSALIXGridSortDescendingCommand)())
	End Sub
	Protected Overridable Sub BuildGroupMenu()
		AddItem(FENSALIXObjectFactory.CreateObject(Of FENSALIXGridGroupByColumnCommand)())
		AddItem(FENSALIXObjectFactory.CreateObject(Of FENSALIXGridRemoveAllColumnGroupingsCommand)())
		AddItem(FENSALIXObjectFactory.CreateObject(Of FENSALIXExpandAllGroupsCommand)())
		AddItem(FENSALIXObjectFactory.CreateObject(Of FENSALIXCollapseAllGroupsCommand)())
	End Sub
	Protected Overridable Sub BuildSelfReferenceMenu()
		AddItem(FENSALIXObjectFactory.CreateObject(Of FENSALIXGridSelfRefExpandCommand)())
		AddItem(FENSALIXObjectFactory.CreateObject(Of FENSALIXGridSelfRefCollapseCommand)())
	End Sub
	Protected Overridable Sub BuildViewMenu()
		AddItem(FENSALIXObjectFactory.CreateObject(Of FENSALIXGridRestoreSystemViewCommand)())
	End Sub
	Protected Overridable Sub BuildCommandsMenu()
		Dim CommandsMenu As FENSALIXMenu = AddSubMenu("Commands", BrivaBexResourcesLibrary.CommandsSmall)
		' The grid's own commands, from GetCommands(True), go into a separate "Commands" submenu.
		For Each Command As ICCCCommand In Me.Grid.GetCommands(True)
			CommandsMenu.AddItem(Command)
		Next
	End Sub
	''' <summary>
	''' All slot names are blanked first, then the first N slots are named from FindTopCategories,
	''' which is asked for as many rows as there are slots. For example, with 10 slots and 3
	''' categories returned, slots 0 to 2 get names and slots 3 to 9 stay Nothing.
	''' </summary>
	Public Sub UpdateTopCategories()
		If m_Grid.DataTable IsNot Nothing AndAlso m_Grid.DataTable.SupportsCategories Then
			If m_TopCategories IsNot Nothing AndAlso m_TopCategories.Count > 0 Then
				For Each Command As FENSALIXSetSpecificCategoryCommand In m_TopCategories
					Command.CategoryName = Nothing
				Next
			End If
			If m_TopCategories.Count > 0 Then
				Dim TopCategories As FENSALIX_CategoryRow() = FENSALIX_CategoryDataTable.FindTopCategories(m_TopCategories.Count, Me.Grid.DataTable)
				Dim i As Integer = 0
				If TopCategories IsNot Nothing AndAlso TopCategories.Length > 0 Then
					For Each Category As FENSALIX_CategoryRow In TopCategories
						' Relies on FindTopCategories returning no more rows than the slot count
						' requested, otherwise m_TopCategories(i) would go out of range.
						m_TopCategories(i).CategoryName = Category.Category
						i += 1
					Next
				End If
			End If
		End If
	End Sub
	Protected Overridable Sub BuildCategoriesMenu()
		If m_Grid.DataTable IsNot Nothing AndAlso m_Grid.DataTable.SupportsCategories Then
			Dim CategoryMenu As FENSALIXMenu = AddSubMenu("Categorise", BrivaBexResourcesLibrary.CategoriseSmall)
			' Category commands are created with this builder passed to the factory and
			' initialised here directly. The list command also keeps a reference back to this
			' builder.
			Dim CatListCmd As FENSALIXCategoryListCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXCategoryListCommand)(Me)
			CatListCmd.Initialise(Grid.DataTable, Grid)
			CatListCmd.DataGridMenuBuilder = Me
			CategoryMenu.AddItem(CatListCmd)
			Dim ClearCmd As FENSALIXClearCategoriesCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXClearCategoriesCommand)(Me)
			ClearCmd.Initialise(Grid.DataTable, Grid)
			CategoryMenu.AddItem(ClearCmd)
			CategoryMenu.AddSeparator()
			' Cleared first so that rebuilding the menu does not keep slots from an earlier build.
			m_TopCategories.Clear()
			' Ten unnamed slots are created here, and UpdateTopCategories then gives names to as
			' many as there are top categories.
			For i As Integer = 1 To 10
				Dim Command As FENSALIXSetSpecificCategoryCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXSetSpecificCategoryCommand)(Me)
				Command.Initialise(Grid.DataTable, Grid)
				Command.CategoryName = Nothing
				CategoryMenu.AddItem(Command)
				m_TopCategories.Add(Command)
			Next
			UpdateTopCategories()
		End If
	End Sub
	Protected Overridable Sub BuildFindSearchMenu()
		AddItem(FENSALIXObjectFactory.CreateObject(Of FENSALIXGridFindCommand)())
		AddItem(FENSALIXObjectFactory.CreateObject(Of FENSALIXGridSearchCommand)())
	End Sub
	Protected Overridable Sub BuildMiscMenu()
		AddItem(FENSALIXObjectFactory.CreateObject(Of FENSALIXGridRefreshCommand)())
		AddItem(FENSALIXObjectFactory.CreateObject(Of FENSALIXGridSelectAllCommand)())
		AddItem(FENSALIXObjectFactory.CreateObject(Of FENSALIXGridCopyCommand)())
	End Sub
	Protected Overridable Sub BuildSizeAllColumnsMenu()
		AddItem(FENSALIXObjectFactory.CreateObject(Of FENSALIXGridSizeAllColumnsCommand)())
	End Sub
#End Region

#Region " Opening "
	Protected Overrides Sub MenuOpening(ByVal e As System.ComponentModel.CancelEventArgs)
		' Cancelled when there is no grid, when it is disabled, or when it has no inner DataGrid.
		If Me.Grid Is Nothing OrElse Not Me.Grid.Enabled OrElse Me.Grid.DataGrid Is Nothing Then
			e.Cancel = True
		Else
			' The grid takes focus before the mouse position is hit-tested against it.
			Me.Grid.DataGrid.Focus()
			Dim pt As Point = Me.Grid.DataGrid.PointToClient(Control.MousePosition)
			Dim GridArea As Janus.Windows.GridEX.GridArea = Me.Grid.DataGrid.HitTest(pt.X, pt.Y)
			Select Case GridArea
				' Clicks in the GridArea values 18 and 19 cancel the menu.
				Case CType(18, Janus.Windows.GridEX.GridArea), CType(19, Janus.Windows.GridEX.GridArea)
					e.Cancel = True
			End Select

			If Not e.Cancel Then
				' The clicked area is recorded on the grid for later use.
				Me.Grid.GridAreaWhenMenuOpened = GridArea
				' The current selection is captured before the current row is moved, so
				' SelectItemsFromRowCollection can restore it afterwards.
				Dim AlreadySelectedRows As FENSALIXDataRow() = m_Grid.SelectedRows
				' For GridArea value 9, the current row and column move to the clicked point. Each
				' lookup's exceptions are swallowed separately, so a failed row lookup still lets
				' the column move and the menu opens.
				If GridArea = CType(9, Janus.Windows.GridEX.GridArea) Then
					Try
						m_Grid.DataGrid.Row = m_Grid.DataGrid.RowPositionFromPoint(pt.X, pt.Y)
					Catch ex As Exception
					End Try
					Try
						Me.Grid.DataGrid.CurrentColumn = Me.Grid.DataGrid.ColumnFromPoint(pt.X, pt.Y)
					Catch ex As Exception
					End Try
				End If
				FENSALIXJanusGridExLibrary.SelectItemsFromRowCollection(m_Grid.DataGrid, AlreadySelectedRows)
			End If
		End If
	End Sub
#End Region


End Class
