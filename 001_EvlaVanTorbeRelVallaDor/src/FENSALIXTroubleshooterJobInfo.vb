''' <summary>
''' Name, description and type of a job found by the factory.
''' </summary>
Public Class FENSALIXTroubleshooterJobInfo

    Public Sub New()
        'nufink
    End Sub

    Public Property Name As String

    Public Property Description As String

    Public Property JobType As Type

End Class
