' Operational statistics keyed by Code. Each row holds a text Value, optional Low/High thresholds,
' the name of the value's data type, a Status with a message, and a last-updated expiry. Writers
' call the shared UpdateStatistic overloads, which all end in the nine-argument version. That
' version loads the row by Code, creates it if missing, overwrites its fields and saves. Readers
' load the table, for example with GetOperationalStatistics, then call
' GetRowsShowingCauseForConcern. That method stamps expiry and threshold warnings onto rows in
' memory and returns those not OK. UpdateSystemStatistics records database sizes using the shared
' default thresholds.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess
Imports System.Runtime.CompilerServices
Imports EvlaVan.TorbeRel.VallaDor.Logging
Public Class FENSALIX_OperationalStatisticDataTable
    Inherits baseFENSALIX_OperationalStatisticDataTable

    ''' <summary>
    ''' The shared defaults apply to every caller in the process. UpdateDatabaseSizeStatistics
    ''' passes them as thresholds: high 10000, and low starting as Nothing, which means no low
    ''' check.
    ''' </summary>
    Private Shared m_dblDefaultHighValue As Double? = 10000
    Private Shared m_dblDefaultLowValue As Double?


#Region "Constructors"

    <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The argument is ignored. It only gives a constructor signature that is not marked Obsolete.
    ''' </summary>
    Protected Sub New(ThisOverloadIgnoresObsoleteWarning As Boolean)
        MyBase.New()
    End Sub

#End Region

#Region " JustBuiltSelectCommandText "
    Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)
    End Sub
#End Region


