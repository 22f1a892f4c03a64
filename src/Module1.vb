''' <summary>
''' Holds the state shared by four numbered sensor channels. Each channel has its own COM port name,
''' baud rate, open flags, PM2.5 and PM10 sample arrays, extremes, counters and AQI results. For
''' each channel, CalcPM25_AQI_n or CalcPM10_AQI_n caps a reading, picks one of seven bands,
''' interpolates an AQI value inside it and stores the band number. It then hands that band to
''' SetValues_n with the DO_25 or DO_10 tag, so the matching colour and warning fields are filled.
''' SaveSensorDataSn writes a channel's header values and its first LogDataCount_n sample pairs to a
''' text file named from the current date and time under AppPath, and Convert2Text turns a number
''' into text with a decimal point.
''' </summary>
Module Module1

#Region "Data Capture Allocation"

#Region "DataCapture Module"


    Public SPARE1 As Integer
    Public SPARE2 As Integer
    Public SPARE3 As Integer
    Public SPARE4 As Integer
    Public SPARE5 As Integer
    Public SPARE6 As Integer
    Public SPARE7 As Integer
    Public SPARE8 As Integer
    Public SPARE9 As Integer
    ''' <summary>
    ''' Arrays declared with MaxHist get an upper bound of MaxHist, so each holds 26001 entries,
    ''' indices 0 to 26000.
    ''' </summary>
    Public Const MaxHist As Integer = 26000
    ''' <summary>
    ''' Every file path in this module is built by appending to this value, which is why it ends in
    ''' a backslash; both the LED images and the DATA_ folders are resolved from it.
    ''' </summary>
    Public AppPath As String = My.Application.Info.DirectoryPath & "\"


    ''' <summary>
    ''' Per-channel extremes of the readings. SaveSensorDataSn writes them as header lines seven to
    ''' ten, in the order minimum PM2.5, maximum PM2.5, minimum PM10, maximum PM10.
    ''' </summary>
    Public MaxPM10_1 As Integer
    Public MaxPM25_1 As Integer
    Public MinPM10_1 As Integer
    Public MinPM25_1 As Integer
    Public MaxPM10_2 As Integer
    Public MaxPM25_2 As Integer
    Public MinPM10_2 As Integer
    Public MinPM25_2 As Integer
    Public MaxPM10_3 As Integer
    Public MaxPM25_3 As Integer
    Public MinPM10_3 As Integer
    Public MinPM25_3 As Integer
    Public MaxPM10_4 As Integer
    Public MaxPM25_4 As Integer
    Public MinPM10_4 As Integer
    Public MinPM25_4 As Integer
#End Region
#Region "AQI Graph Top/Left"
    Public AQILtAvgTop As Integer
    Public AQILtAvgLeft As Integer

#End Region
#End Region
#Region "COM Port Allocation"

#Region "Setup COM"
    Public SetComWidth As Integer
    Public SetComTop As Integer
    Public SetComLeft As Integer
    Public SetComHeight As Integer


#End Region


    ''' <summary>
    ''' Port names for the four channels, paired by suffix with the CBaud_n rates and Port_n_open
    ''' flags declared further down.
    ''' </summary>
    Public Cport_1 As String
    Public Cport_2 As String
    Public Cport_3 As String
    Public Cport_4 As String

#End Region

#Region "Sensor Page Start"

#Region "Settings Page Start/Top etc"
    Public SettingWidth As Integer
    Public SettingTop As Integer
    Public SettingLeft As Integer
    Public SettingHeight As Integer

#End Region

#Region "Data Window 1 Start/Top etc"
    Public DataWidth1 As Integer
    Public DataTop1 As Integer
    Public DataLeft1 As Integer
    Public DataHeight1 As Integer

#End Region

#Region "Data Window 2 Start/Top etc"
    Public DataWidth2 As Integer
    Public DataTop2 As Integer
    Public DataLeft2 As Integer
    Public DataHeight2 As Integer

#End Region

#Region "Data Window 3 Start/Top etc"
    Public DataWidth3 As Integer
    Public DataTop3 As Integer
    Public DataLeft3 As Integer
    Public DataHeight3 As Integer

#End Region

#Region "Data Window 4 Start/Top etc"
    Public DataWidth4 As Integer
    Public DataTop4 As Integer
    Public DataLeft4 As Integer
    Public DataHeight4 As Integer

#End Region

#End Region

#Region "Main Page Start"

    Public MainLeft As Integer
    Public MainWidth As Integer
    Public MainTop As Integer
    Public MainHeight As Integer
    Public SetupLoading As Boolean

#Region "Main LED Colour Page Start"


    ''' <summary>
    ''' These images load when the module is first used. A missing image file makes that first
    ''' access fail with a TypeInitializationException. Each file is read through managed file I/O
    ''' (a stream the image keeps open while it exists), so the path resolves like the program's
    ''' other files.
    ''' </summary>
    Public LED_RXON As Image = Image.FromStream(IO.File.OpenRead(AppPath & "Images\LEDGreen.png"))
    Public LED_RXOFF As Image = Image.FromStream(IO.File.OpenRead(AppPath & "Images\LEDclr.png"))
    Public LED_RXRED As Image = Image.FromStream(IO.File.OpenRead(AppPath & "Images\LEDRed.png"))

