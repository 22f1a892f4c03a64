' Holds the shared state of the MAIN form's partial class. It has four parallel sets of
' serial-receive and sensor-reading fields, suffixed _1 to _4, PM2.5 and PM10 history arrays,
' scroll and scale settings, and pens, brushes and a font kept for drawing. The only code that
' runs here is the field initializers, in declaration order, followed by the constructor calling
' InitializeComponent. Two Win32 functions are also declared as Public members.
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports Microsoft.Win32
Imports Microsoft.VisualBasic.FileIO
Imports System.IO.Ports
Imports System.Threading.Thread
Partial Public Class MAIN

    ''' <summary>
    ''' Starts at 1, the same numbering used by the _1 to _4 suffixes on the per-port fields below.
    ''' </summary>
    Private CurrentPort As Integer = 1

    Private DrawLive As Boolean = False
    Private DefaultLivewidth As Integer = 400
    Private MaxLiveVertValue As Integer = 10
    Private LiveVscale As Integer = 10
    ''' <summary>
    ''' Field initializers run top to bottom, so this copies DefaultLivewidth's 400 when the
    ''' instance is built. Changing DefaultLivewidth afterwards does not update this span.
    ''' </summary>
    Private LiveScale_Span As Integer = DefaultLivewidth
    Private SettingLive As Boolean = False
    Private ScaleLastPos As Integer = 1
    Private DoLive As Boolean = False
    ''' <summary>
    ''' Stays 0 until something assigns it.
    ''' </summary>
    Private FileSampRate As Integer = 0

    Private VbarValueChaged As Boolean = False

    Private CurrentLoadedFile As String = ""
    Private MANADJ As Double
    Private Startup As Boolean = True

    ''' <summary>
    ''' A VB bound of MaxHist gives MaxHist + 1 elements, indices 0 to MaxHist, in both the PM2.5
    ''' and PM10 arrays.
    ''' </summary>
    Private PM25_1(MaxHist) As Integer            ' Array for PM2.5 Data
    Private PM10_1(MaxHist) As Integer            ' Array for PM10 Data

    'Serial Comm Variables
    Private RXBuffer_1(80) As Byte
    ''' <summary>
    ''' A bound of 80 gives 81 bytes per port, indices 0 to 80.
    ''' </summary>
    Private RXBuffer_2(80) As Byte
    Private RXBuffer_3(80) As Byte
    Private RXBuffer_4(80) As Byte

    Private LED_S2_Colour As System.Drawing.Image = LED_RXOFF
    Private LED_S3_Colour As System.Drawing.Image = LED_RXOFF
    Private LED_S4_Colour As System.Drawing.Image = LED_RXOFF
    Private RXActive_1 As Boolean
    Private NoDataFlag_1 As Boolean
    Private RXActive_2 As Boolean
    Private NoDataFlag_2 As Boolean
    Private RXActive_3 As Boolean
    Private NoDataFlag_3 As Boolean
    Private RXActive_4 As Boolean
    Private NoDataFlag_4 As Boolean
    Private GotData_1 As Boolean
    Private GotData_2 As Boolean
    Private GotData_3 As Boolean
    Private GotData_4 As Boolean
    ''' <summary>
    ''' Each port keeps its own checksum accumulator and buffer index, so bytes from one port never
    ''' touch another port's state. Both start at 0.
    ''' </summary>
    Private CalcCheckSum_1 As Integer
    Private CalcCheckSum_2 As Integer
    Private CalcCheckSum_3 As Integer
    Private CalcCheckSum_4 As Integer
    Private BuffPtr_1 As Integer
    Private BuffPtr_2 As Integer
    Private BuffPtr_3 As Integer
    Private BuffPtr_4 As Integer

    ''' <summary>
    ''' Each port has its own high and low byte pair. A Byte only holds 0 to 255.
    ''' </summary>
    Private InputHigh_1 As Byte
    Private InputLow_1 As Byte
    Private InputHigh_2 As Byte
    Private InputLow_2 As Byte
    Private InputHigh_3 As Byte
    Private InputLow_3 As Byte
    Private InputHigh_4 As Byte
    Private InputLow_4 As Byte
    ''' <summary>
    ''' The readings for port 2 start here. Blocks with the same layout follow for ports 3, 4 and
    ''' then 1, so a change to one block usually needs the same change in the other three.
    ''' </summary>
    Private ConcPM1_0_CF1_2 As Integer
    Private ConcPM2_5_CF1_2 As Integer
    Private ConcPM10_0_CF1_2 As Integer
    Private ConcPM1_0_amb_2 As Integer
    Private ConcPM2_5_amb_2 As Integer
    Private ConcPM10_0_amb_2 As Integer
    Private RawGt0_3um_2 As Integer
    Private RawGt0_5um_2 As Integer
    Private RawGt1_0um_2 As Integer
    Private RawGt2_5um_2 As Integer
    Private RawGt5_0um_2 As Integer
    Private RawGt10_0um_2 As Integer
    Private ModVersion_2 As Integer
    Private RXErrorCode_2 As Integer
    Private FinalChecksum_2 As Integer
    Private ChecksunError_2 As Integer
    Private TIME_IS_UP_2 As Integer
    Private TimeRunning_2 As Integer
    Private AvgCount_2 As Integer
    Private PM25AverageVal_2 As Integer
    Private PM10AverageVal_2 As Integer
    ''' <summary>
    ''' There is no As clause, so under Option Strict Off these averages are Object. They hold
    ''' whatever is assigned, and any use of them is late bound.
    ''' </summary>
    Private AveragePM2_2
    Private AveragePM10_2
    Private ConcPM1_0_CF1_3 As Integer
    Private ConcPM2_5_CF1_3 As Integer
    Private ConcPM10_0_CF1_3 As Integer
    Private ConcPM1_0_amb_3 As Integer
    Private ConcPM2_5_amb_3 As Integer
    Private ConcPM10_0_amb_3 As Integer
    Private RawGt0_3um_3 As Integer
    Private RawGt0_5um_3 As Integer
    Private RawGt1_0um_3 As Integer
    Private RawGt2_5um_3 As Integer
    Private RawGt5_0um_3 As Integer
    Private RawGt10_0um_3 As Integer
    Private ModVersion_3 As Integer
    Private RXErrorCode_3 As Integer
    Private FinalChecksum_3 As Integer
    Private ChecksunError_3 As Integer
    Private TIME_IS_UP_3 As Integer
    Private TimeRunning_3 As Integer
    Private AvgCount_3 As Integer
    Private PM25AverageVal_3 As Integer
    Private PM10AverageVal_3 As Integer
    Private AveragePM2_3
    Private AveragePM10_3
    Private ConcPM1_0_CF1_4 As Integer
    Private ConcPM2_5_CF1_4 As Integer
    Private ConcPM10_0_CF1_4 As Integer
    Private ConcPM1_0_amb_4 As Integer
    Private ConcPM2_5_amb_4 As Integer
    Private ConcPM10_0_amb_4 As Integer
    Private RawGt0_3um_4 As Integer
    Private RawGt0_5um_4 As Integer
    Private RawGt1_0um_4 As Integer
    Private RawGt2_5um_4 As Integer
    Private RawGt5_0um_4 As Integer
    Private RawGt10_0um_4 As Integer
    Private ModVersion_4 As Integer
    Private RXErrorCode_4 As Integer
    Private FinalChecksum_4 As Integer
    Private ChecksunError_4 As Integer
    Private TIME_IS_UP_4 As Integer
    Private TimeRunning_4 As Integer
    Private AvgCount_4 As Integer
    Private PM25AverageVal_4 As Integer
    Private PM10AverageVal_4 As Integer
    Private AveragePM2_4
    Private AveragePM10_4
    Private ConcPM1_0_CF1_1 As Integer
    Private ConcPM2_5_CF1_1 As Integer
    Private ConcPM10_0_CF1_1 As Integer
    Private ConcPM1_0_amb_1 As Integer
    Private ConcPM2_5_amb_1 As Integer
    Private ConcPM10_0_amb_1 As Integer
    Private RawGt0_3um_1 As Integer
    Private RawGt0_5um_1 As Integer
    Private RawGt1_0um_1 As Integer
    Private RawGt2_5um_1 As Integer
    Private RawGt5_0um_1 As Integer
    Private RawGt10_0um_1 As Integer
    Private ModVersion_1 As Integer
    Private RXErrorCode_1 As Integer
    Private FinalChecksum_1 As Integer
    Private ChecksunError_1 As Integer
    Private TIME_IS_UP_1 As Integer
    Private TimeRunning_1 As Integer
    Private AvgCount_1 As Integer
    Private PM25AverageVal_1 As Integer
    Private PM10AverageVal_1 As Integer
    Private AveragePM2_1
    Private AveragePM10_1


    ''' <summary>
    ''' The settle counters start at 0 and are Integers, separate for the horizontal and vertical
    ''' bars.
    ''' </summary>
    Private HBarValueChaged As Boolean = False
    Private HBarSettleTicks As Integer = 0
    Private VbarSettleTicks As Integer = 0
    Private ButtonChanged As Boolean = False


    Private VScale As Integer = 90
    Private InitalVscale As Integer
    ''' <summary>
    ''' These are Doubles, so record counts and offsets kept here can hold fractional values from
    ''' division without truncation.
    ''' </summary>
    Private TotalRecords As Double
    Private StartRecordOffset As Double
    Private Scale_Span As Double
    ''' <summary>
    ''' These pens, brushes and font are created once per instance and reused. penA matches myBrushA
    ''' in blue, and penB matches myBrushB in green, so lines and text drawn with the same letter
    ''' share a colour.
    ''' </summary>
    Private ScalePen As New Pen(Color.LightGray, 1)
    Private pen As New Pen(Color.Black, 1)
    Private penA As New Pen(Color.Blue, 1)
    Private penB As New Pen(Color.Green, 1)
    Private myFont As New Font("Verdana", 8, FontStyle.Regular)
    Private myBrush As Brush = New SolidBrush(Color.Black)
    Private myBrushA As Brush = New SolidBrush(Color.Blue)
    Private myBrushB As Brush = New SolidBrush(Color.Green)

    ''' <summary>
    ''' The graph margin, height and width stay 0 until assigned.
    ''' </summary>
    Private Gmargin As Integer
    Private Gheight As Integer
    Private Gwidth As Integer
    ''' <summary>
    ''' Loading, like Startup, begins True.
    ''' </summary>
    Private Loading As Boolean = True
    Private DrawFile As Boolean = False
    Private LastFile As String = ""
    Private InitalDir As String
    Private WeClosing As Boolean = False

    Private TimeInfoMoved As Boolean = False
    ''' <summary>
    ''' An enum value stored in a Byte must fit 0 to 255. A larger value assigned later throws
    ''' OverflowException under VB's default overflow checks.
    ''' </summary>
    Private ButtonPushed As Byte = ThisButton.Scroll

    ''' <summary>
    ''' The window handle comes back as a 32-bit Integer.
    ''' </summary>
    Public Declare Function GetDesktopWindow Lib "user32" () As Integer

    ''' <summary>
    ''' The Alias binds the ANSI entry point, so Declare marshals the string arguments as ANSI.
    ''' Under the Win32 contract, a return value above 32 means success.
    ''' </summary>
    Public Declare Function ShellExecute Lib "Shell32.dll" Alias "ShellExecuteA" (ByVal hwnd As Integer, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer

    ''' <summary>
    ''' Field initializers run before this body, so the arrays, pens and history buffers already
    ''' exist when InitializeComponent builds the controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
