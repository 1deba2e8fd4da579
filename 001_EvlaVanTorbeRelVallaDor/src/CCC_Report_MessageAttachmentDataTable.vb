' Typed data table for report message attachments, where each row points to a file by FileID and
' carries an embedded-resource flag. EnsureFileIsAdded returns the row for a file, adding a new
' one only when none exists. The cache-invalidation sources are the same as the report table's.
#Region " Custom Code "
Imports System.Xml.Serialization

Public Class CCC_Report_MessageAttachmentDataTable
    Inherits baseCCC_Report_MessageAttachmentDataTable


#Region " Designer-generated code "
    'NOTE: I've found that the designer often loses a ByVals on the protected constructor below
    '    for some reason, this often causes an error on the NewTypedRow function. Very important
    '    that it is here for typed functions to work
    <Obsolete("Use CCCObjectFactory to create this DataTable")>
    Public Sub New()
        MyBase.New()
    End Sub
    Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
        MyBase.New()
    End Sub

#End Region
    Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)
    End Sub
    Public Function NewCCC_Report_MessageAttachmentRow() As CCC_Report_MessageAttachmentRow
        Return MyBase.NewRow()
    End Function

    
#Region " RowCounts for Icons on Edit List Page "

    ''' <summary>
    ''' Returns 0 for any record state, so this table reports no changed-row count.
    ''' </summary>
    Public Overrides Function GetRowCountForDataTableChanges(ByVal recordStates As System.Data.DataViewRowState) As Integer
        Return 0
    End Function

#End Region

#Region " Expand "


    ''' <summary>
    ''' Keeps one attachment row per file: a linear scan returns the first row whose FileID value
    ''' matches, and only when none matches is a new row built and added. IsEmbeddedResource is
    ''' applied only to a new row, so calling with True for a file already added with False returns
    ''' that row still set to False.
    ''' </summary>
    Public Function EnsureFileIsAdded(ByVal rowFile As CCC_FileRow, ByVal IsEmbeddedResource As Boolean) As CCC_Report_MessageAttachmentRow
        Dim RetRow As CCC_Report_MessageAttachmentRow = Nothing

        For Each rowMessageAttachment As CCC_Report_MessageAttachmentRow In Me.Select()
            If rowMessageAttachment.FileID.Value = rowFile.FileID.Value Then
                RetRow = rowMessageAttachment
                Exit For
            End If
        Next
        If RetRow Is Nothing Then
            RetRow = NewRow()
            RetRow.FileID = rowFile.FileID
            RetRow.IsEmbeddedResource = IsEmbeddedResource
            AddRow(RetRow)
        End If

        Return RetRow
    End Function

#End Region

#Region " GetAdditionalDataSourcesForInvalidateCache "

    ''' <summary>
    ''' Uses the report table's data sources, so both tables invalidate the same cache entries.
    ''' </summary>
    Public Overrides Function GetAdditionalDataSourcesForInvalidateCache() As String()
        Return CCC_ReportDataTable.GetReportsDataSourcesForInvalidateCache()
    End Function

#End Region

#Region " CCM - No Code "
    ''' <summary>
    ''' Left empty, so no metadata defaults or linked columns are applied to these rows.
    ''' </summary>
    Public Overrides Sub DefaultValuesFromMetaData(ByVal Row As CCCDataRow)
    End Sub
    Public Overrides Sub SetLinkedColumns(ByVal Row As FENSALIXDataRow, ByVal ColumnsAlreadyLoaded() As CCCDataColumn, ByVal LinkedColumnsNeeded() As CCCDataColumn)
    End Sub
#End Region

End Class
#End Region
