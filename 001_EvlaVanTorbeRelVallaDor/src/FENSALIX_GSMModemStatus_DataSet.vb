' Holds GSM modem status records in memory through a typed table, a row class that wraps each
' record, and an adapter that deletes every stored record. The table's constructor runs InitClass.
' InitClass reuses or creates thirteen columns, sets their metadata, makes ModemStatusID the
' primary key and then calls InitVars. The column accessors replace a cached column that no longer
' belongs to the table with a fresh lookup by name. Every row property goes through these
' accessors on each read and write. FindByModemStatusID depends on the key set up in InitClass and
' on NewRowFromBuilder producing the row class.
Option Strict On

Imports EvlaVan.TorbeRel.VallaDor.FENSALIXDataEnums
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

''' <summary>Represents a strongly typed in-memory cache of DataTable.</summary>
<Global.System.Diagnostics.DebuggerStepThrough()> _
Public Class baseFENSALIX_GSMModemStatusDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_GSMModemStatusRow, FENSALIX_GSMModemStatusDataTableAdapter)

    ''' <summary>
    ''' Each of these thirteen fields caches one column. InitClass fills them, and the accessors and
    ''' InitVars reassign them from the table's columns by name.
    ''' </summary>
    Private columnAvailableCredits As FENSALIXDataColumn

    Private columnFirmware As FENSALIXDataColumn

    Private columnIMEI As FENSALIXDataColumn

    Private columnIMSI As FENSALIXDataColumn

    Private columnLastChecked As FENSALIXDataColumn

    Private columnManufacturer As FENSALIXDataColumn

    Private columnModel As FENSALIXDataColumn

    Private columnModemStatusID As FENSALIXDataColumn

    Private columnNetwork As FENSALIXDataColumn

    Private columnOwnNumber As FENSALIXDataColumn

    Private columnSignalStrength As FENSALIXDataColumn

    Private columnStatusType As FENSALIXDataColumn

    Private columnTextToolsNetworkStatus As FENSALIXDataColumn

    ''' <summary>
    ''' Only forwards to the base handler, so column changes get no extra handling from this table.
    ''' </summary>
    Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub

    ''' <summary>
    ''' Friend, so only code in the same assembly can construct the table directly.
    ''' </summary>
    Friend Sub New()
        ' The table name goes to the base constructor first. InitClass then adds columns and the
        ' key to the table that already has that name.
        MyBase.New("FENSALIX_GSMModemStatus")
        Me.InitClass()
    End Sub

    Public Overrides ReadOnly Property DataSourceID As Guid
        Get
            ' A new Guid is parsed from the same fixed text on each call, so every call returns an
            ' equal value.
            Return New Guid("8e710d6f-d177-4f78-98d3-b39e7dbe8341")
        End Get
    End Property

    Public ReadOnly Property AvailableCreditsColumn As FENSALIXDataColumn
        Get
            ' The cached column is looked up again by name when it is unset or no longer
            ' belongs to this table. The other accessors follow the same rule.
            If (Me.columnAvailableCredits Is Nothing OrElse columnAvailableCredits.Table IsNot Me) Then
                ' Every accessor calls FindColumn with True. InitClass calls it with False and
                ' checks for a Nothing result itself.
                Me.columnAvailableCredits = MyBase.FindColumn("AvailableCredits", True)
            End If
            ' The row properties call this accessor on every get and set, so the check above runs
            ' on each cell access.
            Return Me.columnAvailableCredits
        End Get
    End Property

    Public ReadOnly Property FirmwareColumn As FENSALIXDataColumn
        Get
            If (Me.columnFirmware Is Nothing OrElse columnFirmware.Table IsNot Me) Then
                Me.columnFirmware = MyBase.FindColumn("Firmware", True)
            End If
            Return Me.columnFirmware
        End Get
    End Property

    Public ReadOnly Property IMEIColumn As FENSALIXDataColumn
        Get
            If (Me.columnIMEI Is Nothing OrElse columnIMEI.Table IsNot Me) Then
                Me.columnIMEI = MyBase.FindColumn("IMEI", True)
            End If
            Return Me.columnIMEI
        End Get
    End Property

    Public ReadOnly Property IMSIColumn As FENSALIXDataColumn
        Get
            If (Me.columnIMSI Is Nothing OrElse columnIMSI.Table IsNot Me) Then
                Me.columnIMSI = MyBase.FindColumn("IMSI", True)
            End If
            Return Me.columnIMSI
        End Get
    End Property

    Public ReadOnly Property LastCheckedColumn As FENSALIXDataColumn
        Get
            If (Me.columnLastChecked Is Nothing OrElse columnLastChecked.Table IsNot Me) Then
                Me.columnLastChecked = MyBase.FindColumn("LastChecked", True)
            End If
            Return Me.columnLastChecked
        End Get
    End Property

    Public ReadOnly Property ManufacturerColumn As FENSALIXDataColumn
        Get
            If (Me.columnManufacturer Is Nothing OrElse columnManufacturer.Table IsNot Me) Then
                Me.columnManufacturer = MyBase.FindColumn("Manufacturer", True)
            End If
            Return Me.columnManufacturer
        End Get
    End Property

    Public ReadOnly Property ModelColumn As FENSALIXDataColumn
        Get
            If (Me.columnModel Is Nothing OrElse columnModel.Table IsNot Me) Then
                Me.columnModel = MyBase.FindColumn("Model", True)
            End If
            Return Me.columnModel
        End Get
    End Property

    ''' <summary>
    ''' Like the other accessors, this looks the column up again by name when the field is
    ''' unset or belongs to another table.
    ''' </summary>
    Public ReadOnly Property ModemStatusIDColumn As FENSALIXDataColumn
        Get
            If (Me.columnModemStatusID Is Nothing OrElse columnModemStatusID.Table IsNot Me) Then
                Me.columnModemStatusID = MyBase.FindColumn("ModemStatusID", True)
            End If
            Return Me.columnModemStatusID
        End Get
    End Property

    Public ReadOnly Property NetworkColumn As FENSALIXDataColumn
        Get
            If (Me.columnNetwork Is Nothing OrElse columnNetwork.Table IsNot Me) Then
                Me.columnNetwork = MyBase.FindColumn("Network", True)
            End If
            Return Me.columnNetwork
        End Get
    End Property

    Public ReadOnly Property OwnNumberColumn As FENSALIXDataColumn
        Get
            If (Me.columnOwnNumber Is Nothing OrElse columnOwnNumber.Table IsNot Me) Then
                Me.columnOwnNumber = MyBase.FindColumn("OwnNumber", True)
            End If
            Return Me.columnOwnNumber
        End Get
    End Property

    Public ReadOnly Property SignalStrengthColumn As FENSALIXDataColumn
        Get
            If (Me.columnSignalStrength Is Nothing OrElse columnSignalStrength.Table IsNot Me) Then
                Me.columnSignalStrength = MyBase.FindColumn("SignalStrength", True)
            End If
            Return Me.columnSignalStrength
        End Get
    End Property

    ''' <summary>
    ''' As with ModemStatusIDColumn, the column is looked up again by name when the field is
    ''' unset or belongs to another table.
    ''' </summary>
    Public ReadOnly Property StatusTypeColumn As FENSALIXDataColumn
        Get
            If (Me.columnStatusType Is Nothing OrElse columnStatusType.Table IsNot Me) Then
                Me.columnStatusType = MyBase.FindColumn("StatusType", True)
            End If
            Return Me.columnStatusType
        End Get
    End Property

    Public ReadOnly Property TextToolsNetworkStatusColumn As FENSALIXDataColumn
        Get
            If (Me.columnTextToolsNetworkStatus Is Nothing OrElse columnTextToolsNetworkStatus.Table IsNot Me) Then
                Me.columnTextToolsNetworkStatus = MyBase.FindColumn("TextToolsNetworkStatus", True)
            End If
            Return Me.columnTextToolsNetworkStatus
        End Get
    End Property

    ''' <summary>
    ''' Looks each column up again by name in Columns and re-applies its DataSourceColumnID,
    ''' ColumnType and DBIsRequired. MaxLength, AutoIncrement and AllowDBNull are not re-applied
    ''' here. The whole block depends on the AvailableCredits field alone: the other twelve fields
    ''' are refreshed only when AvailableCredits no longer belongs to this table.
    ''' </summary>
    Public Overrides Sub InitVars()
        ' When InitClass has just created and added AvailableCredits, its Table is already this
        ' table, so the call at the end of InitClass skips this block.
        If (Me.columnAvailableCredits.Table IsNot Me) Then
            ' Columns with a name that is not present yields Nothing. Each assignment is therefore
            ' followed by a Nothing check before metadata is set.
            Me.columnAvailableCredits = CType(Columns("AvailableCredits"), FENSALIXDataColumn)
            If (Me.columnAvailableCredits IsNot Nothing) Then
                Me.columnAvailableCredits.DataSourceColumnID = New Guid("0f37b96f-2643-4591-9b27-6527c5e4b02d")
                ' Every column in this table gets this same ColumnType value, both here and in
                ' InitClass.
                Me.columnAvailableCredits.ColumnType = CType(1, ColumnType)
                Me.columnAvailableCredits.DBIsRequired = False
            End If
            ' From here on, each field is reassigned without checking whether its own Table is
            ' already this table.
            Me.columnFirmware = CType(Columns("Firmware"), FENSALIXDataColumn)
            If (Me.columnFirmware IsNot Nothing) Then
                Me.columnFirmware.DataSourceColumnID = New Guid("d2042b7d-51bd-484d-b30b-7051be0d05c8")
                Me.columnFirmware.ColumnType = CType(1, ColumnType)
                Me.columnFirmware.DBIsRequired = False
            End If
            Me.columnIMEI = CType(Columns("IMEI"), FENSALIXDataColumn)
            If (Me.columnIMEI IsNot Nothing) Then
                Me.columnIMEI.DataSourceColumnID = New Guid("3d8f5b7b-d16e-47c8-a9a8-101ce4a6a7dc")
                Me.columnIMEI.ColumnType = CType(1, ColumnType)
                Me.columnIMEI.DBIsRequired = False
            End If
            Me.columnIMSI = CType(Columns("IMSI"), FENSALIXDataColumn)
            If (Me.columnIMSI IsNot Nothing) Then
                Me.columnIMSI.DataSourceColumnID = New Guid("7add5323-7d2e-4557-88ea-67cd3c550d65")
                Me.columnIMSI.ColumnType = CType(1, ColumnType)
                Me.columnIMSI.DBIsRequired = False
            End If
            Me.columnLastChecked = CType(Columns("LastChecked"), FENSALIXDataColumn)
            If (Me.columnLastChecked IsNot Nothing) Then
                Me.columnLastChecked.DataSourceColumnID = New Guid("e4f008f1-ed5a-4e99-b8cf-d35a1e3e8468")
                Me.columnLastChecked.ColumnType = CType(1, ColumnType)
                Me.columnLastChecked.DBIsRequired = False
            End If
            Me.columnManufacturer = CType(Columns("Manufacturer"), FENSALIXDataColumn)
            If (Me.columnManufacturer IsNot Nothing) Then
                Me.columnManufacturer.DataSourceColumnID = New Guid("aca48972-17c3-4d77-a7d0-edb6841b369c")
                Me.columnManufacturer.ColumnType = CType(1, ColumnType)
                Me.columnManufacturer.DBIsRequired = False
            End If
            Me.columnModel = CType(Columns("Model"), FENSALIXDataColumn)
            If (Me.columnModel IsNot Nothing) Then
                Me.columnModel.DataSourceColumnID = New Guid("5e109cc7-3faf-43bb-a05b-bef34beda558")
                Me.columnModel.ColumnType = CType(1, ColumnType)
                Me.columnModel.DBIsRequired = False
            End If
            Me.columnModemStatusID = CType(Columns("ModemStatusID"), FENSALIXDataColumn)
            If (Me.columnModemStatusID IsNot Nothing) Then
                ' Each Guid here equals the one passed to the FENSALIXDataColumn constructor for
                ' the same column name in InitClass.
                Me.columnModemStatusID.DataSourceColumnID = New Guid("0d109fd5-d10f-443a-9987-2c2b120a47f9")
                Me.columnModemStatusID.ColumnType = CType(1, ColumnType)
                ' ModemStatusID and StatusType are the only two columns marked DBIsRequired True.
                ' The other eleven are False.
                Me.columnModemStatusID.DBIsRequired = True
            End If
            Me.columnNetwork = CType(Columns("Network"), FENSALIXDataColumn)
            If (Me.columnNetwork IsNot Nothing) Then
                Me.columnNetwork.DataSourceColumnID = New Guid("ade9f676-f931-47bb-b737-d7dd2d5f562c")
                Me.columnNetwork.ColumnType = CType(1, ColumnType)
                Me.columnNetwork.DBIsRequired = False
            End If
            Me.columnOwnNumber = CType(Columns("OwnNumber"), FENSALIXDataColumn)
            If (Me.columnOwnNumber IsNot Nothing) Then
                Me.columnOwnNumber.DataSourceColumnID = New Guid("21cd7180-f210-426c-8f1a-d3fab26cd5bc")
                Me.columnOwnNumber.ColumnType = CType(1, ColumnType)
                Me.columnOwnNumber.DBIsRequired = False
            End If
            Me.columnSignalStrength = CType(Columns("SignalStrength"), FENSALIXDataColumn)
            If (Me.columnSignalStrength IsNot Nothing) Then
                Me.columnSignalStrength.DataSourceColumnID = New Guid("b3637ef8-1c66-44f1-a2b8-39475bd862f3")
                Me.columnSignalStrength.ColumnType = CType(1, ColumnType)
                Me.columnSignalStrength.DBIsRequired = False
            End If
            Me.columnStatusType = CType(Columns("StatusType"), FENSALIXDataColumn)
            If (Me.columnStatusType IsNot Nothing) Then
                Me.columnStatusType.DataSourceColumnID = New Guid("76021b95-189b-43f5-938f-8d932635e79b")
                Me.columnStatusType.ColumnType = CType(1, ColumnType)
                Me.columnStatusType.DBIsRequired = True
            End If
            Me.columnTextToolsNetworkStatus = CType(Columns("TextToolsNetworkStatus"), FENSALIXDataColumn)
            If (Me.columnTextToolsNetworkStatus IsNot Nothing) Then
                Me.columnTextToolsNetworkStatus.DataSourceColumnID = New Guid("c3b8fb3d-9aa4-46df-8bde-166bdb96150b")
                Me.columnTextToolsNetworkStatus.ColumnType = CType(1, ColumnType)
                Me.columnTextToolsNetworkStatus.DBIsRequired = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs once from the constructor. For each column it first tries to reuse one found by name.
    ''' It builds a new FENSALIXDataColumn only when none is found, so the metadata settings inside
    ''' each If apply only to columns created here. The order of creation fixes the column order in
    ''' Columns.
    ''' </summary>
    Private Sub InitClass()
        Me.CanRemoveColumnsNotNeeded = True
        Me.columnAvailableCredits = MyBase.FindColumn("AvailableCredits", False)
        If (Me.columnAvailableCredits Is Nothing) Then
            ' New columns are element-mapped and have no expression (Nothing). Each gets the
            ' source Guid that InitVars also writes to DataSourceColumnID for this name.
            Me.columnAvailableCredits = New FENSALIXDataColumn("AvailableCredits", GetType(String), Nothing, Global.System.Data.MappingType.Element, New Guid("0f37b96f-2643-4591-9b27-6527c5e4b02d"))
            ' The column is added to Columns before its metadata is set, so its Table is this
            ' table when ColumnType and the other settings are assigned.
            Me.Columns.Add(Me.columnAvailableCredits)
            Me.columnAvailableCredits.ColumnType = CType(1, ColumnType)
            Me.columnAvailableCredits.DBIsRequired = False
            ' MaxLength limits string values; a longer string is rejected by the DataColumn when
            ' assigned. AvailableCredits and TextToolsNetworkStatus allow 255 characters, and the
            ' other string columns allow 50.
            Me.columnAvailableCredits.MaxLength = 255
        End If
        Me.columnFirmware = MyBase.FindColumn("Firmware", False)
        If (Me.columnFirmware Is Nothing) Then
            Me.columnFirmware = New FENSALIXDataColumn("Firmware", GetType(String), Nothing, Global.System.Data.MappingType.Element, New Guid("d2042b7d-51bd-484d-b30b-7051be0d05c8"))
            Me.Columns.Add(Me.columnFirmware)
            Me.columnFirmware.ColumnType = CType(1, ColumnType)
            Me.columnFirmware.DBIsRequired = False
            Me.columnFirmware.MaxLength = 50
        End If
        Me.columnIMEI = MyBase.FindColumn("IMEI", False)
        If (Me.columnIMEI Is Nothing) Then
            Me.columnIMEI = New FENSALIXDataColumn("IMEI", GetType(String), Nothing, Global.System.Data.MappingType.Element, New Guid("3d8f5b7b-d16e-47c8-a9a8-101ce4a6a7dc"))
            Me.Columns.Add(Me.columnIMEI)
            Me.columnIMEI.ColumnType = CType(1, ColumnType)
            Me.columnIMEI.DBIsRequired = False
            Me.columnIMEI.MaxLength = 50
        End If
        Me.columnIMSI = MyBase.FindColumn("IMSI", False)
        If (Me.columnIMSI Is Nothing) Then
            Me.columnIMSI = New FENSALIXDataColumn("IMSI", GetType(String), Nothing, Global.System.Data.MappingType.Element, New Guid("7add5323-7d2e-4557-88ea-67cd3c550d65"))
            Me.Columns.Add(Me.columnIMSI)
            Me.columnIMSI.ColumnType = CType(1, ColumnType)
            Me.columnIMSI.DBIsRequired = False
            Me.columnIMSI.MaxLength = 50
        End If
        Me.columnLastChecked = MyBase.FindColumn("LastChecked", False)
        If (Me.columnLastChecked Is Nothing) Then
            ' LastChecked is a Date column, so no MaxLength is set. The row exposes it as Date?.
            Me.columnLastChecked = New FENSALIXDataColumn("LastChecked", GetType(Date), Nothing, Global.System.Data.MappingType.Element, New Guid("e4f008f1-ed5a-4e99-b8cf-d35a1e3e8468"))
            Me.Columns.Add(Me.columnLastChecked)
            Me.columnLastChecked.ColumnType = CType(1, ColumnType)
            Me.columnLastChecked.DBIsRequired = False
        End If
        Me.columnManufacturer = MyBase.FindColumn("Manufacturer", False)
        If (Me.columnManufacturer Is Nothing) Then
            Me.columnManufacturer = New FENSALIXDataColumn("Manufacturer", GetType(String), Nothing, Global.System.Data.MappingType.Element, New Guid("aca48972-17c3-4d77-a7d0-edb6841b369c"))
            Me.Columns.Add(Me.columnManufacturer)
            Me.columnManufacturer.ColumnType = CType(1, ColumnType)
            Me.columnManufacturer.DBIsRequired = False
            Me.columnManufacturer.MaxLength = 50
        End If
        Me.columnModel = MyBase.FindColumn("Model", False)
        If (Me.columnModel Is Nothing) Then
            Me.columnModel = New FENSALIXDataColumn("Model", GetType(String), Nothing, Global.System.Data.MappingType.Element, New Guid("5e109cc7-3faf-43bb-a05b-bef34beda558"))
            Me.Columns.Add(Me.columnModel)
            Me.columnModel.ColumnType = CType(1, ColumnType)
            Me.columnModel.DBIsRequired = False
            Me.columnModel.MaxLength = 50
        End If
        Me.columnModemStatusID = MyBase.FindColumn("ModemStatusID", False)
        If (Me.columnModemStatusID Is Nothing) Then
            ' The key column is Integer, while the row property exposes it as Integer?.
            Me.columnModemStatusID = New FENSALIXDataColumn("ModemStatusID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element, New Guid("0d109fd5-d10f-443a-9987-2c2b120a47f9"))
            Me.Columns.Add(Me.columnModemStatusID)
            Me.columnModemStatusID.ColumnType = CType(1, ColumnType)
            Me.columnModemStatusID.DBIsRequired = True
            ' AutoIncrement assigns the key when a row is added to the table, so callers need not
            ' set ModemStatusID on new rows.
            Me.columnModemStatusID.AutoIncrement = True
            ' With seed -1 and step -1, the first row added gets -1, the second -2, the third -3.
            ' Keys made in memory stay negative and therefore apart from any positive key values.
            Me.columnModemStatusID.AutoIncrementSeed = -1
            Me.columnModemStatusID.AutoIncrementStep = -1
            ' AllowDBNull False is set on this column only, so a row without a key cannot be
            ' stored in the table.
            Me.columnModemStatusID.AllowDBNull = False
        End If
        Me.columnNetwork = MyBase.FindColumn("Network", False)
        If (Me.columnNetwork Is Nothing) Then
            Me.columnNetwork = New FENSALIXDataColumn("Network", GetType(String), Nothing, Global.System.Data.MappingType.Element, New Guid("ade9f676-f931-47bb-b737-d7dd2d5f562c"))
            Me.Columns.Add(Me.columnNetwork)
            Me.columnNetwork.ColumnType = CType(1, ColumnType)
            Me.columnNetwork.DBIsRequired = False
            Me.columnNetwork.MaxLength = 50
        End If
        Me.columnOwnNumber = MyBase.FindColumn("OwnNumber", False)
        If (Me.columnOwnNumber Is Nothing) Then
            Me.columnOwnNumber = New FENSALIXDataColumn("OwnNumber", GetType(String), Nothing, Global.System.Data.MappingType.Element, New Guid("21cd7180-f210-426c-8f1a-d3fab26cd5bc"))
            Me.Columns.Add(Me.columnOwnNumber)
            Me.columnOwnNumber.ColumnType = CType(1, ColumnType)
            Me.columnOwnNumber.DBIsRequired = False
            Me.columnOwnNumber.MaxLength = 50
        End If
        Me.columnSignalStrength = MyBase.FindColumn("SignalStrength", False)
        If (Me.columnSignalStrength Is Nothing) Then
            ' SignalStrength is a Byte column, so a stored value lies between 0 and 255. The row
            ' exposes it as Byte?.
            Me.columnSignalStrength = New FENSALIXDataColumn("SignalStrength", GetType(Byte), Nothing, Global.System.Data.MappingType.Element, New Guid("b3637ef8-1c66-44f1-a2b8-39475bd862f3"))
            Me.Columns.Add(Me.columnSignalStrength)
            Me.columnSignalStrength.ColumnType = CType(1, ColumnType)
            Me.columnSignalStrength.DBIsRequired = False
        End If
        Me.columnStatusType = MyBase.FindColumn("StatusType", False)
        If (Me.columnStatusType Is Nothing) Then
            ' StatusType is stored as Integer. The row exposes it as the nullable ModemStatusType
            ' enum, converted on each read.
            Me.columnStatusType = New FENSALIXDataColumn("StatusType", GetType(Integer), Nothing, Global.System.Data.MappingType.Element, New Guid("76021b95-189b-43f5-938f-8d932635e79b"))
            Me.Columns.Add(Me.columnStatusType)
            Me.columnStatusType.ColumnType = CType(1, ColumnType)
            Me.columnStatusType.DBIsRequired = True
        End If
        Me.columnTextToolsNetworkStatus = MyBase.FindColumn("TextToolsNetworkStatus", False)
        If (Me.columnTextToolsNetworkStatus Is Nothing) Then
            Me.columnTextToolsNetworkStatus = New FENSALIXDataColumn("TextToolsNetworkStatus", GetType(String), Nothing, Global.System.Data.MappingType.Element, New Guid("c3b8fb3d-9aa4-46df-8bde-166bdb96150b"))
            Me.Columns.Add(Me.columnTextToolsNetworkStatus)
            Me.columnTextToolsNetworkStatus.ColumnType = CType(1, ColumnType)
            Me.columnTextToolsNetworkStatus.DBIsRequired = False
            Me.columnTextToolsNetworkStatus.MaxLength = 255
        End If
        ' The True argument makes this constraint the table's primary key on ModemStatusID;
        ' Rows.Find in FindByModemStatusID needs that key. The constraint also rejects a second
        ' row with a ModemStatusID already in the table. It is added whether the key column was
        ' reused or created above.
        Me.Constraints.Add(New Global.System.Data.UniqueConstraint("PK_FENSALIX_GSMModemStatus", New Global.System.Data.DataColumn() {Me.columnModemStatusID}, True))
        ' InitVars runs last, after all thirteen columns exist in Columns, so its lookups by name
        ' can find them.
        Me.InitVars()
    End Sub

    ''' <summary>
    ''' Every row built by this table is a FENSALIX_GSMModemStatusRow, and the cast in
    ''' FindByModemStatusID relies on that.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
        Return New FENSALIX_GSMModemStatusRow(builder)
    End Function

    Public Function FindByModemStatusID(ByVal ModemStatusID As Integer) As FENSALIX_GSMModemStatusRow
        ' Rows.Find searches by the primary key set in InitClass and returns Nothing when no row
        ' matches; the cast then yields Nothing as well. Example: with rows keyed -1 and -2,
        ' passing -2 returns the second row and passing 5 returns Nothing.
        Return CType(Me.Rows.Find(New Object() {ModemStatusID}), FENSALIX_GSMModemStatusRow)
    End Function
