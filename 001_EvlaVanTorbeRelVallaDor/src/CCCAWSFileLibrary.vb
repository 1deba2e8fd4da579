Imports System.IO
Imports Amazon
Imports Amazon.S3
Imports Amazon.S3.Model

''' <summary>
''' Keeps file contents in an Amazon S3 bucket. The bucket, its region and the access keys come
''' from the system settings AWSBucketName, AWSBucketRegion, AWSAccessKey and AWSSecretKey; a file
''' row that names its own bucket, region or keys uses those instead. AWSServiceURL, when set, is
''' the address of an S3-compatible server used in place of Amazon's.
''' </summary>
Public Class CCCAWSFileLibrary
    Inherits CCCbaseSharedReplaceableLibrary(Of CCCAWSFileLibrary)

    Public Sub New()
        MyBase.New(False)
    End Sub

#Region "Settings"

    Public ReadOnly Property BucketName As String
        Get
            Return FENSALIXConfigLibrary.GetValue("AWSBucketName")
        End Get
    End Property

    ''' <summary>
    ''' Nothing when no region is set.
    ''' </summary>
    Public ReadOnly Property BucketRegion As RegionEndpoint
        Get
            Dim RegionName As String = FENSALIXConfigLibrary.GetValue("AWSBucketRegion")
            If FENSALIXBlankLibrary.IsBlankIgnoreSpaces(RegionName) Then Return Nothing
            Return RegionEndpoint.GetBySystemName(RegionName.Trim)
        End Get
    End Property

    Public ReadOnly Property AccessKey As String
        Get
            Return FENSALIXConfigLibrary.GetValue("AWSAccessKey")
        End Get
    End Property

    Public ReadOnly Property SecretKey As String
        Get
            Return FENSALIXConfigLibrary.GetValue("AWSSecretKey")
        End Get
    End Property

    ''' <summary>
    ''' Blank for Amazon's own S3, found by the region.
    ''' </summary>
    Public ReadOnly Property ServiceURL As String
        Get
            Return FENSALIXConfigLibrary.GetValue("AWSServiceURL")
        End Get
    End Property

    ''' <summary>
    ''' A broken rule for each setting that is missing or names no known region; files can be
    ''' kept in S3 only when it is all valid.
    ''' </summary>
    Public Function IsAWSEnabledValidation() As FENSALIXBrokenRulesList
        Dim Rules As New FENSALIXBrokenRulesList
        If FENSALIXBlankLibrary.IsBlankIgnoreSpaces(BucketName) Then Rules.Add("The AWS bucket name (AWSBucketName) is not set.", EnforcementLevel.StrictEnforcement)
        Dim RegionName As String = FENSALIXConfigLibrary.GetValue("AWSBucketRegion")
        If FENSALIXBlankLibrary.IsBlankIgnoreSpaces(RegionName) Then
            Rules.Add("The AWS bucket region (AWSBucketRegion) is not set.", EnforcementLevel.StrictEnforcement)
        ElseIf Not RegionEndpoint.EnumerableAllRegions.Any(Function(r) String.Equals(r.SystemName, RegionName.Trim, StringComparison.OrdinalIgnoreCase)) Then
            Rules.Add("The AWS bucket region '" & RegionName & "' is not a known region.", EnforcementLevel.StrictEnforcement)
        End If
        If FENSALIXBlankLibrary.IsBlankIgnoreSpaces(AccessKey) Then Rules.Add("The AWS access key (AWSAccessKey) is not set.", EnforcementLevel.StrictEnforcement)
        If FENSALIXBlankLibrary.IsBlankIgnoreSpaces(SecretKey) Then Rules.Add("The AWS secret key (AWSSecretKey) is not set.", EnforcementLevel.StrictEnforcement)
        Return Rules
    End Function

#End Region

