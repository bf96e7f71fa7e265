' A settings dialog for a guiding camera setup, kept in one registry key. On load, GetRegistry
' fills the controls, LadeSprachFile puts text from Language.txt on the controls, and Init_Chip
' applies the preset sensor values for the chosen camera. Any edit to the chip, resolution or
' focal length boxes runs DataCalc, which shows the pixel size and the per-pixel factors. OK
' writes every setting back to the key, along with two ±1 direction signs and the last computed
' factors, then closes. Cancel closes without writing, but defaults written by GetRegistry on a
' failed read stay in the registry.
Option Strict Off
Imports System.IO
Imports Microsoft.Win32

Public Class WCSConfig
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Per-pixel factors set only by DataCalc and saved on OK; if no calculation ever succeeds, 1
    ''' is saved.
    ''' </summary>
    Dim ArcSecFaktorX As Double = 1
    Dim ArcSecFaktorY As Double = 1
    ''' <summary>
    ''' Indexed by the numbers after ":" in Language.txt, so indexes are 0 to 100; slot 70 is also
    ''' used for the timing label.
    ''' </summary>
    Dim SprachText(0 To 100) As String ' Array für die Sprachdatei
    ''' <summary>
    ''' The key is opened writable, and made if missing, because GetRegistry and the OK button
    ''' both write to it.
    ''' </summary>
    Dim reg_RegData As RegistryKey = Registry.LocalMachine.CreateSubKey("Software\\WCS")

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' CheckedChanged fires on the button that is cleared as well as the one that is set, so
    ''' Init_Chip runs twice per switch; it reads the current states, so the second run gives the
    ''' same result.
    ''' </summary>
    Private Sub RadioButton_Toucam_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton_Toucam.CheckedChanged
        Init_Chip()
    End Sub

    Private Sub RadioButton_EOS300_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton_EOS300.CheckedChanged
        Init_Chip()
    End Sub

    Private Sub RadioButton_EOS20_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton_EOS20.CheckedChanged
        Init_Chip()
    End Sub

    Private Sub RadioButton_andere_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton_andere.CheckedChanged, RadioButton_EOS350.CheckedChanged, RadioButton_Nikon.CheckedChanged
        Init_Chip()
    End Sub


    'Setzt die Chipdaten auf die erstellten Defaultwerte
    Private Sub Init_Chip()
        ' Each preset fills all four boxes and locks the group, so preset numbers cannot be
        ' edited; every assignment fires TextChanged, so DataCalc runs several times on
        ' half-updated values, and the last run sees them all.
        If RadioButton_Toucam.Checked = True Then
            ' Preset sizes are written with CStr and read back with CDbl, both in the current
            ' culture.
            TextBox_ChipX.Text = CStr(3.6)
            TextBox_ChipY.Text = CStr(2.7)
            TextBox_ResX.Text = "640"
            TextBox_ResY.Text = "480"
            GroupBox_Chip.Enabled = False
        End If
        If RadioButton_EOS300.Checked = True Then
            TextBox_ChipX.Text = CStr(22.7)
            TextBox_ChipY.Text = CStr(15.1)
            TextBox_ResX.Text = "3077"
            TextBox_ResY.Text = "2048"
            GroupBox_Chip.Enabled = False
        End If
        If RadioButton_EOS20.Checked = True Then
            TextBox_ChipX.Text = CStr(22.5)
            TextBox_ChipY.Text = CStr(15.0)
            TextBox_ResX.Text = "3507"
            TextBox_ResY.Text = "2338"
            GroupBox_Chip.Enabled = False
        End If
        If RadioButton_EOS350.Checked = True Then
            TextBox_ChipX.Text = CStr(22.2)
            TextBox_ChipY.Text = CStr(14.8)
            TextBox_ResX.Text = "3456"
            TextBox_ResY.Text = "2304"
            GroupBox_Chip.Enabled = False
        End If
        If RadioButton_Nikon.Checked = True Then
            TextBox_ChipX.Text = CStr(23.7)
            TextBox_ChipY.Text = CStr(15.6)
            TextBox_ResX.Text = "3008"
            TextBox_ResY.Text = "2000"
            GroupBox_Chip.Enabled = False
        End If
        ' Choosing the custom camera only unlocks the group and leaves the numbers of the last
        ' preset in place; if no button is checked, nothing changes.
        If RadioButton_andere.Checked = True Then
            GroupBox_Chip.Enabled = True
        End If
    End Sub

    Private Sub WCSConfig_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' GetRegistry must run before Init_Chip, and LadeSprachFile before the timing label is
        ' built from SprachText(70).
        GetRegistry()
        LadeSprachFile()
        ' This covers the case where the loaded value matches the checkbox's starting state,
        ' because then CheckedChanged does not fire.
        If CheckBox_ArcSec.Checked = True Then
            GroupBox_ArcSec.Enabled = True
        End If
        ' This run overwrites any stored chip values with the preset of a checked camera, so
        ' stored ChipX, ChipY, ResX and ResY survive only for the custom choice.
        Init_Chip()
        Label_Timing.Text = SprachText(70) & " " & TrackBar_Timing.Value.ToString & "ms."
    End Sub

    'Initialisierung der Werte mit den aus der Registry zurückgeholten.
    Private Sub GetRegistry()
        ' Registry auslesen.....
        Try
            ' The reads stop at the first one that throws, so controls after it keep their
            ' designer values.
            TrackBar_Timing.Value = CInt(reg_RegData.GetValue("Timing"))
            RB_Norden.Checked = CBool(reg_RegData.GetValue("Nordstern"))
            RB_Sueden.Checked = CBool(reg_RegData.GetValue("Suedstern"))
            RB_Osten.Checked = CBool(reg_RegData.GetValue("Oststern"))
            RB_Westen.Checked = CBool(reg_RegData.GetValue("Weststern"))
            RB_nicht_invertieren.Checked = CBool(reg_RegData.GetValue("nicht_invertieren"))
            RB_invertieren.Checked = CBool(reg_RegData.GetValue("invertieren"))
            CheckBox_ArcSec.Checked = CBool(reg_RegData.GetValue("ArcSec"))
            ' Checking a camera here fires Init_Chip, so the chip boxes are read after the camera
            ' buttons; otherwise the preset would overwrite the stored text at this point.
            RadioButton_Toucam.Checked = CBool(reg_RegData.GetValue("TouCam"))
            RadioButton_EOS300.Checked = CBool(reg_RegData.GetValue("EOS300"))
            RadioButton_EOS350.Checked = CBool(reg_RegData.GetValue("EOS350"))
            RadioButton_EOS20.Checked = CBool(reg_RegData.GetValue("EOS20"))
            RadioButton_Nikon.Checked = CBool(reg_RegData.GetValue("Nikon"))
            RadioButton_andere.Checked = CBool(reg_RegData.GetValue("andere"))
            TextBox_Brennweite.Text = reg_RegData.GetValue("Brennweite")
            TextBox_ChipX.Text = reg_RegData.GetValue("ChipX")
            TextBox_ChipY.Text = reg_RegData.GetValue("ChipY")
            TextBox_ResX.Text = reg_RegData.GetValue("ResX")
            TextBox_ResY.Text = reg_RegData.GetValue("ResY")
        Catch ex As Exception
            ' Keine Daten in der Registry, gebe Standardwerte vor.
            reg_RegData.SetValue("Timing", "450")
            reg_RegData.SetValue("ArcSec", False)
            reg_RegData.SetValue("TouCam", True)
            reg_RegData.SetValue("Nordstern", True)
            reg_RegData.SetValue("Suedstern", False)
            reg_RegData.SetValue("Oststern", True)
            reg_RegData.SetValue("Weststern", False)
            reg_RegData.SetValue("nicht_invertieren", True)
            reg_RegData.SetValue("invertieren", False)
        End Try
    End Sub


    Private Sub CheckBox_ArcSec_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_ArcSec.CheckedChanged
        If CheckBox_ArcSec.Checked = True Then
            GroupBox_ArcSec.Enabled = True
        Else
            GroupBox_ArcSec.Enabled = False
        End If
    End Sub

    Private Sub TrackBar_Timing_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar_Timing.Scroll
        Label_Timing.Text = SprachText(70) & " " & TrackBar_Timing.Value.ToString & "ms."
    End Sub


    ' Dateneingabefelder überprüfen und berechnen
    Private Sub DataCalc()
        Dim PixelSizeX As Double
        Dim PixelSizeY As Double
        Try
            ' And, not AndAlso, so all four conversions run, and any non-numeric text throws into
            ' the empty Catch, leaving the label and the pixel sizes unchanged; the check for
            ' positive values also rules out division by zero.
            If CDbl(TextBox_ChipX.Text) > 0 And CDbl(TextBox_ChipY.Text) > 0 And CDbl(TextBox_ResX.Text) > 0 And CDbl(TextBox_ResY.Text) > 0 Then
                ' Chip size in mm divided by pixels, times 1000, gives µm per pixel. For example,
                ' with the EOS20 values, 22.5 / 3507 * 1000 ≈ 6.42 µm, and 15.0 / 2338 * 1000 ≈
                ' 6.42 µm.
                PixelSizeX = (CDbl(TextBox_ChipX.Text) / CDbl(TextBox_ResX.Text)) * 1000
                PixelSizeY = (CDbl(TextBox_ChipY.Text) / CDbl(TextBox_ResY.Text)) * 1000
                ' The label is rebuilt here and ends in CR LF, so the factor line can be appended
                ' below it.
                Label_Berechnung.Text = "Pixelsize X x Y = " & System.Math.Round(PixelSizeX, 2) & "µm x " & System.Math.Round(PixelSizeY, 2) & "µm" & Chr(13) & Chr(10)
            End If
        Catch ex As Exception
        End Try
        ' This Try is separate so a wrong focal length still leaves the pixel size line. When the
        ' chip values fail, the pixel sizes stay 0 and the factors keep their last values.
        Try
            ' CInt rounds fractional focal length text. For example, with 6.4157 µm and 1000, the
            ' factor is 206 * 6.4157 / 1000 ≈ 1.32, shown with Chr(34) after it.
            If CInt(TextBox_Brennweite.Text) > 0 And PixelSizeX > 0 Then
                ArcSecFaktorX = (206 * PixelSizeX / CInt(TextBox_Brennweite.Text))
                ArcSecFaktorY = (206 * PixelSizeY / CInt(TextBox_Brennweite.Text))
                Label_Berechnung.Text = Label_Berechnung.Text & "1px X = " & System.Math.Round(ArcSecFaktorX, 2) & Chr(34) & ", Y =" & System.Math.Round(ArcSecFaktorY, 2) & Chr(34)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ' Speichern und Schliessen
    Private Sub Btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_OK.Click
        ' Each radio button is saved separately, and GetRegistry reads each one back the same way.
        reg_RegData.SetValue("Timing", TrackBar_Timing.Value.ToString)
        reg_RegData.SetValue("Nordstern", RB_Norden.Checked)
        reg_RegData.SetValue("Suedstern", RB_Sueden.Checked)
        reg_RegData.SetValue("Oststern", RB_Osten.Checked)
        reg_RegData.SetValue("Weststern", RB_Westen.Checked)
        reg_RegData.SetValue("nicht_invertieren", RB_nicht_invertieren.Checked)
        reg_RegData.SetValue("invertieren", RB_invertieren.Checked)
        ' The signs start at +1. South flips both, west flips DEC, and inverted flips both. For
        ' example, south, east, not inverted gives RA −1, DEC −1; north, west, inverted gives RA
        ' −1, DEC +1.
        Dim tmp_InvertRA As Integer = 1
        Dim tmp_InvertDEC As Integer = 1
        If RB_Norden.Checked = True Then
            tmp_InvertRA = tmp_InvertRA * (1)
        Else
            tmp_InvertRA = tmp_InvertRA * (-1)
            tmp_InvertDEC = tmp_InvertDEC * (-1)
        End If
        If RB_Osten.Checked = True Then
            tmp_InvertDEC = tmp_InvertDEC * (1)
        Else
            tmp_InvertDEC = tmp_InvertDEC * (-1)
        End If
        If RB_nicht_invertieren.Checked = True Then
            tmp_InvertDEC = tmp_InvertDEC * (1)
            tmp_InvertRA = tmp_InvertRA * (1)
        Else
            tmp_InvertDEC = tmp_InvertDEC * (-1)
            tmp_InvertRA = tmp_InvertRA * (-1)
        End If
            ' Stored as integers, unlike the direction flags, which are booleans.
            reg_RegData.SetValue("InvertRA", tmp_InvertRA)
            reg_RegData.SetValue("InvertDEC", tmp_InvertDEC)
            reg_RegData.SetValue("ArcSec", CheckBox_ArcSec.Checked)
            reg_RegData.SetValue("TouCam", RadioButton_Toucam.Checked)
            reg_RegData.SetValue("EOS300", RadioButton_EOS300.Checked)
            reg_RegData.SetValue("EOS350", RadioButton_EOS350.Checked)
            reg_RegData.SetValue("EOS20", RadioButton_EOS20.Checked)
            reg_RegData.SetValue("Nikon", RadioButton_Nikon.Checked)
            reg_RegData.SetValue("andere", RadioButton_andere.Checked)
            ' Text is stored as typed, so Brennweite and the chip values come back as strings into
            ' the text boxes.
            reg_RegData.SetValue("Brennweite", TextBox_Brennweite.Text)
            reg_RegData.SetValue("ChipX", TextBox_ChipX.Text)
            reg_RegData.SetValue("ChipY", TextBox_ChipY.Text)
            reg_RegData.SetValue("ResX", TextBox_ResX.Text)
            reg_RegData.SetValue("ResY", TextBox_ResY.Text)
            ' The factors are saved even when the checkbox is off; they hold whatever the last
            ' successful DataCalc produced, which may come from earlier input if the current text
            ' no longer parses.
            reg_RegData.SetValue("ArcSecFaktorX", ArcSecFaktorX)
            reg_RegData.SetValue("ArcSecFaktorY", ArcSecFaktorY)
            Me.Close()
    End Sub

    Private Sub Button_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Cancel.Click
        Me.Close()
    End Sub

    Private Sub TextBox_ChipX_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox_ChipX.TextChanged
        DataCalc()
    End Sub

    Private Sub TextBox_ChipY_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox_ChipY.TextChanged
        DataCalc()
    End Sub

    Private Sub TextBox_ResX_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox_ResX.TextChanged
        DataCalc()
    End Sub

    Private Sub TextBox_ResY_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox_ResY.TextChanged
        DataCalc()
    End Sub

    Private Sub TextBox_Brennweite_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox_Brennweite.TextChanged
        DataCalc()
    End Sub

    Private Sub LadeSprachFile()
        ' The file must sit next to the executable; any failure below, whether a missing file or a
        ' bad index, ends the application.
        Dim LanguageFile As String = (Path.GetDirectoryName(Application.ExecutablePath)) & "\Language.txt"
        Try
            ' diese Textdatei wird als Stream eingelesen.
            Dim sr As StreamReader = New StreamReader(LanguageFile, System.Text.Encoding.Default)
            Dim strLine As String
            Dim strIndex As String
            ' einlesen, bis zum  Ende.
            While sr.Peek >= 1
                ' Einlesen einer Codezeile.
                strLine = sr.ReadLine()
                If strLine <> "" Then ' überspringe Leerzeilen
                    ' A line ":n" means that the next line is the text for slot n. Other non-empty
                    ' lines are skipped, and a text line is consumed by the inner ReadLine, so it
                    ' is never checked for ":".
                    If strLine.Substring(0, 1) = ":" Then
                        strIndex = strLine.Substring(1)
                        ' An index that is not a number, or that lies outside 0 to 100, throws and
                        ' leads to the message and exit.
                        SprachText(CInt(strIndex)) = sr.ReadLine
                    End If
                End If
            End While
            sr.Close()
            ' Eigenschaften der Controls Zuweisen
            Me.GroupBox_ArcSec.Text = SprachText(72)
            Me.GroupBox5.Text = SprachText(80)
            Me.GroupBox4.Text = SprachText(78)
            Me.Label8.Text = SprachText(79)
            Me.GroupBox_Chip.Text = SprachText(75)
            Me.Label7.Text = SprachText(77)
            Me.Label2.Text = SprachText(76)
            Me.GroupBox2.Text = SprachText(73)
            Me.RadioButton_andere.Text = SprachText(74)
            Me.CheckBox_ArcSec.Text = SprachText(71)
            Me.GroupBox3.Text = SprachText(68)
            Me.Label9.Text = SprachText(69)
            Me.GroupBox1.Text = SprachText(82)
            Me.RB_Sueden.Text = SprachText(84)
            Me.RB_Norden.Text = SprachText(83)
            Me.GroupBox6.Text = SprachText(85)
            Me.RB_Westen.Text = SprachText(87)
            Me.RB_Osten.Text = SprachText(86)
            Me.GroupBox7.Text = SprachText(88)
            Me.RB_nicht_invertieren.Text = SprachText(89)
            Me.RB_invertieren.Text = SprachText(90)
        Catch ex As Exception
            MsgBox("No languagefile found. Be sure you have Language.txt in the same directory than WCS.exe!", MsgBoxStyle.Critical)
            Application.Exit()
        End Try


    End Sub
End Class
