' Copies eight developer override values between the application's My.Settings store and the
' inherited CCCDevelStartupOptions properties, pairing each setting with the base property of the
' same name. LoadSettings fills the base object from settings, and SaveSettings writes the base
' values back.
Imports EvlaVan.TorbeRel.VallaDor

<CCCReplaceType>
Public Class BrivaBexDevelStartupOptions
    Inherits CCCDevelStartupOptions

    ''' <summary>
    ''' Any new override needs a matching line here and in SaveSettings. Without both, the value
    ''' either loads but is never written back, or is written but never reloaded.
    ''' </summary>
    Public Overrides Sub LoadSettings()
        MyBase.AllowApplicationLoginFallbackOverride = My.Settings.AllowApplicationLoginFallbackOverride
        MyBase.DatabaseConnectionsDBServerNameOverride = My.Settings.DatabaseConnectionsDBServerNameOverride
        MyBase.DatabaseConnectionsPasswordOverride = My.Settings.DatabaseConnectionsPasswordOverride
        MyBase.DatabaseConnectionsUserNameOverride = My.Settings.DatabaseConnectionsUserNameOverride
        MyBase.DBNameMainOverride = My.Settings.DBNameMainOverride
        MyBase.DBNameMessageStoreOverride = My.Settings.DBNameMessageStoreOverride
        MyBase.DBNameOfflineOverride = My.Settings.DBNameOfflineOverride
        MyBase.LogonTypeOverride = My.Settings.LogonTypeOverride
    End Sub

    ''' <summary>
    ''' Only the in-memory My.Settings values are updated, because no My.Settings.Save call is made
    ''' here.
    ''' </summary>
    Public Overrides Sub SaveSettings()
        My.Settings.AllowApplicationLoginFallbackOverride = MyBase.AllowApplicationLoginFallbackOverride
        My.Settings.DatabaseConnectionsDBServerNameOverride = MyBase.DatabaseConnectionsDBServerNameOverride
        My.Settings.DatabaseConnectionsPasswordOverride = MyBase.DatabaseConnectionsPasswordOverride
        My.Settings.DatabaseConnectionsUserNameOverride = MyBase.DatabaseConnectionsUserNameOverride
        My.Settings.DBNameMainOverride = MyBase.DBNameMainOverride
        My.Settings.DBNameMessageStoreOverride = MyBase.DBNameMessageStoreOverride
        My.Settings.DBNameOfflineOverride = MyBase.DBNameOfflineOverride
        My.Settings.LogonTypeOverride = MyBase.LogonTypeOverride
    End Sub

End Class
