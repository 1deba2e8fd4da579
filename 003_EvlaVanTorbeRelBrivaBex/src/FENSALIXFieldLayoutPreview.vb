''' <summary>
''' Form hosting ctl, whose FieldLayout starts as Nothing until set.
''' </summary>
Public Class FENSALIXFieldLayoutPreview
    Public Sub New()
        MyBase.New()

        ' This call is required by the designer.
        Me.InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub


End Class
