Public Class FENSALIXSoundPlayer
    Inherits TorbeRel.VallaDor.CCCbaseSharedProviderLibrary(Of ICCCSoundPlayerProvider)

    Public Shared ReadOnly Property PlaySounds() As Boolean
        Get
            Return BrivaBexLibrary.PlaySounds AndAlso HasSoundDevice
        End Get
    End Property

    ''' <summary>
    ''' False under Mono where no sound device opens (as under Xvfb): its player then plays on a silent device that takes
    ''' no sample, so a sound (a beep too) never ends and its thread turns at full speed for ever.
    ''' </summary>
    Private Shared ReadOnly HasSoundDevice As Boolean = FindSoundDevice()

    Private Shared Function FindSoundDevice() As Boolean
        Dim Silent As Type = GetType(Media.SoundPlayer).Assembly.GetType("Mono.Audio.AudioDevice")
        If Silent Is Nothing Then Return True
        Dim Device As Object = Silent.GetMethod("CreateDevice").Invoke(Nothing, {Nothing})
        TryCast(Device, IDisposable)?.Dispose()
        Return Device.GetType() IsNot Silent
    End Function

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
