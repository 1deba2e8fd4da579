Imports System.Collections.Concurrent
Imports System.Text

''' <summary>
''' Licence based settings and functionality
''' </summary>
''' <remarks></remarks>
Public Class FENSALIXLicence

	Private Shared m_strCoreModuleCode As String = ""

	''' <summary>
	''' Module code for the Core Compass module.
	''' This is the module for which the expiry date and user limit details are 
	''' shown in 'About Compass' dialog.
	''' </summary>
	''' <remarks></remarks>
	Shared Property CoreModuleCode As String
		Get
			Return m_strCoreModuleCode
		End Get
		Set(ByVal value As String)
			' Changing the code invalidates the cached full name, so the next read looks it up
			' again.
			m_strCoreModuleFullName = Nothing
			m_strCoreModuleCode = value
		End Set
	End Property

	Private Shared m_strCoreModuleFullName As String = Nothing

	''' <summary>
	''' Full name for the CoreModuleCode
	''' </summary>
	''' <remarks></remarks>
	Shared ReadOnly Property CoreModuleFullName As String
		Get
			' A code that is blank after trimming gives an empty name without a query.
			If Len(Trim(m_strCoreModuleCode)) > 0 Then
				If Len(m_strCoreModuleFullName) = 0 Then
					' Load data
					Dim tblModules As FENSALIX_LicenceModuleDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_LicenceModuleDataTable)()
					Dim dv As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(tblModules)
					dv.Columns.AddAllColumns(False, False)
					dv.Filters.SetColumnFilter(tblModules.ModuleCodeColumn,
											  m_strCoreModuleCode,
											  FilterOperator.OperatorEquals)
					tblModules.TableAdapter.Load(tblModules, dv)

					' Only an exact single match is cached. With zero or several rows the name
					' stays unset, so the property returns Nothing and queries again on every
					' read.
					If tblModules.Count = 1 Then
						m_strCoreModuleFullName = Trim(tblModules(0).ModuleDescription)
					End If
				End If

				Return m_strCoreModuleFullName
			Else
				Return ""
			End If
		End Get
	End Property

	''' <summary>
	''' Clears cached licence data
	''' </summary>
	''' <remarks></remarks>
	Public Shared Sub ClearLicenceData()
		m_Licences = Nothing
	End Sub

	''' <summary>
	''' Returns the licence alert item data associated with a specific module, or null if
	''' the module is disabled or the data is unknown
	''' </summary>
	''' <param name="ModuleCode"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function FindLicenceAlertItemForModule(ByVal ModuleCode As String) As FENSALIXLicenceAlertItem
		Dim LicenceDictionary As ConcurrentDictionary(Of String, FENSALIXLicenceAlertItem) = LoadLicencesIfNecessary()

		Dim Result As FENSALIXLicenceAlertItem = Nothing

		' TryGetValue leaves Result as Nothing when the module has no entry. A Nothing ModuleCode
		' makes the dictionary throw ArgumentNullException.
		LicenceDictionary.TryGetValue(ModuleCode, Result)

		Return Result
	End Function

	''' <summary>
	''' True if the specified module has a valid licence
	''' </summary>
	''' <param name="ModuleCode"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function ModuleHasValidLicence(ByVal ModuleCode As String) As Boolean
		Dim Result As FENSALIXLicenceAlertItem = FindLicenceAlertItemForModule(ModuleCode)

		' A module with no entry, including one skipped as inactive, counts as not licensed.
		Return (Result IsNot Nothing) AndAlso
				(Result.Status.Status = FENSALIXLicenceStatus.LicenceStatus.Valid)
	End Function

	''' <summary>
	''' Returns True if there is currently a valid licence for the core module.
	''' (If CoreModuleCode is blank, it will return True without performing the check).
	''' </summary>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function DoesHaveValidCoreLicence() As Boolean
		' Len is used here without Trim, so a code made only of spaces is still checked as a
		' module code.
		If Len(CoreModuleCode) > 0 Then
			Return ModuleHasValidLicence(CoreModuleCode)
		Else
			Return True
		End If
	End Function

	''' <summary>
	''' Changing the threshold does not clear the cache. Items already built keep the alert type
	''' worked out when they were initialised.
	''' </summary>
	Private Shared m_intLicenceWarningThresholdDays As Integer = 30
	''' <summary>
	''' Gets or sets the period for which warnings will be displayed for licences that are 
	''' approaching expiry.
	''' If this many (or fewer) days remain before a licence expires warnings will be displayed.
	''' 
	''' The default is 30 days
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Property LicenceWarningThresholdDays As Integer
		Get
			Return m_intLicenceWarningThresholdDays
		End Get
		Set(ByVal value As Integer)
			m_intLicenceWarningThresholdDays = value
		End Set
	End Property

	''' <summary>
	''' Returns the items of licence alerts for each module code
	''' </summary>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function GetModuleLicenceAlerts() As FENSALIXLicenceAlertItem()
		' Valid, up-to-date modules are left out, so an empty array means nothing needs reporting.
		Return FENSALIXLicence.LoadLicencesIfNecessary.Values.Where(Function(L) (L.AlertType <> FENSALIXLicenceAlertItem.LicenceAlertType.NoneLicenceIsValid)).ToArray
	End Function

