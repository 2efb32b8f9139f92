Imports System.Drawing.Imaging

Public Class Form1Tests

    ''' <summary>
    ''' xUnit makes a new instance for each test, so every test rewrites this 60x40 white PNG with
    ''' its file times set to 3 Nov 2026 09:05:07.
    ''' </summary>
    Private ReadOnly photo As String = MakeImage("form1test.png", New Date(2026, 11, 3, 9, 5, 7))

    <Fact>
    Public Sub OpenShowsTheImageWithTheDemoTextAndPreviewsItsDate()
        ' The options are set while imagename is Nothing, so the preview only runs once OpenImage
        ' calls it.
        ChooseStamp("Date and Time Created", False, False, False)

        MainWindow.OpenImage(photo)

        Assert.Equal(photo, imagename)
        Dim shown As Bitmap = CType(MainWindow.PictureBox1.Image, Bitmap)
        Assert.Equal(New Size(60, 40), shown.Size)
        ' MakeImage leaves every pixel white, so any pixel of another colour was drawn by the demo
        ' text.
        Dim drawn As Integer = 0
        For x As Integer = 0 To shown.Width - 1
            For y As Integer = 0 To shown.Height - 1
                If shown.GetPixel(x, y).ToArgb() <> Color.White.ToArgb() Then drawn += 1
            Next
        Next
        Assert.True(drawn > 0, "no demo text drawn")
        Assert.True(Preview.Visible)
        ' UK order gives day/month/year with no leading zeros on the date but a two-digit time:
        ' 3/11/2026 09:05:07.
        Assert.Equal("3/11/2026 09:05:07", Preview.Label1.Text)
    End Sub

    <Fact>
    Public Sub OpenRefusesAnUnsupportedTypeAndChangesNothing()
        ChooseStamp("Date Created", False, False, False)
        MainWindow.OpenImage(photo)
        Dim shown As Image = MainWindow.PictureBox1.Image
        Dim text As String = IO.Path.Combine(IO.Path.GetTempPath(), "notes.txt")
        IO.File.WriteAllText(text, "not an image")

        ' The refusal shows a message box; the closer shuts it and keeps its caption, which proves
        ' the refusal path ran.
        Using box As New MessageBoxCloser()
            MainWindow.OpenImage(text)
            Assert.Equal("Open", box.Caption)
        End Using

        Assert.Equal(photo, imagename)
        ' The very same Image object is still shown, so nothing was redrawn.
        Assert.Same(shown, MainWindow.PictureBox1.Image)
    End Sub

    <Fact>
    Public Sub ChangingAnyStampOptionOrTheColourRefreshesThePreview()
        ChooseStamp("Date and Time Created", False, False, False)
        MainWindow.OpenImage(photo)

        ' Setting MyColor raises no event; the combo change on the next line makes the refresh
        ' that picks up red.
        MyColor = Color.Red
        MainWindow.FormatComboBox.SelectedItem = "Date Created"
        Assert.Equal("3/11/2026", Preview.Label1.Text)
        Assert.Equal(Color.Red, Preview.Label1.ForeColor)

        MainWindow.DateFormatUSRadioButton.Checked = True
        ' Month first once US is chosen: 11/3/2026.
        Assert.Equal("11/3/2026", Preview.Label1.Text)
        MainWindow.DayCheckBox.Checked = True
        Assert.Equal("Tue 11/3/2026", Preview.Label1.Text)
        MainWindow.FormatComboBox.SelectedItem = "Time Created"
        MainWindow.AMPMCheckBox.Checked = True
        ' AM/PM appends " am" after the 24-hour time, and the time-only format has no date.
        Assert.Equal("09:05:07 am", Preview.Label1.Text)
    End Sub

    <Fact>
    Public Sub SaveWritesTheStampedImageInTheFormatOfItsNameAndReportsABadQuality()
        ChooseStamp("Date Created", False, False, False)
        MainWindow.OpenImage(photo)
        Dim dest As String = IO.Path.Combine(IO.Path.GetTempPath(), "saved.jpg")
        IO.File.Delete(dest)

        ' A quality that is not a number makes SaveImage show "Save Error" and write no file.
        MainWindow.jpgQualityComboBox.Text = "abc"
        Using box As New MessageBoxCloser()
            MainWindow.SaveImage(dest)
            Assert.Equal("Save Error", box.Caption)
        End Using
        Assert.False(IO.File.Exists(dest))

        MainWindow.jpgQualityComboBox.Text = "50"
        MainWindow.SaveImage(dest)
        ' The same stamped image is saved again as PNG, chosen by the extension alone.
        MainWindow.SaveImage(IO.Path.ChangeExtension(dest, "png"))
        Using saved As Image = Image.FromFile(dest)
            Assert.Equal(ImageFormat.Jpeg, saved.RawFormat)
            ' The saved JPEG keeps the shown image's 60x40 size.
            Assert.Equal(New Size(60, 40), saved.Size)
        End Using
        Using saved As Image = Image.FromFile(IO.Path.ChangeExtension(dest, "png"))
            Assert.Equal(ImageFormat.Png, saved.RawFormat)
        End Using
    End Sub

End Class
