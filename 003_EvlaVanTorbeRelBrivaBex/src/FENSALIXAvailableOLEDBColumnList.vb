Imports System.ComponentModel
Imports EvlaVan.TorbeRel.VallaDor
''' <summary>
''' Displays a list of available columns from an OLEDB data connection.
''' </summary>
Public Class FENSALIXAvailableOLEDBColumnList

#Region "Event and Delegate handlers"

    ''' <summary>
    ''' Event Handler when the selected column name is changed.
    ''' </summary>
    Public Event SelectedColumnNameChanged As EventHandler

    ''' <summary>
    ''' Event handler when a column is clicked
    ''' </summary>
    Public Event ColumnClicked As EventHandler

#End Region

#Region "Private Variables"

    ''' <summary>
    ''' The OLEDB Connection Library
    ''' </summary>
    Protected m_OLEDBConLib As EvlaVan.TorbeRel.VallaDor.CCCOLEDBConnectionLibrary

    ''' <summary>
    ''' When this flag is set, suppress column selection changed events
    ''' </summary>
    Private m_blnSuppressColumnChangedEvent As Boolean = False

#End Region

#Region "Private Routines"

    ''' <summary>
    ''' Clear Error Message
    ''' </summary>
    Private Sub ClearErrorMessage()
        pnlErrorMessage.Visible = False
        Me.GridAvailableColumns.Visible = True
    End Sub

    ''' <summary>
    ''' Sets the Error Message
    ''' </summary>
    ''' <param name="strMessage">Message to set</param>
    Private Sub SetErrorMessage(ByVal strMessage As String)
        ' The error panel and the grid are never visible together. Showing the message hides the
        ' grid.
        pnlErrorMessage.Visible = True
        lblErrorMessage.Text = strMessage
        Me.GridAvailableColumns.Visible = False
    End Sub

#End Region

#Region "Constructor"

    ''' <summary>
    ''' Constructor
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        GridAvailableColumns.ImageList = FENSALIXImageStore.ImageList

        ' The control starts in the normal state, with the grid shown and the error panel hidden.
        ClearErrorMessage()

    End Sub

#End Region

#Region "Public Properties"

    ''' <summary>
    ''' The Data Grid control
    ''' </summary>
    Public ReadOnly Property DataGrid() As Janus.Windows.GridEX.GridEX
        Get
            Return GridAvailableColumns
        End Get
    End Property

#End Region

#Region "Public Routines"

    ''' <summary>
    ''' Initialise the control
    ''' </summary>
    ''' <param name="OLEDBConLib">OLEDB Connection Library</param>
    ''' <param name="AvailableColumnsFilter">Variable filter to decide what columns are available</param>
    ''' <param name="MultiSelect">Allow Multiple Selec</param>
    Public Sub Initialise(ByVal OLEDBConLib As EvlaVan.TorbeRel.VallaDor.CCCOLEDBConnectionLibrary _
                           , ByVal AvailableColumnsFilter As String _
                           , ByVal MultiSelect As Boolean)

        FENSALIXCheck.CheckNotNothing(OLEDBConLib, NameOf(OLEDBConLib))

        ' Clear any earlier failure first so that re-initialising with a working connection shows
        ' the grid again.
        ClearErrorMessage()
        m_OLEDBConLib = OLEDBConLib

        If MultiSelect Then
            GridAvailableColumns.SelectionMode = CType(2, Janus.Windows.GridEX.SelectionMode)
        Else
            GridAvailableColumns.SelectionMode = CType(0, Janus.Windows.GridEX.SelectionMode)
        End If

        ' Any exception while loading is shown in the error panel, which hides the grid, rather
        ' than being passed to the host.
        Try
            Dim tblColumns As DataTable = m_OLEDBConLib.GetColumnListAsDataTable()
            Dim dvColumns As DataView = New DataView(tblColumns, AvailableColumnsFilter, "", DataViewRowState.CurrentRows)

            FENSALIXCheck.CheckCondition(tblColumns IsNot Nothing, "Could not load Database Source Column List")
            FENSALIXJanusGridExLibrary.SetDataBindingKeepRowPosition(GridAvailableColumns, dvColumns, "")
            BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(GridAvailableColumns)

        Catch ex As Exception
            SetErrorMessage($"Could not load Source Column List - {ex.Message}")
        End Try

    End Sub

    ''' <summary>
    ''' Get Selected Items
    ''' </summary>
    ''' <returns>String array containing selected items</returns>
    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Function GetSelectedItems() As String()

        ' With no selection the result is an empty array, never Nothing.
        Dim lst As New List(Of String)

        Dim dr() As DataRow = FENSALIXJanusGridExLibrary.GetDataRowsFromSelectedItems(Me.GridAvailableColumns.SelectedItems)
        For Each d As DataRow In dr
            ' Every selected row must have a "ColumnName" field. CStr on a DBNull value throws.
            lst.Add(CStr(d("ColumnName")))
        Next

        Return lst.ToArray

    End Function

    ''' <summary>
    ''' Get the row count
    ''' </summary>
    ''' <returns>The number of rows available</returns>
    Public ReadOnly Property Count() As Integer
        Get
            Return GridAvailableColumns.RecordCount
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the current row.
    ''' </summary>
    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Row() As Integer
        Get
            Return GridAvailableColumns.Row
        End Get
        Set(ByVal value As Integer)
            ' Set around the programmatic move so that SelectionChanged does not raise
            ' SelectedColumnNameChanged for a row change the host asked for itself.
            m_blnSuppressColumnChangedEvent = True
            FENSALIXJanusGridExLibrary.MoveToNearestRow(GridAvailableColumns, value)
            m_blnSuppressColumnChangedEvent = False
        End Set
    End Property

