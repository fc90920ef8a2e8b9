Imports System.Globalization

''' <summary>
''' getDevotion cuts each day's morning and evening reading out of dailylight.dat.
''' </summary>
<Collection("Display")>
Public Class ReadingsTests

    <Fact>
    Sub EveryDayHasItsOwnMorningAndEvening()
        Using f As frmDevotionHour = OpenMain()
            For day As Integer = 1 To 366
                Dim d As Date = New Date(2024, 1, 1).AddDays(day - 1)
                Dim heading As String = d.ToString("MMMM", CultureInfo.InvariantCulture).ToUpper() & " " & d.Day
                For Each part As String In {"Morning", "Evening"}
                    ' The reading's own line break before the next heading becomes a space.
                    Assert.Matches("^" & heading & " " & part & "\r\n\r\n " & part & " reading for day " & day & "\. ?\r\n\r\n$", f.getDevotion(d, part = "Morning"))
                Next
            Next
            ' In a common year February 28's evening still ends where February 29 begins.
            Assert.Matches("^FEBRUARY 28 Evening\r\n\r\n Evening reading for day 59\. \r\n\r\n$", f.getDevotion(New Date(2025, 2, 28), False))
        End Using
    End Sub

    <Fact>
    Sub OnlyTheUpperCaseMarkerEndsTheMorningAndADayWithoutItShowsNothing()
        Using f As frmDevotionHour = OpenMain()
            UseReadings(f, "JANUARY 1" & vbCrLf & "Walk in the light this evening." & vbCrLf & "EVENING" & vbCrLf & "Rest." & vbCrLf & vbCrLf &
                           "JANUARY 2" & vbCrLf & "Evening has no marker here." & vbCrLf & vbCrLf & "JANUARY 3" & vbCrLf)
            f.RadioButton1.Checked = True
            f.getDevotion(1, "1")
            Assert.Equal("JANUARY 1 Morning" & vbCrLf & vbCrLf & " Walk in the light this evening." & vbCrLf & vbCrLf, Shown(f))
            f.RadioButton2.Checked = True
            f.getDevotion(1, "2")
            Assert.Equal("", Shown(f))
        End Using
    End Sub

End Class
