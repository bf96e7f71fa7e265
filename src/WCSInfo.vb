' Shows an about box: on load it reads the running file's version, loads the interface texts from
' Language.txt into an id-indexed array, and builds the info label from them plus a registration
' check. Loading the language file must come before the label text is built, because texts 52 and
' 53 are read from the array. The mail link's target is stored as link data on load and read back
' by the click handler. The registration button opens frmRegistrierung as a modal dialog.
Imports System.Windows.Forms
Imports System.Reflection
Imports System.Diagnostics.FileVersionInfo

Public Class WCSInfo

#Region "PrivateCalls"
    ''' <summary>
    ''' Texts indexed by numeric id; the bound 100 gives slots 0 to 100. Ids missing from the file
    ''' stay Nothing and add empty text when concatenated.
    ''' </summary>
    Dim SprachText(100) As String

#End Region

#Region "Form"
    'Initvars, View
    Private Sub WCSInfo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Load Versionnumber
        Dim ProcessVersInfo As System.Diagnostics.FileVersionInfo
        Dim exeVer As String

        ' Reads the file version resource of the executing assembly's file, not its assembly
        ' version.
        ProcessVersInfo = System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location)
        exeVer = ProcessVersInfo.FileVersion
        'Load Language
        LadeSprachFile()
        'Programminfo ausgeben
        Dim myReg As New RegistriertCheck
        Dim Registriert As Boolean
        ' The Boolean result chooses between text 52 and text 53 and decides whether the button
        ' caption is replaced.
        Registriert = myReg.CalcCode
        Label_Info.Text = "WebCamScheinern " & "V" & exeVer & vbCrLf
        If Registriert = True Then
            Label_Info.Text += SprachText(52) & vbCrLf & vbCrLf
            ' This runs after LadeSprachFile, so it overrides the caption loaded from text 63.
            btn_Registrierung.Text = "Reg-Info"
        Else
            Label_Info.Text += SprachText(53) & vbCrLf & vbCrLf

        End If
        Label_Info.Text += "Copyright 2005-2007 Ing. Hans Beispiel, " & vbCrLf
        Label_Info.Text += "All Rights reserved." & vbCrLf & vbCrLf

        'mailto-Link adden
        Dim linkstr As String = "mailto:wcs@mail.example"
        ' The link covers the label's whole text, and the target string is kept as LinkData.
        LinkLabel_Mail.Links.Add(0, LinkLabel_Mail.Text.Length, linkstr)

    End Sub

    Private Sub LinkLabel_Mail_LinkClicked(ByVal sender As Object, _
                            ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel_Mail.LinkClicked
        'Linklabel-Maillink aufrufen (muss so umständlich sein)
        Dim linktarget As String
        'Find the link target
        linktarget = CType(e.Link.LinkData, String)
        'open link
        Process.Start(linktarget)
    End Sub

    Private Sub btn_Registrierung_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Registrierung.Click

        Dim myFrm As New frmRegistrierung
        myFrm.ShowDialog()

    End Sub
    'SprachDatei lesen
    Private Sub LadeSprachFile()
        ''''lADE sPRACHEDATEI
        Dim LanguagePfad As String
        LanguagePfad = System.IO.Path.GetDirectoryName(Application.ExecutablePath) & "\Language.txt"
        Try
            Dim strLine As String
            Dim objReader As New System.IO.StreamReader(LanguagePfad, System.Text.Encoding.Default)
            Dim Id As String
            Do While objReader.Peek() >= 1
                strLine = objReader.ReadLine()
                ' Empty lines are skipped here, because Substring(0, 1) would throw on them.
                If strLine <> "" Then
                    If strLine.Substring(0, 1) = ":" Then
                        'Id
                        Id = strLine.Substring(1)   'abschneiden des Doppelpunktes
                        'Gleich darauf folgend, der Text
                        ' The text is the line right after the ":id" line. A later duplicate id
                        ' overwrites the earlier one. An id outside 0..100 or not numeric throws
                        ' and ends in the message below.
                        SprachText(CInt(Id)) = objReader.ReadLine()
                    End If
                End If
            Loop
            objReader.Close()
            ' Captions are set only after the whole file has been read, using texts 61 to 63.
            Label2.Text = SprachText(61) & " "
            Beschreibung.Text = SprachText(62)
            btn_Registrierung.Text = SprachText(63)

        Catch ex As Exception
            ' A missing or unreadable file also lands here, and the application then exits.
            MsgBox("No languagefile found. Be sure you have Language.txt in the same directory than WCS.exe!", MsgBoxStyle.Critical)
            Application.Exit()

        End Try


    End Sub

#End Region

End Class
