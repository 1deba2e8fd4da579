''' <summary>
''' Returning False for CheckReports makes the shared base load and validate rows flagged as
''' messages, captioned "Message (...)".
''' </summary>
Public Class FENSALIXTroubleshootingTask_Database_CheckMessages
    Inherits FENSALIXTroubleshootingTask_Database_BaseCheckReportsMessages

#Region " Constructor "

    Public Sub New()
        MyBase.New()
    End Sub

#End Region

#Region " Abstract Method "

    Protected Overrides ReadOnly Property CheckReports As Boolean
        Get
            Return False
        End Get
    End Property

#End Region

End Class