End Class

''' <summary>
''' Typed wrapper over one table row. The table's NewRowFromBuilder creates instances through the
''' Protected Friend constructor. Each property finds its column through the table accessor on every
''' call instead of keeping its own column reference.
''' </summary>
<Global.System.Diagnostics.DebuggerStepThrough()> _
Public Class FENSALIX_GSMModemStatusRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_GSMModemStatusDataTable)

    Protected Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
        ' The builder comes from the table, which ties the row to that table before any property
        ' is used.
        MyBase.New(rb)
    End Sub

    ''' <summary>
    ''' Every property reads through FENSALIXDataTypeConverter and writes through
    ''' FENSALIXDataSetLibrary.SetRowItemData; none of them sets the cell directly.
    ''' </summary>
    Public Property AvailableCredits As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.AvailableCreditsColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.AvailableCreditsColumn, value)
        End Set
    End Property

    Public Property Firmware As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.FirmwareColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.FirmwareColumn, value)
        End Set
    End Property

    Public Property IMEI As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.IMEIColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IMEIColumn, value)
        End Set
    End Property

    Public Property IMSI As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.IMSIColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IMSIColumn, value)
        End Set
    End Property

    Public Property LastChecked As Date?
        Get
            ' The converter turns the stored Date value into Date?.
            Return FENSALIXDataTypeConverter.Convert(Of Date?)(Me.GetItemData(Me.Table.LastCheckedColumn))
        End Get
        Set(ByVal value As Date?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.LastCheckedColumn, value)
        End Set
    End Property

    Public Property Manufacturer As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ManufacturerColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ManufacturerColumn, value)
        End Set
    End Property

    Public Property Model As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ModelColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ModelColumn, value)
        End Set
    End Property

    Public Property ModemStatusID As Integer?
        Get
            ' The column disallows DBNull in the table, but the property type is Integer?. New
            ' rows still get a negative key from the auto-increment settings in InitClass.
            Return FENSALIXDataTypeConverter.Convert(Of Integer?)(Me.GetItemData(Me.Table.ModemStatusIDColumn))
        End Get
        Set(ByVal value As Integer?)
            ' A key written here must not equal another row's key, or the primary key constraint
            ' added in InitClass rejects it.
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ModemStatusIDColumn, value)
        End Set
    End Property

    Public Property Network As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.NetworkColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.NetworkColumn, value)
        End Set
    End Property

    Public Property OwnNumber As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.OwnNumberColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.OwnNumberColumn, value)
        End Set
    End Property

    Public Property SignalStrength As Byte?
        Get
            ' The converter turns the stored Byte into Byte?, so the 0 to 255 range of the column
            ' carries over to the property.
            Return FENSALIXDataTypeConverter.Convert(Of Byte?)(Me.GetItemData(Me.Table.SignalStrengthColumn))
        End Get
        Set(ByVal value As Byte?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.SignalStrengthColumn, value)
        End Set
    End Property

    Public Property StatusType As ModemStatusType?
        Get
            ' The column holds an Integer. The converter maps it to ModemStatusType? on read, and
            ' the setter hands the enum value to SetRowItemData, which writes it into that Integer
            ' column.
            Return FENSALIXDataTypeConverter.Convert(Of ModemStatusType?)(Me.GetItemData(Me.Table.StatusTypeColumn))
        End Get
        Set(ByVal value As ModemStatusType?)
            ' Setting this column writes through the same library call as every other property, so
            ' any checks SetRowItemData applies also apply here.
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.StatusTypeColumn, value)
        End Set
    End Property

    Public Property TextToolsNetworkStatus As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.TextToolsNetworkStatusColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.TextToolsNetworkStatusColumn, value)
        End Set
    End Property
End Class

''' <summary>Represents the connection and commands used to retrieve and save data.</summary>
Public Class FENSALIX_GSMModemStatusDataTableAdapter
    Inherits DataAccess.FENSALIXDataTableAdapter

    ''' <summary>
    ''' Only calls the base constructor. UserProps, used by EmptyTable, comes from
    ''' FENSALIXDataTableAdapter.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Deletes every row of _FENSALIX_GSMModemStatus in the database at once, with no filter.
    ''' Rows already loaded into a DataTable are not touched by this call.
    ''' </summary>
    Public Sub EmptyTable()
        ' The stored table name carries a leading underscore, unlike the DataTable name
        ' FENSALIX_GSMModemStatus.
        Dim dcp As New DataAccess.FENSALIXDataCommandParameters("DELETE FROM _FENSALIX_GSMModemStatus", CommandType.Text, "_FENSALIX_GSMModemStatus", UserProps)
        ' Sends the DELETE as plain text through DataCommandLibrary. The parameters carry the
        ' stored table name and UserProps from the base adapter.
        DataCommandLibrary.CommandExecute(dcp)
    End Sub

End Class
