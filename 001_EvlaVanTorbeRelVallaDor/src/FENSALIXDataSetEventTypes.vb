' Event argument types for column changes on FENSALIXDataRow, built from the standard
' DataColumnChangeEventArgs through a generic base class, each with its own handler delegate.
Imports System.Data

#Region "COLUMN CHANGING"

Public Class FENSALIXDataRowDataColumnChangeEventArgs
    Inherits CCCDataColumnChangeEventArgs(Of FENSALIXDataRow)
    Private ReadOnly IsValueDifferentFromOriginalValue As Boolean
    Public Sub New(args As DataColumnChangeEventArgs, ByVal IsValueDifferentFromOriginalValue As Boolean)
        MyBase.New(args)
        Me.IsValueDifferentFromOriginalValue = IsValueDifferentFromOriginalValue
    End Sub
    Public Delegate Sub FENSALIXDataRowDataColumnChangeEventHandler(sender As Object, e As FENSALIXDataRowDataColumnChangeEventArgs)
End Class

Public Class FENSALIXDataRowDataColumnChangingEventArgs
    Inherits FENSALIXDataRowDataColumnChangeEventArgs
    Public Cancel As Boolean
    Public Sub New(args As DataColumnChangeEventArgs)
        ' Changing arguments always pass False for the original-value flag, and Cancel starts
        ' False for handlers to set.
        MyBase.New(args, False)
        Cancel = False
    End Sub
    Public Delegate Sub FENSALIXDataRowDataColumnChangingEventHandler(sender As Object, e As FENSALIXDataRowDataColumnChangingEventArgs)
End Class

#End Region
