Partial Class Form1
    Inherits System.Windows.Forms.Form

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents picCapture As System.Windows.Forms.PictureBox
    Friend WithEvents lstDevices As System.Windows.Forms.ListBox
    Friend WithEvents sfdImage As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Timer1 As System.Timers.Timer
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton_RA As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox_DEC_Stern As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Status As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_Breitengrad As System.Windows.Forms.TextBox
    Friend WithEvents btnKorrektur As System.Windows.Forms.Button
    Friend WithEvents TextBox_Info As System.Windows.Forms.TextBox
    Friend WithEvents RadioButton_Polhöhe As System.Windows.Forms.RadioButton
    Friend WithEvents ProgrammInfo As System.Windows.Forms.Button
    Friend WithEvents Analysefenster As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btn_Setup As System.Windows.Forms.Button
    Friend WithEvents btn_Format As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnStart As System.Windows.Forms.Button
    Friend WithEvents btnStop As System.Windows.Forms.Button
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBox_JF As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_invert As System.Windows.Forms.CheckBox
    Friend WithEvents C1Chart3D1 As C1.Win.C1Chart3D.C1Chart3D
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Checkbox_FS As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_3D As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Sternanalyse As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Genauigkeit As System.Windows.Forms.CheckBox
    Friend WithEvents C1Chart1 As C1.Win.C1Chart.C1Chart
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CheckBox_Pfad As System.Windows.Forms.CheckBox
    Friend WithEvents Button_Config As System.Windows.Forms.Button
    Friend WithEvents btn_calibrate As System.Windows.Forms.Button
    Friend WithEvents Timer_Calibrate As System.Timers.Timer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.lstDevices = New System.Windows.Forms.ListBox
        Me.btnStart = New System.Windows.Forms.Button
        Me.btnStop = New System.Windows.Forms.Button
        Me.btn_Setup = New System.Windows.Forms.Button
        Me.btn_Format = New System.Windows.Forms.Button
        Me.picCapture = New System.Windows.Forms.PictureBox
        Me.btn_calibrate = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.RadioButton_Polhöhe = New System.Windows.Forms.RadioButton
        Me.RadioButton_RA = New System.Windows.Forms.RadioButton
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.TextBox_Breitengrad = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.TextBox_DEC_Stern = New System.Windows.Forms.TextBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.CheckBox_JF = New System.Windows.Forms.CheckBox
        Me.CheckBox_invert = New System.Windows.Forms.CheckBox
        Me.CheckBox_Pfad = New System.Windows.Forms.CheckBox
        Me.Button_Config = New System.Windows.Forms.Button
        Me.ProgrammInfo = New System.Windows.Forms.Button
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.CheckBox_Sternanalyse = New System.Windows.Forms.CheckBox
        Me.Checkbox_FS = New System.Windows.Forms.CheckBox
        Me.CheckBox_3D = New System.Windows.Forms.CheckBox
        Me.CheckBox_Genauigkeit = New System.Windows.Forms.CheckBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.btnKorrektur = New System.Windows.Forms.Button
        Me.TextBox_Info = New System.Windows.Forms.TextBox
        Me.C1Chart3D1 = New C1.Win.C1Chart3D.C1Chart3D
        Me.Analysefenster = New System.Windows.Forms.PictureBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Status = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.C1Chart1 = New C1.Win.C1Chart.C1Chart
        Me.sfdImage = New System.Windows.Forms.SaveFileDialog
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Timer1 = New System.Timers.Timer
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer_Calibrate = New System.Timers.Timer
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.Timer1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Timer_Calibrate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.GroupBox3.Controls.Add(Me.lstDevices)
        Me.GroupBox3.Controls.Add(Me.btnStart)
        Me.GroupBox3.Controls.Add(Me.btnStop)
        Me.GroupBox3.Controls.Add(Me.btn_Setup)
        Me.GroupBox3.Controls.Add(Me.btn_Format)
        Me.GroupBox3.Controls.Add(Me.picCapture)
        Me.GroupBox3.Controls.Add(Me.btn_calibrate)
        Me.GroupBox3.ForeColor = System.Drawing.Color.White
        Me.GroupBox3.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(228, 174)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Webcam"
        '
        'lstDevices
        '
        Me.lstDevices.BackColor = System.Drawing.Color.White
        Me.lstDevices.ForeColor = System.Drawing.Color.Black
        Me.lstDevices.Location = New System.Drawing.Point(8, 18)
        Me.lstDevices.Name = "lstDevices"
        Me.lstDevices.Size = New System.Drawing.Size(212, 43)
        Me.lstDevices.TabIndex = 0
        '
        'btnStart
        '
        Me.btnStart.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnStart.Location = New System.Drawing.Point(8, 66)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(102, 26)
        Me.btnStart.TabIndex = 1
        Me.btnStart.Text = "Start"
        '
        'btnStop
        '
        Me.btnStop.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnStop.Enabled = False
        Me.btnStop.Location = New System.Drawing.Point(118, 66)
        Me.btnStop.Name = "btnStop"
        Me.btnStop.Size = New System.Drawing.Size(102, 26)
        Me.btnStop.TabIndex = 2
        Me.btnStop.Text = "Stop"
        '
        'btn_Setup
        '
        Me.btn_Setup.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btn_Setup.Enabled = False
        Me.btn_Setup.Location = New System.Drawing.Point(8, 96)
        Me.btn_Setup.Name = "btn_Setup"
        Me.btn_Setup.Size = New System.Drawing.Size(102, 24)
        Me.btn_Setup.TabIndex = 3
        Me.btn_Setup.Text = "Setup"
        '
        'btn_Format
        '
        Me.btn_Format.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btn_Format.Enabled = False
        Me.btn_Format.Location = New System.Drawing.Point(118, 96)
        Me.btn_Format.Name = "btn_Format"
        Me.btn_Format.Size = New System.Drawing.Size(102, 24)
        Me.btn_Format.TabIndex = 4
        Me.btn_Format.Text = "Format"
        '
        'picCapture
        '
        Me.picCapture.BackColor = System.Drawing.Color.Black
        Me.picCapture.Location = New System.Drawing.Point(8, 124)
        Me.picCapture.Name = "picCapture"
        Me.picCapture.Size = New System.Drawing.Size(64, 44)
        Me.picCapture.TabIndex = 5
        Me.picCapture.TabStop = False
        '
        'btn_calibrate
        '
        Me.btn_calibrate.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btn_calibrate.Location = New System.Drawing.Point(80, 134)
        Me.btn_calibrate.Name = "btn_calibrate"
        Me.btn_calibrate.Size = New System.Drawing.Size(140, 26)
        Me.btn_calibrate.TabIndex = 6
        Me.btn_calibrate.Text = "Kalibrieren"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.RadioButton_Polhöhe)
        Me.GroupBox1.Controls.Add(Me.RadioButton_RA)
        Me.GroupBox1.ForeColor = System.Drawing.Color.White
        Me.GroupBox1.Location = New System.Drawing.Point(6, 184)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(228, 88)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Justierung"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(212, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Zu justierende Achse:"
        '
        'RadioButton_Polhöhe
        '
        Me.RadioButton_Polhöhe.Location = New System.Drawing.Point(8, 38)
        Me.RadioButton_Polhöhe.Name = "RadioButton_Polhöhe"
        Me.RadioButton_Polhöhe.Size = New System.Drawing.Size(212, 20)
        Me.RadioButton_Polhöhe.TabIndex = 1
        Me.RadioButton_Polhöhe.Text = "Polhöhe"
        '
        'RadioButton_RA
        '
        Me.RadioButton_RA.Checked = True
        Me.RadioButton_RA.Location = New System.Drawing.Point(8, 60)
        Me.RadioButton_RA.Name = "RadioButton_RA"
        Me.RadioButton_RA.Size = New System.Drawing.Size(212, 20)
        Me.RadioButton_RA.TabIndex = 2
        Me.RadioButton_RA.TabStop = True
        Me.RadioButton_RA.Text = "RA-Achse (Azimut)"
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.TextBox_Breitengrad)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.TextBox_DEC_Stern)
        Me.GroupBox2.ForeColor = System.Drawing.Color.White
        Me.GroupBox2.Location = New System.Drawing.Point(6, 276)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(228, 72)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Koordinaten"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 20)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 16)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Breitengrad:"
        '
        'TextBox_Breitengrad
        '
        Me.TextBox_Breitengrad.ForeColor = System.Drawing.Color.Black
        Me.TextBox_Breitengrad.Location = New System.Drawing.Point(110, 17)
        Me.TextBox_Breitengrad.Name = "TextBox_Breitengrad"
        Me.TextBox_Breitengrad.Size = New System.Drawing.Size(110, 20)
        Me.TextBox_Breitengrad.TabIndex = 1
        Me.TextBox_Breitengrad.Text = ""
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 46)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "DEC Stern:"
        '
        'TextBox_DEC_Stern
        '
        Me.TextBox_DEC_Stern.ForeColor = System.Drawing.Color.Black
        Me.TextBox_DEC_Stern.Location = New System.Drawing.Point(110, 43)
        Me.TextBox_DEC_Stern.Name = "TextBox_DEC_Stern"
        Me.TextBox_DEC_Stern.Size = New System.Drawing.Size(110, 20)
        Me.TextBox_DEC_Stern.TabIndex = 3
        Me.TextBox_DEC_Stern.Text = "0"
        '
        'GroupBox5
        '
        Me.GroupBox5.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.GroupBox5.Controls.Add(Me.CheckBox_JF)
        Me.GroupBox5.Controls.Add(Me.CheckBox_invert)
        Me.GroupBox5.Controls.Add(Me.CheckBox_Pfad)
        Me.GroupBox5.Controls.Add(Me.Button_Config)
        Me.GroupBox5.Controls.Add(Me.ProgrammInfo)
        Me.GroupBox5.ForeColor = System.Drawing.Color.White
        Me.GroupBox5.Location = New System.Drawing.Point(6, 352)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(228, 116)
        Me.GroupBox5.TabIndex = 3
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Optionen"
        '
        'CheckBox_JF
        '
        Me.CheckBox_JF.Location = New System.Drawing.Point(8, 18)
        Me.CheckBox_JF.Name = "CheckBox_JF"
        Me.CheckBox_JF.Size = New System.Drawing.Size(212, 20)
        Me.CheckBox_JF.TabIndex = 0
        Me.CheckBox_JF.Text = "Justierraster"
        '
        'CheckBox_invert
        '
        Me.CheckBox_invert.Location = New System.Drawing.Point(8, 40)
        Me.CheckBox_invert.Name = "CheckBox_invert"
        Me.CheckBox_invert.Size = New System.Drawing.Size(212, 20)
        Me.CheckBox_invert.TabIndex = 1
        Me.CheckBox_invert.Text = "Bild invertieren"
        '
        'CheckBox_Pfad
        '
        Me.CheckBox_Pfad.Location = New System.Drawing.Point(8, 62)
        Me.CheckBox_Pfad.Name = "CheckBox_Pfad"
        Me.CheckBox_Pfad.Size = New System.Drawing.Size(212, 20)
        Me.CheckBox_Pfad.TabIndex = 2
        Me.CheckBox_Pfad.Text = "Trackingpfad anzeigen"
        '
        'Button_Config
        '
        Me.Button_Config.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Button_Config.Location = New System.Drawing.Point(8, 86)
        Me.Button_Config.Name = "Button_Config"
        Me.Button_Config.Size = New System.Drawing.Size(104, 24)
        Me.Button_Config.TabIndex = 3
        Me.Button_Config.Text = "Einstellungen"
        '
        'ProgrammInfo
        '
        Me.ProgrammInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ProgrammInfo.Location = New System.Drawing.Point(116, 86)
        Me.ProgrammInfo.Name = "ProgrammInfo"
        Me.ProgrammInfo.Size = New System.Drawing.Size(104, 24)
        Me.ProgrammInfo.TabIndex = 4
        Me.ProgrammInfo.Text = "Programminfo"
        '
        'GroupBox6
        '
        Me.GroupBox6.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.GroupBox6.Controls.Add(Me.CheckBox_Sternanalyse)
        Me.GroupBox6.Controls.Add(Me.Checkbox_FS)
        Me.GroupBox6.Controls.Add(Me.CheckBox_3D)
        Me.GroupBox6.Controls.Add(Me.CheckBox_Genauigkeit)
        Me.GroupBox6.ForeColor = System.Drawing.Color.White
        Me.GroupBox6.Location = New System.Drawing.Point(6, 472)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(228, 110)
        Me.GroupBox6.TabIndex = 4
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Sternanalyse:"
        '
        'CheckBox_Sternanalyse
        '
        Me.CheckBox_Sternanalyse.Location = New System.Drawing.Point(8, 18)
        Me.CheckBox_Sternanalyse.Name = "CheckBox_Sternanalyse"
        Me.CheckBox_Sternanalyse.Size = New System.Drawing.Size(212, 20)
        Me.CheckBox_Sternanalyse.TabIndex = 0
        Me.CheckBox_Sternanalyse.Text = "Sternanalyse anzeigen"
        '
        'Checkbox_FS
        '
        Me.Checkbox_FS.Location = New System.Drawing.Point(8, 40)
        Me.Checkbox_FS.Name = "Checkbox_FS"
        Me.Checkbox_FS.Size = New System.Drawing.Size(212, 20)
        Me.Checkbox_FS.TabIndex = 1
        Me.Checkbox_FS.Text = "Vollbild"
        '
        'CheckBox_3D
        '
        Me.CheckBox_3D.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_3D.Checked = True
        Me.CheckBox_3D.Location = New System.Drawing.Point(8, 62)
        Me.CheckBox_3D.Name = "CheckBox_3D"
        Me.CheckBox_3D.Size = New System.Drawing.Size(212, 20)
        Me.CheckBox_3D.TabIndex = 2
        Me.CheckBox_3D.Text = "3D"
        '
        'CheckBox_Genauigkeit
        '
        Me.CheckBox_Genauigkeit.Location = New System.Drawing.Point(8, 84)
        Me.CheckBox_Genauigkeit.Name = "CheckBox_Genauigkeit"
        Me.CheckBox_Genauigkeit.Size = New System.Drawing.Size(212, 20)
        Me.CheckBox_Genauigkeit.TabIndex = 3
        Me.CheckBox_Genauigkeit.Text = "Hohe Genauigkeit"
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.GroupBox4.Controls.Add(Me.btnKorrektur)
        Me.GroupBox4.Controls.Add(Me.TextBox_Info)
        Me.GroupBox4.ForeColor = System.Drawing.Color.White
        Me.GroupBox4.Location = New System.Drawing.Point(6, 586)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(228, 188)
        Me.GroupBox4.TabIndex = 5
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Korrektur"
        '
        'btnKorrektur
        '
        Me.btnKorrektur.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnKorrektur.Enabled = False
        Me.btnKorrektur.Location = New System.Drawing.Point(8, 18)
        Me.btnKorrektur.Name = "btnKorrektur"
        Me.btnKorrektur.Size = New System.Drawing.Size(212, 26)
        Me.btnKorrektur.TabIndex = 0
        Me.btnKorrektur.Text = "Korrektur anzeigen"
        '
        'TextBox_Info
        '
        Me.TextBox_Info.ForeColor = System.Drawing.Color.Black
        Me.TextBox_Info.Location = New System.Drawing.Point(8, 50)
        Me.TextBox_Info.Multiline = True
        Me.TextBox_Info.Name = "TextBox_Info"
        Me.TextBox_Info.ReadOnly = True
        Me.TextBox_Info.Size = New System.Drawing.Size(212, 130)
        Me.TextBox_Info.TabIndex = 1
        Me.TextBox_Info.Text = ""
        '
        'C1Chart3D1
        '
        Me.C1Chart3D1.Location = New System.Drawing.Point(544, 352)
        Me.C1Chart3D1.Name = "C1Chart3D1"
        Me.C1Chart3D1.Size = New System.Drawing.Size(320, 270)
        Me.C1Chart3D1.TabIndex = 6
        Me.C1Chart3D1.Visible = False
        '
        'Analysefenster
        '
        Me.Analysefenster.BackColor = System.Drawing.Color.Black
        Me.Analysefenster.Location = New System.Drawing.Point(240, 6)
        Me.Analysefenster.Name = "Analysefenster"
        Me.Analysefenster.Size = New System.Drawing.Size(640, 480)
        Me.Analysefenster.TabIndex = 7
        Me.Analysefenster.TabStop = False
        '
        'Label5
        '
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(240, 490)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(300, 16)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Status:"
        '
        'Status
        '
        Me.Status.Location = New System.Drawing.Point(240, 508)
        Me.Status.Multiline = True
        Me.Status.Name = "Status"
        Me.Status.ReadOnly = True
        Me.Status.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Status.Size = New System.Drawing.Size(300, 114)
        Me.Status.TabIndex = 9
        Me.Status.Text = ""
        '
        'Label3
        '
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(240, 626)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(300, 16)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Drift:"
        '
        'C1Chart1
        '
        Me.C1Chart1.Location = New System.Drawing.Point(240, 644)
        Me.C1Chart1.Name = "C1Chart1"
        Me.C1Chart1.Size = New System.Drawing.Size(640, 130)
        Me.C1Chart1.TabIndex = 11
        '
        'Timer1
        '
        Me.Timer1.SynchronizingObject = Me
        '
        'Timer2
        '
        Me.Timer2.Interval = 1000
        '
        'Timer_Calibrate
        '
        Me.Timer_Calibrate.SynchronizingObject = Me
        '
        'Form1
        '
        Me.BackColor = System.Drawing.Color.Maroon
        Me.ClientSize = New System.Drawing.Size(888, 780)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.C1Chart3D1)
        Me.Controls.Add(Me.Analysefenster)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Status)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.C1Chart1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.Text = "WCS - WebCamScheinern"
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        CType(Me.Timer1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Timer_Calibrate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
