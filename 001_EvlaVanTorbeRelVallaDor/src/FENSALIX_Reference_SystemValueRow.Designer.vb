Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Data.SqlTypes



'''<summary>
'''Represents strongly named DataRow class.
'''</summary>
Partial Public Class CCC_Reference_SystemValueRow
Inherits FENSALIXTypedDataRowBase(Of FENSALIX_Reference_SystemValueDataTable)

Public Property AddQuotesByDefault() As System.Nullable(Of Boolean)
Get
Return CType(FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.AddQuotesByDefaultColumn)),System.Nullable(Of Boolean))
End Get
Set
FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.AddQuotesByDefaultColumn, value)
End Set
End Property

Public Property CodeDataType() As String
Get
Return CType(FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.CodeDataTypeColumn)),String)
End Get
Set
FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.CodeDataTypeColumn, value)
End Set
End Property

Public Property IsCAF() As System.Nullable(Of Boolean)
Get
Return CType(FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.IsCAFColumn)),System.Nullable(Of Boolean))
End Get
Set
FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IsCAFColumn, value)
End Set
End Property

Public Property IsEditable() As System.Nullable(Of Boolean)
Get
Return CType(FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.IsEditableColumn)),System.Nullable(Of Boolean))
End Get
Set
FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IsEditableColumn, value)
End Set
End Property

Public Property IsFixed() As System.Nullable(Of Boolean)
Get
Return CType(FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.IsFixedColumn)),System.Nullable(Of Boolean))
End Get
Set
FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IsFixedColumn, value)
End Set
End Property

Public Property SystemValue() As String
Get
Return CType(FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.SystemValueColumn)),String)
End Get
Set
FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.SystemValueColumn, value)
End Set
End Property

Public Property SystemValueID() As String
Get
Return CType(FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.SystemValueIDColumn)),String)
End Get
Set
FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.SystemValueIDColumn, value)
End Set
End Property

Public Property SystemValueName() As String
Get
Return CType(FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.SystemValueNameColumn)),String)
End Get
Set
FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.SystemValueNameColumn, value)
End Set
End Property

Public Property SystemValueTag() As String
Get
Return CType(FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.SystemValueTagColumn)),String)
End Get
Set
FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.SystemValueTagColumn, value)
End Set
End Property

''' -------------------------------------------------------------------------------------------
'''  <summary>
'''  Return the text that should be inserted (for merging)
'''  when the user selects this item from the dropdown.
'''  </summary>
''' -------------------------------------------------------------------------------------------
Public Function TextToInsert(ByVal ShouldAddQuotes As AutoBoolean) As String
  Dim SystemValueID As String = Me.SystemValueID
  Dim strTag As String = Me.SystemValueTag
  If Len(strTag) = 0 OrElse strTag.StartsWith("<systemvalue") = True Then
    If IsString = True Then
      If ShouldAddQuotes = AutoBoolean.True Then
        strTag = String.Format("<systemvalue/quotes:{0}>", SystemValueID)
      ElseIf ShouldAddQuotes = AutoBoolean.False Then
        strTag = String.Format("<systemvalue/noquotes:{0}>", SystemValueID)
      Else
        strTag = String.Format("<systemvalue:{0}>", SystemValueID)
      End If
    Else
      strTag = String.Format("<systemvalue:{0}>", SystemValueID)
    End If

  Else
    If IsString = True Then
      If ShouldAddQuotes = AutoBoolean.True Then
        strTag = strTag.Replace(":", "/quotes:")
      ElseIf ShouldAddQuotes = AutoBoolean.False Then
        strTag = strTag.Replace(":", "/noquotes:")
      End If
    End If
  End If
  Return strTag
End Function

''' -------------------------------------------------------------------------------------------
'''  <summary>
'''  Is this system value defined as a string?
'''  </summary>
''' -------------------------------------------------------------------------------------------
Public ReadOnly Property IsString() As Boolean
  Get
    Return Len(CodeDataType) > 0 AndAlso String.Equals(CodeDataType, "System.String", StringComparison.OrdinalIgnoreCase)
  End Get
End Property

''' -------------------------------------------------------------------------------------------
'''  <summary>
'''  Get the system value tag for the current row. If SystemValueTag is blank,
''' then get the <systemvalue> tag for SystemValueID.
'''  </summary>
''' -------------------------------------------------------------------------------------------
Public Function GetSystemValueTag() As String
  Dim strTag As String = Me.SystemValueTag
  If FENSALIXBlankLibrary.IsBlank(strTag) = True Then
    strTag = String.Format("<systemvalue:{0}>", Trim(Me.SystemValueID))
  End If
  Return strTag
End Function

End Class
