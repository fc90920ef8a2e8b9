Imports System.Globalization
Imports Microsoft.Win32

''' <summary>
''' The jobs of the main window, each through the handlers that the program joins to its controls.
''' </summary>
<Collection("Display")>
Public Class MainWindowTests

    Private Shared Function Heading(ByVal d As Date, ByVal part As String) As String
        Return d.ToString("MMMM", CultureInfo.InvariantCulture).ToUpper() & " " & d.Day & " " & part
    End Function

    <Fact>
    Sub StartShowsTodaysReadingForTheTimeOfDay()
        Using f As frmDevotionHour = OpenMain()
            Dim part As String = If(Now.Hour > 12, "Evening", "Morning")
            Assert.Equal(Today, f.DateTimePicker1.Value.Date)
            Assert.StartsWith(Heading(Today, part), Shown(f))
            Assert.Contains(part & " reading for day " & DayNumber(Today) & ".", Shown(f))
        End Using
    End Sub

    <Fact>
    Sub StepsBackOverALeapDayAndForwardOverTheYearEnd()
        Using f As frmDevotionHour = OpenMain()
            f.RadioButton1.Checked = True
            f.DateTimePicker1.Value = New Date(2024, 3, 1)
            Click(f.CrystalButton3)
            Assert.Equal(New Date(2024, 2, 29), f.DateTimePicker1.Value.Date)
            Assert.StartsWith(Heading(New Date(2024, 2, 29), "Morning"), Shown(f))

            f.DateTimePicker1.Value = New Date(2024, 12, 31)
            Click(f.CrystalButton4)
            Assert.Equal(New Date(2025, 1, 1), f.DateTimePicker1.Value.Date)
            Assert.Contains("Morning reading for day 1.", Shown(f))
        End Using
    End Sub

    <Fact>
    Sub PickedDateIsTheDayThatMorningAndEveningShow()
        Using f As frmDevotionHour = OpenMain()
            f.RadioButton1.Checked = True
            f.DateTimePicker1.Value = New Date(2025, 5, 5)
            Assert.StartsWith(Heading(New Date(2025, 5, 5), "Morning"), Shown(f))
            f.RadioButton2.Checked = True
            Assert.StartsWith(Heading(New Date(2025, 5, 5), "Evening"), Shown(f))
            Assert.Contains("Evening reading for day " & DayNumber(New Date(2025, 5, 5)) & ".", Shown(f))
        End Using
    End Sub

    <Fact>
    Sub LongReadingScrollsToItsLastLineAndANewOneStartsAtTheTop()
        Using f As frmDevotionHour = OpenMain(LongReadings(40))
            f.getDevotion(1, "1")
            Dim bar As VScrollBar = f.ZBookReader1.vScrollBar1
            ' Each long word takes a line of its own, after the heading and a blank line.
            Assert.True(bar.Maximum >= 40 + 1)
            Assert.InRange(bar.LargeChange * f.ZBookReader1.Font.Height, f.ZBookReader1.Font.Height, f.ZBookReader1.Height)
            bar.Value = bar.Maximum - bar.LargeChange + 1
            Assert.True(bar.Value > 0)

            f.getDevotion(1, "2")
            Assert.Equal(0, bar.Value)
        End Using
    End Sub

    <Fact>
    Sub CopyPutsTheReadingOnTheClipboardAndSaysSo()
        Using f As frmDevotionHour = OpenMain()
            Dim said As List(Of String) = Messages(Sub() Click(f.CrystalButton2))
            Assert.Equal(Shown(f), Clipboard.GetText())
            Assert.Contains("copied", Assert.Single(said))
        End Using
    End Sub

    <Fact>
    Sub SaveDialogProposesTheTitleWithTheDayShown()
        Using f As frmDevotionHour = OpenMain()
            f.DateTimePicker1.Value = New Date(2025, 7, 4)
            Dim proposed As String = Nothing
            Answering(Sub() f.MenuItem10.PerformClick(), Sub(dialog)
                                                            proposed = dialog.Controls.Find("fileNameComboBox", True)(0).Text
                                                            dialog.Close()
                                                        End Sub)
            Assert.Equal("Daily LightJuly4", proposed)
        End Using
    End Sub

    <Fact>
    Sub StartWhenWindowsStartsStoresTheRunValueAndStartsInTheTray()
        Dim run As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\Microsoft\Windows\CurrentVersion\Run")
        Using f As frmDevotionHour = OpenMain()
            f.mnuStartOnWindows.PerformClick()
            Assert.True(f.mnuStartOnWindows.Checked)
            Assert.Equal(Application.ExecutablePath, run.GetValue("Daily Light"))
            Try
                Using started As frmDevotionHour = OpenMain()
                    Assert.True(started.StartUpMode())
                    Assert.False(started.Visible)
                    Assert.Equal(FormWindowState.Minimized, started.WindowState)
                    Assert.Contains(Application.OpenForms.Cast(Of Form)(), Function(form) TypeOf form Is frmPopup)
                End Using
            Finally
                f.mnuStartOnWindows.PerformClick()
            End Try
            Assert.False(f.mnuStartOnWindows.Checked)
            Assert.Null(run.GetValue("Daily Light"))
            Assert.False(f.StartUpMode())
        End Using
    End Sub

    <Fact>
    Sub MinimisingHidesInTheTrayAndViewTodaysDevotionRestores()
        Using f As frmDevotionHour = OpenMain()
            f.DateTimePicker1.Value = New Date(2025, 1, 16)
            f.WindowState = FormWindowState.Minimized
            Assert.False(f.Visible)

            f.MenuItem1.PerformClick()
            Assert.True(f.Visible)
            Assert.Equal(FormWindowState.Normal, f.WindowState)
            Assert.Equal(Today, f.DateTimePicker1.Value.Date)
            Assert.Contains(" reading for day " & DayNumber(Today) & ".", Shown(f))
        End Using
    End Sub

    <Fact>
    Sub PopupShowsTheReadingCutOnOneLineAndItsButtonRestores()
        Using f As frmDevotionHour = OpenMain(LongReadings(20))
            f.getDevotion(1, "1")
            f.WindowState = FormWindowState.Minimized
            f.ShowPopup()
            Dim popup As frmPopup = Application.OpenForms.OfType(Of frmPopup)().Last()
            Dim flat As String = Shown(f).Replace(vbCrLf, " ").Trim()
            Assert.Equal(flat.Substring(0, 256) & "...", popup.Label2.Text)

            Click(popup.CrystalButton1)
            Assert.True(popup.IsDisposed)
            Assert.True(f.Visible)
            Assert.Equal(FormWindowState.Normal, f.WindowState)
        End Using
    End Sub

    <Fact>
    Sub ContactUsShowsTheAddressWhenNothingOpensMail()
        Using f As frmDevotionHour = OpenMain()
            Dim said As List(Of String) = Messages(Sub() f.MenuItem4.PerformClick())
            Assert.Contains("support@bluebirdapps.example", Assert.Single(said))
        End Using
    End Sub

End Class
