Imports Microsoft.Win32

Public Class StartTests
    Private Const Expired As String = "The 30-day trial has expired. Please register the program."

    <Fact>
    Public Sub StartOnEmptyRegistryReadsLanguageRunsTrialAndWritesDefaults()
        ClearRegistry()
        ' Application.Run needs a form that closes, so the Shown handler disposes it, ending the
        ' message loop once the trial message is answered.
        Dim form As New Form1
        Dim shown As Boolean
        AddHandler form.Shown, Sub()
                                   shown = True
                                   form.Dispose()
                               End Sub
        Dim messages As List(Of String) = Answering(Sub() Application.Run(form))

        Assert.True(shown)
        Assert.Equal({"This is a trial version. You may use it for 30 more days."}, messages)
        ' The English caption and the values below show that a start on an empty registry writes
        ' its first-start values.
        Assert.Equal("Webcam", form.GroupBox3.Text)
        Dim settings As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\\WCS")
        Assert.Equal("48° 07' 04""", settings.GetValue("Breitengrad"))
        Assert.Equal("450", settings.GetValue("Timing"))
        Assert.Equal("1", CStr(settings.GetValue("ArcSecFaktorY")))
    End Sub

    <Fact>
    Public Sub ExpiredTrialLocksAndTheNextStartTakesTheLockedPath()
        ClearRegistry()
        Dim licence As RegistryKey = Registry.LocalMachine.CreateSubKey("Software\\cwreg2")
        ' An install time 40 days back is past the 30-day trial: the start shows the expiry
        ' message, opens the registration form and writes the lock value tlt.
        licence.SetValue("IK1", Date.UtcNow.AddDays(-40).Ticks)
        Dim expiring As New Form1
        Assert.Equal({Expired, "frmRegistrierung"}, Answering(Sub() expiring.Show()))
        Assert.False(expiring.Visible)
        Assert.Equal("x", licence.GetValue("tlt"))

        ' A fresh install date no longer helps: the lock decides.
        licence.SetValue("IK1", Date.UtcNow.Ticks)
        Dim locked As New Form1
        Assert.Equal({Expired, "frmRegistrierung"}, Answering(Sub() locked.Show()))
        ' On the locked path the form disposes itself instead of staying hidden.
        Assert.True(locked.IsDisposed)
        ' Takes the quit message that Application.Exit leaves for the next message loop.
        Application.DoEvents()
    End Sub
End Class
