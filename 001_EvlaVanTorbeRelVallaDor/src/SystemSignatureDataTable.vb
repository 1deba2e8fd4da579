' Defines the system signature table and reads one configured global signature from it.
' baseCCC_SystemSignatureDataTable builds the eight columns, the primary key on SystemSignatureID
' and the cached column lookups; CCC_SystemSignatureDataTable adds the shared lookup on top, and
' CCC_SystemSignatureRow exposes each column as a typed property through those cached lookups. To
' read a signature, TryGetGlobalSignatureOfType creates the table through CCCObjectFactory,
' selects only the key columns plus the one signature column for the requested format, loads, and
' returns that value only when exactly one row came back.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Public Class CCC_SystemSignatureDataTable
    Inherits baseCCC_SystemSignatureDataTable

#Region " Standard DataTable code "
    ''' <summary>
    ''' Callers are meant to go through CCCObjectFactory; the Obsolete attribute turns direct
    ''' construction into a compiler warning.
    ''' </summary>
    <Obsolete("Use CCCObjectFactory to create this DataTable")>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Overload that avoids the Obsolete warning for code that must construct the table directly;
    ''' the Boolean value is ignored, and construction is the same as in the public constructor.
    ''' </summary>
    Protected Sub New(ThisOverloadIgnoresObsoleteWarning As Boolean)
        MyBase.New()
    End Sub

