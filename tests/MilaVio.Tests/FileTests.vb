Imports System.IO
Imports MilaVio

Public Class FileTests
    Inherits ProgramTest

    ''' <summary>
    ''' Setting Value alone does not raise the Scroll event, so the protected OnScroll is invoked by
    ''' reflection with a ThumbPosition event, as a drag of the thumb would.
    ''' </summary>
    Private Sub ScrollTo(ByVal Value As Integer)
        Form.HScrollBar.Value = Value
        GetType(ScrollBar).GetMethod("OnScroll", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Form.HScrollBar, {New ScrollEventArgs(ScrollEventType.ThumbPosition, Value)})
    End Sub

    <Fact>
    Public Sub OpenFileLoadsEveryPairAndSpanScrollAndGraphMoveThroughIt()
        Dim Log As String = Path.Combine(Folder, "log.txt")
        ' The data lines hold PM2.5,PM10 pairs split by hyphens: four, four and one, nine pairs in
        ' all, with 57 the highest value.
        File.WriteAllLines(Log, {"Sensor 1", " 5", "12/15/2026", "10:00:00", "12/15/2026", "11:00:00", " 3", " 57", " 4", " 40",
                                 "3,4-5,6-7,8-9,10", "11,12-13,14-15,16-57,18", "19,20"})
        StartMain()
        OpenLog(Log)
        Run(Sub()
                Dim PM25 As Integer() = Field(Form, "PM25_1"), PM10 As Integer() = Field(Form, "PM10_1")
                Assert.Equal(19.0, Field(Form, "TotalRecords"))
                ' The nine pairs are expected at indices 10 to 18, and TotalRecords counts 19, the
                ' last index plus one.
                Assert.Equal({3, 5, 7, 9, 11, 13, 15, 57, 19}, PM25.Skip(10).Take(9))
                Assert.Equal({4, 6, 8, 10, 12, 14, 16, 18, 20}, PM10.Skip(10).Take(9))
                Assert.Equal(60, Field(Form, "VScale"))
                Assert.Equal(5, Field(Form, "FileSampRate"))
                Assert.Equal(19.0, Field(Form, "Scale_Span"))
                Assert.Equal(Log, Form.Text)

                ScrollTo(8)                                  ' span mode after opening
                Assert.Equal(8.0, Field(Form, "Scale_Span"))
                Form.ButtonSCROLL.PerformClick()
                Assert.Equal(11, Form.HScrollBar.Maximum)    ' 19 records less the span of 8
                ' In scroll mode the bar moves the start record and leaves the span at 8.
                ScrollTo(6)
                Assert.Equal(6.0, Field(Form, "StartRecordOffset"))
                Form.ButtonSCROLL.PerformClick()             ' a second click goes back to the start
                Assert.Equal(0.0, Field(Form, "StartRecordOffset"))
                Assert.Equal(11, Form.HScrollBar.Maximum)    ' still within the file
                ' The start is set to 4 before going back to span mode, where the bar changes only
                ' the span.
                ScrollTo(4)
                Form.ButtonSpan.PerformClick()
                ScrollTo(9)
                Assert.Equal({9.0, 4.0}, {Field(Form, "Scale_Span"), Field(Form, "StartRecordOffset")})
                ' A start of 4 plus a span of 16 is 20, past the 19 records.
                ScrollTo(16)                                 ' would run past the end: refused
                Assert.Equal(9.0, Field(Form, "Scale_Span"))
                Form.ButtonSpan.PerformClick()               ' a second click spans the whole file
                Assert.Equal(19.0, Field(Form, "Scale_Span"))
                ScrollTo(5)
                ' FULL shows the whole file from record 0, and VScale is expected unchanged at 60.
                Form.ButtonFULL.PerformClick()
                Assert.Equal({19.0, 0.0}, {Field(Form, "Scale_Span"), Field(Form, "StartRecordOffset")})
                Assert.Equal(60, Field(Form, "VScale"))
            End Sub)
    End Sub
End Class
