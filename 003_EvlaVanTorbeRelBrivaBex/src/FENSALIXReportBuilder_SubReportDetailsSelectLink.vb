' Shows a picker dialog of candidate data source links, sorted by description. Confirming with OK
' or a double-click writes the selected link's ID into the field passed to Setup. Setup must
' therefore be called before the dialog is shown.
Imports EvlaVan.TorbeRel.VallaDor
Imports Janus.Windows.GridEX

Partial Public Class FENSALIXReportBuilder_SubReportDetailsSelectLink

    Private m_fldLink As FENSALIXField

    ''' <summary>
    ''' ImportRow copies each candidate into a new table, so the grid never binds to the caller's
    ''' rows. Turning reload off keeps the table limited to these copies.
    ''' </summary>
    Public Sub Setup(ByVal fldLink As FENSALIXField, ByVal rowsPossibleLinks As IEnumerable(Of FENSALIX_vDataSourceLinkRow))
        m_fldLink = fldLink

        Dim tblLink = FENSALIXObjectFactory.CreateObject(Of FENSALIX_vDataSourceLinkDataTable)()
        For Each row In rowsPossibleLinks
            tblLink.ImportRow(row)
        Next

        tblLink.AllowReloadData = False
        tblLink.HasLoadedData = True

        With grdLinks
            Dim view = .GetView(tblLink)
            view.Columns.EnsureColumnsAreSelected(True, False, tblLink.DescriptionColumn)
            view.SortOrders.SetColumnsSortOrder(SortDirection.Ascending, tblLink.DescriptionColumn)
            .SetDataSource(tblLink, view)
        End With
    End Sub

    Protected Overrides Sub OnOKClick()
        If SelectValue() Then
            Close()
        End If
    End Sub

    Private Sub grdLinks_DoubleClick(sender As Object, e As System.EventArgs) Handles grdLinks.DoubleClick
        If SelectValue() Then
            Close()
        End If
    End Sub

    ''' <summary>
    ''' With no selected row, this returns False, so the dialog stays open and the field keeps its
    ''' old value.
    ''' </summary>
    Private Function SelectValue() As Boolean
        Dim rw = TryCast(grdLinks.SelectedRow, FENSALIX_vDataSourceLinkRow)
        If rw IsNot Nothing Then
            m_fldLink.Value = rw.DataSourceLinkID
            Return True
        Else
            Return False
        End If
    End Function

End Class
