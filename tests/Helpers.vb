Imports System.Drawing.Imaging

Friend Module Helpers

    ' The program's own default instances, as FuncModule reaches them.
    Friend ReadOnly Property MainWindow As Form1
        Get
            Return Global.ImageDateTimeFileNameStampDemo.My.MyProject.Forms.Form1
        End Get
    End Property

    Friend ReadOnly Property Preview As tForm
        Get
            Return Global.ImageDateTimeFileNameStampDemo.My.MyProject.Forms.tForm
        End Get
    End Property

    ' A white PNG in the temp folder whose file times are set to filetime.
    Friend Function MakeImage(ByVal name As String, ByVal filetime As Date) As String
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), name)
        Using bmp As New Bitmap(60, 40)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.White)
            End Using
            bmp.Save(path, ImageFormat.Png)
        End Using
        IO.File.SetCreationTime(path, filetime)
        IO.File.SetLastWriteTime(path, filetime)
        Return path
    End Function

    ' Shows Form1 as the program does and sets the stamp options with no image open, so that no
    ' change runs ReturnDateTime on its own.
    Friend Sub ChooseStamp(ByVal format As String, ByVal us As Boolean, ByVal day As Boolean, ByVal ampm As Boolean)
        imagename = Nothing
        Preview.Label1.Text = ""
        MainWindow.Show()
        MainWindow.FormatComboBox.SelectedItem = format
        MainWindow.DateFormatUSRadioButton.Checked = us
        MainWindow.DateFormatUKRadioButton.Checked = Not us
        MainWindow.DayCheckBox.Checked = day
        MainWindow.AMPMCheckBox.Checked = ampm
    End Sub

    ' The stamp text for path with those options. A message box the code shows is closed, so that
    ' a failure returns Nothing instead of waiting.
    Friend Function Stamp(ByVal path As String, ByVal format As String, ByVal us As Boolean, ByVal day As Boolean, ByVal ampm As Boolean) As String
        ChooseStamp(format, us, day, ampm)
        Using New MessageBoxCloser()
            Return ReturnDateTime(path)
        End Using
    End Function

End Module

' Closes the message box that the code shows, from a timer on the same thread, and keeps its caption.
Friend Class MessageBoxCloser
    Implements IDisposable

    Private WithEvents Ticker As New Timer With {.Interval = 100}
    Friend Caption As String

    Public Sub New()
        Ticker.Start()
    End Sub

    Private Sub Ticker_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Ticker.Tick
        For Each f As Form In Application.OpenForms
            If f.Modal Then
                Caption = f.Text
                f.Close()
                Exit For
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Ticker.Dispose()
    End Sub

End Class
