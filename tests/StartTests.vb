Imports Microsoft.Win32

Public Class StartTests
    <Fact>
    Public Sub StartOnEmptyRegistryReadsLanguageRunsTrialAndWritesDefaults()
        ClearRegistry()
        Dim form As New Form1
        Dim shown As Boolean
        AddHandler form.Shown, Sub()
                                   shown = True
                                   form.Dispose()
                               End Sub
        Dim messages As List(Of String) = Answering(Sub() Application.Run(form))

        Assert.True(shown)
        Assert.Equal({"This is a trial version. You may use it for 30 more days."}, messages)
        Assert.Equal("Webcam", form.GroupBox3.Text)
        Dim settings As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\\WCS")
        Assert.Equal("48° 07' 04""", settings.GetValue("Breitengrad"))
        Assert.Equal("450", settings.GetValue("Timing"))
    End Sub
End Class
