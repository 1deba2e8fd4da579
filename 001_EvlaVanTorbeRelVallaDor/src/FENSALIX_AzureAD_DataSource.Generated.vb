' Gives typed access to one AzureAD data-source record and deletes such a record through a stored
' procedure. FENSALIX_AzureAD_DataSourceRow wraps a data row. Each property reads its column
' through GetItemData and converts it with FENSALIXDataTypeConverter into a CLR type, mostly
' Nullable. Each property writes back through FENSALIXDataSetLibrary.SetRowItemData, taking its
' column object from the owning table's matching Column property.
' FENSALIX_AzureAD_DataSourceDataTableAdapter removes a definition by running
' _FENSALIX_AzureADDefinitionDelete inside a FENSALIXTransactionScope. When auditing is on and a
' row is supplied, it also records that row as deleted in the same scope.
Option Strict On
Option Explicit On

Imports EvlaVan.TorbeRel.VallaDor.DataAccess

''' <summary>
''' DebuggerStepThrough makes the debugger step over these accessors rather than into them, which
''' keeps stepping through calling code short given how many one-line properties follow.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class FENSALIX_AzureAD_DataSourceRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_AzureAD_DataSourceDataTable)

    ''' <summary>
    ''' Rows are built by their DataTable from a DataRowBuilder, the usual ADO.NET route, so the
    ''' constructor is not public. Protected Friend still lets subclasses and code in the same
    ''' assembly call it.
    ''' </summary>
    Protected Friend Sub New(ByVal rb As DataRowBuilder)
        MyBase.New(rb)
    End Sub

#Region " Typed Columns "
    ''' <summary>
    ''' Every typed property follows one pattern. The getter fetches the raw cell with GetItemData
    ''' and converts it with FENSALIXDataTypeConverter.Convert(Of T) to the property type. The
    ''' setter hands the value to FENSALIXDataSetLibrary.SetRowItemData instead of assigning through
    ''' the row indexer, so whatever handling those helpers apply is shared by all columns. Column
    ''' objects come from Me.Table, which the generic base types as
    ''' FENSALIX_AzureAD_DataSourceDataTable.
    ''' </summary>
    Public Property AutoCreate() As Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Boolean))(Me.GetItemData(Me.Table.AutoCreateColumn))
        End Get
        Set(ByVal value As Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.AutoCreateColumn, value)
        End Set
    End Property

    Public Property AzureADDataSourceID() As Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of System.Guid))(Me.GetItemData(Me.Table.AzureADDataSourceIDColumn))
        End Get
        Set(ByVal value As Nullable(Of System.Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.AzureADDataSourceIDColumn, value)
        End Set
    End Property

    Public Property AzureADDataViewID() As Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of System.Guid))(Me.GetItemData(Me.Table.AzureADDataViewIDColumn))
        End Get
        Set(ByVal value As Nullable(Of System.Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.AzureADDataViewIDColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' The target type here is Nullable(Of AzureADObjectType), so the generic converter turns the
    ''' stored cell value into that type instead of exposing it raw.
    ''' </summary>
    Public Property AzureObjectTypeID() As Nullable(Of AzureADObjectType)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of AzureADObjectType))(Me.GetItemData(Me.Table.AzureObjectTypeIDColumn))
        End Get
        Set(ByVal value As Nullable(Of AzureADObjectType))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.AzureObjectTypeIDColumn, value)
        End Set
    End Property

    Public Property CreatedBy() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.CreatedByColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.CreatedByColumn, value)
        End Set
    End Property

    Public Property CreatedDate() As Nullable(Of Date)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Date))(Me.GetItemData(Me.Table.CreatedDateColumn))
        End Get
        Set(ByVal value As Nullable(Of Date))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.CreatedDateColumn, value)
        End Set
    End Property

    Public Property DataSourceID() As Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of System.Guid))(Me.GetItemData(Me.Table.DataSourceIDColumn))
        End Get
        Set(ByVal value As Nullable(Of System.Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DataSourceIDColumn, value)
        End Set
    End Property

    Public Property DataSourceName() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.DataSourceNameColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DataSourceNameColumn, value)
        End Set
    End Property

    Public Property DueDate() As Nullable(Of Date)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Date))(Me.GetItemData(Me.Table.DueDateColumn))
        End Get
        Set(ByVal value As Nullable(Of Date))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DueDateColumn, value)
        End Set
    End Property

    Public Property ExpiresOn() As Nullable(Of Date)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Date))(Me.GetItemData(Me.Table.ExpiresOnColumn))
        End Get
        Set(ByVal value As Nullable(Of Date))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ExpiresOnColumn, value)
        End Set
    End Property

    Public Property FilterTeamsBasedOnFirstDataSource() As Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Boolean))(Me.GetItemData(Me.Table.FilterTeamsBasedOnFirstDataSourceColumn))
        End Get
        Set(ByVal value As Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.FilterTeamsBasedOnFirstDataSourceColumn, value)
        End Set
    End Property

    Public Property LastModifiedBy() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.LastModifiedByColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.LastModifiedByColumn, value)
        End Set
    End Property

    Public Property LastModifiedDate() As Nullable(Of Date)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Date))(Me.GetItemData(Me.Table.LastModifiedDateColumn))
        End Get
        Set(ByVal value As Nullable(Of Date))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.LastModifiedDateColumn, value)
        End Set
    End Property

    Public Property TeamsTemplateCaption() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.TeamsTemplateCaptionColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.TeamsTemplateCaptionColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' TeamsTemplateID is the only Integer-typed property on this row. Changing its type means
    ''' changing both the Convert(Of T) argument and the setter parameter together.
    ''' </summary>
    Public Property TeamsTemplateID() As Nullable(Of Integer)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Integer))(Me.GetItemData(Me.Table.TeamsTemplateIDColumn))
        End Get
        Set(ByVal value As Nullable(Of Integer))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.TeamsTemplateIDColumn, value)
        End Set
    End Property

    Public Property TeamsTemplateName() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.TeamsTemplateNameColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.TeamsTemplateNameColumn, value)
        End Set
    End Property

    Public Property TemplateName() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.TemplateNameColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.TemplateNameColumn, value)
        End Set
    End Property

