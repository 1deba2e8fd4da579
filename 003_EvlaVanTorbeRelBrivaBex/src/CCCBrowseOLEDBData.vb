' Shows the rows returned by an OLE DB source in an unbound grid, with a panel for load errors.
' Initialise must run first to build the connection library; LoadData then opens a connection,
' LoadGrid reads the rows, and the connection is closed whatever the outcome. Exceptions pass up
' to OnLoad or the option handler, which show them through DisplayErrorMessage. The
' optShowTopRecords option chooses between the first 100 rows and all rows, and changing it
' reloads the grid.
Imports System.Data.OleDb
Imports EvlaVan.TorbeRel.VallaDor
Public Class CCCBrowseOLEDBData
    Inherits CCCbaseForm

    Private m_ConnectionType As CCCOLEDBBaseConnectionType = Nothing
    Private m_ParameterType As CCCOLEDBConnectionLibrary.ParameterTypeEnum = Nothing
    Private m_strParameter As String = ""
    Private m_OLEDBConLib As CCCOLEDBConnectionLibrary = Nothing

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_ConnectionType = Nothing
        BrivaBexStandardAppearanceLibrary.SetStandardGridProperties(Me.grdData)
    End Sub

    Private Sub CheckIsInitialised()
        CCCCheck.CheckCondition(m_ConnectionType IsNot Nothing, "Initialise() has not been called")
    End Sub

    ''' <summary>
    ''' A Nothing parameter is stored as an empty string. The connection type is assigned last, and
    ''' CheckIsInitialised tests only that field.
    ''' </summary>
    Public Sub Initialise(ByVal ConnectionType As CCCOLEDBBaseConnectionType, ByVal ParameterType As CCCOLEDBConnectionLibrary.ParameterTypeEnum, ByVal strParameter As String)
        CCCCheck.CheckNotNothing(ConnectionType, "ConnectionType")
        If strParameter Is Nothing Then
            strParameter = ""
        End If
        m_strParameter = strParameter

        m_ParameterType = ParameterType
        m_OLEDBConLib = New CCCOLEDBConnectionLibrary(ConnectionType)
        m_OLEDBConLib.SourceType = ParameterType
        m_OLEDBConLib.Source = strParameter
        m_ConnectionType = ConnectionType
        Me.ClearErrorMessage()
    End Sub

    ''' <summary>
    ''' Exceptions from LoadGrid still pass to the caller, but the Finally block closes the
    ''' connection first.
    ''' </summary>
    Private Sub LoadData()
        Me.CheckIsInitialised()
        Dim con As OleDbConnection = Nothing
        Try

            con = m_OLEDBConLib.CreateOLEDBConnection
            Me.LoadGrid(con)

        Finally
            m_OLEDBConLib.CloseConnectionIfOpen(con)
        End Try
    End Sub

    Private Sub ClearErrorMessage()
        pnlLoadingData.Visible = False
    End Sub

    Private Sub ClearGrid()
        grdData.ClearItems()
        grdData.RootTable.Columns.Clear()
    End Sub

    ''' <summary>
    ''' GetValues returns how many fields it copied into the array, and the check raises an error if
    ''' that is fewer than FieldCount.
    ''' </summary>
    Private Function OLEDBReaderToArray(ByVal rdr As OleDbDataReader) As Object()
        CCCCheck.CheckNotNothing(rdr, "OleDbDataReader")
        Dim values(rdr.FieldCount - 1) As Object
        Dim count As Integer = rdr.GetValues(values)
        CCCCheck.CheckCondition(count = rdr.FieldCount, "The field count was '{0}' however the number of returned values was '{1}'", rdr.FieldCount, count)
        Return values
    End Function

    Private Sub LoadGrid(ByVal con As OleDbConnection)
        CCCCheck.CheckNotNothing(con, "con")
        Me.ClearGrid()

        ' Columns are rebuilt from the reader's field names on each load, because ClearGrid
        ' removed the previous columns.
        Dim oleDBReader As OleDbDataReader = m_OLEDBConLib.CreateOLEDBCommandForData(con).ExecuteReader
        Try
            For i As Integer = 0 To oleDBReader.FieldCount - 1
                grdData.RootTable.Columns.Add(oleDBReader.GetName(i)).BoundMode = Janus.Windows.GridEX.ColumnBoundMode.Unbound
            Next
            Dim rowCounter As Integer = 0
            ' A limit of 0 means no limit; e.g. with the option checked and 250 source rows, the
            ' loop stops at 100 and the label reads "100 Records loaded".
            Dim MaxRows As Integer = 0
            If Me.optShowTopRecords.Checked Then
                MaxRows = 100
            End If
            While oleDBReader.Read
                grdData.AddItem(OLEDBReaderToArray(oleDBReader))
                rowCounter += 1
                If MaxRows > 0 Then
                    If rowCounter = MaxRows Then
                        Exit While
                    End If
                End If
            End While

            If rowCounter = 1 Then
                lblRecordCount.Text = "1 Record loaded"
            Else
                lblRecordCount.Text = rowCounter & " Records loaded"
            End If

        Finally
            m_OLEDBConLib.CloseDataReaderIfOpen(oleDBReader)
        End Try

    End Sub

    Private Sub DisplayErrorMessage(ByVal ex As Exception)
        CCCCheck.CheckNotNothing(ex, "ex")
        lblLoadingDataHeading.Text = "Error Loading Data"
        ' Without an inner exception only the outer message is shown; otherwise the whole chain is
        ' listed, outer first, e.g. " - A" then " - B".
        If ex.InnerException Is Nothing Then
            lblLoadingData.Text = ex.Message
        Else
            Dim str As New System.Text.StringBuilder
            str.AppendLine("The following errors occurred while loading the data:")
            str.AppendLine()
            Dim innerEx As Exception = ex
            While innerEx IsNot Nothing
                str.Append(" - ")
                str.AppendLine(innerEx.Message)
                innerEx = innerEx.InnerException
            End While
            lblLoadingData.Text = str.ToString
        End If

        pnlLoadingData.Visible = True
        Me.ClearGrid()
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        Try
            ' The option is set before the handler is attached, so this line does not start a
            ' second load. If the first load throws, the AddHandler line is skipped.
            optShowTopRecords.Checked = True
            Me.LoadData()
            AddHandler optShowTopRecords.CheckedChanged, AddressOf optShowTopRecords_CheckedChanged
        Catch ex As Exception
            Me.DisplayErrorMessage(ex)
        End Try
    End Sub

    Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs both when the option becomes checked and when it becomes unchecked, reloading with or
    ''' without the 100-row limit.
    ''' </summary>
    Private Sub optShowTopRecords_CheckedChanged(sender As System.Object, e As System.EventArgs)
        Try
            Me.ClearErrorMessage()
            Me.LoadData()
        Catch ex As Exception
            Me.DisplayErrorMessage(ex)
        End Try
    End Sub
End Class
