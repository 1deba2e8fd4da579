Imports EvlaVan.TorbeRel.VallaDor

#Region "StopStartWebsiteTask.vb"
Public Class StopStartWebsiteTask
    Inherits EvlaVan.TorreNo.baseInstallTask

    Protected m_WebsiteID As Integer
    Protected m_Action As String
    ''' <summary>
    ''' Created once per task through the object factory, so its website list is cached for the
    ''' task's lifetime.
    ''' </summary>
    Protected m_IISManager As IISManager = FENSALIXObjectFactory.CreateObject(Of IISManager)()

    Public Property WebsiteID() As Integer
        Get
            Return m_WebsiteID
        End Get
        Set(ByVal value As Integer)
            m_WebsiteID = value
        End Set
    End Property

    Public Property Action() As String
        Get
            Return m_Action
        End Get
        Set(ByVal value As String)
            m_Action = value
        End Set
    End Property


    ''' <summary>
    ''' The IIS check comes first, so a machine without IIS fails even when the ID would not
    ''' match. An unmatched WebsiteID does nothing, and the Action value is then never checked.
    ''' Action is compared case-insensitively, and a Nothing Action throws on ToLower.
    ''' </summary>
    Public Overrides Sub ExecuteTask()
        If IISManager.IISPresent Then
            Dim Website As Website = m_IISManager.Websites.FindByID(WebsiteID)
            If Website IsNot Nothing Then
                Select Case Action.ToLower()
                    Case "start"
                        Website.StartWebsite()
                    Case "stop"
                        Website.StopWebsite()
                    Case Else
                        Throw New FENSALIXTechnicalException("StopStartWebsiteTask: Action property must be either 'Start' or 'Stop'")
                End Select

            End If
        Else
            Throw New FENSALIXTechnicalException("StopStartWebsiteTask: IIS not installed so cannot proceed.")
        End If


    End Sub

End Class
#End Region
