<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.OpenButton = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.FormatLabel = New System.Windows.Forms.Label()
        Me.FormatComboBox = New System.Windows.Forms.ComboBox()
        Me.DateFormatUKRadioButton = New System.Windows.Forms.RadioButton()
        Me.DateFormatUSRadioButton = New System.Windows.Forms.RadioButton()
        Me.DayCheckBox = New System.Windows.Forms.CheckBox()
        Me.AMPMCheckBox = New System.Windows.Forms.CheckBox()
        Me.FontButton = New System.Windows.Forms.Button()
        Me.ColourButton = New System.Windows.Forms.Button()
        Me.QualityLabel = New System.Windows.Forms.Label()
        Me.jpgQualityComboBox = New System.Windows.Forms.ComboBox()
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.FontDialog1 = New System.Windows.Forms.FontDialog()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OpenButton
        '
        Me.OpenButton.Location = New System.Drawing.Point(12, 12)
        Me.OpenButton.Name = "OpenButton"
        Me.OpenButton.Size = New System.Drawing.Size(75, 23)
        Me.OpenButton.TabIndex = 0
        Me.OpenButton.Text = "Open"
        Me.OpenButton.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Location = New System.Drawing.Point(12, 44)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(400, 360)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'FormatLabel
        '
        Me.FormatLabel.AutoSize = True
        Me.FormatLabel.Location = New System.Drawing.Point(424, 14)
        Me.FormatLabel.Name = "FormatLabel"
        Me.FormatLabel.TabIndex = 2
        Me.FormatLabel.Text = "Stamp format"
        '
        'FormatComboBox
        '
        Me.FormatComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FormatComboBox.Items.AddRange(New Object() {"Date and Time Created", "Date and Time Taken", "Date and Time Now", "Time and Date Created", "Time and Date Taken", "Time and Date Now", "Date Created", "Date Taken", "Date Today", "Time Created", "Time Taken", "Time Now"})
        Me.FormatComboBox.Location = New System.Drawing.Point(424, 32)
        Me.FormatComboBox.Name = "FormatComboBox"
        Me.FormatComboBox.Size = New System.Drawing.Size(200, 21)
        Me.FormatComboBox.TabIndex = 3
        '
        'DateFormatUKRadioButton
        '
        Me.DateFormatUKRadioButton.AutoSize = True
        Me.DateFormatUKRadioButton.Checked = True
        Me.DateFormatUKRadioButton.Location = New System.Drawing.Point(424, 62)
        Me.DateFormatUKRadioButton.Name = "DateFormatUKRadioButton"
        Me.DateFormatUKRadioButton.TabIndex = 4
        Me.DateFormatUKRadioButton.TabStop = True
        Me.DateFormatUKRadioButton.Text = "UK date (day/month/year)"
        Me.DateFormatUKRadioButton.UseVisualStyleBackColor = True
        '
        'DateFormatUSRadioButton
        '
        Me.DateFormatUSRadioButton.AutoSize = True
        Me.DateFormatUSRadioButton.Location = New System.Drawing.Point(424, 86)
        Me.DateFormatUSRadioButton.Name = "DateFormatUSRadioButton"
        Me.DateFormatUSRadioButton.TabIndex = 5
        Me.DateFormatUSRadioButton.Text = "US date (month/day/year)"
        Me.DateFormatUSRadioButton.UseVisualStyleBackColor = True
        '
        'DayCheckBox
        '
        Me.DayCheckBox.AutoSize = True
        Me.DayCheckBox.Location = New System.Drawing.Point(424, 116)
        Me.DayCheckBox.Name = "DayCheckBox"
        Me.DayCheckBox.TabIndex = 6
        Me.DayCheckBox.Text = "Day of the week"
        Me.DayCheckBox.UseVisualStyleBackColor = True
        '
        'AMPMCheckBox
        '
        Me.AMPMCheckBox.AutoSize = True
        Me.AMPMCheckBox.Location = New System.Drawing.Point(424, 140)
        Me.AMPMCheckBox.Name = "AMPMCheckBox"
        Me.AMPMCheckBox.TabIndex = 7
        Me.AMPMCheckBox.Text = "AM/PM"
        Me.AMPMCheckBox.UseVisualStyleBackColor = True
        '
        'FontButton
        '
        Me.FontButton.Location = New System.Drawing.Point(424, 172)
        Me.FontButton.Name = "FontButton"
        Me.FontButton.Size = New System.Drawing.Size(75, 23)
        Me.FontButton.TabIndex = 8
        Me.FontButton.Text = "Font..."
        Me.FontButton.UseVisualStyleBackColor = True
        '
        'ColourButton
        '
        Me.ColourButton.Location = New System.Drawing.Point(505, 172)
        Me.ColourButton.Name = "ColourButton"
        Me.ColourButton.Size = New System.Drawing.Size(75, 23)
        Me.ColourButton.TabIndex = 9
        Me.ColourButton.Text = "Colour..."
        Me.ColourButton.UseVisualStyleBackColor = True
        '
        'QualityLabel
        '
        Me.QualityLabel.AutoSize = True
        Me.QualityLabel.Location = New System.Drawing.Point(424, 212)
        Me.QualityLabel.Name = "QualityLabel"
        Me.QualityLabel.TabIndex = 10
        Me.QualityLabel.Text = "JPEG quality"
        '
        'jpgQualityComboBox
        '
        Me.jpgQualityComboBox.Items.AddRange(New Object() {"10", "20", "30", "40", "50", "60", "70", "80", "90", "100"})
        Me.jpgQualityComboBox.Location = New System.Drawing.Point(424, 230)
        Me.jpgQualityComboBox.Name = "jpgQualityComboBox"
        Me.jpgQualityComboBox.Size = New System.Drawing.Size(80, 21)
        Me.jpgQualityComboBox.TabIndex = 11
        Me.jpgQualityComboBox.Text = "90"
        '
        'SaveButton
        '
        Me.SaveButton.Location = New System.Drawing.Point(424, 262)
        Me.SaveButton.Name = "SaveButton"
        Me.SaveButton.Size = New System.Drawing.Size(75, 23)
        Me.SaveButton.TabIndex = 12
        Me.SaveButton.Text = "Save"
        Me.SaveButton.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Filter = "Images (*.jpg;*.jpeg;*.png;*.gif;*.bmp;*.tiff)|*.jpg;*.jpeg;*.png;*.gif;*.bmp;*.tiff|All files (*.*)|*.*"
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.Filter = "JPEG image (*.jpg)|*.jpg;*.jpeg"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(640, 416)
        Me.Controls.Add(Me.OpenButton)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.FormatLabel)
        Me.Controls.Add(Me.FormatComboBox)
        Me.Controls.Add(Me.DateFormatUKRadioButton)
        Me.Controls.Add(Me.DateFormatUSRadioButton)
        Me.Controls.Add(Me.DayCheckBox)
        Me.Controls.Add(Me.AMPMCheckBox)
        Me.Controls.Add(Me.FontButton)
        Me.Controls.Add(Me.ColourButton)
        Me.Controls.Add(Me.QualityLabel)
        Me.Controls.Add(Me.jpgQualityComboBox)
        Me.Controls.Add(Me.SaveButton)
        Me.Name = "Form1"
        Me.Text = "Image Date Time File Name Stamp Demo"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents OpenButton As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents FormatLabel As System.Windows.Forms.Label
    Friend WithEvents FormatComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents DateFormatUKRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents DateFormatUSRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents DayCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents AMPMCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents FontButton As System.Windows.Forms.Button
    Friend WithEvents ColourButton As System.Windows.Forms.Button
    Friend WithEvents QualityLabel As System.Windows.Forms.Label
    Friend WithEvents jpgQualityComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
End Class
