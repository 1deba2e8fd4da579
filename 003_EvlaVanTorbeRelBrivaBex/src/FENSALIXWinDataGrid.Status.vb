''' <summary>
''' Members of the grid its other parts call: whether a data source has been bound, and whether
''' the grid or its form has been disposed.
''' </summary>
Partial Public Class FENSALIXWinDataGrid

    ''' <summary>True once the grid has been given a data table (perhaps empty).</summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property DataValueHasBeenLoaded As Boolean

    Private Function form_GetIsDisposed() As Boolean
        Dim frm As Form = Me.FindForm()
        Return Me.IsDisposed OrElse (frm IsNot Nothing AndAlso frm.IsDisposed)
    End Function

End Class
