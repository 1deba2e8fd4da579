' Defines the event-argument types raised for grid rows and saved data views, each with a nested
' delegate for its handlers. The row arguments carry the row and, optionally, the grid and entry
' form involved. The view-changed arguments hold flags for which parts of a view changed, either
' passed in directly or copied from a FENSALIX_DataViewRow. The remaining types carry the data
' view dataset being picked, applied or saved.
Imports EvlaVan.TorbeRel.VallaDor
Public Class FENSALIXDataRowEventArgs
    Inherits System.EventArgs

    Public Delegate Sub FENSALIXDataRowEventHandler(ByVal sender As Object, ByVal e As FENSALIXDataRowEventArgs)

    Public Row As FENSALIXDataRow
    Public DataGrid As ICCCDataGrid
    Public DataEntryForm As ICCCDataEntryForm

    ''' <summary>
    ''' With this constructor DataGrid and DataEntryForm stay Nothing, so handlers must check them
    ''' before use.
    ''' </summary>
    Public Sub New(ByVal Row As FENSALIXDataRow)
        Me.Row = Row
    End Sub

    Public Sub New(ByVal Row As FENSALIXDataRow, ByVal DataGrid As ICCCDataGrid, ByVal DataEntryForm As ICCCDataEntryForm)
        Me.Row = Row
        Me.DataGrid = DataGrid
        Me.DataEntryForm = DataEntryForm
    End Sub

End Class

Public Class FENSALIXDataViewChangedEventArgs

    Inherits System.EventArgs

    Public Delegate Sub FENSALIXDataViewChangedEventHandler(ByVal sender As Object, ByVal e As FENSALIXDataViewChangedEventArgs)

    ''' <summary>
    ''' These flags are public fields, so handlers can change them after construction.
    ''' </summary>
    Public ColumnSelectionChanged As Boolean
    Public FilterChanged As Boolean
    Public CriteriaChanged As Boolean
    Public SortOrderChanged As Boolean
    Public ConditionalFormattingChanged As Boolean
    ''' <summary>
    ''' IsCustomised is set only by the two-argument ViewRow constructor; every other constructor
    ''' leaves it False.
    ''' </summary>
    Public IsCustomised As Boolean

    Public Sub New(ByVal ColumnSelectionChanged As Boolean, ByVal FilterChanged As Boolean, ByVal CriteriaChanged As Boolean, ByVal SortOrderChanged As Boolean, ByVal ConditionalFormattingChanged As Boolean)
        Me.ColumnSelectionChanged = ColumnSelectionChanged
        Me.FilterChanged = FilterChanged
        Me.CriteriaChanged = CriteriaChanged
        Me.SortOrderChanged = SortOrderChanged
        Me.ConditionalFormattingChanged = ConditionalFormattingChanged
    End Sub

    Public Sub New(ByVal ViewRow As FENSALIX_DataViewRow, ByVal IsCustomised As Boolean)
        ' Delegating first copies the five Includes flags from the view row, and only then is the
        ' customised flag added.
        Me.New(ViewRow)
        Me.IsCustomised = IsCustomised
    End Sub

    Public Sub New(ByVal ViewRow As FENSALIX_DataViewRow)

        ' Each Include flag on the view row becomes the matching changed flag; for example,
        ' IncludesFilter gives FilterChanged.
        ColumnSelectionChanged = ViewRow.IncludesColumns.Value
        FilterChanged = ViewRow.IncludesFilter.Value
        CriteriaChanged = ViewRow.IncludesCriteria.Value
        SortOrderChanged = ViewRow.IncludesSortOrder.Value
        ConditionalFormattingChanged = ViewRow.IncludesConditionalFormatting.Value
    End Sub


End Class

Public Class FENSALIXDataViewPickerChangedEventArgs
    Inherits System.EventArgs

    Public Delegate Sub FENSALIXDataViewPickerChangedEventHandler(ByVal sender As Object, ByVal e As FENSALIXDataViewPickerChangedEventArgs)

    Private m_dstDataView As FENSALIXDataViewDataSet

    Public Sub New(ByVal DataView As FENSALIXDataViewDataSet)
        Me.DataView = DataView
    End Sub

    <FENSALIXSpellCheckerIgnoreAttribute(False)>
    Public Property DataView() As FENSALIXDataViewDataSet
        Get
            Return m_dstDataView
        End Get
        Set(ByVal Value As FENSALIXDataViewDataSet)
            m_dstDataView = Value
        End Set
    End Property

End Class

Public Class FENSALIXApplyingDataViewEventArgs
    Inherits EventArgs

    Public Delegate Sub FENSALIXApplyingDataViewEventHandler (sender As Object, e As FENSALIXApplyingDataViewEventArgs)

    ''' <summary>
    ''' IsSavedView is passed separately from SavedViewBeingApplied, and this constructor does not
    ''' check that the two agree.
    ''' </summary>
    Public Sub New(GridDataView As FENSALIXDataViewDataSet, IsSavedView As Boolean, SavedViewBeingApplied As FENSALIXDataViewDataSet)
        Me.GridDataView = GridDataView
        Me.SavedViewBeingApplied = SavedViewBeingApplied
        Me.IsSavedView = IsSavedView
    End Sub


    Private _GridDataView As FENSALIXDataViewDataSet
    Public Property GridDataView as FENSALIXDataViewDataSet
        Get
            Return _GridDataView
        End Get
        Set 
            _GridDataView = Value
        End Set
    End Property 


    Private _SavedViewBeingApplied As FENSALIXDataViewDataSet
    Public Property SavedViewBeingApplied as FENSALIXDataViewDataSet
        Get
            Return _SavedViewBeingApplied
        End Get
        Set 
            _SavedViewBeingApplied = Value
        End Set
    End Property 


    Private _IsSavedView As Boolean
    Public Property IsSavedView as Boolean
        Get
            Return _IsSavedView
        End Get
        Set 
            _IsSavedView = Value
        End Set
    End Property 

End Class



Public Class FENSALIXDataViewSavedEventArgs
    Inherits System.EventArgs

    Public Delegate Sub FENSALIXDataViewSettingsSaveHandler(ByVal sender As Object, ByVal e As FENSALIXDataViewSavedEventArgs)

    ''' <summary>
    ''' The dataset is fixed by the constructor, since there is no setter.
    ''' </summary>
    Public ReadOnly Property SavedDataView() As FENSALIXDataViewDataSet
        Get
            Return m_dstSavedDataView
        End Get
    End Property 
    Private m_dstSavedDataView As FENSALIXDataViewDataSet

    Public Sub New(ByVal SavedDataView As FENSALIXDataViewDataSet)
        m_dstSavedDataView = SavedDataView
    End Sub

End Class
