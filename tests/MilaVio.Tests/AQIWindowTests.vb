Imports MilaVio

Public Class AQIWindowTests
    Inherits ProgramTest

    <Fact>
    Public Sub AQIButtonOpensLongTermAveragesAndResetClearsThem()
        StartMain()
        Run(Sub()
                ' The averages in the notes are each sum divided by count, for example 160 / 4 =
                ' 40 for PM2.5 of sensor 2.
                Sensor1LTcount = 10 : Sensor1LTP25 = 100 : Sensor1LTP10 = 200      ' 10 and 20: Good
                Sensor2LTcount = 4 : Sensor2LTP25 = 160 : Sensor2LTP10 = 400       ' 40 (Sensitive) and 100
                ' A zero count is expected to leave both labels of sensor 3 blank rather than
                ' zero.
                Sensor3LTcount = 0 : Sensor3LTP25 = 0 : Sensor3LTP10 = 0
                Sensor4LTcount = 2 : Sensor4LTP25 = 10 : Sensor4LTP10 = 602        ' 5 and 301: PM10 is worse
                MinutesRunningS2 = 17
                Form.ButtonAQI.PerformClick()
                ' The first click opens the window; a second click further down closes it.
                Assert.True(AQI_LT_Open)
                Dim Window As AQI8AVG = Global.MilaVio.My.MyProject.Forms.AQI8AVG
                Assert.True(Window.Visible)
                Assert.Equal({540, 313}, {Window.Top, Window.Left})
                Assert.Equal({"Good", "42"}, {Window.ButLtAQI1.Text, Window.ButLtAQIVal1.Text})
                Assert.Equal(Color.LawnGreen, Window.ButLtAQI1.BackColor)
                Assert.Equal({"Sensitive", "111"}, {Window.ButLtAQI2.Text, Window.ButLtAQIVal2.Text})
                Assert.Equal(Color.Orange, Window.ButLtAQI2.BackColor)
                Assert.Equal({"", ""}, {Window.ButLtAQI3.Text, Window.ButLtAQIVal3.Text})
                Assert.Equal({"Unhealthy", "173"}, {Window.ButLtAQI4.Text, Window.ButLtAQIVal4.Text})
                Assert.Equal(Color.Red, Window.ButLtAQI4.BackColor)
                ' The minutes are expected with a leading space.
                Assert.Equal(" 17", Window.ButMinutes2.Text)
                Assert.False(CalcLongTermAQI)

                ' Reset zeroes every count and sum, checked here on a sample, and blanks the
                ' labels of sensors that had data.
                Window.ButtonReset.PerformClick()
                Assert.Equal({0L, 0L, 0L, 0L}, {Sensor1LTcount, Sensor2LTcount, Sensor3LTcount, Sensor4LTcount})
                Assert.Equal({0L, 0L}, {Sensor2LTP25, Sensor4LTP10})
                Assert.Equal({"", ""}, {Window.ButLtAQI2.Text, Window.ButLtAQIVal2.Text})

                ' Moving the window first lets the test see that the closing click, which clears
                ' AQI_LT_Open, stores the new Left in AQILtAvgLeft.
                Window.Left = 200
                Form.ButtonAQI.PerformClick()
                Assert.False(AQI_LT_Open)
                Assert.Equal(200, AQILtAvgLeft)
            End Sub)
    End Sub
End Class