#Region "VARS"
    ''' <summary>
    ''' Latest AQI value for channel 1, written only by the Calc routines; a negative reading
    ''' matches no band, so the previous value stays.
    ''' </summary>
    Public AQI25_NOW_1 As Double
    Public AQI10_NOW_1 As Double

    ''' <summary>
    ''' Band number 1 to 7 chosen by the Calc routines, 0 until the first reading that falls in a
    ''' band; this is the value passed to SetValues_1.
    ''' </summary>
    Public AQI25_Level_1 As Integer
    Public AQI10_Level_1 As Integer

    ''' <summary>
    ''' SetValues_n writes the same band colour into the _COLOUR_, TextColour_ and GraphLNColour_
    ''' fields, so after each call the three hold equal values.
    ''' </summary>
    Public AQI25_COLOUR_1 As Color

    Public AQI25TextColour_1 As Color
    Public AQI25GraphLNColour_1 As Color
    Public AQI10_COLOUR_1 As Color
    Public AQI10TextColour_1 As Color
    Public AQI10GraphLNColour_1 As Color

    ''' <summary>
    ''' Band label written by SetValues_1 together with the colours; Nothing until its first call.
    ''' </summary>
    Public AQI25Warning_1 As String
    Public AQI10Warning_1 As String
    ''' <summary>
    ''' Colour for text drawn on the band colour: black for bands 1 to 3, white above. Among the
    ''' routines here only SetValues_1 sets these.
    ''' </summary>
    Public AQI25_FG_1 As Color
    Public AQI10_FG_1 As Color

    Public AQI25_NOW_2 As Double
    Public AQI10_NOW_2 As Double

    Public AQI25_Level_2 As Integer
    Public AQI10_Level_2 As Integer

    Public AQI25_COLOUR_2 As Color

    Public AQI25TextColour_2 As Color
    Public AQI25GraphLNColour_2 As Color
    Public AQI10_COLOUR_2 As Color
    Public AQI10TextColour_2 As Color
    Public AQI10GraphLNColour_2 As Color

    Public AQI25Warning_2 As String
    Public AQI10Warning_2 As String
    Public AQI25_FG_2 As Color
    Public AQI10_FG_2 As Color

    Public AQI25_NOW_3 As Double
    Public AQI10_NOW_3 As Double

    Public AQI25_Level_3 As Integer
    Public AQI10_Level_3 As Integer

    Public AQI25_COLOUR_3 As Color

    Public AQI25TextColour_3 As Color
    Public AQI25GraphLNColour_3 As Color
    Public AQI10_COLOUR_3 As Color
    Public AQI10TextColour_3 As Color
    Public AQI10GraphLNColour_3 As Color

    Public AQI25Warning_3 As String
    Public AQI10Warning_3 As String
    Public AQI25_FG_3 As Color
    Public AQI10_FG_3 As Color

    Public AQI25_NOW_4 As Double
    Public AQI10_NOW_4 As Double

    Public AQI25_Level_4 As Integer
    Public AQI10_Level_4 As Integer

    Public AQI25_COLOUR_4 As Color

    Public AQI25TextColour_4 As Color
    Public AQI25GraphLNColour_4 As Color
    Public AQI10_COLOUR_4 As Color
    Public AQI10TextColour_4 As Color
    Public AQI10GraphLNColour_4 As Color

    Public AQI25Warning_4 As String
    Public AQI10Warning_4 As String
    Public AQI25_FG_4 As Color
    Public AQI10_FG_4 As Color
#End Region
#End Region

    ' **********************   Open/Closed    ******************************
    Public Setupopen As Boolean = False
    Public SaveSensorOpen As Boolean = False

#End Region
#Region "Data"

    Public DataON As Boolean = False
    ''' <summary>
    ''' Number of valid entries at the front of DataPM25_n and DataPM10_n. SaveSensorDataSn writes
    ''' indices 0 to this count minus one, so it must stay at most MaxHist + 1 (26001), or the save
    ''' reads past the array and ends in its error handler.
    ''' </summary>
    Public LogDataCount_1 As Integer = 0
    Public LogDataCount_2 As Integer = 0
    Public LogDataCount_3 As Integer = 0
    Public LogDataCount_4 As Integer = 0

#Region "Graph AQI Counter"

#Region "Live Minutes/Seconds "
    Public MinutesRunningS1 As Long = 0
    Public MinutesRunningS2 As Long = 0
    Public MinutesRunningS3 As Long = 0
    Public MinutesRunningS4 As Long = 0
    Public SecondsCountS1 As Integer = 0
    Public SecondsCountS2 As Integer = 0
    Public SecondsCountS3 As Integer = 0
    Public SecondsCountS4 As Integer = 0

#End Region

#Region "LT Minutes/Seconds "
    ''' <summary>
    ''' Long-term PM totals and sample counts per channel, held as Long; ResetLTAQI sets all twelve
    ''' of them to zero together.
    ''' </summary>
    Public Sensor1LTP25 As Long
    Public Sensor1LTP10 As Long
    Public Sensor2LTP25 As Long
    Public Sensor2LTP10 As Long
    Public Sensor3LTP25 As Long
    Public Sensor3LTP10 As Long
    Public Sensor4LTP25 As Long
    Public Sensor4LTP10 As Long
    Public Sensor1LTcount As Long = 0
    Public Sensor2LTcount As Long = 0
    Public Sensor3LTcount As Long = 0
    Public Sensor4LTcount As Long = 0
    ''' <summary>
    ''' Clears the sample counts and the PM2.5 and PM10 totals of all four long-term averages.
    ''' </summary>
    Public Sub ResetLTAQI()
        On Error Resume Next
        Sensor1LTcount = 0
        Sensor2LTcount = 0
        Sensor3LTcount = 0
        Sensor4LTcount = 0
        Sensor1LTP25 = 0
        Sensor2LTP25 = 0
        Sensor3LTP25 = 0
        Sensor4LTP25 = 0
        Sensor1LTP10 = 0
        Sensor2LTP10 = 0
        Sensor3LTP10 = 0
        Sensor4LTP10 = 0
    End Sub
#End Region
    ''' <summary>
    ''' The Calc routines skip all work while this is True and AQI_LT_Open is False; with either
    ''' flag in the other state they run.
    ''' </summary>
    Public CalcLongTermAQI As Boolean = False
#End Region
#Region "File Save allocation"
    Public AutoSaveCount_1 As Integer = 0
    Public AutoSaveCount_2 As Integer = 0
    Public AutoSaveCount_3 As Integer = 0
    Public AutoSaveCount_4 As Integer = 0
    Public Minutecounter_1 As Integer = 0
    Public Minutecounter_2 As Integer = 0
    Public Minutecounter_3 As Integer = 0
    Public Minutecounter_4 As Integer = 0
    Public ClearGraph_Save As Boolean = False
    Public Auto_Save As Boolean = False
    Public SaveEveryX As Integer = 1
    ''' <summary>
    ''' Date_Start_n and LOG_Start_n become header lines three and four of the saved file; they
    ''' start empty, so a save made before they are set writes blank lines there.
    ''' </summary>
    Public LOG_Start_1 As String = ""
    Public LOG_Start_2 As String = ""
    Public LOG_Start_3 As String = ""
    Public LOG_Start_4 As String = ""
    Public Date_Start_1 As String = ""
    Public Date_Start_2 As String = ""
    Public Date_Start_3 As String = ""
    Public Date_Start_4 As String = ""
#Region "Data allocation "

    ''' <summary>
    ''' Sample history: index i of DataPM25_n and of DataPM10_n form one reading pair, and the save
    ''' routines write the two together as "p25,p10".
    ''' </summary>
    Public DataPM25_1(MaxHist) As Integer
    Public DataPM10_1(MaxHist) As Integer
    Public DataPM25_2(MaxHist) As Integer
    Public DataPM10_2(MaxHist) As Integer
    Public DataPM25_3(MaxHist) As Integer
    Public DataPM10_3(MaxHist) As Integer
    Public DataPM25_4(MaxHist) As Integer
    Public DataPM10_4(MaxHist) As Integer

#End Region

    Public ZeroSensors234 As Boolean = False


#Region "Do 10/25 Allocation"
    ''' <summary>
    ''' Tags passed as the second argument of SetValues_n to pick the PM2.5 or PM10 field group.
    ''' Only their being different matters: SetValues_n tests DO_25 first, so equal values would
    ''' send every call to the PM2.5 group.
    ''' </summary>
    Public DO_25 As Integer = 10
    Public DO_10 As Integer = 13
