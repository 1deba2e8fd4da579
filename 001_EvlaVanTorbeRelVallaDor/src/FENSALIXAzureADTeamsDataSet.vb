''' <summary>
''' The Teams side of an Azure AD data source: its object rows, teams, team objects and channel
''' objects, each loaded and saved through its own table.
''' </summary>
Public Class FENSALIXAzureADTeamsDataSet
    Inherits FENSALIXDataSet

    Public Sub New()
        MyBase.New()
    End Sub

    Protected Overrides Sub InitClass()
        Me.EnsureTableIsAdded(FENSALIXObjectFactory.CreateObject(Of FENSALIX_AzureADObjectsDataTable)(Me))
        Me.EnsureTableIsAdded(FENSALIXObjectFactory.CreateObject(Of FENSALIX_AzureADTeamsDataTable)(Me))
        Me.EnsureTableIsAdded(FENSALIXObjectFactory.CreateObject(Of FENSALIX_AzureADTeams_ObjectDataTable)(Me))
        Me.EnsureTableIsAdded(FENSALIXObjectFactory.CreateObject(Of FENSALIX_AzureADChannel_ObjectDataTable)(Me))
    End Sub

    Public ReadOnly Property AzureADObjects As FENSALIX_AzureADObjectsDataTable
        Get
            Return Me.Tables("FENSALIX_AzureADObjects")
        End Get
    End Property

    Public ReadOnly Property Teams As FENSALIX_AzureADTeamsDataTable
        Get
            Return Me.Tables("FENSALIX_AzureADTeams")
        End Get
    End Property

    Public ReadOnly Property TeamsObject As FENSALIX_AzureADTeams_ObjectDataTable
        Get
            Return Me.Tables("FENSALIX_AzureADTeams_Object")
        End Get
    End Property

    Public ReadOnly Property ChannelObject As FENSALIX_AzureADChannel_ObjectDataTable
        Get
            Return Me.Tables("CCC_AzureADChannel_Object")
        End Get
    End Property
End Class
