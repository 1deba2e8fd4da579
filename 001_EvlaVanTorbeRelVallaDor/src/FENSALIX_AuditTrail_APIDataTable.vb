' Records one audit row per API request through RecordAuditAPI. Missing user properties are filled
' with fixed defaults, the row is saved, and the request is traced. The table turns off its own
' audit trail and returns an empty broken-rules list from validation.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Public Class FENSALIX_AuditTrail_APIDataTable
    Inherits baseFENSALIX_AuditTrail_APIDataTable


    <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The Boolean only gives this protected overload a different signature, so subclasses can call
    ''' the base constructor without the Obsolete warning.
    ''' </summary>
    Protected Sub New(ThisOverloadIgnoresObsoleteWarning As Boolean)
        ' Base sub call
        MyBase.New()
    End Sub

    Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)
    End Sub

    Public Shared Sub AddAuditTrail_APIData(tbl As FENSALIX_AuditTrail_APIDataTable)
        '' Code that gets run Each time FENSALIX_AuditTrail_API records are updated/Inserted/Deleted
    End Sub

    Public Overrides Function PerformTableDataDrivenValidation() As FENSALIXBrokenRulesList
        ' Perform Data Driven Validations here. These are different from the checks in Table and Column business rules because they 
        ' may require joins to other tables etc.

        Return New FENSALIXBrokenRulesList()
    End Function
    ''' <summary>
    ''' Returning False keeps saves of this table from writing audit records about themselves.
    ''' </summary>
    Public Overrides ReadOnly Property ShouldRecordAuditTrail() As Boolean
        Get
            Return False
        End Get
    End Property

    Public Shared Sub RecordAuditAPI(UserProps As FENSALIXUserProps, RequestPath As String, ErrorMessage As String)
        Try
            If UserProps Is Nothing Then
                UserProps = New FENSALIXUserProps()
                UserProps.SystemUserID = New Guid("8338713d-a55d-4618-8c7a-ea8f600471af")
                UserProps.UserName = "sample.user"
                UserProps.TenantID = 1
                UserProps.DBSuffix = "12345"
            End If
            ' Each property is checked on its own. A caller-supplied UserProps with only a
            ' UserName keeps that name, while TenantID and DBSuffix get defaults, and the caller's
            ' object is changed in place.
            If UserProps.TenantID Is Nothing Then
                UserProps.TenantID = 1
            End If
            If FENSALIXBlankLibrary.IsBlank(UserProps.DBSuffix) Then
                UserProps.DBSuffix = "12345"
            End If
            If FENSALIXBlankLibrary.IsBlank(UserProps.UserName) Then
                UserProps.UserName = "sample.user"
            End If
            ' The factory is used because the public constructor is marked Obsolete.
            Dim tblAPI As FENSALIX_AuditTrail_APIDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_AuditTrail_APIDataTable)
            tblAPI.UserProps = UserProps

            Dim rowAudit As FENSALIX_AuditTrail_APIRow = tblAPI.NewRow
            rowAudit.RequestURL = RequestPath
            rowAudit.UserName = UserProps.UserName
            ' RequestCode is always 200, even when ErrorMessage is set.
            rowAudit.RequestCode = 200
            rowAudit.RequestDateTime = DateTime.Now
            rowAudit.ErrorMessage = ErrorMessage

            rowAudit.Version = "VallaDor:" & FENSALIXAssemblyLibrary.CAFVersion.ToString

            tblAPI.Rows.Add(rowAudit)

            tblAPI.Save()
        Catch ex As Exception
        End Try

        ' Exceptions from building or saving the row are caught above, so this trace runs whether
        ' or not the save succeeded.
        FENSALIXTrace.TraceMessage("RecordAuditAPI RequestPath:" & RequestPath & " ErrorMessage:" & ErrorMessage)

    End Sub
End Class