#Region "Comment" '================================

    ''' ----------------------------------------------------------------------------
    ''' <summary>
    ''' Auditing needs to be off for this table.
    ''' </summary>
    ''' ----------------------------------------------------------------------------
    Public Overrides ReadOnly Property ShouldRecordAuditTrail As Boolean
        Get
            Return False
        End Get
    End Property

#End Region

#Region "GetOperationalStatistics" '================================

    ''' <summary>
    ''' Adds no filter rows, so the load returns whatever the default view with all columns selects.
    ''' Warnings are not applied until GetRowsShowingCauseForConcern is called.
    ''' </summary>
    Public Shared Function GetOperationalStatistics() As FENSALIX_OperationalStatisticDataTable

        Dim OperationalStatistics As FENSALIX_OperationalStatisticDataTable
        OperationalStatistics = CType(FENSALIXObjectFactory.CreateObject(Of FENSALIX_OperationalStatisticDataTable)(), FENSALIX_OperationalStatisticDataTable)

        Dim filter As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(OperationalStatistics, False)
        filter.Columns.AddAllColumns(False, False)

        OperationalStatistics.Load(filter)

        Return OperationalStatistics

    End Function

#End Region

#Region "ModifyRowBasedOnStatus" '================================

    ''' ----------------------------------------------------------------------------
    ''' <summary>
    ''' When we save the data we mark the row as OK, so we can tell if the 
    ''' application has stopped running.  When getting the row, we need
    ''' to check to see if the row has been updated recently and if not
    ''' then modify the Status to tell the user about this.
    ''' 
    ''' We also now check against LowValue and HighValues too.
    ''' </summary>
    ''' ----------------------------------------------------------------------------
    Private Sub ModifyRowBasedOnStatus(ByVal OriginalRow As FENSALIX_OperationalStatisticRow)

        FENSALIXCheck.CheckNotNothing(OriginalRow, "OriginalRow")

        Dim strWarningMessage As String = String.Empty
        If OriginalRow.HasExpired Then
            strWarningMessage = "Warning: Hasn't been updated recently"
        End If

        ' Len of an empty or Nothing string is 0, so a statistic without a high threshold skips
        ' this check entirely.
        If Len(OriginalRow.HighValue) > 0 Then

            Dim DataTypeForRow As Type = Me.GetDataTypeForRow(OriginalRow)

            ' Both sides are converted to the row's type so the comparison is by value. For
            ' example, with type Double, "9.5" against "10" gives no warning. As strings, "9.5"
            ' would sort above "10". If CurrentValue converts to Nothing, the check is skipped.
            Dim CurrentValue As IComparable = CType(FENSALIXDataTypeConverter.Convert(OriginalRow.Value, DataTypeForRow), IComparable)
            Dim HighValue As IComparable = CType(FENSALIXDataTypeConverter.Convert(OriginalRow.HighValue, DataTypeForRow), IComparable)

            If CurrentValue IsNot Nothing Then
                If CurrentValue.CompareTo(HighValue) > 0 Then
                    If Len(strWarningMessage) > 0 Then
                        strWarningMessage &= "; "
                    End If
                    strWarningMessage &= "Warning: Value above high threshold"
                End If
            End If
        End If
        ' The low check repeats the type lookup and conversion on its own, so either threshold can
        ' be set without the other.
        If Len(OriginalRow.LowValue) > 0 Then

            Dim DataTypeForRow As Type = Me.GetDataTypeForRow(OriginalRow)

            Dim CurrentValue As IComparable = CType(FENSALIXDataTypeConverter.Convert(OriginalRow.Value, DataTypeForRow), IComparable)
            Dim LowValue As IComparable = CType(FENSALIXDataTypeConverter.Convert(OriginalRow.LowValue, DataTypeForRow), IComparable)

            If CurrentValue IsNot Nothing Then
                If CurrentValue.CompareTo(LowValue) < 0 Then
                    If Len(strWarningMessage) > 0 Then
                        strWarningMessage &= "; "
                    End If
                    strWarningMessage &= "Warning: Value below low threshold"
                End If
            End If
        End If

        ' Warnings replace the message when the status is OK or no message exists. Otherwise they
        ' go in front of it. For example, an Error row with the message "Disk fail" that has
        ' expired becomes "Warning: Hasn't been updated recently; Disk fail".
        If Len(strWarningMessage) > 0 Then
            If OriginalRow.Status = OperationalStatisticStatus.OK _
                OrElse OriginalRow.IsNull(OriginalRow.Table.StatusMessageColumn) _
                OrElse Len(OriginalRow.StatusMessage) = 0 Then
                OriginalRow.StatusMessage = strWarningMessage
            Else
                OriginalRow.StatusMessage = strWarningMessage & "; " & OriginalRow.StatusMessage
            End If
            ' A row with a warning becomes Warning, except that Error is never lowered to Warning.
            If OriginalRow.Status <> OperationalStatisticStatus.Error Then
                OriginalRow.Status = OperationalStatisticStatus.Warning
            End If
        End If


    End Sub

#End Region

#Region "GetRowsShowingCauseForConcern" '================================

    ''' <summary>
    ''' This changes Status and StatusMessage on the table's own rows as it goes, and saves nothing.
    ''' Rows that are still OK after the checks are left out of the result.
    ''' </summary>
    Public Function GetRowsShowingCauseForConcern() As FENSALIX_OperationalStatisticRow()

        Dim listRows As New List(Of FENSALIX_OperationalStatisticRow)

        For Each OriginalRow As FENSALIX_OperationalStatisticRow In Me.Select
            Me.ModifyRowBasedOnStatus(OriginalRow)
            If OriginalRow.Status <> OperationalStatisticStatus.OK Then
                listRows.Add(OriginalRow)
            End If
        Next

        Return listRows.ToArray()

    End Function

#End Region

#Region "GetDataTypeForRow" '================================

    ''' <summary>
    ''' With no stored type name, values and thresholds are compared as strings.
    ''' </summary>
    Private Function GetDataTypeForRow(ByVal Row As FENSALIX_OperationalStatisticRow) As Type

        Dim DataTypeForRow As Type

        If Len(Row.CodeDataType) > 0 Then
            DataTypeForRow = FENSALIXFieldLibrary.FENSALIXConvertDataTypeFromString(Row.CodeDataType)
        Else
            DataTypeForRow = GetType(String)
        End If

        Return DataTypeForRow

    End Function

#End Region

