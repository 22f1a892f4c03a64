Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports MilaVio

''' <summary>
''' The program's forms live on one thread with a message loop, as in the program: My.Forms default
''' instances belong to the thread that uses them, and the timers tick on it.
''' </summary>
Public Module Ui
    Private Invoker As Control

    Public Sub Start()
        If Invoker IsNot Nothing Then Return
        Dim Ready As New ManualResetEvent(False)
        Dim Loop_ As New Thread(Sub()
                                    Invoker = New Control()
                                    Invoker.CreateControl()
                                    Ready.Set()
                                    Application.Run()
                                End Sub)
        Loop_.SetApartmentState(ApartmentState.STA)
        Loop_.IsBackground = True
        Loop_.Start()
        Ready.WaitOne()
    End Sub

    ''' <summary>Runs on the UI thread; a message box or a hang there fails the test instead.</summary>
    Public Function Run(Of T)(ByVal Work As Func(Of T)) As T
        Dim Call_ As IAsyncResult = Invoker.BeginInvoke(Work)
        If Not Call_.AsyncWaitHandle.WaitOne(30000) Then Throw New TimeoutException("the UI thread is blocked")
        Return CType(Invoker.EndInvoke(Call_), T)
    End Function

    Public Sub Run(ByVal Work As Action)
        Run(Function()
                Work()
                Return True
            End Function)
    End Sub

    ''' <summary>Runs Work on the UI thread and closes the message box that it must show.</summary>
    Public Sub RunPastMessageBox(ByVal Work As Action)
        Dim Call_ As IAsyncResult = Invoker.BeginInvoke(Work)
        Dim Box As Func(Of Form) = Function() Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(Open) Open.Modal)
        ' The box's own message loop runs these calls.
        Assert.True(WaitFor(Function() Box() IsNot Nothing), "no message box")
        Run(Sub() Box().Close())
        If Not Call_.AsyncWaitHandle.WaitOne(30000) Then Throw New TimeoutException("the UI thread is blocked")
        Invoker.EndInvoke(Call_)
    End Sub

    Public Function WaitFor(ByVal Condition As Func(Of Boolean), Optional ByVal Seconds As Integer = 10) As Boolean
        Dim Deadline As Date = Date.Now.AddSeconds(Seconds)
        Do
            If Run(Condition) Then Return True
            Thread.Sleep(20)
        Loop While Date.Now < Deadline
        Return False
    End Function

    ''' <summary>The UI thread's MAIN, the one the program's own code reaches.</summary>
    Public ReadOnly Property Form As MAIN
        Get
            Return Global.MilaVio.My.MyProject.Forms.MAIN
        End Get
    End Property

    Public Function Field(ByVal Owner As Object, ByVal Name As String) As Object
        Return Owner.GetType().GetField(Name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Owner)
    End Function

    Public Function Invoke(ByVal Owner As Object, ByVal Name As String, ParamArray Args As Object()) As Object
        Return Owner.GetType().GetMethod(Name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(Owner, Args)
    End Function
End Module

''' <summary>
''' One program at a time: the serial-driver stand-in's patches, four pty pairs whose program ends are
''' /dev/ttyUSB80 to 83 (and /DEV/TTYUSB8n, the names the COM window opens), and the UI thread.
''' </summary>
Public Class ProgramFixture
    Implements IDisposable

    Private ReadOnly Socats As New List(Of Process)
    Public Shared ReadOnly Peers(3) As FileStream
    Public Shared ReadOnly PeerDir As String = Path.Combine(Path.GetTempPath(), "milavio-tests")

    Public Sub New()
        SerialDriver.SerialDriver.Install()
        Directory.CreateDirectory(PeerDir)
        Directory.CreateDirectory("/DEV")
        For n As Integer = 0 To 3
            File.Delete($"{PeerDir}/peer{n}")
            File.Delete($"/dev/ttyUSB8{n}")
            Socats.Add(Process.Start("socat", $"pty,raw,echo=0,link=/dev/ttyUSB8{n} pty,raw,echo=0,link={PeerDir}/peer{n}"))
        Next
        For n As Integer = 0 To 3
            Dim Peer As String = $"{PeerDir}/peer{n}"
            Do Until File.Exists(Peer) AndAlso File.Exists($"/dev/ttyUSB8{n}")
                Thread.Sleep(20)
            Loop
            Process.Start("ln", $"-sf /dev/ttyUSB8{n} /DEV/TTYUSB8{n}").WaitForExit()
            Peers(n) = New FileStream(Peer, FileMode.Open, FileAccess.Write)
        Next
        Ui.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each Socat As Process In Socats
            Socat.Kill()
        Next
        For n As Integer = 0 To 3
            File.Delete($"/DEV/TTYUSB8{n}")
            File.Delete($"/dev/ttyUSB8{n}")
            File.Delete($"{PeerDir}/peer{n}")
        Next
    End Sub
End Class

<CollectionDefinition("Program")>
Public Class ProgramCollection
    Implements ICollectionFixture(Of ProgramFixture)
End Class

''' <summary>Starts and closes MAIN on the UI thread, and drives the sensors and the timers.</summary>
<Collection("Program")>
Public MustInherit Class ProgramTest
    Implements IDisposable

    Protected Shared ReadOnly Folder As String = AppPath.TrimEnd("\"c)
    ''' <summary>A file made here stands where the saves' DATA_yyyy folder goes, so they fail.</summary>
    Protected Shared ReadOnly Blocker As String = Path.Combine(Folder, "DATA_" & Now.Year)

    ''' <summary>Each test starts as a new run of the program would: from its folder, Module1 anew, no Cht.ini, no logs.</summary>
    Protected Sub New()
        Directory.SetCurrentDirectory(Folder)
        For Each Shared_ As FieldInfo In GetType(Module1).GetFields(BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Static)
            If Not Shared_.IsLiteral Then Shared_.SetValue(Nothing, Nothing)
        Next
        GetType(Module1).TypeInitializer.Invoke(Nothing, Nothing)
        File.Delete(Path.Combine(Folder, "Cht.ini"))
        For Each Saved As String In Directory.GetDirectories(Folder, "DATA_*")
            Directory.Delete(Saved, True)
        Next
        File.Delete(Blocker)
    End Sub

    ''' <summary>Shows MAIN as My.Application does; its Load reads Cht.ini and opens the ports.</summary>
    Protected Sub StartMain()
        Run(Sub() Form.Show())
    End Sub

    ''' <summary>
    ''' Points the sensors at the test ports (0 for NONE) and opens them as the program does, with
    ''' the timers stopped so that each test ticks them itself.
    ''' </summary>
    Protected Sub StartWithSensors(ParamArray Ports As Integer())
        StartMain()
        Run(Sub()
                Form.Timer1Second.Enabled = False
                Form.TimerDataDecode.Enabled = False
                Cport_1 = PortName(Ports, 0) : Cport_2 = PortName(Ports, 1)
                Cport_3 = PortName(Ports, 2) : Cport_4 = PortName(Ports, 3)
                For n As Integer = 1 To 4
                    Global.MilaVio.My.MyProject.Forms.SetCOM.OpenCOMMPort(n)
                Next
            End Sub)
    End Sub

    Private Shared Function PortName(ByVal Ports As Integer(), ByVal Index As Integer) As String
        If Index < Ports.Length AndAlso Ports(Index) <> 0 Then Return "/dev/ttyUSB8" & (Ports(Index) - 1)
        Return "NONE"
    End Function

    Protected Shared Sub Send(ByVal Sensor As Integer, ByVal Bytes As Byte())
        ProgramFixture.Peers(Sensor - 1).Write(Bytes, 0, Bytes.Length)
        ProgramFixture.Peers(Sensor - 1).Flush()
    End Sub

    Protected Shared Function Frame(ParamArray Values As Integer()) As Byte()
        Return Global.Sensor.Sensor.Frame(Values)
    End Function

    ''' <summary>
    ''' Sends a frame from a sensor and waits until its ComRX_ISR has the whole frame, then lets
    ''' one TimerDataDecode tick decode it.
    ''' </summary>
    Protected Sub Deliver(ByVal Sensor As Integer, ParamArray Values As Integer())
        Send(Sensor, Frame(Values))
        Assert.True(WaitFor(Function() Field(Form, "GotData_" & Sensor)), "frame not received")
        Run(Sub() Invoke(Form, "TimerDataDecode_Tick", Nothing, EventArgs.Empty))
    End Sub

    ''' <summary>Deliver, for a frame whose decoding shows a message box.</summary>
    Protected Sub DeliverPastMessageBox(ByVal Sensor As Integer, ParamArray Values As Integer())
        Send(Sensor, Frame(Values))
        Assert.True(WaitFor(Function() Field(Form, "GotData_" & Sensor)), "frame not received")
        RunPastMessageBox(Sub() Invoke(Form, "TimerDataDecode_Tick", Nothing, EventArgs.Empty))
    End Sub

    Protected Sub Tick(Optional ByVal Count As Integer = 1)
        For n As Integer = 1 To Count
            Run(Sub() Invoke(Form, "Timer1Second_Tick", Nothing, EventArgs.Empty))
        Next
    End Sub

    ''' <summary>A reading of the given PM2.5 and PM10, with the other ten values fixed.</summary>
    Protected Shared Function Reading(ByVal PM25 As Integer, ByVal PM10 As Integer) As Integer()
        Return {3, PM25, PM10, 4, PM25 + 1, PM10 + 1, 1200, 400, 80, 10, 3, 1}
    End Function

    ''' <summary>Picks a file as the FILE dialog would, through its FileOk handler.</summary>
    Protected Sub OpenLog(ByVal FileName As String)
        Run(Sub()
                Form.FileDialog.FileName = FileName
                Invoke(Form, "FileDialog_FileOk", Form.FileDialog, New ComponentModel.CancelEventArgs())
            End Sub)
    End Sub

    Protected Shared Function SavedFile(ByVal Sensor As Integer) As String
        Return Directory.GetFiles(Folder, "*S" & Sensor & ".txt", SearchOption.AllDirectories).Single()
    End Function

    ''' <summary>Closes the ports (Mono's SerialPort is not in the form's container) and MAIN.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Run(Sub()
                For Each Open As Form In Application.OpenForms.Cast(Of Form)().ToList()
                    If Open IsNot Form Then Open.Close()
                Next
                Form.SerialPort1.Close() : Form.SerialPort2.Close()
                Form.SerialPort3.Close() : Form.SerialPort4.Close()
                Form.Close()
            End Sub)
    End Sub
End Class
