' Stand-in for Microsoft's speech API (the SpeechLib interop that ZSpeak drives), with only the
' members ZSpeak calls. The voices are espeak-ng's, speech goes to the machine's default audio
' device through espeak-ng, and a file stream becomes a WAV file that espeak-ng writes and sox
' converts to the format the stream names.
Imports System.Collections.Generic
Imports System.Diagnostics
Imports System.IO
Imports System.Threading.Tasks

Public Enum SpeechVoiceSpeakFlags
    SVSFlagsAsync = 1
    SVSFPurgeBeforeSpeak = 2
    ''' <summary>Accepted and ignored: ZSpeak filters '&lt;' and '&gt;' out of what it speaks.</summary>
    SVSFIsXML = 8
End Enum

''' <summary>
''' Each value is the sample rate in Hz times 1000, plus the sample size in bits times 10, plus the
''' channel count.
''' </summary>
Public Enum SpeechAudioFormatType
    SAFT11kHz8BitMono = 11025081
    SAFT12kHz8BitMono = 12000081
    SAFT16kHz8BitMono = 16000081
    SAFT22kHz8BitMono = 22050081
    SAFT24kHz8BitMono = 24000081
    SAFT32kHz8BitMono = 32000081
    SAFT48kHz8BitMono = 48000081
    SAFT11kHz16BitStereo = 11025162
    SAFT12kHz16BitStereo = 12000162
    SAFT16kHz16BitStereo = 16000162
    SAFT22kHz16BitStereo = 22050162
    SAFT24kHz16BitStereo = 24000162
    SAFT32kHz16BitStereo = 32000162
    SAFT48kHz16BitStereo = 48000162
End Enum

Public Enum SpeechStreamFileMode
    SSFMCreateForWrite
End Enum

Public Interface ISpeechObjectToken
    Function GetDescription(ByVal Locale As Integer) As String
End Interface

''' <summary>
''' A voice, whose Id is the voice file that espeak-ng's -v takes, or the default audio device.
''' </summary>
Friend Class SpObjectToken
    Implements ISpeechObjectToken

    Public ReadOnly Id As String
    Private ReadOnly Description As String

    Public Sub New(ByVal Id As String, ByVal Description As String)
        Me.Id = Id
        Me.Description = Description
    End Sub

    Public Function GetDescription(ByVal Locale As Integer) As String Implements ISpeechObjectToken.GetDescription
        Return Description
    End Function
End Class

Public Class SpAudioFormat
    Public Property Type As SpeechAudioFormatType = SpeechAudioFormatType.SAFT22kHz16BitStereo
End Class

''' <summary>
''' The default audio device's stream; SpFileStream is the one that goes to a file.
''' </summary>
Public Class SpBaseStream
    Public ReadOnly Property Format As New SpAudioFormat
End Class

Public Class SpFileStream
    Inherits SpBaseStream

    Friend FileName As String

    Public Sub Open(ByVal FileName As String, ByVal FileMode As SpeechStreamFileMode, ByVal DoEvents As Boolean)
        File.Create(FileName).Close()
        Me.FileName = FileName
    End Sub

    ''' <summary>
    ''' The file is complete once the voice's WaitUntilDone has returned.
    ''' </summary>
    Public Sub Close()
        FileName = Nothing
    End Sub
End Class

