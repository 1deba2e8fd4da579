' Licence-module table subclass that marks its parameterless constructor obsolete to steer callers
' to FENSALIXObjectFactory; the Boolean overload constructs it without that warning.
Option Infer Off
Public Class FENSALIX_LicenceModuleDataTable
    Inherits baseFENSALIX_LicenceModuleDataTable

    <Obsolete("Use FENSALIXObjectFactory to create this DataTable")> _
    Public Sub New()
        MyBase.New()
    End Sub

    Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
        MyBase.New()
    End Sub


    Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)
    End Sub

End Class
