' Loads a file of dated readings from the program's folder once, in the constructor. For a chosen
' date and a morning or evening choice, it cuts that day's part out with regular expressions,
' flattens its line breaks and hands the result to ZBookReader1. CurrentDate is the shared state:
' the date picker, the previous and next day buttons, the tray menu and the radio buttons set or
' read it, then call GetTodaysDevotion, which passes through the Integer/String getDevotion into
' the Date/Boolean one. The reading loaded last is kept in devotionText, which copy, print,
' speech, wave saving and the tray popup all read. Minimizing trades the window for a tray icon,
' and a value under the registry Run key makes the form start minimized with a popup.
Option Explicit On 

Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Runtime.InteropServices

Public Class frmDevotionHour

    ''' <summary>
    ''' Tray icon shown while the form is minimized. ShowNotif replaces it with a new one each time,
    ''' and HideNotif disposes it and sets it to Nothing, so it may be Nothing between those calls.
    ''' </summary>
    Dim nt As New NotifyIcon

    Dim WindowGradientTopR As Integer = 242
    Dim WindowGradientTopG As Integer = 121
    Dim WindowGradientTopB As Integer = 89

    Dim WindowGradientBottomR As Integer = 245
    Dim WindowGradientBottomG As Integer = 139
    Dim WindowGradientBottomB As Integer = 189
    ''' <summary>
    ''' Loaded once in the constructor and stretched over the whole form on every paint.
    ''' </summary>
    Dim imgSky As Bitmap
    Dim animation_stage As Integer = 0

    ''' <summary>
    ''' Index 0 is empty, so Months(dt.Month) maps months 1 to 12 directly. Upper-cased, these names
    ''' form the patterns that must match the day headings in the data file.
    ''' </summary>
    Public Months() As String = {"", "January", "February", "March", _
    "April", "May", "June", "July", "August", "September", "October", _
    "November", "December"}


    Dim StartIndex As Integer = 0
    ''' <summary>
    ''' Set by both session-end handlers just before the process ends.
    ''' </summary>
    Dim bShuttingDown As Boolean = False


    ''' <summary>
    ''' Delimiters for removeTags: everything from lChar through rChar is dropped.
    ''' </summary>
    Dim lChar As Char = "<"
    Dim rChar As Char = ">"

    Dim FirstTime As Boolean = True
    ''' <summary>
    ''' Date whose reading is shown. The day buttons step from it and keep the current time of day
    ''' in it.
    ''' </summary>
    Dim CurrentDate As Date
    Dim TimeOfDay As String
    ''' <summary>
    ''' Refreshed on every load and used to build the default wave file name, for example "January"
    ''' and "16".
    ''' </summary>
    Dim lastDay, lastMonth As String


    ''' <summary>
    ''' The whole data file, kept in memory. Every day search runs against this string.
    ''' </summary>
    Dim dailylightData As String = ""
    ''' <summary>
    ''' Last formatted reading, with CRLF breaks only after its heading and at its end. Popup,
    ''' print, copy and speech all use it.
    ''' </summary>
    Dim devotionText As String

    Public Sub New()
        MyBase.New()

        'This call is required by the Win Form Designer.
        InitializeComponent()
        ' These handlers are on static SystemEvents, and both end the process when the user's
        ' session ends.
        AddHandler Microsoft.Win32.SystemEvents.SessionEnding, AddressOf OnShuttingDown
        AddHandler Microsoft.Win32.SystemEvents.SessionEnded, AddressOf OnShutDown

        ' The data file must be loaded before any reading is requested. Like background.jpg, it is
        ' read from the program's folder, whatever the current directory.
        loadDailyLight()

        ' Double buffering with all painting in WM_PAINT makes the full-form repaint that Timer3
        ' triggers each second draw off-screen first, so the background does not flicker.
        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        Me.SetStyle(ControlStyles.UserPaint, True)
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)

        imgSky = New Bitmap(IO.Path.Combine(Application.StartupPath, "background.jpg"))
        nt.Visible = False
        ' The menu check mirrors whether the Run key currently holds a value under the product
        ' name.
        mnuStartOnWindows.Checked = StartUpMode()

        ' Must exist before any speech menu item is used, since those handlers call
        ' zSpeakHelper.speechobj directly.
        zSpeakHelper.speechobj = New ZSpeak()

        ' From 13:00 on, the evening reading is chosen; at 12:xx morning stays. Setting Checked
        ' raises RadioButton2_CheckedChanged, which loads a reading for CurrentDate, still unset
        ' here; Load later loads today's.
        If Now.Hour > 12 Then
            Me.RadioButton2.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' Reads the whole file in one pass. If the file is missing, the StreamReader constructor
    ''' throws and the form cannot be built.
    ''' </summary>
    Public Sub loadDailyLight()
        Dim sr As New StreamReader(IO.Path.Combine(Application.StartupPath, "dailylight.dat"))
        dailylightData = sr.ReadToEnd()
        sr.Close()


    End Sub

    ''' <summary>
    ''' Cuts one reading out of dailylightData: first the day's section, from its "MONTH day"
    ''' heading to the next day's heading, then the morning or evening part of it. The heading and
    ''' marker lines are stripped, line breaks become spaces, and a new "MONTH day Morning/Evening"
    ''' heading is added. Returns "" when nothing is found.
    ''' </summary>
    Public Function getDevotion(ByVal dt As Date, ByVal morning As Boolean) As String
        Try
            ' The reader is scrolled back to the top so the new text is not shown part-way down.
            ZBookReader1.vScrollBar1.Value = 0
            Dim CurrentMonth As String = Months(dt.Month).ToUpper  '"JANUARY"

            ' Implicit Integer-to-String conversion with no padding, so day 5 gives "5" and the
            ' pattern becomes "MONTH\s5".
            Dim CurrentDay As String = dt.Day ' "16"
            Dim NextDay As String = ""


            'Get the next day. The data holds February 29, so months end as in a leap year (2000).
            If dt.Day = Date.DaysInMonth(2000, dt.Month) Then
                If dt.Month + 1 > 12 Then
                    ' "$" without Multiline matches at the end of the data, so 31 December runs to
                    ' the end of the file.
                    NextDay = "$"
                Else
                    NextDay = Months(dt.Month + 1).ToUpper & "\s1"
                End If
            Else
                ' In VB, & binds more loosely than +, so the day is added first: 16 January gives
                ' "JANUARY\s17", not "JANUARY\s161".
                NextDay = Months(dt.Month).ToUpper & "\s" & dt.Day + 1
            End If


            'This will find the section in the daily light text.
            Dim r As New Regex(CurrentMonth & "\s" & CurrentDay & ".*?" & NextDay, RegexOptions.IgnoreCase Or RegexOptions.Compiled Or RegexOptions.Singleline Or RegexOptions.CultureInvariant)
            ' A failed Match has an empty Value, so ToString gives "" and the day counts as not
            ' found.
            Dim FoundDay As String = r.Match(dailylightData).ToString


            'Found the day. Let's get the output my way.
            If FoundDay.Length > 0 Then
                Dim FoundType As String = ""
                Dim regexString As String = ""
                ' Morning cuts from the heading to the first upper-case "EVENING". Evening takes
                ' everything from the first "EVENING" (IndexOf is case-sensitive) to the end of
                ' the day section, which still ends with the next day's heading.
                If morning Then
                    FoundType = CurrentMonth & " " & CurrentDay
                    NextDay = "EVENING"
                    ' Only the upper-case marker ends the morning; "evening" in its text does not.
                    regexString = FoundType & ".*?(?-i:" & NextDay & ")"
                    'This will find morning
                    r = New Regex(regexString, RegexOptions.IgnoreCase Or RegexOptions.Compiled Or RegexOptions.Singleline Or RegexOptions.CultureInvariant)
                    ' The result still ends with the "EVENING" marker, which the last-line removal
                    ' below drops.
                    FoundDay = r.Match(FoundDay).ToString
                Else
                    'Evening

                    FoundType = "EVENING"
                    'This will find evening
                    FoundDay = FoundDay.Substring(FoundDay.IndexOf(FoundType))

                End If
                ' Clean-up order matters: heading and last line first, then blank runs, then line
                ' breaks to spaces, then the new heading, whose CRLFs must survive.
                If FoundDay.Length > 0 Then
                    'We have to replace stuff.
                    Dim NewText As String = FoundDay

                    ' Removes everything before the first CRLF, which is the old heading line
                    ' (such as "JANUARY 16" or "EVENING"). The CRLF itself is kept. With no CRLF,
                    ' IndexOf gives -1 and Remove throws, which the Catch below turns into "".
                    NewText = NewText.Remove(0, NewText.IndexOf(vbCrLf))

                    ' Drops from the last CRLF to the end, the line holding the closing marker:
                    ' "EVENING" for morning, the next day's heading for evening.
                    NewText = NewText.Remove(NewText.LastIndexOf(vbCrLf), NewText.Length - NewText.LastIndexOf(vbCrLf))

                    ' A single Replace pass is not enough. Five CRLFs become four, then three,
                    ' then two, so the loop runs until no run of three is left.
                    Do Until NewText.IndexOf(vbCrLf & vbCrLf & vbCrLf) < 0
                        NewText = NewText.Replace(vbCrLf & vbCrLf & vbCrLf, vbCrLf & vbCrLf)
                    Loop

                    ' Each remaining break becomes a space. The single pass below turns a double
                    ' space into one, but four spaces only into two.
                    NewText = NewText.Replace(vbCrLf, " ")
                    NewText = NewText.Replace("  ", " ")


                    'Insert the date.
                    If morning Then
                        ' These two CRLFs and the two appended on return are the only line breaks
                        ' left in the result.
                        NewText = NewText.Insert(0, CurrentMonth & " " & CurrentDay & " Morning" & vbCrLf & vbCrLf)
                    Else
                        NewText = NewText.Insert(0, CurrentMonth & " " & CurrentDay & " Evening" & vbCrLf & vbCrLf)
                    End If

                    Return NewText & vbCrLf & vbCrLf

                Else
                    'can't find for MORNING/EVENING
                    Return ""
                End If
            Else
                'can't find day.
                Return ""
            End If

        Catch ex As Exception
            ' A day section that cannot be cut, such as one without its marker, counts as not found.
            Console.WriteLine(ex.Message & ex.StackTrace)
            Return ""
        End Try

    End Function

    Private Sub frmDevotionHour_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Called before the first reading is loaded or shown.
        Call velnedexColors.InitColors()

        CurrentDate = Now
        Dim bRet As Boolean = GetTodaysDevotion()
        If bRet = False Then
            MsgBox("Cannot find today's date.", MsgBoxStyle.OKOnly Or MsgBoxStyle.Critical)
        End If

        ' When starting with Windows, minimizing raises Resize, whose handler hides the form
        ' behind the tray icon. The popup then shows the start of the reading just loaded, so the
        ' load must come first.
        If mnuStartOnWindows.Checked Then
            Me.WindowState = FormWindowState.Minimized
            ShowPopup()
        Else
            Me.Show()
        End If

    End Sub

    Private Sub MenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        Me.Close()

    End Sub

    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs)
        On Error Resume Next
        Select Case e.Button.ImageIndex
            Case 0
            Case 1
            Case 2

            Case 3
            Case 4

        End Select

    End Sub

    ''' <summary>
    ''' Loads the reading for MonthIndex and DayNumber in the year of DateTimePicker1, morning or
    ''' evening by RadioButton1. Returns True whenever it completes; a reading that is not found
    ''' shows as empty text.
    ''' </summary>
    Public Function getDevotion(ByVal MonthIndex As Integer, ByVal DayNumber As String) As Boolean
        ' The mixed-case month name is kept for the wave file name, not the upper-case search
        ' form.
        lastMonth = Months(MonthIndex)
        lastDay = DayNumber

        If RadioButton1.Checked Then

            ' The year comes from the picker, not CurrentDate. MonthIndex and DayNumber must form
            ' a valid date in that year, or Integer.Parse or New Date throws out of this method.
            devotionText = Me.getDevotion(New Date(DateTimePicker1.Value.Year, MonthIndex, Integer.Parse(DayNumber)), True)
        Else
            devotionText = Me.getDevotion(New Date(DateTimePicker1.Value.Year, MonthIndex, Integer.Parse(DayNumber)), False)

        End If

        ' ZBookReader1 receives " \n " wherever the text had a CRLF.
        ZBookReader1.SetText(devotionText.Replace(vbCrLf, " \n "))
        Me.Invalidate()

        Return True

    End Function


    ''' <summary>
    ''' Despite its name, loads the reading for CurrentDate, so callers set CurrentDate first to
    ''' choose the day.
    ''' </summary>
    Public Function GetTodaysDevotion() As Boolean
        Dim dayNum As String = CurrentDate.Day.ToString
        Return getDevotion(CurrentDate.Month, dayNum)
    End Function

    Private Sub ToolBar2_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs)


        Select Case e.Button.ImageIndex
            Case 1
            Case 0
            Case 4
                CurrentDate = Now
                Dim bRet As Boolean = GetTodaysDevotion()
                If bRet = False Then
                    MsgBox("Cannot find today's date.", MsgBoxStyle.OKOnly Or MsgBoxStyle.Critical)
                End If
            Case 2

        End Select
    End Sub

    Private Sub frmDevotionHour_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        e.Graphics.Clear(Color.White)
        ' The background is stretched to the form's full size, distorting it if the form's
        ' proportions differ from the image's.
        e.Graphics.DrawImage(imgSky, 0, 0, Me.Width, Me.Height)

        Dim TopRect As New Rectangle(0, 0, Me.Width, 40)
        ' Translucent dark band over the top 40 pixels, slightly darker at the left.
        e.Graphics.FillRectangle(New Drawing2D.LinearGradientBrush(TopRect, Color.FromArgb(55, Color.Black), Color.FromArgb(40, Color.Black), Drawing2D.LinearGradientMode.Horizontal), TopRect)

        ' A faint horizontal line every 4 pixels from the top to the bottom edge.
        For i As Integer = TopRect.Top To Me.Height - 1 Step 4
            e.Graphics.DrawLine(New Pen(Color.FromArgb(25, 0, 0, 0), 1), 0, i, Me.Width, i)
        Next


        Dim rect1 As New Rectangle(25, 45, Me.Width, 40)
        Dim itemBrush As New Drawing2D.LinearGradientBrush(rect1, Color.Yellow, Color.White, 180, True)

        ' The black copy drawn 4 pixels down and right acts as a shadow under the gradient title
        ' drawn next.
        e.Graphics.DrawString(Application.ProductName, New Font("Tahoma", 25, FontStyle.Bold), Brushes.Black, 29, 49)
        e.Graphics.DrawString(Application.ProductName, New Font("Tahoma", 25, FontStyle.Bold), itemBrush, 25, 45)

        ' Same shadow effect with a 2-pixel offset.
        e.Graphics.DrawString("Welcome to Our Daily Light.", New Font("Tahoma", 12), Brushes.Black, 37, 87)
        e.Graphics.DrawString("Welcome to Our Daily Light.", New Font("Tahoma", 12), Brushes.White, 35, 85)

        ' This is a 12-hour clock without zero padding, so 14:05:09 shows as "2:5:9 PM", noon as
        ' 12 PM and midnight as 12 AM. Timer3 redraws it every second.
        If Now.Hour >= 12 Then
            e.Graphics.DrawString(((Now.Hour + 11) Mod 12 + 1).ToString & ":" & Now.Minute.ToString & ":" & Now.Second.ToString & " PM", New Font("Tahoma", 20, FontStyle.Bold), New SolidBrush(Color.FromArgb(200, Color.Black)), 180, 5)
        Else
            e.Graphics.DrawString(((Now.Hour + 11) Mod 12 + 1).ToString & ":" & Now.Minute.ToString & ":" & Now.Second.ToString & " AM", New Font("Tahoma", 20, FontStyle.Bold), New SolidBrush(Color.FromArgb(200, Color.Black)), 180, 5)
        End If

    End Sub


    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        StartIndex += 450
        Me.Invalidate()
    End Sub

    Private Sub LinkLabel3_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        StartIndex -= 450
        If StartIndex < 0 Then
            StartIndex = 0
        End If
        Me.Invalidate()

    End Sub

    Private Sub LinkLabel1_LinkClicked_1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Try
            System.Diagnostics.Process.Start("http://www.bluebirdapps.example")
        Catch ex As Exception

        End Try

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


    ''' <summary>
    ''' The tray icon is hidden first, because End stops the process at once without closing the
    ''' form, and a visible icon could otherwise stay in the notification area.
    ''' </summary>
    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        Try
            HideNotif()
            End
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Restores from the tray and resets to today. Setting the picker raises ValueChanged, which
    ''' loads too, when the value changes; GetTodaysDevotion then loads again with the same
    ''' CurrentDate.
    ''' </summary>
    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        HideNotif()
        Me.Visible = True
        CurrentDate = Now
        DateTimePicker1.Value = CurrentDate
        Me.WindowState = FormWindowState.Normal
        Dim bRet As Boolean = GetTodaysDevotion()
        If bRet = False Then
            MsgBox("Cannot find today's date.", MsgBoxStyle.OKOnly Or MsgBoxStyle.Critical)
        End If


    End Sub

    Private Sub frmDevotionHour_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If bShuttingDown Then
        Else
        End If

    End Sub

    ''' <summary>
    ''' Minimizing hides the form entirely, leaving the tray icon with ContextMenu1 as the way back.
    ''' </summary>
    Private Sub frmDevotionHour_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        If Me.WindowState = FormWindowState.Minimized Then
            ShowNotif()
            Me.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Disposing any earlier icon first means at most one tray icon exists.
    ''' </summary>
    Public Sub ShowNotif()
        HideNotif()
        nt = New NotifyIcon()
        nt.Icon = Me.Icon
        nt.ContextMenu = Me.ContextMenu1

        nt.Text = Me.Text
        nt.Visible = True

    End Sub
    ''' <summary>
    ''' Safe to call when nt is already Nothing. Afterwards nt is Nothing, so code that touches nt
    ''' later must allow for that.
    ''' </summary>
    Public Sub HideNotif()
        Try
            If Not IsNothing(nt) Then
                nt.Visible = False
                nt.Dispose()
                nt = Nothing
            End If
        Catch ex As Exception
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Takes the day from the picker's value, so the date order it shows does not matter.
    ''' </summary>
    Private Sub DateTimePicker1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker1.ValueChanged
        CurrentDate = DateTimePicker1.Value

        ' CurrentDate is updated first, so the day buttons step from the picked date.
        getDevotion(DateTimePicker1.Value.Month, DateTimePicker1.Value.Day.ToString)
    End Sub

    ''' <summary>
    ''' Shows a small summary form built from devotionText, so a reading must already be loaded, as
    ''' Load does before calling this.
    ''' </summary>
    Public Sub ShowPopup()

        Dim frm As New frmPopup
        ' Every kind of line break and tab becomes a space, so the label shows one run of text.
        frm.Label2.Text = devotionText.Replace(vbCrLf, " ").Replace(vbCr, " ").Replace(vbFormFeed, " ").Replace(vbLf, " ").Replace(vbCrLf, " ").Replace(vbTab, " ").Trim().TrimEnd().TrimStart()
        ' Longer text is cut to 256 characters plus "...", so at most 259 characters are shown.
        If frm.Label2.Text.Length > 256 Then
            frm.Label2.Text = frm.Label2.Text.Substring(0, 256) & "..."
        End If
        ' Right-aligned to the working area, with its top edge at the working area's bottom edge.
        frm.Location = New Point(SystemInformation.WorkingArea.Width - frm.Width, SystemInformation.WorkingArea.Height)

        frm.fOwner = Me

        frm.Show()
    End Sub



    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        Try
            System.Diagnostics.Process.Start("http://www.bluebirdapps.example")
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' The menu check is flipped first, and its new state is what gets written to the registry.
    ''' </summary>
    Private Sub mnuStartOnWindows_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuStartOnWindows.Click
        Me.mnuStartOnWindows.Checked = Not mnuStartOnWindows.Checked

        SetStartUpMode(mnuStartOnWindows.Checked)
    End Sub

    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        Try

            System.Diagnostics.Process.Start("mailto:support@bluebirdapps.example")
        Catch ex As Exception
            MsgBox("You can email us at support@bluebirdapps.example")
        End Try
    End Sub
    ''' <summary>
    ''' True only when the per-user Run key holds a value named after the product. A missing key or
    ''' any error gives False.
    ''' </summary>
    Public Function StartUpMode() As Boolean
        Try
            Dim Key As Microsoft.Win32.RegistryKey
            Key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run", False)
            If Not IsNothing(Key) Then
                Using Key
                    If Not IsNothing(Key.GetValue(Application.ProductName)) Then
                        Return True
                    Else
                        Return False
                    End If
                End Using
            Else
                Return False
            End If

        Catch ex As Exception
            Return False
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Adding stores the executable path with any ".locked" text removed. Removing a value that is
    ''' not there makes DeleteValue throw, which the empty Catch absorbs.
    ''' </summary>
    Public Sub SetStartUpMode(ByVal StartWhenWindowsStarts As Boolean)
        Try
            If StartWhenWindowsStarts Then
                Dim Key As Microsoft.Win32.RegistryKey
                Key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run", True)
                If Not IsNothing(Key) Then
                    Using Key
                        Key.SetValue(Application.ProductName, Application.ExecutablePath.Replace(".locked", ""))
                    End Using

                End If

            Else
                Dim Key As Microsoft.Win32.RegistryKey
                Key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run", True)
                If Not IsNothing(Key) Then
                    Using Key
                        Key.DeleteValue(Application.ProductName)
                    End Using
                End If

            End If
        Catch ex As Exception
        Finally
        End Try
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        ' Opens the menu just below the button's bottom edge.
        ContextMenu1.Show(Button3, New Point(0, Button3.Height))

    End Sub

    Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
        Try
            ' Opens the file with whatever program the system associates with it. Any failure
            ' shows the message.
            System.Diagnostics.Process.Start(Application.StartupPath & "\Daily Light.pdf")
        Catch ex As Exception
            MsgBox("Help file not found.")
        End Try

    End Sub

    ''' <summary>
    ''' Polls whether the runtime has started shutting down, and ends the process once it has.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try

            If Environment.HasShutdownStarted Then
                End

            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub opEve_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Me.Invalidate()
    End Sub

    Private Sub opMorn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Invalidate()
    End Sub

    Private Sub opEve_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub opMorn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub opEve_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim bRet As Boolean = GetTodaysDevotion()
        If bRet = False Then
            MsgBox("Cannot find today's date.", MsgBoxStyle.OKOnly Or MsgBoxStyle.Critical)
        End If
    End Sub

    Private Sub opMorn_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim bRet As Boolean = GetTodaysDevotion()
        If bRet = False Then
            MsgBox("Cannot find today's date.", MsgBoxStyle.OKOnly Or MsgBoxStyle.Critical)
        End If
    End Sub

    Private Sub MenuItem11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem11.Click

        Dim frmso As New frmSpeechOptions
        frmso.ShowDialog()

    End Sub

    Private Sub MenuItem9_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem9.Click
        ' Speaks the whole reading, including the inserted date heading.
        zSpeakHelper.speechobj.StartSpeech(devotionText)
    End Sub
    Private Sub MenuItem12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem12.Click
        zSpeakHelper.speechobj.StopSpeech()
    End Sub
    Private Sub MenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem10.Click

        Dim save As New SaveFileDialog()
        save.Filter = ".wav sound|*.wav"
        save.FileName = Me.Text
        ' Example: with the form's title text followed by "January" and "16", the proposed name is
        ' that title plus "January16".
        save.FileName &= lastMonth & lastDay

        Dim ret As DialogResult = save.ShowDialog()

        'If the user chooses to save...
        If ret = Windows.Forms.DialogResult.OK Then
            If zSpeakHelper.speechobj.SpeakToFile(save.FileName, devotionText, False) Then
                ' GetFileName is applied to the name plus the message. The last separator is still
                ' in the path, so "C:\a\x.wav was saved!" shows "x.wav was saved!".
                MsgBox(Path.GetFileName(save.FileName & " was saved!"))
            Else
                MsgBox("Error saving " & Path.GetFileName(save.FileName))
            End If

        End If

    End Sub

    Private Sub MenuItem13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem13.Click
        Dim frmAbout As New frmAbout
        frmAbout.ShowDialog()

    End Sub

    ''' <summary>
    ''' On Error Resume Next keeps the shutdown going even when nt is already Nothing. End then
    ''' stops the process without further events.
    ''' </summary>
    Public Sub OnShuttingDown(ByVal sender As Object, ByVal e As Microsoft.Win32.SessionEndingEventArgs)
        On Error Resume Next
        bShuttingDown = True
        nt.Visible = False
        nt = Nothing
        Me.Dispose()
        End

    End Sub
    Public Sub OnShutDown(ByVal sender As Object, ByVal e As Microsoft.Win32.SessionEndedEventArgs)
        On Error Resume Next
        bShuttingDown = True
        nt.Visible = False
        nt = Nothing
        Me.Dispose()
        End

    End Sub

    ''' <summary>
    ''' Copies only characters outside lChar and rChar. "a&lt;b&gt;c" gives "ac", a lone rChar is
    ''' dropped, and an unclosed lChar drops everything after it.
    ''' </summary>
    Private Function removeTags(ByVal data As String) As String
        Try
            Dim r As New System.Text.StringBuilder()
            Dim inOpen As Boolean = False
            For i As Integer = 0 To data.Length - 1
                If data(i).Equals(lChar) Then
                    inOpen = True
                ElseIf data(i).Equals(rChar) Then
                    inOpen = False
                ElseIf (Not inOpen) Then
                    r.Append(data(i))
                End If
            Next
            Return r.ToString()
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function
    Private Sub CrystalButton5_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CrystalButton5.Load

    End Sub

    Private Sub CrystalButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CrystalButton5.Click
        ' Shows the menu below the clicked button, with the sender used as the control it is
        ' anchored to.
        ContextMenu1.Show(sender, New Point(0, CrystalButton5.Height))
    End Sub

    ''' <summary>
    ''' A new PrintDocument and handler are created on each call. pd_PrintPage never sets
    ''' HasMorePages, so only one page prints, and text that does not fit its box is cut off.
    ''' </summary>
    Sub printDevotion()
        Dim printDlg As New PrintDialog()
        Dim printDoc As New System.Drawing.Printing.PrintDocument()
        AddHandler printDoc.PrintPage, AddressOf Me.pd_PrintPage

        printDlg.Document = printDoc
        printDlg.AllowPrintToFile = True
        printDlg.AllowSelection = False
        printDlg.AllowSomePages = False

        If printDlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            printDoc.PrinterSettings = printDlg.PrinterSettings
            printDoc.Print()
        End If
    End Sub

    Private Sub pd_PrintPage(ByVal sender As Object, _
        ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
        Try
            ' Clear the page and draw the text.
            ev.Graphics.Clear(Color.White)

            Dim topFont As New Font("Arial", 20, FontStyle.Bold)

            ev.Graphics.DrawString(Me.Text, topFont, _
                Brushes.Black, ev.MarginBounds.Left, _
                ev.MarginBounds.Top)

            Dim font As New Font("Arial", 10, FontStyle.Bold)

            Dim drawFormat As New StringFormat()
            drawFormat.Alignment = StringAlignment.Near
            drawFormat.LineAlignment = StringAlignment.Near

            ' The body box is inset 25 on each side: with Left 100 and Right 750, it runs from 125
            ' to 725. Its bottom ends 10 above the bottom margin.
            ev.Graphics.DrawString(Me.devotionText, font, _
                Brushes.Black, _
                New RectangleF(ev.MarginBounds.Left + 25, ev.MarginBounds.Top + topFont.Height + 10, ev.MarginBounds.Right - (ev.MarginBounds.Left + 50), ev.MarginBounds.Height - (topFont.Height + 20)), _
                drawFormat)

            Dim bottomFont As New Font("Arial", 8, FontStyle.Regular)
            drawFormat.Alignment = StringAlignment.Far
            drawFormat.LineAlignment = StringAlignment.Far
            ' The footer is right-aligned in a 12-high box starting 10 above the bottom margin,
            ' ending 50 short of the right margin.
            ev.Graphics.DrawString("Daily Light www.bluebirdapps.example", bottomFont, _
                Brushes.Black, _
                New RectangleF(ev.MarginBounds.Left, _
                ev.MarginBounds.Bottom - 10, _
                ev.MarginBounds.Right - _
                    (ev.MarginBounds.Left + 50), 12), _
                drawFormat)

        Catch ex As Exception
            ' Cancelling stops the print job after the message.
            ev.Cancel = True
            MsgBox("Cannot print page:" & vbCrLf & ex.Message)
        End Try
    End Sub

    Private Sub CrystalButton1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CrystalButton1.Load

    End Sub

    Private Sub CrystalButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CrystalButton1.Click
        printDevotion()

    End Sub

    Private Sub MenuItem15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem15.Click
        printDevotion()
    End Sub

    ''' <summary>
    ''' Both radio handlers reload, and each reload reads RadioButton1.Checked at that moment to
    ''' choose morning or evening.
    ''' </summary>
    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        GetTodaysDevotion()

    End Sub



    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        GetTodaysDevotion()
    End Sub

    Private Sub CrystalButton4_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CrystalButton4.Load

    End Sub

    Private Sub CrystalButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CrystalButton4.Click
        Dim yr As Integer = CurrentDate.Year
        Dim mon As Integer = CurrentDate.Month
        Dim day As Integer = CurrentDate.Day + 1
        ' Example: from 31 December 2023, day 32 exceeds 31, so it rolls to 1 January 2024.
        ' Setting the picker also raises ValueChanged, which loads the reading.
        If day > Date.DaysInMonth(yr, mon) Then
            day = 1

            mon = mon + 1

            If mon > 12 Then
                mon = 1
                yr = yr + 1
            End If

        End If

        CurrentDate = New Date(yr, mon, day, Now.Hour, Now.Minute, Now.Second)
        DateTimePicker1.Value = CurrentDate

        Dim bRet As Boolean = GetTodaysDevotion()
        If bRet = False Then
            MsgBox("Cannot find today's date.", MsgBoxStyle.OKOnly Or MsgBoxStyle.Critical)
        End If

    End Sub

    Private Sub CrystalButton3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CrystalButton3.Load

    End Sub

    Private Sub CrystalButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CrystalButton3.Click
        Dim yr As Integer = CurrentDate.Year
        Dim mon As Integer = CurrentDate.Month
        Dim day As Integer = CurrentDate.Day - 1
        ' Example: from 1 March 2024, it steps to 29 February 2024. From 1 January it steps to 31
        ' December of the year before.
        If day < 1 Then
            mon = mon - 1
            If mon < 1 Then
                mon = 12
                yr = yr - 1

            End If
            day = Date.DaysInMonth(yr, mon)

        End If

        CurrentDate = New Date(yr, mon, day, Now.Hour, Now.Minute, Now.Second)
        DateTimePicker1.Value = CurrentDate

        Dim bRet As Boolean = GetTodaysDevotion()
        If bRet = False Then
            MsgBox("Cannot find today's date.", MsgBoxStyle.OKOnly Or MsgBoxStyle.Critical)
        End If

    End Sub

    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        ' The clock in Paint shows seconds, so the whole form is redrawn on each tick.
        Me.Invalidate()

    End Sub

    Private Sub CrystalButton2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub CrystalButton2_Load_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CrystalButton2.Load

    End Sub

    Private Sub CrystalButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CrystalButton2.Click
        ' The True argument keeps the text on the clipboard after the program exits.
        Clipboard.SetDataObject(Me.devotionText, True)
        MsgBox("Devotion copied to the clipboard. Now you can paste it anywhere you want.", MsgBoxStyle.Information)


    End Sub

End Class
