Imports System.Collections.Generic
Imports System.IO
Imports System.Reflection

''' <summary>
''' Drives the program's windows as a user would: builds and loads them, clicks, answers the
''' dialogs that a handler opens, and reads the reading on show.
''' </summary>
Module Ui

    ''' <summary>
    ''' Builds and loads the main window as Module1 does, with folder, when given, as the current
    ''' folder, as a start from the Run key may have it.
    ''' </summary>
    Function OpenMain(Optional ByVal folder As String = Nothing) As frmDevotionHour
        Dim here As String = Directory.GetCurrentDirectory()
        If folder IsNot Nothing Then Directory.SetCurrentDirectory(folder)
        Try
            Dim f As New frmDevotionHour
            f.Show()
            ' The window manager maps the window before it takes requests such as minimising.
            For i As Integer = 1 To 10
                Application.DoEvents()
                Threading.Thread.Sleep(20)
            Next
            Return f
        Finally
            Directory.SetCurrentDirectory(here)
        End Try
    End Function

    ''' <summary>
    ''' Puts readings in place of those that f read from dailylight.dat.
    ''' </summary>
    Sub UseReadings(ByVal f As frmDevotionHour, ByVal readings As String)
        GetType(frmDevotionHour).GetField("dailylightData", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(f, readings)
    End Sub

    ''' <summary>
    ''' Readings whose January 1 and 2 each hold words long words.
    ''' </summary>
    Function LongReadings(ByVal words As Integer) As String
        Dim text As String = String.Join(" ", Enumerable.Repeat(New String("W"c, 30), words))
        Dim day As String = "JANUARY {0}" & vbCrLf & text & vbCrLf & "EVENING" & vbCrLf & text & vbCrLf & vbCrLf
        Return String.Format(day, 1) & String.Format(day, 2)
    End Function

    ''' <summary>
    ''' Runs action with a program of that name, made of the shell script's lines, first on the
    ''' PATH; action gets the program's folder.
    ''' </summary>
    Sub WithProgram(ByVal name As String, ByVal script As String, ByVal action As Action(Of String))
        Dim bin As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(bin)
        File.WriteAllText(Path.Combine(bin, name), "#!/bin/sh" & vbLf & script & vbLf)
        Process.Start("chmod", "+x """ & Path.Combine(bin, name) & """").WaitForExit()
        Dim searched As String = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", bin & ":" & searched)
        Try
            action(bin)
        Finally
            Environment.SetEnvironmentVariable("PATH", searched)
        End Try
    End Sub

    Function Shown(ByVal f As frmDevotionHour) As String
        Return CStr(GetType(frmDevotionHour).GetField("devotionText", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))
    End Function

    ''' <summary>
    ''' The day's place in the data file, which numbers its readings through a leap year.
    ''' </summary>
    Function DayNumber(ByVal d As Date) As Integer
        Return New Date(2024, d.Month, d.Day).DayOfYear
    End Function

    ''' <summary>
    ''' Lets the window system deliver its events until done holds, for three seconds or the
    ''' seconds given at most.
    ''' </summary>
    Function Until(ByVal done As Func(Of Boolean), Optional ByVal seconds As Integer = 3) As Boolean
        Dim limit As Date = Now.AddSeconds(seconds)
        Do Until done() OrElse Now > limit
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Return done()
    End Function

    ''' <summary>
    ''' Raises a control's Click as a mouse click on it does.
    ''' </summary>
    Sub Click(ByVal c As Control)
        Using mouse As New Mouse
            mouse.Press(c)
        End Using
    End Sub

    Private Class Mouse
        Inherits Control
        Sub Press(ByVal c As Control)
            InvokeOnClick(c, EventArgs.Empty)
        End Sub
    End Class

    ''' <summary>
    ''' Runs action and hands each modal window it opens to answer, which closes it. A window
    ''' still open two seconds later is closed, so that a test fails rather than hangs. Returns the
    ''' windows in the order they opened.
    ''' </summary>
    Function Answering(ByVal action As Action, ByVal answer As Action(Of Form)) As List(Of Form)
        Dim seen As New List(Of Form)
        Dim ticks As New Dictionary(Of Form, Integer)
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each f As Form In New ArrayList(Application.OpenForms)
                                   If Not f.Modal Then Continue For
                                   If Not ticks.ContainsKey(f) Then
                                       ticks(f) = 0
                                       seen.Add(f)
                                       answer(f)
                                   Else
                                       ticks(f) += 1
                                       If ticks(f) = 20 Then f.Close()
                                   End If
                               Next
                           End Sub
        t.Start()
        Try
            action()
        Finally
            t.Dispose()
        End Try
        Return seen
    End Function

    Function Descendants(ByVal c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control)().SelectMany(Function(child) Descendants(child).Prepend(child))
    End Function

    ''' <summary>
    ''' Runs action, closing the message boxes it shows, and returns their texts.
    ''' </summary>
    Function Messages(ByVal action As Action) As List(Of String)
        Return Answering(action, Sub(box) box.Close()).ConvertAll(AddressOf MessageText)
    End Function

    Function MessageText(ByVal box As Form) As String
        ' Mono's message box keeps its text in the field msgbox_text.
        Return CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box))
    End Function

End Module