#End Region

#End Region

    ' **********************   Measurment Select    ******************************

    Public DustSampleRate As Integer = 0

    '*************** Open COM Ports????

    Public Port_1_open As Boolean = False
    Public Port_2_open As Boolean = False
    Public Port_3_open As Boolean = False
    Public Port_4_open As Boolean = False

    ''' <summary>
    ''' Starting rate for each channel's port until another value is stored.
    ''' </summary>
    Public CBaud_1 As Integer = 9600
    Public CBaud_2 As Integer = 9600
    Public CBaud_3 As Integer = 9600
    Public CBaud_4 As Integer = 9600

    Public DataDisplay_1_Open As Boolean = False
    Public DataDisplay_2_Open As Boolean = False
    Public DataDisplay_3_Open As Boolean = False
    Public DataDisplay_4_Open As Boolean = False

    ''' <summary>
    ''' Read by every Calc routine together with CalcLongTermAQI to decide whether to skip the
    ''' calculation.
    ''' </summary>
    Public AQI_LT_Open As Boolean = False

    Public COMMWinOpen As Boolean = False
#Region "Data Capture AQI Calcs"


#Region "AQI25"

    ''' <summary>
    ''' Converts a PM2.5 reading for channel 1 into AQI25_NOW_1 by linear interpolation inside its
    ''' band, and stores the band in AQI25_Level_1. For example, 20 falls in 13 To 35 and gives 50 /
    ''' 23.5 * 8 + 50 = 67.02, band 2.
    ''' </summary>
    Public Sub CalcPM25_AQI_1(ByVal PM25 As Integer)

        ' The nested If exits only when CalcLongTermAQI is True and AQI_LT_Open is False; every
        ' other combination carries on.
        If AQI_LT_Open = False Then If CalcLongTermAQI = True Then Exit Sub

        ' Caps high readings so they land in the top band: 600 is treated as 500 and gives 100 /
        ' 150 * 149.5 + 400 = 499.67. Negative readings are not raised and fall through every
        ' case.
        If PM25 > 500 Then PM25 = 500
        ' The cases are whole-number ranges from 0 to 500 with no gaps between them, so any
        ' reading from 0 to the cap matches exactly one. Edge values traced through the formulas:
        ' 12 gives 50, 13 gives 52.13, 35 gives 98.94, 36 gives 101.25, 150 gives 199.74 and 151
        ' gives 200.5.
        Select Case PM25
            Case 0 To 12
                'Level One Good
                AQI25_NOW_1 = 50 / 12 * (PM25 - 0) + 0
                AQI25_Level_1 = 1
            Case 13 To 35
                'Level Two Moderate
                AQI25_NOW_1 = 50 / 23.5 * (PM25 - 12) + 50
                AQI25_Level_1 = 2
            Case 36 To 55
                'Level Three Unhealthy for Sesnstive Groups
                AQI25_NOW_1 = 2.5 * (PM25 - 35.5) + 100
                AQI25_Level_1 = 3
            Case 56 To 150
                'Level Four Unhealthy
                AQI25_NOW_1 = 50 / 95 * (PM25 - 55.5) + 150
                AQI25_Level_1 = 4
            Case 151 To 250
                'Level Five Very Unhealthy
                AQI25_NOW_1 = 1 * (PM25 - 150.5) + 200
                AQI25_Level_1 = 5
            Case 251 To 350
                'Level Six - Hazardous 
                AQI25_NOW_1 = 1 * (PM25 - 250.5) + 300
                AQI25_Level_1 = 6
            Case 351 To 500
                'Level Seven - Hazardous 
                AQI25_NOW_1 = 100 / 150 * (PM25 - 350.5) + 400
                AQI25_Level_1 = 7
        End Select
        ' Runs whether or not a case matched, so an unmatched reading repaints with the band left
        ' from the previous call. Before any match that band is 0, which SetValues_1 turns into an
        ' empty colour and empty text.
        SetValues_1(AQI25_Level_1, DO_25)
    End Sub
    ''' <summary>
    ''' Same bands and formulas as CalcPM25_AQI_1, writing the channel 2 fields and passing the band
    ''' to SetValues_2.
    ''' </summary>
    Public Sub CalcPM25_AQI_2(ByVal PM25 As Integer)

        If AQI_LT_Open = False Then If CalcLongTermAQI = True Then Exit Sub

        If PM25 > 500 Then PM25 = 500
        Select Case PM25
            Case 0 To 12
                'Level One Good
                AQI25_NOW_2 = 50 / 12 * (PM25 - 0) + 0
                AQI25_Level_2 = 1
            Case 13 To 35
                'Level Two Moderate
                AQI25_NOW_2 = 50 / 23.5 * (PM25 - 12) + 50
                AQI25_Level_2 = 2
            Case 36 To 55
                'Level Three Unhealthy for Sesnstive Groups
                AQI25_NOW_2 = 2.5 * (PM25 - 35.5) + 100
                AQI25_Level_2 = 3
            Case 56 To 150
                'Level Four Unhealthy
                AQI25_NOW_2 = 50 / 95 * (PM25 - 55.5) + 150
                AQI25_Level_2 = 4
            Case 151 To 250
                'Level Five Very Unhealthy
                AQI25_NOW_2 = 1 * (PM25 - 150.5) + 200
                AQI25_Level_2 = 5
            Case 251 To 350
                'Level Six - Hazardous 
                AQI25_NOW_2 = 1 * (PM25 - 250.5) + 300
                AQI25_Level_2 = 6
            Case 351 To 500
                'Level Seven - Hazardous 
                AQI25_NOW_2 = 100 / 150 * (PM25 - 350.5) + 400
                AQI25_Level_2 = 7
        End Select
        SetValues_2(AQI25_Level_2, DO_25)
    End Sub
    ''' <summary>
    ''' Same bands and formulas as CalcPM25_AQI_1, writing the channel 3 fields and passing the band
    ''' to SetValues_3.
    ''' </summary>
    Public Sub CalcPM25_AQI_3(ByVal PM25 As Integer)

        If AQI_LT_Open = False Then If CalcLongTermAQI = True Then Exit Sub

        If PM25 > 500 Then PM25 = 500
        Select Case PM25
            Case 0 To 12
                'Level One Good
                AQI25_NOW_3 = 50 / 12 * (PM25 - 0) + 0
                AQI25_Level_3 = 1
            Case 13 To 35
                'Level Two Moderate
                AQI25_NOW_3 = 50 / 23.5 * (PM25 - 12) + 50
                AQI25_Level_3 = 2
            Case 36 To 55
                'Level Three Unhealthy for Sesnstive Groups
                AQI25_NOW_3 = 2.5 * (PM25 - 35.5) + 100
                AQI25_Level_3 = 3
            Case 56 To 150
                'Level Four Unhealthy
                AQI25_NOW_3 = 50 / 95 * (PM25 - 55.5) + 150
                AQI25_Level_3 = 4
            Case 151 To 250
                'Level Five Very Unhealthy
                AQI25_NOW_3 = 1 * (PM25 - 150.5) + 200
                AQI25_Level_3 = 5
            Case 251 To 350
                'Level Six - Hazardous 
                AQI25_NOW_3 = 1 * (PM25 - 250.5) + 300
                AQI25_Level_3 = 6
            Case 351 To 500
                'Level Seven - Hazardous 
                AQI25_NOW_3 = 100 / 150 * (PM25 - 350.5) + 400
                AQI25_Level_3 = 7
        End Select
        SetValues_3(AQI25_Level_3, DO_25)
    End Sub

    ''' <summary>
    ''' Same bands and formulas as CalcPM25_AQI_1, writing the channel 4 fields and passing the band
    ''' to SetValues_4.
    ''' </summary>
    Public Sub CalcPM25_AQI_4(ByVal PM25 As Integer)

        If AQI_LT_Open = False Then If CalcLongTermAQI = True Then Exit Sub

        If PM25 > 500 Then PM25 = 500
        Select Case PM25
            Case 0 To 12
                'Level One Good
                AQI25_NOW_4 = 50 / 12 * (PM25 - 0) + 0
                AQI25_Level_4 = 1
            Case 13 To 35
                'Level Two Moderate
                AQI25_NOW_4 = 50 / 23.5 * (PM25 - 12) + 50
                AQI25_Level_4 = 2
            Case 36 To 55
                'Level Three Unhealthy for Sesnstive Groups
                AQI25_NOW_4 = 2.5 * (PM25 - 35.5) + 100
                AQI25_Level_4 = 3
            Case 56 To 150
                'Level Four Unhealthy
                AQI25_NOW_4 = 50 / 95 * (PM25 - 55.5) + 150
                AQI25_Level_4 = 4
            Case 151 To 250
                'Level Five Very Unhealthy
                AQI25_NOW_4 = 1 * (PM25 - 150.5) + 200
                AQI25_Level_4 = 5
            Case 251 To 350
                'Level Six - Hazardous 
                AQI25_NOW_4 = 1 * (PM25 - 250.5) + 300
                AQI25_Level_4 = 6
            Case 351 To 500
                'Level Seven - Hazardous 
                AQI25_NOW_4 = 100 / 150 * (PM25 - 350.5) + 400
                AQI25_Level_4 = 7
        End Select
        SetValues_4(AQI25_Level_4, DO_25)
    End Sub


