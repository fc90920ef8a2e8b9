' Wraps a SAPI SpVoice so text can be spoken through a chosen output device or written to a file,
' with selectable voice, device, channel count, quality, rate and volume. CreateVoice builds the
' voice and the description lists that the List methods copy into controls; ChangeOutput pushes
' the stored settings onto the voice, and each settings property stores its value and then calls
' ChangeOutput. VoiceEnable gates the speaking methods and also acts as a rebuild signal: when it
' is False, ChangeOutput sets it back and calls CreateVoice. SpeakToFile redirects output to a
' file stream and calls ChangeOutput afterwards to return to the device.
Imports System
Imports System.Windows.Forms

Public Class ZSpeak


    ''' <summary>
    ''' Numeric values follow the ListQuality item order, not sample rate: DefaultVoice maps to 22
    ''' kHz, between GoodQuality at 24 kHz and AverageQuality at 16 kHz, and AverageQuality and
    ''' PoorQuality give the same format.
    ''' </summary>
    Public Enum VoiceQuality As Integer
        DefaultVoice = 0
        GreatestQuality = 1
        GreatQuality = 2
        GoodQuality = 3
        AverageQuality = 4
        PoorQuality = 5
        LowQuality = 6
        LowestQuality = 7


    End Enum


    Private WithEvents Voice As SpeechLib.SpVoice
    ''' <summary>
    ''' False blocks speaking; ChangeOutput also treats False as a request to rebuild the voice.
    ''' </summary>
    Private VoiceEnable As Boolean = True
    ''' <summary>
    ''' Set only once CreateVoice finds both a voice and an output device; until then it keeps its
    ''' default value.
    ''' </summary>
    Private m_speakFlags As SpeechLib.SpeechVoiceSpeakFlags
    ''' <summary>
    ''' Descriptions in GetVoices order, so position i here names the token ChangeOutput selects
    ''' with Item(i); lstOutput pairs with GetAudioOutputs the same way.
    ''' </summary>
    Private lstVoices As ArrayList
    Private SelectedVoice As Integer
    Private lstOutput As ArrayList
    Private OutputIndex As Integer
    Private VoiceQualityIndex As VoiceQuality = VoiceQuality.DefaultVoice
    ''' <summary>
    ''' Only 1 (mono, 8-bit formats) and 2 (stereo, 16-bit formats) select an audio format; any
    ''' other value leaves the current format unchanged.
    ''' </summary>
    Private VoiceChannels As Integer = 2


    ''' <summary>
    ''' CreateVoice resets SelectedVoice and OutputIndex to 0, so ChangeOutput then applies the
    ''' first voice and device in stereo at default quality.
    ''' </summary>
    Public Sub New()
        Me.CreateVoice()
        Me.ChangeOutput(Me.SelectedVoice)

    End Sub

    Public Function IsSpeechEnabled() As Boolean
        Return Me.VoiceEnable

    End Function
    ''' <summary>
    ''' Items are added in VoiceQuality value order, so item n names VoiceQuality n.
    ''' </summary>
    Public Sub ListQuality(ByVal lst As DomainUpDown)
        lst.Items.Clear()
        lst.Sorted = False

        lst.Items.Add("Default Quality")
        lst.Items.Add("Greatest Quality")
        lst.Items.Add("Great Quality")
        lst.Items.Add("Good Quality")
        lst.Items.Add("Average Quality")
        lst.Items.Add("Poor Quality")
        lst.Items.Add("Low Quality")
        lst.Items.Add("Lowest Quality")


    End Sub
    ''' <summary>
    ''' With no voices installed the list holds only the placeholder text.
    ''' </summary>
    Public Sub ListVoices(ByVal lst As DomainUpDown)
        Dim i As Integer
        lst.Items.Clear()

        For i = 0 To (Me.lstVoices.Count - 1)
            lst.Items.Add(Me.lstVoices(i))
        Next

    End Sub

    Public Sub ListDevices(ByVal lst As ListBox)
        Dim i As Integer
        lst.Items.Clear()

        For i = 0 To (Me.lstOutput.Count - 1)
            lst.Items.Add(Me.lstOutput(i))
        Next

    End Sub


    ''' <summary>
    ''' Stored so ChangeOutput can reapply the volume to a freshly created voice.
    ''' </summary>
    Private _vol As Integer = 50
    Public Property SpeechRate() As Integer
        Get
            Return _rate
        End Get
        Set(ByVal Value As Integer)
            ' Clamped to -10 through 10, so 15 becomes 10 before it reaches the voice.
            If Value < -10 Then Value = -10
            If Value > 10 Then Value = 10
            _rate = Value
            Me.Voice.Rate = Me._rate
        End Set
    End Property

    ''' <summary>
    ''' Stored so ChangeOutput can reapply the rate after a rebuild.
    ''' </summary>
    Private _rate As Integer = 0
    Public Property SpeechVolume() As Integer
        Get
            Return _vol
        End Get
        Set(ByVal Value As Integer)
            ' Clamped to 0 through 100, so -5 is stored and applied as 0.
            If Value < 0 Then Value = 0
            If Value > 100 Then Value = 100
            _vol = Value
            Me.Voice.Volume = _vol
        End Set
    End Property

    Public Property SpeechQuality() As VoiceQuality
        Get
            Return Me.VoiceQualityIndex
        End Get
        Set(ByVal Value As VoiceQuality)
            Me.VoiceQualityIndex = Value
            Me.ChangeOutput(Me.SelectedVoice)


        End Set
    End Property

    Public Property SpeechChannels() As Integer ' 1 = mono, 2 = stereo
        Get
            Return Me.VoiceChannels
        End Get
        Set(ByVal Value As Integer)
            ' The value is not checked; 3, for example, is stored and ChangeOutput then skips the
            ' format step.
            Me.VoiceChannels = Value
            Me.ChangeOutput(Me.SelectedVoice)


        End Set
    End Property

    Public Property SpeechOutputDevice() As Integer
        Get
            Return Me.OutputIndex
        End Get
        Set(ByVal Value As Integer)
            ' An index past the end of GetAudioOutputs makes ChangeOutput stop silently at the
            ' device lookup, leaving the previous device and format in place.
            Me.OutputIndex = Value
            Me.ChangeOutput(Me.SelectedVoice)

        End Set
    End Property

    Public Property SpeechVoice() As Integer
        Get
            Return Me.SelectedVoice
        End Get
        Set(ByVal Value As Integer)
            ' An index past the end of GetVoices makes ChangeOutput stop silently at the voice
            ' lookup, after the device has already been applied.
            Me.SelectedVoice = Value
            Me.ChangeOutput(Me.SelectedVoice)

        End Set
    End Property




    ''' <summary>
    ''' Rebuilds the voice and both lists. If the voice list is empty, the placeholder is added and
    ''' speech is disabled, but the devices are still listed.
    ''' </summary>
    Private Sub CreateVoice()
        Try

            ' ChangeOutput sets VoiceEnable to True before calling here, which lets this guard
            ' pass and the rebuild run.
            If Me.VoiceEnable = False Then
                Return
            End If


            Me.Voice = New SpeechLib.SpVoice
            Me.lstVoices = New ArrayList



            Dim objToken As SpeechLib.ISpeechObjectToken

            If Me.Voice.GetVoices("", "").Count > 0 Then
                For Each objToken In Me.Voice.GetVoices("", "")
                    Me.lstVoices.Add(objToken.GetDescription(0))
                Next
            Else
                Me.lstVoices.Add("(No voices available)")
                Me.VoiceEnable = False

            End If

            Me.SelectedVoice = 0

            Me.lstOutput = New ArrayList


            If Me.Voice.GetAudioOutputs( _
            "", "").Count > 0 Then
                For Each objToken In Me.Voice.GetAudioOutputs("", "")
                    Me.lstOutput.Add(objToken.GetDescription(0))
                Next
            Else
                Me.lstOutput.Add("(No audio devices found)")
                Me.VoiceEnable = False
                ' Leaving here skips the OutputIndex reset and the speak flags, which stay as they
                ' were.
                Return
            End If

            Me.OutputIndex = 0

            ' The three flags are distinct bits, so adding them equals Or: text is parsed as SAPI
            ' XML, anything queued is purged first, and Speak returns without waiting.
            Me.m_speakFlags = (SpeechLib.SpeechVoiceSpeakFlags.SVSFIsXML _
                        + SpeechLib.SpeechVoiceSpeakFlags.SVSFPurgeBeforeSpeak _
                        + SpeechLib.SpeechVoiceSpeakFlags.SVSFlagsAsync)
        Catch ex As Exception
            ' Any failure marks speech as unavailable instead of escaping the constructor.
            Me.VoiceEnable = False

        End Try
    End Sub


    Private Sub ChangeOutput(ByVal index As Integer)
        ' Every failure inside is swallowed, so a bad index can leave the voice partly
        ' reconfigured with no signal to the caller.
        Try


            If Me.VoiceEnable = False Then

                Me.VoiceEnable = True
                Me.CreateVoice()

            End If
            Me.SelectedVoice = index

            Me.Voice.AudioOutput = Me.Voice.GetAudioOutputs( _
            "", "").Item(Me.OutputIndex)
            ' Set before the stream assignment below, which is the next set this flag governs.
            Me.Voice.AllowAudioOutputFormatChangesOnNextSet = False

            Me.Voice.Voice = Me.Voice.GetVoices("", "").Item( _
            Me.SelectedVoice)

            ' Mono picks 8-bit and stereo 16-bit formats; SpeakToFile repeats this table for its
            ' file stream, so a change here belongs there too.
            Select Case Me.VoiceChannels
                Case 1 ' Mono
                    Select Case Me.VoiceQualityIndex
                        Case VoiceQuality.GreatestQuality
                            Me.Voice.AudioOutputStream.Format. _
                            Type = SpeechLib.SpeechAudioFormatType.SAFT48kHz8BitMono
                        Case VoiceQuality.GreatQuality
                            Me.Voice.AudioOutputStream.Format. _
                            Type = SpeechLib.SpeechAudioFormatType.SAFT32kHz8BitMono
                        Case VoiceQuality.GoodQuality
                            Me.Voice.AudioOutputStream.Format. _
                            Type = SpeechLib.SpeechAudioFormatType.SAFT24kHz8BitMono
                        Case VoiceQuality.DefaultVoice
                            Me.Voice.AudioOutputStream.Format. _
                            Type = SpeechLib.SpeechAudioFormatType.SAFT22kHz8BitMono
                        Case VoiceQuality.AverageQuality
                            Me.Voice.AudioOutputStream.Format. _
                            Type = SpeechLib.SpeechAudioFormatType.SAFT16kHz8BitMono
                        Case VoiceQuality.PoorQuality
                            Me.Voice.AudioOutputStream.Format. _
                            Type = SpeechLib.SpeechAudioFormatType.SAFT16kHz8BitMono
                        Case VoiceQuality.LowQuality
                            Me.Voice.AudioOutputStream.Format. _
                            Type = SpeechLib.SpeechAudioFormatType.SAFT12kHz8BitMono
                        Case VoiceQuality.LowestQuality
                            Me.Voice.AudioOutputStream.Format. _
                            Type = SpeechLib.SpeechAudioFormatType.SAFT11kHz8BitMono
                    End Select
                Case 2 ' Stereo
                    Select Case Me.VoiceQualityIndex
                        Case VoiceQuality.GreatestQuality
                            Me.Voice.AudioOutputStream.Format. _
                            Type = SpeechLib.SpeechAudioFormatType.SAFT48kHz16BitStereo

                        Case VoiceQuality.GreatQuality
                            Me.Voice.AudioOutputStream.Format. _
                            Type = SpeechLib.SpeechAudioFormatType.SAFT32kHz16BitStereo

                        Case VoiceQuality.GoodQuality
                            Me.Voice.AudioOutputStream.Format. _
                            Type = SpeechLib.SpeechAudioFormatType.SAFT24kHz16BitStereo

                        Case VoiceQuality.DefaultVoice
                            Me.Voice.AudioOutputStream.Format. _
                            Type = SpeechLib.SpeechAudioFormatType.SAFT22kHz16BitStereo

                        Case VoiceQuality.AverageQuality
                            Me.Voice.AudioOutputStream.Format. _
                            Type = SpeechLib.SpeechAudioFormatType.SAFT16kHz16BitStereo

                        Case VoiceQuality.PoorQuality
                            Me.Voice.AudioOutputStream.Format. _
                            Type = SpeechLib.SpeechAudioFormatType.SAFT16kHz16BitStereo

                        Case VoiceQuality.LowQuality
                            Me.Voice.AudioOutputStream.Format. _
                            Type = SpeechLib.SpeechAudioFormatType.SAFT12kHz16BitStereo

                        Case VoiceQuality.LowestQuality
                            Me.Voice.AudioOutputStream.Format. _
                            Type = SpeechLib.SpeechAudioFormatType.SAFT11kHz16BitStereo
                    End Select
            End Select
            ' Assigns the stream whose Format was edited above back to the voice.
            Me.Voice.AudioOutputStream = Voice.AudioOutputStream
            ' A voice newly created by CreateVoice does not have the stored volume and rate, so
            ' they are applied again on every call.
            Me.Voice.Volume = Me._vol
            Me.Voice.Rate = Me._rate

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Returns False when speech is disabled or any step throws, and True once the text has been
    ''' written.
    ''' </summary>
    Public Function SpeakToFile(ByVal filename As String, ByVal TextToSpeak As String, ByVal ConvertToMP3 As Boolean) As Boolean

        Try
            If Me.VoiceEnable = False Then
                Return False
            End If

            Dim fileStrm As SpeechLib.SpFileStream
            fileStrm = New SpeechLib.SpFileStream()
            ' Same channel and quality table as ChangeOutput, applied to the file stream before it
            ' is opened.
            Select Case Me.VoiceChannels
                Case 1 'mono
                    Select Case Me.VoiceQualityIndex
                        Case VoiceQuality.GreatestQuality
                            fileStrm.Format. _
                            Type = SpeechLib.SpeechAudioFormatType.SAFT48kHz8BitMono
                        Case VoiceQuality.GreatQuality
                            fileStrm.Format. _
                            Type = SpeechLib.SpeechAudioFormatType.SAFT32kHz8BitMono
                        Case VoiceQuality.GoodQuality
                            fileStrm.Format. _
                            Type = SpeechLib.SpeechAudioFormatType.SAFT24kHz8BitMono
                        Case VoiceQuality.DefaultVoice
                            fileStrm.Format. _
                            Type = SpeechLib.SpeechAudioFormatType.SAFT22kHz8BitMono
                        Case VoiceQuality.AverageQuality
                            fileStrm.Format. _
                            Type = SpeechLib.SpeechAudioFormatType.SAFT16kHz8BitMono
                        Case VoiceQuality.PoorQuality
                            fileStrm.Format. _
                            Type = SpeechLib.SpeechAudioFormatType.SAFT16kHz8BitMono
                        Case VoiceQuality.LowQuality
                            fileStrm.Format. _
                            Type = SpeechLib.SpeechAudioFormatType.SAFT12kHz8BitMono
                        Case VoiceQuality.LowestQuality
                            fileStrm.Format. _
                            Type = SpeechLib.SpeechAudioFormatType.SAFT11kHz8BitMono
                    End Select
                Case 2 ' Stereo
                    Select Case Me.VoiceQualityIndex
                        Case VoiceQuality.GreatestQuality
                            fileStrm.Format. _
                            Type = SpeechLib.SpeechAudioFormatType.SAFT48kHz16BitStereo

                        Case VoiceQuality.GreatQuality
                            fileStrm.Format. _
                            Type = SpeechLib.SpeechAudioFormatType.SAFT32kHz16BitStereo

                        Case VoiceQuality.GoodQuality
                            fileStrm.Format. _
                            Type = SpeechLib.SpeechAudioFormatType.SAFT24kHz16BitStereo

                        Case VoiceQuality.DefaultVoice
                            fileStrm.Format. _
                            Type = SpeechLib.SpeechAudioFormatType.SAFT22kHz16BitStereo

                        Case VoiceQuality.AverageQuality
                            fileStrm.Format. _
                            Type = SpeechLib.SpeechAudioFormatType.SAFT16kHz16BitStereo

                        Case VoiceQuality.PoorQuality
                            fileStrm.Format. _
                            Type = SpeechLib.SpeechAudioFormatType.SAFT16kHz16BitStereo

                        Case VoiceQuality.LowQuality
                            fileStrm.Format. _
                            Type = SpeechLib.SpeechAudioFormatType.SAFT12kHz16BitStereo

                        Case VoiceQuality.LowestQuality
                            fileStrm.Format. _
                            Type = SpeechLib.SpeechAudioFormatType.SAFT11kHz16BitStereo
                    End Select
            End Select

            fileStrm.Open(filename, _
                SpeechLib.SpeechStreamFileMode.SSFMCreateForWrite, _
                False)


            With Me.Voice
                .AllowAudioOutputFormatChangesOnNextSet = False
                .AudioOutputStream = fileStrm
                .Speak(Me.FilterText(TextToSpeak), Me.m_speakFlags)
                ' The speak flags include async, so this waits with no timeout until rendering
                ' ends, and the file is closed only after that.
                .WaitUntilDone(-1)
            End With
            ' Restores the device output and its format before the file is closed.
            Me.ChangeOutput(Me.SelectedVoice)


            fileStrm.Close()
            fileStrm = Nothing

            If ConvertToMP3 Then


            End If


            Return True


        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Purges anything already speaking, reapplies the stored settings (which also undoes a file
    ''' redirect), then queues the filtered text asynchronously, so this returns before speech ends.
    ''' </summary>
    Public Sub StartSpeech(ByVal SpeechText As String)
        Try
            If Me.VoiceEnable = False Then
                Return
            End If
            If IsNothing(Me.Voice) Then
                Return
            End If
            Me.StopSpeech()
            Me.ChangeOutput(Me.SelectedVoice)
            Me.Voice.Speak(FilterText(SpeechText), Me.m_speakFlags)

        Catch ex As Exception

        End Try


    End Sub


    ''' <summary>
    ''' Keeps letters, digits, whitespace and punctuation and drops everything else, so "Price: $5 +
    ''' tax!" becomes "Price: 5  tax!"; angle brackets are math symbols and are removed before the
    ''' XML-parsing speak flag sees the text.
    ''' </summary>
    Private Function FilterText(ByVal Text As String) As String
        Dim ch As Char, result As String
        result = ""
        For i As Int32 = 0 To Text.Length - 1
            ch = Text.Chars(i)
            If Char.IsLetter(ch) Or Char.IsNumber(ch) Or Char.IsWhiteSpace(ch) Or Char.IsPunctuation(ch) Then
                result += ch
            End If
        Next
        Return result
    End Function

    Public Sub StopSpeech()

        Try
            If Me.VoiceEnable = False Then
                Return
            End If
            ' Speaking an empty string with only the purge flag runs synchronously and cancels
            ' whatever is playing or queued.
            Me.Voice.Speak(String.Empty, SpeechLib.SpeechVoiceSpeakFlags.SVSFPurgeBeforeSpeak)
        Catch ex As Exception

        End Try

    End Sub

End Class

Module zSpeakHelper
    ''' <summary>
    ''' Declared without an instance, so it is Nothing until assigned.
    ''' </summary>
    Public speechobj As ZSpeak

End Module
