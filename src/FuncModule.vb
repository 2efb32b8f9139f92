' Provides shared image helpers. One draws a repeating demo caption onto a copy of an image for
' on-screen display. Another scales an image to a given size and saves it with an encoder chosen
' from the file extension and a quality read from Form1. A third checks a file name against a list
' of image extensions, and a fourth builds a date or time caption from file times, an image
' property or the clock. ReturnDateTime reads all its choices from Form1 controls and shows its
' result in tForm.Label1 using MyFont and MyColor.
Option Strict On
Option Explicit On

Imports System.IO
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing
Imports System.Drawing.Graphics
Imports System.Text
Imports System.Globalization
Imports Microsoft.VisualBasic

''' <summary>
''' As a Module, all of its members are shared. Each field has one copy for the whole application,
''' and any form can call the methods without qualifying them.
''' </summary>
Module FuncModule

    Public imagename As String
    Public rsize As Boolean = False
    Public mySelectedExtension As String = "jpg"
    Public UseCompression As Boolean
    ''' <summary>
    ''' Font and colour given to tForm.Label1 at the end of ReturnDateTime. Nothing is assigned
    ''' here, so MyFont starts as Nothing and MyColor as Color.Empty until other code sets them.
    ''' </summary>
    Public MyFont As System.Drawing.Font
    Public MyColor As System.Drawing.Color
    ''' <summary>
    ''' Unit in which SavePhoto reads its source rectangle. With Pixel, the rectangle 0, 0, Width,
    ''' Height covers the whole input image. Changing this field changes how much of every image
    ''' SavePhoto scales.
    ''' </summary>
    Public myunit As GraphicsUnit = GraphicsUnit.Pixel
    ''' <summary>
    ''' Draws the fixed demo caption many times along a diagonal of a same-size copy of myimage and
    ''' shows that copy in mydisplay. The caller's image is left as it was. Because of On Error
    ''' Resume Next, the result is True whatever happens inside.
    ''' </summary>
    Public Function DMO_TextDOnimage(ByVal myimage As Image, ByVal mydisplay As PictureBox) As Boolean

        ' Any statement that throws below is skipped, and the next one runs. If the copy cannot be
        ' made, BigCopy stays Nothing, each DrawString fails silently, and the picture box is
        ' given Nothing.
        On Error Resume Next

        Dim MyDemoText As String = ("Demo Version - Image Date Time File name Stamp")
        Dim MyDemoFont As New Font("Arial", 8, FontStyle.Regular)
        Dim MyDemoColour As Color = Color.LightSlateGray
        DMO_TextDOnimage = True

        Dim bmpimage As Image
        Dim grabit As SolidBrush
        Dim printpen As SolidBrush

        bmpimage = myimage
        printpen = New SolidBrush(MyDemoColour)

        ' Same width and height as the source, so the Bitmap constructor makes a full-size copy
        ' rather than a scaled one. The drawing goes onto this copy.
        Dim sizedown As Size
        sizedown.Height = bmpimage.Height
        sizedown.Width = bmpimage.Width
        Dim BigCopy As New Bitmap(bmpimage, sizedown)
        grabit = New SolidBrush(MyDemoColour)
        Dim g As Graphics
        ' Graphics over the copy, so every DrawString below writes into BigCopy.
        g = Graphics.FromImage(BigCopy)

        Dim point As Point
        Dim pointy As Double
        Dim pointx As Double


        Dim i As Integer
        ' i runs 0, 20, 40 and so on up to the image height inclusive, and it is used for both x
        ' and y. Each caption therefore starts 20 pixels right of and 20 pixels below the one
        ' before. For a 100-pixel-high image, six captions start at (0,0), (20,20) and so on to
        ' (100,100). Parts that fall past the right or bottom edge are clipped.
        For i = 0 To bmpimage.Height Step 20
            pointy = 0 + i 'ydirection
            pointx = 0 + i 'xdirection
            point = New Point(CInt(pointx), CInt(pointy))
            g.DrawString(MyDemoText, MyDemoFont, grabit, point)
        Next

        ' The picture box gets the annotated copy, not myimage.
        mydisplay.Image = BigCopy
        DMO_TextDOnimage = True
        Return DMO_TextDOnimage
    End Function
    ''' <summary>
    ''' Scales imgTmp into a new w by h 24-bit bitmap and writes it to dest. The encoder comes from
    ''' dest's extension and the quality from Form1's quality box. w and h are used exactly as
    ''' given, so the whole source is stretched to fill them, and the caller must keep the aspect
    ''' ratio it wants.
    ''' </summary>
    Public Function SavePhoto(ByVal dest As String, ByVal w As Integer, ByVal h As Integer, ByVal imgTmp As Image) As Boolean
        Dim SaveFailed As Boolean = False
        Try
            Dim encoders As ImageCodecInfo()
            Dim saveAsBMP As Boolean = False
            Dim saveAsPNG As Boolean = False
            Dim saveAsGIF As Boolean = False
            Dim saveAsICO As Boolean = False
            Dim saveAsEMF As Boolean = False
            Dim saveAsWMF As Boolean = False
            Dim saveAsJPG As Boolean = False
            Dim saveAsTIFF As Boolean = False
            Dim saveAsEXIF As Boolean = False
            ' Read before any drawing. Text that CInt cannot convert throws at once, and the
            ' method returns True without writing a file. The same number is later passed to
            ' whichever encoder is picked, not only JPEG.
            Dim compressionQuality As Integer = CInt(Form1.jpgQualityComboBox.Text)
            'Creamos el bitmap en base a los datos recibidos
            Dim resizedBitmap As New Bitmap(w, h, PixelFormat.Format24bppRgb)
            ' Sets only the DPI recorded in the saved file. The pixel size stays w by h, and 72
            ' DPI is written whatever the source carried.
            resizedBitmap.SetResolution(72, 72)
            ' The new bitmap's height equals h, so the target is the full w by h canvas. A
            ' 4000x3000 source with w=800 and h=600 is scaled by 0.2 on both axes. With w=800 and
            ' h=800 it is squashed vertically.
            Dim targetRectangle As New Rectangle(0, 0, w, resizedBitmap.Height)
            Dim resizedGraph As Graphics = Graphics.FromImage(resizedBitmap)
            resizedGraph.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            resizedGraph.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
            resizedGraph.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
            ' Format24bppRgb has no alpha channel, and a new bitmap starts with all-zero (black)
            ' pixels. Transparent areas of a PNG or GIF source therefore come out black after
            ' SourceOver blending.
            resizedGraph.CompositingMode = Drawing2D.CompositingMode.SourceOver
            ' The source rectangle spans the whole input in myunit units, so the entire image is
            ' resampled into targetRectangle with bicubic interpolation.
            resizedGraph.DrawImage(imgTmp, targetRectangle, 0, 0, imgTmp.Width, imgTmp.Height, myunit)
            ' The Graphics is released once drawing is finished. The bitmap keeps the drawn pixels
            ' for the Save below.
            resizedGraph.Dispose()
            encoders = ImageCodecInfo.GetImageEncoders()
            Dim arrEncoders As ImageCodecInfo() = ImageCodecInfo.GetImageEncoders()
            Dim _imagecodecinfo As ImageCodecInfo = Nothing
            Dim j As Integer = 0
            Dim ext As String = dest
            ' Takes the text after the last dot and lowercases it, so "Photo.JPG" gives "jpg".
            ' With no dot, LastIndexOf gives -1, so the whole path becomes the extension. It
            ' matches no case, and the file is written as JPEG.
            ext = ext.Substring(ext.LastIndexOf(".") + 1).ToLower()
            Select Case ext
                Case "bmp"
                    saveAsBMP = True
                Case "jpg", "jpeg"
                    saveAsJPG = True
                Case "gif"
                    saveAsGIF = True
                Case "ico"
                    saveAsICO = True
                Case "emf"
                    saveAsEMF = True
                Case "wmf"
                    saveAsWMF = True
                Case "png"
                    saveAsPNG = True
                Case "tif", "tiff"
                    saveAsTIFF = True
                Case "exif"
                    saveAsEXIF = True
            End Select

            ' BMP, GIF, PNG and TIFF names get their own encoder. For any other name the bytes are
            ' always JPEG. If no encoder reports "JPEG", the value stays Nothing, Save throws, and
            ' nothing is written.
            Dim saveAs As String = If(saveAsBMP, "BMP", If(saveAsGIF, "GIF", If(saveAsPNG, "PNG", If(saveAsTIFF, "TIFF", "JPEG"))))
            ' Linear search over the installed GDI+ encoders, comparing FormatDescription exactly,
            ' including case. The first match is kept and the loop stops.
            For j = 0 To arrEncoders.Length - 1
                If (arrEncoders(j).FormatDescription.Equals(saveAs)) Then
                    _imagecodecinfo = arrEncoders(j)
                    Exit For
                End If
            Next j
            Dim myEncoder As System.Drawing.Imaging.Encoder
            Dim myEncoderParameters As EncoderParameters

            myEncoder = System.Drawing.Imaging.Encoder.Quality
            myEncoderParameters = New EncoderParameters(1)
            ' Quality is the only encoder parameter. The value from the box is passed on without
            ' any range check here.
            Dim myEncoderParameter As New EncoderParameter(myEncoder, compressionQuality)
            myEncoderParameters.Param(0) = myEncoderParameter
            'Aquí salvamos el recurso con sus opciones de compresion, calidad, etc
            resizedBitmap.Save(dest, _imagecodecinfo, myEncoderParameters)
            ' Releases the bitmap's pixel memory once the file has been written. The saved file is
            ' not affected.
            resizedBitmap.Dispose()
            resizedBitmap = Nothing
        Catch ex As Exception
            ' A failed save shows why and returns True. A saved file returns False.
            MsgBox(ex.Message & vbCrLf & "Unable to save the image", MsgBoxStyle.Critical, "Save Error")
            SaveFailed = True
        End Try
        Return SaveFailed
    End Function
    ''' <summary>
    ''' True only for the six listed extensions, compared after lowercasing, so "IMG.PNG" passes.
    ''' Path.GetExtension keeps the leading dot and gives empty text for a name without an
    ''' extension, which falls to Case Else. ".tif" is not listed, although SavePhoto accepts "tif"
    ''' as a save name.
    ''' </summary>
    Public Function CheckFileType(ByVal fileName As String) As Boolean
        Dim ext As String
        ext = Path.GetExtension(fileName).ToLower
        Select Case ext
            Case ".gif" : Return True
            Case ".png" : Return True
            Case ".jpg" : Return True
            Case ".jpeg" : Return True
            Case ".bmp" : Return True
            Case ".tiff" : Return True
            Case Else : Return False
        End Select
    End Function

    ''' <summary>
    ''' Builds the caption chosen in Form1.FormatComboBox for the file at imagepath, shows it in
    ''' tForm.Label1 and returns it. On any exception it shows a message and returns Nothing.
    ''' Sources are the file's CreationTime, an image property with LastWriteTime as fallback, or
    ''' the clock. Dated sources become day, month and year integers, which are rebuilt day-first or
    ''' month-first by the radio buttons, with the weekday and AM/PM designator added by the
    ''' checkboxes.
    ''' </summary>
    Function ReturnDateTime(ByVal imagepath As String) As String
        '****************************************************************************************
        'my Function calls to Image Path in the image
        Dim imageFile As Bitmap = Nothing
        Try
            Dim i As Integer
            ' Property ID looked up in the image's property list. In the cases whose names end in
            ' "Taken", its bytes are read as ASCII date text.
            Dim datetaken As Integer = 36867
            ' The file is opened as a Bitmap for every format, including those that only read the
            ' clock. A path that is not a readable image therefore sends every choice to the
            ' Catch.
            imageFile = New Bitmap(imagepath)
            Dim FileInfoObject As New System.IO.FileInfo(imagepath)
            Dim returnedinfo As String = Nothing
            Dim UStotaken As String = Nothing
            Dim mystring As String = Nothing
            Dim Delimeter() As String = Nothing
            ' Assigning Nothing to an Integer gives 0, so any of these that no branch fills stays
            ' 0.
            Dim month As Integer = Nothing
            Dim day As Integer = Nothing
            Dim year As Integer = Nothing

            ' Matching is on the exact combo text. Text that matches no Case leaves mystring as
            ' Nothing, which shows as an empty label and is returned.
            Select Case Form1.FormatComboBox.Text
                Case "Date and Time Created"

                    Dim mydatetime As Date = Nothing
                    'select date format
                    ' code to work out good dates vs windows vs exif 
                    If Form1.DateFormatUKRadioButton.Checked = True Then
                        ' this code is cool, it figures out what date format 
                        'your getting one way or another
                        'you can join the datetaken string and 
                        'the lastwritetime string and it checks it 
                        'out to the point its correct and one of the two 
                        'will be selected - try it, its cool!
                        returnedinfo = FileInfoObject.CreationTime.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.InvariantCulture)
                        ' Padded day-first in any culture, the date text fills exactly the first ten
                        ' characters and the time sits at characters 11 to 18. For example,
                        ' "25/12/2020 14:30:05" gives "25/12/2020" here and "14:30:05" below.
                        ' Shorter date text shifts both cuts.
                        returnedinfo = returnedinfo.Substring(0, 10)
                        ' A second read of CreationTime, formatted the same way and cut to its
                        ' HH:mm:ss part. HH keeps the time in 24-hour form, so 2:30:05 pm becomes
                        ' "14:30:05".
                        UStotaken = FileInfoObject.CreationTime.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.InvariantCulture)
                        UStotaken = UStotaken.Substring(11, 8)


                        ' Here the text always comes from the invariant-culture format, whose date
                        ' separator is "/", so this split gives three fields. Day is at most 31 in
                        ' that text, so the swap below does not fire for file times.
                        Delimeter = returnedinfo.Split(CChar("/"))
                        If Delimeter.Length = 1 Then
                            Delimeter = returnedinfo.Split(CChar(":"))
                        End If
                        ' CType parses each field as a number and drops leading zeros, so "05"
                        ' gives 5. A non-numeric field throws into the Catch.
                        day = CType(Delimeter(0), Integer)
                        month = CType(Delimeter(1), Integer)
                        year = CType(Delimeter(2), Integer)
                        ' A first field above 31 can only be a year, so the text is taken as
                        ' year-first and fields 0 and 2 swap. For example "2020:12:25" gives day
                        ' 2020, so day becomes 25 and year 2020, while month stays 12.
                        If day > 31 Then
                            day = CType(Delimeter(2), Integer)
                            year = CType(Delimeter(0), Integer)
                        End If
                        ' The integers are joined without padding, while the time keeps its zeros.
                        ' Thus 5 March 2021 at 09:04:07 gives "5/3/2021 09:04:07".
                        mystring = day & "/" & month & "/" & year & " " & UStotaken
                        ' From the fields and time, this Date supplies only the weekday name and the
                        ' AM/PM designator. The displayed numbers come from day, month and year.
                        mydatetime = New Date(year, month, day).Add(TimeSpan.Parse(UStotaken))

                        ' Each checkbox combination rebuilds mystring from scratch, and with both
                        ' boxes clear the plain text above stays. With both ticked, 25 December
                        ' 2020 at 14:30:05 gives "Fri 25/12/2020 14:30:05 PM" in an English
                        ' culture. ddd and tt follow the current culture, and the hour stays
                        ' 24-hour because tt only appends the designator.
                        If Form1.DayCheckBox.Checked = True And Form1.AMPMCheckBox.Checked = False Then
                            Dim day1 As Date = mydatetime
                            mystring = day1.ToString("ddd ") & day & "/" & month & "/" & year & " " & UStotaken
                        End If
                        If Form1.DayCheckBox.Checked = True And Form1.AMPMCheckBox.Checked = True Then
                            Dim day1 As Date = mydatetime
                            mystring = day1.ToString("ddd ") & day & "/" & month & "/" & year & " " & UStotaken & day1.ToString(" tt")
                        End If
                        If Form1.DayCheckBox.Checked = False And Form1.AMPMCheckBox.Checked = True Then
                            Dim day1 As Date = mydatetime
                            mystring = day & "/" & month & "/" & year & " " & UStotaken & day1.ToString(" tt")

                        End If

                        'end
                    End If
                    ' Same steps as the UK branch; only the order of month and day in the text
                    ' differs. If neither radio button is checked, both branches are skipped and
                    ' mystring stays Nothing.
                    If Form1.DateFormatUSRadioButton.Checked = True Then

                        returnedinfo = FileInfoObject.CreationTime.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.InvariantCulture)
                        returnedinfo = returnedinfo.Substring(0, 10)
                        UStotaken = FileInfoObject.CreationTime.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.InvariantCulture)
                        UStotaken = UStotaken.Substring(11, 8)


                        Delimeter = returnedinfo.Split(CChar("/"))
                        If Delimeter.Length = 1 Then
                            Delimeter = returnedinfo.Split(CChar(":"))
                        End If
                        day = CType(Delimeter(0), Integer)
                        month = CType(Delimeter(1), Integer)
                        year = CType(Delimeter(2), Integer)
                        If day > 31 Then
                            day = CType(Delimeter(2), Integer)
                            year = CType(Delimeter(0), Integer)
                        End If
                        ' 5 March 2021 at 09:04:07 gives "3/5/2021 09:04:07".
                        mystring = month & "/" & day & "/" & year & " " & UStotaken
                        ' The Date is built as in the UK branch. Only the displayed
                        ' text below is month-first.
                        mydatetime = New Date(year, month, day).Add(TimeSpan.Parse(UStotaken))

                        If Form1.DayCheckBox.Checked = True And Form1.AMPMCheckBox.Checked = False Then
                            Dim day1 As Date = mydatetime
                            mystring = day1.ToString("ddd ") & month & "/" & day & "/" & year & " " & UStotaken
                        End If
                        If Form1.DayCheckBox.Checked = True And Form1.AMPMCheckBox.Checked = True Then
                            Dim day1 As Date = mydatetime
                            mystring = day1.ToString("ddd ") & month & "/" & day & "/" & year & " " & UStotaken & day1.ToString(" tt")
                        End If
                        If Form1.DayCheckBox.Checked = False And Form1.AMPMCheckBox.Checked = True Then
                            Dim day1 As Date = mydatetime
                            mystring = month & "/" & day & "/" & year & " " & UStotaken & day1.ToString(" tt")
                        End If
                        'end
                    End If

                    'code to get date created


                Case "Date and Time Taken"


                    Dim mydatetime As Date = Nothing
                    'select date format
                    ' code to work out good dates vs windows vs exif 
                    If Form1.DateFormatUKRadioButton.Checked = True Then
                        'this code is cool, it figures out what date format 
                        'your getting one way or another
                        'you can join the datetaken string and the lastwritetime string 
                        'and it checks it out to the point its correct and one of 
                        'the two will be selected - try it, its cool!
                        If imageFile.PropertyIdList.Contains(datetaken) Then
                            ' The property bytes are decoded as ASCII. The Substring cuts below
                            ' keep only characters 0 to 18, so any bytes after them are dropped.
                            returnedinfo = Encoding.ASCII.GetString(imageFile.GetPropertyItem(datetaken).Value)
                        End If
                        ' In VB, a string compared with = Nothing is also True when it is empty. A
                        ' missing or empty property therefore falls back to the file's last-write
                        ' time in the slash format.
                        If returnedinfo = Nothing Then
                            returnedinfo = FileInfoObject.LastWriteTime.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.InvariantCulture)
                        End If
                        ' The time part comes from the same text as the date, as in "Time Taken".
                        UStotaken = returnedinfo.Substring(11, 8)
                        returnedinfo = returnedinfo.Substring(0, 10)

                        ' Text such as "2020:12:25" has no "/", so the first split yields one
                        ' field. The ":" split then gives year, month and day, which the day > 31
                        ' test reorders.
                        Delimeter = returnedinfo.Split(CChar("/"))
                        If Delimeter.Length = 1 Then
                            Delimeter = returnedinfo.Split(CChar(":"))
                        End If
                        day = CType(Delimeter(0), Integer)
                        month = CType(Delimeter(1), Integer)
                        year = CType(Delimeter(2), Integer)
                        If day > 31 Then
                            day = CType(Delimeter(2), Integer)
                            year = CType(Delimeter(0), Integer)
                        End If

                        mystring = day & "/" & month & "/" & year & " " & UStotaken
                        ' A property holding zeros, such as "0000:00:00 00:00:00", makes New Date
                        ' throw, and the Catch returns Nothing. Text shorter than 19 characters
                        ' has already thrown at the Substring above.
                        mydatetime = New Date(year, month, day).Add(TimeSpan.Parse(UStotaken))

                        If Form1.DayCheckBox.Checked = True And Form1.AMPMCheckBox.Checked = False Then
                            Dim day1 As Date = mydatetime
                            mystring = day1.ToString("ddd ") & day & "/" & month & "/" & year & " " & UStotaken
                        End If
                        If Form1.DayCheckBox.Checked = True And Form1.AMPMCheckBox.Checked = True Then
                            Dim day1 As Date = mydatetime
                            mystring = day1.ToString("ddd ") & day & "/" & month & "/" & year & " " & UStotaken & day1.ToString(" tt")
                        End If
                        If Form1.DayCheckBox.Checked = False And Form1.AMPMCheckBox.Checked = True Then
                            Dim day1 As Date = mydatetime
                            mystring = day & "/" & month & "/" & year & " " & UStotaken & day1.ToString(" tt")
                        End If
                    End If
                    'end
                    If Form1.DateFormatUSRadioButton.Checked = True Then

                        ' The US branch repeats the same property read and last-write fallback,
                        ' then builds the text month-first.
                        If imageFile.PropertyIdList.Contains(datetaken) Then
                            returnedinfo = Encoding.ASCII.GetString(imageFile.GetPropertyItem(datetaken).Value)
                        End If
                        If returnedinfo = Nothing Then
                            returnedinfo = FileInfoObject.LastWriteTime.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.InvariantCulture)
                        End If
                        UStotaken = returnedinfo.Substring(11, 8)
                        returnedinfo = returnedinfo.Substring(0, 10)

                        Delimeter = returnedinfo.Split(CChar("/"))
                        If Delimeter.Length = 1 Then
                            Delimeter = returnedinfo.Split(CChar(":"))
                        End If
                        day = CType(Delimeter(0), Integer)
                        month = CType(Delimeter(1), Integer)
                        year = CType(Delimeter(2), Integer)
                        If day > 31 Then
                            day = CType(Delimeter(2), Integer)
                            year = CType(Delimeter(0), Integer)
                        End If
                        mystring = month & "/" & day & "/" & year & " " & UStotaken
                        mydatetime = New Date(year, month, day).Add(TimeSpan.Parse(UStotaken))

                        If Form1.DayCheckBox.Checked = True And Form1.AMPMCheckBox.Checked = False Then
                            Dim day1 As Date = mydatetime
                            mystring = day1.ToString("ddd ") & month & "/" & day & "/" & year & " " & UStotaken
                        End If
                        If Form1.DayCheckBox.Checked = True And Form1.AMPMCheckBox.Checked = True Then
                            Dim day1 As Date = mydatetime
                            mystring = day1.ToString("ddd ") & month & "/" & day & "/" & year & " " & UStotaken & day1.ToString(" tt")
                        End If
                        If Form1.DayCheckBox.Checked = False And Form1.AMPMCheckBox.Checked = True Then
                            Dim day1 As Date = mydatetime
                            mystring = month & "/" & day & "/" & year & " " & UStotaken & day1.ToString(" tt")
                        End If
                    End If
                    'end

                Case "Date and Time Now"

                    If Form1.DateFormatUKRadioButton.Checked = True Then
                        ' Each part is an unpadded integer. At 9:05:03 on 5 March 2021, this gives
                        ' "5/3/2021 9:5:3".
                        mystring = Today.Date.Day & "/" & Today.Date.Month & "/" & Today.Date.Year & " " & TimeOfDay.Hour & ":" & TimeOfDay.Minute & ":" & TimeOfDay.Second
                    End If
                    If Form1.DateFormatUSRadioButton.Checked = True Then
                        mystring = Today.Date.Month & "/" & Today.Date.Day & "/" & Today.Date.Year & " " & TimeOfDay.Hour & ":" & TimeOfDay.Minute & ":" & TimeOfDay.Second
                    End If

                    ' When either checkbox is ticked, the weekday and the AM/PM designator are
                    ' added to the text built just above, in the order chosen.
                    If Form1.DayCheckBox.Checked = True And Form1.AMPMCheckBox.Checked = False Then
                        ' For example, "25/12/2020 14:30:5" becomes "Fri 25/12/2020 14:30:5".
                        mystring = DateTime.Now.ToString("ddd ") & mystring
                    End If
                    If Form1.AMPMCheckBox.Checked = True And Form1.DayCheckBox.Checked = False Then
                        mystring = mystring & " " & DateTime.Now.ToString("tt")
                    End If
                    If Form1.AMPMCheckBox.Checked = True And Form1.DayCheckBox.Checked = True Then
                        ' Both ticked gives "Fri 25/12/2020 14:30:5 PM". The designator follows
                        ' the current culture and may be empty.
                        mystring = DateTime.Now.ToString("ddd ") & mystring & " " & DateTime.Now.ToString("tt")
                    End If


                Case "Time and Date Created"

                    Dim mydatetime As Date = Nothing
                    'select date format
                    ' code to work out good dates vs windows vs exif 
                    If Form1.DateFormatUKRadioButton.Checked = True Then
                        'this code is cool, it figures out what date format your getting 
                        'one way or another
                        'you can join the datetaken string and the lastwritetime string and 
                        'it checks it out to the point its correct and one of 
                        'the two will be selected - try it, its cool!
                        returnedinfo = FileInfoObject.CreationTime.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.InvariantCulture)
                        returnedinfo = returnedinfo.Substring(0, 10)
                        UStotaken = FileInfoObject.CreationTime.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.InvariantCulture)
                        UStotaken = UStotaken.Substring(11, 8)


                        Delimeter = returnedinfo.Split(CChar("/"))
                        If Delimeter.Length = 1 Then
                            Delimeter = returnedinfo.Split(CChar(":"))
                        End If
                        day = CType(Delimeter(0), Integer)
                        month = CType(Delimeter(1), Integer)
                        year = CType(Delimeter(2), Integer)
                        If day > 31 Then
                            day = CType(Delimeter(2), Integer)
                            year = CType(Delimeter(0), Integer)
                        End If
                        ' Time comes first, as in "09:04:07 5/3/2021". The optional parts go
                        ' between the two halves: AM/PM after the time and the weekday before the
                        ' date.
                        mystring = UStotaken & " " & day & "/" & month & "/" & year
                        mydatetime = New Date(year, month, day).Add(TimeSpan.Parse(UStotaken))

                        If Form1.DayCheckBox.Checked = True And Form1.AMPMCheckBox.Checked = False Then
                            Dim day1 As Date = mydatetime
                            mystring = UStotaken & " " & day1.ToString("ddd ") & day & "/" & month & "/" & year
                        End If
                        If Form1.DayCheckBox.Checked = True And Form1.AMPMCheckBox.Checked = True Then
                            Dim day1 As Date = mydatetime
                            ' Both ticked gives "14:30:05 PM Fri 25/12/2020".
                            mystring = UStotaken & day1.ToString(" tt") & " " & day1.ToString("ddd ") & day & "/" & month & "/" & year
                        End If
                        If Form1.DayCheckBox.Checked = False And Form1.AMPMCheckBox.Checked = True Then
                            Dim day1 As Date = mydatetime
                            mystring = UStotaken & day1.ToString(" tt") & " " & day & "/" & month & "/" & year
                        End If
                    End If
                    'end
                    If Form1.DateFormatUSRadioButton.Checked = True Then

                        returnedinfo = FileInfoObject.CreationTime.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.InvariantCulture)
                        returnedinfo = returnedinfo.Substring(0, 10)
                        UStotaken = FileInfoObject.CreationTime.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.InvariantCulture)
                        UStotaken = UStotaken.Substring(11, 8)


                        Delimeter = returnedinfo.Split(CChar("/"))
                        If Delimeter.Length = 1 Then
                            Delimeter = returnedinfo.Split(CChar(":"))
                        End If
                        day = CType(Delimeter(0), Integer)
                        month = CType(Delimeter(1), Integer)
                        year = CType(Delimeter(2), Integer)
                        If day > 31 Then
                            day = CType(Delimeter(2), Integer)
                            year = CType(Delimeter(0), Integer)
                        End If
                        mystring = UStotaken & " " & month & "/" & day & "/" & year
                        mydatetime = New Date(year, month, day).Add(TimeSpan.Parse(UStotaken))

                        If Form1.DayCheckBox.Checked = True And Form1.AMPMCheckBox.Checked = False Then
                            Dim day1 As Date = mydatetime
                            mystring = UStotaken & " " & day1.ToString("ddd ") & month & "/" & day & "/" & year
                        End If
                        If Form1.DayCheckBox.Checked = True And Form1.AMPMCheckBox.Checked = True Then
                            Dim day1 As Date = mydatetime
                            mystring = UStotaken & day1.ToString(" tt") & " " & day1.ToString("ddd ") & month & "/" & day & "/" & year
                        End If
                        If Form1.DayCheckBox.Checked = False And Form1.AMPMCheckBox.Checked = True Then
                            Dim day1 As Date = mydatetime
                            mystring = UStotaken & day1.ToString(" tt") & " " & month & "/" & day & "/" & year
                        End If
                    End If
                    'end

                Case "Time and Date Taken"

                    Dim mydatetime As Date = Nothing
                    'select date format
                    ' code to work out good dates vs windows vs exif 
                    If Form1.DateFormatUKRadioButton.Checked = True Then
                        'this code is cool, 
                        'it figures out what date format your getting one way or another
                        'you can join the datetaken string and the 
                        'lastwritetime string and it checks it out to the point 
                        'its correct and one of 
                        'the two will be selected - try it, its cool!
                        If imageFile.PropertyIdList.Contains(datetaken) Then
                            ' Same property read and fallback as in "Date and Time Taken". Only
                            ' the order of the output text differs.
                            returnedinfo = Encoding.ASCII.GetString(imageFile.GetPropertyItem(datetaken).Value)
                        End If
                        If returnedinfo = Nothing Then
                            returnedinfo = FileInfoObject.LastWriteTime.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.InvariantCulture)
                        End If
                        UStotaken = returnedinfo.Substring(11, 8)
                        returnedinfo = returnedinfo.Substring(0, 10)

                        Delimeter = returnedinfo.Split(CChar("/"))
                        If Delimeter.Length = 1 Then
                            Delimeter = returnedinfo.Split(CChar(":"))
                        End If
                        day = CType(Delimeter(0), Integer)
                        month = CType(Delimeter(1), Integer)
                        year = CType(Delimeter(2), Integer)
                        If day > 31 Then
                            day = CType(Delimeter(2), Integer)
                            year = CType(Delimeter(0), Integer)
                        End If

                        ' A camera text "2020:12:25 14:30:05" gives "14:30:05 25/12/2020" here
                        ' once the fields are swapped.
                        mystring = UStotaken & " " & day & "/" & month & "/" & year
                        mydatetime = New Date(year, month, day).Add(TimeSpan.Parse(UStotaken))

                        If Form1.DayCheckBox.Checked = True And Form1.AMPMCheckBox.Checked = False Then
                            Dim day1 As Date = mydatetime
                            mystring = UStotaken & " " & day1.ToString("ddd ") & day & "/" & month & "/" & year
                        End If
                        If Form1.DayCheckBox.Checked = True And Form1.AMPMCheckBox.Checked = True Then
                            Dim day1 As Date = mydatetime
                            mystring = UStotaken & day1.ToString(" tt") & " " & day1.ToString("ddd ") & day & "/" & month & "/" & year
                        End If
                        If Form1.DayCheckBox.Checked = False And Form1.AMPMCheckBox.Checked = True Then
                            Dim day1 As Date = mydatetime
                            mystring = UStotaken & day1.ToString(" tt") & " " & day & "/" & month & "/" & year
                        End If

                    End If
                    ' code to work out good dates vs windows vs exif 
                    If Form1.DateFormatUSRadioButton.Checked = True Then

                        If imageFile.PropertyIdList.Contains(datetaken) Then
                            returnedinfo = Encoding.ASCII.GetString(imageFile.GetPropertyItem(datetaken).Value)
                        End If
                        If returnedinfo = Nothing Then
                            returnedinfo = FileInfoObject.LastWriteTime.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.InvariantCulture)
                        End If
                        UStotaken = returnedinfo.Substring(11, 8)
                        returnedinfo = returnedinfo.Substring(0, 10)

                        Delimeter = returnedinfo.Split(CChar("/"))
                        If Delimeter.Length = 1 Then
                            Delimeter = returnedinfo.Split(CChar(":"))
                        End If
                        day = CType(Delimeter(0), Integer)
                        month = CType(Delimeter(1), Integer)
                        year = CType(Delimeter(2), Integer)
                        If day > 31 Then
                            day = CType(Delimeter(2), Integer)
                            year = CType(Delimeter(0), Integer)
                        End If

                        ' The same camera text gives "14:30:05 12/25/2020".
                        mystring = UStotaken & " " & month & "/" & day & "/" & year
                        mydatetime = New Date(year, month, day).Add(TimeSpan.Parse(UStotaken))

                        If Form1.DayCheckBox.Checked = True And Form1.AMPMCheckBox.Checked = False Then
                            Dim day1 As Date = mydatetime
                            mystring = UStotaken & " " & day1.ToString("ddd ") & month & "/" & day & "/" & year
                        End If
                        If Form1.DayCheckBox.Checked = True And Form1.AMPMCheckBox.Checked = True Then
                            Dim day1 As Date = mydatetime
                            mystring = UStotaken & day1.ToString(" tt") & " " & day1.ToString("ddd ") & month & "/" & day & "/" & year
                        End If
                        If Form1.DayCheckBox.Checked = False And Form1.AMPMCheckBox.Checked = True Then
                            Dim day1 As Date = mydatetime
                            mystring = UStotaken & day1.ToString(" tt") & " " & month & "/" & day & "/" & year
                        End If

                    End If
                    'end


                Case "Time and Date Now"

                    If Form1.DateFormatUKRadioButton.Checked = True Then
                        ' Unpadded, as in "Date and Time Now": "14:30:5 25/12/2020".
                        mystring = TimeOfDay.Hour & ":" & TimeOfDay.Minute & ":" & TimeOfDay.Second & " " & Today.Date.Day & "/" & Today.Date.Month & "/" & Today.Date.Year
                    End If
                    If Form1.DateFormatUSRadioButton.Checked = True Then
                        mystring = TimeOfDay.Hour & ":" & TimeOfDay.Minute & ":" & TimeOfDay.Second & " " & Today.Date.Month & "/" & Today.Date.Day & "/" & Today.Date.Year
                    End If

                    ' The weekday and the AM/PM designator go between the time and the date, in the
                    ' order chosen.
                    If Form1.DayCheckBox.Checked = True And Form1.AMPMCheckBox.Checked = False Then
                        ' The first space always separates the time from the date, so "14:30:5
                        ' 25/12/2020" becomes "14:30:5 Fri 25/12/2020".
                        mystring = mystring.Insert(mystring.IndexOf(" ") + 1, DateTime.Now.ToString("ddd "))
                    End If
                    If Form1.AMPMCheckBox.Checked = True And Form1.DayCheckBox.Checked = False Then
                        mystring = mystring.Insert(mystring.IndexOf(" ") + 1, DateTime.Now.ToString("tt") & " ")
                    End If
                    If Form1.AMPMCheckBox.Checked = True And Form1.DayCheckBox.Checked = True Then
                        ' Both ticked gives "14:30:5 PM Fri 25/12/2020".
                        mystring = mystring.Insert(mystring.IndexOf(" ") + 1, DateTime.Now.ToString("tt") & " " & DateTime.Now.ToString("ddd "))
                    End If

                    'date created 

                Case "Date Created"

                    ' Date only. The time part is cut off before splitting, so no time is parsed
                    ' and the AM/PM box has no effect in this case.
                    If Form1.DateFormatUKRadioButton.Checked = True Then
                        returnedinfo = FileInfoObject.CreationTime.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.InvariantCulture)
                        returnedinfo = returnedinfo.Substring(0, 10)
                        Delimeter = returnedinfo.Split(CChar("/"))
                        If Delimeter.Length = 1 Then
                            Delimeter = returnedinfo.Split(CChar(":"))
                        End If
                        day = CType(Delimeter(0), Integer)
                        month = CType(Delimeter(1), Integer)
                        year = CType(Delimeter(2), Integer)
                        If day > 31 Then
                            day = CType(Delimeter(2), Integer)
                            year = CType(Delimeter(0), Integer)
                        End If

                        mystring = day & "/" & month & "/" & year
                    End If

                    If Form1.DateFormatUSRadioButton.Checked = True Then
                        returnedinfo = FileInfoObject.CreationTime.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.InvariantCulture)
                        returnedinfo = returnedinfo.Substring(0, 10)
                        Delimeter = returnedinfo.Split(CChar("/"))
                        If Delimeter.Length = 1 Then
                            Delimeter = returnedinfo.Split(CChar(":"))
                        End If
                        day = CType(Delimeter(0), Integer)
                        month = CType(Delimeter(1), Integer)
                        year = CType(Delimeter(2), Integer)
                        If day > 31 Then
                            day = CType(Delimeter(2), Integer)
                            year = CType(Delimeter(0), Integer)
                        End If

                        mystring = month & "/" & day & "/" & year
                    End If
                    ' This test does not depend on the radio buttons. If neither was checked, day,
                    ' month and year are still 0, so New Date(0, 0, 0) throws into the Catch.
                    If Form1.DayCheckBox.Checked = True Then
                        Dim day1 As Date = Nothing
                        ' The weekday comes from the day, month and year read above. It goes in
                        ' front of whatever mystring already holds.
                        day1 = New Date(year, month, day)
                        mystring = day1.ToString("ddd ") & mystring
                    End If

                    'end

                Case "Date Taken"
                    ' code to work out good dates vs windows vs exif 
                    If Form1.DateFormatUKRadioButton.Checked = True Then
                        ' Same property read and fallback as above. Only the first ten characters
                        ' are used, and text shorter than that fails at the Substring.
                        If imageFile.PropertyIdList.Contains(datetaken) Then
                            returnedinfo = Encoding.ASCII.GetString(imageFile.GetPropertyItem(datetaken).Value)
                        End If
                        If returnedinfo = Nothing Then
                            returnedinfo = FileInfoObject.LastWriteTime.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.InvariantCulture)
                        End If
                        returnedinfo = returnedinfo.Substring(0, 10)
                        Delimeter = returnedinfo.Split(CChar("/"))
                        If Delimeter.Length = 1 Then
                            Delimeter = returnedinfo.Split(CChar(":"))
                        End If
                        day = CType(Delimeter(0), Integer)
                        month = CType(Delimeter(1), Integer)
                        year = CType(Delimeter(2), Integer)
                        If day > 31 Then
                            day = CType(Delimeter(2), Integer)
                            year = CType(Delimeter(0), Integer)
                        End If

                        mystring = day & "/" & month & "/" & year
                    End If
                    'end
                    'code to work out good dates vs windows vs exif 
                    If Form1.DateFormatUSRadioButton.Checked = True Then
                        If imageFile.PropertyIdList.Contains(datetaken) Then
                            returnedinfo = Encoding.ASCII.GetString(imageFile.GetPropertyItem(datetaken).Value)
                        End If
                        If returnedinfo = Nothing Then
                            returnedinfo = FileInfoObject.LastWriteTime.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.InvariantCulture)
                        End If
                        returnedinfo = returnedinfo.Substring(0, 10)
                        Delimeter = returnedinfo.Split(CChar("/"))
                        If Delimeter.Length = 1 Then
                            Delimeter = returnedinfo.Split(CChar(":"))
                        End If
                        day = CType(Delimeter(0), Integer)
                        month = CType(Delimeter(1), Integer)
                        year = CType(Delimeter(2), Integer)
                        If day > 31 Then
                            day = CType(Delimeter(2), Integer)
                            year = CType(Delimeter(0), Integer)
                        End If

                        mystring = month & "/" & day & "/" & year
                    End If
                    If Form1.DayCheckBox.Checked = True Then
                        Dim day1 As Date = Nothing
                        ' The weekday comes from the day, month and year read above, as the camera
                        ' text "2020:12:25" does not parse as a Date.
                        day1 = New Date(year, month, day)
                        mystring = day1.ToString("ddd ") & mystring
                    End If
                    'end

                Case "Date Today"

                    ' Today's parts are unpadded, so 5 March 2021 gives "5/3/2021" here or
                    ' "3/5/2021" below.
                    If Form1.DateFormatUKRadioButton.Checked = True Then
                        mystring = Today.Date.Day & "/" & Today.Date.Month & "/" & Today.Date.Year
                    End If
                    If Form1.DateFormatUSRadioButton.Checked = True Then
                        mystring = Today.Date.Month & "/" & Today.Date.Day & "/" & Today.Date.Year
                    End If
                    If Form1.DayCheckBox.Checked = True Then
                        Dim day1 As Date = Nothing
                        ' Weekday of the current date, placed in front of the text.
                        day1 = Today
                        mystring = day1.ToString("ddd ") & mystring
                    End If

                ' The UK/US and weekday settings are not read in this case; only the AM/PM box
                ' applies.
                Case "Time Created"

                    'code to work out good dates vs windows vs exif 
                    returnedinfo = FileInfoObject.CreationTime.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.InvariantCulture)
                    ' Characters 11 to 18 hold the time for both the file time text and the camera
                    ' text. For example, "2020:12:25 14:30:05" gives "14:30:05".
                    returnedinfo = returnedinfo.Substring(11, 8)
                    ' The time text is shown as cut, in 24-hour form with leading zeros.
                    mystring = returnedinfo


                    If Form1.AMPMCheckBox.Checked = True Then
                        Dim day1 As Date = Nothing
                        ' CType converts the "HH:mm:ss" text to a Date using the current culture.
                        ' Only its hour decides the designator, so "14:30:05" appends " PM" in an
                        ' English culture.
                        day1 = CType(returnedinfo, Date)
                        mystring += day1.ToString(" tt")
                    End If
                    'end

                Case "Time Taken"
                    ' code to work out good dates vs windows vs exif 
                    If imageFile.PropertyIdList.Contains(datetaken) Then
                        ' This case does not check the radio buttons. The property text, or the
                        ' last-write fallback, is cut straight to its time.
                        returnedinfo = Encoding.ASCII.GetString(imageFile.GetPropertyItem(datetaken).Value)
                    End If
                    If returnedinfo = Nothing Then
                        returnedinfo = FileInfoObject.LastWriteTime.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.InvariantCulture)
                    End If
                    returnedinfo = returnedinfo.Substring(11, 8)
                    mystring = returnedinfo

                    If Form1.AMPMCheckBox.Checked = True Then
                        Dim day1 As Date = Nothing
                        day1 = CType(returnedinfo, Date)
                        mystring += day1.ToString(" tt")
                    End If
                    'end

                Case "Time Now"

                    ' Unpadded hour, minute and second, so 9:05:03 gives "9:5:3".
                    mystring = TimeOfDay.Hour & ":" & TimeOfDay.Minute & ":" & TimeOfDay.Second
                    If Form1.AMPMCheckBox.Checked = True Then
                        ' TimeOfDay is a Date, so " tt" yields its designator, giving "9:5:3 AM".
                        mystring += TimeOfDay.ToString(" tt")
                    End If
                    If Form1.DayCheckBox.Checked = True Then
                        ' The weekday goes first, giving "Fri 9:5:3 AM".
                        mystring = DateTime.Now.ToString("ddd ") & mystring
                    End If


            End Select

            ' Runs for every case. When mystring is Nothing, the label shows empty text.
            tForm.Visible = True
            tForm.Label1.Text = mystring
            ' Uses the module's font and colour fields as they stand at this call.
            tForm.Label1.Font = MyFont
            tForm.Label1.ForeColor = MyColor
            tForm.BringToFront()
            ' A Bitmap made from a path holds the file open until disposed, so this releases it
            ' for saving or renaming. The Catch releases it as well.
            imageFile.Dispose()
            imageFile = Nothing
            FileInfoObject = Nothing
            Return mystring
        Catch ex As Exception
            ' imageFile is Nothing only if the Bitmap constructor itself failed. Otherwise the
            ' open file is released before the message appears.
            If imageFile IsNot Nothing Then imageFile.Dispose()
            MsgBox(ex.Message & vbCrLf & "Unable to obtain file properties - missing properties", MsgBoxStyle.Critical, "Processing Error")
            ' Callers get Nothing on any failure and must test for it before using the text.
            Return Nothing
        End Try

    End Function

End Module