#End Region

#Region "AQI10"

    ''' <summary>
    ''' Converts a PM10 reading for channel 1 the way CalcPM25_AQI_1 does for PM2.5, but with PM10
    ''' bands. For example, 100 falls in 56 To 155 and gives 0.5 * 45 + 50 = 72.5, band 2.
    ''' </summary>
    Public Sub CalcPM10_AQI_1(ByVal PM10 As Integer)

        If AQI_LT_Open = False Then If CalcLongTermAQI = True Then Exit Sub

        ' Caps at 605, which gives 1 * 100 + 400 = 500, the top of band 7; negative readings are
        ' left as they are and match no case.
        If PM10 > 605 Then PM10 = 605
        ' Each band ends exactly on the next band's base value: 155 gives 100, and 425 gives 100 /
        ' 70 * 70 + 200 = 300. The first reading of a band sits just above that base: 56 gives
        ' 50.5, 356 gives 201.43, 426 gives 301.25.
        Select Case PM10
            Case 0 To 55
                'Level One Good
                AQI10_NOW_1 = 50 / 55 * (PM10 - 0) + 0
                AQI10_Level_1 = 1
            Case 56 To 155
                'Level Two Moderate
                AQI10_NOW_1 = 0.5 * (PM10 - 55) + 50
                AQI10_Level_1 = 2
            Case 156 To 255
                'Level Three Unhealthy for Sesnstive Groups
                AQI10_NOW_1 = 0.5 * (PM10 - 155) + 100
                AQI10_Level_1 = 3
            Case 256 To 355
                'Level Four Unhealthy
                AQI10_NOW_1 = 0.5 * (PM10 - 255) + 150
                AQI10_Level_1 = 4
            Case 356 To 425
                'Level Five Very Unhealthy
                AQI10_NOW_1 = 100 / 70 * (PM10 - 355) + 200
                AQI10_Level_1 = 5
            Case 426 To 505
                'Level Six - Hazardous 
                AQI10_NOW_1 = 1.25 * (PM10 - 425) + 300
                AQI10_Level_1 = 6
            Case 506 To 605
                'Level Seven - Hazardous 
                AQI10_NOW_1 = 1 * (PM10 - 505) + 400
                AQI10_Level_1 = 7
        End Select
        ' Passing DO_10 routes the band into the AQI10 fields of channel 1; as with PM2.5, this
        ' runs even when no case matched.
        SetValues_1(AQI10_Level_1, DO_10)
    End Sub
    ''' <summary>
    ''' Same PM10 bands and formulas as CalcPM10_AQI_1, for the channel 2 fields and SetValues_2.
    ''' </summary>
    Public Sub CalcPM10_AQI_2(ByVal PM10 As Integer)

        If AQI_LT_Open = False Then If CalcLongTermAQI = True Then Exit Sub

        If PM10 > 605 Then PM10 = 605
        Select Case PM10
            Case 0 To 55
                'Level One Good
                AQI10_NOW_2 = 50 / 55 * (PM10 - 0) + 0
                AQI10_Level_2 = 1
            Case 56 To 155
                'Level Two Moderate
                AQI10_NOW_2 = 0.5 * (PM10 - 55) + 50
                AQI10_Level_2 = 2
            Case 156 To 255
                'Level Three Unhealthy for Sesnstive Groups
                AQI10_NOW_2 = 0.5 * (PM10 - 155) + 100
                AQI10_Level_2 = 3
            Case 256 To 355
                'Level Four Unhealthy
                AQI10_NOW_2 = 0.5 * (PM10 - 255) + 150
                AQI10_Level_2 = 4
            Case 356 To 425
                'Level Five Very Unhealthy
                AQI10_NOW_2 = 100 / 70 * (PM10 - 355) + 200
                AQI10_Level_2 = 5
            Case 426 To 505
                'Level Six - Hazardous 
                AQI10_NOW_2 = 1.25 * (PM10 - 425) + 300
                AQI10_Level_2 = 6
            Case 506 To 605
                'Level Seven - Hazardous 
                AQI10_NOW_2 = 1 * (PM10 - 505) + 400
                AQI10_Level_2 = 7
        End Select
        SetValues_2(AQI10_Level_2, DO_10)
    End Sub
    ''' <summary>
    ''' Same PM10 bands and formulas as CalcPM10_AQI_1, for the channel 3 fields and SetValues_3.
    ''' </summary>
    Public Sub CalcPM10_AQI_3(ByVal PM10 As Integer)

        If AQI_LT_Open = False Then If CalcLongTermAQI = True Then Exit Sub

        If PM10 > 605 Then PM10 = 605
        Select Case PM10
            Case 0 To 55
                'Level One Good
                AQI10_NOW_3 = 50 / 55 * (PM10 - 0) + 0
                AQI10_Level_3 = 1
            Case 56 To 155
                'Level Two Moderate
                AQI10_NOW_3 = 0.5 * (PM10 - 55) + 50
                AQI10_Level_3 = 2
            Case 156 To 255
                'Level Three Unhealthy for Sesnstive Groups
                AQI10_NOW_3 = 0.5 * (PM10 - 155) + 100
                AQI10_Level_3 = 3
            Case 256 To 355
                'Level Four Unhealthy
                AQI10_NOW_3 = 0.5 * (PM10 - 255) + 150
                AQI10_Level_3 = 4
            Case 356 To 425
                'Level Five Very Unhealthy
                AQI10_NOW_3 = 100 / 70 * (PM10 - 355) + 200
                AQI10_Level_3 = 5
            Case 426 To 505
                'Level Six - Hazardous 
                AQI10_NOW_3 = 1.25 * (PM10 - 425) + 300
                AQI10_Level_3 = 6
            Case 506 To 605
                'Level Seven - Hazardous 
                AQI10_NOW_3 = 1 * (PM10 - 505) + 400
                AQI10_Level_3 = 7
        End Select
        SetValues_3(AQI10_Level_3, DO_10)
    End Sub
    ''' <summary>
    ''' Same PM10 bands and formulas as CalcPM10_AQI_1, for the channel 4 fields and SetValues_4.
    ''' </summary>
    Public Sub CalcPM10_AQI_4(ByVal PM10 As Integer)

        If AQI_LT_Open = False Then If CalcLongTermAQI = True Then Exit Sub

        If PM10 > 605 Then PM10 = 605
        Select Case PM10
            Case 0 To 55
                'Level One Good
                AQI10_NOW_4 = 50 / 55 * (PM10 - 0) + 0
                AQI10_Level_4 = 1
            Case 56 To 155
                'Level Two Moderate
                AQI10_NOW_4 = 0.5 * (PM10 - 55) + 50
                AQI10_Level_4 = 2
            Case 156 To 255
                'Level Three Unhealthy for Sesnstive Groups
                AQI10_NOW_4 = 0.5 * (PM10 - 155) + 100
                AQI10_Level_4 = 3
            Case 256 To 355
                'Level Four Unhealthy
                AQI10_NOW_4 = 0.5 * (PM10 - 255) + 150
                AQI10_Level_4 = 4
            Case 356 To 425
                'Level Five Very Unhealthy
                AQI10_NOW_4 = 100 / 70 * (PM10 - 355) + 200
                AQI10_Level_4 = 5
            Case 426 To 505
                'Level Six - Hazardous 
                AQI10_NOW_4 = 1.25 * (PM10 - 425) + 300
                AQI10_Level_4 = 6
            Case 506 To 605
                'Level Seven - Hazardous 
                AQI10_NOW_4 = 1 * (PM10 - 505) + 400
                AQI10_Level_4 = 7
        End Select
        SetValues_4(AQI10_Level_4, DO_10)
    End Sub

#End Region

#End Region

    ''' <summary>
    ''' Maps a band number to a background colour, a font colour and a warning word, then stores
    ''' them in channel 1's PM2.5 or PM10 group according to ThisPMVal. Bands 6 and 7 share DarkRed
    ''' and differ only in their text.
    ''' </summary>
    Public Sub SetValues_1(ByVal ThisLevel As Integer, ByVal ThisPMVal As Integer)

        Dim AQI_NOW_COLOUR As Color
        Dim AQI_FONT_COLOUR As Color
        Dim WarningText As String = ""
        ' A band outside 1 to 7 matches no case, so the default empty Color and the empty string
        ' are what get stored.
        Select Case ThisLevel
            Case 1
                AQI_NOW_COLOUR = Color.LawnGreen
                AQI_FONT_COLOUR = Color.Black
                WarningText = "Good"
            Case 2
                AQI_NOW_COLOUR = Color.Yellow
                AQI_FONT_COLOUR = Color.Black
                WarningText = "Moderate"
            Case 3
                AQI_NOW_COLOUR = Color.Orange
                AQI_FONT_COLOUR = Color.Black
                WarningText = "Sensitive"
            Case 4
                AQI_NOW_COLOUR = Color.Red
                AQI_FONT_COLOUR = Color.White
                WarningText = "Unhealthy"
            Case 5
                AQI_NOW_COLOUR = Color.Purple
                AQI_FONT_COLOUR = Color.White
                WarningText = "BAD"
            Case 6
                AQI_NOW_COLOUR = Color.DarkRed
                AQI_FONT_COLOUR = Color.White
                WarningText = "Hazardous"
            Case 7
                AQI_NOW_COLOUR = Color.DarkRed
                AQI_FONT_COLOUR = Color.White
                WarningText = "Very Hazardous"
        End Select

        ' ThisPMVal is compared with the DO_25 and DO_10 tags; any other value stores nothing at
        ' all.
        If ThisPMVal = DO_25 Then
            AQI25_COLOUR_1 = AQI_NOW_COLOUR
            AQI25Warning_1 = WarningText
            AQI25TextColour_1 = AQI_NOW_COLOUR
            AQI25GraphLNColour_1 = AQI_NOW_COLOUR
            AQI25_FG_1 = AQI_FONT_COLOUR
        ElseIf ThisPMVal = DO_10 Then
            AQI10_COLOUR_1 = AQI_NOW_COLOUR
            AQI10Warning_1 = WarningText
            AQI10TextColour_1 = AQI_NOW_COLOUR
            AQI10GraphLNColour_1 = AQI_NOW_COLOUR
            AQI10_FG_1 = AQI_FONT_COLOUR

        End If
    End Sub
    ''' <summary>
    ''' Same levels as SetValues_1, but no font colour is chosen: the _FG_2 fields are not written,
    ''' and level 7 reads "Hazardous+".
    ''' </summary>
    Public Sub SetValues_2(ByVal ThisLevel As Integer, ByVal ThisPMVal As Integer)

        Dim AQI_NOW_COLOUR As Color
        Dim WarningText As String = ""
        Select Case ThisLevel
            Case 1
                AQI_NOW_COLOUR = Color.LawnGreen
                WarningText = "Good"
            Case 2
                AQI_NOW_COLOUR = Color.Yellow
                WarningText = "Moderate"
            Case 3
                AQI_NOW_COLOUR = Color.Orange
                WarningText = "Sensitive"
            Case 4
                AQI_NOW_COLOUR = Color.Red
                WarningText = "Unhealthy"
            Case 5
                AQI_NOW_COLOUR = Color.Purple
                WarningText = "BAD"
            Case 6
                AQI_NOW_COLOUR = Color.DarkRed
                WarningText = "Hazardous"
            Case 7
                AQI_NOW_COLOUR = Color.DarkRed
                WarningText = "Hazardous+"
        End Select

        If ThisPMVal = DO_25 Then
            AQI25_COLOUR_2 = AQI_NOW_COLOUR
            AQI25Warning_2 = WarningText
            AQI25TextColour_2 = AQI_NOW_COLOUR
            AQI25GraphLNColour_2 = AQI_NOW_COLOUR
        ElseIf ThisPMVal = DO_10 Then
            AQI10_COLOUR_2 = AQI_NOW_COLOUR
            AQI10Warning_2 = WarningText
            AQI10TextColour_2 = AQI_NOW_COLOUR
            AQI10GraphLNColour_2 = AQI_NOW_COLOUR

        End If
    End Sub
    ''' <summary>
    ''' Same colour and text mapping as SetValues_2, storing into channel 3's fields.
    ''' </summary>
    Public Sub SetValues_3(ByVal ThisLevel As Integer, ByVal ThisPMVal As Integer)

        Dim AQI_NOW_COLOUR As Color
        Dim WarningText As String = ""
        Select Case ThisLevel
            Case 1
                AQI_NOW_COLOUR = Color.LawnGreen
                WarningText = "Good"
            Case 2
                AQI_NOW_COLOUR = Color.Yellow
                WarningText = "Moderate"
            Case 3
                AQI_NOW_COLOUR = Color.Orange
                WarningText = "Sensitive"
            Case 4
                AQI_NOW_COLOUR = Color.Red
                WarningText = "Unhealthy"
            Case 5
                AQI_NOW_COLOUR = Color.Purple
                WarningText = "BAD"
            Case 6
                AQI_NOW_COLOUR = Color.DarkRed
                WarningText = "Hazardous"
            Case 7
                AQI_NOW_COLOUR = Color.DarkRed
                WarningText = "Hazardous+"
        End Select

        If ThisPMVal = DO_25 Then
            AQI25_COLOUR_3 = AQI_NOW_COLOUR
            AQI25Warning_3 = WarningText
            AQI25TextColour_3 = AQI_NOW_COLOUR
            AQI25GraphLNColour_3 = AQI_NOW_COLOUR
        ElseIf ThisPMVal = DO_10 Then
            AQI10_COLOUR_3 = AQI_NOW_COLOUR
            AQI10Warning_3 = WarningText
            AQI10TextColour_3 = AQI_NOW_COLOUR
            AQI10GraphLNColour_3 = AQI_NOW_COLOUR

        End If
    End Sub
    ''' <summary>
    ''' Same colour and text mapping as SetValues_2, storing into channel 4's fields.
    ''' </summary>
    Public Sub SetValues_4(ByVal ThisLevel As Integer, ByVal ThisPMVal As Integer)

        Dim AQI_NOW_COLOUR As Color
        Dim WarningText As String = ""
        Select Case ThisLevel
            Case 1
                AQI_NOW_COLOUR = Color.LawnGreen
                WarningText = "Good"
            Case 2
                AQI_NOW_COLOUR = Color.Yellow
                WarningText = "Moderate"
            Case 3
                AQI_NOW_COLOUR = Color.Orange
                WarningText = "Sensitive"
            Case 4
                AQI_NOW_COLOUR = Color.Red
                WarningText = "Unhealthy"
            Case 5
                AQI_NOW_COLOUR = Color.Purple
                WarningText = "BAD"
            Case 6
                AQI_NOW_COLOUR = Color.DarkRed
                WarningText = "Hazardous"
            Case 7
                AQI_NOW_COLOUR = Color.DarkRed
                WarningText = "Hazardous+"
        End Select

        If ThisPMVal = DO_25 Then
            AQI25_COLOUR_4 = AQI_NOW_COLOUR
            AQI25Warning_4 = WarningText
            AQI25TextColour_4 = AQI_NOW_COLOUR
            AQI25GraphLNColour_4 = AQI_NOW_COLOUR
        ElseIf ThisPMVal = DO_10 Then
            AQI10_COLOUR_4 = AQI_NOW_COLOUR
            AQI10Warning_4 = WarningText
            AQI10TextColour_4 = AQI_NOW_COLOUR
            AQI10GraphLNColour_4 = AQI_NOW_COLOUR

        End If
    End Sub

