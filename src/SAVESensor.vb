''' <summary>
''' Lets the user save the logged readings of up to four sensors, one at a time or all together, and
''' saves settings once on close if any of those saves worked. On load, the buttons for sensors with
''' more than two readings turn coral. SaveThisData saves one sensor by number, turns its button
''' steel blue and, for sensors 2 to 4, resets that sensor's shared max, min, counter and start
''' values. The form-level DataSaved flag links these saves to FormClosing, which calls
''' MAIN.SaveSettings only when the flag is set. SaveSensorOpen is set on load and cleared on close.
''' </summary>
Public Class SAVESensor
    ''' <summary>
    ''' Becomes True after the first successful save and never goes back to False while the form is
    ''' open.
    ''' </summary>
    Dim DataSaved As Boolean = False
    Private Sub SAVESensor_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        On Error Resume Next
        If DataSaved = True Then
            MAIN.SaveSettings()
        End If
        ' Cleared even when nothing was saved or the settings save fails, because On Error Resume
        ' Next carries on to this line.
        SaveSensorOpen = False
    End Sub
    Private Sub SAVESensor_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        On Error Resume Next
        SaveSensorOpen = True
        Me.Top = SetComTop
        Me.Left = SetComLeft
        ' Uses the same more-than-two threshold as SaveThisData: a count of 3 turns the button
        ' coral, while a count of 2 leaves it unchanged, and a save on that sensor does nothing.
        If LogDataCount_1 > 2 Then ButPort1.BackColor = Color.LightCoral
        If LogDataCount_2 > 2 Then ButPort2.BackColor = Color.LightCoral
        If LogDataCount_3 > 2 Then ButPort3.BackColor = Color.LightCoral
        If LogDataCount_4 > 2 Then ButPort4.BackColor = Color.LightCoral
    End Sub
    ''' <summary>
    ''' Values of Thisset other than 1 to 4, a sensor with 2 or fewer readings, or a save that
    ''' fails do nothing more and leave DataSaved unchanged.
    ''' </summary>
    Private Sub SaveThisData(ByVal Thisset As Integer)
        On Error Resume Next

        Select Case Thisset
            Case 1
                If LogDataCount_1 > 2 Then
                    ' For sensor 1, no counters or extremes are reset in this method; only the
                    ' button colour and DataSaved change.
                    If Not MAIN.SaveSensor1() Then Exit Sub
                    ButPort1.BackColor = Color.LightSteelBlue
                    DataSaved = True
                End If
            Case 2
                If LogDataCount_2 > 2 Then
                    If Not SaveSensorDataS2() Then Exit Sub
                    ' The resets follow a save that succeeded, so SaveSensorDataS2 runs before
                    ' any of these values change and a failed save leaves them and the log.
                    MaxPM10_2 = 0
                    MaxPM25_2 = 0
                    MinPM10_2 = 100
                    MinPM25_2 = 100
                    AutoSaveCount_2 = 0
                    Minutecounter_2 = 0
                    LOG_Start_2 = ""
                    Date_Start_2 = ""
                    LogDataCount_2 = 0
                    ButPort2.BackColor = Color.LightSteelBlue
                    DataSaved = True
                End If
            Case 3
                If LogDataCount_3 > 2 Then
                    If Not SaveSensorDataS3() Then Exit Sub
                    MaxPM10_3 = 0
                    MaxPM25_3 = 0
                    MinPM10_3 = 100
                    MinPM25_3 = 100
                    AutoSaveCount_3 = 0
                    Minutecounter_3 = 0
                    LOG_Start_3 = ""
                    Date_Start_3 = ""
                    LogDataCount_3 = 0
                    ButPort3.BackColor = Color.LightSteelBlue
                    DataSaved = True
                End If
            Case 4
                If LogDataCount_4 > 2 Then
                    If Not SaveSensorDataS4() Then Exit Sub
                    MaxPM10_4 = 0
                    MaxPM25_4 = 0
                    MinPM10_4 = 100
                    MinPM25_4 = 100
                    AutoSaveCount_4 = 0
                    Minutecounter_4 = 0
                    LOG_Start_4 = ""
                    Date_Start_4 = ""
                    LogDataCount_4 = 0
                    ButPort4.BackColor = Color.LightSteelBlue
                    DataSaved = True
                End If
        End Select
    End Sub

    Private Sub ButSaveAll_Click(sender As Object, e As EventArgs) Handles ButSaveAll.Click
        On Error Resume Next
        ' Each call exits only itself on a skip or failure, so the later sensors are still tried.
        SaveThisData(4)
        SaveThisData(3)
        SaveThisData(2)
        SaveThisData(1)
    End Sub

    Private Sub ButPort4_Click(sender As Object, e As EventArgs) Handles ButPort4.Click
        On Error Resume Next
        SaveThisData(4)
    End Sub

    Private Sub ButPort3_Click(sender As Object, e As EventArgs) Handles ButPort3.Click
        On Error Resume Next
        SaveThisData(3)
    End Sub

    Private Sub ButPort2_Click(sender As Object, e As EventArgs) Handles ButPort2.Click
        On Error Resume Next
        SaveThisData(2)
    End Sub

    Private Sub ButPort1_Click(sender As Object, e As EventArgs) Handles ButPort1.Click
        On Error Resume Next
        SaveThisData(1)
    End Sub

    Private Sub ButtonEXIT_Click(sender As Object, e As EventArgs) Handles ButtonEXIT.Click
        ' Closing raises FormClosing, where the settings save happens.
        Me.Close()
    End Sub
End Class
