Imports System.ComponentModel
Imports EvlaVan.TorbeRel.VallaDor
Imports Common = EvlaVan.TorbeRel.VallaDor

''' <summary>
''' Provides an Implementation for viewing and modifying a DataRow row within a DataTable (and DataSet)
''' </summary>
''' <remarks></remarks>
Public Interface ICCCDataEntryForm
    ''' <summary>
    ''' The mode and the navigator are set together in one call.
    ''' </summary>
    Sub SetGridNavigator(ByVal FormDataMode As FormDataMode, ByVal DataGridNavigator As ICCCDataGridNavigator)
    ''' <summary>
    ''' Row is typed Object, so the form must cast it to its own row type.
    ''' </summary>
    Sub InitialiseFormForDataRow(ByVal Row As Object, ByVal MakeFieldsReadOnly As Boolean)
    ReadOnly Property FormDataMode() As FormDataMode
    Event FormDataRowChanged As EventHandler
    Sub Close(ByVal SuppressCancelWarning As Boolean)
    ReadOnly Property DataGridNavigator() As ICCCDataGridNavigator
    ''' <summary>
    ''' Returns the broken rules. IgnoreDataConflicts controls how conflicts with stored data are
    ''' treated.
    ''' </summary>
    Function StoreChangesIfValid(ByVal IgnoreDataConflicts As Boolean) As Common.FENSALIXBrokenRulesList
    Function ValidateForm() As Common.FENSALIXBrokenRulesList
    ReadOnly Property HasChanges() As Boolean
    ReadOnly Property DataRow() As Common.FENSALIXDataRow
    ReadOnly Property CountOfChangedRows() As Integer
    ReadOnly Property CurrentRowNeedsReloading() As Boolean
    Function GetDataCaption() As String
    ReadOnly Property SavesChangesToDatabase() As Boolean
    Function GetDisplayFullAuditDetailsSetting() As FullAuditDetails

    ''' <summary>
    ''' Call before creating a new Dataset to add Table Mappings or XmlColumnMappings 
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Sub OnCreateDataSet(e As FENSALIXCreateDataSetEventArgs)

    ''' <summary>
    ''' For Use by the database to set default Values
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Sub OnCustomDefaultValues(ByVal e As FENSALIXDataRowEventArgs)
    ''' <summary>
    ''' For Custom Filters
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>Used for setting the Correct Editors for the Search Conditions</remarks>
    Function GetContextName() As String

    'Returns Permissions To Column_Changing or Value_Changing
    Function GetFieldPermissions(ByVal Column As Common.CCCDataColumn) As Common.FieldPermissions
    ''' <summary>
    ''' Provides a unique identifier for this screen
    ''' </summary>
    ''' <value></value>
    ''' <remarks>
    ''' Used for loading/saving screen size and other screen-specific information.
    ''' </remarks>
    ReadOnly Property ScreenID() As Guid?

    Function GetRelatedItems() As Common.FENSALIXDataRow()

    ''' <summary>
    ''' Can be used to add columns that are used to find the datarow to edit.
    ''' This is used when a dataform context is lost, for example the screen is locked and rows have been deleted or
    ''' reports are run against the server on a different day.
    ''' </summary>
    ''' <param name="v"></param>
    ''' <param name="SelectedRow"></param>
    ''' <remarks></remarks>
    Sub AddColumnsForLoadingRowToEdit(ByVal v As FENSALIXDataViewDataSet, ByVal SelectedRow As FENSALIXDataRow)

End Interface

''' <summary>
''' Values are implicit: ReadOnlyRecord=0, EditRecord=1, NewRecord=2. Inserting a member shifts the
''' later values.
''' </summary>
Public Enum FormDataMode
    ReadOnlyRecord
    EditRecord
    NewRecord
End Enum