#End Region

    ''' <summary>
    ''' Writes channel 1's log to a new text file and returns True; on any error it shows a message
    ''' and returns the default False. The file holds ten header lines: the "Sensor 1" label,
    ''' DustSampleRate, Date_Start_1, LOG_Start_1, the save date and time, then the four extremes.
    ''' The samples follow, packed up to four pairs to a line.
    ''' </summary>
    Public Function SaveSensorDataS1() As Boolean
        On Error GoTo SaveDataErr_1
        Dim H As String
        Dim M As String
        Dim S As String

        Dim file As System.IO.StreamWriter
        Dim Fn As String
        Dim savedat As String
        Dim save_pt As String
        Dim Date_This As String
        Dim Time_This As String
        Dim i As Integer

        ' ToShortDateString follows the current culture. The Mid calls below read characters 1-2,
        ' 4-5 and 7-10, so a 9-character result gets one leading zero to bring it to that
        ' 10-character layout.
        Date_This = Now.ToShortDateString
        ' The Date from TimeOfDay is converted to a String on assignment, and that text becomes
        ' header line six.
        Time_This = TimeOfDay
        If Len(Date_This) = 9 Then Date_This = "0" & Date_This
        ' Hour, minute and second are each padded to two digits, so 9:05:07 gives "09", "05" and
        ' "07", and the parts of the file name keep a fixed width.
        H = TimeOfDay.Hour
        M = TimeOfDay.Minute
        S = TimeOfDay.Second
        If Len(H) < 2 Then H = "0" & H
        If Len(M) < 2 Then M = "0" & M
        If Len(S) < 2 Then S = "0" & S

        ' Take a padded date whose fields at positions 1-2, 4-5 and 7-10 are AA, BB and CCCC. A
        ' save at 09:05:07 is then named M_BB_AA_at_09_05_07S1.txt inside the folder DATA_CCCC.
        ' Two saves of the same channel within one second produce the same name.
        Fn = "M_" & Mid(Date_This, 4, 2) & "_" & Mid(Date_This, 1, 2) & "_at_" & H & "_" & M & "_" & S & "S1.txt"
        save_pt = "DATA_" & Mid(Date_This, 7, 4) & "\"

        ' MkDir raises an error when the folder already exists. Errors are ignored for that one
        ' call, and the error handler is restored right after. The folder is made under AppPath,
        ' where the file is opened, and named without the trailing backslash, which Mono would
        ' keep as part of the name.
        On Error Resume Next
        MkDir(AppPath & Left(save_pt, Len(save_pt) - 1))
        On Error GoTo SaveDataErr_1

        ' The StreamWriter(path) constructor creates the file or replaces an existing one with
        ' that name. If the folder could not be made above, this open fails and the error handler
        ' reports it.
        file = New System.IO.StreamWriter(AppPath & save_pt & Fn)
        file.WriteLine("Sensor 1")
        ' Str puts a leading space before a non-negative number, so the numeric header lines start
        ' with a space, while the sample values below are trimmed.
        file.WriteLine(Str(DustSampleRate))
        file.WriteLine(Date_Start_1)
        file.WriteLine(LOG_Start_1)
        file.WriteLine(Date_This)
        file.WriteLine(Time_This)
        file.WriteLine(Str(MinPM25_1))
        file.WriteLine(Str(MaxPM25_1))
        file.WriteLine(Str(MinPM10_1))
        file.WriteLine(Str(MaxPM10_1))
        ' Each pass packs up to four samples on one line as "p25,p10-p25,p10-...": the body
        ' advances i itself up to three times and Next adds one more. When the last index is
        ' reached early, GoTo Out writes the shorter line. With LogDataCount_1 = 6 the lines hold
        ' indices 0-3 and 4-5; with 1 a single pair is written, and with 0 only the header.
        For i = 0 To LogDataCount_1 - 1
            savedat = Trim(Str(DataPM25_1(i)))
            savedat = savedat & "," & Trim(Str(DataPM10_1(i)))
            If i < LogDataCount_1 - 1 Then
                i += 1
            Else : GoTo Out
            End If
            savedat = savedat & "-" & Trim(Str(DataPM25_1(i))) & "," & Trim(Str(DataPM10_1(i)))
            If i < LogDataCount_1 - 1 Then
                i += 1
            Else : GoTo Out
            End If
            savedat = savedat & "-" & Trim(Str(DataPM25_1(i))) & "," & Trim(Str(DataPM10_1(i)))
            If i < LogDataCount_1 - 1 Then
                i += 1
            Else : GoTo Out
            End If
            savedat = savedat & "-" & Trim(Str(DataPM25_1(i))) & "," & Trim(Str(DataPM10_1(i)))
