' Pairs a data row with a main-row flag, and its text form is the caption of the row's table's
' data source definition, marked when the row is the main one.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXAddToItem
	Private m_row As FENSALIXDataRow
       Private m_IsMainRow As Boolean
       Public Sub New(Row As FENSALIXDataRow, IsMainRow As Boolean)
           ' The row is checked here because ToString later reads through it without its own
           ' Nothing check.
           FENSALIXCheck.CheckNotNothing(Row, "Row")
           Me.m_row = Row
           Me.m_IsMainRow = IsMainRow
       End Sub
       Public ReadOnly Property Row() As FENSALIXDataRow
           Get
               Return Me.m_row
           End Get
       End Property
       Public Overrides Function ToString() As String
           ' For example, a caption of "Orders" gives "Orders (Main Row)" when flagged and plain
           ' "Orders" otherwise.
           If Me.m_IsMainRow Then
               Return Me.m_row.Table.DataSourceDefinitionRow.Caption + " (Main Row)"
           Else
               Return Me.m_row.Table.DataSourceDefinitionRow.Caption
           End If
	End Function
End Class
