' Windows form that shows the user's registration details (first name, last name, email and key),
' stores them under a LocalMachine registry key and reports whether the program counts as
' registered. On load it reads its captions from Language.txt beside the executable, asks
' WCS.RegistriertCheck for the registration state, builds the machine value ik from the BIOS date
' and processor name, and fills the text boxes from the registry. Editing a name or the email
' rebuilds the key-request link, and a 32-character key saves all fields and rechecks. Later
' handlers read the fields Registriert, ik and SprachText, so Load has to fill them first.
Option Strict Off
Imports Microsoft.Win32

Public Class frmRegistrierung

    ''' <summary>
    ''' Opened with write access when the form is created; loading, saving and the key check all
    ''' share this one key.
    ''' </summary>
    Dim reg_RegData As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("Software\\cwreg2", True)
    Dim Registriert As Boolean
    Dim ik As String
    ''' <summary>
    ''' Indexed by the numbers in the language file, 0 to 100; index 0 holds the language code that
    ''' is sent as lng in the link.
    ''' </summary>
    Dim SprachText(100) As String
    Dim Sprache As String

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        RegSaveData()
        Me.Close()
    End Sub

    Private Sub Registrierung_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim CPU As Microsoft.Win32.RegistryKey
        Dim Sys As Microsoft.Win32.RegistryKey
        Dim Crypt As String
        Dim CPU_Str As String
        Dim SysBiosChk As String

        ' The texts must be loaded before Reg_Check, because Reg_Check writes SprachText(52) or
        ' (53) to the status label.
        LadeSprachFile()
        Reg_Check()

        Dim checkreg As New WCS.RegistriertCheck

        CPU = Registry.LocalMachine.OpenSubKey("HARDWARE\\DESCRIPTION\\System\\CentralProcessor\\0", True)
        Sys = Registry.LocalMachine.OpenSubKey("HARDWARE\\DESCRIPTION\\System", True)
        CPU_Str = CPU.GetValue("ProcessorNameString")
        SysBiosChk = Sys.GetValue("SystemBiosDate")

        ' ik is the first 16 characters of GetMD5Code over the BIOS date followed by the processor
        ' name.
        Crypt = checkreg.GetMD5Code(SysBiosChk & CPU_Str)
        ik = Crypt.Substring(0, 16)

        ' Setting these boxes fires their TextChanged handlers, so ik must already be set for
        ' SchluesselLink. The key box comes last: a stored 32-character key on an unregistered
        ' machine runs the key check, which saves all fields already loaded and shows a message
        ' box.
        txtBox_Vorname.Text = CStr(reg_RegData.GetValue("RegVorname"))
        txtBox_Email.Text = CStr(reg_RegData.GetValue("RegEmail"))
        txtBox_Nachname.Text = CStr(reg_RegData.GetValue("RegNachname"))
        txtBox_Schluessel.Text = CStr(reg_RegData.GetValue("RegKey0"))

        If Registriert = True Then Lbl_Pfeil.Visible = False

    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Me.Close()
    End Sub

#Region "Functions"
    ''' <summary>
    ''' Refreshes Registriert from CalcCode. When registered, every input box is locked and the link
    ''' is hidden, so no later edit can start the key check again.
    ''' </summary>
    Private Sub Reg_Check()
        Dim checkreg As New WCS.RegistriertCheck

        Registriert = checkreg.CalcCode()


        If Registriert = True Then
            lbl_registriert.Text = SprachText(52)
            txtBox_Vorname.Enabled = False
            txtBox_Nachname.Enabled = False
            txtBox_Email.Enabled = False
            txtBox_Schluessel.Enabled = False
            LinkLabel_Schluessel.Visible = False
            PictureBox_Hakerl.Visible = True
        Else
            lbl_registriert.Text = SprachText(53)
        End If

    End Sub
