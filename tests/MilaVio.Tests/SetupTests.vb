Imports MilaVio

Public Class SetupTests
    Inherits ProgramTest

    <Fact>
    Public Sub RateAndSaveOptionsComeBackThroughChtIni()
        StartMain()
        Run(Sub()
                Form.ButtonSETUP.PerformClick()
                Dim Window As Setings = Global.MilaVio.My.MyProject.Forms.Setings
                Assert.True(Setupopen)
                Assert.True(Window.CB_0.Checked)
                ' Checking CB_10 sets the rate to 10 and unchecks the other rate boxes, so they
                ' act as a single choice.
                Window.CB_10.Checked = True
                Assert.Equal(10, DustSampleRate)
                Assert.Equal({False, False, False}, {Window.CB_0.Checked, Window.CB_5.Checked, Window.CB_20.Checked})
                Window.NumericUpDown1.Value = 3
                Window.CBAutoSave.Checked = False
                Window.CBoxZeroSensors234.Checked = False
                Window.CBClearGraph.Checked = True
                Window.Button1.PerformClick()
                Assert.False(Setupopen)
                ' Closing MAIN writes Cht.ini. The values reset after it ensure the checks after
                ' restarting come from the file, not from memory.
                Form.Close()
                DustSampleRate = 1 : SaveEveryX = 1 : Auto_Save = True : ZeroSensors234 = True : ClearGraph_Save = False
            End Sub)
        StartMain()
        Run(Sub()
                Assert.Equal({10, 3}, {DustSampleRate, SaveEveryX})
                Assert.Equal({False, False, True}, {Auto_Save, ZeroSensors234, ClearGraph_Save})
                Form.ButtonSETUP.PerformClick()
                Dim Window As Setings = Global.MilaVio.My.MyProject.Forms.Setings
                ' Reopening the settings window shows the saved rate and save interval again.
                Assert.True(Window.CB_10.Checked)
                Assert.Equal(3D, Window.NumericUpDown1.Value)
                Window.Button1.PerformClick()
                ' Pressing Button1 without changes keeps SaveEveryX at 3, taken from
                ' NumericUpDown1.
                Assert.Equal(3, SaveEveryX)
            End Sub)
    End Sub
End Class