#End Region

End Class


''' <summary>
''' Adapter for the AzureAD data-source table. The delete below goes straight to a stored procedure
''' rather than through changes tracked on rows.
''' </summary>
Public Class FENSALIX_AzureAD_DataSourceDataTableAdapter
    Inherits FENSALIXDataTableAdapter

    Public Overridable Overloads Sub DeleteAzureADData(
        ByVal AzureADID As Guid,
        ByVal DeleteMainRow As Boolean,
        ByVal AzureADRow As FENSALIX_AzureAD_DataSourceRow)

        ' The command and the audit record share this scope. Complete is reached only if both
        ' finish without throwing, so an exception from either leaves the Using block with the
        ' scope disposed uncompleted.
        Using ts As New FENSALIXTransactionScope()

            ' The procedure name and command type are bundled with the table name and the
            ' adapter's UserProps, so the command carries this adapter's user context.
            Dim cmdparam As New FENSALIXDataCommandParameters(
                "_FENSALIX_AzureADDefinitionDelete",
                CommandType.StoredProcedure,
                "_FENSALIX_AzureAD_DataSource",
                Me.UserProps)
            ' Parameter names must match those declared by the stored procedure. Both values are
            ' sent as given, with no checks here.
            cmdparam.AddParameter("@DeleteMainRow", DeleteMainRow)
            cmdparam.AddParameter("@AzureADID", AzureADID)
            DataCommandLibrary.CommandExecute(cmdparam)

            ' An audit entry needs both the global flag and a row to describe. It is tagged Delete
            ' and added only after the procedure has run without throwing, inside the same scope.
            If FENSALIXAuditTrail.RecordAuditTrailForCAFTables AndAlso AzureADRow IsNot Nothing Then
                ts.AuditTrail.AddAuditTrailRecord(AzureADRow, AuditTrailChangeType.Delete, False)
            End If

            ' Without this call, the scope is disposed as not completed even when the delete and
            ' the audit step both succeeded.
            ts.Complete()
        End Using
    End Sub
End Class
