' Tracks a star through a webcam so a telescope mount can be adjusted by hand. Frames come from an
' AVICap capture window: a timer copies each frame to the clipboard, and the code finds the
' brightest star in a 41×41 pixel search window. Form1_Load lists the capture drivers, loads the
' interface texts from Language.txt into SprachText, checks the registration state and reads
' settings from the WCS registry key. Start runs Timer1, whose ticks call FindCenter around the
' last star position; FindCenter stores the drift for each second in arrays that feed the 2D chart
' and, after 20 s, derives a correction value Delta that KorrekturAnzeige later draws as target
' markers. An optional calibration run measures the camera tilt from two clicked star positions,
' and RotateX/RotateY apply that angle to the markers. The handlers and timers share state through
' form fields such as Last_X/Last_Y, Ursprung_X/Y, Korrekturmodus, Tracking and CalibrationStep,
' and Stop resets them.
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports System.Math

Imports C1.Win.C1Chart
Imports C1.Win.C1Chart3D

''' <summary>
''' Keeps all capture, tracking, calibration and display state in fields that the UI event handlers
''' and the three timers read and write in turn.
''' </summary>
Public Class Form1

    ''' <summary>
    ''' Entry point for SendMessageA that passes a BITMAPINFO by reference as lParam.
    ''' </summary>
    Public Declare Function SendMessageAsBitMap Lib "user32" Alias "SendMessageA" _
        (ByVal hWnd As Integer, ByVal wMsg As Integer, _
        ByVal wParam As Integer, ByRef lParam As BITMAPINFO) As Integer

    ''' <summary>
    ''' Starts the Windows Forms message loop with a new Form1 as the main window.
    ''' </summary>
    <STAThread()> _
    Public Shared Sub Main()
        Application.Run(New Form1())
    End Sub

    ''' <summary>
    ''' lParam is marshalled AsAny, so callers can pass the integer 0; callers also pass the Boolean
    ''' True as wParam, which VB converts to -1, a nonzero value that AVICap reads as on.
    ''' </summary>
    Public Declare Function SendMessage Lib "user32" Alias "SendMessageA" _
        (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, _
        <MarshalAs(UnmanagedType.AsAny)> ByVal lParam As Object) As Integer
    Public Declare Function SetWindowPos Lib "user32" Alias "SetWindowPos" _
        (ByVal hwnd As Integer, ByVal hWndInsertAfter As Integer, ByVal x As Integer, _
        ByVal y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal wFlags As Integer) As Integer
    Public Declare Function DestroyWindow Lib "user32" (ByVal hndw As Integer) As Boolean
    ''' <summary>
    ''' Creates the AVICap capture window; the handle is kept as a 32-bit Integer in hHwnd, and the
    ''' height goes through a Short parameter.
    ''' </summary>
    Public Declare Function capCreateCaptureWindowA Lib "avicap32.dll" Alias _
        "capCreateCaptureWindowA" (ByVal lpszWindowName As String, ByVal dwStyle As Integer, _
        ByVal x As Integer, ByVal y As Integer, ByVal nWidth As Integer, ByVal nHeight As Short, _
        ByVal hWndParent As Integer, ByVal nID As Integer) As Integer
    ''' <summary>
    ''' Fills the caller's preallocated string buffers with the driver name and version for index
    ''' wDriver, and returns False when no driver exists at that index, which ends the enumeration
    ''' loop.
    ''' </summary>
    Public Declare Function capGetDriverDescriptionA Lib "avicap32.dll" (ByVal wDriver As Short, _
        ByVal lpszName As String, ByVal cbName As Integer, ByVal lpszVer As String, _
        ByVal cbVer As Integer) As Boolean

    ''' <summary>
    ''' AVICap messages are offsets from WM_USER (&amp;H400), the base every capture message below
    ''' is built on.
    ''' </summary>
    Private Const WM_CAP As Short = &H400S
    Private Const WM_CAP_DRIVER_CONNECT As Integer = WM_CAP + 10
    Private Const WM_CAP_DRIVER_DISCONNECT As Integer = WM_CAP + 11
    Private Const WM_CAP_EDIT_COPY As Integer = WM_CAP + 30
    Private Const WM_CAP_SET_VIDEOFORMAT As Integer = WM_CAP + 45
    Private Const WM_CAP_SET_PREVIEW As Integer = WM_CAP + 50
    Private Const WM_CAP_SET_PREVIEWRATE As Integer = WM_CAP + 52
    Private Const WM_CAP_SET_SCALE As Integer = WM_CAP + 53
    Private Const WM_CAP_DLG_VIDEOFORMAT As Integer = WM_CAP + 41
    Private Const WM_CAP_DLG_VIDEOSOURCE As Integer = WM_CAP + 42
    Private Const WM_CAP_DLG_VIDEODISPLAY As Integer = WM_CAP + 43

    ''' <summary>
    ''' Style flags for the capture window, so that it is created visible as a child of picCapture.
    ''' </summary>
    Private Const WS_CHILD As Integer = &H40000000
    Private Const WS_VISIBLE As Integer = &H10000000
    Private Const SWP_NOMOVE As Short = &H2S
    Private Const SWP_NOSIZE As Short = 1
    Private Const SWP_NOZORDER As Short = &H4S

    Private Const HWND_BOTTOM As Short = 1

    ''' <summary>
    ''' Index of the selected capture driver; it is passed both as the window name and as the wParam
    ''' of the connect message.
    ''' </summary>
    Private iDevice As Integer = 0
    ''' <summary>
    ''' Handle of the capture window; every capture message and DestroyWindow call goes to this
    ''' handle.
    ''' </summary>
    Private hHwnd As Integer

    ''' <summary>
    ''' Pixel position that drift is measured from; 0 means no origin yet, and FindCenter then takes
    ''' the first star position found.
    ''' </summary>
    Private Ursprung_X As Integer
    Private Ursprung_Y As Integer
    ''' <summary>
    ''' Brightest pixel of the last star found; both at 0 mark "no star tracked yet", which
    ''' Timer1_Elapsed and FindCenter use to decide whether to search, start the clock or show the
    ''' grid.
    ''' </summary>
    Private Last_X As Integer
    Private Last_Y As Integer
    ''' <summary>
    ''' Drift from the origin in pixels, with X positive to the right and Y positive upward, because
    ''' image rows grow downward.
    ''' </summary>
    Private Diff_X As Integer
    Private Diff_Y As Integer
    ''' <summary>
    ''' Six slots for a running window: each new value goes into slot 5, then slots 1..5 shift down
    ''' into 0..4 and those five are averaged.
    ''' </summary>
    Private Korr_Wert(5) As Integer
    Private Korr_Mittelwert As Integer
    ''' <summary>
    ''' The same shift window for star positions, used only during the first five FindCenter passes
    ''' to average the origin.
    ''' </summary>
    Private MP_X(5) As Integer
    Private MP_Y(5) As Integer
    Private MP_X_Mittelwert As Integer
    Private MP_Y_Mittelwert As Integer
    ''' <summary>
    ''' Number of FindCenter passes since Start; only passes 1 to 5 feed the origin average.
    ''' </summary>
    Private Messwerte_XY As Integer
    Private Helligkeit_Max As Integer
    Private HM_X As Integer
    Private HM_Y As Integer
    ''' <summary>
    ''' Luminance of the last 41×41 search window, indexed by offset from the window's top-left
    ''' corner; Timer2_Tick plots it in 3D.
    ''' </summary>
    Private Lum(40, 40) As Integer

    ''' <summary>
    ''' Per-second history; the index is the whole number of seconds since the first detection, and
    ''' only slots 1 to 1499 are written.
    ''' </summary>
    Private dx(1500) As Integer
    Private dy(1500) As Integer
    Private dt(1500) As Integer
    Private dy2(1500) As Integer
    Private dpx(1500) As Integer
    Private dpy(1500) As Integer

    Private Registriert As Boolean
    Private tlt As Boolean
    ''' <summary>
    ''' UI texts indexed by the numbers in Language.txt; valid indices are 0 to 100.
    ''' </summary>
    Private SprachText(100) As String
    Private ErrorSprachFile As Boolean = False
    ''' <summary>
    ''' Frame interval in milliseconds used before a star is found; Start and calibration fall back
    ''' to 400 when the registry value is outside 100..2000.
    ''' </summary>
    Private Timing As Integer = 400
    Private ArcSec As Boolean = False
    ''' <summary>
    ''' Multipliers from pixels to the unit shown for dx/dy; Start resets them to 1 unless the
    ''' ArcSec setting is on.
    ''' </summary>
    Private ArcSecFaktorX As Double = 1
    Private ArcSecFaktorY As Double = 1
    ''' <summary>
    ''' Sign multipliers (+1 or -1 from the registry) that flip the direction of the RA and DEC
    ''' correction markers.
    ''' </summary>
    Private InvertRA As Integer = 1
    Private InvertDEC As Integer = 1

    ''' <summary>
    ''' Calibration phase: 0 off, 1 waiting for the star on the left strip, 2 waiting for it on the
    ''' right strip, 3 only briefly while the result is computed.
    ''' </summary>
    Private CalibrationStep As Integer = 0
    Private CalX1 As Integer
    Private CalY1 As Integer
    Private CalX2 As Integer
    Private CalY2 As Integer
    ''' <summary>
    ''' Brightest-pixel position that FindCenter stores during calibration; Timer_Calibrate_Elapsed
    ''' copies it into CalX1/CalY1 or CalX2/CalY2.
    ''' </summary>
    Private CalX As Integer
    Private CalY As Integer
    ''' <summary>
    ''' Cosine of the camera tilt found by calibration; 1 means no tilt, and KorrekturAnzeige
    ''' divides by it.
    ''' </summary>
    Private RotationFaktor As Double = 1
    Private TanTheta As Double = 1
    ''' <summary>
    ''' Camera tilt in radians; RotateX/RotateY rotate the drawn markers by this angle.
    ''' </summary>
    Private CamAlpha As Double

    ''' <summary>
    ''' Frame size the drawing code assumes; many literal bounds elsewhere (440, 600, 635, 479) rely
    ''' on 640×480 frames.
    ''' </summary>
    Private CamResX As Integer = 640
    Private CamResY As Integer = 480

    ''' <summary>
    ''' Latest frame taken from the clipboard; each drawing routine works on a copy of it.
    ''' </summary>
    Private bmpScreen As Bitmap
    Private StartZeit As DateTime
    ''' <summary>
    ''' Correction value from the latest FindCenter pass, read by Bedienungshinweis to tell how many
    ''' full turns are needed.
    ''' </summary>
    Private Delta As Integer
    Private MesszeitSekunden As Double = 0.00001
    ''' <summary>
    ''' When True, Timer1 shows the correction display instead of tracking the star.
    ''' </summary>
    Private Korrekturmodus As Boolean = False
    ''' <summary>
    ''' Set once a star is found; while True, Timer1 no longer shows the raw frame, so FindCenter's
    ''' annotated image stays visible.
    ''' </summary>
    Private Tracking As Boolean = False
    ''' <summary>
    ''' Capture failure flag; it keeps the error message box from being shown again on every timer
    ''' tick.
    ''' </summary>
    Private WebCamError As Boolean = False

    Public reg_WCS_Config As Microsoft.Win32.RegistryKey
    Private Err_BildBereich As Boolean = False

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Field layout of the Win32 BITMAPINFOHEADER, in the order the native structure needs.
    ''' </summary>
    Public Structure BITMAPINFOHEADER
        Public biSize As Int32
        Public biWidth As Int32
        Public biHeight As Int32
        Public biPlanes As Int16
        Public biBitCount As Int16
        Public biCompression As Int32
        Public biSizeImage As Int32
        Public biXPelsPerMeter As Int32
        Public biYPelsPerMeter As Int32
        Public biClrUsed As Int32
        Public biClrImportant As Int32
    End Structure

    ''' <summary>
    ''' Bitmap header followed by a colour table array, as expected by SendMessageAsBitMap.
    ''' </summary>
    Public Structure BITMAPINFO
        Public bmiHeader As BITMAPINFOHEADER
        Public bmiColors() As Int32
    End Structure

    ''' <summary>
    ''' Each capDlg wrapper returns True when the driver answers the dialog message with a nonzero
    ''' value.
    ''' </summary>
    Public Function capDlgVideoFormat(ByVal hwnd As Integer) As Boolean
        Return (SendMessage(hwnd, WM_CAP_DLG_VIDEOFORMAT, 0, 0) <> 0)
    End Function

    Public Function capDlgVideoSource(ByVal hwnd As Integer) As Boolean
        Return (SendMessage(hwnd, WM_CAP_DLG_VIDEOSOURCE, 0, 0) <> 0)
    End Function

    Public Function capDlgVideoDisplay(ByVal hwnd As Integer) As Boolean
        Return (SendMessage(hwnd, WM_CAP_DLG_VIDEODISPLAY, 0, 0) <> 0)
    End Function

    ''' <summary>
    ''' Fills the device list, loads the texts, checks registration and reads or creates the
    ''' registry settings; it may close the form at several points.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Add in available video devices
        LoadDeviceList()

        ' If we have any devices, then enable the start button
        If lstDevices.Items.Count > 0 Then
            ' Preselects the first driver so that Start has a valid SelectedIndex.
            btnStart.Enabled = True
            lstDevices.SelectedIndex = 0
            btnStart.Enabled = True
        Else
            ' Otherwise disable it and add a blank item to the list
            lstDevices.Items.Add("No Webcams can be found!")
            ' Start stays disabled, so the placeholder entry is never used as a driver index.
            btnStart.Enabled = False
            WebCamError = True
        End If

        'Languagefile einlesen
        LadeSprachFile()
        ' ErrorSprachFile is set only when the user declined German after a missing or unreadable
        ' language file.
        If ErrorSprachFile = True Then Me.Close()

        'Stop-Button deaktivieren
        btnStop.Enabled = False
        ' The picture box stretches its image to its own size.
        picCapture.SizeMode = PictureBoxSizeMode.StretchImage
        'Bedienungshinweis
        Call Bedienungshinweis("Start")

        Dim heute As String = (System.DateTime.Now.ToString("yyyyMMdd"))

        'Registrierung prüfen
        Dim RegCheck As New RegistriertCheck
        Registriert = RegCheck.CalcCode

        'ist WCS bereits registriert?
        If Registriert = False Then
            Dim reg_Lizenz As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\\cwreg2", True)
            Dim Registrierung As New frmRegistrierung
            Dim tage_seitInstallation As Integer
            Dim Itkick1 As Long
            Dim jetzt As Long

            ' A value "x" under tlt marks an earlier expired trial; the registration dialog is
            ' then shown at once and the status is checked again.
            If CStr(reg_Lizenz.GetValue("tlt")) = "x" Then
                tlt = True
                MsgBox(SprachText(64), MsgBoxStyle.Critical)
                Registrierung.ShowDialog()
                Registriert = RegCheck.CalcCode
            End If

            If tlt = False Then
                Itkick1 = CLng(reg_Lizenz.GetValue("IK1"))
                jetzt = System.DateTime.UtcNow.Ticks
                ' DateTime ticks are 100 ns, so dividing by 10,000,000, 60, 60 and 24 gives days;
                ' installed 10 days ago gives 30 - 10 = 20 days left, 25 days ago gives 5.
                tage_seitInstallation = 30 - CInt((jetzt - Itkick1) / 10000000 / 60 / 60 / 24)

                ' From 8 to 30 days left only an information message appears; from 1 to 7 the
                ' registration dialog follows; at 0 or less the dialog is shown and, if still
                ' unregistered, tlt is stored and the form closes.
                If tage_seitInstallation > 7 And tage_seitInstallation < 31 Then
                    MsgBox(SprachText(59) + " " + CStr(tage_seitInstallation) + " " + SprachText(60), MsgBoxStyle.Information)
                Else
                    If tage_seitInstallation <= 7 And tage_seitInstallation > 0 Then
                        MsgBox(SprachText(65) + " " + CStr(tage_seitInstallation) + " " + SprachText(66), MsgBoxStyle.Information)
                        Registrierung.ShowDialog()
                        Registriert = RegCheck.CalcCode
                    Else
                        MsgBox(SprachText(64), MsgBoxStyle.Critical)
                        Registrierung.ShowDialog()
                        Registriert = RegCheck.CalcCode

                        If Registriert = False Then
                            ' Stores the expiry mark, so later starts go straight to the tlt
                            ' branch.
                            reg_Lizenz.SetValue("tlt", "x")
                            Me.Close()
                        End If

                    End If
                End If
            End If

        End If

        'Werte für Breitengrad und Pixel-Bogenfaktor holen
        reg_WCS_Config = Registry.LocalMachine.OpenSubKey("Software\\WCS", True)
        ' Any failed read, including a missing WCS key where OpenSubKey returns Nothing, goes to
        ' the Catch, which writes defaults; values read before the failure stay assigned.
        Try
            TextBox_Breitengrad.Text = CType(reg_WCS_Config.GetValue("Breitengrad"), String)
            ArcSecFaktorX = CType(reg_WCS_Config.GetValue("ArcSecFaktorX"), Double)
            ArcSecFaktorY = CType(reg_WCS_Config.GetValue("ArcSecFaktorY"), Double)
            InvertRA = CType(reg_WCS_Config.GetValue("InvertRA"), Integer)
            InvertDEC = CType(reg_WCS_Config.GetValue("InvertDEC"), Integer)
            ArcSec = CType(reg_WCS_Config.GetValue("ArcSec"), Boolean)
        Catch ex As System.Exception
            ' Creates Software\WCS under HKLM and fills in every setting the form and the
            ' configuration dialog read later.
            reg_WCS_Config = Registry.LocalMachine.OpenSubKey("Software", True)
            reg_WCS_Config.CreateSubKey("WCS")
            reg_WCS_Config = Registry.LocalMachine.OpenSubKey("Software\\WCS", True)
            reg_WCS_Config.SetValue("Breitengrad", "48° 07' 04""")
            reg_WCS_Config.SetValue("ArcSecFaktorX", 1.0)
            reg_WCS_Config.SetValue("ArcSecFaktorY", 1.0)
            reg_WCS_Config.SetValue("InvertRA", 1)
            reg_WCS_Config.SetValue("InvertDEC", 1)
            reg_WCS_Config.SetValue("Timing", "450")
            reg_WCS_Config.SetValue("ArcSec", False)
            reg_WCS_Config.SetValue("TouCam", True)
            reg_WCS_Config.SetValue("Nordstern", True)
            reg_WCS_Config.SetValue("Suedstern", False)
            reg_WCS_Config.SetValue("Oststern", True)
            reg_WCS_Config.SetValue("Weststern", False)
            reg_WCS_Config.SetValue("nicht_invertieren", True)
            reg_WCS_Config.SetValue("invertieren", False)
            ArcSec = False
        End Try

        ' An expired trial that is still unregistered ends the application.
        If tlt = True And Registriert = False Then
            System.Windows.Forms.Application.Exit()
        End If
    End Sub

    ''' <summary>
    ''' Reads Language.txt next to the executable: a line ":n" is followed by the text for index n;
    ''' other lines are skipped.
    ''' </summary>
    Private Sub LadeSprachFile()
        Dim LanguageFile As String = IO.Path.GetDirectoryName(Application.ExecutablePath) + "\Language.txt"

        Try
            Dim readline As String
            Dim LanguageString As String

            ' Encoding.Default reads the file in the system ANSI code page.
            Dim sr As System.IO.StreamReader = New System.IO.StreamReader(LanguageFile, System.Text.Encoding.Default)

            ' Peek returns -1 at end of file, which ends the loop.
            Do While sr.Peek() >= 1
                readline = sr.ReadLine()
                If Not readline = "" Then
                    If readline.Substring(0, 1) = ":" Then
                        LanguageString = readline.Substring(1)
                        ' A number that does not convert, or an index outside 0..100, throws into
                        ' the Catch and is reported like a missing file.
                        SprachText(CInt(LanguageString)) = sr.ReadLine
                    End If
                End If
            Loop
            sr.Close()

            ' Sets the control captions from the loaded texts; entries missing from the file leave
            ' Nothing in the caption.
            GroupBox1.Text = SprachText(1)
            Label1.Text = SprachText(2)
            RadioButton_Polhöhe.Text = SprachText(3)
            RadioButton_RA.Text = SprachText(4)
            GroupBox2.Text = SprachText(5)
            Label4.Text = SprachText(6)
            GroupBox3.Text = SprachText(7)
            btnStart.Text = SprachText(8)
            btnStop.Text = SprachText(9)
            GroupBox4.Text = SprachText(10)
            btnKorrektur.Text = SprachText(11)
            ProgrammInfo.Text = SprachText(12)
            CheckBox_JF.Text = SprachText(40)
            GroupBox6.Text = SprachText(41) + ":"
            CheckBox_Sternanalyse.Text = SprachText(42)
            Checkbox_FS.Text = SprachText(43)
            CheckBox_Genauigkeit.Text = SprachText(44)
            CheckBox_Pfad.Text = SprachText(67)
            CheckBox_invert.Text = SprachText(81)
        Catch ex As Exception
            ' Answering Yes keeps the captions set in the designer; any other answer sets
            ' ErrorSprachFile so Form1_Load closes the form.
            Dim Frage As MsgBoxResult = MsgBox("No languagefile found. Be sure you have Language.txt in the same directory than WCS.exe!" + vbCrLf + LanguageFile + vbCrLf + vbCrLf + "Use program in German?", MsgBoxStyle.YesNo)
            If Not Frage = MsgBoxResult.Yes Then
                ErrorSprachFile = True
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Asks AVICap for driver descriptions at indices 0, 1, 2, ... until a call fails, and lists
    ''' each name in lstDevices.
    ''' </summary>
    Private Sub LoadDeviceList()

        ' Loop through all of the available devices and list them
        Dim Result As Boolean
        ' Buffers of 100 spaces that the native call overwrites; Trim removes the leftover
        ' padding.
        Dim DeviceName As String = Space(100)
        Dim DeviceVersion As String = Space(100)
        Dim DeviceIndex As Integer = 0

        Do
            ' Get the name and version
            Result = capGetDriverDescriptionA(DeviceIndex, DeviceName, 100, DeviceVersion, 100)

            ' If there was a device, then add it
            If Result Then lstDevices.Items.Add(DeviceName.Trim())

            ' Increment the device number
            DeviceIndex = DeviceIndex + 1

            ' Stop when there are no more devices
        Loop While Result = True

    End Sub

    ''' <summary>
    ''' Creates the capture window inside picCapture, connects the driver and starts the preview; on
    ''' failure the window is destroyed and WebCamError is set.
    ''' </summary>
    Private Sub OpenPreviewWindow()

        ' Open Preview window in picturebox
        hHwnd = capCreateCaptureWindowA(CStr(iDevice), WS_VISIBLE Or WS_CHILD, 0, 0, CamResX, _
            CamResY, picCapture.Handle.ToInt32, 0)

        ' Connect to device
        If SendMessage(hHwnd, WM_CAP_DRIVER_CONNECT, iDevice, 0) Then

            ' Set the preview scale
            SendMessage(hHwnd, WM_CAP_SET_SCALE, True, 0)

            ' Set the preview rate (ms)
            SendMessage(hHwnd, WM_CAP_SET_PREVIEWRATE, 25, 0)

            ' Start previewing the image
            SendMessage(hHwnd, WM_CAP_SET_PREVIEW, True, 0)

            ' Setup and Format open driver dialogs, which need the connected window.
            btnStop.Enabled = True
            btnStart.Enabled = False
            btn_Setup.Enabled = True
            btn_Format.Enabled = True
            WebCamError = False
        Else

            ' Error connecting to device close window
            Status.Text = SprachText(13)
            MsgBox(SprachText(14), MsgBoxStyle.Critical)
            WebCamError = True
            DestroyWindow(hHwnd)
        End If

    End Sub

    ''' <summary>
    ''' Has no Handles clause; btnStart_Click_1 is the handler bound to btnStart.Click in this
    ''' class.
    ''' </summary>
    Private Sub btnStart_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        iDevice = lstDevices.SelectedIndex()
        OpenPreviewWindow()

    End Sub

    ''' <summary>
    ''' Disconnects the driver before destroying the window that carries the connection.
    ''' </summary>
    Private Sub ClosePreviewWindow()

        ' Disconnect from device
        SendMessage(hHwnd, WM_CAP_DRIVER_DISCONNECT, iDevice, 0)

        ' close window
        DestroyWindow(hHwnd)
    End Sub

    ''' <summary>
    ''' Has no Handles clause; btnStop_Click_1 is the handler bound to btnStop.Click.
    ''' </summary>
    Private Sub btnStop_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        ClosePreviewWindow()

        ' close window
        DestroyWindow(hHwnd)

        ' modify buttons
        btnStart.Enabled = True
        btnStop.Enabled = False
        btn_Setup.Enabled = False
        btn_Format.Enabled = False
        TextBox_Breitengrad.Enabled = True
        TextBox_DEC_Stern.Enabled = True


    End Sub

    ''' <summary>
    ''' btnStop is enabled only while a preview runs, so the driver is disconnected only when it is
    ''' connected.
    ''' </summary>
    Private Sub Form1_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Disconnect from the device on close
        If btnStop.Enabled = True Then

            ClosePreviewWindow()

        End If
    End Sub

    ''' <summary>
    ''' Converts "dd° mm' ss\"", "dd° mm,mm'" or a plain decimal to decimal degrees; for example
    ''' "52° 30' 36\"" gives 30 + 36/60 = 30.6 minutes and 52 + 30.6/60 = 52.51.
    ''' </summary>
    Function Koordinatenparser(ByVal koordinaten As String) As Double
        Dim DezimalDegree As Double
        Dim degree As Double
        Dim minute As Double
        Dim Grad_pos As Short
        Dim Minuten_pos As Short
        Dim Sekunden_pos As Short
        Dim komma_pos As Short
        Dim Sekunden As Double

        ' StrPos returns 0 when a character is absent, so each branch needs all of its markers at
        ' positions above 0.
        Grad_pos = StrPos(koordinaten, CChar("°"))
        Minuten_pos = StrPos(koordinaten, CChar("'"))
        komma_pos = StrPos(koordinaten, CChar(","))
        Sekunden_pos = StrPos(koordinaten, CChar(""""))

        Try
            If Grad_pos > 0 And Minuten_pos > 0 And Sekunden_pos > 0 Then
                degree = CDbl(koordinaten.Substring(0, Grad_pos))
                ' Substring starts after the degree sign and stops before the minute mark; CDbl
                ' ignores the leading space.
                minute = CDbl(koordinaten.Substring(Grad_pos + 1, Minuten_pos - Grad_pos - 1))
                Sekunden = CDbl(koordinaten.Substring(Minuten_pos + 1, Sekunden_pos - Minuten_pos - 1))

                minute = minute + Sekunden / 60
                DezimalDegree = degree + minute / 60
            Else
                If Grad_pos > 0 And komma_pos > 0 And Minuten_pos > 0 Then
                    degree = CDbl(koordinaten.Substring(0, Grad_pos))
                    ' Here the minutes contain a decimal comma, so CDbl parses them under the
                    ' current culture.
                    minute = CDbl(koordinaten.Substring(Grad_pos + 1, Minuten_pos - Grad_pos - 1))
                    DezimalDegree = degree + minute / 60
                Else
                    ' Without the markers the whole text must parse as a number.
                    DezimalDegree = CDbl(koordinaten)
                End If
            End If

        Catch ex As Exception
            MsgBox(("Wrong Dataformat! -> " + koordinaten + vbCrLf + "use either gg° mm' ss""" + """, gg° mm,mm' or gg,dd"), MsgBoxStyle.Critical)
        End Try

        Return DezimalDegree
    End Function

    ''' <summary>
    ''' Walks from the end of the string to the start and overwrites pos on each match, so the
    ''' lowest matching index wins; "48° 07'" searched for "'" returns 6, and a match at index 0 is
    ''' indistinguishable from no match.
    ''' </summary>
    Function StrPos(ByVal str As String, ByVal sch As Char) As Short
        'finds char in string

        Dim pos As Short
        Dim len As Short
        Dim tmp As Char
        pos = 0
        For len = CType(str.Length, Short) To 0 Step -1
            ' Converting the suffix from len onward to Char keeps its first character, the one at
            ' index len.
            tmp = CType(str.Substring(len), Char)
            If tmp = sch Then
                pos = len
            End If
        Next len
        Return pos
    End Function

    ''' <summary>
    ''' Runs on each Timer1 tick: grabs a frame through the clipboard, then either tracks the star,
    ''' shows the correction display, or draws the alignment grid.
    ''' </summary>
    Private Sub Timer1_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles Timer1.Elapsed

        Dim ScreenClip As System.Windows.Forms.IDataObject

        ' WM_CAP_EDIT_COPY places the current frame on the clipboard, where it is read back as a
        ' Bitmap.
        SendMessage(hHwnd, WM_CAP_EDIT_COPY, 0, 0)

        ScreenClip = Clipboard.GetDataObject

        If ScreenClip.GetDataPresent(DataFormats.Bitmap) = True Then

            WebCamError = False
            bmpScreen = CType(ScreenClip.GetData(DataFormats.Bitmap), Bitmap)

            ' While tracking, FindCenter puts its annotated copy into Analysefenster, so the raw
            ' frame would overwrite it.
            If Tracking = False Then
                Analysefenster.Image = bmpScreen
            End If

            If Not Last_X = 0 And Not Last_Y = 0 And Korrekturmodus = False Then
                ' Subtracting 20 puts the last brightest pixel in the middle of the 40-pixel
                ' search window.
                FindCenter(Last_X - 20, Last_Y - 20)
            End If

            If Korrekturmodus = True Then
                Call KorrekturAnzeige()
            End If

            ' The grid appears only while capture runs and before any star has been selected.
            If Korrekturmodus = False And Last_X = 0 And Last_Y = 0 And btnStart.Enabled = False Then
                If CheckBox_JF.CheckState <> CheckState.Unchecked Then Call FadenkreuzJustage()
            End If

        Else
            ' The error is shown once; WebCamError stays set until a frame arrives again.
            If WebCamError = False Then
                WebCamError = True
                Status.Text = SprachText(13)
                MsgBox(SprachText(14), MsgBoxStyle.Critical)
            End If
        End If

    End Sub

    'Position der Kamera und des Teleskopantriebes justieren
    Private Sub FadenkreuzJustage()
        Dim bmpTemp As Bitmap = New Bitmap(bmpScreen)
        Dim FadenkreuzBild As Graphics = Graphics.FromImage(bmpTemp)

        Dim i As Short
        For i = 20 To 470 Step 40
            If Not i = CInt(CamResY / 2) Then
                FadenkreuzBild.DrawLine(Pens.Brown, 0, i, CamResX, i)
            End If
        Next

        For i = 20 To 630 Step 40
            If Not i = CamResX / 2 Then
                FadenkreuzBild.DrawLine(Pens.Brown, i, 0, i, CamResY)
            End If
        Next

        FadenkreuzBild.DrawLine(Pens.DarkOrange, CInt(CamResX / 2 - 3), 0, CInt(CamResX / 2 - 3), CamResY)
        FadenkreuzBild.DrawLine(Pens.DarkOrange, CInt(CamResX / 2 + 3), 0, CInt(CamResX / 2 + 3), CamResY)

        FadenkreuzBild.DrawLine(Pens.DarkOrange, 0, CInt(CamResY / 2) - 3, CamResX, CInt(CamResY / 2) - 3)
        FadenkreuzBild.DrawLine(Pens.DarkOrange, 0, CInt(CamResY / 2) + 3, CamResX, CInt(CamResY / 2) + 3)

        ' The picture box gets a clone because bmpTemp is disposed right after.
        Analysefenster.Image = bmpTemp.Clone
        FadenkreuzBild.Dispose()
        bmpTemp.Dispose()
    End Sub

    ''' <summary>
    ''' A click selects the star: the window's top-left corner goes 20 pixels up and left of the
    ''' click, so the click lands in its centre.
    ''' </summary>
    Private Sub Analysefenster_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Analysefenster.MouseDown
        Dim StartpunktX As Integer
        Dim StartpunktY As Integer

        If Korrekturmodus = False And Tracking = False And WebCamError = False Then
            ' Clicks within 20 pixels of the left or top edge leave a start value of 0, which
            ' FindCenter replaces by the frame centre.
            If e.X > 20 Then StartpunktX = e.X - 20
            If e.Y > 20 Then StartpunktY = e.Y - 20
            ' Clearing the origin makes the star found by this click the new origin.
            Ursprung_X = 0
            Ursprung_Y = 0
            FindCenter(StartpunktX, StartpunktY)
        End If
    End Sub

    ''' <summary>
    ''' Scans a 41×41 window from (Start_X, Start_Y) for bright pixels, finds their bounding box and
    ''' brightest pixel, then stores calibration points or updates drift, history, correction and
    ''' markers.
    ''' </summary>
    Private Sub FindCenter(ByVal Start_X As Integer, ByVal Start_Y As Integer)

        If WebCamError = True Then
            MsgBox(SprachText(15), MsgBoxStyle.Critical)
        End If
        If btnStart.Enabled = True Then
            MsgBox(SprachText(16), MsgBoxStyle.Information)
        End If
        ' Leaves on a capture error or when no preview runs; the messages above tell the user
        ' which of the two applies.
        If WebCamError = True Or btnStart.Enabled = True Then Exit Sub

        Dim rectCrop As Rectangle
        Dim bmpTemp As Bitmap
        Dim MarkierungsBild As Graphics
        Dim clrPixelColor As Color
        Dim LumMin As Integer
        Dim LumWert As Integer
        Dim LumMax As Integer
        Dim x_plus As Integer
        Dim Center_X As Integer
        Dim Center_Y As Integer
        ' A pixel counts as star light when it is more than 80 brighter than the darkest pixel
        ' seen so far in this scan.
        Dim Differenz_Max_Min As Short = 80
        Dim invertiert As Boolean = False
        Dim einheit As String = ""
        If ArcSec = True Then einheit = """"
        ' Inverted mode looks for a dark spot on a bright background by reversing the luminance
        ' scale.
        If CheckBox_invert.CheckState <> CheckState.Unchecked Then invertiert = True

        ' The loops run from Start to Start + 40 inclusive, so 41 samples per axis, which matches
        ' Lum's bounds 0..40.
        Dim Rad_X As Byte = 40
        Dim Rad_Y As Byte = 40
        'Rahmen um Fadenkreuz
        Dim Fadenrahmen_X_minus As Integer = 999
        Dim Fadenrahmen_Y_minus As Integer = 999
        Dim Fadenrahmen_X_plus As Integer = 0
        Dim Fadenrahmen_Y_plus As Integer = 0

        If Start_X = 0 Or Start_Y = 0 Then
            Start_X = CInt(CamResX / 2)
            Start_Y = CInt(CamResY / 2)
        End If

        bmpTemp = New Bitmap(bmpScreen)

        ' The window reaches Start + 40, so starts from 600/440 on would leave the 640x480 frame.
        ' Err_BildBereich latches: once set, all later searches are skipped until Stop clears it.
        If ((Start_Y >= 440 Or Start_Y < 0 Or Start_X >= 600 Or Start_X < 0) And Err_BildBereich = False) Then
            Err_BildBereich = True
            MsgBox(SprachText(18), MsgBoxStyle.Information)
        End If

        LumMax = 0
        LumMin = 1000

        If Err_BildBereich = False Then

            'Suchradius 40x40 um den Stern definieren
            For drawY As Integer = Start_Y To (Start_Y + Rad_Y) Step 1
                For drawX As Integer = Start_X To (Start_X + Rad_X) Step 1
                    clrPixelColor = bmpTemp.GetPixel(drawX, drawY)
                    ' Sum of the three colour bytes, so the range is 0 to 765; inversion maps 765
                    ' - L onto the same range.
                    LumWert = CInt(clrPixelColor.R) + clrPixelColor.G + clrPixelColor.B

                    If invertiert = True Then
                        LumWert = 765 - LumWert
                    End If
                    Lum(drawX - Start_X, drawY - Start_Y) = LumWert

                    ' Only the darkest pixel scanned so far counts: if the minimum so far is 60, a
                    ' pixel needs more than 140 to qualify.
                    If LumMin > LumWert Then
                        LumMin = LumWert
                    End If

                    If LumWert > (LumMin + Differenz_Max_Min) Then

                        If drawX > Fadenrahmen_X_plus Then
                            Fadenrahmen_X_plus = drawX
                        End If

                        If drawY > Fadenrahmen_Y_plus Then
                            Fadenrahmen_Y_plus = drawY
                        End If

                        If drawX < Fadenrahmen_X_minus Then
                            Fadenrahmen_X_minus = drawX
                        End If

                        If drawY < Fadenrahmen_Y_minus Then
                            Fadenrahmen_Y_minus = drawY
                        End If

                        ' The centre is the midpoint of the bounding box, recomputed for every
                        ' qualifying pixel; the value after the last one is used.
                        Center_X = (Fadenrahmen_X_minus + Fadenrahmen_X_plus) / 2
                        Center_Y = (Fadenrahmen_Y_minus + Fadenrahmen_Y_plus) / 2

                        ' LumMax starts at 0 on each call, but HM_X/HM_Y are fields. If no pixel
                        ' passes the threshold, they keep the previous frame's values.
                        If LumMax < LumWert Then
                            Helligkeit_Max = LumWert
                            HM_X = drawX
                            HM_Y = drawY
                            LumMax = Helligkeit_Max
                        End If

                    End If

                Next
            Next

            ' During calibration only the brightest pixel matters; it is stored for
            ' Timer_Calibrate_Elapsed, and the drift, history and markers are skipped.
            If CalibrationStep > 0 Then
                CalX = HM_X
                CalY = HM_Y
                Analysefenster.Image = bmpTemp.Clone

                bmpTemp.Dispose()

                Exit Sub
            End If


            ' Row numbers grow downward, so the origin minus the current row makes upward drift
            ' positive.
            Diff_X = HM_X - Ursprung_X
            Diff_Y = Ursprung_Y - HM_Y

            ' For the first five passes the position enters the shift window; with X values 100,
            ' 102, 101, 99 and 98 the sum of 500 gives an average of 100.
            Messwerte_XY += 1
            If Messwerte_XY < 6 Then
                MP_X(5) = HM_X
                MP_X_Mittelwert = 0
                For ichX As Short = 0 To 4
                    MP_X(ichX) = MP_X(ichX + 1)
                    MP_X_Mittelwert += MP_X(ichX)
                Next
                MP_X_Mittelwert = CInt(MP_X_Mittelwert / 5)

                MP_Y(5) = HM_Y
                MP_Y_Mittelwert = 0
                For ichY As Short = 0 To 4
                    MP_Y(ichY) = MP_Y(ichY + 1)
                    MP_Y_Mittelwert += MP_Y(ichY)
                Next
                MP_Y_Mittelwert = CInt(MP_Y_Mittelwert / 5)
            End If
            ' On the fifth pass the averaged position replaces the origin taken from the first
            ' star, which smooths out how the click started.
            If Messwerte_XY = 5 Then
                Ursprung_X = MP_X_Mittelwert
                Ursprung_Y = MP_Y_Mittelwert
            End If

            'Fadenkreuzdiameter berechnen
            Dim FadenDiameterX As Integer = Fadenrahmen_X_plus - Fadenrahmen_X_minus
            Dim FadenDiameterY As Integer = Fadenrahmen_Y_plus - Fadenrahmen_Y_minus

            MarkierungsBild = Graphics.FromImage(bmpTemp)

            'Wenn HM_X und HM_Y > 20 sind, kann davon ausgegangen werden,
            'daß ein Stern gefunden wurde

            If HM_X > 20 And HM_Y > 20 Then
                'einen weiteren Bedienungshinweis ausgeben
                Call Bedienungshinweis("MessungLäuft")

                Tracking = True

                'Ursprungsmarkierung ist dunkelrot und bleibt auf Bildschirm stehen
                Status.Text = " " + SprachText(20) + " [x/y]: " & CStr(Ursprung_X) & "/" & CStr(Ursprung_Y) & vbCrLf
                Status.AppendText(" " + SprachText(21) + " [x/y]: " & CStr(Center_X) & "/" & CStr(Center_Y) & " (" & CStr(FadenDiameterX) & "px x " & CStr(FadenDiameterY) & "px)" & vbCrLf)
                Status.AppendText(" " + SprachText(22) + " [dx/dy]: " & CStr(Math.Round(Diff_X * ArcSecFaktorX, 1)) & einheit & "/" & CStr(Math.Round(Diff_Y * ArcSecFaktorY, 1)) & einheit & ", B:" & CStr(Helligkeit_Max) & vbCrLf)


                'Höhe und Breite des Rahmenausschnitts berechnen
                rectCrop = New Rectangle(HM_X - 20, HM_Y - 20, 40, 40)

                'Fadenkreuz zeichnen
                MarkierungsBild.DrawLine(New Pen(Color.Maroon, 1), Ursprung_X - 3, 0, Ursprung_X - 3, CamResY)
                MarkierungsBild.DrawLine(New Pen(Color.Maroon, 1), Ursprung_X + 3, 0, Ursprung_X + 3, CamResY)
                MarkierungsBild.DrawLine(New Pen(Color.Maroon, 1), 0, Ursprung_Y - 3, CamResX, Ursprung_Y - 3)
                MarkierungsBild.DrawLine(New Pen(Color.Maroon, 1), 0, Ursprung_Y + 3, CamResX, Ursprung_Y + 3)

                'Markierung als roten Kreis auf das Bild übertragen(mehr ein Oval)
                MarkierungsBild.DrawEllipse(New Pen(Color.Red, 2), rectCrop)

                ' The first detection starts the clock and switches Timer1 to one second, so that
                ' each tick roughly fills one history slot.
                If Last_X = 0 And Last_Y = 0 Then
                    StartZeit = Date.Now()
                    Timer1.Interval = 1000
                End If

                Status.AppendText(" " + SprachText(23) + ": " & CStr(StartZeit) & vbCrLf)
                Status.AppendText(" " + SprachText(24) + ": " & CStr(Date.Now) & vbCrLf)

                ' DateDiff with "s" counts whole seconds, which also serve as the history index.
                MesszeitSekunden = DateDiff("s", StartZeit, Date.Now)
                Status.AppendText(" dt: " & CStr(MesszeitSekunden) & " Sekunden" + vbCrLf)

                Last_X = HM_X
                Last_Y = HM_Y
                ' When no origin exists yet, the first star position becomes the origin.
                If Ursprung_X = 0 Or Ursprung_Y = 0 Then
                    Ursprung_X = HM_X
                    Ursprung_Y = HM_Y
                End If

                'MesszeitSekunden als Index nehmen
                If MesszeitSekunden > 0 And MesszeitSekunden < 1500 Then
                    dx(CInt(MesszeitSekunden)) = CInt(Diff_X * ArcSecFaktorX)
                    dy(CInt(MesszeitSekunden)) = CInt(Diff_Y * ArcSecFaktorY)
                    dy2(CInt(MesszeitSekunden)) = Diff_Y - Diff_X

                    dpx(CInt(MesszeitSekunden)) = Diff_X
                    dpy(CInt(MesszeitSekunden)) = Diff_Y

                    dt(CInt(MesszeitSekunden)) = CInt(MesszeitSekunden)

                    ' The whole arrays go into the chart, so unfilled seconds appear as zeros;
                    ' series 0 plots dx and series 1 plots dy2 over time.
                    With C1Chart1.ChartGroups.ChartGroupsCollection(0).ChartData.SeriesList(0)
                        .X.CopyDataIn(dt)
                        .Y.CopyDataIn(dx)
                    End With

                    With C1Chart1.ChartGroups.ChartGroupsCollection(0).ChartData.SeriesList(1)
                        .X.CopyDataIn(dt)
                        .Y.CopyDataIn(dy2)
                    End With

                    C1Chart1.Refresh()
                End If

                If CheckBox_Pfad.CheckState <> CheckState.Unchecked And MesszeitSekunden <= 1500 Then
                    'Tracking-Pfad anzeigen und alle 10 Sekunden einen goldenen Punkt zeichnen
                    For n As Integer = 10 To CInt(MesszeitSekunden) Step 10
                        MarkierungsBild.DrawEllipse(New Pen(Color.Gold, 2), dpx(n) + Ursprung_X - 1, Ursprung_Y - dpy(n) - 1, 2, 2)
                    Next
                End If


                ' A correction is computed only after 20 s and while the star lies inside the
                ' frame.
                If MesszeitSekunden > 20 And HM_X > 0 And HM_Y > 0 And HM_X < CamResX And HM_Y < CamResY Then

                    ' The correction button unlocks after 60 s, and only when there is vertical
                    ' drift.
                    If MesszeitSekunden > 60 And Not Diff_Y = 0 Then
                        btnKorrektur.Enabled = True
                        btnKorrektur.BackColor = Color.FromArgb(0, 64, 0)
                    End If


                    Call Bedienungshinweis("MessungLäuft2")

                    'zeigt die Korrektur als dunkelgraue Markierung an

                    If RadioButton_RA.Checked = True Then
                        ' RA mode scales the drift by sin(latitude − star declination) /
                        ' cos(latitude), both parsed from the text boxes in degrees and converted
                        ' to radians.
                        Dim y As Double = Sin(((Koordinatenparser(TextBox_Breitengrad.Text) - Koordinatenparser(TextBox_DEC_Stern.Text)) * PI) / 180)
                        Dim x As Double = Cos(Koordinatenparser(TextBox_Breitengrad.Text) * PI / 180)

                        Delta = CInt((228.6 * y / x) * (Diff_Y / (MesszeitSekunden / 60)))
                        Status.AppendText(" ddA: " + CStr(Delta) + vbCrLf)
                    Else
                        ' Drift per minute times 228.6; for example Diff_Y = 5 after 120 s gives
                        ' 228.6 × 2.5 = 571.5, which CInt rounds to 572.
                        Delta = CInt(228.6 * (Diff_Y / (MesszeitSekunden / 60)))
                        Status.AppendText(" ddA: " + CStr(Delta) + vbCrLf)
                    End If

                    ' Averages the last five Delta values; the slots start at zero, so a first
                    ' Delta of 500 averages to 100.
                    Korr_Wert(5) = Delta
                    Korr_Mittelwert = 0
                    For ichK As Short = 0 To 4
                        Korr_Wert(ichK) = Korr_Wert(ichK + 1)
                        Korr_Mittelwert += Korr_Wert(ichK)
                    Next
                    Korr_Mittelwert = CInt(Korr_Mittelwert / 5)

                    ' Between 20 and 30 s the raw Delta places the marker, and after that the
                    ' smoother average does.
                    If MesszeitSekunden > 30 Then
                        x_plus = HM_X - Korr_Mittelwert
                        Status.AppendText(" MW5: " + CStr(Korr_Mittelwert))
                    Else
                        x_plus = HM_X - Delta
                    End If

                    ' Limited to 0..635 so the gray marker stays within the 640-pixel frame.
                    If x_plus < 0 Then x_plus = 0
                    If x_plus > 635 Then x_plus = 635
                    rectCrop = New Rectangle(x_plus - 10, Last_Y - 10, 20, 20)

                    MarkierungsBild.DrawEllipse(New Pen(Color.DimGray, 2), rectCrop)
                    MarkierungsBild.DrawLine(New Pen(Color.DimGray, 1), x_plus - 3, 0, x_plus - 3, CamResY)
                    MarkierungsBild.DrawLine(New Pen(Color.DimGray, 1), x_plus + 3, 0, x_plus + 3, CamResY)
                Else
                    btnKorrektur.Enabled = False
                End If

            End If

            ' The picture box gets a clone because bmpTemp is disposed below.
            Analysefenster.Image = bmpTemp.Clone

            MarkierungsBild.Dispose()
        End If
        bmpTemp.Dispose()

    End Sub

    ''' <summary>
    ''' Opens the preview and, if the driver connects, resets the history and averaging, reloads
    ''' timing and scale settings from the registry and starts both timers.
    ''' </summary>
    Private Sub btnStart_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click
        iDevice = lstDevices.SelectedIndex()
        OpenPreviewWindow()
        If WebCamError = False Then
            Button_Config.Visible = False
            btn_calibrate.Enabled = False
            TextBox_Breitengrad.Enabled = False
            TextBox_DEC_Stern.Enabled = False
            ' Drift is shown in pixels unless the ArcSec setting supplies other factors below.
            ArcSecFaktorX = 1
            ArcSecFaktorY = 1

            Messwerte_XY = 0
            ' Clears slots 0 to 1499 of dx and dy2 for the new run.
            Array.Clear(dx, 0, 1500)
            Array.Clear(dy2, 0, 1500)

            InvertRA = CType(reg_WCS_Config.GetValue("InvertRA"), Integer)
            InvertDEC = CType(reg_WCS_Config.GetValue("InvertDEC"), Integer)
            Timing = CType(reg_WCS_Config.GetValue("Timing"), Integer)

            If Timing < 100 Or Timing > 2000 Then
                Timing = 400
            End If

            ' A missing or malformed ArcSec value keeps the factors at 1.
            Try
                ArcSec = CType(reg_WCS_Config.GetValue("ArcSec"), Boolean)
                If ArcSec = True Then
                    ArcSecFaktorX = CType(reg_WCS_Config.GetValue("ArcSecFaktorX"), Double)
                    ArcSecFaktorY = CType(reg_WCS_Config.GetValue("ArcSecFaktorY"), Double)
                End If
            Catch ex As System.Exception

            End Try

            'Timer starten
            Timer1.Interval = Timing
            Timer1.Start()
            Timer2.Start()
            'einen zweiten Bedienungshinweis ausgeben
            Call Bedienungshinweis("nachStart")
            Status.Text = SprachText(25)

        End If
    End Sub

    ''' <summary>
    ''' Stops every timer and resets tracking, correction and calibration state; Last_X/Y and
    ''' Ursprung_X/Y at 0 make the next click start a fresh origin.
    ''' </summary>
    Private Sub btnStop_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStop.Click
        ClosePreviewWindow()
        btn_calibrate.Enabled = True
        btnStart.Enabled = True
        btnStop.Enabled = False
        btnKorrektur.Enabled = False
        btnKorrektur.BackColor = Color.FromArgb(64, 0, 0)
        Button_Config.Visible = True
        TextBox_Breitengrad.Enabled = True
        TextBox_DEC_Stern.Enabled = True
        Korrekturmodus = False
        Tracking = False
        Timer1.Stop()
        Timer2.Stop()
        Timer_Calibrate.Stop()
        Last_X = 0
        Last_Y = 0
        Ursprung_X = 0
        Ursprung_Y = 0
        CalibrationStep = 0

        'Bedienungshinweis Start
        Call Bedienungshinweis("Start")
        Status.Text = "Stopped"
        ' Clears the latch that blocks every search after a window left the frame.
        Err_BildBereich = False
        DestroyWindow(hHwnd)
    End Sub

    ''' <summary>
    ''' Timer1_Elapsed shows KorrekturAnzeige from the next tick on and no longer calls FindCenter.
    ''' </summary>
    Private Sub btnKorrektur_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKorrektur.Click
        Korrekturmodus = True
    End Sub

    'Anzeige zur manuellen Korrektur des Antennenantriebes
    Private Sub KorrekturAnzeige()
        Dim bmpTemp As Bitmap = New Bitmap(bmpScreen)
        Dim x_plus As Integer
        Dim KorrekturBild As Graphics = Graphics.FromImage(bmpTemp)
        Dim rectCrop As Rectangle

        'X-Achse Anzeige
        x_plus = Korr_Mittelwert

        Dim x1_plus As Integer = 80
        Dim x2_plus As Integer = 540
        Dim Y1_plus As Integer = 80
        Dim Y2_plus As Integer = 400

        ' Dividing by the tilt cosine enlarges the distance along the tilted axis: 300 / 0.9972
        ' gives about 300.8, stored as 301.
        x_plus = CInt(x_plus / RotationFaktor)

        'Schleifenverhinderung-Timer-Restart
        Timer1.Interval = Timing

        btnKorrektur.Enabled = False

        If RadioButton_RA.Checked = True Then

            Call Bedienungshinweis("RAKorrektur")
            ' RA markers sit at centre ± x_plus/2, so ±600 keeps them within 20 pixels of the
            ' frame edges.
            If x_plus > 600 Then x_plus = 600
            If x_plus < -600 Then x_plus = -600

            ' With x_plus = 300 and InvertRA = 1, x1 = 320 - 150 = 170 gets the green circle and
            ' x2 = 470 the red one; the Else branch turns the sign around and swaps the colours.
            If x_plus * InvertRA > 0 Then

                Dim x1 As Short = CShort(CamResX / 2 - x_plus * InvertRA / 2)
                Dim x2 As Short = CShort(CamResX / 2 + x_plus * InvertRA / 2)

                ' Each point is rotated about the frame centre by CamAlpha, so the markers follow
                ' the tilted camera axis.
                rectCrop = New Rectangle(RotateX(x1, CInt(CamResY / 2)) - 10, RotateY(x1, CInt(CamResY / 2)) - 10, 20, 20)
                KorrekturBild.DrawEllipse(New Pen(Color.Green, 2), rectCrop)

                rectCrop = New Rectangle(RotateX(x2, CInt(CamResY / 2)) - 10, RotateY(x2, CInt(CamResY / 2)) - 10, 20, 20)
                KorrekturBild.DrawEllipse(New Pen(Color.Red, 2), rectCrop)

                ' Two gray lines at rows 237 and 243, 3 pixels on each side of the centre row,
                ' join the two circles.
                KorrekturBild.DrawLine(New Pen(Color.DarkGray, 1), RotateX(x1 + 10, 237), RotateY(x1 + 10, 237), _
                                                                    RotateX(x2 - 10, 237), RotateY(x2 - 10, 237))
                KorrekturBild.DrawLine(New Pen(Color.DarkGray, 1), RotateX(x1 + 10, 243), RotateY(x1 + 10, 243), _
                                                                    RotateX(x2 - 10, 243), RotateY(x2 - 10, 243))

                ' Double vertical lines from row 80 to row 400 mark each target column.
                KorrekturBild.DrawLine(New Pen(Color.Green, 1), RotateX(x1 - 3, Y1_plus), RotateY(x1 - 3, Y1_plus), _
                                                                RotateX(x1 - 3, Y2_plus), RotateY(x1 - 3, Y2_plus))
                KorrekturBild.DrawLine(New Pen(Color.Green, 1), RotateX(x1 + 3, Y1_plus), RotateY(x1 + 3, Y1_plus), _
                                                                RotateX(x1 + 3, Y2_plus), RotateY(x1 + 3, Y2_plus))

                KorrekturBild.DrawLine(New Pen(Color.Red, 1), RotateX(x2 - 3, Y1_plus), RotateY(x2 - 3, Y1_plus), _
                                                                RotateX(x2 - 3, Y2_plus), RotateY(x2 - 3, Y2_plus))
                KorrekturBild.DrawLine(New Pen(Color.Red, 1), RotateX(x2 + 3, Y1_plus), RotateY(x2 + 3, Y1_plus), _
                                                                RotateX(x2 + 3, Y2_plus), RotateY(x2 + 3, Y2_plus))
            Else

                x_plus = x_plus * -1

                Dim x1 As Short = CShort(CamResX / 2 - x_plus * InvertRA / 2)
                Dim x2 As Short = CShort(CamResX / 2 + x_plus * InvertRA / 2)

                rectCrop = New Rectangle(RotateX(x1, 241) - 10, RotateY(x1, 241) - 10, 20, 20)
                KorrekturBild.DrawEllipse(New Pen(Color.Red, 2), rectCrop)

                rectCrop = New Rectangle(RotateX(x2, 239) - 10, RotateY(x2, 239) - 10, 20, 20)
                KorrekturBild.DrawEllipse(New Pen(Color.Green, 2), rectCrop)

                KorrekturBild.DrawLine(New Pen(Color.DarkGray, 1), RotateX(x1 - 10, 237), RotateY(x1 - 10, 237), _
                                       RotateX(x2 + 10, 237), RotateY(x2 + 10, 237))
                KorrekturBild.DrawLine(New Pen(Color.DarkGray, 1), RotateX(x1 - 10, 243), RotateY(x1 - 10, 243), _
                                        RotateX(x2 + 10, 243), RotateY(x2 + 10, 243))

                KorrekturBild.DrawLine(New Pen(Color.Red, 1), RotateX(x1 - 3, Y1_plus), RotateY(x1 - 3, Y1_plus), _
                                       RotateX(x1 - 3, Y2_plus), RotateY(x1 - 3, Y2_plus))
                KorrekturBild.DrawLine(New Pen(Color.Red, 1), RotateX(x1 + 3, Y1_plus), RotateY(x1 + 3, Y1_plus), _
                                        RotateX(x1 + 3, Y2_plus), RotateY(x1 + 3, Y2_plus))

                KorrekturBild.DrawLine(New Pen(Color.Green, 1), RotateX(x2 - 3, Y1_plus), RotateY(x2 - 3, Y1_plus), _
                                        RotateX(x2 - 3, Y2_plus), RotateY(x2 - 3, Y2_plus))
                KorrekturBild.DrawLine(New Pen(Color.Green, 1), RotateX(x2 + 3, Y1_plus), RotateY(x2 + 3, Y1_plus), _
                                       RotateX(x2 + 3, Y2_plus), RotateY(x2 + 3, Y2_plus))

            End If

        Else
            Call Bedienungshinweis("PolhöheKorrektur")
            ' DEC markers sit at 240 ± x_plus/2, so ±420 keeps them within the 480-pixel height.
            If x_plus > 420 Then x_plus = 420
            If x_plus < -420 Then x_plus = -420

            ' When the signed correction is negative it is turned positive, so the ring sizes
            ' below stay positive.
            If x_plus * InvertDEC < 0 Then

                x_plus = x_plus * -1

                ' With x_plus = 200 and InvertDEC = 1 (after turning the sign), y1 = 140 is green
                ' and y2 = 340 is red.
                Dim y1 As Short = CShort(CamResY / 2 - x_plus * InvertDEC / 2)
                Dim y2 As Short = CShort(CamResY / 2 + x_plus * InvertDEC / 2)

                rectCrop = New Rectangle(RotateX(CInt(CamResX / 2), y1) - 10, RotateY(CInt(CamResX / 2), y1) - 10, 20, 20)
                KorrekturBild.DrawEllipse(New Pen(Color.Green, 2), rectCrop)

                rectCrop = New Rectangle(RotateX(CInt(CamResX / 2), y2) - 10, RotateY(CInt(CamResX / 2), y2) - 10, 20, 20)
                KorrekturBild.DrawEllipse(New Pen(Color.Red, 2), rectCrop)

                ' Two gray vertical lines at columns 317 and 323 join the markers across the
                ' centre column.
                KorrekturBild.DrawLine(New Pen(Color.DarkGray, 1), RotateX(317, y1 + 10), RotateY(317, y1 + 10), _
                                        RotateX(317, y2 - 10), RotateY(317, y2 - 10))
                KorrekturBild.DrawLine(New Pen(Color.DarkGray, 1), RotateX(323, y1 + 10), RotateY(323, y1 + 10), _
                                        RotateX(323, y2 - 10), RotateY(323, y2 - 10))

                ' Horizontal double lines from column 80 to 540 mark each target row.
                KorrekturBild.DrawLine(New Pen(Color.Green, 1), RotateX(x1_plus, y1 - 3), RotateY(x1_plus, y1 - 3), _
                                        RotateX(x2_plus, y1 - 3), RotateY(x2_plus, y1 - 3))
                KorrekturBild.DrawLine(New Pen(Color.Green, 1), RotateX(x1_plus, y1 + 3), RotateY(x1_plus, y1 + 3), _
                                        RotateX(x2_plus, y1 + 3), RotateY(x2_plus, y1 + 3))

                KorrekturBild.DrawLine(New Pen(Color.Red, 1), RotateX(x1_plus, y2 - 3), RotateY(x1_plus, y2 - 3), _
                                        RotateX(x2_plus, y2 - 3), RotateY(x2_plus, y2 - 3))
                KorrekturBild.DrawLine(New Pen(Color.Red, 1), RotateX(x1_plus, y2 + 3), RotateY(x1_plus, y2 + 3), _
                                        RotateX(x2_plus, y2 + 3), RotateY(x2_plus, y2 + 3))

                ' Two rings centred on (600, 240) with radius x_plus ± 3 show the correction size
                ' at the right edge.
                Dim rectKreisAussen As New Rectangle(600 - x_plus * InvertDEC - 3, CInt(CamResY / 2) - x_plus * InvertDEC - 3, _
                                x_plus * InvertDEC * 2 + 6, x_plus * InvertDEC * 2 + 6)
                Dim rectKreisInnen As New Rectangle(600 - x_plus * InvertDEC + 3, CInt(CamResY / 2) - x_plus * InvertDEC + 3, _
                                x_plus * InvertDEC * 2 - 6, x_plus * InvertDEC * 2 - 6)

                ' A small dark red circle marks that centre, and two lines run from it to the
                ' ring's left edge.
                rectCrop = New Rectangle(590, CInt(CamResY / 2) - 10, 20, 20)
                KorrekturBild.DrawEllipse(New Pen(Color.DarkRed, 2), rectCrop)
                KorrekturBild.DrawEllipse(New Pen(Color.DarkGreen, 1), rectKreisAussen)
                KorrekturBild.DrawEllipse(New Pen(Color.DarkGreen, 1), rectKreisInnen)

                KorrekturBild.DrawLine(New Pen(Color.DarkGreen, 1), 590, CInt(CamResY / 2) - 3, _
                    600 - x_plus * InvertDEC - 3, CInt(CamResY / 2) - 3)
                KorrekturBild.DrawLine(New Pen(Color.DarkGreen, 1), 590, CInt(CamResY / 2) + 3, _
                    600 - x_plus * InvertDEC - 3, CInt(CamResY / 2) + 3)

            Else
                Dim y1 As Short = CShort(CamResY / 2 + x_plus * InvertDEC / 2)
                Dim y2 As Short = CShort(CamResY / 2 - x_plus * InvertDEC / 2)

                rectCrop = New Rectangle(RotateX(CInt(CamResX / 2), y1) - 10, RotateY(CInt(CamResX / 2), y1) - 10, 20, 20)
                KorrekturBild.DrawEllipse(New Pen(Color.Green, 2), rectCrop)

                rectCrop = New Rectangle(RotateX(CInt(CamResX / 2), y2) - 10, RotateY(CInt(CamResX / 2), y2) - 10, 20, 20)
                KorrekturBild.DrawEllipse(New Pen(Color.Red, 2), rectCrop)

                KorrekturBild.DrawLine(New Pen(Color.DarkGray, 1), RotateX(317, y1 + 10), RotateY(317, y1 + 10), _
                                        RotateX(317, y2 - 10), RotateY(317, y2 - 10))
                KorrekturBild.DrawLine(New Pen(Color.DarkGray, 1), RotateX(323, y1 + 10), RotateY(323, y1 + 10), _
                                        RotateX(323, y2 - 10), RotateY(323, y2 - 10))

                KorrekturBild.DrawLine(New Pen(Color.Green, 1), RotateX(x1_plus, y1 - 3), RotateY(x1_plus, y1 - 3), _
                                            RotateX(x2_plus, y1 - 3), RotateY(x2_plus, y1 - 3))
                KorrekturBild.DrawLine(New Pen(Color.Green, 1), RotateX(x1_plus, y1 + 3), RotateY(x1_plus, y1 + 3), _
                                        RotateX(x2_plus, y1 + 3), RotateY(x2_plus, y1 + 3))

                KorrekturBild.DrawLine(New Pen(Color.Red, 1), RotateX(x1_plus, y2 - 3), RotateY(x1_plus, y2 - 3), _
                                        RotateX(x2_plus, y2 - 3), RotateY(x2_plus, y2 - 3))
                KorrekturBild.DrawLine(New Pen(Color.Red, 1), RotateX(x1_plus, y2 + 3), RotateY(x1_plus, y2 + 3), _
                                       RotateX(x2_plus, y2 + 3), RotateY(x2_plus, y2 + 3))

                ' In this branch the rings are centred on (40, 240) at the left edge, with lines
                ' from 50 to the ring's right edge.
                Dim rectKreisAussen As New Rectangle(40 - x_plus * InvertDEC - 3, CInt(CamResY / 2) - x_plus * InvertDEC - 3, _
                                         x_plus * InvertDEC * 2 + 6, x_plus * InvertDEC * 2 + 6)
                Dim rectKreisInnen As New Rectangle(40 - x_plus * InvertDEC + 3, CInt(CamResY / 2) - x_plus * InvertDEC + 3, _
                                         x_plus * InvertDEC * 2 - 6, x_plus * InvertDEC * 2 - 6)

                rectCrop = New Rectangle(30, CInt(CamResY / 2) - 10, 20, 20)
                KorrekturBild.DrawEllipse(New Pen(Color.DarkRed, 2), rectCrop)
                KorrekturBild.DrawEllipse(New Pen(Color.DarkGreen, 1), rectKreisAussen)
                KorrekturBild.DrawEllipse(New Pen(Color.DarkGreen, 1), rectKreisInnen)

                KorrekturBild.DrawLine(New Pen(Color.DarkGreen, 1), 50, CInt(CamResY / 2) - 3, _
                   40 + x_plus * InvertDEC + 3, CInt(CamResY / 2) - 3)
                KorrekturBild.DrawLine(New Pen(Color.DarkGreen, 1), 50, CInt(CamResY / 2) + 3, _
                    40 + x_plus * InvertDEC + 3, CInt(CamResY / 2) + 3)
            End If

        End If

        ' The picture box gets a clone because bmpTemp is disposed right after.
        Analysefenster.Image = bmpTemp.Clone
        bmpTemp.Dispose()
        KorrekturBild.Dispose()
    End Sub

    ''' <summary>
    ''' Sets the instruction text for the given stage key; a key that is not listed leaves the text
    ''' unchanged.
    ''' </summary>
    Private Sub Bedienungshinweis(ByVal Hinweis As String)

        Select Case Hinweis
            Case "Start"
                TextBox_Info.Text = SprachText(26)
                If RadioButton_RA.Checked Then
                    TextBox_Info.AppendText(SprachText(27))
                Else
                    TextBox_Info.AppendText(SprachText(28))
                End If
            Case "nachStart"
                TextBox_Info.Text = SprachText(29)
            Case "MessungLäuft"
                TextBox_Info.Text = SprachText(30)

            Case "MessungLäuft2"
                TextBox_Info.Text = SprachText(31)

                ' In elevation mode a hint for the direction of the average correction is added;
                ' no hint appears when the average is zero.
                If RadioButton_Polhöhe.Checked Then
                    If Not Korr_Mittelwert * InvertDEC = 0 Then
                        If Korr_Mittelwert * InvertDEC > 0 Then
                            TextBox_Info.AppendText(SprachText(32))
                        Else
                            TextBox_Info.AppendText(SprachText(33))
                        End If
                    End If
                End If

            Case "RAKorrektur"
                TextBox_Info.Text = SprachText(34)
                ' Beyond ±600 the number of full turns is shown: Delta = 1500 gives 2.5, which
                ' CShort rounds to 2.
                If (Delta > 600 Or Delta < -600) Then
                    Dim delta2 As Short = CShort(Delta / 600)
                    If delta2 < 0 Then delta2 = CShort(delta2 * -1)
                    TextBox_Info.AppendText(SprachText(35) + " " + CStr(delta2) + "x " + SprachText(36))
                End If

            Case "PolhöheKorrektur"
                TextBox_Info.Text = SprachText(37)
                If Korr_Mittelwert * InvertDEC > 0 Then
                    TextBox_Info.AppendText(SprachText(38))
                Else
                    If Korr_Mittelwert * InvertDEC < 0 Then
                        TextBox_Info.AppendText(SprachText(39))
                    End If
                End If
                ' Here the threshold is 400 but the divisor is 420: Delta = 1000 gives 2.38, shown
                ' as 2.
                If (Delta > 400 Or Delta < -400) Then
                    Dim delta2 As Short = CShort(Delta / 420)
                    If delta2 < 0 Then delta2 = CShort(delta2 * -1)
                    TextBox_Info.AppendText(SprachText(35) + " " + CStr(delta2) + "x " + SprachText(36))
                End If

            Case "KalibrierungStart"
                TextBox_Info.Text = SprachText(92)
            Case "Kalibrierung2"
                TextBox_Info.Text = SprachText(93)
            Case "KalibrierungEnde"
                TextBox_Info.Text = SprachText(94) + " "
                ' The calibrated tilt is shown in degrees with two decimals.
                Dim rotation As Double = Math.Round(CamAlpha * 180 / PI, 2)
                TextBox_Info.AppendText(CStr(rotation) + "°")
        End Select

    End Sub

    Private Sub ProgrammInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProgrammInfo.Click
        Dim InfoForm As New WCSInfo
        InfoForm.ShowDialog()
    End Sub


    ''' <summary>
    ''' Parsing only shows the format message for bad input; the raw text is stored in the registry
    ''' either way.
    ''' </summary>
    Private Sub TextBox_Breitengrad_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox_Breitengrad.Leave

        Koordinatenparser(TextBox_Breitengrad.Text)

        reg_WCS_Config = Registry.LocalMachine.OpenSubKey("Software\\WCS", True)
        reg_WCS_Config.SetValue("Breitengrad", TextBox_Breitengrad.Text)
    End Sub

    Private Sub btn_Setup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Setup.Click
        Call capDlgVideoSource(hHwnd)       'Dialogfeld, um Videoeigenschaften einzustellen
    End Sub

    Private Sub btn_Format_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Format.Click
        Call capDlgVideoFormat(hHwnd)       'Dialogfeld, um Video Format einzustellen
    End Sub

    ''' <summary>
    ''' Parses only to show the format message; nothing is stored.
    ''' </summary>
    Private Sub TextBox_DEC_Stern_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox_DEC_Stern.Leave

        Koordinatenparser(TextBox_DEC_Stern.Text)

    End Sub

    ''' <summary>
    ''' Refreshes the 3D chart of Lum from the last search window when star analysis is checked, at
    ''' full 41×41 or half 21×21 resolution.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Dim x As Short
        Dim y As Short
        If CheckBox_Sternanalyse.CheckState = CheckState.Checked Then
            C1Chart3D1.Visible = True

            If CheckBox_3D.CheckState = CheckState.Checked Then
                C1Chart3D1.ChartArea.View.View3D = View3DEnum.sngOn
            Else
                C1Chart3D1.ChartArea.View.View3D = View3DEnum.sngOff
            End If

            If Checkbox_FS.CheckState = CheckState.Checked Then
                C1Chart3D1.Size = New Size(CamResX, CamResY)
                C1Chart3D1.Location = New Point(CInt(CamResY / 2), 6)
            Else
                C1Chart3D1.Size = New Size(320, 270)
                C1Chart3D1.Location = New Point(544, 352)
            End If

            If CheckBox_Genauigkeit.CheckState = CheckState.Checked Then

                ' Full resolution copies every Lum sample into a 41×41 grid.
                C1Chart3D1.ChartGroups(0).ChartData.SetGrid.RowCount = 41
                C1Chart3D1.ChartGroups(0).ChartData.SetGrid.ColumnCount = 41
                For x = 40 To 0 Step -1
                    For y = 0 To 40 Step 1
                        C1Chart3D1.ChartGroups(0).ChartData.SetGrid(x, y) = Lum(x, y)
                    Next
                Next
            Else

                C1Chart3D1.ChartGroups(0).ChartData.SetGrid.RowCount = 21
                C1Chart3D1.ChartGroups(0).ChartData.SetGrid.ColumnCount = 21
                ' Half resolution takes every second sample; dividing by 2 maps the indices 0..40
                ' onto 0..20.
                For x = 40 To 0 Step -2
                    For y = 0 To 40 Step 2
                        C1Chart3D1.ChartGroups(0).ChartData.SetGrid(CInt(x / 2), CInt(y / 2)) = Lum(x, y)
                    Next
                Next
            End If

            C1Chart3D1.Refresh()

        Else
            C1Chart3D1.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Settings changed in this dialog take effect at the next Start, which reads them again from
    ''' the registry.
    ''' </summary>
    Private Sub Button_Config_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Config.Click
        Dim ConfigForm As New WCSConfig
        ConfigForm.ShowDialog()
    End Sub

    ''' <summary>
    ''' The star declination is needed only in RA mode, so both radio handlers enable the box only
    ''' while RA is checked.
    ''' </summary>
    Private Sub RadioButton_RA_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton_RA.CheckedChanged
        If RadioButton_RA.Checked = True Then
            TextBox_DEC_Stern.Enabled = True
        Else
            TextBox_DEC_Stern.Enabled = False
        End If
    End Sub

    Private Sub RadioButton_Polhöhe_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton_Polhöhe.CheckedChanged
        If RadioButton_RA.Checked = True Then
            TextBox_DEC_Stern.Enabled = True
        Else
            TextBox_DEC_Stern.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Rotates (x, y) about the frame centre by CamAlpha and returns the new x; with CamAlpha = 0,
    ''' (400, 240) stays at 400 and (240, 240) stays at 240.
    ''' </summary>
    Public Function RotateX(ByVal x As Integer, ByVal y As Integer) As Integer

        Dim y_new As Integer
        Dim x_new As Integer
        Dim x_quer As Double
        Dim Radius As Double
        Dim alpha_Radius As Double
        Dim alpha_new As Double
        y_new = y - CInt(CamResY / 2)
        x_new = x - CInt(CamResX / 2)
        ' Atan only covers -90° to +90°, so points left of the centre get the wrong sign, which
        ' the flip below restores.
        alpha_Radius = Atan(y_new / x_new)
        alpha_new = alpha_Radius + CamAlpha
        Radius = Sqrt((y_new ^ 2) + (x_new ^ 2))
        x_quer = Radius * Cos(alpha_new)
        If x_new < 0 Then
            x_quer *= -1
        End If
        Return CInt(CInt(CamResX / 2) + x_quer)
    End Function

    ''' <summary>
    ''' Same rotation as RotateX, returning the new y; the same left-side sign flip applies.
    ''' </summary>
    Public Function RotateY(ByVal x As Integer, ByVal y As Integer) As Integer

        Dim y_new As Integer
        Dim x_new As Integer
        Dim y_quer As Double
        Dim Radius As Double
        Dim alpha_Radius As Double
        Dim alpha_new As Double
        y_new = y - CInt(CamResY / 2)
        x_new = x - CInt(CamResX / 2)
        alpha_Radius = Atan(y_new / x_new)
        alpha_new = alpha_Radius + CamAlpha
        Radius = Sqrt((y_new ^ 2) + (x_new ^ 2))
        y_quer = Radius * Sin(alpha_new)
        If x_new < 0 Then
            y_quer *= -1
        End If
        Return CInt(CInt(CamResY / 2) + y_quer)
    End Function

    ''' <summary>
    ''' Opens the preview and starts the calibration timer at step 1; the declination is parsed so
    ''' that a malformed entry shows the format message.
    ''' </summary>
    Private Sub btn_calibrate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_calibrate.Click

        Dim DEC_Stern As Double = Koordinatenparser(TextBox_DEC_Stern.Text)

        iDevice = lstDevices.SelectedIndex()
        OpenPreviewWindow()
        If WebCamError = False Then
            'Anfangszustand schaffen
            CalibrationStep = 1
            btn_calibrate.Enabled = False

            CalX1 = 0
            CalY1 = 0
            CalX2 = 0
            CalY2 = 0

            ' The calibration timer uses the same Timing fallback as Start.
            Timing = CType(reg_WCS_Config.GetValue("Timing"), Integer)
            If Timing < 100 Or Timing > 2000 Then
                Timing = 400
            End If

            Timer_Calibrate.Interval = Timing
            Timer_Calibrate.Start()

            Call Bedienungshinweis("KalibrierungStart")
        End If

    End Sub

    ''' <summary>
    ''' Grabs a frame on each tick, draws the target strip for the current step and checks the last
    ''' clicked star position; after both steps it computes the tilt and ends calibration.
    ''' </summary>
    Private Sub Timer_Calibrate_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles Timer_Calibrate.Elapsed

        Dim ScreenClip As System.Windows.Forms.IDataObject
        SendMessage(hHwnd, WM_CAP_EDIT_COPY, 0, 0)
        ScreenClip = Clipboard.GetDataObject

        If ScreenClip.GetDataPresent(DataFormats.Bitmap) = True Then
            WebCamError = False
            bmpScreen = CType(ScreenClip.GetData(DataFormats.Bitmap), Bitmap)
            Dim bmpTemp As Bitmap = New Bitmap(bmpScreen)
            Dim FadenkreuzBild As Graphics = Graphics.FromImage(bmpTemp)

            If CalibrationStep = 1 Then
                Dim i As Short
                ' Step 1 draws a green grid over the left strip, columns 0 to 160.
                For i = 0 To 479 Step 10
                    FadenkreuzBild.DrawLine(New Pen(Color.Green, 1), 0, i, 160, i)
                Next

                For i = 0 To 160 Step 10
                    FadenkreuzBild.DrawLine(New Pen(Color.Green, 1), i, 0, i, 479)
                Next

                CalX1 = CalX
                CalY1 = CalY

                ' The point is accepted only inside that strip and away from the edges; until then
                ' each tick reads CalX/CalY again.
                If CalX1 > 5 And CalY1 > 5 And CalX1 < 160 And CalY1 < 475 Then
                    CalibrationStep = 2
                    Call Bedienungshinweis("Kalibrierung2")
                    ' Clearing the click position keeps step 2 from reusing the step-1 point.
                    CalX = 0
                    CalY = 0
                End If

            ElseIf CalibrationStep = 2 Then
                Dim i As Short
                ' Step 2 draws the grid over the right strip, columns 479 to 639.
                For i = 0 To 479 Step 10
                    FadenkreuzBild.DrawLine(New Pen(Color.Green, 1), 479, i, 639, i)
                Next

                For i = 479 To 639 Step 10
                    FadenkreuzBild.DrawLine(New Pen(Color.Green, 1), i, 0, i, 479)
                Next

                CalX2 = CalX
                CalY2 = CalY

                If CalX2 > 479 And CalY2 > 5 And CalX2 < 635 And CalY2 < 475 Then
                    ' At least 250 pixels of horizontal distance give a stable angle and keep the
                    ' divisor below nonzero.
                    If Math.Abs(CalX2 - CalX1) > 250 Then
                        FadenkreuzBild.DrawLine(New Pen(Color.DarkGray, 1), CalX1, CalY1, CalX2, CalY2)
                        CalibrationStep = 3
                        ' For the points (100, 200) and (500, 230): dx = 400, dy = 30, length
                        ' about 401.1, so RotationFaktor is about 0.997 and CamAlpha =
                        ' atan(0.075), about 4.29°.
                        RotationFaktor = (CalX2 - CalX1) / Sqrt((CalX2 - CalX1) ^ 2 + (CalY2 - CalY1) ^ 2)
                        CamAlpha = Atan((CalY2 - CalY1) / (CalX2 - CalX1))

                        Call Bedienungshinweis("KalibrierungEnde")
                        Timer_Calibrate.Stop()
                        ' The images are disposed here, and setting the step to 0 below keeps the
                        ' later block from using them again.
                        bmpTemp.Dispose()
                        FadenkreuzBild.Dispose()
                        btn_calibrate.BackColor = Color.DarkRed
                        btnStart.BackColor = Color.DarkGreen
                        btnStart.Enabled = True

                        CalibrationStep = 0

                        ' Calibration closes its own preview, so tracking needs a fresh Start.
                        ClosePreviewWindow()
                        btnStart.Enabled = True
                        btnStop.Enabled = False
                        btn_calibrate.Enabled = True

                    End If
                End If
            End If

            ' The annotated frame is shown only while calibration continues.
            If CalibrationStep > 0 Then
                Analysefenster.Image = bmpTemp.Clone
                FadenkreuzBild.Dispose()
                bmpTemp.Dispose()
            End If

        Else
            ' The error is shown once, until a frame arrives again.
            If WebCamError = False Then
                WebCamError = True
                Status.Text = SprachText(13)
                MsgBox(SprachText(14), MsgBoxStyle.Critical)
            End If
        End If
    End Sub

End Class
