<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class StartTests

    ' Runs the program's own start code, My.Application's OnCreateMainForm.
    Private Class ProgramStart
        Inherits Global.ImageDateTimeFileNameStampDemo.My.MyApplication

        ''' <summary>
        ''' OnCreateMainForm is Protected, so this subclass calls it and returns the MainForm it
        ''' set.
        ''' </summary>
        Function CreateMainForm() As Form
            OnCreateMainForm()
            Return MainForm
        End Function
    End Class

    <Fact>
    Public Sub StartMakesForm1TheMainFormWithTheControlsTheModuleReads()
        Dim main As Form = New ProgramStart().CreateMainForm()

        Assert.Same(Global.ImageDateTimeFileNameStampDemo.My.MyProject.Forms.Form1, main)
        ' ContainsKey matches these names among the form's direct child controls only.
        For Each name As String In {"jpgQualityComboBox", "FormatComboBox", "DateFormatUKRadioButton", "DateFormatUSRadioButton", "DayCheckBox", "AMPMCheckBox"}
            Assert.True(main.Controls.ContainsKey(name), name)
        Next
    End Sub

End Class
