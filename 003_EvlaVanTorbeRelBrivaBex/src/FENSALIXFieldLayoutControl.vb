' Builds a details form at run time from a field layout data set. Fields are grouped into tab
' pages and laid out row by row, and each grid link gets its own tab holding a child-record grid
' filtered to the current parent row. On Load, EnsureIsSetup creates the field tabs once, through
' AddNewFENSALIXField and GetNextFENSALIXFieldLocation, which share a running position passed by
' reference. For each data row, InitialiseFormForDataRow lets the base class bind, hooks change
' handling on the first tab's fields, then calls EnsureIsSetupForDataRow, which creates grid tabs
' on first use and only refilters them afterwards.
Imports EvlaVan.TorbeRel.VallaDor
Imports System.ComponentModel

Public Class FENSALIXFieldLayoutControl
    Inherits CCCbaseDetailsFormUserControl

    ''' <summary>
    ''' Backing store for FieldLayout. It must be set before Load, or EnsureIsSetup builds nothing.
    ''' </summary>
    Private _FieldLayout As EvlaVan.TorbeRel.VallaDor.CCCFieldLayoutDataSet

    Protected Overrides Sub InitialiseFormForDataRow(ByVal Row As Object, ByVal MakeFieldsReadOnly As Boolean)
        Dim DataRow As EvlaVan.TorbeRel.VallaDor.FENSALIXDataRow = TryCast(Row, EvlaVan.TorbeRel.VallaDor.FENSALIXDataRow)
        If Not DataRow Is Nothing Then
            ' A row whose table has an IsFixed column overrides the caller's read-only flag with
            ' that column's value, in either direction.
            If Not DataRow.Table.FindColumn("IsFixed", True) Is Nothing Then
                MakeFieldsReadOnly = FENSALIXDataTypeConverter.Convert(Of System.Boolean)(DataRow.GetItemData("IsFixed"))
            End If
        End If

        'when we give it a new Row then EnsureIsSetupForDataRow will recreate the details grid
        MyBase.InitialiseFormForDataRow(Row, MakeFieldsReadOnly)

        ' Item(0) is whichever field tab sorted first in EnsureIsSetup, so a tab whose blank name
        ' became "Details" comes first when it exists.
        Dim uiTabDetails As Janus.Windows.UI.Tab.UITabPage = Me.FensalixTab1.TabPages.Item(0)
        'to make sure combo search options changed whenever value changed (of this control or right side controls)
        For Each ctlFieldControl As FENSALIXField In uiTabDetails.Controls
            ' Rereads each bound value so the field shows the new row's data before the combo
            ' handling below is attached.
            If ctlFieldControl.DataBindings.Count > 0 Then
                ctlFieldControl.DataBindings(0).ReadValue()
            End If
            ' Removing first keeps exactly one handler per field, although this method runs again
            ' for every new row.
            RemoveHandler ctlFieldControl.ValueChanged, AddressOf FieldControl_ValueChanged
            AddHandler ctlFieldControl.ValueChanged, AddressOf FieldControl_ValueChanged
        Next
        EnsureIsSetupForDataRow(TryCast(Row, EvlaVan.TorbeRel.VallaDor.FENSALIXDataRow))
    End Sub

    ''' <summary>
    ''' Reloads the searchable combos below the changed one, because their drop-down options may
    ''' depend on its value. With searchable combos at indexes 0, 1 and 2 of the first tab, a change
    ''' at index 1 reloads only index 2.
    ''' </summary>
    Private Sub FieldControl_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim uiTabDetails As Janus.Windows.UI.Tab.UITabPage = Me.FensalixTab1.TabPages.Item(0)
        Dim currentControl As FENSALIXField = TryCast(sender, FENSALIXField)
        ' Changes in fields that are not searchable combos trigger no reloads.
        If TypeOf currentControl.DataControl Is FENSALIXMultiColumnComboSearchable Then
            For Each ctlFieldControl As FENSALIXField In uiTabDetails.Controls
                ' Order comes from the tab's Controls collection, which is the order
                ' AddNewFENSALIXField added the fields in.
                If uiTabDetails.Controls.IndexOf(ctlFieldControl) > uiTabDetails.Controls.IndexOf(currentControl) Then
                    If TypeOf ctlFieldControl.DataControl Is FENSALIXMultiColumnComboSearchable Then
                        If ctlFieldControl IsNot currentControl Then
                            ctlFieldControl.ReloadDropDownList()
                        End If
                    End If
                End If
            Next
        End If
    End Sub

    Protected Overrides Function ValidateIsRequiredFieldOverride() As EvlaVan.TorbeRel.VallaDor.FENSALIXBrokenRulesList
        Return MyBase.ValidateIsRequiredFieldOverride()
    End Function

    Public Overrides Function ValidateChildren(ByVal validationConstraints As System.Windows.Forms.ValidationConstraints) As Boolean
        Return MyBase.ValidateChildren(validationConstraints)
    End Function

    Protected Overrides Sub OnValidated(ByVal e As System.EventArgs)
        MyBase.OnValidated(e)
    End Sub

    Public Property FieldLayout() As FENSALIXFieldLayoutDataSet
        Get
            Return _FieldLayout
        End Get
        Set(ByVal value As FENSALIXFieldLayoutDataSet)
            _FieldLayout = value
        End Set
    End Property

    ''' <summary>
    ''' The first row of the layout's FieldLayout table, or Nothing when the table is empty.
    ''' EnsureIsSetupForDataRow reads its DataSourceID without checking for Nothing.
    ''' </summary>
    Public ReadOnly Property FieldLayoutMainRow() As FENSALIX_FieldLayoutRow
        Get
            Return FieldLayout.FieldLayout.Select().FirstOrDefault
        End Get
    End Property

    ''' <summary>
    ''' Set once the field tabs are built. It keeps a later call from clearing TabPages, which would
    ''' also remove the grid tabs added by EnsureIsSetupForDataRow.
    ''' </summary>
    Private Property HasBeenSetup As Boolean = False

    ''' <summary>
    ''' Returns the lowest bottom edge (largest Y) reached on any field tab, or Nothing at design
    ''' time, without a layout, or on any call after the first build.
    ''' </summary>
    Public Overridable Function EnsureIsSetup() As Integer?
        Dim LastYPosition As Integer? = Nothing
        If IsDesignTime Then Return LastYPosition
        If FieldLayout Is Nothing Then Return LastYPosition

        If Not HasBeenSetup Then
            'Lets put all the Controls onto the screen
            'first we check that the Fields have been loaded (We assume that this will have been done for us)
            Dim ThisFieldLayout As FENSALIXFieldLayoutDataSet = FieldLayout.EnsureFieldsAreLoaded()
            'First we iterate through the Tabs creating them and expect Details to be empty
            'we then iterate through the fields adding them to the correcct place.

            'First we create a list of TabNames and adding a Details entry
            Dim uniqueTabs As New List(Of String)
            ' Builds the distinct tab list. All blank names collapse into a single "" entry. Other
            ' names are trimmed and matched case-insensitively, and the first spelling met is
            ' kept, so "Misc " and "MISC" make one tab named "Misc".
            For Each FieldLayoutField In ThisFieldLayout.FieldLayoutField.Select()
                'Check if this file has a Tab defined previously if not create it
                If FENSALIXBlankLibrary.IsBlankIgnoreSpaces(FieldLayoutField.TabName) Then
                    If Not uniqueTabs.Contains("") Then uniqueTabs.Add("")
                Else
                    Dim found As String = ""
                    For Each tabname As String In uniqueTabs
                        If String.Equals(FieldLayoutField.TabName.Trim(), tabname.Trim(), StringComparison.OrdinalIgnoreCase) Then
                            found = tabname
                            Exit For
                        End If
                    Next
                    If found = "" Then uniqueTabs.Add(FieldLayoutField.TabName.Trim())
                End If

            Next

            ' Removes any designer or earlier pages so only layout-driven tabs remain before the
            ' grid tabs are appended.
            FensalixTab1.TabPages.Clear()


            ' Alphabetical order puts the blank entry first, so fields without a tab name land on
            ' the first page.
            For Each tab As String In uniqueTabs.OrderBy(Function(tabName As String) tabName)

                Dim thistab As String = tab
                Dim ThisTabLastFENSALIXFieldPosition As Point? = Nothing

                Dim ctlDetailsTabControl As Janus.Windows.UI.Tab.UITabPage = New Janus.Windows.UI.Tab.UITabPage
                With ctlDetailsTabControl
                    ' A blank tab name is passed to NoBlank with "Details" as the fallback
                    ' argument. The result is used as the page's name, key and caption.
                    .Name = FENSALIXBlankLibrary.NoBlank(thistab, "Details")
                    .Key = .Name
                    .Text = .Name
                End With
                Me.FensalixTab1.TabPages.Add(ctlDetailsTabControl)

                ' Picks this tab's fields by trimmed, lower-cased name and orders them by
                ' FieldOrder, breaking ties by column name, so equal orders still give a stable
                ' layout.
                Dim ThisTabFields() As FENSALIX_FieldLayoutFieldRow = ThisFieldLayout.FieldLayoutField.Select().Where(Function(r) FENSALIXBlankLibrary.NoBlank(r.TabName, "").Trim().ToLower() = thistab.Trim().ToLower()).OrderBy(Function(r) r.FieldOrder).ThenBy(Function(r) r.DataSourceColumnName).ToArray
                Dim FieldIndex As Integer = 0
                While FieldIndex < ThisTabFields.Count()
                    Dim ThisFieldLayoutField As FENSALIX_FieldLayoutFieldRow = ThisTabFields(FieldIndex)
                    Dim ThisRow As New List(Of FENSALIX_FieldLayoutFieldRow)
                    ' Check next field for this row
                    Dim NextIndex As Integer = 1
                    ' Gathers the following fields flagged KeepOnPreviousLine into the same visual
                    ' row. For fields A, B(keep), C(keep), D, A, B and C become places 1, 2 and 3
                    ' of 3, and D starts a new row of 1.
                    Do While FieldIndex + NextIndex < ThisTabFields.Count()
                        Dim NextField As FENSALIX_FieldLayoutFieldRow = ThisTabFields(FieldIndex + NextIndex)
                        If Not NextField.KeepOnPreviousLine.GetValueOrDefault() Then Exit Do
                        ThisRow.Add(NextField)
                        NextIndex += 1
                    Loop
                    If ThisRow.Count = 0 Then
                        AddNewFENSALIXField(ctlDetailsTabControl, ThisFieldLayoutField, 1, 1, ThisTabLastFENSALIXFieldPosition)
                        FieldIndex += 1
                    Else
                        AddNewFENSALIXField(ctlDetailsTabControl, ThisFieldLayoutField, 1, ThisRow.Count + 1, ThisTabLastFENSALIXFieldPosition)
                        For i As Integer = 0 To ThisRow.Count - 1
                            AddNewFENSALIXField(ctlDetailsTabControl, ThisRow(i), i + 2, ThisRow.Count + 1, ThisTabLastFENSALIXFieldPosition)
                        Next
                        FieldIndex += 1
                        ' Skips past the fields already placed on this row so that none is added
                        ' twice.
                        FieldIndex += ThisRow.Count
                    End If

                End While
                ' Keeps the largest final Y across tabs. A tab whose position stays at or above
                ' the current maximum is skipped.
                If LastYPosition.HasValue Then
                    If Not ThisTabLastFENSALIXFieldPosition.HasValue Then Continue For
                    If ThisTabLastFENSALIXFieldPosition.Value.Y <= LastYPosition.Value Then Continue For
                End If
                ' Every tab in uniqueTabs has at least one field, and AddNewFENSALIXField always
                ' sets the position, so Value is present here.
                LastYPosition = ThisTabLastFENSALIXFieldPosition.Value.Y
            Next

            HasBeenSetup = True
        End If

        Return LastYPosition
    End Function

    ''' <summary>
    ''' Adds one grid tab for each FieldLayoutGrid row, ordered by TabOrder then TabName, and points
    ''' each grid at the given parent row. It throws FENSALIXBusinessException when a link or child
    ''' data source cannot be found.
    ''' </summary>
    Public Overridable Sub EnsureIsSetupForDataRow(ByVal DataRow As FENSALIXDataRow)


        Dim ThisDataSource As FENSALIXDataSourceDataSet
        ThisDataSource = FENSALIXMetaData.FindDataSource(Me.FieldLayoutMainRow.DataSourceID)

        Dim FieldLayoutGrid As IOrderedEnumerable(Of FENSALIX_FieldLayoutGridRow) = FieldLayout.FieldLayoutGrid.Select().OrderBy(Function(r) r.TabOrder).ThenBy(Function(r) r.TabName)
        Dim NewDataSourceID As Guid?

        For Each GridRow As FENSALIX_FieldLayoutGridRow In FieldLayoutGrid
            Dim DataSourceLinkRow As FENSALIX_DataSource_LinkRow = ThisDataSource.FindDataSourceLink(GridRow.DataSourceLink, False, True)
            If DataSourceLinkRow Is Nothing Then Throw New FENSALIXBusinessException("Failed to find link " & GridRow.DataSourceLink)
            NewDataSourceID = DataSourceLinkRow.ChildDataSourceID
            Dim ChildDataSource As FENSALIXDataSourceDataSet = FENSALIXMetaData.FindDataSource(NewDataSourceID)
            If ChildDataSource Is Nothing Then Throw New FENSALIXBusinessException("Failed to find Data Source " & NewDataSourceID.ToString())

            ' Child and parent key lists are paired by position after splitting on commas, so the
            ' parent list needs at least as many entries as the child list.
            Dim ChildKeyFields() As String = DataSourceLinkRow.ChildKeyFields.Split(",")
            Dim ParentKeyFields() As String = DataSourceLinkRow.ParentKeyFields.Split(",")

            Dim thisTabName = GridRow.TabName
            ' A blank grid tab name falls back to the child data source's caption.
            If FENSALIXBlankLibrary.IsBlankIgnoreSpaces(thisTabName) Then thisTabName = ChildDataSource.DataSourceRow.Caption

            Dim ThisDataView As FENSALIXDataViewDataSet
            Dim ThisDataGrid As FENSALIXWinDataGrid
            Dim ThisData As FENSALIXDataTable
            ' Grid tabs are keyed by the grid row's ID, not by caption. A tab already present
            ' means an earlier call built it, so its first FENSALIXWinDataGrid, table and view are
            ' reused and only the filters below change.
            If FensalixTab1.TabPages.Contains(GridRow.FieldLayoutGridID.ToString()) Then
                ThisDataGrid = TryCast(FENSALIXFormLibrary.GetAllChildControls(FensalixTab1.TabPages(GridRow.FieldLayoutGridID.ToString())).Where(Function(ctl) ctl.GetType() Is GetType(FENSALIXWinDataGrid)).FirstOrDefault(), FENSALIXWinDataGrid)
                ThisData = ThisDataGrid.DataTable
                ThisDataView = ThisDataGrid.GetView(ThisData)
            Else
                Dim uiTabDetails As Janus.Windows.UI.Tab.UITabPage = New Janus.Windows.UI.Tab.UITabPage
                uiTabDetails.Name = GridRow.FieldLayoutGridID.ToString()
                uiTabDetails.Key = GridRow.FieldLayoutGridID.ToString
                uiTabDetails.Text = thisTabName
                FensalixTab1.TabPages.Add(uiTabDetails)
                ThisDataGrid = FENSALIXObjectFactory.CreateObject(Of FENSALIXWinDataGrid)(Me)
                ' Sizes the grid to the tab control, leaving a 10-pixel left margin and fitting
                ' the grid inside the tab's width and height.
                ThisDataGrid.Width = Me.FensalixTab1.Width - 20
                ThisDataGrid.Left = 10
                ThisDataGrid.Height = Me.FensalixTab1.Height - 35
                ThisDataGrid.Top = 8
                ThisDataGrid.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
                uiTabDetails.Controls.Add(ThisDataGrid)


                ThisData = FENSALIXDataTableFactory.CreateDataTable(ChildDataSource)
                If GridRow.DataViewID.HasValue Then
                    ThisDataView = FENSALIXDataViewDataSet.LoadDataView(GridRow.DataViewID.Value)
                Else ' Make it up
                    ' With no saved view, the default view drops columns linked from the child key
                    ' fields. Those columns would only repeat the parent's value under the filter
                    ' below.
                    ThisDataView = ThisDataGrid.GetViewDefault(ThisData)

                    For Link As Integer = 0 To ChildKeyFields.Length - 1

                        Dim ChildKeyField As String = ChildKeyFields(Link)
                        ChildKeyField = ChildKeyField.Trim()
                        ThisDataView.Columns.RemoveColumnsLinkedFromThisColumn(ChildKeyField)
                    Next
                End If
                ThisDataView.Columns.AddPKColumns()
            End If
            ' Each child key is filtered for equality with the matching parent key value from the
            ' current row. This is what limits the grid to that parent's children and runs on
            ' reuse as well.
            For Link As Integer = 0 To ChildKeyFields.Length - 1

                Dim ChildKeyField As String = ChildKeyFields(Link)
                ChildKeyField = ChildKeyField.Trim()
                Dim ParentKeyField As String = ParentKeyFields(Link)
                ParentKeyField = ParentKeyField.Trim()
                Dim Value = DataRow.GetItemData(ParentKeyField)
                ThisDataView.Filters.SetColumnFilter(ChildKeyField, Nothing, Value, TorbeRel.VallaDor.FilterOperator.OperatorEquals)


            Next

            Dim ChildDataViewRow As FENSALIX_DataViewRow = ThisDataView.GetMainDataViewRow
            ' A details layout set on the grid row applies only when the view's main row names
            ' none itself.
            If GridRow.DetailsFormFieldLayoutID.HasValue Then
                If Not ChildDataViewRow.FieldLayoutID.HasValue Then
                    ChildDataViewRow.FieldLayoutID = GridRow.DetailsFormFieldLayoutID
                End If
            End If
            ThisDataGrid.SetDataSource(ThisData, ThisDataView)

        Next
    End Sub


    ''' <summary>
    ''' Unscaled vertical gap between field rows, scaled before use in GetNextFENSALIXFieldLocation.
    ''' </summary>
    Protected m_FieldVerticalSpace As Integer = 3
    ''' <param name="ThisControlsPlaceOnRow">Is it the first, second or third from left on this row, this is used also to determine if on this row the controls is 1</param>
    ''' <param name="CountOfControlsOnRow">How many on this row?</param>
    Protected Overridable Function AddNewFENSALIXField(ByVal tab As Janus.Windows.UI.Tab.UITabPage, ByVal row As FENSALIX_FieldLayoutFieldRow, ByVal ThisControlsPlaceOnRow As Integer, ByVal CountOfControlsOnRow As Integer, ByRef LastFENSALIXFieldPosition As Point?) As FENSALIXField
        'Default Widths
        Dim sp As Integer = 8
        Dim m_ReportOnRight As Integer = Me.Padding.Right + sp
        Dim m_ReportOnleft As Integer = Me.Padding.Left + sp
        ' A layout row without a column name adds no control. It acts as a spacer that moves the
        ' running position down 20 unscaled pixels and returns Nothing.
        If Len(row.DataSourceColumnName) > 0 Then
            Dim newFENSALIXField As FENSALIXField = New FENSALIXField
            newFENSALIXField.AutoWidth = row.OverrideAutoWidth.GetValueOrDefault()
            If row.OverrideIsRequiredField.HasValue Then newFENSALIXField.IsRequiredFieldOverride = row.OverrideIsRequiredField.Value
            If row.OverrideIsReadOnlyField.HasValue Then newFENSALIXField.IsReadOnlyOverride = row.OverrideIsReadOnlyField.Value
            If Len(Trim(row.OverrideCaption)) > 0 Then newFENSALIXField.CaptionOverride = row.OverrideCaption

            newFENSALIXField.Size = BrivaBex.BrivaBexStandardAppearanceLibrary.GetScaledValue(newFENSALIXField.Size)

            Dim newpos As Point = GetNextFENSALIXFieldLocation(newFENSALIXField.Size.Height, ThisControlsPlaceOnRow, CountOfControlsOnRow, LastFENSALIXFieldPosition)
            newpos.X += sp
            If CountOfControlsOnRow = 1 Then
                ' A lone field spans the client width less the padding and both 8-pixel margins.
                newFENSALIXField.Size = New Size(Me.ClientSize.Width - (m_ReportOnleft + m_ReportOnRight), newFENSALIXField.Height)
                newFENSALIXField.Location = newpos

                newFENSALIXField.Anchor = AnchorStyles.Top Or AnchorStyles.Left
            Else
                newFENSALIXField.Size = New Size(Me.ClientSize.Width - (m_ReportOnleft + m_ReportOnRight), newFENSALIXField.Height)
                ' Shared rows split that width evenly. The Double quotient is rounded into the
                ' Size, so 584 / 3 gives 195, and place 2 then starts 195 pixels right of place 1.
                newFENSALIXField.Size = New Size(newFENSALIXField.Size.Width / CountOfControlsOnRow, newFENSALIXField.Size.Height)

                newFENSALIXField.Location = New Point(newpos.X + ((ThisControlsPlaceOnRow - 1) * newFENSALIXField.Size.Width), newpos.Y)
                If CountOfControlsOnRow <> ThisControlsPlaceOnRow Then
                    newFENSALIXField.Anchor = AnchorStyles.Left Or AnchorStyles.Top
                Else
                    newFENSALIXField.Anchor = AnchorStyles.Left Or AnchorStyles.Top
                End If
            End If
            newFENSALIXField.ColumnNameForBinding = row.DataSourceColumnName
            tab.Controls.Add(newFENSALIXField)
            Return newFENSALIXField
        Else
            If LastFENSALIXFieldPosition.HasValue Then
                ' The spacer also applies when no field has been placed yet, starting 20 pixels
                ' below the top padding.
                LastFENSALIXFieldPosition = New Point(LastFENSALIXFieldPosition.Value.X, LastFENSALIXFieldPosition.Value.Y + 20)
            Else
                LastFENSALIXFieldPosition = New Point(Me.Padding.Left, Me.Padding.Top + 20)
            End If
            Return Nothing

        End If

    End Function

    ''' <summary>
    ''' Returns where the next FENSALIXField Should be placed on screen.
    ''' </summary>
    Protected Overridable Function GetNextFENSALIXFieldLocation(ByVal FENSALIXFieldHeight As Integer, ByVal ThisControlsPlaceOnRow As Integer, ByVal CountOfControlsOnRow As Integer, ByRef LastFENSALIXFieldPosition As Point?) As Point
        ' The running position is shared by reference across a tab's calls. Its X stays at the
        ' left edge, and its Y marks where the next row may start.
        Dim NextFENSALIXFieldLocation As Point = New Point

        If LastFENSALIXFieldPosition.HasValue Then
            ' Only the first field on a row adds the scaled gap, and later fields reuse the same
            ' Y. With a last position of (0,40), height 20 and a gap of 3, both fields of a
            ' two-field row sit at Y 43.
            NextFENSALIXFieldLocation = New Point(LastFENSALIXFieldPosition.Value.X, LastFENSALIXFieldPosition.Value.Y + If(ThisControlsPlaceOnRow = 1, BrivaBex.BrivaBexStandardAppearanceLibrary.GetScaledValue(m_FieldVerticalSpace), 0))
        Else
            ' The first field on a tab starts 8 pixels below the top padding, with no gap added.
            NextFENSALIXFieldLocation = New Point(Me.Padding.Left, Me.Padding.Top + 8)
        End If
        ' Only the row's last field moves the running Y below itself, so the row above ends at 63
        ' and the next row starts at 66.
        If ThisControlsPlaceOnRow = CountOfControlsOnRow Then
            LastFENSALIXFieldPosition = New Point(NextFENSALIXFieldLocation.X, NextFENSALIXFieldLocation.Y + FENSALIXFieldHeight)
        Else
            LastFENSALIXFieldPosition = New Point(NextFENSALIXFieldLocation.X, NextFENSALIXFieldLocation.Y)
        End If
        Return NextFENSALIXFieldLocation
    End Function

    ''' <summary>
    ''' SideEffect of loading fields in Layout
    ''' </summary>
    Private Sub FENSALIXFieldLayoutControl_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Building is skipped at design time, so the designer shows the control without the
        ' generated tabs.
        If IsDesignTime Then Exit Sub
        ' These tasks will also do done on Form Level, but doing it here is more efficent
        'Also allows orgonising the defaults for realtime form
        EnsureIsSetup()

    End Sub



End Class