#Region "Licence Options"
	''' <summary>
	''' Set to true if we are using old Compass style options
	''' </summary>
	''' <remarks></remarks>
	Private Shared m_blnUseOptions As Boolean = False

	Public Shared Property UseOptions() As Boolean
		Get
			Return m_blnUseOptions
		End Get
		Set(ByVal value As Boolean)
			' Cached statuses were computed by a version 1 generator that copied these flags when
			' it was created. Clearing forces the next lookup to rebuild them with the new value.
			ClearLicenceData()
			m_blnUseOptions = value
		End Set
	End Property
	''' <summary>
	''' Set to true if we are using old Compass style Users
	''' </summary>
	''' <remarks></remarks>
	Private Shared m_blnUseUsers As Boolean = False

	Public Shared Property UseUsers() As Boolean
		Get
			Return m_blnUseUsers
		End Get
		Set(ByVal value As Boolean)
			ClearLicenceData()
			m_blnUseUsers = value
		End Set
	End Property

	Private Shared m_blnUseExpiryDate As Boolean = False

	Public Shared Property UseExpiryDate() As Boolean
		Get
			Return m_blnUseExpiryDate
		End Get
		Set(ByVal value As Boolean)
			ClearLicenceData()
			m_blnUseExpiryDate = value
		End Set
	End Property

#End Region

