Imports MilaVio

Public Class ReceiveTests
    Inherits ProgramTest

    <Fact>
    Public Sub EachPortsFrameReachesItsSensorAndItsDataWindow()
        StartWithSensors(1, 2, 3, 4)
        ' Opening the data windows before any frame arrives lets each decode update its sensor's
        ' window, as the Visible check below confirms.
        Run(Sub() Form.ButtonData.PerformClick())
        Deliver(1, Reading(12, 18))
        Deliver(2, Reading(40, 60))
        Deliver(3, Reading(70, 95))
        Deliver(4, Reading(5, 300))
        Run(Sub()
                Dim Windows As Form() = {Global.MilaVio.My.MyProject.Forms.DataDisplay_S1, Global.MilaVio.My.MyProject.Forms.DataDisplay_S2,
                                           Global.MilaVio.My.MyProject.Forms.DataDisplay_S3, Global.MilaVio.My.MyProject.Forms.DataDisplay_S4}
                ' Six named controls are read from each window. AM25 comes from Reading's PM25 +
                ' 1, and the raw 0.3 count is Reading's fixed 1200.
                Dim Shown As String()() = Windows.Select(Function(W) {"ButPm25", "ButPM10", "ButAM25", "ButRaw03", "ButAQI", "ButAQIVal"}.Select(Function(Name) W.Controls(Name).Text).ToArray()).ToArray()
                Assert.Equal({" 12", " 18", " 13", " 1200", "Good", "50"}, Shown(0))
                Assert.Equal({" 40", " 60", " 41", " 1200", "Sensitive", "111"}, Shown(1))
                Assert.Equal({" 70", " 95", " 71", " 1200", "Unhealthy", "158"}, Shown(2))
                ' Sensor 4 reads PM2.5 5 but shows 172 Unhealthy, so the index follows its PM10 of
                ' 300 rather than its PM2.5.
                Assert.Equal({" 5", " 300", " 6", " 1200", "Unhealthy", "172"}, Shown(3))
                Assert.True(Windows.All(Function(W) W.Visible))
                Assert.Equal({1L, 1L, 1L, 1L}, {Sensor1LTcount, Sensor2LTcount, Sensor3LTcount, Sensor4LTcount})
                ' MAIN's own AQI button shows sensor 1's "Good", not the worst of the four
                ' sensors.
                Assert.Equal("Good", Form.ButtonAQI.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub BadChecksumIsNotLoggedAndTurnsTheLedRed()
        StartWithSensors(1)
        Deliver(1, Reading(12, 18))
        Tick()
        ' With a thirteenth value of 1234, Frame sends Reading(12, 18)'s data with a checksum that
        ' does not match it.
        Deliver(1, 3, 12, 18, 4, 13, 19, 1200, 400, 80, 10, 3, 1, 1234)
        Run(Sub()
                Assert.Same(LED_RXRED, Form.ButLED.BackgroundImage)
                ' The tick before this frame would let the next reading be logged. The bad frame
                ' leaves the count at 0 and Sensor1LTcount at 1 from the first good frame. The
                ' good frame that follows is still the one that gets logged.
                Assert.Equal({1L, 0L}, {Sensor1LTcount, CLng(LogDataCount_1)})
            End Sub)
        Deliver(1, Reading(12, 18))
        Run(Sub() Assert.Equal(1, LogDataCount_1))
    End Sub

    <Fact>
    Public Sub FrameSplitAcrossTwoWritesAfterNoiseIsPutTogether()
        StartWithSensors(1, 2, 3, 4)
        For Sensor As Integer = 1 To 4
            ' Three noise bytes precede each frame, and the bytes are split after 12 with a 100 ms
            ' pause. ComRX_ISR must skip the noise and join two reads into one frame.
            Dim Bytes As Byte() = New Byte() {&H42, &H4D, &H1}.Concat(Frame(Reading(10 * Sensor, 20))).ToArray()
            Send(Sensor, Bytes.Take(12).ToArray())
            Threading.Thread.Sleep(100)
            Send(Sensor, Bytes.Skip(12).ToArray())
        Next
        For Sensor As Integer = 1 To 4
            ' A copy of the loop variable gives each lambda its own sensor number.
            Dim This As Integer = Sensor
            Assert.True(WaitFor(Function() Field(Form, "GotData_" & This)))
        Next
        Run(Sub()
                ' A single decode tick handles all four pending frames, putting 10 × n into sensor
                ' n's PM2.5 value.
                Invoke(Form, "TimerDataDecode_Tick", Nothing, EventArgs.Empty)
                Assert.Equal({10L, 20L, 30L, 40L}, {Sensor1LTP25, Sensor2LTP25, Sensor3LTP25, Sensor4LTP25})
            End Sub)
    End Sub

    <Fact>
    Public Sub LiveScaleRisesToTheLargerReadingPlusFive()
        StartWithSensors(1)
        Run(Sub() Form.ButLive.PerformClick())
        Deliver(1, Reading(30, 50))
        ' The live scale is the larger of the two readings plus 5. For 30 and 50 that is 50 + 5 =
        ' 55, and for 80 and 60 it is 80 + 5 = 85.
        Run(Sub() Assert.Equal({55, 55}, {Field(Form, "MaxLiveVertValue"), Field(Form, "LiveVscale")}))
        Deliver(1, Reading(80, 60))
        Run(Sub() Assert.Equal({85, 85}, {Field(Form, "MaxLiveVertValue"), Field(Form, "LiveVscale")}))
        Deliver(1, Reading(10, 20))
        ' A lower reading leaves the scale at 85, so the scale only rises.
        Run(Sub() Assert.Equal(85, Field(Form, "LiveVscale")))
    End Sub
End Class
