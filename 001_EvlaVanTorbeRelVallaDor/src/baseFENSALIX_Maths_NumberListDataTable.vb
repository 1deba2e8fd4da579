' Defines a typed number-list table with a required Boolean Dummy column and an Integer Number key
' column, plus a row class exposing both as nullable properties. The constructor runs InitClass,
' which creates and adds the columns, makes Number count down from -1, adds the primary key on
' Number, then calls InitVars. InitVars rebinds the cached column fields by name whenever the
' cached Dummy column does not belong to this table instance. FindByNumber depends on that primary
' key, and the row properties read and write through the table's column accessors.
Option Explicit On
Option Strict On
Option Infer Off

#Region "Imports"

Imports System
Imports System.Data
Imports EvlaVan.TorbeRel.VallaDor.DataAccess
Imports EvlaVan.TorbeRel.VallaDor.MathS
#End Region

<Global.System.Diagnostics.DebuggerStepThrough()> _
Public Class baseFENSALIX_Maths_NumberListDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_Maths_NumberListRow, FENSALIXDataTableAdapter)

    ''' <summary>
    ''' Set in InitClass and rebound in InitVars; DummyColumn and NumberColumn return these fields.
    ''' </summary>
    Private columnDummy As FENSALIXDataColumn
    Private columnNumber As FENSALIXDataColumn

#Region "Events"

    ''' <summary>
    ''' Adds no table-specific reaction to column changes; it only forwards to the base.
    ''' </summary>
    Protected Overrides Sub OnColumnChanged(ByVal e As DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)

    End Sub

#End Region

#Region "Constructors"

    Friend Sub New()
        MyBase.New("FENSALIX_Maths_NumberList")
        ' The column fields are filled here, so the accessor properties return Nothing until
        ' InitClass has run.
        Call Me.InitClass()

    End Sub

    Public Overrides ReadOnly Property DataSourceID() As Global.System.Guid
        Get
            ' A new Guid is built from the same constant on every call, so the value is fixed for
            ' this table type.
            Return New Global.System.Guid("2993f985-be81-4da0-a19f-66201eef6360")
        End Get
    End Property

    Public ReadOnly Property DummyColumn() As FENSALIXDataColumn
        Get
            Return (Me.columnDummy)
        End Get
    End Property

    Public ReadOnly Property NumberColumn() As FENSALIXDataColumn
        Get
            Return (Me.columnNumber)
        End Get
    End Property
#End Region ' End: Constructors

#Region "Init Methods"
    Public Overrides Sub InitVars()
        ' Only Dummy's owner is checked, and Number is rebound in the same pass. Right after
        ' InitClass both columns belong to this table, so the body is skipped.
        If Not Me.columnDummy.Table Is Me Then
            Me.columnDummy = CType(MyBase.Columns("Dummy"), FENSALIXDataColumn)
            ' A column looked up by name can be absent, giving Nothing, so each column's metadata
            ' is set only when the lookup found it.
            If Not Me.columnDummy Is Nothing Then
                ' Reapplies the same ID and flags that InitClass gives, so a rebound column
                ' carries identical metadata.
                Me.columnDummy.DataSourceColumnID = New Global.System.Guid("88479810-dde1-4351-b2d9-dd6cf8ee7a7f")
                Me.columnDummy.ColumnType = CType(ColumnType.DBColumn, ColumnType)
                Me.columnDummy.DBIsRequired = True
            End If
            Me.columnNumber = CType(MyBase.Columns("Number"), FENSALIXDataColumn)
            If Not Me.columnNumber Is Nothing Then
                Me.columnNumber.DataSourceColumnID = New Global.System.Guid("a185344b-5b36-45ed-a010-ba3f81727a09")
                Me.columnNumber.ColumnType = CType(ColumnType.DBColumn, ColumnType)
                Me.columnNumber.DBIsRequired = True
            End If
        End If
    End Sub

    Private Sub InitClass()
        ' This flag is set on the base class; InitVars already handles a column being missing.
        Me.CanRemoveColumnsNotNeeded = True

        Me.columnDummy = New FENSALIXDataColumn("Dummy", GetType(Boolean), Nothing, MappingType.Element, New Global.System.Guid("88479810-dde1-4351-b2d9-dd6cf8ee7a7f"))
        MyBase.Columns.Add(Me.columnDummy)
        Me.columnDummy.ColumnType = CType(ColumnType.DBColumn, ColumnType)
        Me.columnDummy.DBIsRequired = True

        Me.columnNumber = New FENSALIXDataColumn("Number", GetType(Integer), Nothing, MappingType.Element, New Global.System.Guid("a185344b-5b36-45ed-a010-ba3f81727a09"))
        MyBase.Columns.Add(Me.columnNumber)
        Me.columnNumber.ColumnType = CType(ColumnType.DBColumn, ColumnType)
        Me.columnNumber.DBIsRequired = True
        ' Seed -1 and step -1 give new rows -1, -2, -3 and so on, which keeps locally generated
        ' keys negative and apart from zero or positive values.
        Me.columnNumber.AutoIncrement = True
        Me.columnNumber.AutoIncrementSeed = -1
        Me.columnNumber.AutoIncrementStep = -1
        Me.columnNumber.AllowDBNull = False

        ' The final True makes this the primary key. That key is what lets Rows.Find in
        ' FindByNumber work, and adding a duplicate Number raises a ConstraintException.
        Me.Constraints.Add(New Global.System.Data.UniqueConstraint("PK_FENSALIX_Maths_NumberList", New Global.System.Data.DataColumn() {Me.columnNumber}, True))
        ' Called after both columns and the constraint exist, so the Table check in InitVars sees
        ' this instance.
        Call Me.InitVars()
    End Sub

    ''' <summary>
    ''' Rows are built as FENSALIX_Maths_NumberListRow, so the cast in FindByNumber cannot fail
    ''' on a found row.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
        Return New FENSALIX_Maths_NumberListRow(builder)
    End Function
#End Region

#Region "Row Lookup Methods"
    Public Function FindByNumber(ByVal Number As Integer) As FENSALIX_Maths_NumberListRow
        ' Rows.Find returns Nothing when no row has that key, and the cast then also yields
        ' Nothing.
        Return CType(Me.Rows.Find(New Object() {Number}), FENSALIX_Maths_NumberListRow)
    End Function
#End Region

End Class

<Global.System.Diagnostics.DebuggerStepThrough()> _
Public Class FENSALIX_Maths_NumberListRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_Maths_NumberListDataTable)

#Region "Constructors"
    Protected Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
        MyBase.New(rb)
    End Sub
#End Region 'End: Constructors

#Region "Public Properties"
    Public Property Dummy() As Global.System.Nullable(Of Boolean)
        Get
            ' The raw item value for the column is converted into a nullable Boolean.
            Return FENSALIXDataTypeConverter.Convert(Of Global.System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.DummyColumn))
        End Get
        Set(ByVal value As Global.System.Nullable(Of Boolean))
            ' Writing is delegated to the library helper rather than setting the item directly.
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DummyColumn, value)
        End Set
    End Property

    Public Property Number() As Global.System.Nullable(Of Integer)
        Get
            ' The property is nullable even though the column disallows DBNull, and the value is
            ' converted the same way as Dummy.
            Return FENSALIXDataTypeConverter.Convert(Of Global.System.Nullable(Of Integer))(Me.GetItemData(Me.Table.NumberColumn))
        End Get
        Set(ByVal value As Global.System.Nullable(Of Integer))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.NumberColumn, value)
        End Set
    End Property
#End Region ' End: Public Properties
End Class
