Imports MilaVio

Public Class ComTests
    Inherits ProgramTest

    <Fact>
    Public Sub PickingAListedPortOpensItAndNoneClosesIt()
        StartWithSensors()
        Dim Window As SetCOM = Nothing
        Run(Sub()
                Form.ButtonCOM.PerformClick()
                Window = Global.MilaVio.My.MyProject.Forms.SetCOM
                Assert.True(COMMWinOpen)
                Window.ButPort2.PerformClick()
                ' The list shows port names in upper case, so the name is matched that way.
                Assert.Contains("/DEV/TTYUSB81", Window.ListCom.Items.Cast(Of String)())
                ' Selecting a listed name alone opens port 2.
                Window.ListCom.SelectedItem = "/DEV/TTYUSB81"
                Assert.True(Port_2_open)
                Assert.True(Form.SerialPort2.IsOpen)
            End Sub)
        ' Two readings arrive with one Tick between them, yet one log record is expected.
        Deliver(2, Reading(12, 18))
        Tick()
        Deliver(2, Reading(13, 19))
        Run(Sub()
                Assert.Equal(1, LogDataCount_2)
                ' Selecting NONE closes the port.
                Window.ListCom.SelectedItem = "NONE"
                Assert.Equal("NONE", Cport_2)
                Assert.False(Port_2_open)
                Assert.False(Form.SerialPort2.IsOpen)
            End Sub)
    End Sub
End Class