#Region "Objects"

    ''' <summary>
    ''' Uploads the file at FilePath as the row's object. A row without an object key gets one made
    ''' of its FileID and the file's extension, and a row without a bucket or region gets the
    ''' configured ones, so the object can be found again; the row's sizes are the file's.
    ''' </summary>
    Public Async Function UploadObjectAsync(ByVal FilePath As String, ByVal Row As FENSALIX_FileRow) As Task(Of PutObjectResponse)
        If FENSALIXBlankLibrary.IsBlank(Row.AWSFileKey) Then
            Dim FileID As Guid = If(Row.FileID.HasValue, Row.FileID.Value, Guid.NewGuid())
            Row.AWSFileKey = FileID.ToString & Path.GetExtension(FilePath)
        End If
        If FENSALIXBlankLibrary.IsBlank(Row.AWSBucket) Then Row.AWSBucket = BucketName
        If FENSALIXBlankLibrary.IsBlank(Row.AWSBucketRegion) AndAlso BucketRegion IsNot Nothing Then Row.AWSBucketRegion = BucketRegion.SystemName
        Row.Size = New FileInfo(FilePath).Length
        Row.OriginalSize = Row.Size

        Using Client As AmazonS3Client = CreateClient(Row)
            Dim Request As New PutObjectRequest With {.BucketName = Row.GetBucketName(), .Key = Row.AWSFileKey, .FilePath = FilePath}
            Return Await Client.PutObjectAsync(Request)
        End Using
    End Function

    Public Async Function DeleteObjectAsync(ByVal Row As FENSALIX_FileRow) As Task(Of DeleteObjectResponse)
        Using Client As AmazonS3Client = CreateClient(Row)
            Dim Request As New DeleteObjectRequest With {.BucketName = GetRowValue(Row, Row.Table.AWSBucketColumn, BucketName), .Key = GetRowValue(Row, Row.Table.AWSFileKeyColumn, Nothing)}
            Return Await Client.DeleteObjectAsync(Request)
        End Using
    End Function

    ''' <summary>
    ''' The response's stream reads from the client's connection, so the client is left open for
    ''' the caller to read it.
    ''' </summary>
    Public Function GetObjectAsync(ByVal Row As FENSALIX_FileRow) As Task(Of GetObjectResponse)
        Dim Client As AmazonS3Client = CreateClient(Row)
        Dim Request As New GetObjectRequest With {.BucketName = Row.GetBucketName(), .Key = Row.AWSFileKey}
        Return Client.GetObjectAsync(Request)
    End Function

    ''' <summary>
    ''' A client for the row's bucket: the row's own region and keys where it has them, else the
    ''' configured ones.
    ''' </summary>
    Protected Overridable Function CreateClient(ByVal Row As FENSALIX_FileRow) As AmazonS3Client
        Dim RegionName As String = GetRowValue(Row, Row.Table.AWSBucketRegionColumn, Nothing)
        Dim Region As RegionEndpoint = If(FENSALIXBlankLibrary.IsBlankIgnoreSpaces(RegionName), BucketRegion, RegionEndpoint.GetBySystemName(RegionName.Trim))
        Dim RowAccessKey As String = GetRowValue(Row, Row.Table.AWSBucketAccessKeyColumn, AccessKey)
        Dim RowSecretKey As String = GetRowValue(Row, Row.Table.AWSBucketSecretKeyColumn, SecretKey)
        Dim URL As String = ServiceURL
        If FENSALIXBlankLibrary.IsBlankIgnoreSpaces(URL) Then Return New AmazonS3Client(RowAccessKey, RowSecretKey, Region)
        ' Such a server names the bucket in the path, not in the host name.
        Return New AmazonS3Client(RowAccessKey, RowSecretKey, New AmazonS3Config With {.ServiceURL = URL.Trim, .ForcePathStyle = True, .AuthenticationRegion = Region?.SystemName})
    End Function

    ''' <summary>
    ''' The row's value of Column, read from the original version of a deleted row; Fallback when
    ''' it is blank.
    ''' </summary>
    Private Shared Function GetRowValue(ByVal Row As DataRow, ByVal Column As DataColumn, ByVal Fallback As String) As String
        Dim Version As DataRowVersion = If(Row.RowState = DataRowState.Deleted, DataRowVersion.Original, DataRowVersion.Default)
        Dim Value As String = FENSALIXDataTypeConverter.TryConvert(Of String)(Row(Column, Version))
        If FENSALIXBlankLibrary.IsBlankIgnoreSpaces(Value) Then Return Fallback
        Return Value
    End Function

#End Region

End Class
