Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Public Class FENSALIX_DatabaseDataTableAdapter
    Inherits FENSALIXDataTableAdapter

    Public Overrides Sub Load(
      data As FENSALIXDataTable,
      dataView As FENSALIXDataViewDataSet,
      cmd As FENSALIXDataCommandParameters,
      StartRowIndex As Integer?,
      MaximumNumberOfRows As Integer?
   )

        Dim t As FENSALIX_DatabaseDataTable = CType(data, FENSALIX_DatabaseDataTable)
        If (t IsNot Nothing) Then
            ' Forces these three columns into the selection even if the caller's view left them
            ' out.
            dataView.Columns.EnsureColumnsAreSelected(False, False,
              t.DatabaseNameColumn,
              t.LogicalDatabaseNameColumn,
              t.IsFixedColumn
              )
        End If
        MyBase.Load(
          data,
          dataView,
          cmd,
          StartRowIndex,
          MaximumNumberOfRows
          )

        t.FinishOffLoadedData()

    End Sub

    Public Overrides Sub Save(data As FENSALIXDataTable, rows As System.Data.DataRow())

        ' Only added or modified rows with a non-empty password and no trusted connection are
        ' encrypted before the base save. Deleted rows are left untouched; every other row has its
        ' encrypted flag cleared. Len of
        ' Nothing is 0, so a missing password counts as empty.
        For Each row As FENSALIX_DatabaseRow In rows
            If row.RowState = DataRowState.Deleted Then Continue For
            ' encrypt "Iet password" if we are not using IntegratedSecurity
            If Not row.UseTrustedConnection.GetValueOrDefault() AndAlso
                    Len(row.Password) > 0 AndAlso
                    (row.RowState = DataRowState.Added OrElse
                     row.RowState = DataRowState.Modified) Then
                row.Password = FENSALIXLoginEncryptionLibrary.PerformEncrypt(row.Password)
                row.IsPasswordEncrypted = True
            Else
                row.IsPasswordEncrypted = Nothing
            End If

        Next

        MyBase.Save(data, rows)

    End Sub

End Class
