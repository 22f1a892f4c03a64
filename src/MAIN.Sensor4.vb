' Handles the fourth dust sensor on SerialPort4. The receive handler syncs on the 42 4D 00 1C
' header and copies the next 28 bytes into RXBuffer_4. GetDust_4Data decodes that buffer and
' checks its checksum. It then either logs readings one by one or averages them until TIME_IS_UP_4
' is set, writing DataPM25_4 and DataPM10_4 at LogDataCount_4. ShowData_4 mirrors the values on
' DataDisplay_S4, and ClearData_4_OnSave resets counters after a save. LED_S4_Colour goes on while
' bytes arrive, red on a checksum error and off once a frame is handled.
Imports System.Math
Imports System.IO.Ports

Partial Public Class MAIN
    Inherits System.Windows.Forms.Form

    Public Enum ThisButton
        None
        Span
        Full
        Scroll
        Live
        Data
        Setup
        COM
    End Enum

#Region "Get Do Current Data 4"
    ''' <summary>
    ''' Expects RXBuffer_4 to hold a payload stored by ComRX_ISR_4; BuffPtr_4 walks it high byte
    ''' first.
    ''' </summary>
    Public Sub GetDust_4Data()
        On Error Resume Next
        GotData_4 = False 'Set true if returned page is valid
        ' &HAB is the byte sum of the header the receiver already consumed: 42+4D+00+1C hex =
        ' 66+77+0+28 = 171.
        CalcCheckSum_4 = &HAB
        BuffPtr_4 = 0

        ' With NoDataFlag_4 set the sum starts at zero, leaving the header out of the comparison.
        If NoDataFlag_4 = True Then
            CalcCheckSum_4 = 0
        End If

        'Convert data start
        'Start decoding sensor input, Do High Byte First
        ConcPM1_0_CF1_4 = GETSerial_4Data()     'PM1.0 Conc in CF=1
        ConcPM2_5_CF1_4 = GETSerial_4Data()     'PM2.5 Conc in CF=1
        ConcPM10_0_CF1_4 = GETSerial_4Data()     'PM10 Conc in CF=1
        ConcPM1_0_amb_4 = GETSerial_4Data()     'PM1.0 Conc in AMB
        ConcPM2_5_amb_4 = GETSerial_4Data()     'PM2.5 Conc in AMB
        ConcPM10_0_amb_4 = GETSerial_4Data()     'PM10 Conc in AMB
        RawGt0_3um_4 = GETSerial_4Data()
        RawGt0_5um_4 = GETSerial_4Data()
        RawGt1_0um_4 = GETSerial_4Data()
        RawGt2_5um_4 = GETSerial_4Data()
        RawGt5_0um_4 = GETSerial_4Data()
        RawGt10_0um_4 = GETSerial_4Data()

        ' The 28 stored bytes end with this pair and the two checksum bytes, leaving 24 for the
        ' twelve values read above, so their call order must follow the frame layout.
        InputHigh_4 = RXBuffer_4(BuffPtr_4) : InputLow_4 = RXBuffer_4(BuffPtr_4 + 1) : BuffPtr_4 = BuffPtr_4 + 2
        CalcCheckSum_4 = CalcCheckSum_4 + InputHigh_4 + InputLow_4
        ModVersion_4 = InputHigh_4     'Firmware version
        RXErrorCode_4 = InputLow_4     'Sensor error code


        'This is the check sum number to test
        InputHigh_4 = RXBuffer_4(BuffPtr_4) : InputLow_4 = RXBuffer_4(BuffPtr_4 + 1) : BuffPtr_4 = BuffPtr_4 + 2
        ' The checksum is big-endian, e.g. bytes 02 1F give 2*256+31 = 543.
        FinalChecksum_4 = InputHigh_4 * 256 + InputLow_4

        'Do check sum test and save if ok only
        If FinalChecksum_4 = CalcCheckSum_4 Then
            ChecksunError_4 = 0
        Else
            ' A failed frame changes nothing else: no totals, no log entry, no display.
            ChecksunError_4 = 1
            LED_S4_Colour = LED_RXRED
            Exit Sub
        End If
        ' Long-term totals take every valid frame, whatever the sample rate or log state.
        Sensor4LTP25 = Sensor4LTP25 + ConcPM2_5_CF1_4
        Sensor4LTP10 = Sensor4LTP10 + ConcPM10_0_CF1_4
        Sensor4LTcount = Sensor4LTcount + 1
        ' Past MaxHist entries the log is saved and force-cleared and this frame is not logged, so
        ' the history arrays are only written with LogDataCount_4 at most MaxHist.
        If LogDataCount_4 > MaxHist Then
            Call SaveSensorDataS4()
            ClearData_4_OnSave(True)
            Call SaveSettings()
            LED_S4_Colour = LED_RXOFF
            Exit Sub
        Else
            Call CalcPM25_AQI_4(ConcPM2_5_CF1_4)
            Call CalcPM10_AQI_4(ConcPM10_0_CF1_4)
            ' An empty LOG_Start_4, as ClearData_4_OnSave leaves it, starts a session: minimums
            ' begin at 100 and start time and date are stamped.
            If LOG_Start_4 = "" Then
                MinPM10_4 = 100
                MinPM25_4 = 100
                LOG_Start_4 = TimeOfDay
                Date_Start_4 = Now.ToShortDateString
            End If
        End If

        ' Rate 1 logs the current raw reading each time TIME_IS_UP_4 is set; readings in between
        ' are only displayed.
        If DustSampleRate = 1 Then
            If DoLive Then Call ShowData_4()
            If TIME_IS_UP_4 <> 1 Then
                LED_S4_Colour = LED_RXOFF
                Exit Sub
            End If
            ' Clearing the averaging sums keeps stale totals out of the averaging branch below.
            TIME_IS_UP_4 = 0
            AveragePM10_4 = 0
            AveragePM2_4 = 0
            AvgCount_4 = 0

            DataPM25_4(LogDataCount_4) = ConcPM2_5_CF1_4
            DataPM10_4(LogDataCount_4) = ConcPM10_0_CF1_4
            If ConcPM10_0_CF1_4 > MaxPM10_4 Then MaxPM10_4 = ConcPM10_0_CF1_4
            If ConcPM2_5_CF1_4 > MaxPM25_4 Then MaxPM25_4 = ConcPM2_5_CF1_4

            ' Zero readings never lower a minimum; since minimums start at 100, a session whose
            ' nonzero readings stay at or above 100 keeps 100.
            If Not ConcPM10_0_CF1_4 = 0 Then If ConcPM10_0_CF1_4 < MinPM10_4 Then MinPM10_4 = ConcPM10_0_CF1_4

            If Not ConcPM2_5_CF1_4 = 0 Then If ConcPM2_5_CF1_4 < MinPM25_4 Then MinPM25_4 = ConcPM2_5_CF1_4
            If DoLive Then Call ShowData_4()

            LogDataCount_4 += 1
            ' Auto-save fires once AutoSaveCount_4 reaches SaveEveryX*60, e.g. SaveEveryX = 5
            ' gives 300; the counters reset even when Auto_Save is off.
            If AutoSaveCount_4 < (SaveEveryX * 60) Then
                GoTo AUTO_SAVE_ALL_DONE
            End If
            AutoSaveCount_4 = 0
            Minutecounter_4 = 0
            If Auto_Save = True Then
                ' The log is cleared only when the save reports success.
                If SaveSensorDataS4() Then ClearData_4_OnSave()
                Call SaveSettings()
            End If
