Imports System.IO
Imports MilaVio

Public Class SaveTests
    Inherits ProgramTest

    ''' <summary>
    ''' Sensor 1 has five readings, so its file ends on a line of one pair. The program runs from
    ''' another folder, and sensor 1's first save fails: a file stands where its folder goes.
    ''' </summary>
    <Fact>
    Public Sub SaveWritesTheLogsOfSensors1And3AndFileOpensThemBack()
        StartMain()
        ' SavedFile searches under Folder, so a save that found the file from the current folder
        ' would fail this test.
        Directory.SetCurrentDirectory(Path.GetTempPath())
        Run(Sub()
                ClearGraph_Save = True
                LogDataCount_1 = 5
                ' The first six entries are replaced and the rest are kept. The sixth, 99, lies
                ' past LogDataCount_1 = 5 and must not reach the file.
                DataPM25_1 = {1, 2, 3, 4, 5, 99}.Concat(DataPM25_1.Skip(6)).ToArray()
                DataPM10_1 = {11, 12, 13, 14, 15, 99}.Concat(DataPM10_1.Skip(6)).ToArray()
                MinPM25_1 = 1 : MaxPM25_1 = 5 : MinPM10_1 = 11 : MaxPM10_1 = 15
                Date_Start_1 = "12/15/2026" : LOG_Start_1 = "10:00:00"
                LogDataCount_3 = 4
                DataPM25_3(0) = 30 : DataPM25_3(1) = 31 : DataPM25_3(2) = 32 : DataPM25_3(3) = 33
                DataPM10_3(0) = 40 : DataPM10_3(1) = 41 : DataPM10_3(2) = 42 : DataPM10_3(3) = 43
                Form.ButSave.PerformClick()
            End Sub)
        Dim Window As SAVESensor = Run(Function() Global.MilaVio.My.MyProject.Forms.SAVESensor)
        ' A plain file where DATA_yyyy must go makes sensor 1's first save fail with a message
        ' box. The log count stays 5 and the button turns LightCoral.
        File.WriteAllText(Blocker, "")
        RunPastMessageBox(Sub() Window.ButPort1.PerformClick())
        File.Delete(Blocker)
        Run(Sub()
                Assert.Equal({5, Color.LightCoral.ToArgb()}, {LogDataCount_1, Window.ButPort1.BackColor.ToArgb()})
                Window.ButPort1.PerformClick()
                Window.ButPort3.PerformClick()
                ' With ClearGraph_Save on, sensor 3's log count is cleared once its save succeeds.
                Assert.Equal(0, LogDataCount_3)
            End Sub)
        Assert.Equal({"Sensor 1", " 1", "12/15/2026", "10:00:00"}, File.ReadLines(SavedFile(1)).Take(4))
        ' After the header come the PM2.5 and PM10 min and max. Pairs are then written four per
        ' line, joined by "-", so five readings leave "5,15" alone on the last line.
        Assert.Equal({" 1", " 5", " 11", " 15", "1,11-2,12-3,13-4,14", "5,15"}, File.ReadLines(SavedFile(1)).Skip(6))
        ' Sensor 3's four pairs fill a single line.
        Assert.Equal({"Sensor 3", "30,40-31,41-32,42-33,43"}, File.ReadLines(SavedFile(3)).Where(Function(Line, n) n = 0 OrElse n >= 10))
        OpenLog(SavedFile(1))
        Run(Sub()
                Assert.Equal(15.0, Field(Form, "TotalRecords"))
                Assert.Equal({1, 2, 3, 4, 5}, CType(Field(Form, "PM25_1"), Integer()).Skip(10).Take(5))
                Assert.Equal({11, 12, 13, 14, 15}, CType(Field(Form, "PM10_1"), Integer()).Skip(10).Take(5))
            End Sub)
    End Sub

    ''' <summary>The first save fails, and the log stays for the next one.</summary>
    <Fact>
    Public Sub AutoSaveSavesTheLogWithTheReadingThatReachesSaveEveryXHours()
        StartWithSensors(1)
        Run(Sub()
                ' Setting the counter to SaveEveryX × 60 means the next logged reading triggers
                ' the auto-save.
                AutoSaveCount_1 = SaveEveryX * 60
                ClearGraph_Save = True
            End Sub)
        Deliver(1, Reading(12, 18))
        Tick()
        ' The tick alone saves nothing: the save waits for the reading it lets through.
        Assert.Empty(Directory.GetDirectories(Folder, "DATA_*"))
        File.WriteAllText(Blocker, "")
        ' The 13,19 reading is logged and triggers the save, which fails because of the blocker.
        DeliverPastMessageBox(1, Reading(13, 19))
        File.Delete(Blocker)
        ' The counter is set to the threshold again so that the next logged reading retries the
        ' save.
        Run(Sub() AutoSaveCount_1 = SaveEveryX * 60)
        Tick()
        Deliver(1, Reading(14, 20))
        ' The failed save kept 13,19 in the log, so the retry writes it together with 14,20 and
        ' then clears both counts.
        Assert.Equal("13,19-14,20", File.ReadLines(SavedFile(1)).Last())
        Run(Sub() Assert.Equal({0, 0}, {AutoSaveCount_1, LogDataCount_1}))
    End Sub

    ''' <summary>Zero Sensors 2, 3, 4 on save is on by default.</summary>
    <Fact>
    Public Sub Sensor2AtRateFiveAutoSavesItsAveragesThenStartsANewLog()
        StartWithSensors(0, 2)
        Run(Sub()
                DustSampleRate = 5
                AutoSaveCount_2 = SaveEveryX * 60
            End Sub)
        For n As Integer = 0 To 4
            Deliver(2, Reading(10 + 2 * n, 30 + 2 * n))
            Tick()
        Next
        Deliver(2, Reading(100, 100))
        ' Rate five logs one averaged entry, 14 and 34, so min and max both equal it. The save
        ' then clears sensor 2's count and start time.
        Assert.Equal({" 14", " 14", " 34", " 34", "14,34"}, File.ReadLines(SavedFile(2)).Skip(6))
        Run(Sub() Assert.Equal({0, 0}, {LogDataCount_2, Len(LOG_Start_2)}))
    End Sub
End Class
