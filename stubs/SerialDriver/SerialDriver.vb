' Stand-in for what the Windows serial driver gives MilaVio and Mono's SerialPort lacks (see
' ../../README.md). It patches Mono's System.IO.Ports through Lib.Harmony, then starts MilaVio,
' which the build copies into this program's folder, so AppPath is still the program's folder.
' DataReceived is raised through the SynchronizationContext of the thread that opened the port (the
' UI thread here), with Send: Mono's Windows Forms and libgdiplus are not safe for the control
' properties that the program's handlers set, from another thread.
Imports System.IO.Ports
Imports System.Reflection
Imports HarmonyLib

Public Module SerialDriver

    Private ReadOnly OnDataReceived As MethodInfo = GetType(SerialPort).GetMethod("OnDataReceived", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(SerialDataReceivedEventArgs)}, Nothing)
    Private ReadOnly PortStream As FieldInfo = AccessTools.Field(GetType(SerialPort), "stream")

    <STAThread>
    Public Sub Main(ByVal Args As String())
        Install()
        GetType(MilaVio.AQI8AVG).Assembly.EntryPoint.Invoke(Nothing, New Object() {Args})
    End Sub

    ''' <summary>
    ''' On Windows ReceivedBytesThreshold and DiscardNull take their value, Open works without modem
    ''' lines (a pty has none), and DataReceived is raised while bytes wait, here on the thread that
    ''' opened the port.
    ''' </summary>
    Public Sub Install()
        Dim Patches As New Harmony("MilaVio.SerialDriver")
        Dim Accept As New HarmonyMethod(GetType(SerialDriver).GetMethod(NameOf(Skip), BindingFlags.NonPublic Or BindingFlags.Static))
        Patches.Patch(AccessTools.PropertySetter(GetType(SerialPort), "ReceivedBytesThreshold"), Accept)
        Patches.Patch(AccessTools.PropertySetter(GetType(SerialPort), "DiscardNull"), Accept)
        Patches.Patch(AccessTools.Method("System.IO.Ports.SerialPortStream:SetSignal"), Accept)
        Patches.Patch(AccessTools.Method(GetType(SerialPort), "Open"), postfix:=New HarmonyMethod(GetType(SerialDriver).GetMethod(NameOf(Opened), BindingFlags.NonPublic Or BindingFlags.Static)))
    End Sub

    ' A prefix that returns False skips Mono's own body.
    Private Function Skip() As Boolean
        Return False
    End Function

    Private Sub Opened(ByVal __instance As SerialPort)
        Dim Opener As Threading.SynchronizationContext = Threading.SynchronizationContext.Current
        Dim Watcher As New Threading.Thread(Sub() RaiseDataReceived(__instance, PortStream.GetValue(__instance), Opener))
        Watcher.IsBackground = True
        Watcher.Start()
    End Sub

    ' One watcher per Open: it ends when the port closes or is opened again on a new stream.
    Private Sub RaiseDataReceived(ByVal Port As SerialPort, ByVal OpenedStream As Object, ByVal Opener As Threading.SynchronizationContext)
        Dim Chars As Object = Activator.CreateInstance(GetType(SerialDataReceivedEventArgs), BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Object() {SerialData.Chars}, Nothing)
        Do While Port.IsOpen AndAlso PortStream.GetValue(Port) Is OpenedStream
            Try
                If Port.BytesToRead > 0 Then Opener.Send(Sub(State) OnDataReceived.Invoke(Port, New Object() {Chars}), Nothing)
            Catch
            End Try
            Threading.Thread.Sleep(10)
        Loop
    End Sub

End Module
