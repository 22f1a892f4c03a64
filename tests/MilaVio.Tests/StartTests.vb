Imports System.IO
Imports MilaVio

Public Class StartTests
    Inherits ProgramTest

    <Fact>
    Public Sub StartCreatesChtIniWithDefaultsAndCloseWritesItBack()
        Dim Ini As String = Path.Combine(Folder, "Cht.ini")
        StartMain()
        ' The constructor deleted Cht.ini, so Load must have created this file with its defaults.
        Dim Defaults As String() = File.ReadAllLines(Ini)
        Assert.Equal(68, Defaults.Length)
        Run(Sub()
                Assert.Equal({85, 180, 1086, 671}, {Form.Top, Form.Left, Form.Width, Form.Height})
                Assert.Equal({"NONE", "NONE", "NONE", "NONE"}, {Cport_1, Cport_2, Cport_3, Cport_4})
                Assert.Equal(9600, CBaud_4)
                Assert.Equal({455, 313, 540, 313}, {SetComWidth, SetComTop, AQILtAvgTop, AQILtAvgLeft})
                Assert.Equal(1, DustSampleRate)
                Assert.True(Auto_Save)
                Assert.True(ZeroSensors234)
                Assert.False(ClearGraph_Save)
                Assert.Equal(1, SaveEveryX)
                ' A value unlike its default shows that closing writes MinutesRunningS3 at index
                ' 54.
                MinutesRunningS3 = 42
                Form.Close()
            End Sub)
        Dim Saved As String() = File.ReadAllLines(Ini)
        ' Values are written with a leading space for the sign.
        Assert.Equal(" 85", Saved(1))
        Assert.Equal("42", Saved(54))
        For n As Integer = 1 To Defaults.Length - 1
            ' Val compares the values and ignores that formatting. Every line but the first and
            ' index 54 must survive closing unchanged.
            If n <> 54 Then Assert.True(Val(Defaults(n)) = Val(Saved(n)), $"line {n + 1}: {Defaults(n)} became {Saved(n)}")
        Next
        StartMain()
        ' Restarting reads the written 42 back from Cht.ini.
        Run(Sub() Assert.Equal(42, MinutesRunningS3))
    End Sub
End Class
