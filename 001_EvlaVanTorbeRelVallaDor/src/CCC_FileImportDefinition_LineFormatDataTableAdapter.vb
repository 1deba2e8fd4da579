' Loads line-format rows through the base adapter, then fills each missing data source caption by
' looking up the row's data source ID, and marks the table unchanged.
Option Explicit On
Imports System
Imports System.Data

Public Class CCC_FileImportDefinition_LineFormatDataTableAdapter
    Inherits DataAccess.FENSALIXDataTableAdapter

    Public Overrides Sub Load(ByVal data As CCCDataTable, ByVal dataView As CCCDataViewDataSet, ByVal cmd As DataAccess.FENSALIXDataCommandParameters, ByVal StartRowIndex? As Integer, ByVal MaximumNumberOfRows? As Integer)
        MyBase.Load(data, dataView, cmd, StartRowIndex, MaximumNumberOfRows)

        ' Other table types give Nothing here, so only the base load applies.
        Dim impLineFormatDT As CCC_FileImportDefinition_LineFormatDataTable = TryCast(data, CCC_FileImportDefinition_LineFormatDataTable)
        If impLineFormatDT IsNot Nothing Then
            For Each imp As CCC_FileImportDefinition_LineFormatRow In impLineFormatDT
                ' Only null or empty captions are filled; rows without a DataSourceID stay blank.
                If imp.GetIsNull(impLineFormatDT.DataSourceCaptionColumn) OrElse Len(imp.DataSourceCaption) = 0 Then
                    If imp.DataSourceID.HasValue Then
                        Try
                            Dim ds As CCCDataSourceDataSet = CCCMetaData.GetDataSource(imp.DataSourceID.Value, UserProps, Nothing)
                            If ds IsNot Nothing Then
                                imp.DataSourceCaption = ds.DataSourceRow.Caption
                            End If
                        Catch ex As Exception
                            ' A failed lookup is logged and skipped so the remaining rows still
                            ' load.
                            CCCApplicationLoggingLibrary.WriteException(ex, "Error loading DataSourceCaption for CCC_FileImportDefinition_LineFormatDataTable", Nothing)
                        End Try
                    End If
                End If
            Next
            ' Keeps the filled captions from counting as pending edits.
            impLineFormatDT.AcceptChanges()
        End If
    End Sub

End Class
