Option Strict On
Option Explicit On

''' <summary>
'''Represents the strongly named DataTable class.
'''</summary>
Public Class CCC_LicenceDataTable
    Inherits baseCCC_LicenceDataTable

#Region "Handwritten portion"
    Private Shared _IgnorePermissions As Boolean

    Shared Sub New()
        IgnorePermissions = False
    End Sub

    <Obsolete("Use CCCObjectFactory to create this DataTable")>
    Public Sub New()
    End Sub
    Protected Sub New(ThisOverloadIgnoresObsoleteWarning As Boolean)
        MyBase.New
    End Sub

    Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)
    End Sub

    Public Shared Property IgnorePermissions As Boolean
        Get
            Return _IgnorePermissions
        End Get
        Set(value As Boolean)
            _IgnorePermissions = value
        End Set
    End Property

    Public Overrides ReadOnly Property DoesUserHaveAddPermission As Boolean
        Get
            Dim Result As Boolean
            Result = MyBase.DoesUserHaveAddPermission
            Return Result OrElse IgnorePermissions
        End Get
    End Property

    Public Overrides ReadOnly Property DoesUserHaveDeletePermission As Boolean
        Get
            Dim Result As Boolean
            Result = MyBase.DoesUserHaveDeletePermission
            Return Result OrElse IgnorePermissions
        End Get
    End Property

    Public Overrides ReadOnly Property DoesUserHaveEditPermission As Boolean
        Get
            Dim Result As Boolean
            Result = MyBase.DoesUserHaveEditPermission
            Return Result OrElse IgnorePermissions
        End Get
    End Property

    Public Overridable Function FindOrganisationDescription(strOrganisationCode As String) As String
        Return ""
    End Function

    Public Function CheckIfLicenceAlreadyExists(rowLicence As CCC_LicenceRow) As CCCBrokenRulesList
        Return CheckIfLicenceAlreadyExists(rowLicence, Nothing)
    End Function

    Public Overridable Function CheckIfLicenceAlreadyExists(rowLicence As CCC_LicenceRow,
                            LicencesToCheck As CCC_LicenceDataTable) As CCCBrokenRulesList
        CCCCheck.CheckNotNothing(rowLicence, "rowLicence")
        Dim BrokenRules As New CCCBrokenRulesList
        If LicencesToCheck Is Nothing Then
            LicencesToCheck = CCCObjectFactory.CreateObject(Of CCC_LicenceDataTable)
            Dim view As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(LicencesToCheck)
            view.Columns.AddDBColumns(True, False)
            view.Filters.SetColumnFilter(LicencesToCheck.ModuleCodeColumn, rowLicence.ModuleCode)
            LicencesToCheck.TableAdapter.Load(LicencesToCheck, view)
        End If
        Dim rowAlreadyExisting As CCC_LicenceRow
        rowAlreadyExisting = (From r In LicencesToCheck
                             Where String.Equals(r.ModuleCode, rowLicence.ModuleCode, StringComparison.OrdinalIgnoreCase)
                            ).FirstOrDefault()
        If rowAlreadyExisting IsNot Nothing Then
            BrokenRules.Add($"There is already a licence for the product '{rowLicence.ModuleDescription}'", EnforcementLevel.StrictEnforcement)
        End If
        Return BrokenRules
    End Function

    Public Shared Function LoadAllLicences() As CCC_LicenceDataTable
        Dim dt As CCC_LicenceDataTable = CCCObjectFactory.CreateObject(Of CCC_LicenceDataTable)
        Dim Licenceview As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(dt)
        Licenceview.Columns.AddAllColumns()
        dt.TableAdapter.Load(dt, Licenceview)
        Return dt
    End Function

#End Region

End Class

#Region "Base Generated CCC_LicenceDataTable and CCC_LicenceRow"
<System.Diagnostics.DebuggerStepThrough()> _
Public Class baseCCC_LicenceDataTable
    Inherits FENSALIXTypedDataTableBase(Of CCC_LicenceRow, CCC_LicenceDataTableAdapter)
    Private columnExpires As CCCDataColumn
    Private columnFormattedLicenceKey As CCCDataColumn
    Private columnIsModuleActive As CCCDataColumn
    Private columnIsValid As CCCDataColumn
    Private columnLastModifiedDate As CCCDataColumn
    Private columnLicenceID As CCCDataColumn
    Private columnLicenceKey As CCCDataColumn
    Private columnModuleCode As CCCDataColumn
    Private columnModuleDescription As CCCDataColumn
    Private columnOrganisationCode As CCCDataColumn
    Private columnOrganisationDescription As CCCDataColumn
    Private columnStatus As CCCDataColumn

	Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
		MyBase.OnColumnChanged(e)
	End Sub

	Friend Sub New()
		MyBase.New("CCC_Licence")
		Me.InitClass()
	End Sub

    Public Overrides ReadOnly Property DataSourceID As System.Guid
        Get
            Return New Guid("05ef3ce1-151b-4ab6-a933-b5911b61cd58")
        End Get
    End Property

    Public ReadOnly Property ExpiresColumn As CCCDataColumn
        Get
            If Me.columnExpires Is Nothing OrElse Me.columnExpires.Table IsNot Me Then
                Me.columnExpires = Me.FindColumn("Expires", True)
            End If
            Return Me.columnExpires
        End Get
    End Property

    Public ReadOnly Property FormattedLicenceKeyColumn As CCCDataColumn
        Get
            Return Me.columnFormattedLicenceKey
        End Get
    End Property

    Public ReadOnly Property IsModuleActiveColumn As CCCDataColumn
        Get
            If Me.columnIsModuleActive Is Nothing OrElse Me.columnIsModuleActive.Table IsNot Me Then
                Me.columnIsModuleActive = Me.FindColumn("IsModuleActive", True)
            End If
            Return Me.columnIsModuleActive
        End Get
    End Property

    Public ReadOnly Property IsValidColumn As CCCDataColumn
        Get
            If Me.columnIsValid Is Nothing OrElse Me.columnIsValid.Table IsNot Me Then
                Me.columnIsValid = Me.FindColumn("IsValid", True)
            End If
            Return Me.columnIsValid
        End Get
    End Property

    Public ReadOnly Property LastModifiedDateColumn As CCCDataColumn
        Get
            If Me.columnLastModifiedDate Is Nothing OrElse Me.columnLastModifiedDate.Table IsNot Me Then
                Me.columnLastModifiedDate = Me.FindColumn("LastModifiedDate", True)
            End If
            Return Me.columnLastModifiedDate
        End Get
    End Property

    Public ReadOnly Property LicenceIDColumn As CCCDataColumn
        Get
            Return Me.columnLicenceID
        End Get
    End Property

    Public ReadOnly Property LicenceKeyColumn As CCCDataColumn
        Get
            If Me.columnLicenceKey Is Nothing OrElse Me.columnLicenceKey.Table IsNot Me Then
                Me.columnLicenceKey = Me.FindColumn("LicenceKey", True)
            End If
            Return Me.columnLicenceKey
        End Get
    End Property

    Public ReadOnly Property ModuleCodeColumn As CCCDataColumn
        Get
            If Me.columnModuleCode Is Nothing OrElse Me.columnModuleCode.Table IsNot Me Then
                Me.columnModuleCode = Me.FindColumn("ModuleCode", True)
            End If
            Return Me.columnModuleCode
        End Get
    End Property

    Public ReadOnly Property ModuleDescriptionColumn As CCCDataColumn
        Get
            Return Me.columnModuleDescription
        End Get
    End Property

    Public ReadOnly Property OrganisationCodeColumn As CCCDataColumn
        Get
            If Me.columnOrganisationCode Is Nothing OrElse Me.columnOrganisationCode.Table IsNot Me Then
                Me.columnOrganisationCode = Me.FindColumn("OrganisationCode", True)
            End If
            Return Me.columnOrganisationCode
        End Get
    End Property

    Public ReadOnly Property OrganisationDescriptionColumn As CCCDataColumn
        Get
            Return Me.columnOrganisationDescription
        End Get
    End Property

    Public ReadOnly Property StatusColumn As CCCDataColumn
        Get
            If Me.columnStatus Is Nothing OrElse Me.columnStatus.Table IsNot Me Then
                Me.columnStatus = Me.FindColumn("Status", True)
            End If
            Return Me.columnStatus
        End Get
    End Property

	Public Overrides Sub InitVars()
		If Me.columnExpires.Table Is Me Then Exit Sub
		Me.columnExpires = CType(Me.Columns("Expires"), CCCDataColumn)
		If Not (Me.columnExpires Is Nothing) Then
            Me.columnExpires.DataSourceColumnID = New System.Guid("0c518fa5-a419-46da-80bb-bfb0ef271acc")
			Me.columnExpires.ColumnType = CType((ColumnType.ReadOnlyColumn), Nullable(Of ColumnType))
			Me.columnExpires.DBIsRequired = CType(False, Nullable(Of Boolean))
		End If
		Me.columnFormattedLicenceKey = CType(Me.Columns("FormattedLicenceKey"), CCCDataColumn)
		If Not (Me.columnFormattedLicenceKey Is Nothing) Then
            Me.columnFormattedLicenceKey.DataSourceColumnID = New System.Guid("c5f9b6fb-33d1-4ba9-86c5-6a0ee1879586")
			Me.columnFormattedLicenceKey.ColumnType = CType((ColumnType.ReadOnlyColumn), Nullable(Of ColumnType))
			Me.columnFormattedLicenceKey.DBIsRequired = CType(False, Nullable(Of Boolean))
		End If
		Me.columnIsModuleActive = CType(Me.Columns("IsModuleActive"), CCCDataColumn)
		If Not (Me.columnIsModuleActive Is Nothing) Then
            Me.columnIsModuleActive.DataSourceColumnID = New System.Guid("d9378dd1-0b29-4bbd-a5d2-5708710faa24")
			Me.columnIsModuleActive.ColumnType = CType((ColumnType.ReadOnlyColumn), Nullable(Of ColumnType))
			Me.columnIsModuleActive.DBIsRequired = CType(False, Nullable(Of Boolean))
		End If
		Me.columnIsValid = CType(Me.Columns("IsValid"), CCCDataColumn)
		If Not (Me.columnIsValid Is Nothing) Then
            Me.columnIsValid.DataSourceColumnID = New System.Guid("c678198a-8b20-44c4-a16b-c30c3d8191d2")
			Me.columnIsValid.ColumnType = CType((ColumnType.ReadOnlyColumn), Nullable(Of ColumnType))
			Me.columnIsValid.DBIsRequired = CType(False, Nullable(Of Boolean))
		End If
		Me.columnLastModifiedDate = CType(Me.Columns("LastModifiedDate"), CCCDataColumn)
		If Not (Me.columnLastModifiedDate Is Nothing) Then
            Me.columnLastModifiedDate.DataSourceColumnID = New System.Guid("cef2e9c9-74fa-4280-a9e5-e71a64ee7b12")
			Me.columnLastModifiedDate.ColumnType = CType((ColumnType.DBColumn), Nullable(Of ColumnType))
			Me.columnLastModifiedDate.DBIsRequired = CType(False, Nullable(Of Boolean))
		End If
		Me.columnLicenceID = CType(Me.Columns("LicenceID"), CCCDataColumn)
		If Not (Me.columnLicenceID Is Nothing) Then
            Me.columnLicenceID.DataSourceColumnID = New System.Guid("15c5bbc4-9be3-473a-a033-1e0f4c025115")
			Me.columnLicenceID.ColumnType = CType((ColumnType.DBColumn), Nullable(Of ColumnType))
			Me.columnLicenceID.DBIsRequired = CType(True, Nullable(Of Boolean))
		End If
		Me.columnLicenceKey = CType(Me.Columns("LicenceKey"), CCCDataColumn)
		If Not (Me.columnLicenceKey Is Nothing) Then
            Me.columnLicenceKey.DataSourceColumnID = New System.Guid("2c0ab502-eed8-46cf-ab24-646a9f3861f6")
			Me.columnLicenceKey.ColumnType = CType((ColumnType.DBColumn), Nullable(Of ColumnType))
			Me.columnLicenceKey.DBIsRequired = CType(False, Nullable(Of Boolean))
		End If
		Me.columnModuleCode = CType(Me.Columns("ModuleCode"), CCCDataColumn)
		If Not (Me.columnModuleCode Is Nothing) Then
            Me.columnModuleCode.DataSourceColumnID = New System.Guid("d2dbcb00-6b6f-4fc9-8455-6140ecc1b8a7")
			Me.columnModuleCode.ColumnType = CType((ColumnType.DBColumn), Nullable(Of ColumnType))
			Me.columnModuleCode.DBIsRequired = CType(False, Nullable(Of Boolean))
		End If
		Me.columnModuleDescription = CType(Me.Columns("ModuleDescription"), CCCDataColumn)
		If Not (Me.columnModuleDescription Is Nothing) Then
            Me.columnModuleDescription.DataSourceColumnID = New System.Guid("2d94b755-75c0-4135-96e3-f67bcc56637b")
			Me.columnModuleDescription.ColumnType = CType((ColumnType.DBColumn), Nullable(Of ColumnType))
			Me.columnModuleDescription.DBIsRequired = CType(False, Nullable(Of Boolean))
		End If
		Me.columnOrganisationCode = CType(Me.Columns("OrganisationCode"), CCCDataColumn)
		If Not (Me.columnOrganisationCode Is Nothing) Then
            Me.columnOrganisationCode.DataSourceColumnID = New System.Guid("c3b182a8-74e5-4edc-b486-b1306dbfe671")
			Me.columnOrganisationCode.ColumnType = CType((ColumnType.DBColumn), Nullable(Of ColumnType))
			Me.columnOrganisationCode.DBIsRequired = CType(False, Nullable(Of Boolean))
		End If
		Me.columnOrganisationDescription = CType(Me.Columns("OrganisationDescription"), CCCDataColumn)
		If Not (Me.columnOrganisationDescription Is Nothing) Then
            Me.columnOrganisationDescription.DataSourceColumnID = New System.Guid("89e99844-78d7-4efd-9251-35b6d956fd25")
			Me.columnOrganisationDescription.ColumnType = CType((ColumnType.DBColumn), Nullable(Of ColumnType))
			Me.columnOrganisationDescription.DBIsRequired = CType(False, Nullable(Of Boolean))
		End If
		Me.columnStatus = CType(Me.Columns("Status"), CCCDataColumn)
		If Not (Me.columnStatus Is Nothing) Then
            Me.columnStatus.DataSourceColumnID = New System.Guid("8f0ed3fe-f061-4467-9c61-a85174815335")
			Me.columnStatus.ColumnType = CType((ColumnType.ReadOnlyColumn), Nullable(Of ColumnType))
			Me.columnStatus.DBIsRequired = CType(False, Nullable(Of Boolean))
		End If
	End Sub

	Private Sub InitClass()
		Me.CanRemoveColumnsNotNeeded = True
		Me.columnExpires = New CCCDataColumn("Expires", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("0c518fa5-a419-46da-80bb-bfb0ef271acc"))
		Me.Columns.Add(Me.columnExpires)
		Me.columnExpires.ColumnType = CType((ColumnType.ReadOnlyColumn), Nullable(Of ColumnType))
		Me.columnExpires.DBIsRequired = CType(False, Nullable(Of Boolean))
		Me.columnExpires.MaxLength = 4000
		Me.columnFormattedLicenceKey = New CCCDataColumn("FormattedLicenceKey", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("c5f9b6fb-33d1-4ba9-86c5-6a0ee1879586"))
		Me.Columns.Add(Me.columnFormattedLicenceKey)
		Me.columnFormattedLicenceKey.ColumnType = CType((ColumnType.ReadOnlyColumn), Nullable(Of ColumnType))
		Me.columnFormattedLicenceKey.DBIsRequired = CType(False, Nullable(Of Boolean))
		Me.columnFormattedLicenceKey.MaxLength = 4000
		Me.columnIsModuleActive = New CCCDataColumn("IsModuleActive", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("d9378dd1-0b29-4bbd-a5d2-5708710faa24"))
		Me.Columns.Add(Me.columnIsModuleActive)
		Me.columnIsModuleActive.ColumnType = CType((ColumnType.ReadOnlyColumn), Nullable(Of ColumnType))
		Me.columnIsModuleActive.DBIsRequired = CType(False, Nullable(Of Boolean))
		Me.columnIsValid = New CCCDataColumn("IsValid", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("c678198a-8b20-44c4-a16b-c30c3d8191d2"))
		Me.Columns.Add(Me.columnIsValid)
		Me.columnIsValid.ColumnType = CType((ColumnType.ReadOnlyColumn), Nullable(Of ColumnType))
		Me.columnIsValid.DBIsRequired = CType(False, Nullable(Of Boolean))
		Me.columnLastModifiedDate = New CCCDataColumn("LastModifiedDate", GetType(Date), Nothing, System.Data.MappingType.Element, New System.Guid("cef2e9c9-74fa-4280-a9e5-e71a64ee7b12"))
		Me.Columns.Add(Me.columnLastModifiedDate)
		Me.columnLastModifiedDate.ColumnType = CType((ColumnType.DBColumn), Nullable(Of ColumnType))
		Me.columnLastModifiedDate.DBIsRequired = CType(False, Nullable(Of Boolean))
		Me.columnLicenceID = New CCCDataColumn("LicenceID", GetType(Guid), Nothing, System.Data.MappingType.Element, New System.Guid("15c5bbc4-9be3-473a-a033-1e0f4c025115"))
		Me.Columns.Add(Me.columnLicenceID)
		Me.columnLicenceID.ColumnType = CType((ColumnType.DBColumn), Nullable(Of ColumnType))
		Me.columnLicenceID.DBIsRequired = CType(True, Nullable(Of Boolean))
		Me.columnLicenceID.AllowDBNull = False
		Me.columnLicenceKey = New CCCDataColumn("LicenceKey", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("2c0ab502-eed8-46cf-ab24-646a9f3861f6"))
		Me.Columns.Add(Me.columnLicenceKey)
		Me.columnLicenceKey.ColumnType = CType((ColumnType.DBColumn), Nullable(Of ColumnType))
		Me.columnLicenceKey.DBIsRequired = CType(False, Nullable(Of Boolean))
		Me.columnLicenceKey.MaxLength = 24
		Me.columnModuleCode = New CCCDataColumn("ModuleCode", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("d2dbcb00-6b6f-4fc9-8455-6140ecc1b8a7"))
		Me.Columns.Add(Me.columnModuleCode)
		Me.columnModuleCode.ColumnType = CType((ColumnType.DBColumn), Nullable(Of ColumnType))
		Me.columnModuleCode.DBIsRequired = CType(False, Nullable(Of Boolean))
		Me.columnModuleCode.MaxLength = 50
		Me.columnModuleDescription = New CCCDataColumn("ModuleDescription", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("2d94b755-75c0-4135-96e3-f67bcc56637b"))
		Me.Columns.Add(Me.columnModuleDescription)
		Me.columnModuleDescription.ColumnType = CType((ColumnType.DBColumn), Nullable(Of ColumnType))
		Me.columnModuleDescription.DBIsRequired = CType(False, Nullable(Of Boolean))
		Me.columnModuleDescription.MaxLength = 50
		Me.columnOrganisationCode = New CCCDataColumn("OrganisationCode", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("c3b182a8-74e5-4edc-b486-b1306dbfe671"))
		Me.Columns.Add(Me.columnOrganisationCode)
		Me.columnOrganisationCode.ColumnType = CType((ColumnType.DBColumn), Nullable(Of ColumnType))
		Me.columnOrganisationCode.DBIsRequired = CType(False, Nullable(Of Boolean))
		Me.columnOrganisationCode.MaxLength = 50
		Me.columnOrganisationDescription = New CCCDataColumn("OrganisationDescription", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("89e99844-78d7-4efd-9251-35b6d956fd25"))
		Me.Columns.Add(Me.columnOrganisationDescription)
		Me.columnOrganisationDescription.ColumnType = CType((ColumnType.DBColumn), Nullable(Of ColumnType))
		Me.columnOrganisationDescription.DBIsRequired = CType(False, Nullable(Of Boolean))
		Me.columnOrganisationDescription.MaxLength = 255
		Me.columnStatus = New CCCDataColumn("Status", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("8f0ed3fe-f061-4467-9c61-a85174815335"))
		Me.Columns.Add(Me.columnStatus)
		Me.columnStatus.ColumnType = CType((ColumnType.ReadOnlyColumn), Nullable(Of ColumnType))
		Me.columnStatus.DBIsRequired = CType(False, Nullable(Of Boolean))
		Me.columnStatus.MaxLength = 4000
		Me.Constraints.Add(New Global.System.Data.UniqueConstraint("PK_CCC_Licence", New Global.System.Data.DataColumn() {Me.columnLicenceID}, True))

		Me.InitVars()
	End Sub

	Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
		Return New CCC_LicenceRow(builder)
	End Function


	Public Function FindByLicenceID(ByVal LicenceID As Guid) As CCC_LicenceRow
		Return CType(Me.Rows.Find(New Object() {LicenceID}), CCC_LicenceRow)
	End Function

    Public Shared ReadOnly Property LinkCCC_ListItemToCCC_Licence As Guid
        Get
            Return New Guid("fe31e9c6-2bb4-4fdf-98a3-ae71bdf468ea")
        End Get
    End Property
End Class

<System.Diagnostics.DebuggerStepThrough()> _
Public Class CCC_LicenceRow
    Inherits FENSALIXTypedDataRowBase(Of CCC_LicenceDataTable)

	Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
		MyBase.New(rb)
    End Sub

	Public Property Expires As String
		Get
			Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ExpiresColumn))
		End Get
		Set(ByVal value As String)
			CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ExpiresColumn, value)
		End Set
	End Property

	Public Property FormattedLicenceKey As String
		Get
			Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.FormattedLicenceKeyColumn))
		End Get
		Set(ByVal value As String)
			CCCDataSetLibrary.SetRowItemData(Me, Me.Table.FormattedLicenceKeyColumn, value)
		End Set
	End Property

	Public Property IsModuleActive As Nullable(Of Boolean)
		Get
			Return CCCDataTypeConverter.Convert(Of Nullable(Of Boolean))(Me.GetItemData(Me.Table.IsModuleActiveColumn))
		End Get
		Set(ByVal value As Nullable(Of Boolean))
			CCCDataSetLibrary.SetRowItemData(Me, Me.Table.IsModuleActiveColumn, value)
		End Set
	End Property

	Public Property IsValid As Nullable(Of Boolean)
		Get
			Return CCCDataTypeConverter.Convert(Of Nullable(Of Boolean))(Me.GetItemData(Me.Table.IsValidColumn))
		End Get
		Set(ByVal value As Nullable(Of Boolean))
			CCCDataSetLibrary.SetRowItemData(Me, Me.Table.IsValidColumn, value)
		End Set
	End Property

	Public Property LastModifiedDate As Nullable(Of Date)
		Get
			Return CCCDataTypeConverter.Convert(Of Nullable(Of Date))(Me.GetItemData(Me.Table.LastModifiedDateColumn))
		End Get
		Set(ByVal value As Nullable(Of Date))
			CCCDataSetLibrary.SetRowItemData(Me, Me.Table.LastModifiedDateColumn, value)
		End Set
	End Property

	Public Property LicenceID As Nullable(Of Guid)
		Get
			Return CCCDataTypeConverter.Convert(Of Nullable(Of Guid))(Me.GetItemData(Me.Table.LicenceIDColumn))
		End Get
		Set(ByVal value As Nullable(Of Guid))
			CCCDataSetLibrary.SetRowItemData(Me, Me.Table.LicenceIDColumn, value)
		End Set
	End Property

	Public Property LicenceKey As String
		Get
			Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.LicenceKeyColumn))
		End Get
		Set(ByVal value As String)
			CCCDataSetLibrary.SetRowItemData(Me, Me.Table.LicenceKeyColumn, value)
		End Set
	End Property

	Public Property ModuleCode As String
		Get
			Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ModuleCodeColumn))
		End Get
		Set(ByVal value As String)
			CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ModuleCodeColumn, value)
		End Set
	End Property

	Public Property ModuleDescription As String
		Get
			Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ModuleDescriptionColumn))
		End Get
		Set(ByVal value As String)
			CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ModuleDescriptionColumn, value)
		End Set
	End Property

	Public Property OrganisationCode As String
		Get
			Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.OrganisationCodeColumn))
		End Get
		Set(ByVal value As String)
			CCCDataSetLibrary.SetRowItemData(Me, Me.Table.OrganisationCodeColumn, value)
		End Set
	End Property

	Public Property OrganisationDescription As String
		Get
			Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.OrganisationDescriptionColumn))
		End Get
		Set(ByVal value As String)
			CCCDataSetLibrary.SetRowItemData(Me, Me.Table.OrganisationDescriptionColumn, value)
		End Set
	End Property

	Public Property Status As String
		Get
			Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.StatusColumn))
		End Get
		Set(ByVal value As String)
			CCCDataSetLibrary.SetRowItemData(Me, Me.Table.StatusColumn, value)
		End Set
	End Property

End Class


#End Region
