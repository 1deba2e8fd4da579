''' <summary>
''' Returning True for CheckReports makes the base validate rows flagged as reports and test-render
''' dashboard and dialler ones.
''' </summary>
Public Class FENSALIXTroubleshootingTask_Database_CheckReports
    Inherits FENSALIXTroubleshootingTask_Database_BaseCheckReportsMessages

#Region " Constructor "

    Public Sub New()
        MyBase.New()
    End Sub

#End Region

#Region " Abstract Method "

    Protected Overrides ReadOnly Property CheckReports() As Boolean
        Get
            Return True
        End Get
    End Property

#End Region

End Class
