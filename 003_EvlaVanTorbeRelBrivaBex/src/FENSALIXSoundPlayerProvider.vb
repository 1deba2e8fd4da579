Imports System.IO
Imports System.Threading

Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXSoundPlayerProvider
	Implements ICCCSoundPlayerProvider

	''' <summary>
	''' A missing resource only raises a developer warning; no sound plays and no exception reaches
	''' the caller.
	''' </summary>
	Public Sub PlaySound(SoundResourceName As String) Implements ICCCSoundPlayerProvider.PlaySound
		Dim SoundStream = My.Resources.ResourceManager.GetStream(SoundResourceName, My.Resources.Culture)

		If SoundStream IsNot Nothing Then
			PlaySound(SoundStream)
		Else
			FENSALIXCheck.DeveloperWarning("Sound resource '" & SoundResourceName & "' not found")
		End If
	End Sub

	''' <summary>
	''' False under Mono where no sound device opens (as under Xvfb): its player then plays on a silent device that
	''' takes no sample, so the sound never ends and its worker turns at full speed for ever.
	''' </summary>
	Private Shared ReadOnly HasSoundDevice As Boolean = FindSoundDevice()

	Private Shared Function FindSoundDevice() As Boolean
		Dim Silent As Type = GetType(Media.SoundPlayer).Assembly.GetType("Mono.Audio.AudioDevice")
		If Silent Is Nothing Then Return True
		Dim Device As Object = Silent.GetMethod("CreateDevice").Invoke(Nothing, {Nothing})
		TryCast(Device, IDisposable)?.Dispose()
		Return Device.GetType() IsNot Silent
	End Function

	Public Shared Sub PlaySound(sound As Stream)
		If Not HasSoundDevice Then Return
		' Playback runs on a pool thread so the caller never blocks; WaitToComplete holds that
		' worker until the sound ends.
		ThreadPool.QueueUserWorkItem(AddressOf FENSALIXSoundPlayerProvider.PlaySoundWaitToComplete, sound)
	End Sub

	Private Shared Sub PlaySoundWaitToComplete(sound As Object)
		FENSALIXThreadLibrary.SetCultureOfCurrentThread()

		My.Computer.Audio.Play(CType(sound, Stream), AudioPlayMode.WaitToComplete)
	End Sub
End Class
