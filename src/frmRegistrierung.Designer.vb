Partial Class frmRegistrierung
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents LinkLabel_Schluessel As System.Windows.Forms.LinkLabel
    Friend WithEvents PictureBox_Hakerl As System.Windows.Forms.PictureBox
    Friend WithEvents txtBox_Schluessel As System.Windows.Forms.TextBox
    Friend WithEvents txtBox_Email As System.Windows.Forms.TextBox
    Friend WithEvents txtBox_Nachname As System.Windows.Forms.TextBox
    Friend WithEvents txtBox_Vorname As System.Windows.Forms.TextBox
    Friend WithEvents lblEmail As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents lblNachname As System.Windows.Forms.Label
    Friend WithEvents lblVorname As System.Windows.Forms.Label
    Friend WithEvents lbl_registriert As System.Windows.Forms.Label
    Friend WithEvents GroupBox_Benutzerdaten As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox_Registrierung As System.Windows.Forms.GroupBox
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents Lbl_Pfeil As System.Windows.Forms.Label
    Friend WithEvents lbl_ikey As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmRegistrierung))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.LinkLabel_Schluessel = New System.Windows.Forms.LinkLabel()
        Me.PictureBox_Hakerl = New System.Windows.Forms.PictureBox()
        Me.txtBox_Schluessel = New System.Windows.Forms.TextBox()
        Me.txtBox_Email = New System.Windows.Forms.TextBox()
        Me.txtBox_Nachname = New System.Windows.Forms.TextBox()
        Me.txtBox_Vorname = New System.Windows.Forms.TextBox()
        Me.lblEmail = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.lblNachname = New System.Windows.Forms.Label()
        Me.lblVorname = New System.Windows.Forms.Label()
        Me.GroupBox_Benutzerdaten = New System.Windows.Forms.GroupBox()
        Me.GroupBox_Registrierung = New System.Windows.Forms.GroupBox()
        Me.Lbl_Pfeil = New System.Windows.Forms.Label()
        Me.lbl_registriert = New System.Windows.Forms.Label()
        Me.btn_OK = New System.Windows.Forms.Button()
        Me.btn_Cancel = New System.Windows.Forms.Button()
        Me.lbl_ikey = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox_Registrierung.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.LinkLabel_Schluessel)
        Me.GroupBox1.Controls.Add(Me.PictureBox_Hakerl)
        Me.GroupBox1.Controls.Add(Me.txtBox_Schluessel)
        Me.GroupBox1.Controls.Add(Me.txtBox_Email)
        Me.GroupBox1.Controls.Add(Me.txtBox_Nachname)
        Me.GroupBox1.Controls.Add(Me.txtBox_Vorname)
        Me.GroupBox1.Controls.Add(Me.lblEmail)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.lblNachname)
        Me.GroupBox1.Controls.Add(Me.lblVorname)
        Me.GroupBox1.Controls.Add(Me.GroupBox_Benutzerdaten)
        Me.GroupBox1.Controls.Add(Me.GroupBox_Registrierung)
        Me.GroupBox1.Controls.Add(Me.lbl_registriert)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 16)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(384, 256)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Registrierungsdaten"
        '
        'LinkLabel_Schluessel
        '
        Me.LinkLabel_Schluessel.BackColor = System.Drawing.Color.LightSteelBlue
        Me.LinkLabel_Schluessel.Enabled = False
        Me.LinkLabel_Schluessel.Location = New System.Drawing.Point(64, 152)
        Me.LinkLabel_Schluessel.Name = "LinkLabel_Schluessel"
        Me.LinkLabel_Schluessel.Size = New System.Drawing.Size(264, 23)
        Me.LinkLabel_Schluessel.TabIndex = 24
        Me.LinkLabel_Schluessel.TabStop = True
        Me.LinkLabel_Schluessel.Text = "Programmkauf. 21EUR => Schlüssel anfordern"
        Me.LinkLabel_Schluessel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PictureBox_Hakerl
        '
        Me.PictureBox_Hakerl.BackgroundImage = CType(resources.GetObject("PictureBox_Hakerl.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox_Hakerl.Location = New System.Drawing.Point(343, 178)
        Me.PictureBox_Hakerl.Name = "PictureBox_Hakerl"
        Me.PictureBox_Hakerl.Size = New System.Drawing.Size(20, 15)
        Me.PictureBox_Hakerl.TabIndex = 23
        Me.PictureBox_Hakerl.TabStop = False
        Me.PictureBox_Hakerl.Visible = False
        '
        'txtBox_Schluessel
        '
        Me.txtBox_Schluessel.Location = New System.Drawing.Point(120, 176)
        Me.txtBox_Schluessel.Name = "txtBox_Schluessel"
        Me.txtBox_Schluessel.Size = New System.Drawing.Size(216, 20)
        Me.txtBox_Schluessel.TabIndex = 21
        Me.txtBox_Schluessel.Text = ""
        '
        'txtBox_Email
        '
        Me.txtBox_Email.Location = New System.Drawing.Point(112, 88)
        Me.txtBox_Email.Name = "txtBox_Email"
        Me.txtBox_Email.Size = New System.Drawing.Size(232, 20)
        Me.txtBox_Email.TabIndex = 20
        Me.txtBox_Email.Text = ""
        '
        'txtBox_Nachname
        '
        Me.txtBox_Nachname.Location = New System.Drawing.Point(112, 64)
        Me.txtBox_Nachname.Name = "txtBox_Nachname"
        Me.txtBox_Nachname.Size = New System.Drawing.Size(232, 20)
        Me.txtBox_Nachname.TabIndex = 19
        Me.txtBox_Nachname.Text = ""
        '
        'txtBox_Vorname
        '
        Me.txtBox_Vorname.Location = New System.Drawing.Point(112, 40)
        Me.txtBox_Vorname.Name = "txtBox_Vorname"
        Me.txtBox_Vorname.Size = New System.Drawing.Size(232, 20)
        Me.txtBox_Vorname.TabIndex = 18
        Me.txtBox_Vorname.Text = ""
        '
        'lblEmail
        '
        Me.lblEmail.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblEmail.Location = New System.Drawing.Point(40, 88)
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.Size = New System.Drawing.Size(64, 23)
        Me.lblEmail.TabIndex = 17
        Me.lblEmail.Text = "Email:"
        Me.lblEmail.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Label16.Location = New System.Drawing.Point(21, 176)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(96, 23)
        Me.Label16.TabIndex = 16
        Me.Label16.Text = "Schlüssel:"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblNachname
        '
        Me.lblNachname.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblNachname.Location = New System.Drawing.Point(40, 64)
        Me.lblNachname.Name = "lblNachname"
        Me.lblNachname.Size = New System.Drawing.Size(64, 23)
        Me.lblNachname.TabIndex = 15
        Me.lblNachname.Text = "Nachname:"
        Me.lblNachname.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblVorname
        '
        Me.lblVorname.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblVorname.Location = New System.Drawing.Point(40, 40)
        Me.lblVorname.Name = "lblVorname"
        Me.lblVorname.Size = New System.Drawing.Size(64, 23)
        Me.lblVorname.TabIndex = 14
        Me.lblVorname.Text = "Vorname:"
        Me.lblVorname.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox_Benutzerdaten
        '
        Me.GroupBox_Benutzerdaten.BackColor = System.Drawing.Color.LightSteelBlue
        Me.GroupBox_Benutzerdaten.Location = New System.Drawing.Point(16, 24)
        Me.GroupBox_Benutzerdaten.Name = "GroupBox_Benutzerdaten"
        Me.GroupBox_Benutzerdaten.Size = New System.Drawing.Size(352, 96)
        Me.GroupBox_Benutzerdaten.TabIndex = 25
        Me.GroupBox_Benutzerdaten.TabStop = False
        Me.GroupBox_Benutzerdaten.Text = "Bentutzerdaten"
        '
        'GroupBox_Registrierung
        '
        Me.GroupBox_Registrierung.BackColor = System.Drawing.Color.LightSteelBlue
        Me.GroupBox_Registrierung.Controls.Add(Me.Lbl_Pfeil)
        Me.GroupBox_Registrierung.Location = New System.Drawing.Point(16, 136)
        Me.GroupBox_Registrierung.Name = "GroupBox_Registrierung"
        Me.GroupBox_Registrierung.Size = New System.Drawing.Size(352, 72)
        Me.GroupBox_Registrierung.TabIndex = 26
        Me.GroupBox_Registrierung.TabStop = False
        Me.GroupBox_Registrierung.Text = "Registrierung"
        '
        'Lbl_Pfeil
        '
        Me.Lbl_Pfeil.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Pfeil.ForeColor = System.Drawing.Color.SeaGreen
        Me.Lbl_Pfeil.Location = New System.Drawing.Point(318, 17)
        Me.Lbl_Pfeil.Name = "Lbl_Pfeil"
        Me.Lbl_Pfeil.Size = New System.Drawing.Size(26, 16)
        Me.Lbl_Pfeil.TabIndex = 0
        Me.Lbl_Pfeil.Text = "<="
        Me.Lbl_Pfeil.Visible = False
        '
        'lbl_registriert
        '
        Me.lbl_registriert.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_registriert.Location = New System.Drawing.Point(80, 218)
        Me.lbl_registriert.Name = "lbl_registriert"
        Me.lbl_registriert.Size = New System.Drawing.Size(216, 23)
        Me.lbl_registriert.TabIndex = 22
        Me.lbl_registriert.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(32, 288)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.TabIndex = 1
        Me.btn_OK.Text = "OK"
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Location = New System.Drawing.Point(120, 288)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.TabIndex = 2
        Me.btn_Cancel.Text = "Cancel"
        '
        'lbl_ikey
        '
        Me.lbl_ikey.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ikey.Location = New System.Drawing.Point(208, 288)
        Me.lbl_ikey.Name = "lbl_ikey"
        Me.lbl_ikey.Size = New System.Drawing.Size(168, 23)
        Me.lbl_ikey.TabIndex = 3
        Me.lbl_ikey.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lbl_ikey.Visible = False
        '
        'frmRegistrierung
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(416, 326)
        Me.Controls.Add(Me.lbl_ikey)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmRegistrierung"
        Me.Text = "WCS-Registration"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox_Registrierung.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
