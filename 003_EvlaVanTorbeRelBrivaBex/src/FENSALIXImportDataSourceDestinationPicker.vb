#Region " FENSALIXImportDataSourceDestinationPicker.vb "

' ===============================================================================================================
' FENSALIXImportDataSourceDestinationPicker.vb
' UserControl allowing import data source selection.
' ===============================================================================================================
' SPEC 	:	SOFT-0029	Data Import Routine (Standard)	                -   Final
' 		:	SOFT-1896	ImportDefinitionBuilderWizard - Refactoring     -   Final
' ===============================================================================================================


#End Region

#Region " Option Strict "

Option Strict On

#End Region

#Region " Imports "

Imports EvlaVan.TorbeRel.VallaDor

#End Region

''' <summary>
''' A picker control that binds the data source ID column of an import line format row to the
''' cfcDataSourceID selector, shows the chosen source's description, and enables a browse button.
''' InitialiseForDataRow must run first: it loads the row's value while m_blnIsInitialising is set,
''' so the ValueChanged handler neither writes back to the row nor raises DataSourceChanged. After
''' that, each selection change refreshes the description, writes the Guid (or DBNull) into the row,
''' and raises DataSourceChanged with the new ID. ClearSelectedDataSource empties both the selector
''' and the row. FENSALIXImportDataSourceDestinationPickerChangedEventArgs carries the ID to
''' subscribers.
''' </summary>
Public Class FENSALIXImportDataSourceDestinationPicker

#Region " Constructor "

    Public Sub New()

        InitializeComponent()

    End Sub

#End Region

#Region " Initialisation "

    Public Sub InitialiseForDataRow(ByVal DataRow As FENSALIX_FileImportDefinition_LineFormatRow, _
                                    ByVal DataSourceIDColumn As FENSALIXDataColumn)

        FENSALIXCheck.CheckNotNothing(DataRow, "DataRow")
        FENSALIXCheck.CheckNotNothing(DataSourceIDColumn, "DataSourceIDColumn")
        ' The column must belong to the row's table, otherwise indexing the row by it later would
        ' fail.
        FENSALIXCheck.CheckCondition(DataRow.Table.Columns.Contains(DataSourceIDColumn.ColumnName), _
                                "Specified DataSourceID column does not exist in specified date row")

        ' Suppresses the ValueChanged handler while the value is loaded; Finally clears the flag
        ' even if initialisation throws.
        m_blnIsInitialising = True

        Try
            Dim uidSourceRecTypeID As System.Nullable(Of System.Guid) = DataRow.DataSourceID
            cfcDataSourceID.InitialiseControl(DataSourceIDColumn, False, DataRow)
            cfcDataSourceID.CaptionOverride = "Data Source"
            m_DataRow = DataRow
            m_DataSourceIDColumn = DataSourceIDColumn
            ' DBNull becomes Nothing so the selector shows no selection.
            If m_DataRow(m_DataSourceIDColumn) Is DBNull.Value Then
                cfcDataSourceID.Value = Nothing
            Else
                cfcDataSourceID.Value = m_DataRow(m_DataSourceIDColumn)
            End If
            ' Called directly here because the suppressed handler would not refresh the controls.
            UpdateControls()
        Finally
            m_blnIsInitialising = False
        End Try

    End Sub

#End Region

#Region " Properties "

    Public ReadOnly Property SelectedDataSourceID() As System.Nullable(Of Guid)
        Get

            ' Only a Guid value counts as a selection; a missing control, Nothing, or any other
            ' type returns a Nullable with no value.
            If cfcDataSourceID.DataControl IsNot Nothing Then
                If cfcDataSourceID.Value IsNot Nothing AndAlso _
                    cfcDataSourceID.Value.GetType Is GetType(Guid) Then
                    Return CType(cfcDataSourceID.Value, Guid)
                End If
            End If

            Return Nothing

        End Get
    End Property

    Public ReadOnly Property SelectedDataSourceCaption() As String
        Get

            Dim uidID As System.Nullable(Of Guid) = SelectedDataSourceID
            If uidID.HasValue Then
                ' If no definition exists for the ID, an empty string is returned rather than an
                ' error.
                Dim objDataSourceDefinition As FENSALIXDataSourceDataSet = FENSALIXMetaData.FindDataSource(uidID.Value)
                If objDataSourceDefinition IsNot Nothing Then
                    Return objDataSourceDefinition.DataSourceRow.Caption
                Else
                    Return String.Empty
                End If
            Else
                Return String.Empty
            End If

        End Get
    End Property

