Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' Drop-down of the tables in an OLE DB source. Tables are loaded lazily, on drop-down or on an
''' existence check, and cached until Initialise or the connection's DataChanged marks them stale.
''' </summary>
<System.ComponentModel.ToolboxItem(True), System.ComponentModel.DesignTimeVisible(True)> _
Public Class CCCOLEDBTableSource

    ''' <summary>
    ''' Nothing means never loaded or cleared by ClearList. An empty array means the last load found
    ''' no tables.
    ''' </summary>
    Private m_Tables As String()
    Private m_blnTablesLoaded As Boolean = False

    Private m_OLEDBConnectionType As CCCOLEDBBaseConnectionType = Nothing

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'whenever we create a new instance of this control then set it to be editable...
        'users can then set it to be readonly if they want.
        IsReadOnly = False

        m_OLEDBConnectionType = Nothing
        m_blnTablesLoaded = False

    End Sub

#Region " 'IsReadOnly' property "

    Private m_blnIsReadOnly As Boolean = False

    Public Property IsReadOnly() As Boolean
        Get
            Return m_blnIsReadOnly
        End Get
        Set(ByVal Value As Boolean)
            m_blnIsReadOnly = Value
            SetControls()
        End Set
    End Property

    Public Sub SetControls()
        cboTables.ReadOnly = m_blnIsReadOnly
        BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(Me)
    End Sub

#End Region

    '-------------------------------------------------------------------------
    ' Determine whether given table name is one of the tables in the database
    ' OR more specifically, the table names that have been loaded into the combo box
    ' Used for import/export checks 
    '-------------------------------------------------------------------------
    Public Function DoesTableExist(ByVal strTableName As String, _
            Optional isSkipLoadComboItems As Boolean = False) As Boolean
        ' TO know whether the table has previously been checked and loaded
        ' If not wait until it is loaded
        If isSkipLoadComboItems Then
            ' When skipping the load, the list is re-read only if it exists but is empty. Nothing
            ' stays Nothing and the check below returns True.
            If m_Tables IsNot Nothing Then
                If m_Tables.Length = 0 Then
                    m_Tables = m_OLEDBConnectionType.FindTableList
                End If
            End If
        Else
            LoadList()
        End If


        ' With no table list the name cannot be confirmed, so it is accepted rather than rejected.
        If m_Tables IsNot Nothing AndAlso m_Tables.Length > 0 Then
            'Check through each table for a possible match. if match then return true
            For Each t As String In m_Tables
                ' Ordinal ignore-case, so "Orders" matches "ORDERS".
                If String.Equals(strTableName, t, System.StringComparison.OrdinalIgnoreCase) Then
                    Return True
                End If
            Next
            Return False
        Else
            'Whenever no tables have been found, then we ignore as we cannot confirm whether it exists or not
            Return True
        End If
    End Function


    '=============================================================================
    'initialise the data sources. Other than resetting the tables to not be loaded
    'this does nothing as the tables are only loaded when actually needed
    '=============================================================================
    Public Sub Initialise(ByVal OLEDBConnectionType As CCCOLEDBBaseConnectionType)
        initialise(OLEDBConnectionType, False)
    End Sub
    Public Sub Initialise(ByVal OLEDBConnectionType As CCCOLEDBBaseConnectionType, ByVal ClearValue As Boolean)
        ' Forces the next LoadList to query the connection again.
        m_blnTablesLoaded = False

        ' Unhook the old connection first so that a replaced connection can no longer mark this
        ' list stale.
        If m_OLEDBConnectionType IsNot Nothing Then
            RemoveHandler m_OLEDBConnectionType.DataChanged, AddressOf ConnectionDetailsChanged
        End If

        m_OLEDBConnectionType = OLEDBConnectionType

        If m_OLEDBConnectionType IsNot Nothing Then
            AddHandler m_OLEDBConnectionType.DataChanged, AddressOf ConnectionDetailsChanged
        End If

        If ClearValue Then
            ClearList()
        End If
    End Sub

    '=============================================================================
    'This detects when the underlying OLEDBConnection object has its details changed.
    'When that happens the db name has to be re-validated and the list of tables will
    'then have to be re-loaded
    '=============================================================================
    Public Sub ConnectionDetailsChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Only marks the list stale. The reload happens on the next drop-down or the next
        ' DoesTableExist call that does not skip loading.
        m_blnTablesLoaded = False
    End Sub

    '=============================================================================
    'clear the list of tables, reset the list AND IMPORTANTLY reset the tablename property
    '=============================================================================
    Public Sub ClearList()
        ' Selection is cleared before the items so that TableName reads Nothing afterwards.
        cboTables.SelectedValue = Nothing
        cboTables.Items.Clear()
        m_Tables = Nothing
    End Sub

    '=============================================================================
    'load the list of tables based on the db name 
    '=============================================================================
    Private Sub LoadList()
        If Not m_blnTablesLoaded Then
            'save the current selection if there is one
            Dim strOldValue As String = CStr(cboTables.SelectedValue)

            ClearList()

            If Not (m_OLEDBConnectionType Is Nothing) Then

                'get the tables from the data source connection
                m_Tables = m_OLEDBConnectionType.FindTableList

                If Not (m_Tables Is Nothing) AndAlso (m_Tables.Length > 0) Then
                    'add all of the found tables to the list of available tables
                    For Each strTable As String In m_Tables
                        cboTables.Items.Add(strTable)
                    Next strTable
                Else
                    'no tables found - either a genuine error or a disconnected DB -
                    'either way except the table names to be invalid
                    ClearList()
                End If
            Else
                'no db name - ensure the list is empty
                ClearList()
            End If

            'restore the original value
            cboTables.SelectedValue = strOldValue

            ' Set even when nothing was found or there is no connection, so a failed load is not
            ' retried until the flag is reset.
            m_blnTablesLoaded = True
        End If
    End Sub

#Region " 'TableName' property "

    Public Property TableName() As String
        Get
            'tablename = the selected value in the combo box. 
            'note that we don't automatically force a list load here...

            Return CStr(cboTables.SelectedValue)
        End Get
        Set(ByVal Value As String)
            'tablename = the selected value in the combo box. 
            'note that we don't automatically force a list load here...
            'instead if just sets the tablename - the load will occur when it is needed
            cboTables.SelectedValue = Value
        End Set
    End Property

#End Region

    Public Event TableNameChanged(ByVal sender As Object, ByVal e As EventArgs)

    Protected Overridable Sub OnTableNameChanged(ByVal e As EventArgs)
        RaiseEvent TableNameChanged(Me, e)
    End Sub

    ''' <summary>
    ''' Fires for every selection change, including those caused by ClearList and by LoadList
    ''' restoring the old value.
    ''' </summary>
    Private Sub cboTables_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTables.SelectedValueChanged
        OnTableNameChanged(New EventArgs())
    End Sub

    Private Sub cboTables_DroppingDown(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cboTables.DroppingDown
        LoadList()
    End Sub

End Class
