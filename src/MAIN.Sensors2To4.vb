' Receives fixed-length frames from particle sensors on serial ports 2 and 3, decodes sensor 3
' frames into concentration and particle-count fields, and shows the readings on per-sensor
' display panels. The DataReceived handlers scan incoming bytes for a four-byte header and copy
' the next 28 bytes into a per-sensor receive buffer, raising a GotData flag. GetDust_3Data then
' reads that buffer as big-endian 16-bit values through GETSerial_3Data and checks the checksum. A
' frame that passes is either logged once per timer tick or added to an average that is logged on
' the tick. Receive buffers, pointers, running checksums, min/max values, log arrays and counters
' are class fields shared between these routines. Every routine uses On Error Resume Next or an
' error label, so a failing statement is either skipped or ends the call instead of raising.
Option Strict Off
Option Explicit On

Imports System.Math
Imports System
Imports System.IO.Ports

Partial Public Class MAIN
    Inherits System.Windows.Forms.Form



#Region "Serial 2 Data"

    ''' <summary>
    ''' Show the data from SERIAL 2 (Sensor 2)
    ''' </summary>
    Sub ShowData_2()

        ' With Resume Next, a failing assignment, such as one on a display that is not open, is
        ' skipped and the remaining fields are still updated.
        On Error Resume Next

        ' The AQI button shows whichever of the two levels is higher. When the two levels are
        ' equal, the PM2.5 branch is used.
        If AQI10_Level_2 > AQI25_Level_2 Then
            'AQI10 - this is bigger than AQI25
            DataDisplay_S2.ButAQI.BackColor = AQI10_COLOUR_2
            DataDisplay_S2.ButAQI.ForeColor = AQI10_FG_2
            DataDisplay_S2.ButAQI.Text = AQI10Warning_2
            ' CInt rounds the AQI value to a whole number, with halves going to the even number.
            ' With Option Strict Off, the result is converted to text implicitly.
            DataDisplay_S2.ButAQIVal.Text = CInt(AQI10_NOW_2)
        Else
            'AQI 25 is the bigger than AQI 10
            DataDisplay_S2.ButAQI.BackColor = AQI25_COLOUR_2
            DataDisplay_S2.ButAQI.ForeColor = AQI25_FG_2
            DataDisplay_S2.ButAQI.Text = AQI25Warning_2
            DataDisplay_S2.ButAQIVal.Text = CInt(AQI25_NOW_2)
        End If

        ' Str puts a leading space before non-negative numbers, so these labels read " 12" rather
        ' than "12".
        DataDisplay_S2.ButPM10Max.Text = Str(MaxPM10_2)
        DataDisplay_S2.ButPM25Max.Text = Str(MaxPM25_2)

        DataDisplay_S2.ButPM1.Text = Str(ConcPM1_0_CF1_2)
        DataDisplay_S2.ButPm25.Text = Str(ConcPM2_5_CF1_2)
        ' Each concentration button takes the colour of its own AQI band, even when the other band
        ' is the one shown on the AQI button.
        DataDisplay_S2.ButPm25.BackColor = AQI25_COLOUR_2

        DataDisplay_S2.ButPM10.Text = Str(ConcPM10_0_CF1_2)
        DataDisplay_S2.ButPM10.BackColor = AQI10_COLOUR_2

        DataDisplay_S2.ButAM1.Text = Str(ConcPM1_0_amb_2)
        DataDisplay_S2.ButAM25.Text = Str(ConcPM2_5_amb_2)
        DataDisplay_S2.ButAM10.Text = Str(ConcPM10_0_amb_2)

        DataDisplay_S2.ButRaw03.Text = Str(RawGt0_3um_2)
        DataDisplay_S2.ButRaw05.Text = Str(RawGt0_5um_2)
        DataDisplay_S2.ButRaw1.Text = Str(RawGt1_0um_2)
        DataDisplay_S2.ButRaw25.Text = Str(RawGt2_5um_2)
        DataDisplay_S2.ButRaw5.Text = Str(RawGt5_0um_2)
        DataDisplay_S2.ButRaw10.Text = Str(RawGt10_0um_2)

    End Sub

    ''' <summary>
    ''' Runs each time bytes arrive on the port. A four-state matcher looks for the header bytes 66,
    ''' 77, 0, 28. Once all four are seen, the next 28 bytes are copied into RXBuffer_2 and
    ''' GotData_2 is raised.
    ''' </summary>
    Sub ComRX_ISR_2() Handles SerialPort2.DataReceived

        ' Any read or index error jumps to the empty label, which ends the call. The static
        ' matcher state keeps whatever it held at that point.
        On Error GoTo BuffError

        ' These are static so that a frame split across two DataReceived events continues where
        ' the previous event stopped.
        Static StartDetect As Integer = 0
        Static BuffPtr As Integer = 0

        Dim readCount As Integer
        Dim buffer(4028) As Byte   'serial data array
        Dim position As Integer

        If Startup Then
            Exit Sub
        End If


        ' At most 1024 bytes are taken per event, well within the 4029-byte local array. Any bytes
        ' beyond that stay in the port's buffer for a later read.
        readCount = SerialPort2.Read(buffer, 0, 1024)
        LED_S2_Colour = LED_RXON


        ' Example: the bytes 66, 77, 0, 28 move StartDetect through 0, 1, 2, 3 to 4. From the
        ' fifth byte on, each byte fills RXBuffer_2 until 28 have been stored.
        For position = 0 To readCount - 1

            If StartDetect = 4 Then
                'start character and chars detected now fill the buffer
                RXActive_2 = True
                NoDataFlag_2 = False

                RXBuffer_2(BuffPtr) = buffer(position)
                BuffPtr = BuffPtr + 1

                ' After the 28th byte the matcher goes back to header search. The Exit For drops
                ' any bytes that followed in this read.
                If BuffPtr = 28 Then
                    StartDetect = 0
                    GotData_2 = True  '   buffer full so get the data
                    Exit For
                End If

            Else

                'process start sequence
                Select Case StartDetect
                    Case 0
                        'start of character detection, wait for 0x42
                        'reset buffer pointer back to start
                        BuffPtr = 0
                        ' In state 0 the pointer is reset on every byte, so a new frame always
                        ' fills from index 0.
                        If (buffer(position) = 66) Then  '0X42
                            StartDetect = 1
                        End If


                    Case 1
                        ' A wrong byte in states 1 to 3 sends the matcher back to state 0, and the
                        ' header search starts again with the following byte.
                        StartDetect = 0
                        If (buffer(position) = 77) Then '77
                            StartDetect = 2
                        End If


                    Case 2
                        StartDetect = 0
                        If (buffer(position) = 0) Then '0
                            StartDetect = 3
                        End If


                    Case 3
                        StartDetect = 0
                        If (buffer(position) = 28) Then
                            StartDetect = 4
                        End If

                End Select
            End If

        Next position


        ' This keeps the normal path from falling into the error label.
        Exit Sub

