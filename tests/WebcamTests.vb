Public Class WebcamTests
    <Fact>
    Public Sub StandInCameraIsListedStartedStoppedAndMissedWhenGone()
        Dim picture As String = IO.Path.GetTempFileName()
        Environment.SetEnvironmentVariable("WCS_CAMERA", picture)
        Try
            Using form As Form1 = OpenForm1()
                Assert.Equal("Stand-in camera showing " & picture, form.lstDevices.Items(0))
                form.btnStart.PerformClick()
                Assert.True(form.btnStop.Enabled And form.btn_Setup.Enabled And form.btn_Format.Enabled)
                Assert.False(form.btnStart.Enabled Or form.Button_Config.Visible)
                form.btnStop.PerformClick()
                Assert.True(form.btnStart.Enabled And form.Button_Config.Visible)
                Assert.False(form.btnStop.Enabled)

                IO.File.Delete(picture)
                Assert.Equal({"The webcam cannot be connected or sends no picture. Check the camera and its driver."},
                             Answering(Sub() form.btnStart.PerformClick()))
                Assert.Equal("No picture from the webcam.", form.Status.Text)
                Assert.False(form.btnStop.Enabled)
            End Using
        Finally
            Environment.SetEnvironmentVariable("WCS_CAMERA", Nothing)
        End Try

        Using form As Form1 = OpenForm1()
            Assert.Equal({"No Webcams can be found!"}, form.lstDevices.Items.Cast(Of String))
            Assert.False(form.btnStart.Enabled)
        End Using
    End Sub
End Class
