''' <summary>
''' Wraps the SMS status table for the framework, which creates it through its object factory. The
''' select-text hook only passes through to the base class. Audit trail recording is turned off, and
''' the row-defaulting and linked-column hooks are overridden with empty bodies, so the base
''' versions of both never run.
''' </summary>
Public Class FENSALIX_SMSStatusDataTable
    Inherits baseFENSALIX_SMSStatusDataTable

#Region " Framework-owned Methods "
    ''' <summary>
    ''' Construct through FENSALIXObjectFactory rather than calling this directly.
    ''' </summary>
    <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
    Public Sub New()
    End Sub

    Protected Sub New(ThisOverloadIgnoresObsoleteWarning As Boolean)
        MyBase.New()
    End Sub

    Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)

    End Sub

    ''' <summary>
    ''' Returning False means changes to SMS status rows are not recorded in the audit trail.
    ''' </summary>
    Public Overrides ReadOnly Property ShouldRecordAuditTrail As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overrides Sub DefaultValuesFromMetaData(Row As FENSALIXDataRow)

    End Sub

    Public Overrides Sub SetLinkedColumns(Row As FENSALIXDataRow, ColumnsAlreadyLoaded() As FENSALIXDataColumn, LinkedColumnsNeeded() As FENSALIXDataColumn)

    End Sub

#End Region


End Class
