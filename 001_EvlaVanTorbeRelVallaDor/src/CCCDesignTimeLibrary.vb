Imports System.Xml.Linq

''' <summary>
''' Settings and helpers for working with data source definitions at design time: whether the
''' XML files next to the generated code hold the meta data, and names turned into identifiers.
''' </summary>
Public NotInheritable Class CCCDesignTimeLibrary

    Private Sub New()
    End Sub

    ''' <summary>The XML files, not the database, are the source of the meta data.</summary>
    Public Shared ReadOnly Property UseXMLFilesAsDefinativeSourceOfMetaData As Boolean
        Get
            Return GetSetting("UseXMLFilesAsDefinativeSourceOfMetaData")
        End Get
    End Property

    ''' <summary>As UseXMLFilesAsDefinativeSourceOfMetaData, while the SQL definitions are kept too.</summary>
    Public Shared ReadOnly Property UseXMLFilesAsDefinativeSourceOfMetaDataButAlsoKeepSQL As Boolean
        Get
            Return GetSetting("UseXMLFilesAsDefinativeSourceOfMetaDataButAlsoKeepSQL")
        End Get
    End Property

    ''' <summary>A copy of the meta data is written to the XML files.</summary>
    Public Shared ReadOnly Property UseXMLFilesToStoreCopyOfMetaData As Boolean
        Get
            Return GetSetting("UseXMLFilesToStoreCopyOfMetaData")
        End Get
    End Property

    ''' <summary>Comma separated folders that hold data source files.</summary>
    Public Shared ReadOnly Property DataSourceFolders As String
        Get
            Return If(FENSALIXConfigLibrary.GetValue(Of String)("DataSourceFolders"), "")
        End Get
    End Property

    Private Shared Function GetSetting(ByVal Name As String) As Boolean
        Return FENSALIXConfigLibrary.GetValue(Of Boolean?)(Name).GetValueOrDefault()
    End Function

    ''' <summary>
    ''' Turns a data source or column name into an identifier: every character other than a
    ''' letter, digit or underscore becomes an underscore, and a leading digit gets an underscore
    ''' in front. With RemoveLeadingUnderscores, "_CCC_DataView" gives "CCC_DataView".
    ''' </summary>
    Public Shared Function FixName(ByVal Name As String, ByVal RemoveLeadingUnderscores As Boolean) As String
        Dim sb As New System.Text.StringBuilder()
        For Each c As Char In If(Name, "")
            sb.Append(If(Char.IsLetterOrDigit(c) OrElse c = "_"c, c, "_"c))
        Next
        Dim Result As String = sb.ToString()
        If RemoveLeadingUnderscores Then Result = Result.TrimStart("_"c)
        If Result.Length > 0 AndAlso Char.IsDigit(Result(0)) Then Result = "_" & Result
        Return Result
    End Function

    Private Shared ReadOnly m_ValidatedNames As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

    ''' <summary>Starts a new round of ValidateDataSource over all data sources.</summary>
    Public Shared Sub ValidateDataSourcePrepareForAllDataSources()
        SyncLock m_ValidatedNames
            m_ValidatedNames.Clear()
        End SyncLock
    End Sub

    ''' <summary>
    ''' A data source must give a class name, and no two data sources of one round may give the
    ''' same one.
    ''' </summary>
    Public Shared Sub ValidateDataSource(ByVal Row As DataSourceAndCodeRow)
        Dim ClassName As String = FixName(Row.DataSourceName, True)
        CCCCheck.CheckCondition(ClassName.Length > 0, String.Format("The data source name '{0}' gives no class name", Row.DataSourceName))
        Dim Key As String = Row.DataSourceID.ToString()
        SyncLock m_ValidatedNames
            Dim ExistingKey As String = Nothing
            If m_ValidatedNames.TryGetValue(ClassName, ExistingKey) Then
                CCCCheck.CheckCondition(ExistingKey = Key, String.Format("More than one data source gives the class name '{0}'", ClassName))
            Else
                m_ValidatedNames.Add(ClassName, Key)
            End If
        End SyncLock
    End Sub

    ''' <summary>
    ''' Reads the databases of a .dbconfig file:
    ''' &lt;Databases&gt;&lt;Database LogicalName="" ServerName="" PhysicalName="" UseTrustedConnection="true" LoginName="" Password="" /&gt;&lt;/Databases&gt;
    ''' </summary>
    Public Shared Function LoadDatabaseInfoFromConfigFile(ByVal FilePath As String) As List(Of FENSALIXDatabaseConnectInfo)
        Dim Result As New List(Of FENSALIXDatabaseConnectInfo)
        Dim Doc As XDocument = XDocument.Load(FilePath)
        For Each e As XElement In Doc.Descendants("Database")
            Dim Trusted As Boolean = String.Equals(CStr(e.Attribute("UseTrustedConnection")), "true", StringComparison.OrdinalIgnoreCase)
            Result.Add(New FENSALIXDatabaseConnectInfo(CStr(e.Attribute("LogicalName")),
                                                       CStr(e.Attribute("ServerName")),
                                                       CStr(e.Attribute("PhysicalName")),
                                                       Trusted,
                                                       CStr(e.Attribute("LoginName")),
                                                       CStr(e.Attribute("Password"))))
        Next
        Return Result
    End Function

End Class