#End Region


    ''' <summary>
    ''' Adds nothing to the base handling of the generated select text.
    ''' </summary>
    Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)

    End Sub

    ''' <summary>
    ''' Returns the trimmed global signature in the requested format, or an empty string when the
    ''' load yields no row or more than one, when the stored value is Nothing, or when the format is
    ''' not HTML, PlainTextFile or RichTextFile. UserProps is assigned first so it is already on the
    ''' table when the adapter loads.
    ''' </summary>
    Public Shared Function TryGetGlobalSignatureOfType(ByVal SignatureFormat As TextFormat, ByVal UserProps As CCCUserProps) As String
        Dim SysSig_DataTable As CCC_SystemSignatureDataTable = CCCObjectFactory.CreateObject(Of CCC_SystemSignatureDataTable)()
        SysSig_DataTable.UserProps = UserProps

        Dim SysSig_DV As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(SysSig_DataTable)
        ' Only the primary key columns are requested at this point; the Select Case below adds the
        ' single signature column needed, so the other signature columns stay out of the load.
        SysSig_DV.Columns.AddPKColumns()

        ' Add the signature column of the requested format to the Columns collection
        Select Case SignatureFormat
            Case TextFormat.HTML
                SysSig_DV.Columns.EnsureColumnIsSelected(False, False, SysSig_DataTable.GlobalHTMLSignatureColumn)
            Case TextFormat.PlainTextFile
                SysSig_DV.Columns.EnsureColumnIsSelected(False, False, SysSig_DataTable.GlobalPlainTextSignatureColumn)
            Case TextFormat.RichTextFile
                SysSig_DV.Columns.EnsureColumnIsSelected(False, False, SysSig_DataTable.GlobalRTFSignatureColumn)
        End Select

        ' Now load the data
        SysSig_DataTable.TableAdapter.Load(SysSig_DataTable, SysSig_DV)
        ' Zero rows and several rows both count as no signature: with 0 there is no row to read,
        ' and with 2 there is no single row to choose.
        If SysSig_DataTable.Count <> 1 Then Return ""

        Dim SysSig As String = ""
        ' The same three cases as above, so the value read is always from the column that was
        ' selected for the load.
        Select Case SignatureFormat
            Case TextFormat.HTML
                SysSig = SysSig_DataTable(0).GlobalHTMLSignature
            Case TextFormat.PlainTextFile
                SysSig = SysSig_DataTable(0).GlobalPlainTextSignature
            Case TextFormat.RichTextFile
                SysSig = SysSig_DataTable(0).GlobalRTFSignature
        End Select
        ' Guards the Trim call below, which needs an instance; a stored Nothing becomes an empty
        ' result instead of an exception.
        If SysSig Is Nothing Then SysSig = ""

        ' Remove any leading or trailing spaces
        Return SysSig.Trim
    End Function

    ''' <summary>
    ''' Overridden with an empty body, so no linked columns are filled in for rows of this table
    ''' whatever the caller asks for.
    ''' </summary>
    Public Overrides Sub SetLinkedColumns(ByVal Row As CCCDataRow, ByVal ColumnsAlreadyLoaded() As CCCDataColumn, ByVal LinkedColumnsNeeded() As CCCDataColumn)

    End Sub


End Class

''' <summary>
''' Column definitions and key for the CCC_SystemSignature table; the step-through attribute keeps
''' the debugger out of these members.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()>
Public Class baseCCC_SystemSignatureDataTable
    Inherits FENSALIXTypedDataTableBase(Of CCC_SystemSignatureRow,
                            CCCDataTableAdapter)

    ''' <summary>
    ''' Cached column references; InitClass creates them, InitVars can rebind them, and the column
    ''' properties refresh any that no longer belong to this table.
    ''' </summary>
    Private columnDefaultHTMLSignature As CCCDataColumn
    Private columnDefaultPlainTextSignature As CCCDataColumn
    Private columnDefaultRTFSignature As CCCDataColumn
    Private columnGlobalHTMLSignature As CCCDataColumn
    Private columnGlobalPlainTextSignature As CCCDataColumn
    Private columnGlobalRTFSignature As CCCDataColumn
    Private columnLastModifiedDate As CCCDataColumn
    Private columnSystemSignatureID As CCCDataColumn

    Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub

    ''' <summary>
    ''' Names the table CCC_SystemSignature and builds its schema at once, so every instance has all
    ''' columns and the key before any other use.
    ''' </summary>
    Friend Sub New()
        MyBase.New("CCC_SystemSignature")
        Me.InitClass()
    End Sub

    ''' <summary>
    ''' Fixed identifier of this table's data source; a new Guid is built on each read, but always
    ''' with the same value.
    ''' </summary>
    Public Overrides ReadOnly Property DataSourceID() As Guid
        Get
            Return New Guid("cca610fc-bed5-431a-b196-7fa1d39708ed")
        End Get
    End Property


    ''' <summary>
    ''' Each column property caches its column and looks it up by name again when the cache is empty
    ''' or the cached column belongs to a different table, so a column bound to another table
    ''' instance is never handed out.
    ''' </summary>
    Public ReadOnly Property DefaultHTMLSignatureColumn() As CCCDataColumn
        Get
            If Me.columnDefaultHTMLSignature Is Nothing OrElse Me.columnDefaultHTMLSignature.Table IsNot Me Then
                Me.columnDefaultHTMLSignature = Me.FindColumn("DefaultHTMLSignature", True)
            End If
            Return Me.columnDefaultHTMLSignature
        End Get
    End Property

    Public ReadOnly Property DefaultPlainTextSignatureColumn() As CCCDataColumn
        Get
            If Me.columnDefaultPlainTextSignature Is Nothing OrElse Me.columnDefaultPlainTextSignature.Table IsNot Me Then
                Me.columnDefaultPlainTextSignature = Me.FindColumn("DefaultPlainTextSignature", True)
            End If
            Return Me.columnDefaultPlainTextSignature
        End Get
    End Property

    Public ReadOnly Property DefaultRTFSignatureColumn() As CCCDataColumn
        Get
            If Me.columnDefaultRTFSignature Is Nothing OrElse Me.columnDefaultRTFSignature.Table IsNot Me Then
                Me.columnDefaultRTFSignature = Me.FindColumn("DefaultRTFSignature", True)
            End If
            Return Me.columnDefaultRTFSignature
        End Get
    End Property

    Public ReadOnly Property GlobalHTMLSignatureColumn() As CCCDataColumn
        Get
            If Me.columnGlobalHTMLSignature Is Nothing OrElse Me.columnGlobalHTMLSignature.Table IsNot Me Then
                Me.columnGlobalHTMLSignature = Me.FindColumn("GlobalHTMLSignature", True)
            End If
            Return Me.columnGlobalHTMLSignature
        End Get
    End Property

    Public ReadOnly Property GlobalPlainTextSignatureColumn() As CCCDataColumn
        Get
            If Me.columnGlobalPlainTextSignature Is Nothing OrElse Me.columnGlobalPlainTextSignature.Table IsNot Me Then
                Me.columnGlobalPlainTextSignature = Me.FindColumn("GlobalPlainTextSignature", True)
            End If
            Return Me.columnGlobalPlainTextSignature
        End Get
    End Property

    Public ReadOnly Property GlobalRTFSignatureColumn() As CCCDataColumn
        Get
            If Me.columnGlobalRTFSignature Is Nothing OrElse Me.columnGlobalRTFSignature.Table IsNot Me Then
                Me.columnGlobalRTFSignature = Me.FindColumn("GlobalRTFSignature", True)
            End If
            Return Me.columnGlobalRTFSignature
        End Get
    End Property

    Public ReadOnly Property LastModifiedDateColumn() As CCCDataColumn
        Get
            If Me.columnLastModifiedDate Is Nothing OrElse Me.columnLastModifiedDate.Table IsNot Me Then
                Me.columnLastModifiedDate = Me.FindColumn("LastModifiedDate", True)
            End If
            Return Me.columnLastModifiedDate
        End Get
    End Property

    ''' <summary>
    ''' Unlike the other column properties, this returns the field as it stands with no lookup by
    ''' name; it relies on InitClass or InitVars having set it.
    ''' </summary>
    Public ReadOnly Property SystemSignatureIDColumn() As CCCDataColumn
        Get
            Return Me.columnSystemSignatureID
        End Get
    End Property

    ''' <summary>
    ''' Rebinds all eight fields to this table's columns by name and reapplies each column's data
    ''' source ID, column type and required flag. The guard tests only the DefaultHTMLSignature
    ''' column: if that one is already bound here, none of the others are rebound. A name missing
    ''' from Columns leaves its field Nothing and its settings are skipped.
    ''' </summary>
    Public Overrides Sub InitVars()

        If Me.columnDefaultHTMLSignature.Table IsNot Me Then
            Me.columnDefaultHTMLSignature = CType(Me.Columns("DefaultHTMLSignature"), CCCDataColumn)
            If Me.columnDefaultHTMLSignature IsNot Nothing Then
                Me.columnDefaultHTMLSignature.DataSourceColumnID = New Guid("79c76716-2728-4d28-b69a-90c4da06943e")
                Me.columnDefaultHTMLSignature.ColumnType = ColumnType.DBColumn
                Me.columnDefaultHTMLSignature.DBIsRequired = False
            End If

            Me.columnDefaultPlainTextSignature = CType(Me.Columns("DefaultPlainTextSignature"), CCCDataColumn)
            If Me.columnDefaultPlainTextSignature IsNot Nothing Then
                Me.columnDefaultPlainTextSignature.DataSourceColumnID = New Guid("062c8396-d91d-408f-9dea-b58db75172db")
                Me.columnDefaultPlainTextSignature.ColumnType = ColumnType.DBColumn
                Me.columnDefaultPlainTextSignature.DBIsRequired = False
            End If

            Me.columnDefaultRTFSignature = CType(Me.Columns("DefaultRTFSignature"), CCCDataColumn)
            If Me.columnDefaultRTFSignature IsNot Nothing Then
                Me.columnDefaultRTFSignature.DataSourceColumnID = New Guid("03bc7edb-316d-4528-9a85-31fd901530cc")
                Me.columnDefaultRTFSignature.ColumnType = ColumnType.DBColumn
                Me.columnDefaultRTFSignature.DBIsRequired = False
            End If

            Me.columnGlobalHTMLSignature = CType(Me.Columns("GlobalHTMLSignature"), CCCDataColumn)
            If Me.columnGlobalHTMLSignature IsNot Nothing Then
                Me.columnGlobalHTMLSignature.DataSourceColumnID = New Guid("a29892f6-a0d1-40f3-aa82-dec1759c0121")
                Me.columnGlobalHTMLSignature.ColumnType = ColumnType.DBColumn
                Me.columnGlobalHTMLSignature.DBIsRequired = False
            End If

            Me.columnGlobalPlainTextSignature = CType(Me.Columns("GlobalPlainTextSignature"), CCCDataColumn)
            If Me.columnGlobalPlainTextSignature IsNot Nothing Then
                Me.columnGlobalPlainTextSignature.DataSourceColumnID = New Guid("de5160a2-7db8-4930-80f2-3bbf30eec317")
                Me.columnGlobalPlainTextSignature.ColumnType = ColumnType.DBColumn
                Me.columnGlobalPlainTextSignature.DBIsRequired = False
            End If

            Me.columnGlobalRTFSignature = CType(Me.Columns("GlobalRTFSignature"), CCCDataColumn)
            If Me.columnGlobalRTFSignature IsNot Nothing Then
                Me.columnGlobalRTFSignature.DataSourceColumnID = New Guid("8dcbdd24-13bc-4a48-81ed-02acbdc71df9")
                Me.columnGlobalRTFSignature.ColumnType = ColumnType.DBColumn
                Me.columnGlobalRTFSignature.DBIsRequired = False
            End If

            Me.columnLastModifiedDate = CType(Me.Columns("LastModifiedDate"), CCCDataColumn)
            If Me.columnLastModifiedDate IsNot Nothing Then
                Me.columnLastModifiedDate.DataSourceColumnID = New Guid("021614a4-5a4d-4b7a-8ce4-87438d414ef1")
                Me.columnLastModifiedDate.ColumnType = ColumnType.DBColumn
                Me.columnLastModifiedDate.DBIsRequired = False
            End If

            Me.columnSystemSignatureID = CType(Me.Columns("SystemSignatureID"), CCCDataColumn)
            If Me.columnSystemSignatureID IsNot Nothing Then
                ' SystemSignatureID is the only column marked required, matching the key that
                ' InitClass puts on it.
                Me.columnSystemSignatureID.DataSourceColumnID = New Guid("425f62ae-d009-4574-b6f7-2c3894c45622")
                Me.columnSystemSignatureID.ColumnType = ColumnType.DBColumn
                Me.columnSystemSignatureID.DBIsRequired = True
            End If

        End If

    End Sub

    ''' <summary>
    ''' Builds the schema: each column is created with its name, .NET type, mapping and data source
    ''' ID, added to Columns, then flagged as a database column that is not required, except for the
    ''' key column.
    ''' </summary>
    Private Sub InitClass()
        Me.CanRemoveColumnsNotNeeded = True

        Me.columnDefaultHTMLSignature = New CCCDataColumn("DefaultHTMLSignature", GetType(String), Nothing, MappingType.Element, New Guid("79c76716-2728-4d28-b69a-90c4da06943e"))
        Me.Columns.Add(Me.columnDefaultHTMLSignature)
        Me.columnDefaultHTMLSignature.ColumnType = ColumnType.DBColumn
        Me.columnDefaultHTMLSignature.DBIsRequired = False

        Me.columnDefaultPlainTextSignature = New CCCDataColumn("DefaultPlainTextSignature", GetType(String), Nothing, MappingType.Element, New Guid("062c8396-d91d-408f-9dea-b58db75172db"))
        Me.Columns.Add(Me.columnDefaultPlainTextSignature)
        Me.columnDefaultPlainTextSignature.ColumnType = ColumnType.DBColumn
        Me.columnDefaultPlainTextSignature.DBIsRequired = False

        Me.columnDefaultRTFSignature = New CCCDataColumn("DefaultRTFSignature", GetType(String), Nothing, MappingType.Element, New Guid("03bc7edb-316d-4528-9a85-31fd901530cc"))
        Me.Columns.Add(Me.columnDefaultRTFSignature)
        Me.columnDefaultRTFSignature.ColumnType = ColumnType.DBColumn
        Me.columnDefaultRTFSignature.DBIsRequired = False

        Me.columnGlobalHTMLSignature = New CCCDataColumn("GlobalHTMLSignature", GetType(String), Nothing, MappingType.Element, New Guid("a29892f6-a0d1-40f3-aa82-dec1759c0121"))
        Me.Columns.Add(Me.columnGlobalHTMLSignature)
        Me.columnGlobalHTMLSignature.ColumnType = ColumnType.DBColumn
        Me.columnGlobalHTMLSignature.DBIsRequired = False

        Me.columnGlobalPlainTextSignature = New CCCDataColumn("GlobalPlainTextSignature", GetType(String), Nothing, MappingType.Element, New Guid("de5160a2-7db8-4930-80f2-3bbf30eec317"))
        Me.Columns.Add(Me.columnGlobalPlainTextSignature)
        Me.columnGlobalPlainTextSignature.ColumnType = ColumnType.DBColumn
        Me.columnGlobalPlainTextSignature.DBIsRequired = False

        Me.columnGlobalRTFSignature = New CCCDataColumn("GlobalRTFSignature", GetType(String), Nothing, MappingType.Element, New Guid("8dcbdd24-13bc-4a48-81ed-02acbdc71df9"))
        Me.Columns.Add(Me.columnGlobalRTFSignature)
        Me.columnGlobalRTFSignature.ColumnType = ColumnType.DBColumn
        Me.columnGlobalRTFSignature.DBIsRequired = False

        ' Typed Date in the table; the row property exposes it as Nullable(Of Date).
        Me.columnLastModifiedDate = New CCCDataColumn("LastModifiedDate", GetType(Date), Nothing, MappingType.Element, New Guid("021614a4-5a4d-4b7a-8ce4-87438d414ef1"))
        Me.Columns.Add(Me.columnLastModifiedDate)
        Me.columnLastModifiedDate.ColumnType = ColumnType.DBColumn
        Me.columnLastModifiedDate.DBIsRequired = False

        ' The key column is Guid-typed, disallows DBNull and is the one required column.
        Me.columnSystemSignatureID = New CCCDataColumn("SystemSignatureID", GetType(Guid), Nothing, MappingType.Element, New Guid("425f62ae-d009-4574-b6f7-2c3894c45622"))
        Me.Columns.Add(Me.columnSystemSignatureID)
        Me.columnSystemSignatureID.ColumnType = ColumnType.DBColumn
        Me.columnSystemSignatureID.DBIsRequired = True
        Me.columnSystemSignatureID.AllowDBNull = False
        ' The True argument makes this unique constraint the table's primary key, which is what
        ' Rows.Find in FindBySystemSignatureID searches.
        Me.Constraints.Add(New UniqueConstraint("PK_CCC_SystemSignature", New DataColumn() {Me.columnSystemSignatureID}, True))

        ' The columns were just added to this table, so the guard in InitVars sees
        ' DefaultHTMLSignature already bound and makes no changes on this path.
        Me.InitVars()
    End Sub


    ''' <summary>
    ''' Makes the table create CCC_SystemSignatureRow instances, so indexed row access such as
    ''' SysSig_DataTable(0) yields this row type.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
        Return New CCC_SystemSignatureRow(builder)
    End Function

    ''' <summary>
    ''' Looks up by the primary key; a Guid with no matching row gives Nothing.
    ''' </summary>
    Public Function FindBySystemSignatureID(ByVal SystemSignatureID As Guid) As CCC_SystemSignatureRow
        Return CType(Me.Rows.Find(New Object() {SystemSignatureID}), CCC_SystemSignatureRow)
    End Function