#Region "UpdateStatistic" '================================

    ''' <summary>
    ''' Converts the value and thresholds to text and records GetType(T), so CodeDataType stores a
    ''' name such as Double. Later threshold checks convert back to that type. No expiry is set.
    ''' </summary>
    Public Shared Sub UpdateStatistic(Of T As Structure)(Code As String, Description As String, Value As T?, Status As OperationalStatisticStatus, StatusMessage As String, LowValue As T?, HighValue As T?)
        UpdateStatistic(Code, Description, FENSALIXDataTypeConverter.Convert(Of String)(Value), Status, StatusMessage, FENSALIXDataTypeConverter.Convert(Of String)(LowValue), FENSALIXDataTypeConverter.Convert(Of String)(HighValue), GetType(T))
    End Sub

    ''' <summary>
    ''' Thresholds are set only here, when the row is created.
    ''' </summary>
    Public Overridable Function NewStatisticRow(ByVal Code As String, ByVal LowValue As String, ByVal HighValue As String) As FENSALIX_OperationalStatisticRow

        Dim Row As FENSALIX_OperationalStatisticRow = MyBase.NewRow()

        Row.Code = Code
        Row.LowValue = LowValue
        Row.HighValue = HighValue

        MyBase.AddRow(Row)

        Return Row

    End Function


    Public Shared Sub UpdateStatistic(ByVal Code As String,
                                      ByVal Description As String,
                                      ByVal Value As String,
                                      ByVal Status As OperationalStatisticStatus,
                                      ByVal StatusMessage As String,
                                      ByVal LowValue As String,
                                      ByVal HighValue As String,
                                      ByVal DataType As Type,
                                      ByVal intLastUpdatedExpiresInMinutes As Integer?)

        Dim Statistics As FENSALIX_OperationalStatisticDataTable = DirectCast(FENSALIXObjectFactory.CreateObject(Of FENSALIX_OperationalStatisticDataTable)(), FENSALIX_OperationalStatisticDataTable)
        ' The single-primary-key view means Code is the key, so at most one row is expected back.
        Statistics.TableAdapter.Load(Statistics, FENSALIXDataViewDataSet.CreateDataViewForSinglePrimaryKey(Statistics, Code, True))
        Dim SysStat As FENSALIX_OperationalStatisticRow

        ' For an existing row the LowValue and HighValue arguments are not used. Its thresholds
        ' stay as they were when the row was first created.
        If Statistics.Count = 0 Then
            SysStat = Statistics.NewStatisticRow(Code, LowValue, HighValue)
        Else
            SysStat = Statistics.Item(0)
        End If
        SysStat.Description = Description
        SysStat.Value = FENSALIXDataTypeConverter.Convert(Of String)(Value)
        SysStat.Status = Status

        ' A column without a length limit has a MaxLength of -1, so the message is stored in full.
        ' Otherwise it is truncated to fit.
        Dim StatusMessageMaxLength As Integer = Statistics.StatusMessageColumn.MaxLength
        If StatusMessageMaxLength > 0 Then
            SysStat.StatusMessage = FENSALIXStringLibrary.TruncateText(StatusMessageMaxLength, StatusMessage, True)
        Else
            SysStat.StatusMessage = StatusMessage
        End If

        ' Stores the short type name, which GetDataTypeForRow later turns back into a Type through
        ' FENSALIXConvertDataTypeFromString.
        SysStat.CodeDataType = DataType.Name
        SysStat.LastUpdated = FENSALIXDateTimeLibrary.Now
        ' For example, LastUpdated 10:00 with 15 minutes gives an expiry of 10:15. Passing Nothing
        ' clears any earlier expiry.
        If intLastUpdatedExpiresInMinutes Is Nothing OrElse SysStat.LastUpdated Is Nothing Then
            SysStat.LastUpdatedExpiry = Nothing
        Else
            SysStat.LastUpdatedExpiry = SysStat.LastUpdated.Value.AddMinutes(intLastUpdatedExpiresInMinutes.Value)
        End If

        ' One save covers both cases: a row that was just added and an existing row that was
        ' changed.
        Statistics.TableAdapter.Save(Statistics)

    End Sub

    Public Shared Sub UpdateStatistic(
                        ByVal Code As String,
                        ByVal Description As String,
                        ByVal Value As String,
                        ByVal Status As OperationalStatisticStatus,
                        ByVal StatusMessage As String,
                        ByVal LowValue As String,
                        ByVal HighValue As String,
                        ByVal DataType As Type)

        ' Passes Nothing for the expiry, so statistics written through this overload never get an
        ' expiry time.
        UpdateStatistic(Code, Description, Value, Status, StatusMessage, LowValue, HighValue, DataType, Nothing)

    End Sub

    Public Shared Sub UpdateStatistic(ByVal Code As String,
                                      ByVal Description As String,
                     ByVal Value As String,
                     ByVal Status As OperationalStatisticStatus,
                     ByVal StatusMessage As String,
                                      ByVal intLastUpdatedExpiresInMinutes As Integer?)

        ' Records no thresholds and a String type, so only the expiry can raise a warning for this
        ' statistic.
        UpdateStatistic(Code, Description, Value, Status, StatusMessage, Nothing, Nothing, GetType(String), intLastUpdatedExpiresInMinutes)

    End Sub

    Public Shared Sub UpdateStatistic(ByVal Code As String,
                                      ByVal Description As String,
                 ByVal Value As String,
                 ByVal Status As OperationalStatisticStatus,
                 ByVal StatusMessage As String)

        ' No thresholds, String type and no expiry. Only an Error or Warning status given by the
        ' caller makes this row show in GetRowsShowingCauseForConcern.
        UpdateStatistic(Code, Description, Value, Status, StatusMessage, Nothing, Nothing, GetType(String))

    End Sub

#End Region

#Region "UpdateSystemStatistics" '================================

    'Updates every system data source
    Public Shared Sub UpdateSystemStatistics()

        ' Only databases flagged IsSystem get a size statistic. Other databases in the list are
        ' skipped.
        Dim arrDBInfos As FENSALIXDatabaseConnectInfo() = FENSALIXDatabaseConnectInfoList.GetDatabaseConnectInfos()

        For Each DBInfo As FENSALIXDatabaseConnectInfo In arrDBInfos

            If DBInfo.IsSystem Then
                UpdateDatabaseSizeStatistics(DBInfo)
            End If

        Next

    End Sub


    Public Shared Sub UpdateDatabaseSizeStatistics(ByVal DBInfo As FENSALIXDatabaseConnectInfo)

        Dim DBSize As CCCDBSize = FENSALIXDatabaseInfoLibrary.GetDatabaseSize(DBInfo)
        ' The code is the logical database name plus "Size", so each database keeps one row.
        ' Because thresholds are set only when a row is created, changing DefaultHighValue later
        ' does not affect rows that already exist.
        UpdateStatistic(Of Double)(DBInfo.LogicalDatabaseName & "Size",
                        DBInfo.DatabaseDescription & " database size in MB.",
                        DBSize.TotalSizeInMB,
                        OperationalStatisticStatus.OK,
                        "Size: " & DBSize.TotalSizeInMB.ToString() & " (Free space: " & DBSize.FreeSpaceSizeInMB.ToString() & ")",
                        FENSALIX_OperationalStatisticDataTable.DefaultLowValue,
                        FENSALIX_OperationalStatisticDataTable.DefaultHighValue)


    End Sub

#End Region

#Region "HighValue and LowValue" '================================

    Public Shared Property DefaultHighValue As Double?
        Get
            Return m_dblDefaultHighValue
        End Get
        Set(value As Double?)
            m_dblDefaultHighValue = value
        End Set
    End Property

    Public Shared Property DefaultLowValue As Double?
        Get
            Return m_dblDefaultLowValue
        End Get
        Set(value As Double?)
            m_dblDefaultLowValue = value
        End Set
    End Property

#End Region

#Region "RemoveOperationalStatistics" '================================

    Public Shared Sub RemoveOperationalStatistics(ByVal UserProps As FENSALIXUserProps, ParamArray Codes() As String)

        Dim OPS As FENSALIX_OperationalStatisticDataTable = DirectCast(FENSALIXObjectFactory.CreateObject(Of FENSALIX_OperationalStatisticDataTable)(), FENSALIX_OperationalStatisticDataTable)
        OPS.UserProps = UserProps

        Dim dv As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(OPS)
        ' Each code adds an Or filter on CodeColumn. With no codes, no filter rows are added and
        ' the delete runs with the view's default criteria.
        If Codes IsNot Nothing AndAlso Codes.Length > 0 Then
            For Each strCode As String In Codes
                dv.Filters.AddRow(LogicAndOr.[Or], OPS.CodeColumn, FilterOperator.OperatorEquals, strCode, False)
            Next
        End If

        OPS.TableAdapter.Delete(OPS, dv)

    End Sub

#End Region

    ''' <summary>
    ''' An empty override, so new rows get no defaults from metadata.
    ''' </summary>
    Public Overrides Sub DefaultValuesFromMetaData(ByVal Row As FENSALIXDataRow)

    End Sub

    ''' <summary>
    ''' Linked columns are never filled for these rows.
    ''' </summary>
    Public Overrides Sub SetLinkedColumns(ByVal Row As FENSALIXDataRow, ByVal ColumnsAlreadyLoaded() As CCCDataColumn, ByVal LinkedColumnsNeeded() As CCCDataColumn)

        ' Do not call base class

    End Sub


End Class
