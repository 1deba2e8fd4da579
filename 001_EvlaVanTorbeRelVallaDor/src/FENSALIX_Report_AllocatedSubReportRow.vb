' Wraps one row of the allocated sub-report table with typed, nullable column properties. It adds
' helpers that find and cache the sub-report that the row points to. Report() and
' ReportOrReplacement each keep their own cached data set, which is checked against SubReportID
' and reloaded when that ID changes or the cache is empty. GetShouldUseOfflineDataForChildReport
' goes through Report(), so it fills that cache as a side effect. SubReportLocation sorts the row
' into drill-through, linked or container from IsDrillthroughReport, DataSourceLinkID and
' LinkDescription. GetSubReportRDLGenerator builds one layout generator from a parent generator on
' the first call and returns that same instance afterwards.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

''' <summary>
''' This is a typed row for sub-report allocation. Each column property converts the stored item
''' through FENSALIXDataTypeConverter on read and writes through SetRowItemData. The row also
''' caches the loaded sub-report, its replacement and its layout generator.
''' </summary>
<DebuggerStepThrough>
Public Class FENSALIX_Report_AllocatedSubReportRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_Report_AllocatedSubReportDataTable)

    ''' <summary>
    ''' Cache behind Report(). It is public, so outside code can assign it, but Report() replaces it
    ''' whenever its ReportRow.ReportID is missing or differs from SubReportID.
    ''' </summary>
    Public m_Report As FENSALIXReportDataSet = Nothing

    ''' <summary>
    ''' Cache behind ReportOrReplacement, kept apart from m_Report so the plain sub-report and the
    ''' replacement-resolved one never overwrite each other. Its check compares the cached ReportID
    ''' with SubReportID, so a returned report whose own ReportID differs fails that check and is
    ''' loaded again on every read.
    ''' </summary>
    Private m_ReportOrReplacement As FENSALIXReportDataSet = Nothing

    ''' <summary>
    ''' Set once by GetSubReportRDLGenerator and never cleared in this class. Later changes to the
    ''' row's columns, or a different parent generator, do not reach a generator that is already
    ''' cached.
    ''' </summary>
    Private m_CCCRDLGenerator As CCCRDLGenerator

    ''' <summary>
    ''' Rows come from the typed table through the DataRowBuilder rather than direct construction,
    ''' which is why the constructor is Protected Friend.
    ''' </summary>
    Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
        MyBase.New(rb)
    End Sub

    ''' <summary>
    ''' No property below keeps its value in a field. Every getter and setter goes to the column
    ''' object found on the strongly typed owning table, so the DataRow stays the single store for
    ''' the data.
    ''' </summary>
    Public Property AlternativeCaption() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.AlternativeCaptionColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.AlternativeCaptionColumn, value)
        End Set
    End Property

    Public Property AttachmentReportFormat() As ReportFormat?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of ReportFormat?)(GetItemData(Table.AttachmentReportFormatColumn))
        End Get
        Set(ByVal value As ReportFormat?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.AttachmentReportFormatColumn, value)
        End Set
    End Property

    Public Property ChildDataSourceID() As Guid?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Guid?)(GetItemData(Table.ChildDataSourceIDColumn))
        End Get
        Set(ByVal value As Guid?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ChildDataSourceIDColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Stored as one comma-separated string. GetChildKeyFields turns it into an array without
    ''' trimming the parts.
    ''' </summary>
    Public Property ChildKeyFields() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.ChildKeyFieldsColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ChildKeyFieldsColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Whether this holds a value feeds SubReportLocation in two ways. With IsDrillthroughReport
    ''' True it is required for DrillThrough. With IsDrillthroughReport False it alone makes the row
    ''' Linked.
    ''' </summary>
    Public Property DataSourceLinkID() As Guid?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Guid?)(GetItemData(Table.DataSourceLinkIDColumn))
        End Get
        Set(ByVal value As Guid?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DataSourceLinkIDColumn, value)
        End Set
    End Property

    Public Property DisplayBeforeLinkedParentRow() As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.DisplayBeforeLinkedParentRowColumn))
        End Get
        Set(ByVal value As Boolean?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DisplayBeforeLinkedParentRowColumn, value)
        End Set
    End Property

    Public Property DrillthroughColumnName() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.DrillthroughColumnNameColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DrillthroughColumnNameColumn, value)
        End Set
    End Property

    Public Property IncludeLastPageNotes() As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.IncludeLastPageNotesColumn))
        End Get
        Set(ByVal value As Boolean?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.IncludeLastPageNotesColumn, value)
        End Set
    End Property

    Public Property IncludeReportCaption() As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.IncludeReportCaptionColumn))
        End Get
        Set(ByVal value As Boolean?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.IncludeReportCaptionColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Raw stored value, which may be null, zero or negative. GetIndent returns the clamped form.
    ''' </summary>
    Public Property Indent() As Decimal?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Decimal?)(GetItemData(Table.IndentColumn))
        End Get
        Set(ByVal value As Decimal?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.IndentColumn, value)
        End Set
    End Property

    Public Property IsAttachment() As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.IsAttachmentColumn))
        End Get
        Set(ByVal value As Boolean?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.IsAttachmentColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Tri-state flag. True, False and null each lead to a different branch in SubReportLocation,
    ''' and null never yields a location.
    ''' </summary>
    Public Property IsDrillthroughReport() As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.IsDrillthroughReportColumn))
        End Get
        Set(ByVal value As Boolean?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.IsDrillthroughReportColumn, value)
        End Set
    End Property

    Public Property IsLinkedSeparateSubReport() As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.IsLinkedSeparateSubReportColumn))
        End Get
        Set(ByVal value As Boolean?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.IsLinkedSeparateSubReportColumn, value)
        End Set
    End Property

    Public Property LastModifiedDate() As DateTime?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of DateTime?)(GetItemData(Table.LastModifiedDateColumn))
        End Get
        Set(ByVal value As DateTime?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.LastModifiedDateColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' With IsDrillthroughReport False, a non-empty description alone makes SubReportLocation
    ''' return Linked, even when DataSourceLinkID is null.
    ''' </summary>
    Public Property LinkDescription() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.LinkDescriptionColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.LinkDescriptionColumn, value)
        End Set
    End Property

    Public Property OnlyAttachIfThereIsData() As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.OnlyAttachIfThereIsDataColumn))
        End Get
        Set(ByVal value As Boolean?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.OnlyAttachIfThereIsDataColumn, value)
        End Set
    End Property

    Public Property ParentDataSourceID() As Guid?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Guid?)(GetItemData(Table.ParentDataSourceIDColumn))
        End Get
        Set(ByVal value As Guid?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ParentDataSourceIDColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Comma-separated like ChildKeyFields and split the same way by GetParentKeyFields.
    ''' </summary>
    Public Property ParentKeyFields() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.ParentKeyFieldsColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ParentKeyFieldsColumn, value)
        End Set
    End Property

    Public Property ParentReportName() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.ParentReportNameColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ParentReportNameColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Its text with hyphens removed becomes the RDLSuffix of the generator built in
    ''' GetSubReportRDLGenerator.
    ''' </summary>
    Public Property ReportAllocatedSubReportID() As Guid?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Guid?)(GetItemData(Table.ReportAllocatedSubReportIDColumn))
        End Get
        Set(ByVal value As Guid?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ReportAllocatedSubReportIDColumn, value)
        End Set
    End Property

    Public Property ReportID() As Guid?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Guid?)(GetItemData(Table.ReportIDColumn))
        End Get
        Set(ByVal value As Guid?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ReportIDColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Inserted into the marker text built by GetSubReportName.
    ''' </summary>
    Public Property ReportName() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.ReportNameColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ReportNameColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Key for both report caches. Report() and ReportOrReplacement compare their cached ReportID
    ''' with it, and they clear their caches when it is null.
    ''' </summary>
    Public Property SubReportID() As Guid?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Guid?)(GetItemData(Table.SubReportIDColumn))
        End Get
        Set(ByVal value As Guid?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.SubReportIDColumn, value)
        End Set
    End Property

    Public Property SubReportOrder() As Short?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Short?)(GetItemData(Table.SubReportOrderColumn))
        End Get
        Set(ByVal value As Short?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.SubReportOrderColumn, value)
        End Set
    End Property

    Public Property SubReportType() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.SubReportTypeColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.SubReportTypeColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Returns the cached sub-report and fetches from the table only when the cache is empty, has
    ''' no ReportID, or holds a different report. For example, after SubReportID changes from A to
    ''' B, the cached A fails the match and GetSubReport(B) replaces it. Any exception in the check
    ''' or the fetch clears the cache and returns Nothing instead of propagating, so callers must
    ''' handle a null result.
    ''' </summary>
    Public Function Report() As FENSALIXReportDataSet
        Try

            If ((Me.SubReportID.HasValue()) = True) Then
                'Check reports match
                If ((m_Report Is Nothing) OrElse (m_Report.ReportRow.ReportID.HasValue = False) OrElse (m_Report.ReportRow.ReportID.Value <> Me.SubReportID.Value)) Then
                    m_Report = Table.GetSubReport(Me.SubReportID.Value)
                End If
            Else
                ' A row without SubReportID has no report, so the old cache is dropped rather than
                ' returned.
                m_Report = Nothing
            End If

        Catch ex As Exception
            m_Report = Nothing
        End Try

        Return m_Report
    End Function

    ''' <summary>
    ''' Like Report(), this getter catches every exception by clearing its cache and returning
    ''' Nothing. Callers should test for Nothing rather than expect an error.
    ''' </summary>
    Public ReadOnly Property ReportOrReplacement() As FENSALIXReportDataSet
        Get
            Try

                ' This follows the same rules as Report(), but resolves through
                ' FENSALIXMetaData so a replacement report can be returned in place of the
                ' sub-report.
                If ((Me.SubReportID.HasValue()) = True) Then
                    'Check reports match
                    If ((m_ReportOrReplacement Is Nothing) OrElse (m_ReportOrReplacement.ReportRow.ReportID.HasValue = False) OrElse (m_ReportOrReplacement.ReportRow.ReportID.Value <> Me.SubReportID.Value)) Then
                        ' Passes the table's UserProps and Nothing as the second argument. The
                        ' cache is checked only against SubReportID, not UserProps, so changed
                        ' UserProps take effect only after the cache is cleared or fails its
                        ' ReportID check.
                        m_ReportOrReplacement = FENSALIXMetaData.FindReportOrReplacement(Me.SubReportID.Value, Nothing, Table.UserProps)
                    End If
                Else
                    m_ReportOrReplacement = Nothing
                End If

            Catch ex As Exception
                m_ReportOrReplacement = Nothing
            End Try

            Return m_ReportOrReplacement
        End Get
    End Property

    ''' <summary>
    ''' Checked top to bottom. IsDrillthroughReport True with a DataSourceLinkID gives DrillThrough.
    ''' IsDrillthroughReport False gives Linked when there is a link ID or a non-empty
    ''' LinkDescription, and Container otherwise. A null flag, or True without a link ID, gives
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property SubReportLocation() As EvlaVan.TorbeRel.VallaDor.SubReportLocation?
        Get
            ' The first and last clauses together require IsDrillthroughReport to be True, so a
            ' null flag never reaches DrillThrough.
            If (((Me.IsDrillthroughReport.HasValue() = False) OrElse (Me.IsDrillthroughReport.GetValueOrDefault() = True)) AndAlso (Me.DataSourceLinkID.HasValue() = True) AndAlso (Me.IsDrillthroughReport.HasValue() = True)) Then
                Return EvlaVan.TorbeRel.VallaDor.SubReportLocation.DrillThrough
            ElseIf ((Me.IsDrillthroughReport.HasValue() = True) AndAlso (Me.IsDrillthroughReport.GetValueOrDefault() = False)) Then
                ' Len treats a null LinkDescription as length 0. Example: flag False, no link ID
                ' and LinkDescription "Orders" gives Linked, while the same row with an empty
                ' description gives Container.
                If ((Me.DataSourceLinkID.HasValue() = True) OrElse (Len(Me.LinkDescription) > 0)) Then
                    Return EvlaVan.TorbeRel.VallaDor.SubReportLocation.Linked
                ElseIf ((Me.DataSourceLinkID.HasValue() = False) AndAlso (Len(Me.LinkDescription) = 0)) Then
                    Return EvlaVan.TorbeRel.VallaDor.SubReportLocation.Container
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
    End Property

    'Checking this allows reports where first link is Parent-Child to be linked in the same way as Child-Child(eg to Link->Sub Report). Without this only first linked would go in "Linked" and subsequent Parent-Child would be
    'placed in Group Report(ie Drilldown)
    Public Property LinkedDatabaseChecked() As Boolean?


    ''' <summary>
    ''' Returns the stored indent but never less than 0.01. A null becomes 0 and is then raised, 0.5
    ''' is returned as 0.5, and 0 or any negative value comes back as 0.01.
    ''' </summary>
    Public Function GetIndent() As Decimal
        Dim Indent As Decimal = 0

        If (Me.Indent.HasValue = True) Then
            Indent = Me.Indent.Value
        End If

        'Everything must have an indent of at least 0.01 (needed for column calculations).
        If (Indent <= 0.01D) Then
            Indent = 0.01D
        End If

        Return Indent
    End Function

    ''' <summary>
    ''' Example: ReportName "Sales" gives "&lt;SubReport:Sales&gt;". A null name joins as empty
    ''' text, giving "&lt;SubReport:&gt;".
    ''' </summary>
    Public Function GetSubReportName() As String
        Return "<SubReport:" + Me.ReportName + ">"
    End Function

    ''' <summary>
    ''' Null or empty input gives an empty array rather than one empty element. Parts are not
    ''' trimmed, so "A, B" yields "A" and " B".
    ''' </summary>
    Public Function GetParentKeyFields() As String()
        If (Len(Me.ParentKeyFields) = 0) Then
            Return {}
        Else
            Return Split(Me.ParentKeyFields, ",")
        End If
    End Function

    ''' <summary>
    ''' Same rules as GetParentKeyFields, applied to ChildKeyFields.
    ''' </summary>
    Public Function GetChildKeyFields() As String()
        If (Len(Me.ChildKeyFields) = 0) Then
            Return {}
        Else
            Return Split(Me.ChildKeyFields, ",")
        End If
    End Function

    ''' <summary>
    ''' Does it have a definition in our offline database. Sets report too.
    ''' </summary>
    Public Function GetShouldUseOfflineDataForChildReport(ByVal MainParentReport As FENSALIXReportDataSet) As Boolean
        ' The main parent report's own flag gates the result, and a null flag counts as False.
        ' MainParentReport is read before any other check.
        Dim doUseOfflineDataForReport As Boolean = MainParentReport.ReportRow.UseOfflineData.GetValueOrDefault()

        Dim doUseOffline As Boolean = False

        ' Calling Report() here is what refreshes m_Report. When it returns Nothing, the result
        ' stays False.
        Dim SubReportDataSet As FENSALIXReportDataSet = Me.Report()
        Dim ReportDataSourceDefinition As FENSALIXDataSourceDataSet

        If (SubReportDataSet Is Nothing = False) Then
            ReportDataSourceDefinition = SubReportDataSet.DataSourceDefinition

            ' All four conditions must hold. AndAlso stops at the first False, so the
            ' offline-library and snapshot-column checks run only when both the sub-report and the
            ' main report ask for offline data.
            doUseOffline = ((SubReportDataSet.ReportRow.UseOfflineData.GetValueOrDefault()) AndAlso doUseOfflineDataForReport AndAlso (FENSALIXOfflineDataLibrary.IsOfflineDataOKToUse(ReportDataSourceDefinition)) AndAlso (FENSALIX_DataSourceDataTable.ShouldAddSnapshotIDColumn(ReportDataSourceDefinition)))
        End If

        Return doUseOffline
    End Function

    ''' <summary>
    ''' Builds the generator on the first call only. Parent is read just then, so its settings are
    ''' copied once, and a later call with another parent gets the first generator unchanged.
    ''' </summary>
    Public Function GetSubReportRDLGenerator(ByVal Parent As CCCRDLGenerator) As CCCRDLGenerator
        If (m_CCCRDLGenerator Is Nothing) Then
            ' Loads through Table.GetSubReport directly rather than Report(), so m_Report is
            ' neither used nor refreshed here.
            Dim Report As FENSALIXReportDataSet = Table.GetSubReport(Me.SubReportID.GetValueOrDefault())

            'The caller should take this Generator as the parent calls GetAllRDLForContainer() on
            'the RDL generator in this class. This code is also in the generator used by the Fill method
            Dim Generator As CCCRDLGenerator = FENSALIXObjectFactory.CreateObject(Of CCCRDLGenerator)(Me)
            With Generator
                ' Dashboard target size, collapsible-heading and scale-range overrides are copied
                ' from the parent so the sub-report uses the same display settings.
                .UseCollapsibleHeadingsOverride = Parent.UseCollapsibleHeadingsOverride
                .LoadInDashboard = Parent.LoadInDashboard
                .ScaleRangeMaximumValueOverride = Parent.ScaleRangeMaximumValueOverride
                .ScaleRangeMinimumValueOverride = Parent.ScaleRangeMinimumValueOverride
                .TargetDashboardHeight = Parent.TargetDashboardHeight
                .TargetDashboardWidth = Parent.TargetDashboardWidth

                ' A GUID in its usual five hyphen-separated groups becomes a 32-character suffix.
                ' A null ReportAllocatedSubReportID gives an empty suffix.
                .RDLSuffix = Me.ReportAllocatedSubReportID.ToString().Replace("-", "")

                'Use the parent's report width rather than a width passed in (maybe from caption column width)
                Dim ReportWidthToPass As Single? = Parent.GetReportWidth()
                ' A null IncludeLastPageNotes column counts as False.
                .Initialise(Report, Nothing, Nothing, RDLDataRegion.AllDataRegion, Me, ReportWidthToPass, Me.IncludeLastPageNotes.GetValueOrDefault(), 5)
            End With

            ' Stored only after Initialise returns. If construction throws, the cache stays empty
            ' and the next call tries again.
            m_CCCRDLGenerator = Generator
        End If
        Return m_CCCRDLGenerator
    End Function


End Class
