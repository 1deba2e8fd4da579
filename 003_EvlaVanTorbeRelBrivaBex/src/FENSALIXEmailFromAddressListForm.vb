' List form that binds the email-from-address table to its grid when the form loads. Viewing
' details and creating a record both go through FENSALIXFromAddressGridNavigator, which reloads
' the whole list after a change. Deleting goes through FENSALIXGridDeleteNoneFixedDataCommand.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXEmailFromAddressListForm
    Inherits FENSALIXBaseSearchForm

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Protected Overrides Sub OnLoadSafe(ByVal e As System.EventArgs)
        ' The base load runs first, so the grid exists before its commands are replaced.
        MyBase.OnLoadSafe(e)

        grdEmailFromAddress.ViewDetailsCommand.DataGridNavigatorTypeOverride = GetType(FENSALIXFromAddressGridNavigator)
        grdEmailFromAddress.NewRecordCommand.DataGridNavigatorTypeOverride = GetType(FENSALIXFromAddressGridNavigator)

        Dim DeleteCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXGridDeleteNoneFixedDataCommand)(Me)
        grdEmailFromAddress.DeleteCommand = DeleteCommand

        'table
        Dim FromAddressTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_EmailFromAddressDataTable)(Me)

        Dim FromAddressDataView = FENSALIXDataViewDataSet.CreateDataViewDefault(FromAddressTable)
        Dim FromAddressColumns = FromAddressDataView.Columns
        ' Description, address and the fixed flag are made sure to be among the view's selected
        ' columns.
        FromAddressColumns.EnsureColumnsAreSelected(True, False, FromAddressTable.DescriptionColumn, FromAddressTable.EmailAddressColumn, FromAddressTable.IsFixedColumn)

        ' The table and its view are handed over together, so the grid shows the columns chosen
        ' above.
        grdEmailFromAddress.SetDataSource(FromAddressTable, FromAddressDataView)
    End Sub
End Class
