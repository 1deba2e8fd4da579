#If Not CONDITION_SSIS Then
Imports System.Reflection
Imports System.IO
#End If

#If Not CONDITION_SSIS Then
Public Class CCCDLLDataSourceLoader
    Inherits FENSALIXDataSourceLoader

#Region "Public Class Level Properties"
    Public Shared Property TableDataFileExtension As String = ".cccdt.xml"
    Public Shared Property FileExtension As String = ".xml"
#End Region
#Region "Private Class Level Variables"
    Private m_dstDataSource As FENSALIXDataSourceDataSet

    Private m_strResourceName As String

    Private m_Assembly As Assembly

    ''' <summary>
    ''' One lock is shared by every caller, so registrations into any list are serialized.
    ''' </summary>
    Private Shared m_LockObject As New Object
#End Region
#Region "Constructors"
    Public Sub New(ByVal DataSource As FENSALIXDataSourceDataSet)
        ' The row must have CacheLevel and DataSourceAvailability set, since .Value is taken
        ' from both. A blank DescriptiveText becomes "".
        MyBase.new(DataSource.DataSourceRow.DataSourceName, DataSource.DataSourceRow.Caption,
                   DataSource.DataSourceRow.DataSourceID.GetValueOrDefault, DataSource.DataSourceRow.IsAvailableForReports.GetValueOrDefault,
                   FENSALIXBlankLibrary.NoBlank(DataSource.DataSourceRow("DescriptiveText"), ""), DataSource.DataSourceRow.IsAvailableForImports.GetValueOrDefault,
                   DataSource.DataSourceRow.IsAvailableForMessages.GetValueOrDefault,
                   DataSource.DataSourceRow.IsAvailableForTriggering.GetValueOrDefault,
                   DataSource.DataSourceRow.SupportsNotes,
                   DataSource.DataSourceRow.CacheLevel.Value,
                   DataSource.DataSourceRow.DataSourceAvailability.Value)

        m_dstDataSource = DataSource
    End Sub

    ''' <summary>
    ''' This constructor only stores where the definition lives. It is read later by LoadData.
    ''' </summary>
    Public Sub New(ByVal DataSourceName As String, ByVal Caption As String, ByVal DataSourceID As Guid, ByVal IsAvailableForReports As Boolean, ByVal DescriptiveText As String,
                   ByVal IsAvailableForImports As Boolean, ByVal IsAvailableForMessages As Boolean,
                   ByVal IsAvailableForTriggering As Boolean, ByVal SupportsNotes As Boolean?, ByVal CacheLevel As CacheLevel?,
                   ByVal DataSourceAvailability As DataToUse?, ByVal asm As Assembly, ByVal ResourceName As String)

        MyBase.New(DataSourceName, Caption, DataSourceID, IsAvailableForReports, FENSALIXBlankLibrary.NoBlank(DescriptiveText, ""),
                   IsAvailableForImports, IsAvailableForMessages, IsAvailableForTriggering, SupportsNotes, CacheLevel, DataSourceAvailability)

        m_strResourceName = ResourceName
        m_Assembly = asm

    End Sub
#End Region