' Out sits inside the loop body, so each jump still writes the line and reaches Next. Next then
' ends the loop, because i already equals LogDataCount_1 - 1.
Out:
            file.WriteLine(savedat)

        Next i
        ' Close flushes the buffered lines; True is returned only after it succeeds.
        file.Close()
        SaveSensorDataS1 = True
        Exit Function
' Any failure while opening or writing ends here with a message box and returns False, so the
' callers keep the log. Resume leaves the handler first, so that On Error Resume Next also covers
' Close, which fails when the writer was never created.
SaveDataErr_1:
        MsgBox("SaveData_1 " & Err.Description)
        Resume SaveDataClose_1
SaveDataClose_1:
        On Error Resume Next
        file.Close()

    End Function
    ''' <summary>
    ''' Same file layout and naming as SaveSensorDataS1, using channel 2's fields, the "Sensor 2"
    ''' label, the S2 suffix and its own error handler.
    ''' </summary>
    Public Function SaveSensorDataS2() As Boolean
        On Error GoTo SaveDataErr_2
        Dim H As String
        Dim M As String
        Dim S As String

        Dim file As System.IO.StreamWriter
        Dim Fn As String
        Dim savedat As String
        Dim save_pt As String
        Dim Date_This As String
        Dim Time_This As String
        Dim i As Integer

        Date_This = Now.ToShortDateString
        Time_This = TimeOfDay
        If Len(Date_This) = 9 Then Date_This = "0" & Date_This
        H = TimeOfDay.Hour
        M = TimeOfDay.Minute
        S = TimeOfDay.Second
        If Len(H) < 2 Then H = "0" & H
        If Len(M) < 2 Then M = "0" & M
        If Len(S) < 2 Then S = "0" & S

        Fn = "M_" & Mid(Date_This, 4, 2) & "_" & Mid(Date_This, 1, 2) & "_at_" & H & "_" & M & "_" & S & "S2.txt"
        save_pt = "DATA_" & Mid(Date_This, 7, 4) & "\"

        On Error Resume Next
        MkDir(AppPath & Left(save_pt, Len(save_pt) - 1))
        On Error GoTo SaveDataErr_2

        file = New System.IO.StreamWriter(AppPath & save_pt & Fn)
        file.WriteLine("Sensor 2")
        file.WriteLine(Str(DustSampleRate))
        file.WriteLine(Date_Start_2)
        file.WriteLine(LOG_Start_2)
        file.WriteLine(Date_This)
        file.WriteLine(Time_This)
        file.WriteLine(Str(MinPM25_2))
        file.WriteLine(Str(MaxPM25_2))
        file.WriteLine(Str(MinPM10_2))
        file.WriteLine(Str(MaxPM10_2))
        For i = 0 To LogDataCount_2 - 1
            savedat = Trim(Str(DataPM25_2(i)))
            savedat = savedat & "," & Trim(Str(DataPM10_2(i)))
            If i < LogDataCount_2 - 1 Then
                i += 1
            Else : GoTo Out
            End If
            savedat = savedat & "-" & Trim(Str(DataPM25_2(i))) & "," & Trim(Str(DataPM10_2(i)))
            If i < LogDataCount_2 - 1 Then
                i += 1
            Else : GoTo Out
            End If
            savedat = savedat & "-" & Trim(Str(DataPM25_2(i))) & "," & Trim(Str(DataPM10_2(i)))
            If i < LogDataCount_2 - 1 Then
                i += 1
            Else : GoTo Out
            End If
            savedat = savedat & "-" & Trim(Str(DataPM25_2(i))) & "," & Trim(Str(DataPM10_2(i)))
