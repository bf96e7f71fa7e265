Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WCSInfo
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Beschreibung As System.Windows.Forms.Label
    Friend WithEvents Label_Info As System.Windows.Forms.Label
    Friend WithEvents LinkLabel_Mail As System.Windows.Forms.LinkLabel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btn_Registrierung As System.Windows.Forms.Button

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(WCSInfo))
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.LinkLabel_Mail = New System.Windows.Forms.LinkLabel
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label_Info = New System.Windows.Forms.Label
        Me.Beschreibung = New System.Windows.Forms.Label
        Me.btn_Registrierung = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 48.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Firebrick
        Me.Label1.Location = New System.Drawing.Point(191, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(184, 42)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "WCS"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.GroupBox1.Controls.Add(Me.LinkLabel_Mail)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label_Info)
        Me.GroupBox1.Controls.Add(Me.Beschreibung)
        Me.GroupBox1.ForeColor = System.Drawing.Color.White
        Me.GroupBox1.Location = New System.Drawing.Point(32, 56)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(320, 184)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Programminfo"
        '
        'LinkLabel_Mail
        '
        Me.LinkLabel_Mail.LinkColor = System.Drawing.Color.Yellow
        Me.LinkLabel_Mail.Location = New System.Drawing.Point(147, 157)
        Me.LinkLabel_Mail.Name = "LinkLabel_Mail"
        Me.LinkLabel_Mail.Size = New System.Drawing.Size(112, 15)
        Me.LinkLabel_Mail.TabIndex = 2
        Me.LinkLabel_Mail.TabStop = True
        Me.LinkLabel_Mail.Text = "wcs@mail.example"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(13, 152)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(144, 23)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Mehr Infos und Bugreports: "
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label_Info
        '
        Me.Label_Info.ForeColor = System.Drawing.Color.Yellow
        Me.Label_Info.Location = New System.Drawing.Point(16, 72)
        Me.Label_Info.Name = "Label_Info"
        Me.Label_Info.Size = New System.Drawing.Size(296, 72)
        Me.Label_Info.TabIndex = 1
        Me.Label_Info.Text = "Label_Info"
        '
        'Beschreibung
        '
        Me.Beschreibung.Location = New System.Drawing.Point(16, 24)
        Me.Beschreibung.Name = "Beschreibung"
        Me.Beschreibung.Size = New System.Drawing.Size(296, 34)
        Me.Beschreibung.TabIndex = 0
        Me.Beschreibung.Text = "Das Programm dient zum optimalen Ausrichten von Teleskopmontierungen mit Hilfe ein" & _
            "er WebCam."
        '
        'btn_Registrierung
        '
        Me.btn_Registrierung.ForeColor = System.Drawing.Color.White
        Me.btn_Registrierung.Location = New System.Drawing.Point(272, 248)
        Me.btn_Registrierung.Name = "btn_Registrierung"
        Me.btn_Registrierung.TabIndex = 15
        Me.btn_Registrierung.Text = "Registrieren"
        '
        'WCSInfo
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Maroon
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(384, 286)
        Me.Controls.Add(Me.btn_Registrierung)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "WCSInfo"
        Me.Text = "WCS-Programminfo"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