#Region "Public Methods"
    ''' <summary>
    ''' The resource is read only on the first call and then kept. Nothing is returned when
    ''' there is no assembly, no resource name or no matching resource, and a missing resource
    ''' is tried again on the next call.
    ''' </summary>
    Protected Overrides Function LoadData() As FENSALIXDataSourceDataSet
        'logic to find resource stream is here (not in constructor) to support lazy loading of metadata in base class
        if m_dstDataSource Is Nothing andalso m_Assembly IsNot Nothing AndAlso Len(m_strResourceName) > 0 Then
            Dim datasourcestream As Stream = m_Assembly.GetManifestResourceStream(m_strResourceName)
            If datasourcestream IsNot Nothing Then
                Dim datasource As FENSALIXDataSourceDataSet = FENSALIXObjectFactory.CreateObject(Of FENSALIXDataSourceDataSet)()
                DataSourceRead(datasource, datasourcestream)
                m_dstDataSource = datasource
                FENSALIXTrace.TraceMessage("Loaded metadata from resource '{0}'", m_strResourceName)
            Else
                'no data file, that is OK, since it may not be needed to load the data source (maybe we only are updating cache level, etc.)
                FENSALIXTrace.TraceMessage("No metadata found with resource name '{0}'", m_strResourceName)
            End If
        End If
        Return m_dstDataSource
    End Function

    Public Shared Sub InitMetaDataFromDLL(ByVal DataSourceList As FENSALIXMetaDataList(Of FENSALIXDataSourceDataSet), ByVal asm As Assembly)
        FENSALIXCheck.CheckNotNothing(DataSourceList, "DataSourceList")
        FENSALIXCheck.CheckNotNothing(asm, "Assembly to load EmbeddedResources from")

        Dim resourcenames As String() = asm.GetManifestResourceNames

        'next load all definitions from file
        For Each resourcename As String In resourcenames
            ' The match is case-sensitive, so only resource names ending exactly in
            ' TableDataFileExtension are loaded.
            If resourcename.EndsWith(TableDataFileExtension) Then
                Dim datasource As FENSALIXDataSourceDataSet = FENSALIXObjectFactory.CreateObject(Of FENSALIXDataSourceDataSet)() 'use object factory to use possible overridden classes (especially FENSALIXDataFieldDataTable)
                Dim datasourcestream As Stream = asm.GetManifestResourceStream(resourcename)
                If datasourcestream IsNot Nothing Then
                    DataSourceRead(datasource, datasourcestream)
                    'need to make loading logic thread-safe for client side
                    SyncLock m_LockObject
                        ' Resources without a data source row are read but never registered.
                        If datasource.DataSource.Count > 0 Then
                            ' The first resource read with a given DataSourceID wins, and
                            ' later duplicates from this or other assemblies are skipped.
                            If Not DataSourceList.ContainsKey(datasource.DataSourceRow.DataSourceID.GetValueOrDefault) Then
                                DataSourceList.Add(datasource.DataSourceRow.DataSourceID.GetValueOrDefault, New CCCDLLDataSourceLoader(datasource))
                            End If
                        End If
                    End SyncLock
                End If
            End If
        Next
    End Sub

    Public Shared Sub DataSourceRead(ByVal DataSource As FENSALIXDataSourceDataSet, ByVal stream As Stream)
        ' The stream is disposed here, so callers must not use it afterwards.
        Using stream
            Try
                'in order to support setting 5.1 -> 5.1.1 fields that teh definition file might not have, make sure
                'don't enforce constraints upon writing, and then explicitly manage constraints
                'in FENSALIXDataSet.AttemptFillInMissingFieldsForBackwardsCompatibility()
                DataSource.EnforceConstraints = False  'this helps against errors when reading source but allow schema predefined in code to be enforced on loading

                DataSource.BeginLoadData()
                ' FileExtension is ".xml" by default, so ReadXml is used unless FileExtension
                ' is set to ".x".
                If FileExtension = ".x" Then
                    Using reader As New StreamReader(stream)
                        FENSALIXDataSerializationLibrary.LoadDataSetFromData(reader, DataSource)
                    End Using
                Else
                    ' IgnoreSchema keeps the schema defined in code and drops any inline
                    ' schema, so elements the typed tables do not define are not loaded.
                    DataSource.ReadXml(stream, System.Data.XmlReadMode.IgnoreSchema)
                End If
                DataSource.EndLoadData()
                DataSource.AttemptFillInMissingFieldsForBackwardsCompatibility()
            Catch ex As System.Data.ConstraintException
                'ignore constraint problems since we will manage them in FENSALIXDataSet.AttemptFillInMissingFieldsForBackwardsCompatibility()
                DataSource.AttemptFillInMissingFieldsForBackwardsCompatibility()
                ' Row errors left by the failed constraint check are cleared so the definition
                ' does not carry them once it is read-only.
                FENSALIXDataSetLibrary.ClearDataSetErrors(DataSource)
            End Try
        End Using

        ' Rows are marked unchanged before the set is made read-only.
        DataSource.AcceptChanges()

        If DataSource.DataSource.Count > 0 Then
            'need to do here (unlike database loader) because demongo process must come after all data source definitions are in memory from disk, not after loading each individually
            FENSALIXMetaData.GetInstance().AddVirtualColumnsToDataSource(DataSource, FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo)
        End If
        ' This also runs when no data source row was read.
        FENSALIXDataSetLibrary.MakeDataSetReadOnly(DataSource)
        'note: not setting all locks since will lock when get indvidiual definition
    End Sub
#End Region

End Class
#End If