Out:
            file.WriteLine(savedat)

        Next i
        file.Close()
        SaveSensorDataS2 = True
        Exit Function
SaveDataErr_2:
        MsgBox("SaveData_2 " & Err.Description)
        Resume SaveDataClose_2
SaveDataClose_2:
        On Error Resume Next
        file.Close()

    End Function
    ''' <summary>
    ''' Same file layout and naming as SaveSensorDataS1, using channel 3's fields, the "Sensor 3"
    ''' label, the S3 suffix and its own error handler.
    ''' </summary>
    Public Function SaveSensorDataS3() As Boolean

        On Error GoTo SaveDataErr_3
        Dim H As String
        Dim M As String
        Dim S As String

        Dim file As System.IO.StreamWriter
        Dim Fn As String
        Dim savedat As String
        Dim save_pt As String
        Dim Date_This As String
        Dim Time_This As String
        Dim i As Integer

        Date_This = Now.ToShortDateString
        Time_This = TimeOfDay
        If Len(Date_This) = 9 Then Date_This = "0" & Date_This
        H = TimeOfDay.Hour
        M = TimeOfDay.Minute
        S = TimeOfDay.Second
        If Len(H) < 2 Then H = "0" & H
        If Len(M) < 2 Then M = "0" & M
        If Len(S) < 2 Then S = "0" & S

        Fn = "M_" & Mid(Date_This, 4, 2) & "_" & Mid(Date_This, 1, 2) & "_at_" & H & "_" & M & "_" & S & "S3.txt"
        save_pt = "DATA_" & Mid(Date_This, 7, 4) & "\"

        On Error Resume Next
        MkDir(AppPath & Left(save_pt, Len(save_pt) - 1))
        On Error GoTo SaveDataErr_3

        file = New System.IO.StreamWriter(AppPath & save_pt & Fn)
        file.WriteLine("Sensor 3")
        file.WriteLine(Str(DustSampleRate))
        file.WriteLine(Date_Start_3)
        file.WriteLine(LOG_Start_3)
        file.WriteLine(Date_This)
        file.WriteLine(Time_This)
        file.WriteLine(Str(MinPM25_3))
        file.WriteLine(Str(MaxPM25_3))
        file.WriteLine(Str(MinPM10_3))
        file.WriteLine(Str(MaxPM10_3))
        For i = 0 To LogDataCount_3 - 1
            savedat = Trim(Str(DataPM25_3(i)))
            savedat = savedat & "," & Trim(Str(DataPM10_3(i)))
            If i < LogDataCount_3 - 1 Then
                i += 1
            Else : GoTo Out
            End If
            savedat = savedat & "-" & Trim(Str(DataPM25_3(i))) & "," & Trim(Str(DataPM10_3(i)))
            If i < LogDataCount_3 - 1 Then
                i += 1
            Else : GoTo Out
            End If
            savedat = savedat & "-" & Trim(Str(DataPM25_3(i))) & "," & Trim(Str(DataPM10_3(i)))
            If i < LogDataCount_3 - 1 Then
                i += 1
            Else : GoTo Out
            End If
            savedat = savedat & "-" & Trim(Str(DataPM25_3(i))) & "," & Trim(Str(DataPM10_3(i)))
