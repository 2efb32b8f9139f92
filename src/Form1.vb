Public Class Form1

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' The module reads these on the first call of ReturnDateTime.
        MyFont = Me.Font
        MyColor = Color.Black
        FormatComboBox.SelectedIndex = 0
    End Sub

    Private Sub OpenButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OpenButton.Click
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            OpenImage(OpenFileDialog1.FileName)
        End If
    End Sub

    ''' <summary>
    ''' This shows an accepted image with the demo text in PictureBox1 and refreshes the stamp
    ''' preview. A refused file type changes nothing.
    ''' </summary>
    Friend Sub OpenImage(ByVal fileName As String)
        If CheckFileType(fileName) = False Then
            MsgBox("This file type is not supported: " & IO.Path.GetFileName(fileName), MsgBoxStyle.Exclamation, "Open")
            Exit Sub
        End If
        imagename = fileName
        ' The image is read from memory, so the file is not kept locked for ReturnDateTime.
        Using myimage As Image = Image.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(fileName)))
            DMO_TextDOnimage(myimage, PictureBox1)
        End Using
        StampOptions_Changed(Me, EventArgs.Empty)
    End Sub

    ' A change of UK/US always changes DateFormatUKRadioButton, so its event alone covers both.
    Private Sub StampOptions_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles FormatComboBox.SelectedIndexChanged, DateFormatUKRadioButton.CheckedChanged, DayCheckBox.CheckedChanged, AMPMCheckBox.CheckedChanged
        If imagename <> Nothing Then
            ReturnDateTime(imagename)
        End If
    End Sub

    Private Sub FontButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles FontButton.Click
        FontDialog1.Font = MyFont
        If FontDialog1.ShowDialog() = DialogResult.OK Then
            MyFont = FontDialog1.Font
            StampOptions_Changed(sender, e)
        End If
    End Sub

    Private Sub ColourButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ColourButton.Click
        ColorDialog1.Color = MyColor
        If ColorDialog1.ShowDialog() = DialogResult.OK Then
            MyColor = ColorDialog1.Color
            StampOptions_Changed(sender, e)
        End If
    End Sub

    Private Sub SaveButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SaveButton.Click
        If PictureBox1.Image Is Nothing Then
            Exit Sub
        End If
        SaveFileDialog1.DefaultExt = mySelectedExtension
        If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
            SaveImage(SaveFileDialog1.FileName)
        End If
    End Sub

    ''' <summary>
    ''' This saves the displayed, demo-stamped image at its own size, in the format its name asks for
    ''' (JPEG otherwise), at the chosen quality.
    ''' </summary>
    Friend Sub SaveImage(ByVal dest As String)
        SavePhoto(dest, PictureBox1.Image.Width, PictureBox1.Image.Height, PictureBox1.Image)
    End Sub

End Class
