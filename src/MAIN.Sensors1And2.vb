' Decodes fixed-length particulate-sensor frames from two serial sources, checks each frame's
' checksum, and turns accepted readings into logged history, min/max values, AQI updates and
' on-screen text. For sensor 1, ComRX_ISR_1 runs on each SerialPort1.DataReceived event, hunts for
' a four-byte header and copies the next 28 bytes into RXBuffer_1, then raises GotData_1.
' GetDust_1Data parses that buffer through GETSerial_1Data, which shares BuffPtr_1 and
' CalcCheckSum_1 with it. The sensor 2 routines mirror this parsing over the _2 fields, reporting
' LED state through LED_S2_Colour instead of setting button images. Logging either records one
' reading whenever a TIME_IS_UP flag is set (DustSampleRate 1) or averages the readings held
' between those flags, and periodically saves and clears the log.
Partial Public Class MAIN
    Inherits Form

    ''' <summary>
    ''' Reads the next two RXBuffer_1 bytes as one big-endian 16-bit value, adds both bytes to
    ''' CalcCheckSum_1 and advances BuffPtr_1 by 2; for example bytes &amp;H01 then &amp;H2C give
    ''' 256 + 44 = 300. It relies on GetDust_1Data having reset BuffPtr_1 and CalcCheckSum_1 first,
    ''' so the fields must be read in frame order.
    ''' </summary>
    Function GETSerial_1Data() As Integer
        On Error Resume Next
        InputHigh_1 = RXBuffer_1(BuffPtr_1)
        BuffPtr_1 = BuffPtr_1 + 1
        InputLow_1 = RXBuffer_1(BuffPtr_1)
        BuffPtr_1 = BuffPtr_1 + 1
        CalcCheckSum_1 = CalcCheckSum_1 + InputLow_1 + InputHigh_1
        GETSerial_1Data = (InputHigh_1 * 256) + InputLow_1
    End Function

    ''' <summary>
    ''' Parses the 28-byte frame body held in RXBuffer_1 and accepts it only if the byte sum matches
    ''' the frame's own checksum. It then updates long-term totals, the live scale, the log arrays
    ''' and the display. Every exit except the checksum failure ends with the receive LEDs set back
    ''' to off.
    ''' </summary>
    Sub GetDust_1Data()
        On Error Resume Next

        GotData_1 = False
        ' The header bytes matched by ComRX_ISR_1 are not kept in RXBuffer_1, and &H42 + &H4D +
        ' &H00 + &H1C = &HAB, so starting here makes the sum cover the whole frame.
        CalcCheckSum_1 = &HAB    'Byte 0 is 0xAB
        BuffPtr_1 = 0
        If NoDataFlag_1 Then
            ' NoDataFlag_1 is cleared by ComRX_ISR_1 whenever frame body bytes arrive; while it is
            ' still set, starting from 0 instead of &HAB leaves the header bytes out of the
            ' comparison.
            CalcCheckSum_1 = 0     'If the sensor stops responding after sending valid data then all the data bytes will be 0
        Else
        End If
        'byte 1 is PM1.0      PM 1.0ug/m3 (CF = 1)

        'byte 2 is PM2.5      PM 2.5 um/m3 (CF = 1)

        'byte 3 is PM10.0     PM 10 ug/m3 (CF = 1)

        ConcPM1_0_CF1_1 = GETSerial_1Data()
        ' Each call consumes the next two bytes, so these assignments must stay in frame order or
        ' values would land in the wrong fields.
        ConcPM2_5_CF1_1 = GETSerial_1Data()
        ConcPM10_0_CF1_1 = GETSerial_1Data()
        'byte 4        PM 1.0 ug/m3 (atmos.)
        ' byte 5        PM 2.5 ug/m3 (atmos.)
        ' byte 6        PM 10 ug/m3 (atmos.)

        ConcPM1_0_amb_1 = GETSerial_1Data()
        ConcPM2_5_amb_1 = GETSerial_1Data()
        ConcPM10_0_amb_1 = GETSerial_1Data()
        'byte 7        particles > 0.3um/ 100ml air
        ' byte 8        particles > 0.5um/ 100ml air
        ' byte 9        particles > 1.0um/ 100ml air
        'byte 10      particles > 2.5um/ 100ml air
        ' byte 11      particles > 5.0 um/ 100ml air
        'byte 12      particles > 10.0 um/ 100ml air
        RawGt0_3um_1 = GETSerial_1Data()
        RawGt0_5um_1 = GETSerial_1Data()
        RawGt1_0um_1 = GETSerial_1Data()
        RawGt2_5um_1 = GETSerial_1Data()
        RawGt5_0um_1 = GETSerial_1Data()
        RawGt10_0um_1 = GETSerial_1Data()

        'Byte 13   Version       Firmware version
        'Byte 14   ERROR_CODE

        InputHigh_1 = RXBuffer_1(BuffPtr_1)     'byte 13 Version       Firmware version
        ' The version and error bytes are single bytes, not a 16-bit pair, so they are read
        ' directly with an explicit pointer step of 2 but are still added to the checksum.
        InputLow_1 = RXBuffer_1(BuffPtr_1 + 1)  'byte 14   ERROR_CODE
        BuffPtr_1 = BuffPtr_1 + 2
        CalcCheckSum_1 = CalcCheckSum_1 + InputHigh_1 + InputLow_1
        ModVersion_1 = InputHigh_1
        RXErrorCode_1 = InputLow_1

        InputHigh_1 = RXBuffer_1(BuffPtr_1)     'MSB Byte 15     Check1 High Byte
        InputLow_1 = RXBuffer_1(BuffPtr_1 + 1)  ' Byte 16     Check1 Low Byte
        BuffPtr_1 = BuffPtr_1 + 2
        ' The sensor's checksum is the last two bytes, high byte first, and is not itself summed;
        ' 24 value bytes, 2 status bytes and these 2 bring the pointer to 28, the body length
        ' ComRX_ISR_1 collects.
        FinalChecksum_1 = (InputHigh_1 * 256) + InputLow_1
        'This is the actual check sum from the sensor, and must tally with the software calculated checksum.
        If (FinalChecksum_1 = CalcCheckSum_1) Then
            ChecksunError_1 = 0
            ' The live graph's vertical limit only grows here: it becomes the larger of PM2.5 and
            ' PM10 plus 5 when that exceeds the current limit. For example PM2.5 40 and PM10 55
            ' with a limit of 25 give 60, and SetLive redraws when live view is on.
            If ConcPM2_5_CF1_1 > ConcPM10_0_CF1_1 Then
                If (ConcPM2_5_CF1_1 + 5) > MaxLiveVertValue Then
                    MaxLiveVertValue = ConcPM2_5_CF1_1 + 5
                    If DoLive Then SetLive()
                End If
            Else
                If (ConcPM10_0_CF1_1 + 5) > MaxLiveVertValue Then
                    MaxLiveVertValue = ConcPM10_0_CF1_1 + 5
                    If DoLive Then SetLive()
                End If
            End If

        Else
            ' A failed checksum leaves the LEDs red and returns before any totals, log or display
            ' change, so the reading is dropped entirely.
            ChecksunError_1 = 1
            ButLED.BackgroundImage = LED_RXRED
            DataDisplay_S1.ButLED.BackgroundImage = LED_RXRED
            Exit Sub
        End If


        'Increment the long term sensor values
        Sensor1LTP25 = Sensor1LTP25 + ConcPM2_5_CF1_1
        ' Long-term totals grow for every accepted frame, including the one that triggers the
        ' history-full save below, which is itself not logged.
        Sensor1LTP10 = Sensor1LTP10 + ConcPM10_0_CF1_1
        Sensor1LTcount = Sensor1LTcount + 1
        ' Once more than MaxHist entries are held, the log is saved and all session values reset,
        ' and this reading skips the AQI and log steps; the next accepted frame starts a fresh
        ' log.
        If LogDataCount_1 > MaxHist Then
            SaveSensorDataS1()
            LOG_Start_1 = ""
            Date_Start_1 = ""
            MaxPM10_1 = 0
            MaxPM25_1 = 0
            MinPM10_1 = 100
            MinPM25_1 = 100
            MaxLiveVertValue = 25
            LogDataCount_1 = 0
            AutoSaveCount_1 = 0
            Minutecounter_1 = 0
            LiveScale_Span = DefaultLivewidth
            SaveSettings()
            If DoLive Then SetLive()
            ButLED.BackgroundImage = LED_RXOFF
            DataDisplay_S1.ButLED.BackgroundImage = LED_RXOFF
            Exit Sub
        Else

        End If

        ' AQI levels are recalculated from the CF=1 readings before the display code below reads
        ' them.
        CalcPM25_AQI_1(ConcPM2_5_CF1_1)
        CalcPM10_AQI_1(ConcPM10_0_CF1_1)
        ' An empty LOG_Start_1 marks a log that has not started; the first reading after a reset
        ' stamps the start time and date and re-seeds the minimums at 100.
        If LOG_Start_1 = "" Then
            MinPM10_1 = 100
            MinPM25_1 = 100
            LOG_Start_1 = TimeOfDay
            Date_Start_1 = Now.ToShortDateString
        End If
        ' With DustSampleRate 1 a reading is logged as is, but only on the frame that finds
        ' TIME_IS_UP_1 set; other frames only refresh the display when live view is on.
        If (DustSampleRate = 1) Then
            If DoLive Then ShowData_1()

            If Not (TIME_IS_UP_1 = 1) Then				   '	  => DustSampleRate
                ButLED.BackgroundImage = LED_RXOFF
                DataDisplay_S1.ButLED.BackgroundImage = LED_RXOFF
                Exit Sub
            End If
            TIME_IS_UP_1 = 0
            AveragePM10_1 = 0
            AveragePM2_1 = 0
            AvgCount_1 = 0
            ' LogDataCount_1 is advanced only after this slot is filled, so it points to the next
            ' free slot.
            DataPM25_1(LogDataCount_1) = ConcPM2_5_CF1_1
            DataPM10_1(LogDataCount_1) = ConcPM10_0_CF1_1
            If (ConcPM10_0_CF1_1 > MaxPM10_1) Then MaxPM10_1 = ConcPM10_0_CF1_1
            If (ConcPM2_5_CF1_1 > MaxPM25_1) Then MaxPM25_1 = ConcPM2_5_CF1_1
            ' Zero readings are left out of the minimum; for example readings 0, 12 and 8 leave
            ' MinPM10_1 at 8. Values of 100 or more never lower it from its starting 100.
            If (ConcPM10_0_CF1_1 <> 0) Then
                If ConcPM10_0_CF1_1 < MinPM10_1 Then MinPM10_1 = ConcPM10_0_CF1_1
            End If
            If (ConcPM2_5_CF1_1 <> 0) Then
                If ConcPM2_5_CF1_1 < MinPM25_1 Then MinPM25_1 = ConcPM2_5_CF1_1
            End If

            ShowData_1()

            ' The graph width grows in steps of 100 once the count reaches the span plus 2; with a
            ' span of 300, count 302 widens it to 400 and forces a full redraw, otherwise the
            ' graph is only updated incrementally.
            If LogDataCount_1 >= (LiveScale_Span + 2) Then
                LiveScale_Span = LiveScale_Span + 100
                If DoLive Then SetLive()
                LogDataCount_1 = LogDataCount_1 + 1
            Else
                If DoLive Then UpdateLiveGraph()
                LogDataCount_1 = LogDataCount_1 + 1
            End If

            ' AutoSaveCount_1 is compared with SaveEveryX * 60, so 5 gives a threshold of 300; it
            ' and Minutecounter_1 are reset whether or not a save runs.
            If AutoSaveCount_1 >= SaveEveryX * 60 Then
                AutoSaveCount_1 = 0
                Minutecounter_1 = 0
                ' A failed save keeps the log, so the next save still holds these readings.
                Dim Saved As Boolean = True
                If Auto_Save Then
                    Saved = SaveSensorDataS1()
                End If
                ' With Auto_Save off, Saved stays True, so when ClearGraph_Save is set the log is
                ' cleared without being saved.
                If ClearGraph_Save And Saved Then
                    LOG_Start_1 = ""
                    Date_Start_1 = ""
                    MaxPM10_1 = 0
                    MaxPM25_1 = 0
                    MinPM10_1 = 100
                    MinPM25_1 = 100
                    LogDataCount_1 = 0
                    MaxLiveVertValue = 25
                    LiveScale_Span = DefaultLivewidth
                    If DoLive Then SetLive()
                End If
            End If
            ButLED.BackgroundImage = LED_RXOFF
            DataDisplay_S1.ButLED.BackgroundImage = LED_RXOFF
            Exit Sub
        Else
            'DustSampleRate = 20,40,60 Slected in Options menu
            If TIME_IS_UP_1 = 1 And AvgCount_1 <> 0 Then	   '	  => DustSampleRate
                ' The average covers the readings held since the last interval, for example 10, 12
                ' and 14 give 36 / 3 = 12. The reading that arrives with TIME_IS_UP_1 set is not
                ' added. With none held yet, the interval stays open and that reading is summed.
                If AvgCount_1 <> 0 Then
                    ' The stored entry and the max and min use this average, while ShowData_1
                    ' still shows the latest raw reading.
                    PM25AverageVal_1 = AveragePM2_1 / (AvgCount_1)
                    PM10AverageVal_1 = AveragePM10_1 / (AvgCount_1)
                    DataPM25_1(LogDataCount_1) = PM25AverageVal_1
                    DataPM10_1(LogDataCount_1) = PM10AverageVal_1
                End If
                If (PM10AverageVal_1 > MaxPM10_1) Then MaxPM10_1 = PM10AverageVal_1
                If (PM25AverageVal_1 > MaxPM25_1) Then MaxPM25_1 = PM25AverageVal_1
                If (PM10AverageVal_1 <> 0) Then
                    If PM10AverageVal_1 < MinPM10_1 Then MinPM10_1 = PM10AverageVal_1
                End If
                If PM25AverageVal_1 <> 0 Then
                    If PM25AverageVal_1 < MinPM25_1 Then MinPM25_1 = PM25AverageVal_1
                End If
                ' Emptying the accumulators after logging starts the next interval's sum from
                ' zero.
                AveragePM10_1 = 0
                AveragePM2_1 = 0
                AvgCount_1 = 0

                ShowData_1()

                If LogDataCount_1 >= (LiveScale_Span + 2) Then
                    LiveScale_Span = LiveScale_Span + 100
                    If DoLive Then SetLive()
                    LogDataCount_1 = LogDataCount_1 + 1
                Else
                    If DoLive Then UpdateLiveGraph()
                    LogDataCount_1 = LogDataCount_1 + 1
                End If

                If AutoSaveCount_1 >= SaveEveryX * 60 Then
                    AutoSaveCount_1 = 0
                    Minutecounter_1 = 0
                    Dim Saved As Boolean = True
                    If Auto_Save Then
                        Saved = SaveSensorDataS1()
                    End If
                    If ClearGraph_Save And Saved Then
                        LOG_Start_1 = ""
                        Date_Start_1 = ""
                        MaxPM10_1 = 0
                        MaxPM25_1 = 0
                        MinPM10_1 = 100
                        MinPM25_1 = 100
                        MaxLiveVertValue = 25
                        LogDataCount_1 = 0
                        LiveScale_Span = DefaultLivewidth
                        If DoLive Then SetLive()
                    End If
                    ' Only this averaging branch resets TimeRunning_1 when the autosave threshold
                    ' is reached.
                    TimeRunning_1 = 0
                End If
                ' Clearing TIME_IS_UP_1 closes the interval; readings before it is set again are
                ' summed in the branch below.
                TIME_IS_UP_1 = 0
            Else
                ' Readings between intervals are summed for the next average, not logged, and are
                ' shown whether or not live view is on.
                AvgCount_1 = AvgCount_1 + 1
                AveragePM2_1 += ConcPM2_5_CF1_1
                AveragePM10_1 += ConcPM10_0_CF1_1

                ShowData_1()

            End If
        End If

        ButLED.BackgroundImage = LED_RXOFF
        DataDisplay_S1.ButLED.BackgroundImage = LED_RXOFF
    End Sub

    ''' <summary>
    ''' The main ButAQI shows whichever of the PM10 and PM2.5 AQI levels is higher, ties going to
    ''' PM2.5, while ButtonAQI shows the PM2.5 warning in both cases. CInt rounds the AQI to a whole
    ''' number, and Str gives non-negative numbers a leading space.
    ''' </summary>
    Sub ShowData_1()
        On Error Resume Next
        If AQI10_Level_1 > AQI25_Level_1 Then
            DataDisplay_S1.ButAQI.BackColor = AQI10_COLOUR_1
            DataDisplay_S1.ButAQI.ForeColor = AQI10_FG_1
            DataDisplay_S1.ButAQI.Text = AQI10Warning_1
            ' Display Values:
            DataDisplay_S1.ButAQIVal.Text = CStr(CInt(AQI10_NOW_1))
            ButtonAQI.Text = AQI25Warning_1
            ButtonAQI.BackColor = AQI25_COLOUR_1
            ButtonAQI.ForeColor = AQI25_FG_1
        Else
            ' Display Values:
            DataDisplay_S1.ButAQI.BackColor = AQI25_COLOUR_1
            DataDisplay_S1.ButAQI.ForeColor = AQI25_FG_1
            DataDisplay_S1.ButAQI.Text = AQI25Warning_1
            ' Display Values:
            DataDisplay_S1.ButAQIVal.Text = CStr(CInt(AQI25_NOW_1))
            ButtonAQI.Text = AQI25Warning_1
            ButtonAQI.BackColor = AQI25_COLOUR_1
            ButtonAQI.ForeColor = AQI25_FG_1
        End If
        ' The maximum buttons show session maxima, which under averaging are averages, while the
        ' other buttons show the raw CF=1 and atmospheric readings of the latest frame.
        DataDisplay_S1.ButPM10Max.Text = Str(MaxPM10_1)
        DataDisplay_S1.ButPM25Max.Text = Str(MaxPM25_1)
        DataDisplay_S1.ButPM1.Text = Str(ConcPM1_0_CF1_1)
        DataDisplay_S1.ButPm25.Text = Str(ConcPM2_5_CF1_1)
        DataDisplay_S1.ButPm25.BackColor = AQI25_COLOUR_1
        DataDisplay_S1.ButPm25.ForeColor = AQI25_FG_1
        DataDisplay_S1.ButPM10.Text = Str(ConcPM10_0_CF1_1)
        DataDisplay_S1.ButPM10.BackColor = AQI10_COLOUR_1
        DataDisplay_S1.ButPM10.ForeColor = AQI10_FG_1

        DataDisplay_S1.ButAM1.Text = Str(ConcPM1_0_amb_1)
        DataDisplay_S1.ButAM25.Text = Str(ConcPM2_5_amb_1)
        DataDisplay_S1.ButAM10.Text = Str(ConcPM10_0_amb_1)
        DataDisplay_S1.ButRaw03.Text = Str(RawGt0_3um_1)
        DataDisplay_S1.ButRaw05.Text = Str(RawGt0_5um_1)
        DataDisplay_S1.ButRaw1.Text = Str(RawGt1_0um_1)
        DataDisplay_S1.ButRaw25.Text = Str(RawGt2_5um_1)
        DataDisplay_S1.ButRaw5.Text = Str(RawGt5_0um_1)
        DataDisplay_S1.ButRaw10.Text = Str(RawGt10_0um_1)
    End Sub

    ''' <summary>
    ''' The serial port raises DataReceived on a worker thread. DataState_1 and BuffCount_1 are
    ''' Static, so the state machine persists across events and a frame split over several reads is
    ''' still collected.
    ''' </summary>
    Sub ComRX_ISR_1() Handles SerialPort1.DataReceived
        On Error GoTo ExitSub
        Static DataState_1 As Integer
        Static BuffCount_1 As Integer = 0

        Dim Bytes2Read As Integer
        Dim RXData_1(4028) As Byte
        Dim Count As Integer

        ' Receive sensor data and store in the RXbuffer
        If Startup Then Exit Sub
        ' Because the Startup check returns before this read, bytes arriving then stay in the
        ' port's buffer for a later event; Read returns how many of up to 1024 bytes it actually
        ' took.
        Bytes2Read = SerialPort1.Read(RXData_1, 0, 1024) 'READ ALL THE DATA GOING INTO THE COM PORT

        ButLED.BackgroundImage = LED_RXON
        DataDisplay_S1.ButLED.BackgroundImage = LED_RXON

        ' States 0 to 3 match the four header bytes in order; a mismatching byte drops back to
        ' state 0 and is not rechecked as a first header byte. State 4 copies bytes into
        ' RXBuffer_1 until 28 are held.
        For Count = 0 To (Bytes2Read - 1) 'do until all the data has been taken in and shoved into the buffer
            Select Case DataState_1
                Case 0
                    BuffCount_1 = 0
                    If RXData_1(Count) = &H42 Then DataState_1 = 1
                Case 1
                    DataState_1 = 0
                    If RXData_1(Count) = &H4D Then DataState_1 = 2
                Case 2
                    DataState_1 = 0
                    If RXData_1(Count) = &H0 Then DataState_1 = 3
                Case 3
                    DataState_1 = 0
                    If RXData_1(Count) = &H1C Then DataState_1 = 4
                Case 4
                    RXActive_1 = True
                    NoDataFlag_1 = False
                    RXBuffer_1(BuffCount_1) = RXData_1(Count)
                    BuffCount_1 = BuffCount_1 + 1
                    ' After 28 bytes the frame is flagged complete and the loop exits, so any
                    ' bytes left in this read, including the start of a next frame, are discarded;
                    ' BuffCount_1 is reset when state 0 next runs.
                    If BuffCount_1 = 28 Then
                        DataState_1 = 0
                        GotData_1 = True
                        Exit For
                    Else
                    End If
            End Select
        Next

        Exit Sub