#End Region

#Region " Field data "

    Private m_DataRow As FENSALIXDataRow
    Private m_DataSourceIDColumn As FENSALIXDataColumn

#End Region

#Region " Clear selected data source "

    Public Sub ClearSelectedDataSource()

        cfcDataSourceID.Value = Nothing
        ' Uses m_DataRow, so this must follow InitialiseForDataRow; the ?. skips Clear when the
        ' data control is not a FENSALIXMultiColumnComboSearchable.
        m_DataRow(m_DataSourceIDColumn) = DBNull.Value
        TryCast(cfcDataSourceID.DataControl, FENSALIXMultiColumnComboSearchable)?.Clear()

    End Sub

#End Region

#Region " Update controls "

    Private Sub UpdateControls()

        Dim uidID As System.Nullable(Of Guid) = SelectedDataSourceID
        ' There are three outcomes: a source that is found shows its description and enables
        ' browsing; an ID with no matching source shows a message and disables browsing; no ID
        ' blanks the text.
        If uidID.HasValue Then
            Dim objDataSourceDS As FENSALIXDataSourceDataSet = FENSALIXMetaData.FindDataSource(uidID.Value)
            If objDataSourceDS IsNot Nothing Then
                txtDataSourceDescription.Text = objDataSourceDS.DataSourceRow.DescriptiveText
                btnBrowse.Enabled = True
            Else
                txtDataSourceDescription.Text = "(The data source cannot be located, please select a new data source)"
                btnBrowse.Enabled = False
            End If

        Else
            txtDataSourceDescription.Text = ""
            btnBrowse.Enabled = False
        End If

    End Sub

#End Region

#Region " Data source combo selection changed "

    Private m_blnIsInitialising As Boolean = False

    Private Sub cfcDataSourceID_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cfcDataSourceID.ValueChanged

        ' The controls are refreshed first, then the row is written, then the event is raised, so
        ' subscribers see the row already updated.
        If m_blnIsInitialising = False Then
            UpdateControls()
            Dim uidSelectedDataSource As System.Nullable(Of Guid) = SelectedDataSourceID
            If uidSelectedDataSource.HasValue Then
                m_DataRow(m_DataSourceIDColumn) = uidSelectedDataSource.Value
            Else
                m_DataRow(m_DataSourceIDColumn) = DBNull.Value
            End If
            OnDataSourceChanged(Me, New FENSALIXImportDataSourceDestinationPickerChangedEventArgs(uidSelectedDataSource))
        End If

    End Sub

#End Region

#Region " Browse data "

    Private Sub btnBrowse_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBrowse.Click

        ' The value is cast straight to Guid; UpdateControls enables the button only when a data
        ' source is found for a Guid selection.
        Dim objDataView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(FENSALIXMetaData.GetDataSource(CType(cfcDataSourceID.Value, Guid)), Nothing)
        objDataView.Columns.AddDefaultColumns()

        Dim frmBrowseData As FENSALIXBrowseDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIXBrowseDataTable)(Me)
        frmBrowseData.Initialise(objDataView.GetDataSourceDefinition(), objDataView, False, True, True, True, False, False)
        ' Opened modally with the parent form as owner, so the picker waits until browsing ends.
        FENSALIXFormOpener.OpenFormModal(frmBrowseData, ParentForm)

    End Sub

#End Region

#Region " DataSourceChanged event "

    Public Event DataSourceChanged(sender As Object, _
                                   e As FENSALIXImportDataSourceDestinationPickerChangedEventArgs)

    ''' <summary>
    ''' Overridable so a derived control can act before or instead of raising the event; the sender
    ''' is passed through unchanged.
    ''' </summary>
    Protected Overridable Sub OnDataSourceChanged(sender As Object, _
                                                  e As FENSALIXImportDataSourceDestinationPickerChangedEventArgs)
        RaiseEvent DataSourceChanged(sender, e)

    End Sub

#End Region

End Class

''' <summary>
''' NewDataSourceID has no value when the selection was cleared or is not a Guid.
''' </summary>
Public Class FENSALIXImportDataSourceDestinationPickerChangedEventArgs
    Inherits EventArgs

    Public Sub New(ByVal uidNewDataSourceID As System.Nullable(Of Guid))

        m_NewDataSourceID = uidNewDataSourceID

    End Sub

    Private m_NewDataSourceID As System.Nullable(Of Guid)

    Public ReadOnly Property NewDataSourceID() As System.Nullable(Of Guid)
        Get
            Return m_NewDataSourceID
        End Get
    End Property

End Class
