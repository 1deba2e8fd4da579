' A Windows Forms panel that shows one criteria item per criteria row of a report's user views,
' stacked vertically, with an optional column picker and an optional data view picker. Initialise
' stores the views, decides which pickers are shown, prepares the views and builds the items if
' the panel is visible, and OnLoad builds them again at run time. Items are rebuilt when the data
' view picker or the column picker reports a change, or when a settings dialog closes with OK.
' They are re-stacked without being rebuilt after collapse, expand and clear. Changes go out
' through the DataViewChanged, DataViewColumnsChanged and DoApplySystemView events, and with no
' views set the panel stays empty with its buttons disabled.
Imports EvlaVan.TorbeRel.VallaDor

Public Class CCCCriteriaPanel
    Inherits CCCbaseSystemUserControl
    Implements IBrivaBexStandardAppearanceLibraryCustomAppearance

    ''' <summary>
    ''' Set by Initialise. While it is Nothing, the build, count and validate members fall back to
    ''' empty results instead of reading the views.
    ''' </summary>
    Private m_ReportUserViews As CCCReportUserViews

    Public Sub New()
        MyBase.New
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
        Me.btnCollapseAll.Image = BrivaBexResourcesLibrary.Collapse
        Me.btnExpandAll.Image = BrivaBexResourcesLibrary.Expand
        Me.btnClearAll.Image = BrivaBexResourcesLibrary.ClearAll
    End Sub 
 
 
    Public Event DoApplySystemView(ByVal sender As Object, ByVal e As CCCDataViewChangedEventArgs)

    Protected Overridable Sub OnDoApplySystemView(ByVal e As CCCDataViewChangedEventArgs)

        RaiseEvent DoApplySystemView(Me, e)
    End Sub

    Public Event DataViewChanged As CCCDataViewChangedEventArgs.FENSALIXDataViewChangedEventHandler
    Public Event DataViewColumnsChanged As CCCDataViewChangedEventArgs.FENSALIXDataViewChangedEventHandler

    Protected Overridable Sub OnDataViewChanged(ByVal e As CCCDataViewChangedEventArgs)

        RaiseEvent DataViewChanged(Me, e)
    End Sub

    ''' <summary>
    ''' Passes the picker's event on unchanged, so listeners see this panel as the sender.
    ''' </summary>
    Private Sub DataViewPickerControl_DoApplySystemView(sender As Object, e As CCCDataViewChangedEventArgs) Handles DataViewPickerControl.DoApplySystemView
        OnDoApplySystemView(e)
    End Sub

    ''' <summary>
    ''' Raises DataViewChanged, then re-stacks the items because their heights may have changed,
    ''' then flags the picker's selected view as customised.
    ''' </summary>
    Public Sub CriteriaValuesUpdated()

        Dim E As CCCDataViewChangedEventArgs = New CCCDataViewChangedEventArgs(False, False, True, False, False)
        OnDataViewChanged(E)

        ResizeCriteriaItemControls()

        DataViewPickerControl.MarkSelectedItemAsCustomised()
    End Sub

    ''' <summary>
    ''' Same as the two-argument overload with the column picker turned off.
    ''' </summary>
    Public Sub Initialise(ByVal ReportUserViews As CCCReportUserViews)
        Me.Initialise(ReportUserViews, False)

    End Sub

    Public Sub Initialise(ByVal ReportUserViews As CCCReportUserViews, ByVal ShouldShowColumnPickerIfApplicable As Boolean)
        m_ReportUserViews = ReportUserViews

        ' The column picker is shown only when the report allows column changes. A null
        ' CanChangeColumns makes the If condition false, so the picker is hidden.
        If Not m_ReportUserViews Is Nothing AndAlso Not m_ReportUserViews.Report Is Nothing AndAlso m_ReportUserViews.Report.ReportRow.CanChangeColumns Then
            Me.ShouldShowColumnPicker = ShouldShowColumnPickerIfApplicable
        Else
            Me.ShouldShowColumnPicker = False
        End If

        Dim BlnIsProductionReport As Boolean = False

        If Not m_ReportUserViews Is Nothing AndAlso Not m_ReportUserViews.Report Is Nothing AndAlso
            Not m_ReportUserViews.Report.ReportRow Is Nothing Then
            ' A null ReportSourceID becomes its default value before it is compared with
            ' ReportSource.Standard.
            BlnIsProductionReport = m_ReportUserViews.Report.ReportRow.ReportSourceID.GetValueOrDefault() = ReportSource.Standard
        End If

        ' Standard reports never show the data view picker, even when ShowDataViewPicker is True.
        DataViewPickerControl.Visible = (Me.ShowDataViewPicker AndAlso Not BlnIsProductionReport)

        ' Must run after ShouldShowColumnPicker is set, because SetupColumnPickControls reads it.
        SetupColumnPickControls(ReportUserViews)

        If Not m_ReportUserViews Is Nothing Then
            m_ReportUserViews.PrepareForOpeningReport()
        End If

        ' A panel that is not yet visible builds its items in OnLoad instead. If both paths run,
        ' the second build disposes the first set of items, so nothing is duplicated.
        If Me.Visible Then
            If Me.ShowDataViewPicker Then
                Me.DataViewPickerControl.Initialise(m_ReportUserViews)
            End If
            BuildCriteriaItemControls()
        End If

    End Sub

    ''' <summary>
    ''' At design time there are no report views, so the picker and the items are built only at run
    ''' time.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)

        If Not Me.IsDesignTime Then
            If Me.ShowDataViewPicker Then
                Me.DataViewPickerControl.Initialise(m_ReportUserViews)
            End If
            BuildCriteriaItemControls()
        End If
    End Sub

    <System.ComponentModel.DefaultValue(False)>
    Public Property ShowDataViewPicker As Boolean = False

    Protected ReadOnly Property CriteriaItemsPanel As Control
        Get
            Return Me.CccPanel1
        End Get
    End Property
    Protected ReadOnly Property ColumnPickerPanel As CCCColumnPickerPanel
        Get
            Return Me.CccPanel2
        End Get
    End Property

    ''' <summary>
    ''' Removes and disposes the current items, then creates one new item per criteria row. The Cast
    ''' calls here and elsewhere expect the criteria panel to hold only CCCCriteriaPanelItem
    ''' controls.
    ''' </summary>
    Public Sub BuildCriteriaItemControls()
        ' The items are copied to an array before Clear so they can still be disposed after they
        ' leave the panel.
        Dim CriteriaItems As CCCCriteriaPanelItem() = CriteriaItemsPanel.Controls.Cast(Of CCCCriteriaPanelItem).ToArray()
        Me.CriteriaItemsPanel.Controls.Clear()
        For Each Item As CCCCriteriaPanelItem In CriteriaItems
            Item.Dispose()
        Next

        ' Now build the control items
        If Not Me.m_ReportUserViews Is Nothing Then
            Dim items As List(Of CCCCriteriaPanelItem) = New List(Of CCCCriteriaPanelItem)()
            Dim criteria As IEnumerable(Of CCC_DataView_CriteriaExpressionRow) = Me.m_ReportUserViews.GetCriteria()
            If criteria IsNot Nothing Then
                For Each row As CCC_DataView_CriteriaExpressionRow In criteria
                    Dim item As CCCCriteriaPanelItem = Me.CreateCriteriaItem(row, Me.m_ReportUserViews)
                    items.Add(item)
                Next
            End If

            Me.AddItemsToPanel(items)
        End If

        Me.UpdateDataViewPickerControl()

        ' The buttons depend on CriteriaCount, which queries GetCriteria again rather than
        ' counting the items just built.
        Dim HascriteriaFields As Boolean = Me.CriteriaCount > 0
        Me.btnClearAll.Enabled = HascriteriaFields
        Me.btnCollapseAll.Enabled = HascriteriaFields
        Me.btnExpandAll.Enabled = HascriteriaFields
    End Sub

    ''' <summary>
    ''' Stacks the items top to bottom, each as wide as the panel. For example, heights 30, 50 and
    ''' 20 give tops of 0, 30 and 80.
    ''' </summary>
    Protected Sub AddItemsToPanel(items As IEnumerable(Of CCCCriteriaPanelItem))
        Dim php As Integer = 0

        For Each item As CCCCriteriaPanelItem In Me.GetOrderedCriteriaItems(items)
            item.Top = php
            item.Width = CriteriaItemsPanel.Width
            Me.CriteriaItemsPanel.Controls.Add(item)
            php = item.Top + item.Height
        Next
    End Sub

    ''' <summary>
    ''' Removes and re-adds the existing items in order so their positions follow any new heights.
    ''' Nothing is recreated or disposed.
    ''' </summary>
    Public Sub ResizeCriteriaItemControls()
        Dim CriteriaItems As CCCCriteriaPanelItem() = CriteriaItemsPanel.Controls.Cast(Of CCCCriteriaPanelItem).ToArray()
        Me.CriteriaItemsPanel.Controls.Clear()
        Me.AddItemsToPanel(CriteriaItems)
    End Sub

    Private Function GetOrderedCriteriaItems(items As IEnumerable(Of CCCCriteriaPanelItem)) As IEnumerable(Of CCCCriteriaPanelItem)
        ' False sorts before True, so sorting descending puts the items flagged for the top first.
        ' Within each group, items follow CriteriaEffectiveOrder ascending. For example,
        ' A(False,1), B(True,5) and C(True,2) come out as C, B, A.
        Return items.OrderByDescending(Function(item) item.ShouldAppearTopOfList).ThenBy(Function(item) item.CriteriaEffectiveOrder)
    End Function

    Private Function CreateCriteriaItem(row As CCC_DataView_CriteriaExpressionRow, ByVal ReportUserViews As CCCReportUserViews) As CCCCriteriaPanelItem
        Dim item As CCCCriteriaPanelItem = New CCCCriteriaPanelItem()
        item.Initialise(row, ReportUserViews)
        ' The anchors make each item's width follow the panel when the panel is resized.
        item.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right
        Return item
    End Function

    <System.ComponentModel.Browsable(False),
     System.ComponentModel.DesignerSerializationVisibilityAttribute(
     System.ComponentModel.DesignerSerializationVisibility.Hidden)> Public ReadOnly Property CriteriaCount As Integer
        Get
            If m_ReportUserViews Is Nothing Then
                Return 0
            Else
                Dim c As IEnumerable(Of CCC_DataView_CriteriaExpressionRow) = m_ReportUserViews.GetCriteria()
                If c IsNot Nothing Then
                    Return c.Count
                Else
                    Return 0
                End If
            End If
        End Get
    End Property

    <System.ComponentModel.Browsable(False),
     System.ComponentModel.DesignerSerializationVisibilityAttribute(
     System.ComponentModel.DesignerSerializationVisibility.Hidden)> Public ReadOnly Property HasCriteriaValues As Boolean
        Get
            ' Stops at the first item that reports values. An empty panel gives False.
            For Each item As CCCCriteriaPanelItem In Me.CriteriaItemsPanel.Controls.Cast(Of CCCCriteriaPanelItem)
                If item.HasCriteriaValues Then
                    Return True
                End If
            Next

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing, not an empty list, when no views are set.
    ''' </summary>
    Public Function ValidateCriteria() As CCCBrokenRulesList
        Dim objBrokenRulesList As CCCBrokenRulesList = Nothing

        If Not m_ReportUserViews Is Nothing Then
            objBrokenRulesList = CCCReportDataSet.ValidateCriteria(m_ReportUserViews.UserDataViewDataSource, m_ReportUserViews.UserDataViewReport)
        End If

        Return objBrokenRulesList
    End Function

    ''' <summary>
    ''' Each item is collapsed and refreshed first, then the whole list is re-stacked once for the
    ''' new heights.
    ''' </summary>
    Private Sub btnCollapseAll_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles btnCollapseAll.Click
        For Each item As CCCCriteriaPanelItem In Me.CriteriaItemsPanel.Controls.Cast(Of CCCCriteriaPanelItem)
            item.IsCollapsed = True
            item.UpdateThisCriteriaItem()
        Next

        Me.ResizeCriteriaItemControls()
    End Sub

    Private Sub btnExpandAll_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles btnExpandAll.Click

        For Each item As CCCCriteriaPanelItem In Me.CriteriaItemsPanel.Controls.Cast(Of CCCCriteriaPanelItem)
            item.IsCollapsed = False
            item.UpdateThisCriteriaItem()
        Next
        Me.ResizeCriteriaItemControls()
    End Sub

    ''' <summary>
    ''' Clears every item, then calls CriteriaValuesUpdated once, so DataViewChanged is raised a
    ''' single time rather than once per item.
    ''' </summary>
    Private Sub btnClearAll_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles btnClearAll.Click

        For Each item As CCCCriteriaPanelItem In Me.CriteriaItemsPanel.Controls.Cast(Of CCCCriteriaPanelItem)
            item.ClearCriteriaValues()
            item.UpdateThisCriteriaItem()
        Next

        Me.CriteriaValuesUpdated()
    End Sub

    Private m_CallingForm As CCCbaseForm

    ''' <summary>
    ''' Looks up the host form on first access and caches it. The ChildFormClosed handler is
    ''' attached at that same moment, so it is attached once.
    ''' </summary>
    Protected ReadOnly Property CallingForm As CCCbaseForm
        Get
            If m_CallingForm Is Nothing Then
                m_CallingForm = TryCast(Me.FindForm(), CCCbaseForm)
                AddHandler m_CallingForm.ChildFormClosed, AddressOf m_CallingForm_ChildFormClosed
            End If

            Return m_CallingForm
        End Get
    End Property

    ''' <summary>
    ''' Rebuilds the items for the newly selected view, restores the customised mark if the
    ''' arguments say so, then passes the change on to listeners.
    ''' </summary>
    Private Sub DataViewPickerControl_DataViewChanged(sender As Object, e As CCCDataViewChangedEventArgs) Handles DataViewPickerControl.DataViewChanged
        Me.BuildCriteriaItemControls()

        If e.IsCustomised AndAlso Not Me.DataViewPickerControl Is Nothing Then
            Me.DataViewPickerControl.MarkSelectedItemAsCustomised()
        End If

        OnDataViewChanged(e)
    End Sub

    ''' <summary>
    ''' Opens the settings dialog for the current views. Standard reports show only the filter
    ''' section. Other reports show every section, with column functions shown only when the report
    ''' allows column changes.
    ''' </summary>
    Private Sub DataViewPickerControl_ViewSettingsClick(sender As Object, e As EventArgs) Handles DataViewPickerControl.ViewSettingsClick
        If Not m_ReportUserViews Is Nothing Then
            Dim RptRow As CCC_ReportRow = m_ReportUserViews.Report.ReportRow


            Dim blnShowSortUnit As Boolean = True
            Dim blnShowFilters As Boolean = True
            Dim blnShowCriteria As Boolean = True
            Dim blnShowColumnFunctions As Boolean = RptRow.CanChangeColumns.GetValueOrDefault()
            Dim blnShowSortOrders As Boolean = True
            Dim blnShowColumnWidth As Boolean = True

            If RptRow.ReportSourceID = ReportSource.Standard Then
                blnShowSortUnit = False
                blnShowCriteria = False
                blnShowColumnFunctions = False
                blnShowSortOrders = False
                blnShowColumnWidth = False
            End If

            Dim f As CCCDataViewSettings = CCCObjectFactory.CreateObject(Of CCCDataViewSettings)()

            f.InitialiseForReportDataView(m_ReportUserViews.UserDataViewReport, m_ReportUserViews.UserDataViewDataSource,
                                          blnShowSortUnit, blnShowFilters, blnShowCriteria, blnShowColumnFunctions,
                                          blnShowSortOrders, blnShowColumnWidth, False, True, True)
            ' Hands the picker to the dialog. The dialog is then opened as a child of the host
            ' form, and its closing is handled in m_CallingForm_ChildFormClosed.
            f.ViewPicker = Me.DataViewPickerControl
            Me.CallingForm.OpenChildForm(f)
        End If
    End Sub

    ''' <summary>
    ''' Runs for every child form the host closes. It acts only when a settings dialog closes with
    ''' OK. The IsDisposed check is needed because the handler stays attached to the form after this
    ''' control is disposed.
    ''' </summary>
    Private Sub m_CallingForm_ChildFormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs)
        If Not Me.IsDisposed Then
            Dim LinkedForm As CCCDataViewSettings = TryCast(sender, CCCDataViewSettings)

            If Not LinkedForm Is Nothing AndAlso LinkedForm.DialogResult = Windows.Forms.DialogResult.OK Then
                BuildCriteriaItemControls()
            End If
        End If
    End Sub


    ''' <summary>
    ''' The picker shows the filtered state when either the report view or the data source view has
    ''' at least one filter row. With no views, blnHasFilters stays False.
    ''' </summary>
    Private Sub UpdateDataViewPickerControl()
        Dim blnHasFilters As Boolean
        If Not m_ReportUserViews Is Nothing AndAlso Not m_ReportUserViews.UserDataViewReport Is Nothing Then
            ' Select() with no arguments returns every row of the filter table.
            Dim arrFilters As CCC_DataView_FilterExpressionRow() = m_ReportUserViews.UserDataViewReport.Filters.Select()
            blnHasFilters = arrFilters.Length > 0
        End If

        If Not m_ReportUserViews Is Nothing AndAlso Not m_ReportUserViews.UserDataViewDataSource Is Nothing Then
            Dim arrFilters As CCC_DataView_FilterExpressionRow() = m_ReportUserViews.UserDataViewDataSource.Filters.Select()
            blnHasFilters = blnHasFilters OrElse arrFilters.Length > 0
        End If

        DataViewPickerControl.DisplayIsFiltered = blnHasFilters
    End Sub

    Protected Property ShouldShowColumnPicker As Boolean = False

    ''' <summary>
    ''' When the column picker is hidden, its labels and panel are hidden too, and the criteria
    ''' panel moves to the top-left corner with its height set to 40 less than this control's
    ''' height.
    ''' </summary>
    Public Overridable Sub SetupColumnPickControls(ReportUserViews As CCCReportUserViews)
        If Not ShouldShowColumnPicker Then
            Me.lblColumns.Visible = False
            Me.lblCriteria.Visible = False
            Me.CccPanel2.Visible = False
            Me.CccPanel1.Location = New Point(0, 0)
            Me.CccPanel1.Size = New Size(Me.CccPanel1.Width, Me.Height - 40)
        Else
            Me.ColumnPickerPanel.Initialise(ReportUserViews)
        End If
    End Sub 

    ''' <summary>
    ''' Rebuilds the criteria items before raising DataViewColumnsChanged, so listeners see the
    ''' rebuilt panel.
    ''' </summary>
    Private Sub ColumnPickerPanel_DataViewChanged(sender As Object, e As CCCDataViewChangedEventArgs) Handles CccPanel2.DataViewChanged
        BuildCriteriaItemControls()
        RaiseEvent DataViewColumnsChanged(Me, e)
    End Sub

    ''' <summary>
    ''' The label colours are set after the general appearance is applied to all child controls, so
    ''' the tab colours are not overwritten by it.
    ''' </summary>
    Public Sub SetStandardAppearance() Implements IBrivaBexStandardAppearanceLibraryCustomAppearance.SetStandardAppearance
        BrivaBexStandardAppearanceLibrary.SetStandardFormAppearanceOnChildControls(Me)
        Me.lblColumns.BackColor = BrivaBexStandardAppearanceLibrary.TabColour
        Me.lblColumns.ForeColor = BrivaBexStandardAppearanceLibrary.TabTextColour
        Me.lblCriteria.BackColor = BrivaBexStandardAppearanceLibrary.TabColour
        Me.lblCriteria.ForeColor = BrivaBexStandardAppearanceLibrary.TabTextColour
    End Sub

End Class