Out:
            file.WriteLine(savedat)

        Next i
        file.Close()
        SaveSensorDataS3 = True
        Exit Function
SaveDataErr_3:
        MsgBox("SaveData_3 " & Err.Description)
        Resume SaveDataClose_3
SaveDataClose_3:
        On Error Resume Next
        file.Close()

    End Function
    ''' <summary>
    ''' Same file layout and naming as SaveSensorDataS1, using channel 4's fields, the "Sensor 4"
    ''' label, the S4 suffix and its own error handler.
    ''' </summary>
    Public Function SaveSensorDataS4() As Boolean
        On Error GoTo SaveDataErr_4
        Dim H As String
        Dim M As String
        Dim S As String

        Dim file As System.IO.StreamWriter
        Dim Fn As String
        Dim savedat As String
        Dim save_pt As String
        Dim Date_This As String
        Dim Time_This As String
        Dim i As Integer

        Date_This = Now.ToShortDateString
        Time_This = TimeOfDay
        If Len(Date_This) = 9 Then Date_This = "0" & Date_This
        H = TimeOfDay.Hour
        M = TimeOfDay.Minute
        S = TimeOfDay.Second
        If Len(H) < 2 Then H = "0" & H
        If Len(M) < 2 Then M = "0" & M
        If Len(S) < 2 Then S = "0" & S

        Fn = "M_" & Mid(Date_This, 4, 2) & "_" & Mid(Date_This, 1, 2) & "_at_" & H & "_" & M & "_" & S & "S4.txt"
        save_pt = "DATA_" & Mid(Date_This, 7, 4) & "\"

        On Error Resume Next
        MkDir(AppPath & Left(save_pt, Len(save_pt) - 1))
        On Error GoTo SaveDataErr_4

        file = New System.IO.StreamWriter(AppPath & save_pt & Fn)
        file.WriteLine("Sensor 4")
        file.WriteLine(Str(DustSampleRate))
        file.WriteLine(Date_Start_4)
        file.WriteLine(LOG_Start_4)
        file.WriteLine(Date_This)
        file.WriteLine(Time_This)
        file.WriteLine(Str(MinPM25_4))
        file.WriteLine(Str(MaxPM25_4))
        file.WriteLine(Str(MinPM10_4))
        file.WriteLine(Str(MaxPM10_4))
        For i = 0 To LogDataCount_4 - 1
            savedat = Trim(Str(DataPM25_4(i)))
            savedat = savedat & "," & Trim(Str(DataPM10_4(i)))
            If i < LogDataCount_4 - 1 Then
                i += 1
            Else : GoTo Out
            End If
            savedat = savedat & "-" & Trim(Str(DataPM25_4(i))) & "," & Trim(Str(DataPM10_4(i)))
            If i < LogDataCount_4 - 1 Then
                i += 1
            Else : GoTo Out
            End If
            savedat = savedat & "-" & Trim(Str(DataPM25_4(i))) & "," & Trim(Str(DataPM10_4(i)))
            If i < LogDataCount_4 - 1 Then
                i += 1
            Else : GoTo Out
            End If
            savedat = savedat & "-" & Trim(Str(DataPM25_4(i))) & "," & Trim(Str(DataPM10_4(i)))
Out:
            file.WriteLine(savedat)

        Next i
        file.Close()
        SaveSensorDataS4 = True
        Exit Function
SaveDataErr_4:
        MsgBox("SaveData_4 " & Err.Description)
        Resume SaveDataClose_4
SaveDataClose_4:
        On Error Resume Next
        file.Close()


    End Function


    ''' <summary>
    ''' Rounds Number to decp decimals, with halves going away from zero, and returns it as text
    ''' with a decimal point: 3 becomes "3.0" and 2.46 becomes "2.5". Only whole numbers gain the
    ''' fixed ".0", so with decp 2 the value 2.5 stays "2.5" rather than "2.50".
    ''' </summary>
    Function Convert2Text(ByVal Number As Double, Optional ByVal decp As Byte = 1) As String
        On Error Resume Next
        Dim ins As Integer
        Dim it As String
        ' With AwayFromZero, 2.25 at one decimal rounds to 2.3, where the default banker's
        ' rounding would give 2.2.
        Dim IV As Double = Math.Round(Number, decp, MidpointRounding.AwayFromZero)
        it = IV.ToString
        ' InStr returns the 1-based position of the first ".", or 0 when there is none. The
        ' padding below therefore relies on ToString using "." as its decimal separator.
        ins = InStr(it, ".")
        ' Position 0 means no decimal part, so ".0" is appended; position 1 means the text begins
        ' with the point, so a "0" is put in front of it.
        Select Case ins
            Case 0 : it = it & ".0"
            Case 1 : it = "0" & it
        End Select
        Return it
    End Function
End Module
