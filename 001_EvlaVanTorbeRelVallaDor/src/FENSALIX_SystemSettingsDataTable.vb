''' <summary>
''' Reads and writes system settings held in rows keyed by a code. The shared entry points get a
''' table from FENSALIXObjectFactory and hand off to overridable Inner methods, so a derived type
''' can change how lookup and update work. Reading loads the rows that match the code and converts
''' the stored string to the requested type. A row whose setting type code is "encrypted" is
''' decrypted on read and encrypted on write. Writing changes only an existing row, stamps the audit
''' fields and saves it.
''' </summary>
Public Class FENSALIX_SystemSettingsDataTable
    Inherits baseFENSALIX_SystemSettingsDataTable

    <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' The Boolean argument is never read. It only gives derived types a constructor that does not
    ''' carry the Obsolete warning.
    ''' </summary>
    Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
    End Sub

    Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)
    End Sub

    ''' <summary>
    ''' Untyped shortcut that is the same as calling the generic overload with T = String.
    ''' </summary>
    Public Shared Function GetSystemSetting(ByVal Code As String, Optional ByVal UserProps As FENSALIXUserProps = Nothing) As String
        Return GetSystemSetting(Of String)(Code, UserProps)
    End Function

    Public Shared Function GetSystemSetting(Of T)(ByVal Code As String, Optional UserProps As FENSALIXUserProps = Nothing) As T

        ' The factory-made instance is only used to reach the overridable inner method. That
        ' method builds and loads its own separate table.
        Return FENSALIXObjectFactory.CreateObject(Of FENSALIX_SystemSettingsDataTable).GetSystemSettingInner(Of T)(Code:=Code, UserProps:=UserProps)

    End Function

    Public Overridable Function GetSystemSettingInner(Of T)(ByVal Code As String, Optional UserProps As FENSALIXUserProps = Nothing) As T

        Dim Table As FENSALIX_SystemSettingsDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_SystemSettingsDataTable)()
        Table.UserProps = UserProps
        Dim DataView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(Table)
        DataView.Columns.AddAllColumns(False, False)
        DataView.Filters.SetColumnFilter(Table.CodeColumn, Code)
        Table.TableAdapter.Load(Table, DataView)

        ' Both no match and duplicate matches give Nothing, which is default(T). For example, T =
        ' Integer gives 0 and T = Boolean gives False, and neither can be told apart from a real
        ' stored value.
        If Table.Count = 1 Then
            Return GetSettingFromRow(Of T)(Table(0))
        Else
            Return Nothing
        End If

    End Function

    Public Overridable Function GetSettingFromRow(Of T)(ByVal Row As FENSALIX_SystemSettingsRow) As T

        ' Using the row's own table UserProps means the type lookup runs in the same user context
        ' as the load that produced the row.
        Dim UserProps = Row.Table.UserProps
        Dim Result As String
        ' Encrypted settings are read from EncryptedSetting, never from Value.
        If IsEncryptedSetting(Row, UserProps) Then
            Result = FENSALIXDataEncryption.AESDecryptString(Row.EncryptedSetting)
        Else
            Result = Row.Value
        End If

        Return FENSALIXDataTypeConverter.Convert(Of T)(Result)

    End Function

    ''' <summary>
    ''' Whether the row's setting type is "encrypted". The lowercase literal depends on the
    ''' lowercasing done in GetSystemSettingTypeName.
    ''' </summary>
    Private Shared Function IsEncryptedSetting(ByVal Row As FENSALIX_SystemSettingsRow, ByVal UserProps As FENSALIXUserProps) As Boolean
        Return Row.SystemSettingTypeID.HasValue AndAlso GetSystemSettingTypeName(Row.SystemSettingTypeID.Value, UserProps) = "encrypted"
    End Function

    ''' <summary>
    ''' Runs a separate query on each call. Returns the lowercased code of the matching type row, or
    ''' String.Empty when no row matches.
    ''' </summary>
    Public Shared Function GetSystemSettingTypeName(ByVal SystemSettingTypeID As Guid?, Optional ByVal UserProps As FENSALIXUserProps = Nothing) As String
        Dim SettingName = String.Empty
        Dim SystemSettingTypeTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_SystemSettingTypeDataTable)()
        SystemSettingTypeTable.UserProps = UserProps
        Dim SystemSettingTypeDataView = FENSALIXDataViewDataSet.CreateDataView(SystemSettingTypeTable)
        SystemSettingTypeDataView.Columns.EnsureColumnIsSelected(False, False, SystemSettingTypeTable.CodeColumn)
        SystemSettingTypeDataView.Filters.SetColumnFilter(SystemSettingTypeTable.SystemSettingTypeIDColumn, SystemSettingTypeID)
        SystemSettingTypeTable.TableAdapter.Load(SystemSettingTypeTable, SystemSettingTypeDataView)
        If SystemSettingTypeTable.Rows.Count > 0 Then
            ' Only the first row is read. Lowercasing makes a stored code such as "Encrypted"
            ' match the literal in IsEncryptedSetting.
            SettingName = Convert.ToString(SystemSettingTypeTable.Rows(0)("Code")).ToLower
        End If
        Return SettingName
    End Function

    Public Shared Sub UpdateSetting(Of T)(ByVal SettingCode As String, ByVal SettingValue As T, Optional ByVal UserProps As FENSALIXUserProps = Nothing)
        Dim Table = FENSALIXObjectFactory.CreateObject(Of FENSALIX_SystemSettingsDataTable)()
        ' UserProps has to be set before the inner call, because it drives both the type lookup
        ' and the audit user name.
        Table.UserProps = UserProps

        Table.UpdateSettingInner(SettingCode, SettingValue)
    End Sub

    Public Overridable Sub UpdateSettingInner(Of T)(ByVal SettingCode As String, ByVal SettingValue As T)
        With Me
            Dim DataView = FENSALIXDataViewDataSet.CreateDataView(Me)
            .AddColumnsForLoadingRowToEdit(DataView)
            DataView.Filters.SetColumnFilter(.CodeColumn, SettingCode)
            .Load(DataView)

            ' When no row has this code, nothing is inserted or saved.
            Dim SettingRow = .Select.FirstOrDefault

            If SettingRow IsNot Nothing Then
                ' Uses the same branch as GetSettingFromRow, so a value written here is read back
                ' from the same column.
                If IsEncryptedSetting(SettingRow, .UserProps) Then
                    SettingRow.EncryptedSetting = FENSALIXDataEncryption.AESEncryptString(FENSALIXDataTypeConverter.Convert(Of String)(SettingValue))
                Else
                    SettingRow.Value = FENSALIXDataTypeConverter.Convert(Of String)(SettingValue)
                End If
                SettingRow.LastModifiedDate = FENSALIXDateTimeLibrary.Now
                SettingRow.LastModifiedBy = FENSALIXAuthenticationLibrary.GetUserNameForAuditTrail(.UserProps)
                ' Validation stays switched off on this table instance after Save.
                .DisableDataValidation = True
                .Save()
            End If
        End With
    End Sub

End Class
