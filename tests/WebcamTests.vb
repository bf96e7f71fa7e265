''' <summary>
''' Saves a 640 x 480 bitmap and points the camera environment variable at it, so the device list
''' names that file and Start enables Stop, Setup and Format while hiding Config. Frames still come
''' through the clipboard, so two seconds of message pumping under Answering yield the no-picture
''' message once, and the status line reports it. Stop restores the buttons.
''' </summary>
Public Class WebcamTests
    <Fact>
    Public Sub StandInCameraIsListedStartedStoppedAndMissedWhenGone()
        Const NoPicture As String = "The webcam cannot be connected or sends no picture. Check the camera and its driver."
        Dim picture As String = IO.Path.GetTempFileName()
        Using camera As Bitmap = Frame(320, 240)
            camera.Save(picture, Imaging.ImageFormat.Bmp)
        End Using
        Environment.SetEnvironmentVariable("WCS_CAMERA", picture)
        Try
            Using form As Form1 = OpenForm1()
                Assert.Equal("Stand-in camera showing " & picture, form.lstDevices.Items(0))
                form.btnStart.PerformClick()
                Assert.True(form.btnStop.Enabled And form.btn_Setup.Enabled And form.btn_Format.Enabled)
                Assert.False(form.btnStart.Enabled Or form.Button_Config.Visible)
                ' The frame timer reads the clipboard, which Mono leaves without a picture: one message.
                Assert.Equal({NoPicture}, Answering(Sub()
                                                        Dim until As Date = Date.Now.AddSeconds(2)
                                                        Do While Date.Now < until
                                                            Application.DoEvents()
                                                            Threading.Thread.Sleep(20)
                                                        Loop
                                                    End Sub))
                Assert.Equal("No picture from the webcam.", form.Status.Text)
                form.btnStop.PerformClick()
                Assert.True(form.btnStart.Enabled And form.Button_Config.Visible)
                Assert.False(form.btnStop.Enabled)

                ' Deleting the file makes the next Start fail at once, so Stop stays disabled.
                IO.File.Delete(picture)
                Assert.Equal({NoPicture}, Answering(Sub() form.btnStart.PerformClick()))
                Assert.Equal("No picture from the webcam.", form.Status.Text)
                Assert.False(form.btnStop.Enabled)
            End Using
        Finally
            Environment.SetEnvironmentVariable("WCS_CAMERA", Nothing)
        End Try

        ' Outside the Try the variable is cleared, so the list shows only the no-webcam line.
        Using form As Form1 = OpenForm1()
            Assert.Equal({"No Webcams can be found!"}, form.lstDevices.Items.Cast(Of String))
            Assert.False(form.btnStart.Enabled)
        End Using
    End Sub
End Class