Public Class SpVoice

    Public Property Voice As ISpeechObjectToken
    Public Property AudioOutputStream As SpBaseStream = New SpBaseStream()
    Public Property AllowAudioOutputFormatChangesOnNextSet As Boolean = True
    Public Property Volume As Integer = 100
    Public Property Rate As Integer = 0

    Private _output As ISpeechObjectToken
    Private voices As List(Of ISpeechObjectToken)
    Private speaking As Process
    ''' <summary>
    ''' The last queued speech; each Speak runs after the one before it.
    ''' </summary>
    Private job As Task = Task.FromResult(0)
    ''' <summary>
    ''' Raised by a purge, so that speech queued before it does not start.
    ''' </summary>
    Private generation As Integer

    ''' <summary>
    ''' Choosing a device sends speech back to it, through a stream of its own.
    ''' </summary>
    Public Property AudioOutput As ISpeechObjectToken
        Get
            Return _output
        End Get
        Set(ByVal value As ISpeechObjectToken)
            _output = value
            AudioOutputStream = New SpBaseStream()
        End Set
    End Property

    ''' <summary>
    ''' espeak-ng's English voices in its own order of preference, leaving out the variants and the
    ''' mbrola voices, which need more than espeak-ng. Without espeak-ng there are none. They are
    ''' asked for once, as ZSpeak asks for them on each change of its settings.
    ''' </summary>
    Public Function GetVoices(ByVal RequiredAttributes As String, ByVal OptionalAttributes As String) As List(Of ISpeechObjectToken)
        If voices IsNot Nothing Then Return voices
        voices = New List(Of ISpeechObjectToken)
        Try
            Dim p As Process = Start("espeak-ng", "--voices=en", True)
            Dim line As String = p.StandardOutput.ReadLine()
            Do Until line Is Nothing
                ' Pty, Language, Age/Gender, VoiceName, File, Other Languages.
                Dim f() As String = line.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                If f.Length > 4 AndAlso f(0) <> "Pty" AndAlso f(1) <> "variant" AndAlso Not f(4).StartsWith("mb/") Then
                    voices.Add(New SpObjectToken(f(4), f(3).Replace("_", " ")))
                End If
                line = p.StandardOutput.ReadLine()
            Loop
            p.WaitForExit()
        Catch ex As ComponentModel.Win32Exception
        End Try
        Return voices
    End Function

    Public Function GetAudioOutputs(ByVal RequiredAttributes As String, ByVal OptionalAttributes As String) As List(Of ISpeechObjectToken)
        Return New List(Of ISpeechObjectToken) From {New SpObjectToken("", "Default audio device")}
    End Function

    ''' <summary>
    ''' Queues the text for espeak-ng with the voice, Rate and Volume set now, to the device or the
    ''' file that AudioOutputStream names now. Rate -10 to 10 halves to doubles espeak-ng's normal
    ''' 175 words a minute; Volume 0 to 100 is its amplitude, 100 being its normal loudness.
    ''' Without SVSFlagsAsync it returns once the text is spoken.
    ''' </summary>
    Public Function Speak(ByVal Text As String, ByVal Flags As SpeechVoiceSpeakFlags) As Integer
        If (Flags And SpeechVoiceSpeakFlags.SVSFPurgeBeforeSpeak) <> 0 Then
            SyncLock Me
                generation += 1
                Try
                    If speaking IsNot Nothing AndAlso Not speaking.HasExited Then speaking.Kill()
                Catch ex As InvalidOperationException
                End Try
            End SyncLock
        End If
        If Text <> "" Then
            Dim args As String = String.Format("-s {0} -a {1} --stdin", CInt(175 * Math.Pow(2, Rate / 10)), Volume)
            If Voice IsNot Nothing Then args &= " -v " & DirectCast(Voice, SpObjectToken).Id
            Dim stream As SpFileStream = TryCast(AudioOutputStream, SpFileStream)
            Dim target As String = If(stream Is Nothing, Nothing, stream.FileName)
            Dim format As Integer = AudioOutputStream.Format.Type
            Dim mine As Integer = generation
            job = job.ContinueWith(Sub(t) SpeakNow(Text, args, target, format, mine))
        End If
        If (Flags And SpeechVoiceSpeakFlags.SVSFlagsAsync) = 0 Then WaitUntilDone(-1)
        Return 0
    End Function

    ''' <summary>
    ''' Throws, as speaking does, where espeak-ng or sox cannot be run.
    ''' </summary>
    Public Function WaitUntilDone(ByVal msTimeout As Integer) As Boolean
        Return job.Wait(msTimeout)
    End Function

    Private Sub SpeakNow(ByVal Text As String, ByVal args As String, ByVal target As String, ByVal format As Integer, ByVal mine As Integer)
        Dim wav As String = Nothing
        SyncLock Me
            If mine <> generation Then Return
            If target IsNot Nothing Then
                wav = Path.GetTempFileName()
                args &= " -w """ & wav & """"
            End If
            speaking = Start("espeak-ng", args, False)
        End SyncLock
        speaking.StandardInput.Write(Text)
        speaking.StandardInput.Close()
        speaking.WaitForExit()
        If wav IsNot Nothing Then
            Dim sox As Process = Start("sox", String.Format("""{0}"" -r {1} -b {2} -c {3} ""{4}""", wav, format \ 1000, (format Mod 1000) \ 10, format Mod 10, target), False)
            sox.WaitForExit()
            File.Delete(wav)
            If sox.ExitCode <> 0 Then Throw New IOException("sox could not write " & target)
        End If
    End Sub

    Private Function Start(ByVal program As String, ByVal args As String, ByVal readOutput As Boolean) As Process
        Dim info As New ProcessStartInfo(program, args)
        info.UseShellExecute = False
        info.RedirectStandardInput = True
        info.RedirectStandardOutput = readOutput
        Return Process.Start(info)
    End Function

End Class
