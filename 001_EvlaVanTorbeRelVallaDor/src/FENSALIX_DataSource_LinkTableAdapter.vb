' Loads FENSALIX_DataSource_Link rows and fills in missing parent and child data source captions.
' At the start of Load, the table's AutoFillInDataSourceCaptionsWhenLoading flag is copied onto
' the adapter. While that flag is on, CreateSQLLanguageWriter hands out
' FENSALIX_DataSource_Link_SQLLanguageWriter, which makes the four link caption and name columns
' fall back to the joined data source's Caption or DataSourceName. After the base load, rows that
' still lack a caption get one from the metadata lookup.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Public Class FENSALIX_DataSource_LinkDataTableAdapter
    Inherits DataAccess.FENSALIXDataTableAdapter

    Protected Overrides Function CreateSQLLanguageWriter() As DataAccess.CCCSQLLanguageWriter
        ' The writer is chosen on each call, so the property's value at the moment the writer is
        ' created decides which writer is used.
        If AutoFillInDataSourceCaptionsWhenLoading Then
            Return New FENSALIX_DataSource_Link_SQLLanguageWriter
        Else
            Return MyBase.CreateSQLLanguageWriter
        End If
    End Function

    ''' <summary>
    ''' Defaults to True, so captions are filled in unless a caller turns this off.
    ''' </summary>
    Private _AutoFillInDataSourceCaptionsWhenLoading As Boolean = True
    Public Property AutoFillInDataSourceCaptionsWhenLoading As Boolean
        Get
            Return _AutoFillInDataSourceCaptionsWhenLoading
        End Get
        Set(value As Boolean)
            _AutoFillInDataSourceCaptionsWhenLoading = value
        End Set
    End Property

    Public Overrides Sub Load(data As FENSALIXDataTable, dataView As FENSALIXDataViewDataSet, cmd As FENSALIXDataCommandParameters, StartRowIndex As Integer?, MaximumNumberOfRows As Integer?)
        Dim dt As FENSALIX_DataSource_LinkDataTable = TryCast(data, FENSALIX_DataSource_LinkDataTable)
        ' Copied before the base load, so a writer created during that load follows the table's
        ' setting rather than the adapter's previous value.
        Me.AutoFillInDataSourceCaptionsWhenLoading = dt.AutoFillInDataSourceCaptionsWhenLoading
        MyBase.Load(data, dataView, cmd, StartRowIndex, MaximumNumberOfRows)

        If dt.AutoFillInDataSourceCaptionsWhenLoading Then
            For Each lrl As FENSALIX_DataSource_LinkRow In data.Select()
                ' In VB, Len of Nothing is 0, so both a null and an empty caption count as
                ' missing; a caption the query already supplied is kept.
                If lrl.ChildDataSourceID.HasValue AndAlso Len(lrl.ChildDataSource) = 0 Then
                    Dim ds As FENSALIXDataSourceDataSet = FENSALIXMetaData.FindDataSource(lrl.ChildDataSourceID.Value, UserProps, Nothing)
                    ' Only an unambiguous lookup is used: zero matches or more than one leave the
                    ' caption untouched.
                    If ds IsNot Nothing AndAlso ds.DataSource.Count = 1 Then
                        lrl.ChildDataSource = ds.DataSourceRow.Caption
                    End If
                End If

                If lrl.ParentDataSourceID.HasValue AndAlso Len(lrl.ParentDataSource) = 0 Then
                    Dim ds As FENSALIXDataSourceDataSet = FENSALIXMetaData.FindDataSource(lrl.ParentDataSourceID.Value, UserProps, Nothing)
                    If ds IsNot Nothing AndAlso ds.DataSource.Count = 1 Then
                        lrl.ParentDataSource = ds.DataSourceRow.Caption
                    End If
                End If
            Next
        End If

    End Sub

    Public Overrides Sub LoadFromOtherDatabase(ByVal data As FENSALIXDataTable, ByVal dataView As FENSALIXDataViewDataSet, ByVal DBInfo As FENSALIXDatabaseConnectInfo)
        MyBase.LoadFromOtherDatabase(data, dataView, DBInfo)
    End Sub
End Class

Friend Class FENSALIX_DataSource_Link_SQLLanguageWriter
    Inherits CCCSQLLanguageWriter

    Public Overrides Function GetColumnSQL(rowDataSourceColumn As FENSALIX_DataSource_ColumnRow, UseOfflineData As Boolean, DataSourceDefinition As FENSALIXDataSourceDataSet, Links As CCCSQLLanguageWriter_UniqueLinkList, UseLocalCopiesOfValues As Boolean) As String
        Dim Result As String
        Select Case rowDataSourceColumn.DataSourceColumnName
            Case "ParentDataSourceLinkCaption"
                ' This depends on the query joining FENSALIX_DataSource under the aliases
                ' _FENSALIX_DataSource_ParentDataSourceID_link and
                ' _FENSALIX_DataSource_ChildDataSourceID_link.
                Result = "IsNull([_FENSALIX_DataSource_Link].[ParentDataSourceLinkCaption],[_FENSALIX_DataSource_ParentDataSourceID_link].[Caption]) AS ParentDataSourceLinkCaption"
            Case "ParentDataSourceLinkName"
                Result = "IsNull([_FENSALIX_DataSource_Link].[ParentDataSourceLinkName],[_FENSALIX_DataSource_ParentDataSourceID_link].[DataSourceName]) AS ParentDataSourceLinkName"
            Case "ChildDataSourceLinkCaption"
                Result = "IsNull([_FENSALIX_DataSource_Link].[ChildDataSourceLinkCaption],[_FENSALIX_DataSource_ChildDataSourceID_link].[Caption]) AS ChildDataSourceLinkCaption"
            Case "ChildDataSourceLinkName"
                Result = "IsNull([_FENSALIX_DataSource_Link].[ChildDataSourceLinkName],[_FENSALIX_DataSource_ChildDataSourceID_link].[DataSourceName]) AS ChildDataSourceLinkName"
            Case Else
                Result = ""
        End Select

        ' An empty Result means the column is not one of the four link caption or name columns, so
        ' the base writer builds its SQL.
        If Len(Result) > 0 Then
            Result = SQLLanguageFormatter.FixColumnExpression(Result)
        Else
            Result = MyBase.GetColumnSQL(rowDataSourceColumn, UseOfflineData, DataSourceDefinition, Links, UseLocalCopiesOfValues)
        End If

        Return Result
    End Function
End Class
