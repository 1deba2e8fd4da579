' Exposes each column of a recent-record table as a typed row property, and loads and saves that
' table so that it keeps only the records it needs. Every getter converts the raw item with
' CCCDataTypeConverter and every setter writes through CCCDataSetLibrary.SetRowItemData. The
' adapter's Save prunes the table with RemoveUnneededRecords, either before or after the base save
' depending on CCCRecentRecordLibrary.DeleteUnneededItemsFromDatabase. It then accepts changes and
' stamps m_dtRecentRecordsLastSaved. Load can narrow the query to the current user and a minimum
' date, and trim the result to the maximum count, before it stamps the same field.
Option Infer On

Imports EvlaVan.TorbeRel.VallaDor.DataAccess
Imports System.Linq

''' <summary>
''' Represents strongly named DataRow class.
''' </summary>
<Diagnostics.DebuggerStepThrough()> _
Public Class CCC_RecentRecordRow
    Inherits FENSALIXTypedDataRowBase(Of CCC_RecentRecordDataTable)
    ''' <summary>
    ''' Takes the DataRowBuilder that the owning DataTable supplies when it creates rows and passes
    ''' it to the base row.
    ''' </summary>
    Protected Friend Sub New(ByVal rb As DataRowBuilder)
        MyBase.New(rb)
    End Sub

    Public Property DataSource() As String
        Get
            ' Reads the raw item for its column and converts it to the property type; every
            ' property below follows this same get/set pattern, differing only in column and type.
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Table.DataSourceColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Table.DataSourceColumn, value)
        End Set
    End Property

    Public Property [DataSourceID]() As System.Nullable(Of Global.System.Guid)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Global.System.Guid))(Me.GetItemData(Table.DataSourceIDColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Global.System.Guid))
            CCCDataSetLibrary.SetRowItemData(Me, Table.DataSourceIDColumn, value)
        End Set
    End Property

    Public Property LastAccessed() As System.Nullable(Of Date)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Date))(Me.GetItemData(Table.LastAccessedColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            CCCDataSetLibrary.SetRowItemData(Me, Table.LastAccessedColumn, value)
        End Set
    End Property

    Public Property LastModifiedDate() As System.Nullable(Of Date)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Date))(Me.GetItemData(Table.LastModifiedDateColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            CCCDataSetLibrary.SetRowItemData(Me, Table.LastModifiedDateColumn, value)
        End Set
    End Property

    Public Property [PKKeyValue]() As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Table.PKKeyValueColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Table.PKKeyValueColumn, value)
        End Set
    End Property

    Public Property RecentRecordID() As System.Nullable(Of Global.System.Guid)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Global.System.Guid))(Me.GetItemData(Table.RecentRecordIDColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Global.System.Guid))
            CCCDataSetLibrary.SetRowItemData(Me, Table.RecentRecordIDColumn, value)
        End Set
    End Property

    Public Property RowDescription() As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Table.RowDescriptionColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Table.RowDescriptionColumn, value)
        End Set
    End Property

    Public Property SystemUserID() As System.Nullable(Of Global.System.Guid)
        Get
            Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Global.System.Guid))(Me.GetItemData(Table.SystemUserIDColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Global.System.Guid))
            CCCDataSetLibrary.SetRowItemData(Me, Table.SystemUserIDColumn, value)
        End Set
    End Property

    Public Property SystemUserName() As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Table.SystemUserNameColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Table.SystemUserNameColumn, value)
        End Set
    End Property
End Class

Public Class CCC_RecentRecordDataTableAdapter
    Inherits DataAccess.FENSALIXDataTableAdapter


    ''' <summary>
    ''' Left empty, so deleting recent records triggers no cleanup of related system data.
    ''' </summary>
    Public Overrides Sub DeleteRelatedSystemData(ByVal DeletedRows() As DataRow)

    End Sub

    Public Overrides Sub Save(data As CCCDataTable, rows() As System.Data.DataRow)

        Dim r As CCC_RecentRecordDataTable = CType(data, CCC_RecentRecordDataTable)

        ' When this setting is on, pruning runs before MyBase.Save, so any rows it changes are
        ' part of what the base save writes. Otherwise pruning runs after the save, and its
        ' changes are only committed in memory by AcceptChanges below.
        If CCCRecentRecordLibrary.DeleteUnneededItemsFromDatabase Then
            r.RemoveUnneededRecords(True, Nothing)
        End If

        ' Validation is switched off before the base save and is not switched back on in this
        ' method.
        r.DisableDataValidation = True
        MyBase.Save(data, rows)

        If Not CCCRecentRecordLibrary.DeleteUnneededItemsFromDatabase Then
            r.RemoveUnneededRecords(True, Nothing)
        End If

        ' Marks every remaining row unchanged, so a later save does not write these rows again.
        r.AcceptChanges()
        ' Records when the table was last in step with storage; Load sets the same field.
        r.m_dtRecentRecordsLastSaved = CCCDateTimeLibrary.Now

    End Sub

    Public Overrides Sub Load(data As CCCDataTable, dataView As FENSALIXDataViewDataSet, cmd As DataAccess.FENSALIXDataCommandParameters, StartRowIndex As Integer?, MaximumNumberOfRows As Integer?)

        Dim recentRecords As CCC_RecentRecordDataTable = CType(data, CCC_RecentRecordDataTable)

        If recentRecords.AlwaysRemoveUnneededRecordsWhenLoading Then
            ' bracket current filters
            If dataView.Filters.Count >= 1 Then
                dataView.Filters(0).StartBrackets = dataView.Filters(0).StartBrackets & "("
                dataView.Filters(dataView.Filters.Count - 1).EndBrackets = dataView.Filters(dataView.Filters.Count - 1).EndBrackets & ")"
            End If

            dataView.Filters.StartBracketBlock()

            ' When no oldest date is returned, only the current-user condition is added to the
            ' block.
            Dim DateOfOldRecordsAllowed As Date? = CCCRecentRecordLibrary.FindDateOfOldestRecordsAllowed()

            ' load records for current user only
            dataView.Filters.AddRow(LogicAndOr.And, recentRecords.SystemUserIDColumn, FilterOperator.OperatorEquals, data.GetCurrentSystemUserID(True), False)

            If DateOfOldRecordsAllowed IsNot Nothing Then
                ' load records no older than the oldest date allowed
                dataView.Filters.AddRow(LogicAndOr.And, recentRecords.LastAccessedColumn, FilterOperator.OperatorGreaterThanOrEquals, DateOfOldRecordsAllowed.Value, False)
            End If

            dataView.Filters.EndBracketBlock()

        End If

        MyBase.Load(data, dataView, cmd, StartRowIndex, MaximumNumberOfRows)

        If recentRecords.AlwaysRemoveUnneededRecordsWhenLoading Then
            ' Trims only when a positive maximum is configured and exceeded; for example, with a
            ' maximum of 20 and 25 loaded rows, the pruning runs. A maximum of 0 or less means no
            ' trim here.
            If CCCRecentRecordLibrary.MaxNumberOfRecentRecords > 0 AndAlso recentRecords.Count > CCCRecentRecordLibrary.MaxNumberOfRecentRecords Then
                recentRecords.RemoveUnneededRecords(False, Nothing)

                ' Accepts the pruning so the removed rows are not left as pending changes for a
                ' later Save.
                recentRecords.AcceptChanges()
            End If
        End If

        recentRecords.m_dtRecentRecordsLastSaved = CCCDateTimeLibrary.Now

    End Sub

End Class
