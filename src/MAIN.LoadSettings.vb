' Loads saved settings into the main form at startup and then brings up the serial links. If the
' settings file is missing, Getsettings first writes one with defaults. It then reads the file
' back line by line in a fixed order into shared fields: window geometry, port names and baud
' rates, other window positions, flags and per-sensor running totals. Form1_Load must call it
' before using InitalDir, and opens the four ports only after Startup is cleared.
Imports System.IO

Partial Public Class MAIN
    Inherits System.Windows.Forms.Form

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' A failing step, such as a port that won't open, is skipped and the remaining steps still
        ' run.
        On Error Resume Next
        ' Startup is True only while settings are applied, the sample rate is set and the buttons
        ' are drawn.
        Startup = True
        Getsettings()
        SetSampleRate()
        DrawButtons()

        FileDialog.Filter = "Xtype|*.txt"
        ' InitalDir comes from the first line of the settings file, so this must follow
        ' Getsettings.
        FileDialog.InitialDirectory = InitalDir
        DrawFile = True
        Startup = False
        SetCom.OpenCOMMPort(1)
        SetCom.OpenCOMMPort(2)
        SetCom.OpenCOMMPort(3)
        SetCom.OpenCOMMPort(4)
        LogDataCount_1 = 0
        LogDataCount_2 = 0
        LogDataCount_3 = 0
        LogDataCount_4 = 0

        ' Live drawing depends only on port 1; ports 2 to 4 opening or failing does not change it.
        If Port_1_open = True Then
            DrawLive = True
        End If

    End Sub


    Private Sub Getsettings()
        ' If an assignment fails after its ReadLine has run, that line is still consumed, so the
        ' fields after it stay aligned.
        On Error Resume Next
        Dim fn As String
        Dim sr As StreamReader
        fn = "Cht.ini"
        ' The defaults use the same positional layout the reader expects, so the second line,
        ' "85", becomes Me.Top.
        If Not File.Exists(AppPath & fn) Then
            Dim SW As StreamWriter
            SW = New StreamWriter(AppPath & fn)
            InitalDir = AppPath
            SW.WriteLine(InitalDir)
            SW.WriteLine("85")
            SW.WriteLine("180")
            SW.WriteLine("1086")
            SW.WriteLine("671")
            SW.WriteLine("0")
            SW.WriteLine("")
            SW.WriteLine("NONE")
            SW.WriteLine("9600")
            SW.WriteLine("NONE")
            SW.WriteLine("9600")
            SW.WriteLine("NONE")
            SW.WriteLine("9600")
            SW.WriteLine("NONE")
            SW.WriteLine("9600")
            SW.WriteLine("455")
            SW.WriteLine("324")
            SW.WriteLine("540")
            SW.WriteLine("313")
            SW.WriteLine("185")
            SW.WriteLine("429")
            SW.WriteLine("358")
            SW.WriteLine("313")
            SW.WriteLine("89")
            SW.WriteLine("182")
            SW.WriteLine("486")
            SW.WriteLine("337")
            SW.WriteLine("89")
            SW.WriteLine("669")
            SW.WriteLine("490")
            SW.WriteLine("338")
            SW.WriteLine("417")
            SW.WriteLine("182")
            SW.WriteLine("486")
            SW.WriteLine("338")
            SW.WriteLine("417")
            SW.WriteLine("669")
            SW.WriteLine("490")
            SW.WriteLine("338")
            SW.WriteLine("540")
            SW.WriteLine("313")
            SW.WriteLine("1")
            SW.WriteLine("1")
            SW.WriteLine("0")
            SW.WriteLine("1")
            SW.WriteLine("1")
            SW.WriteLine("0")
            SW.WriteLine("0")
            SW.WriteLine("0")
            SW.WriteLine("0")
            SW.WriteLine("0")
            SW.WriteLine("0")
            SW.WriteLine("0")
            SW.WriteLine("0")
            SW.WriteLine("0")
            SW.WriteLine("0")
            SW.WriteLine("0")
            SW.WriteLine("0")
            SW.WriteLine("0")
            SW.WriteLine("0")
            SW.WriteLine("0")
            SW.WriteLine("0")
            SW.WriteLine("0")
            SW.WriteLine("0")
            SW.WriteLine("0")
            SW.WriteLine("0")
            SW.WriteLine("0")
            SW.WriteLine("0")
            SW.Close()
        End If

        ' Each ReadLine consumes one line, so adding a field means changing the writer and reader
        ' at the same position.
        sr = New StreamReader(AppPath & fn)
        InitalDir = sr.ReadLine()
        ' Val takes the leading number and gives 0 for text, so "85" becomes 85; a WindowState of
        ' 0 is Normal.
        Me.Top = Val(sr.ReadLine())
        Me.Left = Val(sr.ReadLine())
        Me.Width = Val(sr.ReadLine())
        Me.Height = Val(sr.ReadLine())
        Me.WindowState = Val(sr.ReadLine())
        LastFile = sr.ReadLine()

        ' These copies come from the form after assignment, not from the file text.
        MainLeft = Me.Left
        MainWidth = Me.Width
        MainTop = Me.Top
        MainHeight = Me.Height

        ' LTrim removes leading spaces, so " NONE" becomes "NONE"; baud rates are kept exactly as
        ' read.
        Cport_1 = LTrim(sr.ReadLine())
        CBaud_1 = sr.ReadLine()
        Cport_2 = LTrim(sr.ReadLine())
        CBaud_2 = sr.ReadLine()
        Cport_3 = LTrim(sr.ReadLine())
        CBaud_3 = sr.ReadLine()
        Cport_4 = LTrim(sr.ReadLine())
        CBaud_4 = sr.ReadLine()

        SetComWidth = sr.ReadLine()
        SetComHeight = sr.ReadLine()
        SetComLeft = sr.ReadLine()
        SetComTop = sr.ReadLine()
        SettingTop = sr.ReadLine()
        SettingLeft = sr.ReadLine()
        SettingWidth = sr.ReadLine()
        SettingHeight = sr.ReadLine()

        DataTop1 = sr.ReadLine()
        DataLeft1 = sr.ReadLine()
        DataWidth1 = sr.ReadLine()
        DataHeight1 = sr.ReadLine()
        DataTop2 = sr.ReadLine()
        DataLeft2 = sr.ReadLine()
        DataWidth2 = sr.ReadLine()
        DataHeight2 = sr.ReadLine()
        DataTop3 = sr.ReadLine()
        DataLeft3 = sr.ReadLine()
        DataWidth3 = sr.ReadLine()
        DataHeight3 = sr.ReadLine()
        DataTop4 = sr.ReadLine()
        DataLeft4 = sr.ReadLine()
        DataWidth4 = sr.ReadLine()
        DataHeight4 = sr.ReadLine()

        AQILtAvgTop = sr.ReadLine()
        AQILtAvgLeft = sr.ReadLine()

        DustSampleRate = sr.ReadLine()

        ' Any nonzero integer counts as on, so "1" sets the flag True and "0" sets it False; the
        ' next two flags use the same rule.
        If CInt(sr.ReadLine()) = 0 Then
            ZeroSensors234 = False
        Else
            ZeroSensors234 = True
        End If

        If CInt(sr.ReadLine()) = 0 Then
            ClearGraph_Save = False
        Else
            ClearGraph_Save = True
        End If

        ' SaveEveryX sits between the ClearGraph_Save and Auto_Save flags in the file order.
        SaveEveryX = sr.ReadLine()
        If CInt(sr.ReadLine()) = 0 Then
            Auto_Save = False
        Else
            Auto_Save = True
        End If

        ' The sensor totals come in blocks of four lines, repeated for sensors 1 to 4.
        MinutesRunningS1 = sr.ReadLine()
        Sensor1LTcount = sr.ReadLine()
        Sensor1LTP25 = sr.ReadLine()
        Sensor1LTP10 = sr.ReadLine()
        MinutesRunningS2 = sr.ReadLine()
        Sensor2LTcount = sr.ReadLine()
        Sensor2LTP25 = sr.ReadLine()
        Sensor2LTP10 = sr.ReadLine()
        MinutesRunningS3 = sr.ReadLine()
        Sensor3LTcount = sr.ReadLine()
        Sensor3LTP25 = sr.ReadLine()
        Sensor3LTP10 = sr.ReadLine()
        MinutesRunningS4 = sr.ReadLine()
        Sensor4LTcount = sr.ReadLine()
        Sensor4LTP25 = sr.ReadLine()
        Sensor4LTP10 = sr.ReadLine()
        SPARE1 = sr.ReadLine()
        SPARE2 = sr.ReadLine()
        SPARE4 = sr.ReadLine()

        SPARE5 = sr.ReadLine()
        SPARE7 = sr.ReadLine()
        SPARE8 = sr.ReadLine()
        SPARE9 = sr.ReadLine()

        ' Resume Next carries execution here even after an earlier error, so the file is still
        ' closed.
        sr.Close()

    End Sub

End Class