#Region "Licence Data Loading"

	''' <summary>
	''' Loads licence status from the specified licence record
	''' </summary>
	''' <param name="rowLicence"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function GetLicenceStatus(ByVal rowLicence As FENSALIX_LicenceRow) As FENSALIXLicenceStatus
		FENSALIXCheck.CheckNotNothing(rowLicence, "rowLicence")

		Return GetLicenceStatus(rowLicence.ModuleCode, rowLicence.OrganisationCode, rowLicence.LicenceKey)
	End Function

	''' <summary>
	''' A key counts as version 2 only when it is exactly 24 characters after unformatting. Eight
	''' dashed groups of three (31 characters with dashes) qualify. Any other length, including
	''' empty, uses the version 1 generator.
	''' </summary>
	Private Shared Function TreatLicenceKeyAsVersion2(ByVal LicenceKey As String) As Boolean
		If Len(LicenceKey) > 0 Then
			LicenceKey = CCCbaseLicenceGenerator.UnformatLicenceKey(LicenceKey)

			Return Len(LicenceKey) = 24
		Else
			Return False
		End If
	End Function

	''' <summary>
	''' Returns the licence status for the specified query parameters
	''' </summary>
	''' <param name="ModuleCode"></param>
	''' <param name="OrganisationCode"></param>
	''' <param name="LicenceKey">The licence key to consider</param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function GetLicenceStatus(ByVal ModuleCode As String,
											ByVal OrganisationCode As String,
											ByVal LicenceKey As String) As FENSALIXLicenceStatus
		Dim g As CCCbaseLicenceGenerator
		' Any exception from creating the generator or checking the key becomes an Invalid status.
		' The Nothing options are accepted only because the status is Invalid.
		Try
			'Look at the licence to see if it is version 2

			g = FENSALIXLicence.CreateLicenceGenerator(TreatLicenceKeyAsVersion2(LicenceKey))

			Return g.GetLicenceStatus(ModuleCode,
											   OrganisationCode,
											   LicenceKey)
		Catch ex As Exception
			'Create invalid licence status
			Return New FENSALIXLicenceStatus(Nothing,
										0,
										FENSALIXLicenceStatus.LicenceStatus.Invalid,
										Nothing)
		End Try
	End Function

	''' <summary>
	''' Create a licence gerator, specify whether you want version 1 or version 2
	''' </summary>
	''' <param name="GenerateVersion2LicenceGenerator"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function CreateLicenceGenerator(GenerateVersion2LicenceGenerator As Boolean) As CCCbaseLicenceGenerator
		' Only the version 1 generator receives the Use flags. The base class versions of those
		' properties throw.
		If GenerateVersion2LicenceGenerator Then
			Return FENSALIXObjectFactory.CreateObject(Of FENSALIXLicenceGeneratorV2)()
		Else

			Dim V1LicenceGenerator As FENSALIXLicenceGeneratorV1 = FENSALIXObjectFactory.CreateObject(Of FENSALIXLicenceGeneratorV1)()

			' The flags are read when the generator is created, so later changes affect only
			' generators created afterwards.
			V1LicenceGenerator.ShouldUseExpiry = m_blnUseExpiryDate
			V1LicenceGenerator.ShouldUseOptions = m_blnUseOptions
			V1LicenceGenerator.ShouldUseUsers = m_blnUseUsers

			Return V1LicenceGenerator
		End If
	End Function

	''' <summary>
	''' Nothing means not loaded yet. ClearLicenceData resets it to this state.
	''' </summary>
	Private Shared m_Licences As ConcurrentDictionary(Of String, FENSALIXLicenceAlertItem)

	''' <summary>
	''' Loads licence data if it has not already been loaded
	''' </summary>
	''' <remarks></remarks>
	Private Shared Function LoadLicencesIfNecessary() As ConcurrentDictionary(Of String, FENSALIXLicenceAlertItem)
		'From Compass 4.1.1 Check stores the expiry details for the organisation against the Organisation code
		'With Compass 4.1.2 we have to look into the licence table to find the licences that Compass is expecting to be 
		'used against each module. Each row in the licence table has a module code and the licence key so
		'Compass will be able to test that the licence keys in those rows are valid for the module and the organisation
		'that the current user is logged in with.
		If m_Licences Is Nothing Then
			' Load licence data
			Dim dtbLicences As FENSALIX_LicenceDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_LicenceDataTable)()
			Dim dvLicences As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(dtbLicences)
			' No filter is set, so every licence row is loaded, for all modules.
			dvLicences.Columns.AddAllColumns(False, False)

			dtbLicences.TableAdapter.Load(dtbLicences, dvLicences)

			' Load licence items, loop over the datatable and test each licence to see if it is valid 
			' and if it is not valid then we will seek to find a reason (expired / invalid key .. please add others. 
			' And add it to the licence list.
			Dim pdLicences As New ConcurrentDictionary(Of String, FENSALIXLicenceAlertItem)
			For Each rowLicence As FENSALIX_LicenceRow In dtbLicences
				'If Modules Can Be Deactivated Or Reactivated and the module is not active then skip it as it is just not available
				If FENSALIXFeatures.ModulesCanBeDeactivatedOrReactivated AndAlso (Not rowLicence.IsModuleActive.GetValueOrDefault()) Then
					Continue For
				End If

				'Check the licence against the Organisation code and modulecode in the table row.
				Dim pstsLicence As FENSALIXLicenceStatus = GetLicenceStatus(rowLicence)

				'Licence item was found, add
				Dim LicenceText As String = rowLicence.ModuleDescription
				' Initialise rejects a blank name, so an empty description falls back to the
				' module code, then to a fixed text.
				If Len(LicenceText) = 0 Then LicenceText = rowLicence.ModuleCode
				If Len(LicenceText) = 0 Then LicenceText = "UNKNOWN"

				' A module can have several licence rows. The kept item is ranked
				' NoneLicenceIsValid above ExpiresSoon, ExpiresSoon above Expired, and Expired
				' above Invalid. A later row replaces the kept item only when it ranks higher, so
				' a module with one invalid and one valid key reports as valid.
				If pdLicences.ContainsKey(rowLicence.ModuleCode) Then
					'An item exists already for this module, update it only if the 
					' new item is better than the existing one
					Dim paiItem As FENSALIXLicenceAlertItem = FENSALIXObjectFactory.CreateObject(Of FENSALIXLicenceAlertItem)()
					' The core module's item uses the product name and sets ModuleIsProductName,
					' which changes the wording produced by ToString.
					If Len(CoreModuleCode) > 0 AndAlso
						(CoreModuleCode = rowLicence.ModuleCode) Then
						paiItem.Initialise(pstsLicence, FENSALIXEnvironmentLibrary.ApplicationInfo_ProductName, True)
					Else
						paiItem.Initialise(pstsLicence, LicenceText)
					End If

					Dim paiExisting As FENSALIXLicenceAlertItem = pdLicences(rowLicence.ModuleCode)

					' The chain has no branch for an existing NoneLicenceIsValid item, so a valid
					' item is never replaced. Two items of the same rank keep the first row read.
					If paiExisting.AlertType = FENSALIXLicenceAlertItem.LicenceAlertType.Invalid Then
						'Invalid - replace unless new item is also invalid
						If paiItem.AlertType <> FENSALIXLicenceAlertItem.LicenceAlertType.Invalid Then
							pdLicences(rowLicence.ModuleCode) = paiItem
						End If
					ElseIf paiExisting.AlertType = FENSALIXLicenceAlertItem.LicenceAlertType.Expired Then
						'Expired - only replace with a valid or ExpiresSoon item
						If (paiItem.AlertType = FENSALIXLicenceAlertItem.LicenceAlertType.NoneLicenceIsValid) OrElse
							(paiItem.AlertType = FENSALIXLicenceAlertItem.LicenceAlertType.ExpiresSoon) Then
							pdLicences(rowLicence.ModuleCode) = paiItem
						End If
					ElseIf paiExisting.AlertType = FENSALIXLicenceAlertItem.LicenceAlertType.ExpiresSoon Then
						'ExpiresSoon - only replace with a valid item
						If paiItem.AlertType = FENSALIXLicenceAlertItem.LicenceAlertType.NoneLicenceIsValid Then
							pdLicences(rowLicence.ModuleCode) = paiItem
						End If
					End If
				Else
					Dim paiItem As FENSALIXLicenceAlertItem = FENSALIXObjectFactory.CreateObject(Of FENSALIXLicenceAlertItem)()
					If Len(CoreModuleCode) > 0 AndAlso
						(CoreModuleCode = rowLicence.ModuleCode) Then
						paiItem.Initialise(pstsLicence, FENSALIXEnvironmentLibrary.ApplicationInfo_ProductName, True)
					Else
						paiItem.Initialise(pstsLicence, LicenceText)
					End If

					pdLicences(rowLicence.ModuleCode) = paiItem
				End If
			Next

			' The cache is assigned only after every row has been processed. An exception thrown
			' by Initialise part way through leaves the cache Nothing, and the next call retries
			' the whole load.
			m_Licences = pdLicences

			'Return cached data
			Return m_Licences
		Else
			'Return cached data
			Return m_Licences
		End If
	End Function

