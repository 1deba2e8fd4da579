' Loads the reports-with-links view through the base adapter, then filters and relabels the loaded
' rows in place. A row stays only if the current user may open its report and its ScreenContext
' matches the current execution context, unless the table ignores screen context; all other rows
' are deleted. Each kept row gets a computed LinkName, and a row with a real link whose key fields
' differ also gets that LinkName appended to its ReportName.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Public Class FENSALIX_vReportsWithDataSourceLinksDataTableAdapter

    Inherits FENSALIXDataTableAdapter

    Public Overrides Sub Load(ByVal data As FENSALIXDataTable, ByVal dataView As FENSALIXDataViewDataSet, ByVal cmd As FENSALIXDataCommandParameters, ByVal StartRowIndex As Integer?, ByVal MaximumNumberOfRows As Integer?)
        data.RowLoadLimit = 0
        MyBase.Load(data, dataView, cmd, StartRowIndex, MaximumNumberOfRows)
        Dim dTable = DirectCast(data, FENSALIX_vReportsWithDataSourceLinksDataTable)

        If data.Rows.Count > 0 Then
            ' Fetched once per load, only when rows exist, and shared by every GetLinkDescription
            ' call below.
            Dim dataSourceDataTable As FENSALIX_DataSourceDataTable = FENSALIXMetaData.GetDataSourceList(False, UserProps)
            ' Select returns an array snapshot, so deleting rows inside the loop does not disturb
            ' the iteration.
            Dim rows As System.Data.DataRow() = data.Select()
            For Each dr As FENSALIX_vReportsWithDataSourceLinksRow In rows
                ' Report unless IsMessage is True; Nothing counts as Report.
                Dim permissionObjectType As PermissionObjectType = PermissionObjectType.Report
                If dr.IsMessage.HasValue Then
                    If dr.IsMessage.Value Then
                        permissionObjectType = PermissionObjectType.Message
                    End If
                End If
                If FENSALIXPermissionsLibrary.DoesUserHavePermission(data.GetCurrentUserName, dr.ReportName, "Open", permissionObjectType, True, data.UserProps) Then
                    If dTable.IgnoreReportScreenContextWhenLoading OrElse FENSALIXExecutionContext.ContainsAny(dr.ScreenContext) Then
                        dr.LinkName = FENSALIXMetaData.GetLinkDescription(dr.DataSourceID, dr.DataSourceLinkID, dr.ParentDataSourceLinkCaption, dr.ChildDataSourceLinkCaption, dr.ParentDataSourceID, dr.ChildDataSourceID, dr.ParentKeyFields, dr.ChildKeyFields, True, dataSourceDataTable, dr.IsMessage.GetValueOrDefault)
                        If dr.DataSourceLinkID.HasValue Then
                            ' The suffix is skipped when the key-field lists match ignoring case:
                            ' "ID" and "id" leave "Sales" unchanged, while "ID" and "OrderID" turn
                            ' it into "Sales (LinkName)".
                            If Not dr.DataSourceLinkID.Equals(Guid.Empty) AndAlso String.Compare(dr.ChildKeyFields, dr.ParentKeyFields, StringComparison.OrdinalIgnoreCase) <> 0 Then
                                dr.ReportName = dr.ReportName & " (" & dr.LinkName & ")"
                            End If
                        End If
                    Else
                        dr.Delete()
                    End If
                Else
                    dr.Delete()
                End If
            Next
        End If

    End Sub

End Class
