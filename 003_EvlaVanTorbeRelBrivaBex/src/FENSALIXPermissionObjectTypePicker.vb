' Fills the object-type combo with a lookup over the object-type list, sorted ascending by object
' type. It then exposes the chosen value as text and re-raises the combo's value changes as the
' picker's own event.
Imports EvlaVan.TorbeRel.VallaDor

Partial Public Class FENSALIXPermissionObjectTypePicker

    Public Sub Initialise()
        Dim datatable As FENSALIX_vObjectTypeListDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_vObjectTypeListDataTable)(Me)
        Dim DataView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(datatable)
        ' Primary key columns go into the view first, and the object type column is then made sure
        ' to be selected so the lookup can show it.
        DataView.Columns.AddPKColumns()
        DataView.Columns.EnsureColumnIsSelected(True, False, datatable.ObjectTypeColumn)
        DataView.SortOrders.SetColumnSortOrder(SortDirection.Ascending, datatable.ObjectTypeColumn)
        datatable.UpdateDataViewForLookup(datatable, DataView)
        Dim fensalixLookup As New FENSALIXLookup(datatable, DataView, datatable.ObjectTypeColumn)
        cboObjectType.Lookup = fensalixLookup

    End Sub

    Public ReadOnly Property SelectedObjectType() As String
        Get
            ' Any exception while reading or converting the selected value yields an empty string,
            ' the same as having no selection.
            Try
                If cboObjectType.SelectedValue IsNot Nothing Then

                    Return CStr(cboObjectType.SelectedValue)
                Else
                    Return ""
                End If
            Catch ex As Exception
                Return ""
            End Try


        End Get
    End Property

    Public Event SelectedObjectTypeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    Private Sub cboObjectType_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboObjectType.ValueChanged

        ' The picker itself is passed as sender, not the combo.
        RaiseEvent SelectedObjectTypeChanged(Me, New EventArgs)


    End Sub

 
End Class