' On any error control jumps here, leaving DataState_1 and BuffCount_1 unchanged, so the next
' event resumes the same frame.
ExitSub:
    End Sub

    ''' <summary>
    ''' Resets the sensor 2 reading buttons; the maximum and AQI buttons are left as they are, and
    ''' "0" has no leading space, unlike Str output.
    ''' </summary>
    Sub ShowZerosforS2()
        On Error Resume Next
        DataDisplay_S2.ButPM1.Text = "0"
        DataDisplay_S2.ButPm25.Text = "0"
        DataDisplay_S2.ButPM10.Text = "0"
        DataDisplay_S2.ButAM1.Text = "0"
        DataDisplay_S2.ButAM25.Text = "0"
        DataDisplay_S2.ButAM10.Text = "0"
        DataDisplay_S2.ButRaw03.Text = "0"
        DataDisplay_S2.ButRaw05.Text = "0"
        DataDisplay_S2.ButRaw1.Text = "0"
        DataDisplay_S2.ButRaw25.Text = "0"
        DataDisplay_S2.ButRaw5.Text = "0"
        DataDisplay_S2.ButRaw10.Text = "0"
    End Sub
    ''' <summary>
    ''' Works as GETSerial_1Data does, over RXBuffer_2, BuffPtr_2 and CalcCheckSum_2.
    ''' </summary>
    Function GETSerial_2Data() As Integer
        On Error Resume Next
        InputHigh_2 = RXBuffer_2(BuffPtr_2)
        BuffPtr_2 = BuffPtr_2 + 1
        InputLow_2 = RXBuffer_2(BuffPtr_2)
        BuffPtr_2 = BuffPtr_2 + 1
        CalcCheckSum_2 = CalcCheckSum_2 + InputLow_2 + InputHigh_2
        GETSerial_2Data = (InputHigh_2 * 256) + InputLow_2
    End Function

    ''' <summary>
    ''' Parses the sensor 2 frame with the same layout and checksum rules as GetDust_1Data, but sets
    ''' only LED_S2_Colour for LED state, shows readings only in live view, keeps no graph scale and
    ''' clears its log through ClearData_2_OnSave.
    ''' </summary>
    Sub GetDust_2Data()
        On Error Resume Next
        GotData_2 = False
        CalcCheckSum_2 = &HAB    'Byte 0 is 0xAB
        BuffPtr_2 = 0
        If NoDataFlag_2 Then
            CalcCheckSum_2 = 0     'If the sensor stops responding after sending valid data then all the data bytes will be 0
        Else
        End If
        'byte 1 is PM1.0      PM 1.0ug/m3 (CF = 1)

        'byte 2 is PM2.5      PM 2.5 um/m3 (CF = 1)

        'byte 3 is PM10.0     PM 10 ug/m3 (CF = 1)
        ConcPM1_0_CF1_2 = GETSerial_2Data()
        ' As for sensor 1, each call consumes two bytes, so the order of these assignments must
        ' follow the frame.
        ConcPM2_5_CF1_2 = GETSerial_2Data()
        ConcPM10_0_CF1_2 = GETSerial_2Data()
        'byte 4        PM 1.0 ug/m3 (atmos.)
        ' byte 5        PM 2.5 ug/m3 (atmos.)
        ' byte 6        PM 10 ug/m3 (atmos.)
        ConcPM1_0_amb_2 = GETSerial_2Data()
        ConcPM2_5_amb_2 = GETSerial_2Data()
        ConcPM10_0_amb_2 = GETSerial_2Data()
        'byte 7        particles > 0.3um/ 100ml air
        ' byte 8        particles > 0.5um/ 100ml air
        ' byte 9        particles > 1.0um/ 100ml air
        'byte 10      particles > 2.5um/ 100ml air
        ' byte 11      particles > 5.0 um/ 100ml air
        'byte 12      particles > 10.0 um/ 100ml air
        RawGt0_3um_2 = GETSerial_2Data()
        RawGt0_5um_2 = GETSerial_2Data()
        RawGt1_0um_2 = GETSerial_2Data()
        RawGt2_5um_2 = GETSerial_2Data()
        RawGt5_0um_2 = GETSerial_2Data()
        RawGt10_0um_2 = GETSerial_2Data()

        'Byte 13   Version       Firmware version
        'Byte 14   ERROR_CODE

        InputHigh_2 = RXBuffer_2(BuffPtr_2)     'byte 13 Version       Firmware version
        InputLow_2 = RXBuffer_2(BuffPtr_2 + 1)  'byte 14   ERROR_CODE
        BuffPtr_2 = BuffPtr_2 + 2
        CalcCheckSum_2 = CalcCheckSum_2 + InputHigh_2 + InputLow_2
        ModVersion_2 = InputHigh_2
        RXErrorCode_2 = InputLow_2

        InputHigh_2 = RXBuffer_2(BuffPtr_2)     'MSB Byte 15     Check1 High Byte
        InputLow_2 = RXBuffer_2(BuffPtr_2 + 1)  ' Byte 16     Check1 Low Byte
        BuffPtr_2 = BuffPtr_2 + 2
        ' A mismatch sets the red LED colour and drops the reading before any totals change.
        FinalChecksum_2 = InputHigh_2 * 256 + InputLow_2
        'This is the actual check sum from the sensor, and must tally with the software calculated checksum.
        If (FinalChecksum_2 = CalcCheckSum_2) Then
            ChecksunError_2 = 0
        Else
            ChecksunError_2 = 1
            LED_S2_Colour = LED_RXRED
            Exit Sub
        End If

        'Increment the long term Sensor values
        Sensor2LTP25 = Sensor2LTP25 + ConcPM2_5_CF1_2
        Sensor2LTP10 = Sensor2LTP10 + ConcPM10_0_CF1_2
        Sensor2LTcount = Sensor2LTcount + 1
        ' When history is full the log is saved and then force-cleared whether or not the save
        ' succeeded or ZeroSensors234 is set.
        If LogDataCount_2 > MaxHist Then
            SaveSensorDataS2()
            ClearData_2_OnSave(True)
            SaveSettings()
            LED_S2_Colour = LED_RXOFF
            Exit Sub
        End If

        CalcPM25_AQI_2(ConcPM2_5_CF1_2)
        CalcPM10_AQI_2(ConcPM10_0_CF1_2)
        If LOG_Start_2 = "" Then
            MinPM10_2 = 100
            MinPM25_2 = 100
            LOG_Start_2 = TimeOfDay
            Date_Start_2 = Now.ToShortDateString
        End If
        ' As for sensor 1, a reading is logged only on the frame that finds TIME_IS_UP_2 set.
        If (DustSampleRate = 1) Then

            If DoLive Then ShowData_2()

            If Not (TIME_IS_UP_2 = 1) Then				   '	  => DustSampleRate
                LED_S2_Colour = LED_RXOFF
                Exit Sub
            End If

            TIME_IS_UP_2 = 0
            AveragePM10_2 = 0
            AveragePM2_2 = 0
            AvgCount_2 = 0
            DataPM25_2(LogDataCount_2) = ConcPM2_5_CF1_2
            DataPM10_2(LogDataCount_2) = ConcPM10_0_CF1_2
            If (ConcPM10_0_CF1_2 > MaxPM10_2) Then MaxPM10_2 = ConcPM10_0_CF1_2
            If (ConcPM2_5_CF1_2 > MaxPM25_2) Then MaxPM25_2 = ConcPM2_5_CF1_2
            If (ConcPM10_0_CF1_2 <> 0) Then
                If ConcPM10_0_CF1_2 < MinPM10_2 Then MinPM10_2 = ConcPM10_0_CF1_2
            End If
            If (ConcPM2_5_CF1_2 <> 0) Then
                If ConcPM2_5_CF1_2 < MinPM25_2 Then MinPM25_2 = ConcPM2_5_CF1_2
            End If

            If DoLive Then ShowData_2()

            ' Sensor 2 has no graph width check, so the count simply advances after the entry is
            ' stored.
            LogDataCount_2 = LogDataCount_2 + 1
            ' With Auto_Save on, ClearData_2_OnSave runs only after a successful save and then
            ' clears only if ZeroSensors234 is set; with Auto_Save off neither a save nor a clear
            ' happens, though the counters are reset.
            If AutoSaveCount_2 >= SaveEveryX * 60 Then
                AutoSaveCount_2 = 0
                Minutecounter_2 = 0
                If Auto_Save Then
                    If SaveSensorDataS2() Then ClearData_2_OnSave()
                    SaveSettings()
                End If
            End If
            LED_S2_Colour = LED_RXOFF
            Exit Sub
        Else
            'DustSampleRate = 20,40,60 Slected in Options menu
            If TIME_IS_UP_2 = 1 And AvgCount_2 <> 0 Then	   '	  => DustSampleRate
                ' The average covers only the readings summed since the last interval. With
                ' AvgCount_2 at 0 the interval stays open, so no stale average is logged.
                If AvgCount_2 <> 0 Then
                    ' The average of the readings held since the last interval is logged; for
                    ' example 20 and 30 give 50 / 2 = 25.
                    PM25AverageVal_2 = AveragePM2_2 / (AvgCount_2)
                    PM10AverageVal_2 = AveragePM10_2 / (AvgCount_2)
                    DataPM25_2(LogDataCount_2) = PM25AverageVal_2
                    DataPM10_2(LogDataCount_2) = PM10AverageVal_2
                End If

                If (PM10AverageVal_2 > MaxPM10_2) Then MaxPM10_2 = PM10AverageVal_2
                If (PM25AverageVal_2 > MaxPM25_2) Then MaxPM25_2 = PM25AverageVal_2
                If (PM10AverageVal_2 <> 0) Then
                    If PM10AverageVal_2 < MinPM10_2 Then MinPM10_2 = PM10AverageVal_2
                End If
                If PM25AverageVal_2 <> 0 Then
                    If PM25AverageVal_2 < MinPM25_2 Then MinPM25_2 = PM25AverageVal_2
                End If
                AveragePM10_2 = 0
                AveragePM2_2 = 0
                AvgCount_2 = 0
                If DoLive Then ShowData_2()
                LogDataCount_2 = LogDataCount_2 + 1
                If AutoSaveCount_2 >= (SaveEveryX * 60) Then
                    AutoSaveCount_2 = 0
                    Minutecounter_2 = 0
                    If Auto_Save Then
                        If SaveSensorDataS2() Then ClearData_2_OnSave()
                        SaveSettings()
                    End If
                    ' TimeRunning_2 is reset only when the autosave threshold is reached in this
                    ' averaging branch.
                    TimeRunning_2 = 0
                End If
                TIME_IS_UP_2 = 0
            Else
                ' Between intervals readings are summed for the next average and shown only when
                ' live view is on.
                AvgCount_2 = AvgCount_2 + 1
                AveragePM2_2 = AveragePM2_2 + ConcPM2_5_CF1_2
                AveragePM10_2 = AveragePM10_2 + ConcPM10_0_CF1_2
                If DoLive Then ShowData_2()
            End If
        End If
        LED_S2_Colour = LED_RXOFF
    End Sub

    ''' <summary>
    ''' Always resets the autosave and minute counters; the log itself is cleared only when
    ''' ForceClear is True or ZeroSensors234 is set. LogDataCount_2 at 0 restarts writing at the
    ''' first slot, and the emptied LOG_Start_2 makes the next accepted reading stamp a new start
    ''' time.
    ''' </summary>
    Private Sub ClearData_2_OnSave(Optional ByVal ForceClear As Boolean = False)
        On Error Resume Next
        AutoSaveCount_2 = 0
        Minutecounter_2 = 0
        If (Not ForceClear) Then
            If ZeroSensors234 = False Then Exit Sub
        End If
        LOG_Start_2 = ""
        Date_Start_2 = ""
        MaxPM10_2 = 0
        MaxPM25_2 = 0
        MinPM10_2 = 100
        MinPM25_2 = 100
        LogDataCount_2 = 0
    End Sub
End Class
