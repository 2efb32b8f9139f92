''' <summary>
''' Checks the stamp text that ReturnDateTime builds for each format, through Stamp, which sets the
''' options on Form1 and closes any message box. Created formats read the file's creation time.
''' Taken formats read the camera date in taken.jpg, or a file time when there is none. Now formats
''' read the clock. UK order is day/month/year and US order month/day/year, with an optional weekday
''' before the date and am/pm after the time.
''' </summary>
Public Class ReturnDateTimeTests

    ' Camera taken-date (EXIF 36867) "2020:12:25 14:30:05", a Friday.
    Private ReadOnly photo As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "taken.jpg")

    <Fact>
    Public Sub ADayOf31IsReadAsADay()
        ' Day 31 cannot be a month, so a swapped day and month would show here.
        Dim path As String = MakeImage("day31.png", New Date(2020, 12, 31, 10, 20, 30))

        Assert.Equal("31/12/2020", Stamp(path, "Date Created", False, False, False))
        Assert.Equal("12/31/2020", Stamp(path, "Date Created", True, False, False))
        ' With Day, the three-letter weekday goes first; 31 Dec 2020 was a Thursday.
        Assert.Equal("Thu 31/12/2020 10:20:30", Stamp(path, "Date and Time Created", False, True, False))
        Assert.Equal("10:20:30 12/31/2020", Stamp(path, "Time and Date Created", True, False, False))
    End Sub

    <Fact>
    Public Sub DateTakenWithTheWeekdayReadsTheCameraDate()
        Assert.Equal("Fri 25/12/2020", Stamp(photo, "Date Taken", False, True, False))
        Assert.Equal("Fri 12/25/2020", Stamp(photo, "Date Taken", True, True, False))
    End Sub

    <Fact>
    Public Sub TakenDateAndTimeTakeTheTimeFromTheCameraText()
        Assert.Equal("25/12/2020 14:30:05", Stamp(photo, "Date and Time Taken", False, False, False))
        Assert.Equal("14:30:05 12/25/2020", Stamp(photo, "Time and Date Taken", True, False, False))
    End Sub

    <Fact>
    Public Sub AnImageWithoutACameraDateTakesItsFileTime()
        Dim path As String = MakeImage("nocamera.png", New Date(2020, 12, 25, 14, 30, 5))

        ' A PNG with no camera date falls back to its file time, and am/pm is appended after
        ' 14:30:05.
        Assert.Equal("25/12/2020 14:30:05 pm", Stamp(path, "Date and Time Taken", False, False, True))
    End Sub

    <Fact>
    Public Sub FileDatesReadTheSameInAMonthFirstCulture()
        Dim path As String = MakeImage("monthfirst.png", New Date(2020, 12, 25, 14, 30, 5))
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' Under en-US, which puts the month first, 25 must still be read as the day and the UK
        ' order kept.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")
        Try
            Assert.Equal("Fri 25/12/2020 14:30:05 PM", Stamp(path, "Date and Time Created", False, True, True))
            Assert.Equal("Fri 25/12/2020", Stamp(path, "Date Created", False, True, False))
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub

    <Fact>
    Public Sub NowFormatsKeepTheUSOrderWithWeekdayOrAmPm()
        ' The date has no zero padding, the same as the stamp.
        Dim usdate As String = Today.Month & "/" & Today.Day & "/" & Today.Year

        ' Only the date end is checked, because the time changes between calls.
        Assert.StartsWith(Today.ToString("ddd ") & usdate & " ", Stamp(photo, "Date and Time Now", True, True, False))
        Assert.StartsWith(usdate & " ", Stamp(photo, "Date and Time Now", True, False, True))
        Assert.EndsWith(" " & Today.ToString("ddd ") & usdate, Stamp(photo, "Time and Date Now", True, True, True))
        Assert.EndsWith(" " & usdate, Stamp(photo, "Time and Date Now", True, False, True))
    End Sub

End Class
