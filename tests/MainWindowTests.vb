Imports System.Globalization
Imports System.IO
Imports Microsoft.Win32

''' <summary>
''' The jobs of the main window, each through the handlers that the program joins to its controls.
''' </summary>
<Collection("Display")>
Public Class MainWindowTests

    ''' <summary>
    ''' Builds the heading a reading should start with: the month name in the invariant culture in
    ''' upper case, then the day with no leading zero, then the part. So day 5 of May with "Morning"
    ''' gives "MAY 5 Morning" whatever culture the thread is in.
    ''' </summary>
    Private Shared Function Heading(ByVal d As Date, ByVal part As String) As String
        Return d.ToString("MMMM", CultureInfo.InvariantCulture).ToUpper() & " " & d.Day & " " & part
    End Function

    <Fact>
    Sub StartShowsTodaysReadingForTheTimeOfDay()
        ' Started from another folder, as the Run key starts it.
        Using f As frmDevotionHour = OpenMain(Path.GetTempPath())
            ' Hours up to and including 12 count as morning. A start at 12:30 expects the morning
            ' reading, and one at 13:00 expects the evening one.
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
            ' Stepping back one day from the first of March in a leap year must land on the leap
            ' day, not the 28th, and show that day's morning heading.
            Click(f.CrystalButton3)
            Assert.Equal(New Date(2024, 2, 29), f.DateTimePicker1.Value.Date)
            Assert.StartsWith(Heading(New Date(2024, 2, 29), "Morning"), Shown(f))

            f.DateTimePicker1.Value = New Date(2024, 12, 31)
            ' Stepping forward from the last day of the year must cross into the next year, where
            ' the day count starts again at 1.
            Click(f.CrystalButton4)
            Assert.Equal(New Date(2025, 1, 1), f.DateTimePicker1.Value.Date)
            Assert.Contains("Morning reading for day 1.", Shown(f))
        End Using
    End Sub

    <Fact>
    Sub PickedDateIsTheDayThatMorningAndEveningShow()
        Using f As frmDevotionHour = OpenMain()
            ' RadioButton1 selects the morning and RadioButton2 the evening, judging by the
            ' headings asserted after each.
            f.RadioButton1.Checked = True
            f.DateTimePicker1.Value = New Date(2025, 5, 5)
            Assert.StartsWith(Heading(New Date(2025, 5, 5), "Morning"), Shown(f))
            ' Changing only the radio button must show the other part of the same picked day.
            f.RadioButton2.Checked = True
            Assert.StartsWith(Heading(New Date(2025, 5, 5), "Evening"), Shown(f))
            Assert.Contains("Evening reading for day " & DayNumber(New Date(2025, 5, 5)) & ".", Shown(f))

            ' Where the picker shows the day first, or with no slashes, it is still that day.
            Dim culture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
            ' Finally restores the thread's culture, so the other tests in this collection see the
            ' culture they started with even when an assertion here fails.
            Try
                For Each name As String In {"en-GB", "de-DE"}
                    Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(name)
                    ' Moving two days each time makes the picker's value really change under each
                    ' culture. The expected heading is built from that value in the invariant
                    ' culture.
                    f.DateTimePicker1.Value = f.DateTimePicker1.Value.AddDays(2)
                    Assert.StartsWith(Heading(f.DateTimePicker1.Value, "Evening"), Shown(f))
                Next
            Finally
                Threading.Thread.CurrentThread.CurrentCulture = culture
            End Try
        End Using
    End Sub

    <Fact>
    Sub LongReadingScrollsToItsLastLineAndANewOneStartsAtTheTop()
        Using f As frmDevotionHour = OpenMain()
            UseReadings(f, LongReadings(40))
            f.getDevotion(1, "1")
            ' WrapText sets Maximum to the line count less one. A heading, a blank line and 40
            ' word lines give at least 42 lines, so Maximum is at least 41.
            Dim bar As VScrollBar = f.ZBookReader1.vScrollBar1
            ' Each long word takes a line of its own, after the heading and a blank line.
            Assert.True(bar.Maximum >= 40 + 1)
            ' LargeChange is the client height divided by the font height, with a floor of 1, so
            ' its lines cover between one line and the control's height. With a 300-pixel face and
            ' 13-pixel lines it is 23, covering 299 pixels.
            Assert.InRange(bar.LargeChange * f.ZBookReader1.Font.Height, f.ZBookReader1.Font.Height, f.ZBookReader1.Height)
            ' Maximum minus LargeChange plus one is the highest value the bar's arrows reach, and
            ' it puts the last line at the bottom. With Maximum 41 and LargeChange 23 that is 19;
            ' it is above 0 only when the lines overflow the face.
            bar.Value = bar.Maximum - bar.LargeChange + 1
            Assert.True(bar.Value > 0)

            ' Loading the other part of the same long data must bring the bar back to the first
            ' line.
            f.getDevotion(1, "2")
            Assert.Equal(0, bar.Value)
        End Using
    End Sub

    <Fact>
    Sub CopyPutsTheReadingOnTheClipboardAndSaysSo()
        Using f As frmDevotionHour = OpenMain()
            Dim said As List(Of String) = Messages(Sub() Click(f.CrystalButton2))
            ' The clipboard must hold exactly the text shown, and exactly one message must appear,
            ' one that mentions the copy.
            Assert.Equal(Shown(f), Clipboard.GetText())
            Assert.Contains("copied", Assert.Single(said))
        End Using
    End Sub

    <Fact>
    Sub SaveDialogProposesTheTitleWithTheDayShown()
        Using f As frmDevotionHour = OpenMain()
            f.DateTimePicker1.Value = New Date(2025, 7, 4)
            Dim proposed As New List(Of String)
            ' Collects the text of every combo box in the save dialog, which is where the proposed
            ' file name sits, then closes the dialog without saving.
            Answering(Sub() f.MenuItem10.PerformClick(), Sub(dialog)
                                                            proposed.AddRange(Descendants(dialog).OfType(Of ComboBox)().Select(Function(box) box.Text))
                                                            dialog.Close()
                                                        End Sub)
            ' The title is joined straight to the month name and the day with no separators, and
            ' the day may carry a leading zero or not.
            Assert.Contains(proposed, Function(name) Text.RegularExpressions.Regex.IsMatch(name, "^Daily LightJuly0?4$"))
        End Using
    End Sub

    <Fact>
    Sub PrintPrintsAPageWithTheTitleAndTheReading()
        ' The printer stand-in, cups-pdf, writes each page into PDF in the home folder of the user;
        ' a page counts once its file is whole.
        Dim user As String = File.ReadLines("/etc/passwd").First(Function(line) line.StartsWith(Environment.UserName & ":"))
        ' The sixth colon-separated field of the user's passwd line is the home folder, under
        ' which the PDF folder is looked for.
        Dim folder As String = Path.Combine(user.Split(":"c)(5), "PDF")
        Dim started As Date = Now
        Using f As frmDevotionHour = OpenMain()
            Answering(Sub() Click(f.CrystalButton1), Sub(dialog) Descendants(dialog).OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick())
            ' A file counts only if it was written no earlier than a second before the test began,
            ' which allows for coarse file times. Its text must also end with the PDF end marker,
            ' so a half-written page is never read.
            Dim printed As Func(Of FileInfo) = Function() If(Directory.Exists(folder), New DirectoryInfo(folder).GetFiles("*.pdf").FirstOrDefault(Function(pdf) pdf.LastWriteTime >= started.AddSeconds(-1) AndAlso File.ReadAllText(pdf.FullName).TrimEnd().EndsWith("%%EOF")), Nothing)
            Assert.True(Until(Function() printed() IsNot Nothing, 30))
            ' Given "-" as its output file, pdftotext writes the page's text to standard output,
            ' which is read back here.
            Dim text As Process = Process.Start(New ProcessStartInfo("pdftotext", """" & printed().FullName & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim page As String = text.StandardOutput.ReadToEnd()
            Assert.Contains("Daily Light", page)
            Assert.Contains(" reading for day " & DayNumber(Today) & ".", page)
        End Using
    End Sub

    <Fact>
    Sub StartWhenWindowsStartsStoresTheRunValueAndStartsInTheTray()
        ' The key is read anew each time: under Mono a key left open does not see what the program
        ' stored and closed.
        Registry.CurrentUser.CreateSubKey("Software\Microsoft\Windows\CurrentVersion\Run").Close()
        ' The Run key is created beforehand so that OpenSubKey always finds it. GetValue then
        ' returns Nothing once the value has been removed.
        Dim stored As Func(Of Object) = Function()
                                            Using run As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run")
                                                Return run.GetValue("Daily Light")
                                            End Using
                                        End Function
        Using f As frmDevotionHour = OpenMain()
            f.mnuStartOnWindows.PerformClick()
            Assert.True(f.mnuStartOnWindows.Checked)
            Assert.Equal(Application.ExecutablePath, stored())
            Try
                ' A second window opened while the value is stored must report start-up mode, hide
                ' itself and open the popup.
                Using started As frmDevotionHour = OpenMain()
                    Assert.True(started.StartUpMode())
                    Assert.True(Until(Function() Not started.Visible))
                    Assert.Contains(Application.OpenForms.Cast(Of Form)(), Function(form) TypeOf form Is frmPopup)
                End Using
            Finally
                ' Unchecking sits in Finally so the Run value is removed even when an assertion
                ' fails. The checks after it show that the second click removes the value and ends
                ' start-up mode.
                f.mnuStartOnWindows.PerformClick()
            End Try
            Assert.False(f.mnuStartOnWindows.Checked)
            Assert.Null(stored())
            Assert.False(f.StartUpMode())
        End Using
    End Sub

    ''' <summary>
    ''' The tray icon, which ShowNotif replaces and HideNotif clears.
    ''' </summary>
    Private Shared Function TrayIcon(ByVal f As frmDevotionHour) As NotifyIcon
        ' Reads the form's non-public instance field by name through reflection, so renaming that
        ' field breaks every test that calls this.
        Return CType(GetType(frmDevotionHour).GetField("nt", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f), NotifyIcon)
    End Function

    <Fact>
    Sub MinimisingHidesInTheTrayAndViewTodaysDevotionRestores()
        Using f As frmDevotionHour = OpenMain()
            ' A day other than today is picked so that restoring can be seen to go back to today's
            ' reading.
            f.DateTimePicker1.Value = New Date(2025, 1, 16)
            f.WindowState = FormWindowState.Minimized
            Assert.True(Until(Function() Not f.Visible))
            Assert.True(TrayIcon(f).Visible)
            ' The tray icon must carry the form's own context menu.
            Assert.Same(f.ContextMenu1, TrayIcon(f).ContextMenu)

            ' Mono's Visible stays False after a window that was hidden while minimised comes
            ' back, so the window's state tells that it is restored.
            f.MenuItem1.PerformClick()
            Assert.True(Until(Function() f.WindowState = FormWindowState.Normal))
            Assert.Equal(Today, f.DateTimePicker1.Value.Date)
            Assert.Contains(" reading for day " & DayNumber(Today) & ".", Shown(f))
        End Using
    End Sub

    <Fact>
    Sub PopupShowsTheReadingCutOnOneLineAndItsButtonRestores()
        Using f As frmDevotionHour = OpenMain()
            UseReadings(f, LongReadings(20))
            f.getDevotion(1, "1")
            f.WindowState = FormWindowState.Minimized
            Assert.True(Until(Function() Not f.Visible))
            f.ShowPopup()
            Dim popup As frmPopup = Application.OpenForms.OfType(Of frmPopup)().Last()
            ' Line breaks become spaces and the ends are trimmed. The popup must then show the
            ' first 256 characters followed by an ellipsis, so the reading has to be longer than
            ' 256 characters.
            Dim flat As String = Shown(f).Replace(vbCrLf, " ").Trim()
            Assert.Equal(flat.Substring(0, 256) & "...", popup.Label2.Text)

            Click(popup.CrystalButton1)
            ' The popup's button must close and dispose the popup and bring the main window back.
            Assert.True(popup.IsDisposed)
            Assert.True(Until(Function() f.WindowState = FormWindowState.Normal))
        End Using
    End Sub

    <Fact>
    Sub ContactUsShowsTheAddressWhenNothingOpensMail()
        Using f As frmDevotionHour = OpenMain()
            Dim said As List(Of String) = Messages(Sub() f.MenuItem4.PerformClick())
            ' When no mail program opens, exactly one message must appear, and it must hold the
            ' support address.
            Assert.Contains("support@bluebirdapps.example", Assert.Single(said))
        End Using
    End Sub

    <Fact>
    Sub OptionsOpensTheMenuUnderTheButton()
        Using f As frmDevotionHour = OpenMain()
            Dim under As New List(Of Control)
            ' Each time the menu pops up, the control it opened under is recorded, so the list
            ' shows which button opened it each time.
            AddHandler f.ContextMenu1.Popup, Sub() under.Add(f.ContextMenu1.SourceControl)
            ' The menu's own loop runs until the menu closes, as a click elsewhere closes it.
            Dim openAndClose As Action(Of Action) = Sub(open)
                                                        ' The menu's loop blocks the UI thread, so a second
                                                        ' thread waits 300 ms and posts the non-public Hide
                                                        ' to the form's thread with BeginInvoke. That ends
                                                        ' the loop and lets open return.
                                                        Dim closer As New Threading.Thread(Sub()
                                                                                               Threading.Thread.Sleep(300)
                                                                                               f.BeginInvoke(New MethodInvoker(Sub() GetType(ContextMenu).GetMethod("Hide", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.ContextMenu1, Nothing)))
                                                                                           End Sub)
                                                        closer.Start()
                                                        open()
                                                    End Sub
            openAndClose(Sub() Click(f.CrystalButton5))
            openAndClose(Sub() f.Button3.PerformClick())
            ' The Options button and Button3 must each open the same menu under themselves, in
            ' that order.
            Assert.Equal(New Control() {f.CrystalButton5, f.Button3}, under)
        End Using
    End Sub

    <Fact>
    Sub AboutShowsTheProductJoinsItsLinksAndOkayCloses()
        Using f As frmDevotionHour = OpenMain()
            Dim about As frmAbout = Nothing
            Answering(Sub() f.MenuItem13.PerformClick(), Sub(dialog)
                                                            about = DirectCast(dialog, frmAbout)
                                                            Click(about.CrystalButton1)
                                                        End Sub)
            Assert.Equal("Daily Light", about.lblProduct.Text)
            Assert.Equal(Application.ProductVersion, about.lblVersion.Text)
            Assert.Equal(DialogResult.OK, about.DialogResult)
            ' Mono cannot hand a link to the system's opener, so the test looks for the handler
            ' that would: each link's LinkClicked must reach it.
            Dim key As Object = GetType(LinkLabel).GetField("LinkClickedEvent", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).GetValue(Nothing)
            ' A LinkLabel keeps its handlers in the component's non-public Events list under a
            ' static key. Both are fetched by reflection to find what LinkLabel3's click would
            ' run.
            Dim events As ComponentModel.EventHandlerList = CType(GetType(ComponentModel.Component).GetProperty("Events", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(about.LinkLabel3), ComponentModel.EventHandlerList)
            Assert.Contains(events(key).GetInvocationList(), Function(handler) handler.Method.Name = "linkLabel3_LinkClicked")
        End Using
    End Sub

    ''' <summary>
    ''' What area of c shows on the screen, or, without an area, what c paints of itself.
    ''' </summary>
    Private Shared Function Face(ByVal c As Control, Optional ByVal area As Drawing.Rectangle = Nothing) As Drawing.Bitmap
        ' An omitted area is Rectangle.Empty, so the control draws itself into a bitmap of its own
        ' size. A given area is instead copied from the screen at its place in screen coordinates,
        ' as the user sees it.
        If area.IsEmpty Then
            Dim image As New Drawing.Bitmap(c.Width, c.Height)
            c.DrawToBitmap(image, New Drawing.Rectangle(0, 0, c.Width, c.Height))
            Return image
        End If
        Dim shot As New Drawing.Bitmap(area.Width, area.Height)
        Using g As Drawing.Graphics = Drawing.Graphics.FromImage(shot)
            g.CopyFromScreen(c.PointToScreen(area.Location), Drawing.Point.Empty, area.Size)
        End Using
        Return shot
    End Function

    ''' <summary>
    ''' Compares pixel by pixel over the size of a, so b must be at least as large. Each caller
    ''' passes two images of the same control or area.
    ''' </summary>
    Private Shared Function SameFace(ByVal a As Drawing.Bitmap, ByVal b As Drawing.Bitmap) As Boolean
        For x As Integer = 0 To a.Width - 1
            For y As Integer = 0 To a.Height - 1
                If a.GetPixel(x, y) <> b.GetPixel(x, y) Then Return False
            Next
        Next
        Return True
    End Function

    <Fact>
    Sub ClockRedrawsEachSecondAndButtonsShowHoverAndPressedFaces()
        Using f As frmDevotionHour = OpenMain()
            ' The clock in the top band, as the screen shows it.
            Dim clock As New Drawing.Rectangle(180, 0, 220, 40)
            Dim before As Drawing.Bitmap = Face(f, clock)
            ' Waiting a second and a half makes sure at least one whole second turns over between
            ' the two shots.
            Dim later As Date = Now.AddSeconds(1.5)
            Until(Function() Now > later)
            Assert.False(SameFace(before, Face(f, clock)))

            Dim button As crystalButton = f.CrystalButton1
            Dim normal As Drawing.Bitmap = Face(button)
            ' Calls a protected Control method by name through reflection, so the button reacts as
            ' to mouse input without the pointer moving.
            Dim raise As Action(Of String, EventArgs) = Sub(name, e) GetType(Control).GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(button, {e})
            raise("OnMouseEnter", EventArgs.Empty)
            Dim hover As Drawing.Bitmap = Face(button)
            raise("OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
            Dim pressed As Drawing.Bitmap = Face(button)
            raise("OnMouseLeave", EventArgs.Empty)
            ' The three faces must differ pairwise, and leaving the button must bring back the
            ' normal face.
            Assert.False(SameFace(normal, hover))
            Assert.False(SameFace(normal, pressed))
            Assert.False(SameFace(hover, pressed))
            Assert.True(SameFace(normal, Face(button)))
        End Using
    End Sub

    <Fact>
    Sub ExitEndsTheProgram()
        ' Exit ends the process that it runs in, so the program runs on its own here, and xdotool
        ' clicks Options and picks the menu's last item, Exit.
        Dim options As Drawing.Point
        Using f As frmDevotionHour = OpenMain()
            ' The centre of the Options button, measured on a window of this test, is where
            ' xdotool later clicks relative to the new window.
            options = New Drawing.Point(f.CrystalButton5.Left + f.CrystalButton5.Width \ 2, f.CrystalButton5.Top + f.CrystalButton5.Height \ 2)
        End Using
        Dim program As Process = Process.Start(New ProcessStartInfo("mono", "DailyLight.exe") With {.UseShellExecute = False, .WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory})
        Try
            ' timeout bounds xdotool's search to 20 seconds. --sync waits until a visible window
            ' with exactly that title appears, and the search then prints its id.
            Dim find As Process = Process.Start(New ProcessStartInfo("timeout", "20 xdotool search --sync --onlyvisible --name ""^Daily Light$""") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim window As String = find.StandardOutput.ReadLine()
            Process.Start("xdotool", String.Format("sleep 1 mousemove --window {0} {1} {2} click 1 sleep 1 key Up Return", window, options.X, options.Y)).WaitForExit()
            Assert.True(program.WaitForExit(10000))
        Finally
            ' A program still running is killed so it does not outlive the test.
            If Not program.HasExited Then program.Kill()
        End Try
    End Sub

End Class