#End Region

#Region "Grid Event Routines"

    ''' <summary>
    ''' Turning Off the Enter Characterer.
    ''' </summary>
    Private Sub GridAvailableColumns_KeyDown(ByVal sender As Object _
                                             , ByVal e As System.Windows.Forms.KeyEventArgs) _
                                             Handles GridAvailableColumns.KeyDown

        ' Enter is swallowed here so the grid does not act on the key press itself. It is reported
        ' to the host as ColumnClicked on KeyUp instead.
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            Return
        End If

        If e.KeyCode >= Keys.A AndAlso e.KeyCode <= Keys.Z Then
            ' Key-search on first character.
            Dim char_to_find As String = Chr(e.KeyCode)
            Dim start_row As Integer = GridAvailableColumns.Row
            ' Search column 0 forward from the current row first. If nothing matches, search again
            ' from -1 so the key search wraps to the top of the list.
            If Not GridAvailableColumns.Find(GridAvailableColumns.RootTable.Columns(0), Janus.Windows.GridEX.ConditionOperator.BeginsWith, char_to_find, start_row, 1) Then
                GridAvailableColumns.Find(GridAvailableColumns.RootTable.Columns(0), Janus.Windows.GridEX.ConditionOperator.BeginsWith, char_to_find, -1, 1)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Key up handler 
    ''' </summary>
    Private Sub GridAvailableColumns_KeyUp(ByVal sender As Object _
                                           , ByVal e As System.Windows.Forms.KeyEventArgs) _
                                           Handles GridAvailableColumns.KeyUp

        If e.KeyCode = Keys.Enter Then RaiseEvent ColumnClicked(Me, New EventArgs())

    End Sub

    ''' <summary>
    ''' Mouse Click Handler
    ''' </summary>
    Private Sub GridAvailableColumns_MouseClick(ByVal sender As System.Object _
                                                , ByVal e As System.Windows.Forms.MouseEventArgs) _
                                                Handles GridAvailableColumns.MouseClick

        Dim GridAreaClicked As Janus.Windows.GridEX.GridArea = GridAvailableColumns.HitTest(e.X, e.Y)
        ' Only clicks on the two hit-test areas checked here count as a column pick. Clicks
        ' anywhere else raise nothing.
        If GridAreaClicked = CType(3, Janus.Windows.GridEX.GridArea) _
            OrElse GridAreaClicked = CType(9, Janus.Windows.GridEX.GridArea) Then RaiseEvent ColumnClicked(Me, New EventArgs())

    End Sub

    ''' <summary>
    ''' Selection changed Event
    ''' </summary>
    Private Sub GridAvailableColumns_SelectionChanged(ByVal sender As Object _
                                                      , ByVal e As System.EventArgs) _
                                                      Handles GridAvailableColumns.SelectionChanged

        ' Nothing is raised while the control is hidden or while the Row setter is moving the
        ' selection.
        If Me.Visible AndAlso Not m_blnSuppressColumnChangedEvent Then
            RaiseEvent SelectedColumnNameChanged(Me, New EventArgs)
        End If

    End Sub

#End Region

End Class
