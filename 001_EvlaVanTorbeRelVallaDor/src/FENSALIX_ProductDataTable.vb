Option Explicit On


Imports EvlaVan.TorbeRel.VallaDor.DataAccess

' *****************************************************************************************
' FENSALIX_Product. 
' *****************************************************************************************
Public Class FENSALIX_ProductDataTable
  Inherits baseFENSALIX_ProductDataTable


  Friend Shared cProductTableScrambleKey() As Byte = New Byte() {0, 0, 0, 0}

  <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
  Public Sub New()
    MyBase.New()
  End Sub
  ' ********************************************************************
  ' * TableOperationExtender function(s).
  ' ********************************************************************

  Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
    MyBase.New()
  End Sub

  ' ********************************************************************
  ' * JustBuiltSelectCommandText().
  ' ********************************************************************
  Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As System.String)
    ' * Let MyBase parse it.
    MyBase.JustBuiltSelectCommandText(CommandText)

  End Sub


  Public Shared Function ReactivateModule(strReactivationCode As String) As FENSALIXBrokenRulesList
    Dim objBrokenRulesList As New FENSALIXBrokenRulesList
    Dim objActivationCode As FENSALIXActivationDeactivationCode

    ' * Instantiate the activation code object.
    objActivationCode = FENSALIXObjectFactory.CreateObject(Of FENSALIXActivationDeactivationCode)()
    ' * Attempt to initialise the activation code.
    Try
      objActivationCode.Initialise(strReactivationCode)
    Catch ex As Exception
      objBrokenRulesList.Add("The reactivation code was not valid", EnforcementLevel.StrictEnforcement)
      Return objBrokenRulesList
    End Try
    ' * Only allow reactivation codes, not deactivation codes.
    If objActivationCode.IsActivationCode = False Then
      objBrokenRulesList.Add("The reactivation code was not valid", EnforcementLevel.StrictEnforcement)
      Return objBrokenRulesList
    End If
    ' * Only allow the code to succeeed if the major version is equal to or less than 
    ' * the max version specified in the original generated activation code.
    Dim bytCurrentMajorVersion As Integer = FENSALIXAssemblyLibrary.ApplicationFileVersion.MajorVersion
    If objActivationCode.MaxAppVersion > 0 Then
      If bytCurrentMajorVersion > objActivationCode.MaxAppVersion Then
        objBrokenRulesList.Add("The reactivation code was not valid", EnforcementLevel.StrictEnforcement)
        Return objBrokenRulesList
      End If
    End If

    ' * Look for the product record, deleting it if it's found, and update the database.
    Dim objProductsTable As FENSALIX_ProductDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_ProductDataTable)()
    Dim objFilterDS As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(objProductsTable)
    objFilterDS.Columns.AddAllColumns(False, False)
    objFilterDS.Filters.SetColumnFilter(objProductsTable.CodeColumn, objActivationCode.ScrambledModuleCode)
    objFilterDS.Filters.SetColumnFilter(objProductsTable.ObjectItemColumn, objActivationCode.ScrambledOrganisationID)
    objProductsTable.TableAdapter.Load(objProductsTable, objFilterDS)

    If objProductsTable.Count = 1 Then
      objProductsTable(0).Delete()
      objProductsTable.TableAdapter.Save(objProductsTable)
      Return objBrokenRulesList
    Else
      objBrokenRulesList.Add("The reactivation code was not valid - The module this code relates to may already be active or not valid", EnforcementLevel.StrictEnforcement)
      Return objBrokenRulesList
    End If

  End Function

  Public Shared Function IsModuleActive(ModuleCode As String, OrganisationID As String) As Boolean
    Dim objProductsTable As FENSALIX_ProductDataTable
    Dim objFilterDS As FENSALIXDataViewDataSet
    ' * Re-scramble the codes according to the way they'd be stored in the database FENSALIX_Product. 
    OrganisationID = FENSALIXActivationDeactivationCode.ScrambleValue(cProductTableScrambleKey, OrganisationID)
    ModuleCode = FENSALIXActivationDeactivationCode.ScrambleValue(cProductTableScrambleKey, ModuleCode)

    objProductsTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_ProductDataTable)()
    objFilterDS = FENSALIXDataViewDataSet.CreateDataView(objProductsTable)
    objFilterDS.Filters.SetColumnFilter(objProductsTable.CodeColumn, ModuleCode)
    objFilterDS.Filters.SetColumnFilter(objProductsTable.ObjectItemColumn, OrganisationID)
    objProductsTable.TableAdapter.Load(objProductsTable, objFilterDS)

    ' * If no record matching the OrganisationID/ModuleCode is located in the 'Product' table, then the module is considered active.
    IsModuleActive = (objProductsTable.Count = 0)

  End Function

  Public Shared Sub AddRecord(OrganisationID As String, ModuleCode As String)
    ' * Re-scramble the codes according to the way they'd be stored in the database FENSALIX_Product. 
    OrganisationID = FENSALIXActivationDeactivationCode.ScrambleValue(cProductTableScrambleKey, OrganisationID)
    ModuleCode = FENSALIXActivationDeactivationCode.ScrambleValue(cProductTableScrambleKey, ModuleCode)

    Dim objProductsTable As FENSALIX_ProductDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_ProductDataTable)()

    Dim objProductRow As FENSALIX_ProductRow = objProductsTable.NewRow
    objProductRow.Code = ModuleCode
    objProductRow.ObjectItem = OrganisationID
    objProductsTable.Rows.Add(objProductRow)

    objProductsTable.TableAdapter.Save(objProductsTable)
  End Sub

  Public Shared Sub RemoveRecord(OrganisationID As String, ModuleCode As String)

    ' * Re-scramble the codes according to the way they'd be stored in the database FENSALIX_Product. 
    OrganisationID = FENSALIXActivationDeactivationCode.ScrambleValue(cProductTableScrambleKey, OrganisationID)
    ModuleCode = FENSALIXActivationDeactivationCode.ScrambleValue(cProductTableScrambleKey, ModuleCode)
    Dim objFilterDS As FENSALIXDataViewDataSet
    Dim objProductsTable As FENSALIX_ProductDataTable

    objProductsTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_ProductDataTable)()
    objFilterDS = FENSALIXDataViewDataSet.CreateDataView(objProductsTable)

    objFilterDS.Filters.SetColumnFilter(objProductsTable.CodeColumn, ModuleCode)
    objFilterDS.Filters.SetColumnFilter(objProductsTable.ObjectItemColumn, OrganisationID)
    objProductsTable.TableAdapter.Delete(objProductsTable, objFilterDS)
  End Sub

End Class
