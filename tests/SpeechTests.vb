Imports System.IO

''' <summary>
''' Speaking, saving and the speech options, through the menu items and the dialog's buttons, on
''' the SpeechLib stand-in and espeak-ng.
''' </summary>
<Collection("Display")>
Public Class SpeechTests

    <Fact>
    Sub SpeakHandsTheReadingToTheSpeechProgramAndStopEndsIt()
        ' In place of espeak-ng's speaking, a program that keeps what it is given and then waits.
        WithProgram("espeak-ng", "case ""$1"" in --voices*) exec /usr/bin/espeak-ng ""$@"";; esac" & vbLf &
            "echo $$ > ""$(dirname ""$0"")/pid""; cat > ""$(dirname ""$0"")/spoken""; exec sleep 60",
            Sub(bin)
                Using f As frmDevotionHour = OpenMain()
                    f.MenuItem9.PerformClick()
                    Dim spoken As String = Path.Combine(bin, "spoken")
                    ' The file exists before any text is copied into it, so the wait is for it to
                    ' be non-empty.
                    Assert.True(Until(Function() File.Exists(spoken) AndAlso File.ReadAllText(spoken).Length > 0))
                    Assert.Contains(" reading for day " & DayNumber(Today) & ".", File.ReadAllText(spoken))

                    Dim speaking As Process = Process.GetProcessById(CInt(File.ReadAllText(Path.Combine(bin, "pid"))))
                    f.MenuItem12.PerformClick()
                    ' Stop must end that process within three seconds.
                    Assert.True(speaking.WaitForExit(3000))
                End Using
            End Sub)
    End Sub

    <Theory>
    <InlineData(ZSpeak.VoiceQuality.GreatestQuality, 1, 48000, 8)>
    <InlineData(ZSpeak.VoiceQuality.LowestQuality, 2, 11025, 16)>
    Sub SaveWritesAWavInTheChosenQuality(ByVal quality As ZSpeak.VoiceQuality, ByVal channels As Integer, ByVal rate As Integer, ByVal bits As Integer)
        Dim wav As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName() & ".wav")
        Using f As frmDevotionHour = OpenMain()
            ' The stub's format values pack rate, bits and channels. For 48000081, sox gets 48000
            ' Hz from the value divided by 1000, 8 bits from the remainder by 1000 divided by 10,
            ' and 1 channel from the remainder by 10.
            zSpeakHelper.speechobj.SpeechQuality = quality
            zSpeakHelper.speechobj.SpeechChannels = channels
            Dim said As New List(Of String)
            Answering(Sub() f.MenuItem10.PerformClick(),
                      Sub(dialog)
                          ' The save dialog gets the file name typed into its name box and is
                          ' saved. Any other dialog is a message, whose text is kept before it is
                          ' closed.
                          If dialog.Text = "Save As" Then
                              Descendants(dialog).OfType(Of ComboBox)().First(Function(box) box.Text.StartsWith("Daily Light")).Text = wav
                              Descendants(dialog).OfType(Of Button)().First(Function(b) b.Text = "Save").PerformClick()
                          Else
                              said.Add(MessageText(dialog))
                              dialog.Close()
                          End If
                      End Sub)
            ' The message names the file without its folder.
            Assert.Equal(Path.GetFileName(wav) & " was saved!", Assert.Single(said))
        End Using
        Using header As New BinaryReader(File.OpenRead(wav))
            ' Offsets 22, 24 and 34 hold the channel count, sample rate and bits per sample when
            ' the format chunk directly follows the RIFF header. A file over 1000 bytes shows that
            ' sound was written beyond the header.
            Assert.Equal("RIFF", New String(header.ReadChars(4)))
            header.BaseStream.Position = 22
            Assert.Equal(channels, header.ReadInt16())
            Assert.Equal(rate, header.ReadInt32())
            header.BaseStream.Position = 34
            Assert.Equal(bits, header.ReadInt16())
            Assert.True(header.BaseStream.Length > 1000)
        End Using
    End Sub

    <Fact>
    Sub SpeechOptionsListTheVoicesAndOkayAppliesTheChoices()
        Using f As frmDevotionHour = OpenMain()
            Dim status As String = Nothing
            Dim voices As New List(Of Object)
            Answering(Sub() f.MenuItem11.PerformClick(),
                      Sub(dialog)
                          Dim options As frmSpeechOptions = DirectCast(dialog, frmSpeechOptions)
                          status = options.Label6.Text
                          voices.AddRange(options.lstVoice.Items.Cast(Of Object)())
                          options.lstVoice.SelectedIndex = 1
                          options.lstQuality.SelectedIndex = ZSpeak.VoiceQuality.GoodQuality
                          options.numPace.Value = 15
                          options.numVolume.Value = 80
                          options.Button1.PerformClick()
                      End Sub)
            Assert.Equal("This computer supports Microsoft Text To Speech.", status)
            ' Voice names come from espeak-ng's list, with underscores turned into spaces.
            Assert.Contains("English (America)", voices)
            Assert.Equal(1, zSpeakHelper.speechobj.SpeechVoice)
            Assert.Equal(ZSpeak.VoiceQuality.GoodQuality, zSpeakHelper.speechobj.SpeechQuality)
            ' A pace of 15 is stored as a rate of 5, which the stub turns into 175 times 2 to the
            ' power 0.5, that is 247 words a minute.
            Assert.Equal(5, zSpeakHelper.speechobj.SpeechRate)
            Assert.Equal(80, zSpeakHelper.speechobj.SpeechVolume)
        End Using

        ' With no voice at all the dialog still opens, lists the device and says so.
        WithProgram("espeak-ng", "exit 0",
            Sub(bin)
                ' Here espeak-ng prints nothing, so no voice is found. The device list must still
                ' hold the single default device, and the status must say speech is not supported.
                Using f As frmDevotionHour = OpenMain()
                    Dim options As frmSpeechOptions = Nothing
                    Answering(Sub() f.MenuItem11.PerformClick(), Sub(dialog)
                                                                    options = DirectCast(dialog, frmSpeechOptions)
                                                                    ' Button3 closes the dialog before its labels and
                                                                    ' lists are checked.
                                                                    options.Button3.PerformClick()
                                                                End Sub)
                    Assert.Equal("This computer does not support Microsoft Text To Speech.", options.Label6.Text)
                    Assert.Equal(New Object() {"Default audio device"}, options.lstDevices.Items.Cast(Of Object)())
                End Using
            End Sub)
    End Sub

End Class