AUTO_SAVE_ALL_DONE:
            LED_S4_Colour = LED_RXOFF
            Exit Sub
        End If

        ' When the interval is up and readings are pending, their mean becomes one entry, e.g. 10,
        ' 20 and 30 give 20; the frame arriving then is not added. With no pending readings the
        ' Else branch stores this one and the flag stays set, so the next frame closes the
        ' interval.
        If TIME_IS_UP_4 = 1 And AvgCount_4 <> 0 Then
            If (AvgCount_4 <> 0) Then   'store Average.
                PM25AverageVal_4 = (AveragePM2_4 / AvgCount_4)
                PM10AverageVal_4 = (AveragePM10_4 / AvgCount_4)

                DataPM25_4(LogDataCount_4) = PM25AverageVal_4
                DataPM10_4(LogDataCount_4) = PM10AverageVal_4
            End If

            If PM10AverageVal_4 > MaxPM10_4 Then MaxPM10_4 = PM10AverageVal_4
            If PM25AverageVal_4 > MaxPM25_4 Then MaxPM25_4 = PM25AverageVal_4
            If Not PM10AverageVal_4 = 0 Then If PM10AverageVal_4 < MinPM10_4 Then MinPM10_4 = PM10AverageVal_4
            If Not PM25AverageVal_4 = 0 Then If PM25AverageVal_4 < MinPM25_4 Then MinPM25_4 = PM25AverageVal_4

            AveragePM10_4 = 0
            AveragePM2_4 = 0
            AvgCount_4 = 0
            If DoLive Then Call ShowData_4()

            LogDataCount_4 += 1
            If AutoSaveCount_4 < (SaveEveryX * 60) Then
                GoTo AUTO_SAVE_ALL_DONE2
            End If
            AutoSaveCount_4 = 0
            Minutecounter_4 = 0
            If Auto_Save = True Then
                If SaveSensorDataS4() Then ClearData_4_OnSave()
                Call SaveSettings()
            End If
            ' TimeRunning_4 resets only on the save path; the GoTo skips it otherwise.
            TimeRunning_4 = 0
