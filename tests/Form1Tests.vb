Imports C1.Win.C1Chart3D
Imports Microsoft.Win32

''' <summary>The main window's jobs, handed frames the way its timers would.</summary>
Public Class Form1Tests
    ''' <summary>
    ''' ClickStar and NextFrame hand the form a 640 x 480 frame with a 3 x 3 white star; B:765
    ''' matches 255 + 255 + 255 of a white pixel.
    ''' </summary>
    <Fact>
    Public Sub ClickedStarIsTrackedWithOriginChartAndPath()
        Using form As Form1 = StartedForm1()
            form.CheckBox_Pfad.Checked = True
            ClickStar(form, 300, 200)
            Assert.Contains(" Star centre [x/y]: 300/200 (2px x 2px)", form.Status.Text)
            Assert.Contains(", B:765", form.Status.Text)

            ' The origin moves to the mean of the first five fixes (the brightest pixel's).
            For fix As Integer = 1 To 4
                ' Fix n puts the star at (300 + 2n, 200 + n); with the brightest pixel one up and
                ' left of each centre, the five x values 299..307 average 303 and the y values
                ' 199..203 average 201.
                NextFrame(form, 300 + 2 * fix, 200 + fix)
            Next
            Assert.Contains(" Origin [x/y]: 303/201", form.Status.Text)
            Assert.Contains(" Drift [dx/dy]: 8/-4, B:765", form.Status.Text)

            ' The measurement start is moved 10 s back, so the chart slot at index 10 holds time
            ' 10 and the two drift values.
            SecondsMeasured(form, 10)
            NextFrame(form, 311, 199)
            Assert.Contains(" Drift [dx/dy]: 7/3, B:765", form.Status.Text)
            Dim series = form.C1Chart1.ChartGroups.ChartGroupsCollection(0).ChartData.SeriesList
            Assert.Equal({10.0, 7.0, -4.0}, {series(0).X.Values(10), series(0).Y.Values(10), series(1).Y.Values(10)})
            Assert.Equal(Color.Gold.ToArgb(), Shown(form, 309, 197).ToArgb())
        End Using

        ' A click 20 px from the right edge would take the search window out of the frame.
        Using form As Form1 = StartedForm1()
            Assert.Equal({"The star is too close to the edge of the picture. Press Stop, centre a star and start again."},
                         Answering(Sub() ClickStar(form, 620, 200)))
        End Using
    End Sub

    <Fact>
    Public Sub DriftValueMeanCorrectionButtonAndHints()
        Using form As Form1 = StartedForm1()
            ' The star is held 10 px above the click in every later frame, so only the elapsed
            ' time changes between the steps below.
            form.TextBox_Breitengrad.Text = "48° 07' 04"""
            form.TextBox_DEC_Stern.Text = "10"
            ClickStar(form, 300, 200)
            SecondsMeasured(form, 15)
            NextFrame(form, 300, 190)
            ' At 15 s no ddA line appears yet; at 25 s it does.
            Assert.DoesNotContain("ddA", form.Status.Text)

            SecondsMeasured(form, 25)
            NextFrame(form, 300, 190)
            ' The same 10 px over a longer time gives a smaller value: 5073 × 25 ≈ 1057 × 120 ≈
            ' 126800, so here ddA falls with the inverse of the elapsed time.
            Assert.EndsWith(" ddA: 5073" & vbCrLf, form.Status.Text)
            Assert.False(form.btnKorrektur.Enabled)

            SecondsMeasured(form, 120)
            NextFrame(form, 300, 190)
            ' The correction button is enabled once the MW5 line appears, and not before.
            Assert.EndsWith(" ddA: 1057" & vbCrLf & " MW5: 1226", form.Status.Text)
            Assert.True(form.btnKorrektur.Enabled)
            Assert.Equal("The grey marker shows where the star would stand without the drift.", form.TextBox_Info.Text)

            ' Switching to altitude changes both values and adds the upward drift to the hint.
            form.RadioButton_Polhöhe.Checked = True
            NextFrame(form, 300, 190)
            Assert.EndsWith(" ddA: 1143" & vbCrLf & " MW5: 1455", form.Status.Text)
            Assert.Equal("The grey marker shows where the star would stand without the drift. The star drifts upwards.", form.TextBox_Info.Text)
        End Using
    End Sub

    <Fact>
    Public Sub CorrectionMarkersSitOnTheSidesGivenByTheMeanAndDirection()
        Using form As Form1 = StartedForm1()
            ' Private state is set directly: a frame to draw on, a mean of 200 and a delta of
            ' 1500, with the button enabled by hand.
            SetHidden(form, "bmpScreen", Frame(320, 240))
            SetHidden(form, "Korr_Mittelwert", 200)
            SetHidden(form, "Delta", 1500)
            form.btnKorrektur.Enabled = True
            form.btnKorrektur.PerformClick()
            Assert.True(CBool(GetHidden(form, "Korrekturmodus")))

            ' RA: markers at 320 -/+ 100, green first; an inverted direction swaps the colours.
            For Each invert As Integer In {1, -1}
                SetHidden(form, "InvertRA", invert)
                ' KorrekturAnzeige redraws on each call, so each sign of InvertRA is checked on a
                ' fresh drawing; the colours at the two sides swap with it.
                CallHidden(form, "KorrekturAnzeige")
                Assert.Equal(If(invert = 1, Color.Green, Color.Red).ToArgb(), Shown(form, 217, 100).ToArgb())
                Assert.Equal(If(invert = 1, Color.Red, Color.Green).ToArgb(), Shown(form, 417, 100).ToArgb())
            Next
            ' With the same delta the azimuth text asks for the correction 2x, the altitude text
            ' below asks for 4x.
            Assert.Equal("Move the star from the green marker to the red marker with the azimuth adjustment. " &
                         "The correction is larger than the picture: repeat it 2x and measure again.", form.TextBox_Info.Text)

            ' Altitude: markers at 240 +/- 100, green below.
            form.RadioButton_Polhöhe.Checked = True
            For Each invert As Integer In {1, -1}
                SetHidden(form, "InvertDEC", invert)
                CallHidden(form, "KorrekturAnzeige")
                Assert.Equal(If(invert = 1, Color.Green, Color.Red).ToArgb(), Shown(form, 100, 337).ToArgb())
                Assert.Equal(If(invert = 1, Color.Red, Color.Green).ToArgb(), Shown(form, 100, 137).ToArgb())
            Next
            Assert.Equal("Move the star from the green marker to the red marker with the altitude adjustment. Lower the pole height. " &
                         "The correction is larger than the picture: repeat it 4x and measure again.", form.TextBox_Info.Text)
        End Using
    End Sub

    <Fact>
    Public Sub CalibrationTakesTheClickedStarAndTurnsTheMarkers()
        ' GetTempFileName creates an empty file, which is enough for the camera path to exist.
        Environment.SetEnvironmentVariable("WCS_CAMERA", IO.Path.GetTempFileName())
        Try
            Using form As Form1 = OpenForm1()
                form.btn_calibrate.PerformClick()
                ' Its frames come from the clipboard, which Mono leaves without a picture.
                form.Timer_Calibrate.Stop()
                Assert.Equal("Calibration: put a star into the left green strip and click on it.", form.TextBox_Info.Text)
                ClickStar(form, 100, 240)
                ' CalX and CalY take the brightest pixel, one up and left of the clicked centre,
                ' and the status line stays empty.
                Assert.Equal({99, 239}, {GetHidden(form, "CalX"), GetHidden(form, "CalY")})
                Assert.Equal("", form.Status.Text)

                ' The timer's last step, from (100, 240) to (500, 280).
                SetHidden(form, "CamAlpha", Math.Atan(40 / 400))
                CallHidden(form, "Bedienungshinweis", "KalibrierungEnde")
                Assert.Equal("Calibration done. Camera rotation: 5,71°", form.TextBox_Info.Text)
                ' The expected values fit a turn by 5,71° = atan(0,1) about (320, 240): 100 px
                ' right becomes 320 + 99,50 and 240 + 9,95, rounded to 420 and 250; 100 px left
                ' gives 220 and 230.
                Assert.Equal({420, 250, 220, 230}, {form.RotateX(420, 240), form.RotateY(420, 240), form.RotateX(220, 240), form.RotateY(220, 240)})
            End Using
        Finally
            ' Clearing the variable here lets later forms start without the camera file.
            Environment.SetEnvironmentVariable("WCS_CAMERA", Nothing)
        End Try
    End Sub

    <Fact>
    Public Sub AlignmentGridIsDrawnOverTheFrame()
        Using form As Form1 = StartedForm1()
            SetHidden(form, "bmpScreen", Frame(320, 240))
            CallHidden(form, "FadenkreuzJustage")
            ' (320, 240) is the star's centre in the frame; the other four points lie on the drawn
            ' lines.
            Assert.Equal(Color.Brown.ToArgb(), Shown(form, 110, 20).ToArgb())
            Assert.Equal(Color.Brown.ToArgb(), Shown(form, 20, 110).ToArgb())
            Assert.Equal(Color.DarkOrange.ToArgb(), Shown(form, 317, 110).ToArgb())
            Assert.Equal(Color.DarkOrange.ToArgb(), Shown(form, 110, 243).ToArgb())
            Assert.Equal(Color.White.ToArgb(), Shown(form, 320, 240).ToArgb())
        End Using
    End Sub

    <Fact>
    Public Sub StarProfileFillsTheGridAndPlacesTheView()
        Using form As Form1 = StartedForm1()
            ClickStar(form, 300, 200)
            form.CheckBox_Sternanalyse.Checked = True
            form.CheckBox_Genauigkeit.Checked = True
            ' Timer2_Tick is called by hand; with the accuracy box checked the grid is 41 × 41 and
            ' the value 765 sits at (19, 21).
            CallHidden(form, "Timer2_Tick", form.Timer2, EventArgs.Empty)
            Dim grid As Grid = form.C1Chart3D1.ChartGroups(0).ChartData.SetGrid
            Assert.True(form.C1Chart3D1.Visible)
            Assert.Equal({41, 41}, {grid.RowCount, grid.ColumnCount})
            Assert.Equal({765.0, 0.0}, {grid(19, 21), grid(22, 20)})
            Assert.Equal(New Rectangle(544, 352, 320, 270), form.C1Chart3D1.Bounds)
            Assert.Equal(View3DEnum.sngOn, form.C1Chart3D1.ChartArea.View.View3D)

            ' Without accuracy the grid shrinks to 21 × 21, full screen moves the chart to (240,
            ' 6) at 640 × 480, and clearing the 3D box selects the flat top view.
            form.CheckBox_Genauigkeit.Checked = False
            form.Checkbox_FS.Checked = True
            form.CheckBox_3D.Checked = False
            CallHidden(form, "Timer2_Tick", form.Timer2, EventArgs.Empty)
            Assert.Equal({21, 21}, {grid.RowCount, grid.ColumnCount})
            Assert.Equal({765.0, 0.0}, {grid(10, 10), grid(11, 10)})
            Assert.Equal(New Rectangle(240, 6, 640, 480), form.C1Chart3D1.Bounds)
            Assert.Equal(View3DEnum.sngOff, form.C1Chart3D1.ChartArea.View.View3D)

            form.CheckBox_Sternanalyse.Checked = False
            CallHidden(form, "Timer2_Tick", form.Timer2, EventArgs.Empty)
            Assert.False(form.C1Chart3D1.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub CoordinatesParseInThreeFormatsAndLatitudeIsStoredOnLeave()
        Using form As Form1 = OpenForm1()
            ' 48° 07' 04" is 48 + 7/60 + 4/3600 = 48,117778; minutes with a decimal part and plain
            ' decimal degrees parse too.
            Assert.Equal(48.117778, form.Koordinatenparser("48° 07' 04"""), 6)
            Assert.Equal(48.125, form.Koordinatenparser("48° 07,5'"), 6)
            Assert.Equal(48.5, form.Koordinatenparser("48,5"), 6)
            Dim wrong As String = Assert.Single(Answering(Sub() form.Koordinatenparser("48x")))
            ' An unparsable text opens one message that starts with the input.
            Assert.StartsWith("Wrong Dataformat! -> 48x" & vbCrLf, wrong)

            form.TextBox_Breitengrad.Text = "50° 30' 00"""
            ' Leave writes the latitude text as typed, not the parsed degrees.
            CallHidden(form, "TextBox_Breitengrad_Leave", form.TextBox_Breitengrad, EventArgs.Empty)
            Assert.Equal("50° 30' 00""", Registry.LocalMachine.OpenSubKey("Software\\WCS").GetValue("Breitengrad"))
        End Using
    End Sub
End Class
