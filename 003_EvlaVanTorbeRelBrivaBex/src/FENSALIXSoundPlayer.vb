Public Class FENSALIXSoundPlayer
    Inherits TorbeRel.VallaDor.CCCbaseSharedProviderLibrary(Of ICCCSoundPlayerProvider)

    Public Shared ReadOnly Property PlaySounds() As Boolean
        Get
            Return BrivaBexLibrary.PlaySounds
        End Get
    End Property

    Public Shared Sub PlayOKSound()

        ' Each of these sounds is gated by the PlaySounds setting, read on every call.
        If PlaySounds Then
            PlaySound("OKSound")
        End If

    End Sub

    Public Shared Sub PlayDeleteSound()

        If PlaySounds Then
            PlaySound("DeleteSound")
        End If

    End Sub

    Public Shared Sub PlayInvalidDataSound()

        If PlaySounds Then
            ' Sound failures are swallowed so feedback never interrupts the caller.
            Try
                My.Computer.Audio.PlaySystemSound(System.Media.SystemSounds.Beep)
            Catch ex As Exception
                'ignore 
            End Try
        End If

    End Sub

    Public Shared Sub PlayCriticalErrorSound()

        If PlaySounds Then
            PlaySound("ErrorSound")
        End If

    End Sub

    ''' <summary>
    ''' This plays regardless of PlaySounds; the gate is in the callers.
    ''' </summary>
    Public Shared Sub PlaySound(ByVal SoundResourceName As String)

        Try

            GetInstance.PlaySound(SoundResourceName)

        Catch ex As Exception
            'ignore
        End Try

    End Sub

End Class
