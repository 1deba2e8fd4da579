' Cleans up dependent data when help topics are deleted or soft-deleted. Delete removes the linked
' context and context-data-source rows first, then loads the topics' content and deletes the
' topics through the base. It then scans each content for IMG tags and removes image file rows no
' longer in use. Save runs the same scan for topics just flagged IsDeleted but only flags the
' image rows. Load relabels devel-only topics as Developer level when the view filters on
' ContextName. FindUnusedHelpTopicFileRow is the shared step that maps one tag to an unused file
' row.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Public Class CCC_HelpTopicDataTableAdapter
    Inherits CCCDataTableAdapter

    Public Overrides Sub Delete(ByVal data As EvlaVan.TorbeRel.VallaDor.CCCDataTable, ByVal filter As EvlaVan.TorbeRel.VallaDor.FENSALIXDataViewDataSet, ByVal IncludeChildData As Boolean)

        'Delete CCC_HelpTopicContext
        Dim htcTable As CCC_HelpTopicContextDataTable = CCCObjectFactory.CreateObject(Of CCC_HelpTopicContextDataTable)()
        Dim htcFilter As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(htcTable)
        ' Linking to the caller's filter limits the child delete to rows tied to the topics being
        ' deleted; both child tables are cleared before the topics themselves.
        htcFilter.Filters.AddLinkedFilter(filter)

        htcTable.TableAdapter.Delete(htcTable, htcFilter)

        'Delete CCC_HelpTopicContextDataSource
        Dim htcdsTable As CCC_HelpTopicContextDataSourceDataTable = CCCObjectFactory.CreateObject(Of CCC_HelpTopicContextDataSourceDataTable)()
        Dim htcdsFilter As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(htcdsTable)
        htcdsFilter.Filters.AddLinkedFilter(filter)

        htcdsTable.TableAdapter.Delete(htcdsTable, htcdsFilter)

        Dim ht As CCC_HelpTopicDataTable = CCCObjectFactory.CreateObject(Of CCC_HelpTopicDataTable)()
        ' A copy of the caller's filter picks the same topics, trimmed to key, description and
        ' ContentText columns. It has to load before the base delete, because the deleted rows can
        ' no longer be read afterwards.
        Dim dv As CCCDataViewDataSet = filter.Copy
        dv.Columns.Clear()
        dv.Columns.AddPKColumns()
        dv.Columns.AddDescriptionColumns()
        dv.Columns.EnsureColumnsAreSelected(Nothing, Nothing, ht.ContentTextColumn)

        ht.TableAdapter.Load(ht, dv)

        MyBase.Delete(data, filter, IncludeChildData)

        'Delete the "HTM" images from the database that are linked to the deleted help topics.
        Dim deletedHelpTopics() As CCC_HelpTopicRow = ht.Select

        For Each TopicRow In deletedHelpTopics
            Dim content As String = TopicRow.ContentText

            If Len(content) > 0 Then

                ' Each pass finds "<IMG " case-insensitively, cuts the tag up to the next ">", and
                ' checks that whole tag; a tag with no closing ">" ends the scan for this topic.
                Dim imageTagStartLocation As Integer = content.IndexOf("<IMG ", StringComparison.OrdinalIgnoreCase)

                While imageTagStartLocation >= 0

                    ' Searching from start + 5 skips past the "<IMG " text itself.
                    Dim imageTagEndLocation As Integer = content.IndexOf(">", imageTagStartLocation + 5, StringComparison.OrdinalIgnoreCase)
                    If imageTagEndLocation < 0 Then Exit While
                    Dim imageTag As String = content.Substring(imageTagStartLocation, imageTagEndLocation - imageTagStartLocation + 1)

                    Dim imageFile As CCC_HelpTopicFileRow = FindUnusedHelpTopicFileRow(imageTag)

                    If imageFile IsNot Nothing Then
                        ' The file row is deleted and saved at once, so each unused image costs
                        ' its own save.
                        imageFile.Delete()
                        imageFile.Table.TableAdapter.Save(imageFile.Table)
                    End If

                    ' The next search resumes at the closing ">" of the tag just handled.
                    imageTagStartLocation = content.IndexOf("<IMG ", imageTagEndLocation, StringComparison.OrdinalIgnoreCase)

                End While

            End If

        Next

    End Sub

    Public Overrides Sub Save(ByVal data As EvlaVan.TorbeRel.VallaDor.CCCDataTable, ByVal rows() As System.Data.DataRow)

        MyBase.Save(data, rows)

        For Each row As CCC_HelpTopicRow In rows
            'When Deleting a help topic, the help text is removed.
            'This deletes the references the "HTM" Images that are embedded in the help text.
            'This also checks all the other "HTM" in the other help topics and if they are no longer referenced in
            'ANY help topic the the "HTM" image in the CCC_Help database is set to "DELETED".
            'This does the CCC_HelpTopicFIle table.
            'If a help topic is "UnDeleted", it's images will be put back in to the help topic text, so that when it is set to DELETED again,
            'the images will be marked DELTED again.

            If row.RowState = DataRowState.Modified AndAlso row.Table.IsDeletedColumn.IsColumnLoaded AndAlso row.IsDeleted = True AndAlso CBool(row(row.Table.IsDeletedColumn, DataRowVersion.Original)) = False Then

                ' Reached only for rows whose IsDeleted went from False to True in this save, with
                ' the column loaded. The content is reloaded by HelpTopicID instead of being read
                ' from the saved row.
                Dim ht As CCC_HelpTopicDataTable = CCCObjectFactory.CreateObject(Of CCC_HelpTopicDataTable)()
                Dim dv As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataViewDefault(ht)
                dv.Columns.EnsureColumnsAreSelected(Nothing, Nothing, ht.ContentTextColumn)
                dv.Filters.SetColumnFilter(ht.HelpTopicIDColumn, row.HelpTopicID)
                ht.TableAdapter.Load(ht, dv)

                Dim htRow As CCC_HelpTopicRow = ht.Select.FirstOrDefault

                Dim content As String = ""
                ' Missing row or null content leaves an empty string, so the loop below does not
                ' run.
                If htRow IsNot Nothing Then content = If(htRow.ContentText, "")

                Dim imageTagStartLocation As Integer = content.IndexOf("<IMG ", StringComparison.OrdinalIgnoreCase)

                While imageTagStartLocation >= 0

                    Dim imageTagEndLocation As Integer = content.IndexOf(">", imageTagStartLocation + 5, StringComparison.OrdinalIgnoreCase)
                    If imageTagEndLocation < 0 Then Exit While
                    Dim imageTag As String = content.Substring(imageTagStartLocation, imageTagEndLocation - imageTagStartLocation + 1)

                    Dim imageFile As CCC_HelpTopicFileRow = FindUnusedHelpTopicFileRow(imageTag)

                    If imageFile IsNot Nothing Then
                        ' Unlike Delete, the image row is only flagged IsDeleted, not removed.
                        imageFile.IsDeleted = True
                        imageFile.Table.TableAdapter.Save(imageFile.Table)
                    End If

                    imageTagStartLocation = content.IndexOf("<IMG ", imageTagEndLocation, StringComparison.OrdinalIgnoreCase)

                End While

            End If

        Next

    End Sub

    Public Overrides Sub Load(ByVal data As EvlaVan.TorbeRel.VallaDor.CCCDataTable, ByVal dataView As EvlaVan.TorbeRel.VallaDor.FENSALIXDataViewDataSet, ByVal cmd As EvlaVan.TorbeRel.VallaDor.DataAccess.FENSALIXDataCommandParameters, ByVal StartRowIndex As System.Nullable(Of Integer), ByVal MaximumNumberOfRows As System.Nullable(Of Integer))

        ' The relabelling below changes the loaded rows in memory after the base load and is not
        ' written back by this method.
        MyBase.Load(data, dataView, cmd, StartRowIndex, MaximumNumberOfRows)

        'If we are loading all contexts, if a help topic is DEVEL only, set the level to "Developer"
        If dataView.Filters.Select.Where(Function(r) r.Expression1 = "ContextName").Count > 0 Then

            ' The cast requires that data is a CCC_HelpTopicDataTable whenever a ContextName
            ' filter is present. GetValueOrDefault makes a null IsDevelOnly count as False.
            Dim ht As CCC_HelpTopicDataTable = CType(data, CCC_HelpTopicDataTable)

            For Each row As CCC_HelpTopicRow In ht.Select.Where(Function(r) r.IsDevelOnly.GetValueOrDefault)
                row.Item(ht.HelpContextLevelColumn) = CCCHelpContextLevel.Developer
            Next

        End If

    End Sub

    ''' <summary>
    ''' Returns a file row only if the tag's src GUID parses, the row exists, and
    ''' IsImageBeingUsedInHelpTopics is not True (null counts as unused). Every other path returns
    ''' Nothing.
    ''' </summary>
    Private Function FindUnusedHelpTopicFileRow(ByVal ImageTag As String) As CCC_HelpTopicFileRow

        Dim imageIDStart As Integer = ImageTag.IndexOf("src=""", 0, StringComparison.OrdinalIgnoreCase)

        ' The 5-character src=" prefix must be followed by at least 36 characters; for example, a
        ' match at index 10 needs a tag length of at least 51.
        If imageIDStart >= 0 AndAlso ImageTag.Length >= imageIDStart + 5 + 36 Then

            Dim imageIDstring As String = ImageTag.Substring(imageIDStart + 5, 36)
            Dim imageID As Guid?

            ' Conversion failures are swallowed, which leaves imageID without a value, so a
            ' malformed src is simply skipped.
            Try
                imageID = CCCDataTypeConverter.Convert(Of Guid?)(imageIDstring)
            Catch ex As Exception
            End Try

            If imageID.HasValue Then

                Dim fd As CCC_HelpTopicFileDataTable = CCCObjectFactory.CreateObject(Of CCC_HelpTopicFileDataTable)()
                Dim fdView As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataViewDefault(fd)
                ' Only the file ID and the usage flag are loaded, since those are all the check
                ' below reads.
                fdView.Columns.EnsureColumnsAreSelected(Nothing, Nothing, fd.HelpTopicFileIDColumn, fd.IsImageBeingUsedInHelpTopicsColumn)
                fdView.Filters.SetColumnFilter(fd.HelpTopicFileIDColumn, imageID)
                fd.TableAdapter.Load(fd, fdView)

                Dim fdRow As CCC_HelpTopicFileRow = fd.Select.FirstOrDefault

                If fdRow IsNot Nothing Then

                    If fdRow.IsImageBeingUsedInHelpTopics.GetValueOrDefault = False Then
                        Return fdRow
                    End If

                End If


            End If

        End If

        Return Nothing

    End Function

End Class
