Public Class AQI8AVG

    ''' <summary>
    ''' The window opens where it was last closed (the "aqi values" lines of Cht.ini). While it is
    ''' open Timer1Second calls ShowLtAQI every second.
    ''' </summary>
    Private Sub AQI8AVG_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AQI_LT_Open = True
        Me.Top = AQILtAvgTop
        Me.Left = AQILtAvgLeft
        ShowLtAQI()
    End Sub

    Private Sub AQI8AVG_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        AQILtAvgTop = Me.Top
        AQILtAvgLeft = Me.Left
        AQI_LT_Open = False
    End Sub

    ''' <summary>
    ''' Each sensor's long-term PM2.5 and PM10 totals, divided by its sample count, go through that
    ''' sensor's AQI routines, which only run with CalcLongTermAQI set while this window is open. A
    ''' sensor with no samples shows no average. Minutes are the sensor's running time.
    ''' </summary>
    Public Sub ShowLtAQI()
        On Error Resume Next
        CalcLongTermAQI = True
        If Sensor1LTcount <> 0 Then
            CalcPM25_AQI_1(Sensor1LTP25 / Sensor1LTcount)
            CalcPM10_AQI_1(Sensor1LTP10 / Sensor1LTcount)
        End If
        ShowSensor(Sensor1LTcount, ButLtAQI1, ButLtAQIVal1, AQI25_Level_1, AQI25_NOW_1, AQI25_COLOUR_1, AQI25_FG_1, AQI25Warning_1, AQI10_Level_1, AQI10_NOW_1, AQI10_COLOUR_1, AQI10_FG_1, AQI10Warning_1)
        If Sensor2LTcount <> 0 Then
            CalcPM25_AQI_2(Sensor2LTP25 / Sensor2LTcount)
            CalcPM10_AQI_2(Sensor2LTP10 / Sensor2LTcount)
        End If
        ShowSensor(Sensor2LTcount, ButLtAQI2, ButLtAQIVal2, AQI25_Level_2, AQI25_NOW_2, AQI25_COLOUR_2, AQI25_FG_2, AQI25Warning_2, AQI10_Level_2, AQI10_NOW_2, AQI10_COLOUR_2, AQI10_FG_2, AQI10Warning_2)
        If Sensor3LTcount <> 0 Then
            CalcPM25_AQI_3(Sensor3LTP25 / Sensor3LTcount)
            CalcPM10_AQI_3(Sensor3LTP10 / Sensor3LTcount)
        End If
        ShowSensor(Sensor3LTcount, ButLtAQI3, ButLtAQIVal3, AQI25_Level_3, AQI25_NOW_3, AQI25_COLOUR_3, AQI25_FG_3, AQI25Warning_3, AQI10_Level_3, AQI10_NOW_3, AQI10_COLOUR_3, AQI10_FG_3, AQI10Warning_3)
        If Sensor4LTcount <> 0 Then
            CalcPM25_AQI_4(Sensor4LTP25 / Sensor4LTcount)
            CalcPM10_AQI_4(Sensor4LTP10 / Sensor4LTcount)
        End If
        ShowSensor(Sensor4LTcount, ButLtAQI4, ButLtAQIVal4, AQI25_Level_4, AQI25_NOW_4, AQI25_COLOUR_4, AQI25_FG_4, AQI25Warning_4, AQI10_Level_4, AQI10_NOW_4, AQI10_COLOUR_4, AQI10_FG_4, AQI10Warning_4)
        CalcLongTermAQI = False

        ButMinutes1.Text = Str(MinutesRunningS1)
        ButMinutes2.Text = Str(MinutesRunningS2)
        ButMinutes3.Text = Str(MinutesRunningS3)
        ButMinutes4.Text = Str(MinutesRunningS4)
    End Sub

    ''' <summary>
    ''' As in the DATA windows, the pollutant with the higher level is shown, and on a tie PM2.5.
    ''' </summary>
    Private Sub ShowSensor(ByVal Count As Long, ByVal ButAQI As Button, ByVal ButAQIVal As Button,
                           ByVal Level25 As Integer, ByVal Now25 As Double, ByVal Colour25 As Color, ByVal FG25 As Color, ByVal Warning25 As String,
                           ByVal Level10 As Integer, ByVal Now10 As Double, ByVal Colour10 As Color, ByVal FG10 As Color, ByVal Warning10 As String)
        If Count = 0 Then
            ButAQI.BackColor = Color.Gainsboro
            ButAQI.ForeColor = Color.Black
            ButAQI.Text = ""
            ButAQIVal.Text = ""
        ElseIf Level10 > Level25 Then
            ButAQI.BackColor = Colour10
            ButAQI.ForeColor = FG10
            ButAQI.Text = Warning10
            ButAQIVal.Text = CStr(CInt(Now10))
        Else
            ButAQI.BackColor = Colour25
            ButAQI.ForeColor = FG25
            ButAQI.Text = Warning25
            ButAQIVal.Text = CStr(CInt(Now25))
        End If
    End Sub

    Private Sub ButtonReset_Click(sender As Object, e As EventArgs) Handles ButtonReset.Click
        ResetLTAQI()
        ShowLtAQI()
    End Sub

    Private Sub ButtonExit_Click(sender As Object, e As EventArgs) Handles ButtonExit.Click
        Me.Close()
    End Sub

End Class
