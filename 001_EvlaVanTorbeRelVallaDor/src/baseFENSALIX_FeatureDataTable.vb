' Defines the typed table for features and its typed row class. The table has a Code string column
' of at most 50 characters, an EncryptedEnabledKey byte-array column, a FeatureID Guid primary key
' and a LastModifiedDate column. The constructor runs InitClass, which creates the columns and the
' key and then calls InitVars; InitVars rebinds the cached fields by name when Code no longer
' belongs to this table. The row properties convert through FENSALIXDataTypeConverter and write
' through SetRowItemData, and FENSALIX_FeatureDataTable.IsFeatureEnabled reads Code and
' EncryptedEnabledKey through them.
Option Compare Binary
Option Explicit On
Option Strict On
Imports System.Runtime.InteropServices.Marshal
Imports System.Text
Imports EvlaVan.TorbeRel.DataDictionary
Imports [Try] = EvlaVan.TorbeRel.VallaDor.FENSALIXExceptionsGeneric

''''<summary>
''''Displays DataTable for table FENSALIX_Feature. 
''''</summary>
<System.Diagnostics.DebuggerStepThrough()>
Public Class baseFENSALIX_FeatureDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_FeatureRow, DataAccess.FENSALIXDataTableAdapter)
    ''' <summary>
    ''' This override only forwards to the base handler, so column-change handling stays with the
    ''' base class.
    ''' </summary>
    Protected Overrides Sub OnColumnChanged(e As DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub

    ''' <summary>
    ''' Because the constructor is Friend, only code in the same assembly can construct this table
    ''' directly. The base gets the table name, and InitClass then builds the columns, the key and
    ''' the bindings.
    ''' </summary>
    Friend Sub New()
        MyBase.New("FENSALIX_Feature")
        InitClass()
    End Sub

    ''''<summary>
    ''''Retrieves the Unique Identifier for the datasource (furnished in the schema) associated with this result set.
    ''''</summary>
    Public Overrides ReadOnly Property DataSourceID As System.Guid
        Get
            ' The GUID is parsed from the same literal on every call, so each instance reports an
            ' equal value.
            Return New System.Guid("c26519dc-379f-4e40-b87f-359eeec87ad2")
        End Get
    End Property
    ''''<summary>
    ''''Returns the Code column for this datatable. 
    ''''</summary>
    Public ReadOnly Property CodeColumn() As FENSALIXDataColumn
        Get
            ' The Code, EncryptedEnabledKey and LastModifiedDate getters find their column again
            ' by name when the field is unset or no longer reports this table as its Table.
            If m_CodeColumn Is Nothing OrElse Not m_CodeColumn.Table Is Me Then
                m_CodeColumn = Me.FindColumn("Code", True)
            End If
            Return m_CodeColumn
        End Get
    End Property
    Private m_CodeColumn As FENSALIXDataColumn

    ''''<summary>
    ''''Returns the EncryptedEnabledKey column for this datatable. 
    ''''</summary>
    Public ReadOnly Property EncryptedEnabledKeyColumn() As FENSALIXDataColumn
        Get
            If m_EncryptedEnabledKeyColumn Is Nothing OrElse Not m_EncryptedEnabledKeyColumn.Table Is Me Then
                m_EncryptedEnabledKeyColumn = Me.FindColumn("EncryptedEnabledKey", True)
            End If
            Return m_EncryptedEnabledKeyColumn
        End Get
    End Property
    Private m_EncryptedEnabledKeyColumn As FENSALIXDataColumn

    ''''<summary>
    ''''Returns the FeatureID column for this datatable. This is a primary key column. 
    ''''</summary>
    Public ReadOnly Property FeatureIDColumn() As FENSALIXDataColumn
        Get
            ' FeatureIDColumn returns its field as it is, so it reflects only InitClass or the
            ' last InitVars rebinding.
            Return m_FeatureIDColumn
        End Get
    End Property
    Private m_FeatureIDColumn As FENSALIXDataColumn

    ''''<summary>
    ''''Returns the LastModifiedDate column for this datatable. 
    ''''</summary>
    Public ReadOnly Property LastModifiedDateColumn() As FENSALIXDataColumn
        Get
            If m_LastModifiedDateColumn Is Nothing OrElse Not m_LastModifiedDateColumn.Table Is Me Then
                m_LastModifiedDateColumn = Me.FindColumn("LastModifiedDate", True)
            End If
            Return m_LastModifiedDateColumn
        End Get
    End Property
    Private m_LastModifiedDateColumn As FENSALIXDataColumn

    Public Overrides Sub InitVars()
        ' Rebinding depends on the Code field alone, and its Table is read directly, so
        ' m_CodeColumn must be set before InitVars runs. InitClass sets it, so on that first call
        ' the condition is False.
        If Not m_CodeColumn.Table Is Me Then
            ' The name indexer gives Nothing for a missing column, and the guard below then leaves
            ' the field Nothing.
            Me.m_CodeColumn = CType(Me.Columns("Code"), FENSALIXDataColumn)
            If Not Me.m_CodeColumn Is Nothing Then
                ' Each block re-applies the column ID and required flag that InitClass used.
                ' FeatureID is the only column marked required.
                m_CodeColumn.DataSourceColumnID = New System.Guid("ea6ffe4d-2f7e-470f-8eee-582704dde5a2")
                m_CodeColumn.ColumnType = ColumnType.DBColumn
                m_CodeColumn.DBIsRequired = False
            End If
            Me.m_EncryptedEnabledKeyColumn = CType(Me.Columns("EncryptedEnabledKey"), FENSALIXDataColumn)
            If Not Me.m_EncryptedEnabledKeyColumn Is Nothing Then
                m_EncryptedEnabledKeyColumn.DataSourceColumnID = New System.Guid("4322c2bb-f211-4072-8ee3-ebf2c850e79e")
                m_EncryptedEnabledKeyColumn.ColumnType = ColumnType.DBColumn
                m_EncryptedEnabledKeyColumn.DBIsRequired = False
            End If
            Me.m_FeatureIDColumn = CType(Me.Columns("FeatureID"), FENSALIXDataColumn)
            If Not Me.m_FeatureIDColumn Is Nothing Then
                m_FeatureIDColumn.DataSourceColumnID = New System.Guid("e7a31e9a-e5e8-4bbf-a983-a2f8a3302f40")
                m_FeatureIDColumn.ColumnType = ColumnType.DBColumn
                m_FeatureIDColumn.DBIsRequired = True
            End If
            Me.m_LastModifiedDateColumn = CType(Me.Columns("LastModifiedDate"), FENSALIXDataColumn)
            If Not Me.m_LastModifiedDateColumn Is Nothing Then
                m_LastModifiedDateColumn.DataSourceColumnID = New System.Guid("6cf74fe9-c99c-4504-99d3-7e62fd4b4478")
                m_LastModifiedDateColumn.ColumnType = ColumnType.DBColumn
                m_LastModifiedDateColumn.DBIsRequired = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds Code, EncryptedEnabledKey, FeatureID and LastModifiedDate in that order, setting
    ''' ColumnType and DBIsRequired after each Add. It then adds the primary key and calls InitVars
    ''' last.
    ''' </summary>
    Private Sub InitClass()
        Me.CanRemoveColumnsNotNeeded = True
        m_CodeColumn = New FENSALIXDataColumn("Code", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("ea6ffe4d-2f7e-470f-8eee-582704dde5a2"))
        MyBase.Columns.Add(Me.m_CodeColumn)
        m_CodeColumn.ColumnType = ColumnType.DBColumn
        m_CodeColumn.DBIsRequired = False
        ' By the standard DataColumn rule, storing a Code longer than 50 characters, such as one
        ' of 51 characters, throws.
        m_CodeColumn.MaxLength = 50
        ' This byte array is what IsFeatureEnabled decrypts and compares with the row's Code.
        m_EncryptedEnabledKeyColumn = New FENSALIXDataColumn("EncryptedEnabledKey", GetType(System.Byte()), Nothing, System.Data.MappingType.Element, New System.Guid("4322c2bb-f211-4072-8ee3-ebf2c850e79e"))
        MyBase.Columns.Add(Me.m_EncryptedEnabledKeyColumn)
        m_EncryptedEnabledKeyColumn.ColumnType = ColumnType.DBColumn
        m_EncryptedEnabledKeyColumn.DBIsRequired = False
        m_FeatureIDColumn = New FENSALIXDataColumn("FeatureID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("e7a31e9a-e5e8-4bbf-a983-a2f8a3302f40"))
        MyBase.Columns.Add(Me.m_FeatureIDColumn)
        m_FeatureIDColumn.ColumnType = ColumnType.DBColumn
        m_FeatureIDColumn.DBIsRequired = True
        ' Setting AllowDBNull to False makes the table throw when a null FeatureID is stored.
        m_FeatureIDColumn.AllowDBNull = False
        m_LastModifiedDateColumn = New FENSALIXDataColumn("LastModifiedDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New System.Guid("6cf74fe9-c99c-4504-99d3-7e62fd4b4478"))
        MyBase.Columns.Add(Me.m_LastModifiedDateColumn)
        m_LastModifiedDateColumn.ColumnType = ColumnType.DBColumn
        m_LastModifiedDateColumn.DBIsRequired = False
        ' Passing True makes FeatureID the table's primary key, which FindByFeatureID depends on.
        Dim PK_FENSALIX_Feature As System.Data.UniqueConstraint = New System.Data.UniqueConstraint("PK_FENSALIX_Feature", New System.Data.DataColumn() {Me.m_FeatureIDColumn}, True)
        MyBase.Constraints.Add(PK_FENSALIX_Feature)
        Me.InitVars()
    End Sub

    Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
        ' Every row created by this table is a typed FENSALIX_FeatureRow.
        Return New FENSALIX_FeatureRow(builder)
    End Function
    ''''<summary>
    ''''Finds a row using the table's primary key. It returns the row of the primary key values that you specified.
    ''''</summary>
    ''''<param name="FeatureID">The primary key value to search for.</param>
    Public Function FindByFeatureID(ByVal FeatureID As System.Guid) As FENSALIX_FeatureRow
        ' The Guid is boxed into the key array for Rows.Find, which returns Nothing when no row
        ' matches.
        Return CType(Me.Rows.Find(New Object() {FeatureID}), FENSALIX_FeatureRow)
    End Function
End Class
''''<summary>
''''Represents strongly named DataRow class with columns for  this datatable.
''''</summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class FENSALIX_FeatureRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_FeatureDataTable)
    ''' <summary>
    ''' Rows reach this constructor through the table's NewRowFromBuilder.
    ''' </summary>
    Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
        MyBase.New(rb)
    End Sub
    Public Property Code() As System.String
        Get
            ' Each getter converts the item from GetItemData to the property's type, and each
            ' setter writes through SetRowItemData with the column from the owning table.
            Return FENSALIXDataTypeConverter.Convert(Of System.String)(MyBase.GetItemData(Table.CodeColumn))
        End Get
        Set(Value As System.String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CodeColumn, Value)
        End Set
    End Property
    Public Property EncryptedEnabledKey() As System.Byte()
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Byte())(MyBase.GetItemData(Table.EncryptedEnabledKeyColumn))
        End Get
        Set(Value As System.Byte())
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.EncryptedEnabledKeyColumn, Value)
        End Set
    End Property
    ''' <summary>
    ''' This property is typed Nullable like the other value columns, even though InitClass sets the
    ''' column to reject null.
    ''' </summary>
    Public Property FeatureID() As System.Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(MyBase.GetItemData(Table.FeatureIDColumn))
        End Get
        Set(Value As System.Nullable(Of System.Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.FeatureIDColumn, Value)
        End Set
    End Property
    Public Property LastModifiedDate() As System.Nullable(Of System.DateTime)
        Get
            ' Table.LastModifiedDateColumn is a getter that binds again, so this property still
            ' finds the column after it is replaced in the table.
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.DateTime))(MyBase.GetItemData(Table.LastModifiedDateColumn))
        End Get
        Set(Value As System.Nullable(Of System.DateTime))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.LastModifiedDateColumn, Value)
        End Set
    End Property

End Class