#End Region

End Class

''' <summary>
''' Represents the status of a licence
''' </summary>
''' <remarks></remarks>
Public Class FENSALIXLicenceStatus
	''' <summary>
	''' The status carries an optional expiry date, a user limit and exactly 8 option flags, except
	''' when Invalid.
	''' </summary>
	Private m_ExpiryDate As Date? = Nothing
	Private m_Status As LicenceStatus = LicenceStatus.Invalid
	Private m_intMaxUsers As UInt16

    Private m_Options() As Boolean

    ''' <summary>
    ''' Status of the cached licence
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum LicenceStatus
        Valid = 0
        Expired = 1
        Invalid = 2
    End Enum

    Sub New(ByVal ExpiryDate As Date?,
            ByVal MaxUsers As UInt16,
            ByVal Status As LicenceStatus,
            ByVal Options() As Boolean)
        ' Statuses other than Invalid need exactly 8 options, matching Option0 to Option7 in the
        ' generator. An Invalid status may carry Nothing.
        FENSALIXCheck.CheckCondition((Status = LicenceStatus.Invalid) OrElse
                                ((Options IsNot Nothing) AndAlso
                                 (Options.Length = 8)),
                                "Options must contain 8 elements")

        m_ExpiryDate = ExpiryDate
        m_Status = Status
        m_intMaxUsers = MaxUsers
        m_Options = Options
    End Sub

    Public ReadOnly Property ExpiryDate As Date?
        Get
            ' ExpiryDate, DaysToExpiry, MaxUsers and Options throw for an Invalid status.
            ' ExpiryDescription checks Status first, so it can be read for any status.
            FENSALIXCheck.CheckCondition(Me.m_Status <> LicenceStatus.Invalid,
                                    "Licence is not valid")
            Return m_ExpiryDate
        End Get
    End Property

    Public ReadOnly Property ExpiryDescription As String
        Get
            If Me.Status <> LicenceStatus.Invalid Then
                If Me.ExpiryDate.HasValue Then
                    Dim sb As New StringBuilder()
                    ' The output is the day, then an English month name from the fixed table below
                    ' (not the current culture), then the year.
                    sb.Append(Me.ExpiryDate.Value.Day).Append(" ")

                    Select Case Me.ExpiryDate.Value.Month
                        Case 1
                            sb.Append("January")
                        Case 2
                            sb.Append("February")
                        Case 3
                            sb.Append("March")
                        Case 4
                            sb.Append("April")
                        Case 5
                            sb.Append("May")
                        Case 6
                            sb.Append("June")
                        Case 7
                            sb.Append("July")
                        Case 8
                            sb.Append("August")
                        Case 9
                            sb.Append("September")
                        Case 10
                            sb.Append("October")
                        Case 11
                            sb.Append("November")
                        ' Month 12 falls to Case Else; a Date month is always between 1 and 12.
                        Case Else
                            sb.Append("December")
                    End Select

                    sb.Append(" ")
                    sb.Append(Me.ExpiryDate.Value.Year)

                    ' This is always set here because ExpiryDate has a value. It becomes negative
                    ' once the expiry date has passed, for example "(-5 day(s))".
                    If Me.DaysToExpiry.HasValue Then
                        sb.Append(" (")
                        sb.Append(CStr(Me.DaysToExpiry.Value))
                        sb.Append(" day(s)")
                        sb.Append(")")
                    End If

                    Return sb.ToString
                Else
                    ' A status with no expiry date never expires.
                    Return "Never"
                End If
            Else
                Return "Invalid Licence"
            End If
        End Get
    End Property

    Public ReadOnly Property Status As LicenceStatus
        Get
            Return m_Status
        End Get
    End Property

    Public ReadOnly Property DaysToExpiry As Long?
        Get
            FENSALIXCheck.CheckCondition(Me.m_Status <> LicenceStatus.Invalid,
                                    "Licence is not valid")

            If Me.ExpiryDate.HasValue Then
                ' The count runs from the current time to the expiry, so it is zero or negative on
                ' and after the expiry day.
                Return DateDiff(DateInterval.Day,
                                FENSALIXDateTimeLibrary.Now,
                                Me.ExpiryDate.Value)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property MaxUsers As UInt16
        Get
            FENSALIXCheck.CheckCondition(Me.m_Status <> LicenceStatus.Invalid,
                                    "Licence is not valid")
            Return Me.m_intMaxUsers
        End Get
    End Property
    ''' <summary>
    ''' This relies on the options array being set, which the constructor guarantees only for
    ''' statuses that are not Invalid.
    ''' </summary>
    Public ReadOnly Property OptionCount As Integer
        Get
            Return m_Options.Length
        End Get
    End Property
    Default Public ReadOnly Property Options(ByVal i As Integer) As Boolean
        Get
            FENSALIXCheck.CheckCondition(Me.m_Status <> LicenceStatus.Invalid,
                                    "Licence is not valid")
            ' The valid range is 0 to OptionCount - 1, which is 0 to 7 for any status that passed
            ' the constructor check.
            FENSALIXCheck.CheckWithinRange(0, Me.OptionCount - 1, i, "i")

            Return m_Options(i)
        End Get
    End Property
