Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Data.SqlTypes

''' -------------------------------------------------------------------------------------------
'''  <summary>
'''  This DataTable simply hold Text Case values.
'''  </summary>
''' -------------------------------------------------------------------------------------------
Public Class FENSALIX_Reference_TextCaseDataTable
    Inherits baseFENSALIX_Reference_TextCaseDataTable

    <Obsolete("Use FENSALIXObjectFactory to create this DataTable")> _
    Public Sub New()
        MyBase.New()
    End Sub

    Protected Sub New(ThisOverloadIgnoresObsoleteWarning As Boolean)
        MyBase.New()
    End Sub

    Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)
    End Sub

  End Class

	
	'''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <System.Diagnostics.DebuggerStepThrough()>  _
    Public Class baseFENSALIX_Reference_TextCaseDataTable
        Inherits FENSALIXTypedDataTableBase(Of FENSALIX_Reference_TextCaseRow, FENSALIX_Reference_TextCaseDataTableAdapter)
		
		Private columnCaption As FENSALIXDataColumn
		
		Private columnTextCaseID As FENSALIXDataColumn
		
        Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
            MyBase.OnColumnChanged(e)
        End Sub
		
		Friend Sub New()
            MyBase.New("FENSALIX_Reference_TextCase")
			Me.InitClass
		End Sub
		
		Public Overrides ReadOnly Property DataSourceID() As System.Guid
			Get
				Return New Guid("665d3a7e-3bab-4db3-8c2a-7a73fa973bc4")
			End Get
		End Property
		
		Public ReadOnly Property CaptionColumn() As FENSALIXDataColumn
            Get
                Return Me.columnCaption
            End Get
        End Property

        Public ReadOnly Property TextCaseIDColumn() As FENSALIXDataColumn
			Get
				Return Me.columnTextCaseID
			End Get
		End Property

		Public Overrides Sub InitVars()
            'Don't initialize columns if they already exist.
            If Not (Object.ReferenceEquals(Me.columnCaption.Table, Me)) Then
                Me.columnCaption = CType(Me.Columns("Caption"), FENSALIXDataColumn)
                If Not (Me.columnCaption Is Nothing) Then
                    'This code is only executed the first time we come to this column.
                    Me.columnCaption.DataSourceColumnID = New Guid("470a29c5-a6b0-4ec5-8f1d-9b85230bdf46")
                    Me.columnCaption.ColumnType = ColumnType.DBColumn
                    Me.columnCaption.DBIsRequired = New System.Nullable(Of Boolean)(True)
                End If
                Me.columnTextCaseID = CType(Me.Columns("TextCaseID"), FENSALIXDataColumn)
                If Not (Me.columnTextCaseID Is Nothing) Then
                    'This code is only executed the first time we come to this column.
                    Me.columnTextCaseID.DataSourceColumnID = New Guid("0d21f41a-ed5a-4d72-b965-afdede07f663")
                    Me.columnTextCaseID.ColumnType = ColumnType.DBColumn
                    Me.columnTextCaseID.DBIsRequired = New System.Nullable(Of Boolean)(True)
                End If
            End If
        End Sub
		
		Private Sub InitClass()
      Me.CanRemoveColumnsNotNeeded = True
			Me.columnCaption = New FENSALIXDataColumn("Caption", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("470a29c5-a6b0-4ec5-8f1d-9b85230bdf46"))
			Me.Columns.Add(Me.columnCaption)
			Me.columnCaption.ColumnType = ColumnType.DBColumn
			Me.columnCaption.DBIsRequired = New System.Nullable(Of Boolean)(True)
			Me.columnCaption.MaxLength = 32
			Me.columnTextCaseID = New FENSALIXDataColumn("TextCaseID", GetType(Byte), Nothing, System.Data.MappingType.Element, New guid("0d21f41a-ed5a-4d72-b965-afdede07f663"))
			Me.Columns.Add(Me.columnTextCaseID)
			Me.columnTextCaseID.ColumnType = ColumnType.DBColumn
			Me.columnTextCaseID.DBIsRequired = New System.Nullable(Of Boolean)(True)
			Me.columnTextCaseID.AllowDBNull = false
			Me.Constraints.Add(New UniqueConstraint("PK_FENSALIX_Reference_TextCase", New DataColumn() {Me.columnTextCaseID}, true))
			Me.InitVars
		End Sub
		
		Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
			Return New FENSALIX_Reference_TextCaseRow(builder)
		End Function
		
		Public Function FindByTextCaseID(ByVal TextCaseID As Byte) As FENSALIX_Reference_TextCaseRow
            Return CType(Rows.Find(New Object() {TextCaseID}), FENSALIX_Reference_TextCaseRow)
        End Function
		
	End Class
	
	'''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <System.Diagnostics.DebuggerStepThrough()>  _
	Public Class FENSALIX_Reference_TextCaseRow
		Inherits FENSALIXTypedDataRowBase(Of FENSALIX_Reference_TextCaseDataTable)
		
		Protected Friend Sub New(ByVal rb As DataRowBuilder)
			MyBase.New(rb)
		End Sub
		
		Public Property Caption() As String
			Get
                Return CType(FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.CaptionColumn)), String)
			End Get
			Set
                FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.CaptionColumn, value)
			End Set
		End Property
		
		Public Property TextCaseID() As System.Nullable(Of Byte)
			Get
                Return CType(FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Byte))(Me.GetItemData(Me.Table.TextCaseIDColumn)), System.Nullable(Of Byte))
			End Get
			Set
                FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.TextCaseIDColumn, value)
			End Set
		End Property

	End Class
