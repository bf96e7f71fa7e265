Imports Microsoft.Win32

Public Class DialogTests
    <Fact>
    Public Sub SettingsCalculateStoreTheChoicesAndCancelStoresNothing()
        ' OpenForm1 empties the program's registry keys and answers the trial message first, so
        ' the dialog reads the values a first start writes; both windows are disposed when the
        ' Using block ends.
        Using main As Form1 = OpenForm1(), settings As New WCSConfig
            settings.Show()
            settings.TextBox_Brennweite.Text = "1000"
            ' With focal length 1000 and a pixel of 5,62 µm the label shows 1,16 arc seconds per
            ' pixel, which matches 206265 × 5,62 / 1000000 = 1,159; the comma comes from the
            ' thread's culture.
            Assert.Equal("Pixelsize X x Y = 5,62µm x 5,63µm" & vbCrLf & "1px X = 1,16"", Y =1,16""", settings.Label_Berechnung.Text)

            settings.RB_Sueden.Checked = True
            settings.RB_Westen.Checked = True
            settings.RB_invertieren.Checked = True
            settings.Btn_OK.PerformClick()
        End Using
        ' OK writes the choices under Software\WCS: the southern flag as the string "True", the
        ' two directions as the integers 1 and -1, and the X factor as a value that parses to
        ' 1,16.
        Dim stored As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\\WCS")
        Assert.Equal("1000", stored.GetValue("Brennweite"))
        Assert.Equal("True", stored.GetValue("Suedstern"))
        Assert.Equal(1, stored.GetValue("InvertRA"))
        Assert.Equal(-1, stored.GetValue("InvertDEC"))
        Assert.Equal(1.16, CDbl(stored.GetValue("ArcSecFaktorX")), 2)

        ' A new dialog reads the stored values back, which is why the inverted choice starts
        ' checked.
        Using settings As New WCSConfig
            settings.Show()
            Assert.True(settings.RB_invertieren.Checked)
            settings.TextBox_Brennweite.Text = "2000"
            ' With two presets chosen in a row, the boxes end up with the second one's chip size
            ' and resolution.
            settings.RadioButton_EOS350.Checked = True
            settings.RadioButton_Nikon.Checked = True
            Assert.Equal({"23,7", "15,6", "3008", "2000"}, {settings.TextBox_ChipX.Text, settings.TextBox_ChipY.Text, settings.TextBox_ResX.Text, settings.TextBox_ResY.Text})
            ' Cancel must leave the registry as it was, so the focal length typed as 2000 is not
            ' stored.
            settings.Button_Cancel.PerformClick()
        End Using
        Assert.Equal("1000", Registry.LocalMachine.OpenSubKey("Software\\WCS").GetValue("Brennweite"))

        ' Under a culture with a decimal point the presets give the same sizes.
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' The culture is set inside Try so that Finally restores it even when the assertion fails;
        ' otherwise later tests on this thread would format with points.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")
        Try
            Using settings As New WCSConfig
                settings.Show()
                Assert.Equal("Pixelsize X x Y = 5.62µm x 5.63µm" & vbCrLf & "1px X = 1.16"", Y =1.16""", settings.Label_Berechnung.Text)
            End Using
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub

    <Fact>
    Public Sub ProgramInfoShowsVersionAndUnregisteredLine()
        Using main As Form1 = OpenForm1(), info As New WCSInfo
            info.Show()
            ' With no key stored after OpenForm1, the second line reads as unregistered.
            Assert.StartsWith("WebCamScheinern V1.0.0.0" & vbCrLf & "Unregistered trial version" & vbCrLf, info.Label_Info.Text)
            Assert.Equal("Register", info.btn_Registrierung.Text)
        End Using
    End Sub

    <Fact>
    Public Sub RegistrationMakesThePurchaseLinkAndRefusesAWrongKey()
        Using main As Form1 = OpenForm1(), registration As New frmRegistrierung
            registration.Show()
            Dim hardware As RegistryKey = Registry.LocalMachine.OpenSubKey("HARDWARE\\DESCRIPTION\\System")
            ' The machine ID is the first 16 characters of the MD5 of the BIOS date joined to the
            ' first processor's name, both read from the hardware registry key.
            Dim machine As String = New RegistriertCheck().GetMD5Code(CStr(hardware.GetValue("SystemBiosDate")) &
                CStr(hardware.OpenSubKey("CentralProcessor\\0").GetValue("ProcessorNameString"))).Substring(0, 16)
            CallHidden(registration, "Lbl_Pfeil_Click", registration.Lbl_Pfeil, EventArgs.Empty)
            Assert.Equal(machine, registration.lbl_ikey.Text)

            registration.txtBox_Vorname.Text = "Anna"
            registration.txtBox_Nachname.Text = "Berg"
            registration.txtBox_Email.Text = "anna@example.org"
            Dim link As LinkLabel.Link = registration.LinkLabel_Schluessel.Links(0)
            Dim target As String = CStr(link.LinkData)
            ' The checksum after &ck= is the MD5 of everything before it, so that part is cut off
            ' and compared on its own.
            Dim checkedPart As String = target.Substring(0, target.IndexOf("&ck="))
            Assert.Equal("http://registration.example/reg.php?vn=Anna&ve=1.0.0.0&nn=Berg&em=anna@example.org&wsid=" & machine & "&lng=en", checkedPart)
            Assert.Equal(checkedPart & "&ck=" & New RegistriertCheck().GetMD5Code(checkedPart), target)
            Assert.True(registration.LinkLabel_Schluessel.Enabled)

            ' An empty e-mail makes a click on the link show a message instead of opening it.
            registration.txtBox_Email.Text = ""
            Assert.Equal({"Please fill in first name, surname and e-mail."},
                         Answering(Sub() CallHidden(registration, "LinkLabel_Schluessel_LinkClicked", registration.LinkLabel_Schluessel, New LinkLabelLinkClickedEventArgs(link))))

            Dim wrongKey As New String("0"c, 32)
            ' A refused key is still written to RegKey0 under cwreg2, while the registered label
            ' stays unchanged.
            Assert.Equal({"The key does not fit these registration data."},
                         Answering(Sub() registration.txtBox_Schluessel.Text = wrongKey))
            Assert.Equal(wrongKey, Registry.LocalMachine.OpenSubKey("Software\\cwreg2").GetValue("RegKey0"))
            Assert.Equal("Unregistered trial version", registration.lbl_registriert.Text)
        End Using
    End Sub
End Class
