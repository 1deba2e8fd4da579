' Loads licence rows through the base adapter, then fills their display and validity columns:
' formatted key, status text, expiry text and a validity flag. When the deactivation feature is
' on, Load first calls CheckIfLicenceModulesAreActive. That method runs one filtered product query
' for all distinct module and organisation pairs and sets a per-row flag, which the status and
' validity logic then read.
Option Strict On
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Public Class CCC_LicenceDataTableAdapter
	Inherits CCCDataTableAdapter

	Protected Overridable Sub CheckIfLicenceModulesAreActive( _
			 ByVal tblLicence As CCC_LicenceDataTable)
		' Check for active modules
		Dim dtActiveModule As CCC_ProductDataTable = CCCObjectFactory.CreateObject(Of CCC_ProductDataTable)(Me)
		Dim productView As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(dtActiveModule)
		productView.Columns.AddAllColumns(False, False)
		' Keys are the scrambled module and organisation codes joined by a hyphen; the dictionary
		' only drops duplicates, so three licences for one pair produce a single filter block.
		Dim dictModuleOrganisationToCheck As New Dictionary(Of String, Boolean)
		' Create a list of module and organisation pairs to check
		For Each rowLicence As CCC_LicenceRow In tblLicence
			Dim strKeyToCheck As String = CCCActivationDeactivationCode.ScrambleValue(CCC_ProductDataTable.cProductTableScrambleKey, rowLicence.ModuleCode) _
			   & "-" & CCCActivationDeactivationCode.ScrambleValue(CCC_ProductDataTable.cProductTableScrambleKey, rowLicence.OrganisationCode)
			If dictModuleOrganisationToCheck.ContainsKey(strKeyToCheck) = False Then
				dictModuleOrganisationToCheck.Add(strKeyToCheck, True)
			End If
		Next
		' Then for each module and organisation pair add to a filter
		For Each strKey As String In dictModuleOrganisationToCheck.Keys
			Dim arrKey() As String = strKey.Split("-"c)
			Dim enCodedModuleCode As String = arrKey(0)
			Dim encodedOrganisationCode As String = arrKey(1)
			' Each pair becomes a bracketed Code-and-ObjectItem block joined to earlier blocks
			' with Or, so one load returns product rows matching any pair.
			productView.Filters.StartBracketBlock()
			productView.Filters.AddRow(LogicAndOr.[Or], dtActiveModule.CodeColumn, FilterOperator.OperatorEquals, enCodedModuleCode, False)
			productView.Filters.AddRow(LogicAndOr.[And], dtActiveModule.ObjectItemColumn, FilterOperator.OperatorEquals, encodedOrganisationCode, False)
			productView.Filters.EndBracketBlock()
		Next
		dtActiveModule.TableAdapter.Load(dtActiveModule, productView)

		' Now determine if the modules are active or not
		For Each rowLicence As CCC_LicenceRow In tblLicence
			Dim isModuleActive As Boolean = True
			Dim strModuleCode As String = CCCActivationDeactivationCode.ScrambleValue(CCC_ProductDataTable.cProductTableScrambleKey, rowLicence.ModuleCode)
			Dim strOrganisationCode As String = CCCActivationDeactivationCode.ScrambleValue(CCC_ProductDataTable.cProductTableScrambleKey, rowLicence.OrganisationCode)
			' A product row matching both scrambled codes, compared case-insensitively, sets the
			' flag to False; a licence with no matching row stays active.
			For Each moduleRow As CCC_ProductRow In dtActiveModule
				If String.Equals(moduleRow.Code, strModuleCode, StringComparison.OrdinalIgnoreCase) AndAlso String.Equals(moduleRow.ObjectItem, strOrganisationCode, StringComparison.OrdinalIgnoreCase) Then
					isModuleActive = False
					Exit For
				End If
			Next
			rowLicence.IsModuleActive = isModuleActive
		Next
		tblLicence.IsModuleActiveColumn.IsColumnLoaded = True

	End Sub

	Public Overrides Sub Load(ByVal data As CCCDataTable, ByVal dataView As EvlaVan.TorbeRel.VallaDor.FENSALIXDataViewDataSet, ByVal cmd As EvlaVan.TorbeRel.VallaDor.DataAccess.FENSALIXDataCommandParameters, ByVal StartRowIndex As System.Nullable(Of Integer), ByVal MaximumNumberOfRows As System.Nullable(Of Integer))
		MyBase.Load(data, dataView, cmd, StartRowIndex, MaximumNumberOfRows)
		' Format the FormattedLicenceKey and Status columns
		Dim tblLicence As CCC_LicenceDataTable = TryCast(data, CCC_LicenceDataTable)
		If tblLicence IsNot Nothing Then
			tblLicence.BeginLoadData()
			' The check must run before the loop, because the Valid branch and IsValid both read
			' IsModuleActive.
			If CCCFeatures.ModulesCanBeDeactivatedOrReactivated Then
				Me.CheckIfLicenceModulesAreActive(tblLicence)
			End If
			For Each rowLicence As CCC_LicenceRow In tblLicence
				' An empty or Nothing key gives an empty formatted key instead of reaching the
				' formatter.
				If Len(rowLicence.LicenceKey) > 0 Then
					rowLicence.FormattedLicenceKey = CCCbaseLicenceGenerator.FormatLicenceKey(rowLicence.LicenceKey)
				Else
					rowLicence.FormattedLicenceKey = ""
				End If
				Dim licenceStatus As CCCLicenceStatus = CCCLicence.GetLicenceStatus(rowLicence)
				Select Case licenceStatus.Status
					Case CCCLicenceStatus.LicenceStatus.Valid
						' With the feature on, a missing IsModuleActive value counts as inactive
						' through GetValueOrDefault.
						If CCCFeatures.ModulesCanBeDeactivatedOrReactivated = False OrElse rowLicence.IsModuleActive.GetValueOrDefault() Then
							rowLicence.Status = "Valid"
						Else
							rowLicence.Status = "Module Not Active"
						End If
					Case CCCLicenceStatus.LicenceStatus.Expired
						rowLicence.Status = "Expired"
					Case Else
						rowLicence.Status = "Invalid"
				End Select
				rowLicence.Expires = Me.GetExpiryDateFieldForLicenceRow(licenceStatus)
				' Same rule as the status text, so rows shown as "Module Not Active" get False
				' here.
				rowLicence.IsValid = licenceStatus.Status = CCCLicenceStatus.LicenceStatus.Valid _
						AndAlso (CCCFeatures.ModulesCanBeDeactivatedOrReactivated = False OrElse rowLicence.IsModuleActive.GetValueOrDefault())
			Next
			' Accepting changes keeps the computed values from being reported as pending edits.
			tblLicence.AcceptChanges()
			tblLicence.EndLoadData()
		End If
	End Sub

	''' <summary>
	''' Subclasses can override this; by default it returns the status's expiry description
	''' unchanged.
	''' </summary>
	Protected Overridable Function GetExpiryDateFieldForLicenceRow(LicenceStatus As CCCLicenceStatus) As String
		Return LicenceStatus.ExpiryDescription
	End Function
End Class