AUTO_SAVE_ALL_DONE2:
            TIME_IS_UP_4 = 0
        Else
            AvgCount_4 += 1
            AveragePM2_4 += ConcPM2_5_CF1_4
            AveragePM10_4 += ConcPM10_0_CF1_4
            If DoLive Then Call ShowData_4()
        End If
        LED_S4_Colour = LED_RXOFF
    End Sub
#End Region

#Region "Clear Data 4"
    ''' <summary>
    ''' Save-interval counters always reset; the session data is cleared only with ForceClear or
    ''' when ZeroSensors234 is True, and GetDust_4Data forces it when the history is full.
    ''' </summary>
    Private Sub ClearData_4_OnSave(Optional ForceClear As Boolean = False)
        On Error Resume Next
        AutoSaveCount_4 = 0
        Minutecounter_4 = 0
        If Not ForceClear Then If ZeroSensors234 = False Then Exit Sub
        LOG_Start_4 = ""
        Date_Start_4 = ""

        MaxPM10_4 = 0
        MaxPM25_4 = 0
        MinPM10_4 = 100
        MinPM25_4 = 100
        LogDataCount_4 = 0

    End Sub
#End Region

#Region "Show Data 4"
    Public Sub ShowData_4()
        On Error Resume Next

        ' The AQI button shows whichever pollutant has the higher level; a tie shows PM2.5.
        If AQI10_Level_4 > AQI25_Level_4 Then
            DataDisplay_S4.ButAQI.BackColor = AQI10_COLOUR_4
            DataDisplay_S4.ButAQI.ForeColor = AQI10_FG_4
            DataDisplay_S4.ButAQI.Text = AQI10Warning_4
            DataDisplay_S4.ButAQIVal.Text = CInt(AQI10_NOW_4)
        Else : DataDisplay_S4.ButAQI.BackColor = AQI25_COLOUR_4
            DataDisplay_S4.ButAQI.ForeColor = AQI25_FG_4
            DataDisplay_S4.ButAQI.Text = AQI25Warning_4
            DataDisplay_S4.ButAQIVal.Text = CInt(AQI25_NOW_4)
        End If
        ' Str leaves a leading space in place of the sign for non-negative numbers.
        DataDisplay_S4.ButPM10Max.Text = Str(MaxPM10_4)
        DataDisplay_S4.ButPM25Max.Text = Str(MaxPM25_4)

        DataDisplay_S4.ButPM1.Text = Str(ConcPM1_0_CF1_4)
        DataDisplay_S4.ButPm25.Text = Str(ConcPM2_5_CF1_4)
        DataDisplay_S4.ButPm25.BackColor = AQI25_COLOUR_4

        DataDisplay_S4.ButPM10.Text = Str(ConcPM10_0_CF1_4)
        DataDisplay_S4.ButPM10.BackColor = AQI10_COLOUR_4

        DataDisplay_S4.ButAM1.Text = Str(ConcPM1_0_amb_4)
        DataDisplay_S4.ButAM25.Text = Str(ConcPM2_5_amb_4)
        DataDisplay_S4.ButAM10.Text = Str(ConcPM10_0_amb_4)

        DataDisplay_S4.ButRaw03.Text = Str(RawGt0_3um_4)
        DataDisplay_S4.ButRaw05.Text = Str(RawGt0_5um_4)
        DataDisplay_S4.ButRaw1.Text = Str(RawGt1_0um_4)
        DataDisplay_S4.ButRaw25.Text = Str(RawGt2_5um_4)
        DataDisplay_S4.ButRaw5.Text = Str(RawGt5_0um_4)
        DataDisplay_S4.ButRaw10.Text = Str(RawGt10_0um_4)

    End Sub