BuffError:

    End Sub

#End Region

#Region "Serial 3 Data"

    ''' <summary>
    ''' Show zeros if there is no data being collected
    ''' </summary>
    Sub ShowZerosforS3()

        On Error Resume Next

        ' Only the live value buttons are zeroed. The maximum and AQI buttons keep their last
        ' text.
        DataDisplay_S3.ButPM1.Text = "0"
        DataDisplay_S3.ButPm25.Text = "0"
        DataDisplay_S3.ButPM10.Text = "0"

        DataDisplay_S3.ButAM1.Text = "0"
        DataDisplay_S3.ButAM25.Text = "0"
        DataDisplay_S3.ButAM10.Text = "0"

        DataDisplay_S3.ButRaw03.Text = "0"
        DataDisplay_S3.ButRaw05.Text = "0"
        DataDisplay_S3.ButRaw1.Text = "0"
        DataDisplay_S3.ButRaw25.Text = "0"
        DataDisplay_S3.ButRaw5.Text = "0"
        DataDisplay_S3.ButRaw10.Text = "0"
    End Sub

    ''' <summary>
    ''' Reads the next two buffer bytes as one big-endian 16-bit value and moves BuffPtr_3 forward
    ''' by two, so calls must follow the frame order. Example: a high byte of 1 and a low byte of 44
    ''' give 1*256+44 = 300. Both bytes are also added to CalcCheckSum_3.
    ''' </summary>
    Function GETSerial_3Data() As Integer
        On Error Resume Next

        'Get next byte
        InputHigh_3 = RXBuffer_3(BuffPtr_3)
        BuffPtr_3 += 1
        InputLow_3 = RXBuffer_3(BuffPtr_3)
        BuffPtr_3 += 1

        'add up total
        CalcCheckSum_3 = CalcCheckSum_3 + InputLow_3 + InputHigh_3
        Return (InputHigh_3 * 256) + InputLow_3
    End Function

    ''' <summary>
    ''' Decodes the 28-byte frame in RXBuffer_3 in this order: twelve 16-bit readings, then one byte
    ''' each for module version and error code, then a 16-bit checksum. A frame that passes the
    ''' checksum is added to the long-term totals. It is then logged, or added to an average,
    ''' depending on the sample rate.
    ''' </summary>
    Sub GetDust_3Data()
        On Error Resume Next

        GotData_3 = False
        ' 171 is the sum of the header bytes, 66+77+0+28. The receive handler consumed these and
        ' did not store them, so starting here makes the checksum cover the header plus the 26
        ' stored bytes before the checksum.
        CalcCheckSum_3 = 171 'ADD UP BYTES

        '############## BUFFER RECEIVED - PARSE DATA ################
        BuffPtr_3 = 0 'reset for data extraction
        ' When NoDataFlag_3 is set, the running sum starts from 0 instead, so the header bytes are
        ' not counted.
        If (NoDataFlag_3 = True) Then
            CalcCheckSum_3 = 0
        End If

        ' GET DATA FROM SERIAL STRING
        ConcPM1_0_CF1_3 = GETSerial_3Data() 'ConcPM1_0_CF1
        ConcPM2_5_CF1_3 = GETSerial_3Data() 'ConcPM2_5_CF1
        ConcPM10_0_CF1_3 = GETSerial_3Data() 'ConcPM10_0_CF1
        ConcPM1_0_amb_3 = GETSerial_3Data() 'ConcPM1_0_amb
        ConcPM2_5_amb_3 = GETSerial_3Data() 'ConcPM2_5_amb
        ConcPM10_0_amb_3 = GETSerial_3Data() 'ConcPM10_0_amb
        RawGt0_3um_3 = GETSerial_3Data() 'RawGt0_3um
        RawGt0_5um_3 = GETSerial_3Data() 'RawGt0_5um
        RawGt1_0um_3 = GETSerial_3Data() 'RawGt1_0um
        RawGt2_5um_3 = GETSerial_3Data() 'RawGt2_5um
        RawGt5_0um_3 = GETSerial_3Data() 'RawGt5_0um
        RawGt10_0um_3 = GETSerial_3Data() 'RawGt10_0um

        'Error codes derived from hex data.  (2 bytes)
        'record error code
        InputHigh_3 = RXBuffer_3(BuffPtr_3)
        InputLow_3 = RXBuffer_3(BuffPtr_3 + 1)
        BuffPtr_3 += 2
        CalcCheckSum_3 = CalcCheckSum_3 + InputHigh_3 + InputLow_3

        ModVersion_3 = InputHigh_3
        RXErrorCode_3 = InputLow_3

        'calculate checksums
        InputHigh_3 = RXBuffer_3(BuffPtr_3)
        InputLow_3 = RXBuffer_3(BuffPtr_3 + 1)
        BuffPtr_3 += 2


        ' Example: stored bytes 2 and 15 give 2*256+15 = 527, which must equal the running sum for
        ' the frame to be accepted.
        FinalChecksum_3 = (InputHigh_3 * 256) + InputLow_3
        If (FinalChecksum_3 = CalcCheckSum_3) Then
            ChecksunError_3 = 0
        Else
            ' On a mismatch the LED is left red, and this frame does not reach the totals, the AQI
            ' or the log. The decoded fields still hold its values.
            ChecksunError_3 = 1
            LED_S3_Colour = LED_RXRED
            Exit Sub
        End If

        ' The long-term sums and count grow for every accepted frame, in both live and averaged
        ' modes.
        Sensor3LTP25 = Sensor3LTP25 + ConcPM2_5_CF1_3
        Sensor3LTP10 = Sensor3LTP10 + ConcPM10_0_CF1_3
        Sensor3LTcount = Sensor3LTcount + 1


        'SAVE THE DATA then restart - the tablet is starting to slow up
        ' so we need to restart and empty the buffers etc
        If LogDataCount_3 > MaxHist Then
            ' Once the log count passes MaxHist, the log is saved and forcibly cleared, and this
            ' frame is not logged. Logging restarts from index 0 with the next frame.
            SaveSensorDataS3() 'Save the current data
            ClearData_3_OnSave(True)
            SaveSettings()
            LED_S3_Colour = LED_RXOFF
            Exit Sub
        End If

        'calculate the AQI
        Call CalcPM25_AQI_3(ConcPM2_5_CF1_3)
        ' The AQI levels are computed before any display call, so ShowData_3 shows this frame's
        ' band.
        CalcPM10_AQI_3(ConcPM10_0_CF1_3)

        ' An empty start time marks a fresh log. In that case the minimums start at 100, and the
        ' start time and date are taken from this frame.
        If LOG_Start_3 = "" Then
            ' store date and time
            MinPM10_3 = 100
            MinPM25_3 = 100
            LOG_Start_3 = TimeOfDay
            Date_Start_3 = Now.ToShortDateString
        End If

        'Store for average
        If DustSampleRate = 1 Then
            'LIVE DATA

            If DoLive Then ShowData_3()
            ' In live mode every accepted frame refreshes the display. Only a frame that arrives
            ' after the tick has set TIME_IS_UP_3 to 1 is stored.
            If TIME_IS_UP_3 <> 1 Then
                LED_S3_Colour = LED_RXOFF
                Exit Sub 'Do not process
            End If

            ' Clearing the tick flag first allows only one stored sample per tick. The average
            ' accumulators are zeroed as well, so a switch to averaged mode starts from nothing.
            TIME_IS_UP_3 = 0

            AveragePM10_3 = 0
            AveragePM2_3 = 0
            AvgCount_3 = 0

            ' The sample goes to index LogDataCount_3, which then moves up by one.
            DataPM25_3(LogDataCount_3) = ConcPM2_5_CF1_3
            DataPM10_3(LogDataCount_3) = ConcPM10_0_CF1_3


            If ConcPM10_0_CF1_3 > MaxPM10_3 Then MaxPM10_3 = ConcPM10_0_CF1_3
            If ConcPM2_5_CF1_3 > MaxPM25_3 Then MaxPM25_3 = ConcPM2_5_CF1_3

            ' Zero readings are ignored for the minimum, so a sensor reporting 0 does not pull the
            ' minimum down.
            If ConcPM10_0_CF1_3 <> 0 Then
                If ConcPM10_0_CF1_3 < MinPM10_3 Then MinPM10_3 = ConcPM10_0_CF1_3
            End If

            If ConcPM2_5_CF1_3 <> 0 Then
                If ConcPM2_5_CF1_3 < MinPM25_3 Then MinPM25_3 = ConcPM2_5_CF1_3
            End If

            If DoLive Then ShowData_3()

            LogDataCount_3 += 1
            ' Example: a SaveEveryX of 5 gives a threshold of 300 on AutoSaveCount_3. The save
            ' happens only when Auto_Save is on, and the log is cleared only when the save reports
            ' success.
            If AutoSaveCount_3 >= SaveEveryX * 60 Then
                'Clear the counter
                AutoSaveCount_3 = 0
                Minutecounter_3 = 0
                If Auto_Save = True Then
                    If SaveSensorDataS3() Then ClearData_3_OnSave()
                    SaveSettings()
                End If
            End If
            LED_S3_Colour = LED_RXOFF
            Exit Sub
        Else
            'AVERAGED DATA
            If TIME_IS_UP_3 = 1 And AvgCount_3 <> 0 Then
                If AvgCount_3 <> 0 Then  ' we have data
                    'watch out for divide by zerro
                    PM25AverageVal_3 = AveragePM2_3 / AvgCount_3
                    PM10AverageVal_3 = AveragePM10_3 / AvgCount_3

                    DataPM25_3(LogDataCount_3) = PM25AverageVal_3
                    DataPM10_3(LogDataCount_3) = PM10AverageVal_3

                End If


                ' In this mode, min and max track the averaged values, not the individual frames.
                If PM10AverageVal_3 > MaxPM10_3 Then MaxPM10_3 = PM10AverageVal_3
                If PM25AverageVal_3 > MaxPM25_3 Then MaxPM25_3 = PM25AverageVal_3

                If PM10AverageVal_3 <> 0 Then
                    If PM10AverageVal_3 < MinPM10_3 Then MinPM10_3 = PM10AverageVal_3
                End If

                If PM25AverageVal_3 <> 0 Then
                    If PM25AverageVal_3 < MinPM25_3 Then MinPM25_3 = PM25AverageVal_3
                End If


                ' The accumulators are zeroed so the next average starts with the next frame.
                AveragePM10_3 = 0
                AveragePM2_3 = 0
                AvgCount_3 = 0

                If DoLive Then ShowData_3()

                LogDataCount_3 += 1
                If AutoSaveCount_3 >= SaveEveryX * 60 Then
                    'Clear the counter
                    AutoSaveCount_3 = 0
                    Minutecounter_3 = 0
                    If Auto_Save = True Then
                        If SaveSensorDataS3() Then ClearData_3_OnSave()
                        SaveSettings()
                    End If
                    ' Unlike live mode, reaching an auto-save point here also resets
                    ' TimeRunning_3.
                    TimeRunning_3 = 0
                End If
                ' Because the flag is cleared here, the next tick must set it again before another
                ' average is stored.
                TIME_IS_UP_3 = 0
            Else
                ' The frame that arrives on the tick closes the average and is not itself added to
                ' it, unless none has been added since the last one: then it is added here.
                AvgCount_3 += 1
                AveragePM2_3 = AveragePM2_3 + ConcPM2_5_CF1_3
                AveragePM10_3 = AveragePM10_3 + ConcPM10_0_CF1_3

                If DoLive = True Then ShowData_3()

            End If
        End If

        LED_S3_Colour = LED_RXOFF

    End Sub

    ''' <summary>
    ''' Log clear 3
    ''' </summary>
    ''' <param name="ForceClear"></param>
    Private Sub ClearData_3_OnSave(Optional ForceClear As Boolean = False)

        On Error Resume Next

        ' The auto-save counters are reset on every call, whether or not the log itself is
        ' cleared.
        AutoSaveCount_3 = 0
        Minutecounter_3 = 0

        ' Without ForceClear, the log is kept unless ZeroSensors234 is set. The MaxHist overflow
        ' path passes True, so the log always restarts there.
        If ForceClear = False Then
            If ZeroSensors234 = False Then Exit Sub
        End If

        LOG_Start_3 = ""
        Date_Start_3 = ""
        MaxPM10_3 = 0
        MaxPM25_3 = 0
        ' The minimums go back to 100, matching the start value used when a new log begins.
        MinPM10_3 = 100
        MinPM25_3 = 100
        LogDataCount_3 = 0

    End Sub

    ''' <summary>
    ''' Show the data of sensor 3
    ''' </summary>
    Sub ShowData_3()


        On Error Resume Next
        ' Uses the same layout as ShowData_2 but reads sensor 3's fields. A tie again shows PM2.5.
        If AQI10_Level_3 > AQI25_Level_3 Then
            'AQi 10 is biger than AQI 25
            DataDisplay_S3.ButAQI.BackColor = AQI10_COLOUR_3
            DataDisplay_S3.ButAQI.ForeColor = AQI10_FG_3
            DataDisplay_S3.ButAQI.Text = AQI10Warning_3
            DataDisplay_S3.ButAQIVal.Text = CInt(AQI10_NOW_3)
        Else
            'AQi 25 is biger
            DataDisplay_S3.ButAQI.BackColor = AQI25_COLOUR_3
            DataDisplay_S3.ButAQI.ForeColor = AQI25_FG_3
            DataDisplay_S3.ButAQI.Text = AQI25Warning_3
            DataDisplay_S3.ButAQIVal.Text = CInt(AQI25_NOW_3)
        End If

        DataDisplay_S3.ButPM10Max.Text = Str(MaxPM10_3)
        DataDisplay_S3.ButPM25Max.Text = Str(MaxPM25_3)

        DataDisplay_S3.ButPM1.Text = Str(ConcPM1_0_CF1_3)
        DataDisplay_S3.ButPm25.Text = Str(ConcPM2_5_CF1_3)
        DataDisplay_S3.ButPm25.BackColor = AQI25_COLOUR_3

        DataDisplay_S3.ButPM10.Text = Str(ConcPM10_0_CF1_3)
        DataDisplay_S3.ButPM10.BackColor = AQI10_COLOUR_3

        DataDisplay_S3.ButAM1.Text = Str(ConcPM1_0_amb_3)
        DataDisplay_S3.ButAM25.Text = Str(ConcPM2_5_amb_3)
        DataDisplay_S3.ButAM10.Text = Str(ConcPM10_0_amb_3)

        DataDisplay_S3.ButRaw03.Text = Str(RawGt0_3um_3)
        DataDisplay_S3.ButRaw05.Text = Str(RawGt0_5um_3)
        DataDisplay_S3.ButRaw1.Text = Str(RawGt1_0um_3)
        DataDisplay_S3.ButRaw25.Text = Str(RawGt2_5um_3)
        DataDisplay_S3.ButRaw5.Text = Str(RawGt5_0um_3)
        DataDisplay_S3.ButRaw10.Text = Str(RawGt10_0um_3)

    End Sub

    ''' <summary>
    ''' Uses the same header matcher as ComRX_ISR_2, filling RXBuffer_3 and raising GotData_3.
    ''' GetDust_3Data clears that flag when it parses the frame.
    ''' </summary>
    Sub ComRX_ISR_3() Handles SerialPort3.DataReceived

        On Error GoTo BuffError

        ' The matcher state belongs to each handler, so sensors 2 and 3 each track their own
        ' position within a frame.
        Static StartDetect As Integer = 0
        Static BuffPtr As Integer = 0

        Dim readCount As Integer
        Dim buffer(4028) As Byte   'serial data array
        Dim position As Integer

        If Startup Then Exit Sub


        readCount = SerialPort3.Read(buffer, 0, 1024)
        LED_S3_Colour = LED_RXON


        For position = 0 To readCount - 1

            If StartDetect = 4 Then
                'start character and chars detected now fill the buffer
                RXActive_3 = True
                NoDataFlag_3 = False
                RXBuffer_3(BuffPtr) = buffer(position)
                BuffPtr = BuffPtr + 1
                If BuffPtr = 28 Then
                    StartDetect = 0
                    GotData_3 = True  ' buffer full so get the data


                    Exit For
                End If
            Else

                'process start sequence
                Select Case StartDetect
                    Case 0

                        'start of character detection, wait for 0x42
                        'reset buffer pointer back to start
                        BuffPtr = 0
                        If (buffer(position) = 66) Then
                            StartDetect = 1
                        End If

                    Case 1

                        StartDetect = 0
                        If (buffer(position) = 77) Then
                            StartDetect = 2
                        End If

                    Case 2

                        StartDetect = 0
                        If (buffer(position) = 0) Then
                            StartDetect = 3
                        End If

                    Case 3

                        StartDetect = 0
                        If (buffer(position) = 28) Then
                            StartDetect = 4
                        End If

                End Select
            End If
        Next position

        Exit Sub

BuffError:

    End Sub

#End Region


    ''' <summary>
    ''' Show zeros if there is no data being collected
    ''' </summary>
    Sub ShowZerosforS4()

        On Error Resume Next

        ' As for sensor 3, only the value buttons are reset here.
        DataDisplay_S4.ButPM1.Text = "0"
        DataDisplay_S4.ButPm25.Text = "0"
        DataDisplay_S4.ButPM10.Text = "0"

        DataDisplay_S4.ButAM1.Text = "0"
        DataDisplay_S4.ButAM25.Text = "0"
        DataDisplay_S4.ButAM10.Text = "0"

        DataDisplay_S4.ButRaw03.Text = "0"
        DataDisplay_S4.ButRaw05.Text = "0"
        DataDisplay_S4.ButRaw1.Text = "0"
        DataDisplay_S4.ButRaw25.Text = "0"
        DataDisplay_S4.ButRaw5.Text = "0"
        DataDisplay_S4.ButRaw10.Text = "0"
    End Sub

    ''' <summary>
    ''' Get serial 4 data 
    ''' </summary>
    ''' <returns></returns>
    Function GETSerial_4Data() As Integer

        ' Performs the same two-byte big-endian read as GETSerial_3Data, moving BuffPtr_4 forward
        ' by two and adding both bytes to CalcCheckSum_4.
        On Error Resume Next

        'Get next byte
        InputHigh_4 = RXBuffer_4(BuffPtr_4)
        BuffPtr_4 += 1
        InputLow_4 = RXBuffer_4(BuffPtr_4)
        BuffPtr_4 += 1

        'add up total
        CalcCheckSum_4 = CalcCheckSum_4 + InputLow_4 + InputHigh_4
        Return (InputHigh_4 * 256) + InputLow_4

    End Function


End Class