End Class

''' <summary>
''' Typed row for the system signature table; each property goes through the table's column
''' properties, so a stale column reference is refreshed before the item is read or written.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()>
Public Class CCC_SystemSignatureRow
    Inherits FENSALIXTypedDataRowBase(Of CCC_SystemSignatureDataTable)

    Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
        MyBase.New(rb)
    End Sub

    Public Property DefaultHTMLSignature() As String
        Get
            ' Each getter in this class converts the raw item with CCCDataTypeConverter, and each
            ' setter writes through CCCDataSetLibrary, the same path for every column.
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.DefaultHTMLSignatureColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.DefaultHTMLSignatureColumn, value)
        End Set
    End Property

    Public Property DefaultPlainTextSignature() As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.DefaultPlainTextSignatureColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.DefaultPlainTextSignatureColumn, value)
        End Set
    End Property

    Public Property DefaultRTFSignature() As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.DefaultRTFSignatureColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.DefaultRTFSignatureColumn, value)
        End Set
    End Property

    Public Property GlobalHTMLSignature() As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.GlobalHTMLSignatureColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.GlobalHTMLSignatureColumn, value)
        End Set
    End Property

    Public Property GlobalPlainTextSignature() As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.GlobalPlainTextSignatureColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.GlobalPlainTextSignatureColumn, value)
        End Set
    End Property

    Public Property GlobalRTFSignature() As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.GlobalRTFSignatureColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.GlobalRTFSignatureColumn, value)
        End Set
    End Property

    Public Property LastModifiedDate() As Nullable(Of Date)
        Get
            Return CCCDataTypeConverter.Convert(Of Nullable(Of Date))(Me.GetItemData(Me.Table.LastModifiedDateColumn))
        End Get
        Set(ByVal value As Nullable(Of Date))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.LastModifiedDateColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Exposed as Nullable(Of Guid) although the column itself disallows DBNull.
    ''' </summary>
    Public Property SystemSignatureID() As Nullable(Of Guid)
        Get
            Return CCCDataTypeConverter.Convert(Of Nullable(Of Guid))(Me.GetItemData(Me.Table.SystemSignatureIDColumn))
        End Get
        Set(ByVal value As Nullable(Of Guid))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.SystemSignatureIDColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Returns the same text for every row, whatever its values.
    ''' </summary>
    Public Overrides Function GetRowDescription() As String
        Return "Update"
    End Function

End Class
