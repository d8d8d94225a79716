' Drives one shared SpeechSynthesizer that speaks asynchronously through the default audio device
' and keeps a Paused flag. Initialize, or GetVoices, which calls it, must run first, because the
' other methods use synth without creating it.
#Region " Imports "

Imports System.Speech
Imports System.Speech.Synthesis

#End Region
Public Class Speech

#Region " Public Fields "

    Public Shared synth As SpeechSynthesizer
    Public Shared Paused As Boolean = False

#End Region

#Region " Public Methods "

    Public Sub New()
        'do nothing
    End Sub

    Public Shared Sub Initialize()

        If synth IsNot Nothing Then synth.Dispose()
        synth = New SpeechSynthesizer()
        synth.SetOutputToDefaultAudioDevice()
        Paused = False

    End Sub

    Public Shared Function GetVoices() As List(Of String)

        Dim result As New List(Of String)

        Initialize()

        For Each voice As InstalledVoice In synth.GetInstalledVoices()

            result.Add(voice.VoiceInfo.Name)

        Next

        Return result

    End Function

    Public Shared Sub StartSpeaking(ByVal strVoice As String, ByVal strText As String)

        ' A rate of -2 is slightly slower than the default of 0, and a volume of 100 is the
        ' maximum.
        synth.Rate = -2
        synth.Volume = 100
        synth.SelectVoice(strVoice) 'e.g. "Microsoft Anna"
        ' Resuming first means paused text already queued is spoken before the new text.
        If synth.State = SynthesizerState.Paused Then synth.Resume()
        synth.SpeakAsync(strText)
        Paused = False

    End Sub

    Public Shared Sub StopSpeaking()

        If synth.State = SynthesizerState.Speaking Then
            Paused = True
            synth.Pause()
        End If

    End Sub

    ''' <summary>
    ''' Also overwrites Paused, so any state other than Speaking, including idle, sets Paused to
    ''' True.
    ''' </summary>
    Public Shared Function IsSpeaking() As Boolean

        If synth.State = SynthesizerState.Speaking Then
            Paused = False
            Return True
        End If

        Paused = True
        Return False

    End Function

    Public Shared Sub ResumeSpeaking()

        synth.Resume()
        If synth.State = SynthesizerState.Speaking Then Paused = False

    End Sub

#End Region

End Class
