' Plays sounds on thread-pool threads so callers never wait for playback. Resource sounds are
' fetched as streams and disposed after playing. Streams passed to the shared overload are played
' but left open.
Imports System.IO
Imports System.Threading

Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXSoundPlayerProvider
	Implements ICCCSoundPlayerProvider

	Public Sub PlaySound(SoundResourceName As String) Implements ICCCSoundPlayerProvider.PlaySound
		Dim SoundStream = My.Resources.ResourceManager.GetStream(SoundResourceName, My.Resources.Culture)

		If SoundStream IsNot Nothing Then
			ThreadPool.QueueUserWorkItem(AddressOf FENSALIXSoundPlayerProvider.PlayResourceSoundWaitToComplete, SoundStream)
		Else
			' A missing resource gives a developer warning instead of an exception.
			FENSALIXCheck.DeveloperWarning("Sound resource '" & SoundResourceName & "' not found")
		End If
	End Sub

	Public Shared Sub PlaySound(sound As Stream)
		ThreadPool.QueueUserWorkItem(AddressOf FENSALIXSoundPlayerProvider.PlaySoundWaitToComplete, sound)
	End Sub

	Private Shared Sub PlaySoundWaitToComplete(sound As Object)
		FENSALIXThreadLibrary.SetCultureOfCurrentThread()

		My.Computer.Audio.Play(CType(sound, Stream), AudioPlayMode.WaitToComplete)
	End Sub

	Private Shared Sub PlayResourceSoundWaitToComplete(sound As Object)
		Using SoundStream = CType(sound, Stream)
			PlaySoundWaitToComplete(SoundStream)
		End Using
	End Sub
End Class
