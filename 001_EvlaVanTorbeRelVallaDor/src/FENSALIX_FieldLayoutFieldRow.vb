' A typed data row for one field of a field layout, exposing each column of its table as a
' strongly typed property. Value-type columns surface as Nullable types, so a missing value comes
' back as Nothing rather than a default value. GetRowDescription relies on two of these
' properties, DataSourceID and DataSourceColumnName, to give a special label to rows that stand
' for blank space instead of a data-source column.
Option Strict On

Imports System.Data

'In the current design, only one field layout is used for each datasource (the default layout).
'The layouts are used for each of the sections (info, details, price, ... ) 
'This can be changed in future designs by changing FENSALIX_FieldLayoutDataTable.FieldLayoutsFromDatasource
'The below tables set up the field layout information (captions, column positions, etc) for each section
'  For now.... only one stored field layout is used per datasource (the default). This is the layout that the view tree and attribute tree shows.
'  In future designs, there may be two field layout items per section.... one is default and the others could be custom/user created. 

<System.Diagnostics.DebuggerStepThrough()> _
Public Class FENSALIX_FieldLayoutFieldRow
  Inherits FENSALIXTypedDataRowBase(Of FENSALIX_FieldLayoutFieldDataTable)

  ''' <summary>
  ''' Typed rows in ADO.NET are built by their table through a DataRowBuilder, so this constructor
  ''' is not called directly by other code.
  ''' </summary>
  Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
    ' Passing the builder to the base binds the row to its table's column schema, which every
    ' property below depends on.
    MyBase.New(rb)
  End Sub

  ''' <summary>
  ''' Every property below reads through FENSALIXDataTypeConverter.Convert and writes through
  ''' FENSALIXDataSetLibrary.SetRowItemData against the matching column of the typed table. A new
  ''' column should use the same pair so it behaves like the others.
  ''' </summary>
  Public Property CreatedBy() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.CreatedByColumn))
    End Get
    Set(ByVal value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.CreatedByColumn, value)
    End Set
  End Property
  ''' <summary>
  ''' Because the type is Nullable(Of Date), callers must check HasValue before reading Value, or an
  ''' InvalidOperationException is thrown.
  ''' </summary>
  Public Property CreatedDate() As Nullable(Of Date)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Date))(Me.GetItemData(Me.Table.CreatedDateColumn))
    End Get
    Set(ByVal value As Nullable(Of Date))
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.CreatedDateColumn, value)
    End Set
  End Property
  Public Property DataSourceColumnCaption() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.DataSourceColumnCaptionColumn))
    End Get
    Set(ByVal value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DataSourceColumnCaptionColumn, value)
    End Set
  End Property
  ''' <summary>
  ''' GetRowDescription tests this together with DataSourceID to recognise a blank-space row.
  ''' </summary>
  Public Property DataSourceColumnName() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.DataSourceColumnNameColumn))
    End Get
    Set(ByVal value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DataSourceColumnNameColumn, value)
    End Set
  End Property
  ''' <summary>
  ''' A row without a value here but with a column name is labelled "(Blank Space)" by
  ''' GetRowDescription.
  ''' </summary>
  Public Property DataSourceID() As Nullable(Of Guid)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(Me.GetItemData(Me.Table.DataSourceIDColumn))
    End Get
    Set(ByVal value As Nullable(Of Guid))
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
  Public Property FieldLayoutFieldID() As Nullable(Of Guid)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(Me.GetItemData(Me.Table.FieldLayoutFieldIDColumn))
    End Get
    Set(ByVal value As Nullable(Of Guid))
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.FieldLayoutFieldIDColumn, value)
    End Set
  End Property
  Public Property FieldLayoutID() As Nullable(Of Guid)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(Me.GetItemData(Me.Table.FieldLayoutIDColumn))
    End Get
    Set(ByVal value As Nullable(Of Guid))
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.FieldLayoutIDColumn, value)
    End Set
  End Property
  Public Property FieldLayoutName() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.FieldLayoutNameColumn))
    End Get
    Set(ByVal value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.FieldLayoutNameColumn, value)
    End Set
  End Property
  ''' <summary>
  ''' Nullable, so an unordered field reads as Nothing rather than 0; sorting code has to decide
  ''' where such rows go.
  ''' </summary>
  Public Property FieldOrder() As Nullable(Of Integer)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Integer))(Me.GetItemData(Me.Table.FieldOrderColumn))
    End Get
    Set(ByVal value As Nullable(Of Integer))
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.FieldOrderColumn, value)
    End Set
  End Property
  ''' <summary>
  ''' A three-state flag (True, False, Nothing); code that reads it must choose how to treat
  ''' Nothing.
  ''' </summary>
  Public Property KeepOnPreviousLine() As Nullable(Of Boolean)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Boolean))(Me.GetItemData(Me.Table.KeepOnPreviousLineColumn))
    End Get
    Set(ByVal value As Nullable(Of Boolean))
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.KeepOnPreviousLineColumn, value)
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
  Public Property OverrideAutoWidth() As Nullable(Of Boolean)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Boolean))(Me.GetItemData(Me.Table.OverrideAutoWidthColumn))
    End Get
    Set(ByVal value As Nullable(Of Boolean))
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.OverrideAutoWidthColumn, value)
    End Set
  End Property
  ''' <summary>
  ''' Kept separate from DataSourceColumnCaption, so the caption from the data source and the
  ''' override are stored side by side.
  ''' </summary>
  Public Property OverrideCaption() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.OverrideCaptionColumn))
    End Get
    Set(ByVal value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.OverrideCaptionColumn, value)
    End Set
  End Property
  Public Property OverrideIsReadOnlyField() As Nullable(Of Boolean)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Boolean))(Me.GetItemData(Me.Table.OverrideIsReadOnlyFieldColumn))
    End Get
    Set(ByVal value As Nullable(Of Boolean))
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.OverrideIsReadOnlyFieldColumn, value)
    End Set
  End Property
  Public Property OverrideIsRequiredField() As Nullable(Of Boolean)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Boolean))(Me.GetItemData(Me.Table.OverrideIsRequiredFieldColumn))
    End Get
    Set(ByVal value As Nullable(Of Boolean))
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.OverrideIsRequiredFieldColumn, value)
    End Set
  End Property
  Public Property TabName() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.TabNameColumn))
    End Get
    Set(ByVal value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.TabNameColumn, value)
    End Set
  End Property

  Public Overrides Function GetRowDescription() As String
    ' The base description is the default result; it is replaced only in the blank-space case
    ' below.
    Dim Name As String = MyBase.GetRowDescription()
    ' VB's Len returns 0 for Nothing, so a Nothing column name counts as empty. For example, no
    ' DataSourceID with column name "Spacer1" gives "(Blank Space)". A row that has a
    ' DataSourceID, or no column name at all, keeps the base description.
    If Not Me.DataSourceID.HasValue AndAlso Len(Me.DataSourceColumnName) <> 0 Then
        Name = "(Blank Space)"
    End If
    Return Name
  End Function
End Class