End Class

''' <summary>
''' Individual item of licence alert information
''' </summary>
''' <remarks></remarks>
Public Class FENSALIXLicenceAlertItem
    ''' <summary>
    ''' Items are created through the factory with the parameterless constructor. Initialise must
    ''' run before AlertType or ToString, which check this flag.
    ''' </summary>
    Private m_blnInitialised As Boolean = False

    Private Sub CheckInitialised()
        FENSALIXCheck.CheckCondition(m_blnInitialised, "FENSALIXLicenceAlertItem is not initialised, you must call Initialise() first")
    End Sub

    ''' <summary>
    ''' This overload is for ordinary modules, so the name is not treated as the product name.
    ''' </summary>
    Public Sub Initialise(ByVal LicenceStatus As FENSALIXLicenceStatus,
                          ByVal strFullModuleName As String)
        Initialise(LicenceStatus, strFullModuleName, False)
    End Sub

    Public Sub Initialise(ByVal LicenceStatus As FENSALIXLicenceStatus,
                          ByVal strFullModuleName As String,
                          ByVal blnModuleIsProductName As Boolean)
        FENSALIXCheck.CheckNotNothing(LicenceStatus, "LicenceStatus")

        m_LicenceStats = LicenceStatus

        ' Expired and Invalid map directly. A Valid status with no expiry date never warns.
        If m_LicenceStats.Status = FENSALIXLicenceStatus.LicenceStatus.Expired Then
            m_AlertType = LicenceAlertType.Expired
        ElseIf m_LicenceStats.Status = FENSALIXLicenceStatus.LicenceStatus.Invalid Then
            m_AlertType = LicenceAlertType.Invalid
        Else
            If m_LicenceStats.DaysToExpiry.HasValue Then
                ' The comparison is inclusive. With the default of 30, a licence with 30 days left
                ' warns and one with 31 does not. A Valid status whose days are zero or negative
                ' also counts as ExpiresSoon.
                If m_LicenceStats.DaysToExpiry.Value <= FENSALIXLicence.LicenceWarningThresholdDays Then
                    m_AlertType = LicenceAlertType.ExpiresSoon
                Else
                    m_AlertType = LicenceAlertType.NoneLicenceIsValid
                End If
            Else
                m_AlertType = LicenceAlertType.NoneLicenceIsValid
            End If
        End If

        ' The name is trimmed before the blank check, so surrounding spaces are neither stored nor
        ' accepted as a name.
        strFullModuleName = Trim(strFullModuleName)
        FENSALIXCheck.CheckNotBlank(strFullModuleName, "strFullModuleName")
        m_strFullModuleName = strFullModuleName

        m_blnModuleIsProductName = blnModuleIsProductName

        ' This is set only after every check has passed. If a check above throws, the item still
        ' reports as uninitialised.
        m_blnInitialised = True
    End Sub

    ''' <summary>
    ''' The loader ranks these values, so adding one means extending the replacement chain there.
    ''' </summary>
    Public Enum LicenceAlertType
        NoneLicenceIsValid = 0
        Invalid = 1
        Expired = 2
        ExpiresSoon = 3
    End Enum

    Sub New()
        m_blnInitialised = False
    End Sub

    Private m_AlertType As LicenceAlertType = LicenceAlertType.NoneLicenceIsValid

    ''' <summary>
    ''' Returns the alert type of the licence
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property AlertType As LicenceAlertType
        Get
            CheckInitialised()
            Return m_AlertType
        End Get
    End Property

    Private m_LicenceStats As FENSALIXLicenceStatus = Nothing

    ''' <summary>
    ''' Unlike AlertType, this and ModuleOrProductName are not checked, and return Nothing and an
    ''' empty string before Initialise.
    ''' </summary>
    Public ReadOnly Property Status As FENSALIXLicenceStatus
        Get
            Return m_LicenceStats
        End Get
    End Property

    Private m_blnModuleIsProductName As Boolean = False
    ''' <summary>
    ''' Set to True if the modulename is actually the name 
    ''' of the product - i.e. missing / invalid / expirng licence
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property ModuleIsProductName As Boolean
        Get
            Return m_blnModuleIsProductName
        End Get
    End Property

    Private m_strFullModuleName As String = ""

    ''' <summary>
    ''' Name of a specific module - i.e. Credit Card or the product name i.e. Platinum Compass if ModuleIsProductName is True
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property ModuleOrProductName As String
        Get
            Return m_strFullModuleName
        End Get
    End Property

    Public Overrides Function ToString() As String
        CheckInitialised()

        Dim sb As New StringBuilder()

        If m_blnModuleIsProductName Then
            sb.Append("The licence for '")
        Else
            sb.Append("The licence for module '")
        End If
        sb.Append(m_strFullModuleName)
        sb.Append("'")
        sb.Append(" ")

        If (Me.AlertType = LicenceAlertType.Expired) Then
            If m_blnModuleIsProductName Then
                sb.Append("has expired - Please enter a valid licence key")
            Else
                sb.Append("has expired - this module will be disabled")
            End If
        ElseIf (Me.AlertType = LicenceAlertType.ExpiresSoon) Then
            sb.Append("will expire in ")
            ' Only exactly one day uses the singular. Zero gives "0 days".
            If m_LicenceStats.DaysToExpiry = 1 Then
                sb.Append("1 day")
            Else
                sb.Append(m_LicenceStats.DaysToExpiry)
                sb.Append(" days")
            End If
        ElseIf (Me.AlertType = LicenceAlertType.Invalid) Then
            If m_blnModuleIsProductName Then
                sb.Append("is invalid - Please enter a valid licence key")
            Else
                sb.Append("is invalid - this module will be disabled")
            End If
        Else
            sb.Append("Is valid and up-to-date")
        End If

        Return sb.ToString
    End Function
End Class

''' <summary>
''' The public wrappers unformat keys before calling the Core overrides. The Use properties throw
''' unless a subclass overrides them.
''' </summary>
Public MustInherit Class CCCbaseLicenceGenerator
    Protected MustOverride Function GenerateLicenceKeyCore(ByVal ModuleCode As String,
                                                           ByVal OrganisationCode As String,
                                                           ByVal LicenceExpiryDate As FENSALIXLicenceExpiryDate,
                                                           ByVal MaxUsers As UInt16,
                                                           ByVal Option0 As Boolean,
                                                           ByVal Option1 As Boolean,
                                                           ByVal Option2 As Boolean,
                                                           ByVal Option3 As Boolean,
                                                           ByVal Option4 As Boolean,
                                                           ByVal Option5 As Boolean,
                                                           ByVal Option6 As Boolean,
                                                           ByVal Option7 As Boolean) As String

    Protected MustOverride Function GetLicenceStatusCore(ByVal ModuleCode As String,
                                                         ByVal OrganisationCode As String,
                                                         ByVal LicenceKey As String) As FENSALIXLicenceStatus

    ''' <summary>
    ''' Generates a licence key with the specified parameters.
    ''' 
    ''' By default, the key is returned formatted (with dashes) 
    ''' every three characters (i.e. XXX-XXX-XXX-XXX...).
    ''' 
    ''' Features for expiry, users and options are supported, as vendors may choose not to implement them,
    ''' and for our own licence key, only expiry is used. However, the generator is able
    ''' to deal with any combination of these.
    ''' </summary>
    ''' <param name="ModuleCode"></param>
    ''' <param name="OrganisationCode"></param>
    ''' <param name="LicenceExpiryDate"></param>
    ''' <param name="MaxUsers"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GenerateLicenceKey(ByVal ModuleCode As String,
                                       ByVal OrganisationCode As String,
                                       ByVal LicenceExpiryDate As FENSALIXLicenceExpiryDate,
                                       ByVal MaxUsers As UInt16) As String
        ' The shorter overloads pass False for every option not given, so the Core method always
        ' receives all 8 flags.
        Return GenerateLicenceKey(ModuleCode,
                                  OrganisationCode,
                                  LicenceExpiryDate,
                                  MaxUsers,
                                  False,
                                  False,
                                  False,
                                  False,
                                  False,
                                  False,
                                  False,
                                  False)
    End Function

    Public Function GenerateLicenceKey(ByVal ModuleCode As String,
                                       ByVal OrganisationCode As String,
                                       ByVal LicenceExpiryDate As FENSALIXLicenceExpiryDate,
                                       ByVal MaxUsers As UInt16,
                                       ByVal Option0 As Boolean) As String
        Return GenerateLicenceKey(ModuleCode,
                                  OrganisationCode,
                                  LicenceExpiryDate,
                                  MaxUsers,
                                  Option0,
                                  False,
                                  False,
                                  False,
                                  False,
                                  False,
                                  False,
                                  False)
    End Function

    Public Function GenerateLicenceKey(ByVal ModuleCode As String,
                                       ByVal OrganisationCode As String,
                                       ByVal LicenceExpiryDate As FENSALIXLicenceExpiryDate,
                                       ByVal MaxUsers As UInt16,
                                       ByVal Option0 As Boolean,
                                       ByVal Option1 As Boolean) As String
        Return GenerateLicenceKey(ModuleCode,
                                  OrganisationCode,
                                  LicenceExpiryDate,
                                  MaxUsers,
                                  Option0,
                                  Option1,
                                  False,
                                  False,
                                  False,
                                  False,
                                  False,
                                  False)
    End Function

    Public Function GenerateLicenceKey(ByVal ModuleCode As String,
                                       ByVal OrganisationCode As String,
                                       ByVal LicenceExpiryDate As FENSALIXLicenceExpiryDate,
                                       ByVal MaxUsers As UInt16,
                                       ByVal Option0 As Boolean,
                                       ByVal Option1 As Boolean,
                                       ByVal Option2 As Boolean) As String
        Return GenerateLicenceKey(ModuleCode,
                                  OrganisationCode,
                                  LicenceExpiryDate,
                                  MaxUsers,
                                  Option0,
                                  Option1,
                                  Option2,
                                  False,
                                  False,
                                  False,
                                  False,
                                  False)
    End Function


    Public Function GenerateLicenceKey(ByVal ModuleCode As String,
                                       ByVal OrganisationCode As String,
                                       ByVal LicenceExpiryDate As FENSALIXLicenceExpiryDate,
                                       ByVal MaxUsers As UInt16,
                                       ByVal Option0 As Boolean,
                                       ByVal Option1 As Boolean,
                                       ByVal Option2 As Boolean,
                                       ByVal Option3 As Boolean,
                                       ByVal Option4 As Boolean,
                                       ByVal Option5 As Boolean,
                                       ByVal Option6 As Boolean,
                                       ByVal Option7 As Boolean) As String

        Return GenerateLicenceKeyCore(ModuleCode,
                                      OrganisationCode,
                                      LicenceExpiryDate,
                                      MaxUsers,
                                      Option0,
                                      Option1,
                                      Option2,
                                      Option3,
                                      Option4,
                                      Option5,
                                      Option6,
                                      Option7)
    End Function

    ''' <summary>
    ''' This trims, upper-cases and removes spaces and dashes only. For example, " abc-def ghi "
    ''' becomes "ABCDEFGHI". Nothing or blank input returns an empty string.
    ''' </summary>
    Public Shared Function UnformatLicenceKey(ByVal FormattedLicenceKey As String) As String
        FormattedLicenceKey = Trim(UCase(FormattedLicenceKey))

        If Len(FormattedLicenceKey) > 0 Then
            Return FormattedLicenceKey.Replace(" ", "").Replace("-", "")
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Keys are grouped in threes only when the length is a multiple of 3. "abcdefghi" becomes
    ''' "ABC-DEF-GHI", while a 10-character key comes back upper-cased with no dashes.
    ''' </summary>
    Public Shared Function FormatLicenceKey(ByVal LicenceKey As String) As String
        LicenceKey = Trim(UCase(LicenceKey))

        LicenceKey = UnformatLicenceKey(LicenceKey)

        If Len(LicenceKey) > 0 AndAlso
            ((Len(LicenceKey) Mod 3) = 0) Then
            Dim sb As New StringBuilder()
            Dim intElementsSinceLastDash As Integer = 0

            For Each c As Char In LicenceKey
                ' A dash is added before the 4th, 7th and later characters, so the result never
                ' ends with a dash.
                If (intElementsSinceLastDash = 3) Then
                    sb.Append("-")
                    intElementsSinceLastDash = 0
                End If

                sb.Append(c)
                intElementsSinceLastDash += 1
            Next

            Return sb.ToString
        Else
            Return LicenceKey
        End If
    End Function

    Public Function GetLicenceStatus(ByVal ModuleCode As String,
                                     ByVal OrganisationCode As String,
                                     ByVal LicenceKey As String) As FENSALIXLicenceStatus

        ' The Core check receives the same key whether it was typed with dashes, spaces or lower
        ' case.
        LicenceKey = UnformatLicenceKey(LicenceKey)

        Return GetLicenceStatusCore(ModuleCode,
                                    OrganisationCode,
                                    LicenceKey)
    End Function

    ''' <summary>
    ''' Gets or sets whether users should be used in the generated
    ''' licence key and the function that evaluates it
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Property ShouldUseUsers As Boolean
        Get
            ' CreateLicenceGenerator sets all three of these properties on the version 1
            ' generator, so that generator depends on overriding them.
            Throw New FENSALIXTechnicalException("ShouldUseUsers is not supported for the selected Licence key version")
        End Get
        Set(ByVal value As Boolean)
            Throw New FENSALIXTechnicalException("ShouldUseUsers is not supported for the selected Licence key version")
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets whether expiry dates should be used in the generated
    ''' licence key and the function that evaluates it
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Property ShouldUseExpiry As Boolean
        Get
            Throw New FENSALIXTechnicalException("ShouldUseExpiry is not supported for the selected Licence key version")
        End Get
        Set(ByVal value As Boolean)
            Throw New FENSALIXTechnicalException("ShouldUseExpiry is not supported for the selected Licence key version")
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets whether options should be used in the generated
    ''' licence key and the function that evaluates it
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Property ShouldUseOptions As Boolean
        Get
            Throw New FENSALIXTechnicalException("ShouldUseOptions is not supported for the selected Licence key version")
        End Get
        Set(ByVal value As Boolean)
            Throw New FENSALIXTechnicalException("ShouldUseOptions is not supported for the selected Licence key version")
        End Set
    End Property

    Public Property CompatibilityMode As Boolean = True
End Class

''' <summary>
''' A licence expiry is held as a month and year only, with no day.
''' </summary>
Public Class FENSALIXLicenceExpiryDate
    Private m_bytMonth As Byte
    Private m_intYear As UInt16

    Public Sub New(ByVal Month As Byte,
                   ByVal Year As UInt16)
        ' The year range 1 to 9999 matches what Date accepts, so ToDate cannot fail on these
        ' fields.
        If ((Month < 1) OrElse (Month > 12)) OrElse
            ((Year < 1) OrElse (Year > 9999)) Then
            Throw New Exception("Invalid Licence expiry date")
        End If

        m_bytMonth = Month
        m_intYear = Year
    End Sub

    Public ReadOnly Property Month As Byte
        Get
            Return m_bytMonth
        End Get
    End Property

    Public ReadOnly Property Year As UInt16
        Get
            Return m_intYear
        End Get
    End Property

    ''' <summary>
    ''' The expiry is taken as the first day of the stored month. For example, month 3 gives the 1st
    ''' of March of the stored year.
    ''' </summary>
    Public Function ToDate() As Date
        Return New Date(Me.Year,
                        Me.Month,
                        1)
    End Function
End Class
