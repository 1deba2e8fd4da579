' Defines a read-only description of an available column: name, width, order, chart and matrix
' types, and flags for editing, default SQL use, reporting and indicator icons.
Option Strict On
Option Explicit On


Public Interface ICCCAvailableColumn

    ReadOnly Property ChartColumnType() As String
    ReadOnly Property ColumnWidth() As Integer?
    ReadOnly Property ColumnName() As String
    ReadOnly Property ColumnOrder() As Short?
    ReadOnly Property IsEditable() As Boolean
    ReadOnly Property MatrixColumnType() As String
    ReadOnly Property ShouldIncludeInSQLByDefault() As Boolean
    ReadOnly Property IsReportColumn() As Boolean
    ReadOnly Property UseIndicatorIcon() As Boolean

End Interface
