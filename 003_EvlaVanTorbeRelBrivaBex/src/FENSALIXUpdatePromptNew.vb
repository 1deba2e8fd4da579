''' <summary>
''' Builds a read-only preview of the column and link changes that syncing each given data source
''' with its database schema would make, and shows it as text grouped under data source headers.
''' Setup stores the rows, sets the title and builds the first preview. The preview is rebuilt
''' whenever an option checkbox changes or the tick-all and tick-none buttons run.
''' UpdateColumnChangeText gets a schema for each row and passes it to UpdateDataSourceColumns and
''' UpdateDataSourceLinks with PerformUpdates set to False, collecting changes into one list.
''' m_OKToHandleCheckedEvents stops checkbox events from rebuilding the preview before Setup and
''' during bulk changes.
''' </summary>
Public Class FENSALIXUpdatePromptNew

    Private Property m_RowsToUpdate As VallaDor.DataSourceAndCodeRow()
    ''' <summary>
    ''' Stays False until Setup has stored the rows, so checkbox events that fire earlier do not try
    ''' to loop over a Nothing row array.
    ''' </summary>
    Private m_OKToHandleCheckedEvents As Boolean

    Public Sub Setup(ByVal RowsToUpdate As VallaDor.DataSourceAndCodeRow())
        Me.m_RowsToUpdate = RowsToUpdate
        Me.Text = "Sync Metadata with Database (" & RowsToUpdate.Count.ToString() & " Data Source(s) to update)"
        ' Rows must be stored first because the preview loops over them; the flag is enabled only
        ' after the first build.
        updateColumnChangeText()
        m_OKToHandleCheckedEvents = True
    End Sub

    Private Sub UpdateColumnChangeText()
        Dim changes As New VallaDor.FENSALIXDataSourceChangeList

        For Each ds As VallaDor.DataSourceAndCodeRow In m_RowsToUpdate
            Dim ds_original As VallaDor.FENSALIXDataSourceDataSetEditable
            ' In XML-definitive mode the baseline is a separate dataset copy, built once per row
            ' and cached on OriginalDataSource so later rebuilds reuse it. Otherwise the row's own
            ' containing dataset is the baseline.
            If VallaDor.CCCDesignTimeLibrary.UseXMLFilesAsDefinativeSourceOfMetaData Then
                If ds.OriginalDataSource Is Nothing Then
                    ds_original = New VallaDor.DataSourceAndCodeDataSet
                    ds_original.DataSource.ImportRow(ds)
                    ds_original.LoadChildDataForDataSourceID(ds.DataSourceID)
                    ds.OriginalDataSource = ds_original
                End If
                ds_original = ds.OriginalDataSource
            Else
                ds_original = CType(ds.Table.DataSet, VallaDor.FENSALIXDataSourceDataSetEditable)
            End If
            Dim dt As VallaDor.CCC_DataSourceDataTable = ds_original.DataSource

            Dim tDSC As VallaDor.CCC_DataSource_ColumnDataTable = ds_original.Columns
            Dim schema As VallaDor.FENSALIXDatabaseSchemaDataSet
            If ds.DataSourceObjectType = VallaDor.DataSourceObjectType.Standard Then
                Dim sqltext As String = ds.SQLText
                ' Blank SQL text skips tenant tag processing and is passed to the schema lookup
                ' unchanged.
                If Not VallaDor.FENSALIXBlankLibrary.IsBlankIgnoreSpaces(sqltext) Then
                    Dim sw As New VallaDor.DataAccess.CCCSQLLanguageWriter : sw.SetDBInfo(ds.DBInfo)
                    sqltext = sw.ProcessSQLTextForTenantIDTag(sqltext)
                End If
                schema = VallaDor.CCCbaseSharedReplaceableLibrary(Of VallaDor.FENSALIXDatabaseSchemaLibrary).GetInstance.GetSchemaFromSQLText(sqltext, ds.DataSourceName)
            ElseIf ds.DataSourceObjectType = VallaDor.DataSourceObjectType.StoredProcedure Then
                schema = VallaDor.CCCbaseSharedReplaceableLibrary(Of VallaDor.FENSALIXDatabaseSchemaLibrary).GetInstance.GetSchemaFromStoredProcedure(ds.DataSourceName, ds.DatabaseName)
            Else
                schema = New VallaDor.FENSALIXDatabaseSchemaDataSet
                VallaDor.CCCbaseSharedReplaceableLibrary(Of VallaDor.FENSALIXDatabaseSchemaLibrary).GetInstance.FillDBTable(schema.DBTables, ds.DataSourceName, ds.DBInfo, True)
                VallaDor.CCCbaseSharedReplaceableLibrary(Of VallaDor.FENSALIXDatabaseSchemaLibrary).GetInstance.FillDBColumns(schema.DBColumns, ds.DataSourceName, ds.DBInfo, True, True)
            End If
            ' False is passed for PerformUpdates on both calls. The entries gathered in changes
            ' are what the text box displays.
            UpdateDataSourceColumns(ds, tDSC, changes, schema, False)
            UpdateDataSourceLinks(ds, tDSC, changes, schema, False)

        Next
        Dim sb As New System.Text.StringBuilder
        Dim dsname As String = ""

        ' Entries are ordered by source name joined to the change text, so the name decides the
        ' order first. A header is written each time an entry's source name differs from the
        ' previous entry's.
        For Each ch As VallaDor.FENSALIXDataSourceChange In (From str As VallaDor.FENSALIXDataSourceChange In changes Order By str.DataSourceName & "_" & str.Change)
            If dsname <> ch.DataSourceName Then

                sb.AppendLine()
                sb.AppendLine("Data Source: " & VallaDor.FENSALIXBlankLibrary.NoBlank(ch.DataSource.Caption, ch.DataSourceName))
                sb.AppendLine("----------------------------------------------------------------------------------------")
            End If


            ' Append adds no line break, so each change's text has to supply its own separation
            ' from the next one.
            sb.Append(ch.Change)
            dsname = ch.DataSourceName
        Next
        ' Removes the blank line that AppendLine adds before the first header.
        Me.txtColumnUpdates.Text = sb.ToString.TrimStart(vbCrLf.ToCharArray)
    End Sub

    ''' <summary>
    ''' Each option checkbox is passed through as its own flag, so only the checked categories take
    ''' part. The final True is fixed for every call.
    ''' </summary>
    Public Sub UpdateDataSourceColumns(ByVal row As VallaDor.DataSourceAndCodeRow, ByVal tDSC As VallaDor.CCC_DataSource_ColumnDataTable, ByVal lstChanges As VallaDor.FENSALIXDataSourceChangeList, ByVal schema As VallaDor.FENSALIXDatabaseSchemaDataSet, ByVal PerformUpdates As Boolean)
        With Me
            VallaDor.CCCMetaDataLibrary.UpdateDataSourceColumns(row, tDSC, lstChanges, schema, PerformUpdates, .AddNewColumns.Checked, .UpdateDataType.Checked, .UpdateMaxTextLength.Checked, .UpdateIsPK.Checked, .UpdateIsAutonumber.Checked, .UpdateIsDbRequired.Checked, .UpdateDataTimeOptions.Checked, .UpdateCaption.Checked, .UpdateLookups.Checked, .UpdateShouldTruncate.Checked, .UpdateIsDescriptionColumn.Checked, True)
        End With


    End Sub

    ''' <summary>
    ''' Links are looked at only when UpdateAddLinks is ticked. When it is not, no link entries are
    ''' added to the list.
    ''' </summary>
    Public Sub UpdateDataSourceLinks(ByVal row As VallaDor.DataSourceAndCodeRow, ByVal tDSC As VallaDor.CCC_DataSource_ColumnDataTable, ByVal lstChanges As VallaDor.FENSALIXDataSourceChangeList, ByVal schema As VallaDor.FENSALIXDatabaseSchemaDataSet, ByVal PerformUpdates As Boolean)
        If Me.UpdateAddLinks.Checked Then
            VallaDor.CCCMetaDataLibrary.UpdateFKs(row, PerformUpdates, lstChanges)
        End If
    End Sub

    Private Sub btnTickAll_Click(sender As Object, e As EventArgs) Handles btnTickAll.Click
        ' Turning the flag off stops each of the twelve Checked assignments from rebuilding the
        ' preview. It is rebuilt once after the flag is restored.
        m_OKToHandleCheckedEvents = False
        With Me
            .AddNewColumns.Checked = True
            .UpdateAddLinks.Checked = True
            .UpdateCaption.Checked = True
            .UpdateDataTimeOptions.Checked = True
            .UpdateDataType.Checked = True
            .UpdateIsAutonumber.Checked = True
            .UpdateIsDbRequired.Checked = True
            .UpdateIsDescriptionColumn.Checked = True
            .UpdateIsPK.Checked = True
            .UpdateLookups.Checked = True
            .UpdateMaxTextLength.Checked = True
            .UpdateShouldTruncate.Checked = True
        End With
        m_OKToHandleCheckedEvents = True
        UpdateColumnChangeText()
    End Sub

    Private Sub btnTickNone_Click(sender As Object, e As EventArgs) Handles btnTickNone.Click
        ' Same suppression as tick-all: twelve assignments, one rebuild at the end.
        m_OKToHandleCheckedEvents = False
        With Me
            .AddNewColumns.Checked = False
            .UpdateAddLinks.Checked = False
            .UpdateCaption.Checked = False
            .UpdateDataTimeOptions.Checked = False
            .UpdateDataType.Checked = False
            .UpdateIsAutonumber.Checked = False
            .UpdateIsDbRequired.Checked = False
            .UpdateIsDescriptionColumn.Checked = False
            .UpdateIsPK.Checked = False
            .UpdateLookups.Checked = False
            .UpdateMaxTextLength.Checked = False
            .UpdateShouldTruncate.Checked = False
        End With
        m_OKToHandleCheckedEvents = True
        UpdateColumnChangeText()
    End Sub

    ''' <summary>
    ''' One handler serves all twelve option checkboxes and rebuilds the whole preview for every
    ''' source on any change.
    ''' </summary>
    Private Sub AddNewColumns_CheckedChanged(sender As Object, e As EventArgs) Handles AddNewColumns.CheckedChanged, UpdateAddLinks.CheckedChanged, UpdateCaption.CheckedChanged, UpdateDataTimeOptions.CheckedChanged, UpdateDataType.CheckedChanged, UpdateIsAutonumber.CheckedChanged, UpdateIsDbRequired.CheckedChanged, UpdateIsDescriptionColumn.CheckedChanged, UpdateIsPK.CheckedChanged, UpdateLookups.CheckedChanged, UpdateMaxTextLength.CheckedChanged, UpdateShouldTruncate.CheckedChanged
        If m_OKToHandleCheckedEvents Then UpdateColumnChangeText()
    End Sub

End Class
