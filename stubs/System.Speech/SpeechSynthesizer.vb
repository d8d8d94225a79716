' Stand-in for System.Speech, which Mono lacks: the members Speech.vb calls, handing the speaking
' on to Debian's espeak-ng. A voice is one line of "espeak-ng --voices"; speech is one espeak-ng
' process, paused and resumed with SIGSTOP and SIGCONT.
Imports System.Collections.ObjectModel

Namespace System.Speech.Synthesis

    Public Enum SynthesizerState
        Ready
        Speaking
        Paused
    End Enum

    Public Class VoiceInfo
        Public Property Name As String
        ''' <summary>The voice file that espeak-ng's -v option takes.</summary>
        Friend Property File As String
    End Class

    Public Class InstalledVoice
        Public Property VoiceInfo As New VoiceInfo
    End Class

    Public Class SpeechSynthesizer
        Implements IDisposable
        Public Property Rate As Integer = 0
        Public Property Volume As Integer = 100
        Private voice As VoiceInfo
        Private speaker As Process
        Private isPaused As Boolean

        Public Sub SetOutputToDefaultAudioDevice()
            ' espeak-ng speaks to its own default output.
        End Sub

        Public Function GetInstalledVoices() As ReadOnlyCollection(Of InstalledVoice)
            Dim voices As New List(Of InstalledVoice)
            Dim lines() As String = Run("--voices", Nothing).StandardOutput.ReadToEnd().Split(ControlChars.Lf)
            ' The first line holds the column titles: Pty Language Age/Gender VoiceName File ...
            For Each line As String In lines.Skip(1)
                Dim fields() As String = line.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                If fields.Length < 5 Then Continue For
                Dim installed As New InstalledVoice
                installed.VoiceInfo.Name = fields(3).Replace("_", " ")
                installed.VoiceInfo.File = fields(4)
                voices.Add(installed)
            Next
            Return voices.AsReadOnly()
        End Function

        Public Sub SelectVoice(ByVal name As String)
            Dim found As InstalledVoice = GetInstalledVoices().FirstOrDefault(Function(v) v.VoiceInfo.Name = name)
            If found Is Nothing Then Throw New ArgumentException("No voice named " & name & " is installed.", NameOf(name))
            voice = found.VoiceInfo
        End Sub

        Public Sub SpeakAsync(ByVal textToSpeak As String)
            ' SAPI's rate runs from -10 to 10 around the normal speed; espeak-ng's is in words per minute.
            Dim wordsPerMinute As Integer = CInt(175 * 3 ^ (Rate / 10))
            Dim args As String = "--stdin -s " & wordsPerMinute & " -a " & Volume
            If voice IsNot Nothing Then args &= " -v " & voice.File
            speaker = Run(args, textToSpeak)
            isPaused = False
        End Sub

        Public ReadOnly Property State As SynthesizerState
            Get
                If speaker Is Nothing OrElse speaker.HasExited Then Return SynthesizerState.Ready
                Return If(isPaused, SynthesizerState.Paused, SynthesizerState.Speaking)
            End Get
        End Property

        Public Sub Pause()
            If State = SynthesizerState.Speaking Then Signal("STOP") : isPaused = True
        End Sub

        Public Sub [Resume]()
            If State = SynthesizerState.Paused Then Signal("CONT") : isPaused = False
        End Sub

        ''' <summary>Ends the speech, paused or not.</summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            If State <> SynthesizerState.Ready Then speaker.Kill()
        End Sub

        Private Sub Signal(ByVal name As String)
            Process.Start("kill", "-" & name & " " & speaker.Id).WaitForExit()
        End Sub

        ''' <summary>Starts espeak-ng; text, if given, is written to its standard input.</summary>
        Private Shared Function Run(ByVal args As String, ByVal text As String) As Process
            Dim info As New ProcessStartInfo("espeak-ng", args)
            info.UseShellExecute = False
            info.RedirectStandardOutput = text Is Nothing
            info.RedirectStandardInput = text IsNot Nothing
            Dim started As Process = Process.Start(info)
            If text IsNot Nothing Then
                started.StandardInput.Write(text)
                started.StandardInput.Close()
            End If
            Return started
        End Function
    End Class

End Namespace