#End Region

#Region "Serial 4 Receive"
    ''' <summary>
    ''' Raised on the port's worker thread for each DataReceived event; the Static state and pointer
    ''' let a frame split across events stay in sync.
    ''' </summary>
    Public Sub ComRX_ISR_4() Handles SerialPort4.DataReceived
        On Error GoTo ERR_HANDLER
        Static RXState As Integer = 0       'Statemachine state
        Static pTR As Integer = 0           'Pointer to receive buffer
        Dim RXData(4028) As Byte
        Dim len As Integer
        Dim i As Integer
        ' While Startup is True nothing is read, so incoming bytes stay in the port's buffer.
        If Startup = True Then Exit Sub
        len = SerialPort4.Read(RXData, 0, 1024)           'get data from serial port
        LED_S4_Colour = LED_RXON
        'Save input bytes or discard invalid data

        For i = 0 To (len - 1)
            ' States 0 to 3 match the header byte by byte; a mismatch drops to state 0 without
            ' rechecking that byte as a new 42. State 4 stores payload.
            Select Case RXState                 'Select statemachine state
                Case 4                          'Save input in receiver buffer
                    RXActive_4 = True
                    NoDataFlag_4 = False
                    RXBuffer_4(pTR) = RXData(i)     'Data byte received
                    pTR += 1                    'Increment pointer
                    ' After 28 payload bytes the frame is complete; the rest of this read is not
                    ' scanned and syncing resumes on the next event.
                    If pTR = 28 Then
                        RXState = 0             'Discard extra input
                        GotData_4 = True
                        Exit For
                    End If
                Case 0                          'Look for 42 at pos 0
                    pTR = 0                     'Reset receiver pointer
                    If RXData(i) = &H42 Then RXState = 1
                Case 1                          'Look for 4D at pos 1
                    RXState = 0
                    If RXData(i) = &H4D Then RXState = 2
                Case 2                          'Look for 00 at pos 2
                    RXState = 0
                    If RXData(i) = &H0 Then RXState = 3
                Case 3                          'Look for 1C at pos 3 (28 bytes of data)
                    RXState = 0
                    If RXData(i) = &H1C Then RXState = 4
            End Select
        Next
        Exit Sub
' Any error ends the handler quietly, with RXState and pTR keeping their values.
ERR_HANDLER:
    End Sub
#End Region
End Class