#End Region

    Private Sub txtBox_Schluessel_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBox_Schluessel.TextChanged
        ' Only a trimmed length of exactly 32 while unregistered starts the check; the data is
        ' stored before CalcCode runs so that CalcCode can see the new key.
        If txtBox_Schluessel.Text.Trim.Length = 32 And Registriert = False Then
            RegSaveData()
            reg_RegData.SetValue("RegKey0", txtBox_Schluessel.Text.Trim)
            Reg_Check()
            If Registriert = False Then
                MsgBox(SprachText(54), MsgBoxStyle.Information, SprachText(49))
            Else
                MsgBox(SprachText(55), MsgBoxStyle.Information, SprachText(49))
            End If
        End If
    End Sub

    Private Sub LinkLabel_Schluessel_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel_Schluessel.LinkClicked
        ' All three fields must be filled; the data is saved before the browser opens, so what was
        ' typed stays in the registry.
        If txtBox_Vorname.Text = "" Or txtBox_Nachname.Text = "" Or txtBox_Email.Text = "" Then
            MsgBox(SprachText(56), MsgBoxStyle.Exclamation, SprachText(58))
            Exit Sub
        End If
        RegSaveData()
        Dim target As String
        target = e.Link.LinkData
        System.Diagnostics.Process.Start(target)
    End Sub

    Private Sub SchluesselLink()
        Dim FileVer As System.Diagnostics.FileVersionInfo = System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location)
        Dim exeVer As String = FileVer.FileVersion
        Dim linktxt As String

        ' The link is rebuilt as soon as any field has text; ck is GetMD5Code of the whole address
        ' built so far, including ik and the file version.
        If txtBox_Vorname.Text <> "" Or txtBox_Nachname.Text <> "" Or txtBox_Email.Text <> "" Then
            Dim checkreg As New WCS.RegistriertCheck

            LinkLabel_Schluessel.Links.Clear()
            linktxt = "http://registration.example/reg.php?vn=" & txtBox_Vorname.Text.Trim & "&ve=" & exeVer & "&nn=" & txtBox_Nachname.Text.Trim & "&em=" & txtBox_Email.Text.Trim & "&wsid=" & ik & "&lng=" & SprachText(0)
            linktxt = linktxt & "&ck=" & checkreg.GetMD5Code(linktxt)
            LinkLabel_Schluessel.Links.Add(0, LinkLabel_Schluessel.Text.Length, linktxt)

            If txtBox_Vorname.Text.Length > 1 And txtBox_Nachname.Text.Length > 1 And txtBox_Email.Text.Length > 5 Then
                Lbl_Pfeil.Visible = True
                LinkLabel_Schluessel.Enabled = True
            Else
                Lbl_Pfeil.Visible = False
                LinkLabel_Schluessel.Enabled = False
                lbl_ikey.Visible = False
            End If

        End If
    End Sub

    Private Sub LadeSprachFile()
        Dim SpracheFile As String

        SpracheFile = IO.Path.GetDirectoryName(Application.ExecutablePath) + "\Language.txt"

        Try
            Dim SRSprache As New System.IO.StreamReader(SpracheFile, System.Text.Encoding.Default)
            Dim zeile, SNR As String
            ' A line ":52" makes the next line SprachText(52); lines without a leading colon are
            ' skipped. A missing file, a non-numeric number or one above 100 goes to the Catch and
            ' ends the application.
            Do While SRSprache.Peek >= 1
                zeile = SRSprache.ReadLine()
                If Not zeile = "" Then
                    If zeile.Substring(0, 1) = ":" Then
                        SNR = zeile.Substring(1)
                        SprachText(CInt(SNR)) = SRSprache.ReadLine()
                    End If
                End If
            Loop
            Sprache = SprachText(0)

            Me.GroupBox1.Text = SprachText(57)
            Me.LinkLabel_Schluessel.Text = SprachText(50)
            Me.lblEmail.Text = SprachText(48)
            Me.Label16.Text = SprachText(51)
            Me.lblNachname.Text = SprachText(47)
            Me.lblVorname.Text = SprachText(46)

            Me.GroupBox_Benutzerdaten.Text = SprachText(45)
            Me.GroupBox_Registrierung.Text = SprachText(49)

        Catch ex As Exception
            MsgBox("No languagefile found. Be sure you have Language.txt in the same directory than WCS.exe!", MsgBoxStyle.Critical)
            Application.Exit()
        End Try

    End Sub

    Private Sub txtBox_Vorname_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBox_Vorname.TextChanged
        SchluesselLink()
    End Sub


    Private Sub txtBox_Nachname_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBox_Nachname.TextChanged
        SchluesselLink()
    End Sub

    Private Sub txtBox_Email_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBox_Email.TextChanged
        SchluesselLink()
    End Sub

    Private Sub RegSaveData()
        reg_RegData.SetValue("RegVorname", txtBox_Vorname.Text.Trim)
        reg_RegData.SetValue("RegNachname", txtBox_Nachname.Text.Trim)
        reg_RegData.SetValue("RegEmail", txtBox_Email.Text.Trim)
        reg_RegData.SetValue("RegKey0", txtBox_Schluessel.Text.Trim)
    End Sub

    Private Sub Lbl_Pfeil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Lbl_Pfeil.Click
        ' Shows the machine value ik and rebuilds the link so it contains the current field
        ' values.
        lbl_ikey.Text = ik
        SchluesselLink()
        lbl_ikey.Visible = True
    End Sub

End Class
