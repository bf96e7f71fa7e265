<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WCSConfig
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ' Designervariablen
    Private components As System.ComponentModel.IContainer
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents RadioButton_Toucam As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_EOS300 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_EOS350 As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton_EOS20 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_Nikon As System.Windows.Forms.RadioButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label_Berechnung As System.Windows.Forms.Label
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton_andere As System.Windows.Forms.RadioButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox_ChipX As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents RB_nicht_invertieren As System.Windows.Forms.RadioButton
    Friend WithEvents RB_invertieren As System.Windows.Forms.RadioButton
    Friend WithEvents RB_Osten As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox_ChipY As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox_ResY As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents RB_Westen As System.Windows.Forms.RadioButton
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TextBox_ResX As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TextBox_Brennweite As System.Windows.Forms.TextBox
    Friend WithEvents RB_Norden As System.Windows.Forms.RadioButton
    Friend WithEvents RB_Sueden As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox_Chip As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Btn_OK As System.Windows.Forms.Button
    Friend WithEvents GroupBox_ArcSec As System.Windows.Forms.GroupBox
    Friend WithEvents Button_Cancel As System.Windows.Forms.Button

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(WCSConfig))
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox_ArcSec = New System.Windows.Forms.GroupBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.Label_Berechnung = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.TextBox_Brennweite = New System.Windows.Forms.TextBox
        Me.GroupBox_Chip = New System.Windows.Forms.GroupBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.TextBox_ResY = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.TextBox_ResX = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.TextBox_ChipY = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.TextBox_ChipX = New System.Windows.Forms.TextBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.RadioButton_Toucam = New System.Windows.Forms.RadioButton
        Me.RadioButton_andere = New System.Windows.Forms.RadioButton
        Me.RadioButton_EOS20 = New System.Windows.Forms.RadioButton
        Me.RadioButton_Nikon = New System.Windows.Forms.RadioButton
        Me.RadioButton_EOS350 = New System.Windows.Forms.RadioButton
        Me.RadioButton_EOS300 = New System.Windows.Forms.RadioButton
        Me.CheckBox_ArcSec = New System.Windows.Forms.CheckBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Label_Timing = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.TrackBar_Timing = New System.Windows.Forms.TrackBar
        Me.Btn_OK = New System.Windows.Forms.Button
        Me.Button_Cancel = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.RB_Sueden = New System.Windows.Forms.RadioButton
        Me.RB_Norden = New System.Windows.Forms.RadioButton
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.RB_Westen = New System.Windows.Forms.RadioButton
        Me.RB_Osten = New System.Windows.Forms.RadioButton
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.RB_invertieren = New System.Windows.Forms.RadioButton
        Me.RB_nicht_invertieren = New System.Windows.Forms.RadioButton
        Me.GroupBox_ArcSec.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox_Chip.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.TrackBar_Timing, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 48.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Firebrick
        Me.Label1.Location = New System.Drawing.Point(384, -6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(184, 42)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "WCS"
        '
        'GroupBox_ArcSec
        '
        Me.GroupBox_ArcSec.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.GroupBox_ArcSec.Controls.Add(Me.GroupBox5)
        Me.GroupBox_ArcSec.Controls.Add(Me.GroupBox4)
        Me.GroupBox_ArcSec.Controls.Add(Me.GroupBox_Chip)
        Me.GroupBox_ArcSec.Controls.Add(Me.GroupBox2)
        Me.GroupBox_ArcSec.Enabled = False
        Me.GroupBox_ArcSec.ForeColor = System.Drawing.Color.White
        Me.GroupBox_ArcSec.Location = New System.Drawing.Point(32, 240)
        Me.GroupBox_ArcSec.Name = "GroupBox_ArcSec"
        Me.GroupBox_ArcSec.Size = New System.Drawing.Size(544, 352)
        Me.GroupBox_ArcSec.TabIndex = 1
        Me.GroupBox_ArcSec.TabStop = False
        Me.GroupBox_ArcSec.Text = "Berechnung in Bogensekunden"
        '
        'GroupBox5
        '
        Me.GroupBox5.BackColor = System.Drawing.Color.FromArgb(CType(CType(84, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.GroupBox5.Controls.Add(Me.Label_Berechnung)
        Me.GroupBox5.Location = New System.Drawing.Point(24, 248)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(496, 88)
        Me.GroupBox5.TabIndex = 9
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Berechnungsgrundlagen:"
        '
        'Label_Berechnung
        '
        Me.Label_Berechnung.Location = New System.Drawing.Point(16, 32)
        Me.Label_Berechnung.Name = "Label_Berechnung"
        Me.Label_Berechnung.Size = New System.Drawing.Size(464, 48)
        Me.Label_Berechnung.TabIndex = 0
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.Color.FromArgb(CType(CType(84, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.GroupBox4.Controls.Add(Me.Label8)
        Me.GroupBox4.Controls.Add(Me.TextBox_Brennweite)
        Me.GroupBox4.Location = New System.Drawing.Point(24, 192)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(496, 48)
        Me.GroupBox4.TabIndex = 8
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Teleskop:"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(16, 21)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(104, 23)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "Brennweite in mm:"
        '
        'TextBox_Brennweite
        '
        Me.TextBox_Brennweite.Location = New System.Drawing.Point(120, 17)
        Me.TextBox_Brennweite.Name = "TextBox_Brennweite"
        Me.TextBox_Brennweite.Size = New System.Drawing.Size(48, 20)
        Me.TextBox_Brennweite.TabIndex = 7
        Me.TextBox_Brennweite.Text = ""
        '
        'GroupBox_Chip
        '
        Me.GroupBox_Chip.BackColor = System.Drawing.Color.FromArgb(CType(CType(84, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.GroupBox_Chip.Controls.Add(Me.Label5)
        Me.GroupBox_Chip.Controls.Add(Me.TextBox_ResY)
        Me.GroupBox_Chip.Controls.Add(Me.Label6)
        Me.GroupBox_Chip.Controls.Add(Me.Label7)
        Me.GroupBox_Chip.Controls.Add(Me.TextBox_ResX)
        Me.GroupBox_Chip.Controls.Add(Me.Label4)
        Me.GroupBox_Chip.Controls.Add(Me.TextBox_ChipY)
        Me.GroupBox_Chip.Controls.Add(Me.Label3)
        Me.GroupBox_Chip.Controls.Add(Me.Label2)
        Me.GroupBox_Chip.Controls.Add(Me.TextBox_ChipX)
        Me.GroupBox_Chip.Enabled = False
        Me.GroupBox_Chip.Location = New System.Drawing.Point(24, 104)
        Me.GroupBox_Chip.Name = "GroupBox_Chip"
        Me.GroupBox_Chip.Size = New System.Drawing.Size(496, 80)
        Me.GroupBox_Chip.TabIndex = 7
        Me.GroupBox_Chip.TabStop = False
        Me.GroupBox_Chip.Text = "Kamerachip-Dimensionen"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(288, 51)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 16)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "px"
        '
        'TextBox_ResY
        '
        Me.TextBox_ResY.Location = New System.Drawing.Point(232, 47)
        Me.TextBox_ResY.Name = "TextBox_ResY"
        Me.TextBox_ResY.Size = New System.Drawing.Size(48, 20)
        Me.TextBox_ResY.TabIndex = 8
        Me.TextBox_ResY.Text = ""
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(176, 51)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(56, 24)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "px  x  Y:"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(40, 51)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(80, 23)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Auflösung  X:"
        '
        'TextBox_ResX
        '
        Me.TextBox_ResX.Location = New System.Drawing.Point(120, 47)
        Me.TextBox_ResX.Name = "TextBox_ResX"
        Me.TextBox_ResX.Size = New System.Drawing.Size(48, 20)
        Me.TextBox_ResX.TabIndex = 5
        Me.TextBox_ResX.Text = ""
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(288, 23)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 16)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "mm"
        '
        'TextBox_ChipY
        '
        Me.TextBox_ChipY.Location = New System.Drawing.Point(232, 20)
        Me.TextBox_ChipY.Name = "TextBox_ChipY"
        Me.TextBox_ChipY.Size = New System.Drawing.Size(48, 20)
        Me.TextBox_ChipY.TabIndex = 3
        Me.TextBox_ChipY.Text = ""
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(176, 23)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 24)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "mm  x  Y:"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(40, 23)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 23)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Chipgröße  X:"
        '
        'TextBox_ChipX
        '
        Me.TextBox_ChipX.Location = New System.Drawing.Point(120, 20)
        Me.TextBox_ChipX.Name = "TextBox_ChipX"
        Me.TextBox_ChipX.Size = New System.Drawing.Size(48, 20)
        Me.TextBox_ChipX.TabIndex = 0
        Me.TextBox_ChipX.Text = ""
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.FromArgb(CType(CType(84, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.GroupBox2.Controls.Add(Me.RadioButton_Toucam)
        Me.GroupBox2.Controls.Add(Me.RadioButton_andere)
        Me.GroupBox2.Controls.Add(Me.RadioButton_EOS20)
        Me.GroupBox2.Controls.Add(Me.RadioButton_Nikon)
        Me.GroupBox2.Controls.Add(Me.RadioButton_EOS350)
        Me.GroupBox2.Controls.Add(Me.RadioButton_EOS300)
        Me.GroupBox2.Location = New System.Drawing.Point(24, 24)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(496, 72)
        Me.GroupBox2.TabIndex = 6
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Kamera:"
        '
        'RadioButton_Toucam
        '
        Me.RadioButton_Toucam.Location = New System.Drawing.Point(49, 16)
        Me.RadioButton_Toucam.Name = "RadioButton_Toucam"
        Me.RadioButton_Toucam.TabIndex = 0
        Me.RadioButton_Toucam.Text = "Toucam"
        '
        'RadioButton_andere
        '
        Me.RadioButton_andere.Location = New System.Drawing.Point(345, 40)
        Me.RadioButton_andere.Name = "RadioButton_andere"
        Me.RadioButton_andere.TabIndex = 5
        Me.RadioButton_andere.Text = "andere ..."
        '
        'RadioButton_EOS20
        '
        Me.RadioButton_EOS20.Location = New System.Drawing.Point(49, 40)
        Me.RadioButton_EOS20.Name = "RadioButton_EOS20"
        Me.RadioButton_EOS20.TabIndex = 3
        Me.RadioButton_EOS20.Text = "EOS 20D"
        '
        'RadioButton_Nikon
        '
        Me.RadioButton_Nikon.Location = New System.Drawing.Point(193, 40)
        Me.RadioButton_Nikon.Name = "RadioButton_Nikon"
        Me.RadioButton_Nikon.TabIndex = 4
        Me.RadioButton_Nikon.Text = "Nikon D70"
        '
        'RadioButton_EOS350
        '
        Me.RadioButton_EOS350.Location = New System.Drawing.Point(345, 16)
        Me.RadioButton_EOS350.Name = "RadioButton_EOS350"
        Me.RadioButton_EOS350.TabIndex = 2
        Me.RadioButton_EOS350.Text = "EOS 350D"
        '
        'RadioButton_EOS300
        '
        Me.RadioButton_EOS300.Location = New System.Drawing.Point(193, 16)
        Me.RadioButton_EOS300.Name = "RadioButton_EOS300"
        Me.RadioButton_EOS300.TabIndex = 1
        Me.RadioButton_EOS300.Text = "EOS 300D/10D"
        '
        'CheckBox_ArcSec
        '
        Me.CheckBox_ArcSec.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox_ArcSec.ForeColor = System.Drawing.Color.White
        Me.CheckBox_ArcSec.Location = New System.Drawing.Point(40, 214)
        Me.CheckBox_ArcSec.Name = "CheckBox_ArcSec"
        Me.CheckBox_ArcSec.Size = New System.Drawing.Size(320, 24)
        Me.CheckBox_ArcSec.TabIndex = 2
        Me.CheckBox_ArcSec.Text = "Abweichungsberechnung in Sekunden (Standard = Pixel)"
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.FromArgb(CType(CType(84, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.GroupBox3.Controls.Add(Me.Label_Timing)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.TrackBar_Timing)
        Me.GroupBox3.ForeColor = System.Drawing.Color.White
        Me.GroupBox3.Location = New System.Drawing.Point(32, 34)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(544, 86)
        Me.GroupBox3.TabIndex = 11
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Allgemeines:"
        '
        'Label_Timing
        '
        Me.Label_Timing.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Timing.Location = New System.Drawing.Point(280, 44)
        Me.Label_Timing.Name = "Label_Timing"
        Me.Label_Timing.Size = New System.Drawing.Size(232, 23)
        Me.Label_Timing.TabIndex = 2
        Me.Label_Timing.Text = "ms"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(24, 21)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(488, 23)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "Timingverhalten (links=schnell, rechts=langsam)"
        '
        'TrackBar_Timing
        '
        Me.TrackBar_Timing.BackColor = System.Drawing.Color.FromArgb(CType(CType(84, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TrackBar_Timing.LargeChange = 20
        Me.TrackBar_Timing.Location = New System.Drawing.Point(16, 37)
        Me.TrackBar_Timing.Maximum = 800
        Me.TrackBar_Timing.Minimum = 100
        Me.TrackBar_Timing.Name = "TrackBar_Timing"
        Me.TrackBar_Timing.Size = New System.Drawing.Size(248, 45)
        Me.TrackBar_Timing.TabIndex = 20
        Me.TrackBar_Timing.Value = 450
        '
        'Btn_OK
        '
        Me.Btn_OK.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Btn_OK.ForeColor = System.Drawing.Color.White
        Me.Btn_OK.Location = New System.Drawing.Point(56, 598)
        Me.Btn_OK.Name = "Btn_OK"
        Me.Btn_OK.Size = New System.Drawing.Size(112, 40)
        Me.Btn_OK.TabIndex = 12
        Me.Btn_OK.Text = "OK"
        '
        'Button_Cancel
        '
        Me.Button_Cancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Button_Cancel.ForeColor = System.Drawing.Color.White
        Me.Button_Cancel.Location = New System.Drawing.Point(440, 598)
        Me.Button_Cancel.Name = "Button_Cancel"
        Me.Button_Cancel.Size = New System.Drawing.Size(112, 40)
        Me.Button_Cancel.TabIndex = 13
        Me.Button_Cancel.Text = "Cancel"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(84, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.GroupBox1.Controls.Add(Me.RB_Sueden)
        Me.GroupBox1.Controls.Add(Me.RB_Norden)
        Me.GroupBox1.ForeColor = System.Drawing.Color.White
        Me.GroupBox1.Location = New System.Drawing.Point(32, 128)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(168, 80)
        Me.GroupBox1.TabIndex = 14
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Stern für die RA-Achse"
        '
        'RB_Sueden
        '
        Me.RB_Sueden.Location = New System.Drawing.Point(16, 47)
        Me.RB_Sueden.Name = "RB_Sueden"
        Me.RB_Sueden.Size = New System.Drawing.Size(144, 24)
        Me.RB_Sueden.TabIndex = 1
        Me.RB_Sueden.Text = "im Süden"
        '
        'RB_Norden
        '
        Me.RB_Norden.Location = New System.Drawing.Point(16, 16)
        Me.RB_Norden.Name = "RB_Norden"
        Me.RB_Norden.Size = New System.Drawing.Size(144, 24)
        Me.RB_Norden.TabIndex = 0
        Me.RB_Norden.Text = "im Norden"
        '
        'GroupBox6
        '
        Me.GroupBox6.BackColor = System.Drawing.Color.FromArgb(CType(CType(84, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.GroupBox6.Controls.Add(Me.RB_Westen)
        Me.GroupBox6.Controls.Add(Me.RB_Osten)
        Me.GroupBox6.ForeColor = System.Drawing.Color.White
        Me.GroupBox6.Location = New System.Drawing.Point(219, 128)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(168, 80)
        Me.GroupBox6.TabIndex = 15
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Stern für die DEC-Achse"
        '
        'RB_Westen
        '
        Me.RB_Westen.Location = New System.Drawing.Point(16, 47)
        Me.RB_Westen.Name = "RB_Westen"
        Me.RB_Westen.Size = New System.Drawing.Size(144, 24)
        Me.RB_Westen.TabIndex = 1
        Me.RB_Westen.Text = "Westen"
        '
        'RB_Osten
        '
        Me.RB_Osten.Location = New System.Drawing.Point(16, 16)
        Me.RB_Osten.Name = "RB_Osten"
        Me.RB_Osten.Size = New System.Drawing.Size(144, 24)
        Me.RB_Osten.TabIndex = 0
        Me.RB_Osten.Text = "Osten"
        '
        'GroupBox7
        '
        Me.GroupBox7.BackColor = System.Drawing.Color.FromArgb(CType(CType(84, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.GroupBox7.Controls.Add(Me.RB_invertieren)
        Me.GroupBox7.Controls.Add(Me.RB_nicht_invertieren)
        Me.GroupBox7.ForeColor = System.Drawing.Color.White
        Me.GroupBox7.Location = New System.Drawing.Point(408, 128)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(168, 80)
        Me.GroupBox7.TabIndex = 16
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Korrekturrichtung:"
        '
        'RB_invertieren
        '
        Me.RB_invertieren.Location = New System.Drawing.Point(16, 47)
        Me.RB_invertieren.Name = "RB_invertieren"
        Me.RB_invertieren.Size = New System.Drawing.Size(144, 24)
        Me.RB_invertieren.TabIndex = 1
        Me.RB_invertieren.Text = "invertieren"
        '
        'RB_nicht_invertieren
        '
        Me.RB_nicht_invertieren.Location = New System.Drawing.Point(16, 16)
        Me.RB_nicht_invertieren.Name = "RB_nicht_invertieren"
        Me.RB_nicht_invertieren.Size = New System.Drawing.Size(144, 24)
        Me.RB_nicht_invertieren.TabIndex = 0
        Me.RB_nicht_invertieren.Text = "nicht invertieren"
        '
        'WCSConfig
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Maroon
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(610, 648)
        Me.Controls.Add(Me.GroupBox7)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Button_Cancel)
        Me.Controls.Add(Me.Btn_OK)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.CheckBox_ArcSec)
        Me.Controls.Add(Me.GroupBox_ArcSec)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "WCSConfig"
        Me.Text = "WCS-Setup"
        Me.GroupBox_ArcSec.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox_Chip.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.TrackBar_Timing, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CheckBox_ArcSec As System.Windows.Forms.CheckBox
    Friend WithEvents Label_Timing As System.Windows.Forms.Label
    Friend WithEvents TrackBar_Timing As System.Windows.Forms.TrackBar
End Class
