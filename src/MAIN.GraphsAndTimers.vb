' Draws the PM2.5 and PM10 graphs straight onto the main form and runs the timers that poll up to
' four sensors. The graph has two modes chosen by DoLive: a file view that plots a window of the
' loaded PM25_1 and PM10_1 arrays, and a live view that plots DataPM25_1 and DataPM10_1 as samples
' arrive. Every redraw follows one order: Me.Refresh erases the form, then DrawFileGraph or
' DrawLiveGraph draws axes and labels, then UpdateScale or UpdateLiveGraph draws the data lines.
' Buttons and scroll-bar handlers only set StartRecordOffset, Scale_Span and flags such as
' DrawFile, and Timer1 debounces those flags before redrawing. Timer1Second, TimerDataDecode and
' TimerLEDS share the per-sensor GotData, RXActive and NoDataFlag flags to find out which sensors
' are still sending.
Imports System.Threading
Imports System.Drawing.Drawing2D

Partial Public Class MAIN
    Inherits Form

    ''' <summary>
    ''' Leaves live mode and closes any open data-display and AQI windows, then forces a full-file
    ''' redraw; passing True makes DoFileFull redraw even when the scale already matches the
    ''' defaults.
    ''' </summary>
    Private Sub Change2FileGraph()
        On Error Resume Next
        DoLive = False

        If DataON Then
            DataON = False
            If DataDisplay_1_Open Then DataDisplay_S1.Close()
            If DataDisplay_2_Open Then DataDisplay_S2.Close()
            If DataDisplay_3_Open Then DataDisplay_S3.Close()
            If DataDisplay_4_Open Then DataDisplay_S4.Close()
        End If
        If AQI_LT_Open = True Then
            AQI8AVG.Close()
        End If
        SelectButton(ThisButton.Full)
        DoFileFull(True)
    End Sub

    ''' <summary>
    ''' Resets the file view to show the whole file at the initial vertical scale. Xcount counts how
    ''' many of the three settings already hold their defaults, so with VScale = InitalVscale,
    ''' StartRecordOffset = 0 and Scale_Span = TotalRecords it reaches 3 and the call returns at
    ''' once unless Redo is True.
    ''' </summary>
    Private Sub DoFileFull(Optional Redo As Boolean = False)
        On Error Resume Next
        Dim Xcount As Byte = 0
        ' Live mode owns the drawing surface, so the file view is never drawn over it.
        If DoLive = True Then Exit Sub

        If VScale = InitalVscale Then Xcount += 1

        If StartRecordOffset = 0 Then Xcount += 1

        If Scale_Span = (StartRecordOffset + TotalRecords) Then Xcount += 1

        If Xcount = 3 Then
            If Redo = False Then Exit Sub
        End If

        VScale = InitalVscale
        StartRecordOffset = 0
        Scale_Span = StartRecordOffset + TotalRecords

        ' In span mode the scroll bar holds the span; in scroll mode it holds the start offset.
        Select Case ButtonPushed
            Case ThisButton.Span
                HScrollBar.Maximum = TotalRecords
                HScrollBar.Value = Scale_Span
            Case ThisButton.Scroll
                HScrollBar.Maximum = TotalRecords
                HScrollBar.Value = StartRecordOffset
        End Select
        ' ButtonChanged tells Timer1 that the scroll-bar change made above is already covered by
        ' this redraw, so it should not trigger a second one.
        ButtonChanged = True
        Me.Refresh()
        DrawFileGraph()
        UpdateScale()
    End Sub

    ''' <summary>
    ''' Draws the file-view axes, grid, time labels and legend, but no data. It uses CreateGraphics,
    ''' so everything drawn is lost when the form repaints, and a caller must Refresh first to clear
    ''' old lines.
    ''' </summary>
    Private Sub DrawFileGraph()
        On Error Resume Next
        Dim XValue As Integer
        Dim Gdata, MajVertVal As Integer
        Dim SamplesSinceMarker As Double
        Dim Xvsscale As Integer
        Dim XPos, XPosSub, MajTimeDiv As Integer
        Dim Message As String = ""
        Dim gr As Graphics
        gr = Me.CreateGraphics

        gr.DrawLine(pen, Gmargin, Gheight + 5, Gmargin, 0)
        gr.DrawLine(pen, Gmargin, Gheight + 1, Gmargin + Gwidth, Gheight + 1)

        ' Clamping to 10 keeps the divisor Gheight / MajVertVal large enough to give usable tick
        ' spacing.
        If VScale < 10 Then VScale = 10
        MajVertVal = VScale
        ' Above 300 the ticks go in steps of 20. Every such value is a multiple of 5, so each tick
        ' then gets a label and a grid line.
        If MajVertVal > 300 Then
            Xvsscale = 20
        Else
            Xvsscale = 1
        End If
        For XValue = 0 To MajVertVal Step Xvsscale        ' count from zero to Vscale.
            ' Value-to-pixel mapping with 0 at the bottom edge: for Gheight 400 and VScale 100,
            ' XValue 25 lands at 400 - 4 * 25 = 300.
            Gdata = Gheight - (Gheight / MajVertVal) * XValue
            XPosSub = Gmargin - 5
            If XValue Mod 5 = 0 Then
                gr.DrawString(Str(XValue), myFont, myBrush, Gmargin - 42, Gdata - 8)
                XPosSub = Gmargin - 15
                gr.DrawLine(ScalePen, Gmargin, Gdata, Gmargin + Gwidth - 5, Gdata)
            End If
            gr.DrawLine(pen, Gmargin, Gdata, XPosSub, Gdata)
        Next
        'draw the x axies
        SamplesSinceMarker = 10000
        ' A minimum of 10 keeps Gwidth / Scale_Span and Scale_Span / 20 from collapsing on very
        ' small files.
        If Scale_Span < 10 Then Scale_Span = 10
        For XValue = 0 To Scale_Span       ' count across x following span parameter uising Multi sample offset 
            'Using sample offset.
            XPosSub = Gmargin - 5
            XPos = Gmargin + (Gwidth / Scale_Span) * XValue
            ' SamplesSinceMarker starts at 10000, so the first pass (XValue 0) always draws a marker
            ' at the origin. After that a marker is drawn every MajTimeDiv + MANADJ samples.
            SamplesSinceMarker += 1
            ' Label in minutes for the absolute record under this tick: with StartRecordOffset
            ' 100, XValue 20 and FileSampRate 6 s it gets (120 * 6) / 60 = 12.
            Message = Convert2Text((XValue + StartRecordOffset) * FileSampRate / (60), 1)
            ' The assignment to an Integer rounds, so a span of 200 gives 10 and a span of 30
            ' gives 2 (1.5 rounds to even).
            MajTimeDiv = Scale_Span / 20

            If SamplesSinceMarker >= MajTimeDiv + MANADJ Then 'adjust this number to adjust the major marker placement sensitivity
                SamplesSinceMarker = 0
                gr.DrawLine(ScalePen, XPos, Gheight, XPos, 1)
                gr.DrawLine(pen, XPos, Gheight + 4, XPos, Gheight + 10)
                gr.DrawString(Message, myFont, myBrush, XPos - 12, Gheight + 14)
            End If
        Next
        gr.DrawString("Sample Rate:" & Str(FileSampRate) & " - time line in minutes", myFont, myBrush, Gmargin, Gheight + 33)
        ''legends
        Xvsscale = Gheight + 33
        gr.DrawString("PM2.5", myFont, myBrushA, Gmargin * 6, Xvsscale)
        gr.DrawString("PM10", myFont, myBrushB, Gmargin * 7.6, Xvsscale)
        gr.Dispose()
    End Sub

    ''' <summary>
    ''' Draws the file data as line segments from one record to the next across the current window.
    ''' It must run after DrawFileGraph, since that method and Me.Refresh erase nothing on their
    ''' own. Values above VScale map to negative Y and are drawn above the plot area.
    ''' </summary>
    Private Sub UpdateScale() 'used for files only 
        On Error Resume Next
        Dim Record, i As Integer
        Dim XPos, XPosA, YValA, YValB As Integer
        Dim gr As Graphics = Me.CreateGraphics
        ' Segment i joins records Record - 1 and Record, so records StartRecordOffset to
        ' StartRecordOffset + Scale_Span - 1 are read. Only sensor 1's arrays are plotted.
        For i = 1 To Scale_Span - 1
            Record = StartRecordOffset + i
            ' Each segment is Gwidth / Scale_Span pixels wide: with Gwidth 800 and a span of 200,
            ' segment i runs from 4 * (i - 1) to 4 * i pixels past Gmargin.
            XPos = Gmargin + (Gwidth / Scale_Span) * (i - 1)
            XPosA = Gmargin + (Gwidth / Scale_Span) * (i)
            ' For Gheight 400 and VScale 100, a PM2.5 reading of 50 gives Y = 400 - 0.5 * 400 =
            ' 200.
            YValA = Gheight - (PM25_1(Record - 1) / VScale) * Gheight
            YValB = Gheight - (PM25_1(Record) / VScale) * Gheight
            gr.DrawLine(penA, XPos, YValA, XPosA, YValB)
            YValA = Gheight - (PM10_1(Record - 1) / VScale) * Gheight
            YValB = Gheight - (PM10_1(Record) / VScale) * Gheight
            gr.DrawLine(penB, XPos, YValA, XPosA, YValB)
        Next 'draw graph
        gr.Dispose()
    End Sub

    ''' <summary>
    ''' Span-mode button. The first press only switches the scroll bar to control the span. A second
    ''' press while already in span mode widens the span back to the whole file and redraws, unless
    ''' it already covers the whole file.
    ''' </summary>
    Private Sub ButtonSpan_Click(sender As Object, e As EventArgs) Handles ButtonSpan.Click
        On Error Resume Next
        If DoLive = True Then Change2FileGraph()
        If ButtonPushed = ThisButton.Span Then    'this button clear all values back to defaults.
            SelectButton(ButtonPushed)
            If Scale_Span = TotalRecords Then Exit Sub
            Scale_Span = TotalRecords
            HScrollBar.Maximum = TotalRecords
            HScrollBar.Value = Scale_Span
            ButtonChanged = True
            Me.Refresh()
            DrawFileGraph()
            UpdateScale()
        Else
            ButtonPushed = ThisButton.Span
            SelectButton(ButtonPushed)
            ' SmallChange 1 lets the arrows move the span one record at a time.
            HScrollBar.SmallChange = 1
            HScrollBar.Maximum = TotalRecords
            HScrollBar.Value = Scale_Span
        End If
    End Sub

    ''' <summary>
    ''' Scroll-mode button. The first press switches the scroll bar to control the start offset. A
    ''' second press jumps back to record 0 and redraws, unless the bar is already at 0.
    ''' </summary>
    Private Sub ButtonScroll_Click(sender As Object, e As EventArgs) Handles ButtonSCROLL.Click
        On Error Resume Next
        If DoLive = True Then Change2FileGraph()
        If ButtonPushed = ThisButton.Scroll Then    'this button jupms to the begining of scroll.
            If HScrollBar.Value = 0 Then Exit Sub
            ButtonChanged = True
            StartRecordOffset = 0 'start of the file.
            ' Limiting the maximum to TotalRecords - Scale_Span keeps the window inside the data:
            ' 1000 records with a span of 200 let the offset run from 0 to 800. When the span
            ' covers the whole file the limit falls back to TotalRecords.
            If Scale_Span < TotalRecords Then HScrollBar.Maximum = TotalRecords - Scale_Span Else HScrollBar.Maximum = TotalRecords
            HScrollBar.Value = StartRecordOffset
            Me.Refresh()
            ButtonChanged = True
            DrawFileGraph()
            UpdateScale()
        Else
            ButtonPushed = ThisButton.Scroll
            SelectButton(ButtonPushed)
            If Scale_Span < TotalRecords Then
                HScrollBar.Maximum = TotalRecords - Scale_Span
            Else
                HScrollBar.Maximum = TotalRecords
            End If
            HScrollBar.Value = StartRecordOffset
        End If
    End Sub

    ''' <summary>
    ''' Opens the help document with the shell's Open verb, using the desktop window as owner. Any
    ''' raised error is shown in a message box instead of being ignored.
    ''' </summary>
    Private Sub ButtonHELP_Click(sender As Object, e As EventArgs) Handles ButtonHelp.Click
        On Error GoTo Err_Sub
        Const SW_SHOWNORMAL = 1
        Dim VHandle As Integer
        ' The path is AppPath joined directly to the file name with no separator added here.
        Dim MyDoc As String = AppPath & "PMS7003 display.pdf"
        ' Empty, not Nothing: Mono's marshalling of these ByVal String arguments throws on Nothing.
        Dim Parameters As String = ""
        VHandle = GetDesktopWindow()
        ShellExecute(VHandle, "Open", MyDoc, Parameters, 0, SW_SHOWNORMAL)
        Exit Sub
Err_Sub:
        MsgBox(Err.Description)
    End Sub

    ''' <summary>
    ''' Moves the scale setting that the active button owns to the bar's value but does not redraw.
    ''' HBarSettleTicks is cleared so that Timer1 waits for the bar to settle.
    ''' </summary>
    Private Sub HScrollBar_Scroll(sender As Object, e As ScrollEventArgs) Handles HScrollBar.Scroll
        On Error Resume Next
        If DoLive Then Exit Sub
        Select Case ButtonPushed
            Case ThisButton.Span
                ' Rejects spans that would run past the last record: with offset 900 of 1000
                ' records, a value of 150 gives 1050 and is ignored. Clearing HBarValueChaged also
                ' drops any pending redraw.
                If StartRecordOffset + HScrollBar.Value > TotalRecords Then
                    HBarValueChaged = False ' Upper end inscroll bar thummb pos (x, TotalRecords - Span + 1) to (x, _TotalREcords)
                    HBarSettleTicks = 0
                    Exit Sub
                End If

                Scale_Span = HScrollBar.Value
            Case ThisButton.Scroll
                StartRecordOffset = HScrollBar.Value
        End Select
        HBarSettleTicks = 0
    End Sub

    Private Sub HScrollBar_ValueChanged(sender As Object, e As EventArgs) Handles HScrollBar.ValueChanged
        On Error Resume Next
        If DoLive Then Exit Sub
        ' Each value change sets HBarSettleTicks back to 0, so a redraw is put off while the bar
        ' keeps moving.
        HBarValueChaged = True
        HBarSettleTicks = 0
    End Sub

    ''' <summary>
    ''' TimeInfoMoved is only raised while the mouse is held on the time label; its release triggers
    ''' a full file redraw.
    ''' </summary>
    Private Sub LabelTime_MouseDown(sender As Object, e As MouseEventArgs)
        If DoLive = True Then Exit Sub
        TimeInfoMoved = True
    End Sub

    Private Sub LabelTime_MouseUp(sender As Object, e As MouseEventArgs)
        If DoLive = True Then Exit Sub
        TimeInfoMoved = False
        Me.Refresh()
        DrawFileGraph()
        UpdateScale()
    End Sub

    ''' <summary>
    ''' Runs the redraw logic on the UI thread: debounces the two scroll bars, redraws after a
    ''' window-state change, carries out a requested switch to live mode, and performs any pending
    ''' file redraw.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        On Error Resume Next
        ' Drawing done through CreateGraphics is lost on minimize or restore, so a change of state
        ' forces a full redraw.
        Static LastWindowState As Integer = WindowState

        ' LastWindowState is updated while minimized, so the later restore is seen as a change.
        If WindowState = FormWindowState.Minimized Then
            LastWindowState = WindowState
            Exit Sub
        End If

        ' The flag must still be set on a second tick (VbarSettleTicks reaching 2) before a redraw
        ' is requested.
        If VbarValueChaged = True Then
            VbarSettleTicks += 1
            If VbarSettleTicks > 1 Then
                VbarSettleTicks = 0
                DrawFile = True
                VbarValueChaged = False
            End If
        Else
            VbarSettleTicks = 0
        End If

        If HBarValueChaged Then
            ' When a button handler has already redrawn, the change it made to the bar is dropped:
            ' the flags are cleared and the count restarts, so the check below cannot fire on this
            ' tick.
            If ButtonChanged Then
                HBarValueChaged = False
                ButtonChanged = False
                HBarSettleTicks = 0
            End If
            HBarSettleTicks = HBarSettleTicks + 1
            ' As with VbarSettleTicks, the redraw fires on the second consecutive tick, which
            ' debounces scroll-bar changes.
            If HBarSettleTicks > 1 Then
                HBarSettleTicks = 0
                DrawFile = True
                HBarValueChaged = False
            End If
        Else
            HBarSettleTicks = 0
        End If

        ' When the window state has not changed, the full redraw below is skipped.
        If LastWindowState = WindowState Then GoTo SkipStateChange
        Me.Refresh()
        DrawButtons()
        If DoLive Then
            SetLive()
        Else
            DrawFileGraph()
            UpdateScale()
        End If
        LastWindowState = WindowState
        ' The full redraw has just drawn the current file view, so a pending DrawFile request
        ' would only repeat it.
        DrawFile = False
SkipStateChange:
        ' DrawLive is a one-shot request: it is cleared, then the live graph is drawn and the Live
        ' button highlighted.
        If DrawLive = True Then
            DrawLive = False
            SetLive()
            SelectButton(ThisButton.Live)
        End If

        ' File redraws are only done outside live mode; a DrawFile flag set during live mode stays
        ' pending until live mode ends.
        If DoLive Then Exit Sub
        If DrawFile = True Then
            DrawFile = False
            Me.Refresh()
            DrawFileGraph()
            UpdateScale()
        End If
    End Sub

    ''' <summary>
    ''' Live mode needs sensor port 1 open. Without it, the port settings window opens and the Full
    ''' button stays selected.
    ''' </summary>
    Private Sub ButLive_Click(sender As Object, e As EventArgs) Handles ButLive.Click
        On Error Resume Next

        If Port_1_open = False Then
            SetCOM.Show()
            SelectButton(ThisButton.Full)
            Exit Sub
        End If

        SetLive()
        SelectButton(ThisButton.Live)
    End Sub

    ''' <summary>
    ''' Picks the default live width in samples for the sample rate in seconds, so most rates show a
    ''' similar stretch of time: 1 s gives 800 samples (800 s), 5 s gives 200, 10 s gives 100 and 20
    ''' s gives 50 (1000 s each), and 60 s gives 20 and 120 s gives 10 (1200 s each). Any other rate
    ''' gets 400 samples.
    ''' </summary>
    Private Sub SetSampleRate()
        On Error Resume Next
        Select Case DustSampleRate
            Case 1
                DefaultLivewidth = 800
            Case 5
                DefaultLivewidth = 200
            Case 10
                DefaultLivewidth = 100
            Case 20
                DefaultLivewidth = 50
            Case 60
                DefaultLivewidth = 20
            Case 120
                DefaultLivewidth = 10
            Case Else
                DefaultLivewidth = 400
        End Select
    End Sub

    ''' <summary>
    ''' Switches to live mode and redraws the live view from the start. SettingLive guards against
    ''' re-entry and makes UpdateLiveGraph exit while the axes are drawn. It is cleared before
    ''' UpdateLiveGraph runs so that the data lines can then be drawn.
    ''' </summary>
    Private Sub SetLive()
        On Error Resume Next
        If SettingLive = True Then Exit Sub
        SettingLive = True
        DoLive = True
        LiveVscale = 0
        ' LiveVscale takes MaxLiveVertValue only when that value is above 5; otherwise it stays at
        ' the 0 set just before.
        If MaxLiveVertValue > LiveVscale + 5 Then LiveVscale = MaxLiveVertValue
        Me.Refresh()
        SetSampleRate()
        DrawLiveGraph()
        SettingLive = False
        ' Starting from position 1 makes UpdateLiveGraph draw every segment from the first pair of
        ' samples.
        ScaleLastPos = 1
        UpdateLiveGraph()
    End Sub

    ''' <summary>
    ''' Live-view counterpart of DrawFileGraph. It draws the same layout but uses LiveVscale and
    ''' LiveScale_Span without the minimum of 10, places markers without MANADJ, and always starts
    ''' the time labels at 0.
    ''' </summary>
    Private Sub DrawLiveGraph()
        On Error Resume Next
        Dim XValue As Integer
        Dim Gdata, MajVertVal As Integer
        Dim SamplesSinceMarker As Double
        Dim Xvsscale As Integer
        Dim XPos, XPosSub, MajTimeDiv As Integer
        Dim Message As String = ""
        Dim gr As Graphics
        gr = Me.CreateGraphics
        gr.DrawLine(pen, Gmargin, Gheight + 5, Gmargin, 0)
        gr.DrawLine(pen, Gmargin, Gheight + 1, Gmargin + Gwidth, Gheight + 1)
        MajVertVal = LiveVscale
        If MajVertVal > 300 Then
            Xvsscale = 20
        Else
            Xvsscale = 1
        End If
        For XValue = 0 To MajVertVal Step Xvsscale   ' count from zero to Vscale.
            Gdata = Gheight - (Gheight / MajVertVal) * XValue
            XPosSub = Gmargin - 5
            If XValue Mod 5 = 0 Then
                gr.DrawString(Str(XValue), myFont, myBrush, Gmargin - 42, Gdata - 8)
                XPosSub = Gmargin - 15
                gr.DrawLine(ScalePen, Gmargin, Gdata, Gmargin + Gwidth - 5, Gdata)
            End If
            gr.DrawLine(pen, Gmargin, Gdata, XPosSub, Gdata)
        Next
        'draw the x axies
        SamplesSinceMarker = 10000
        For XValue = 0 To LiveScale_Span
            XPosSub = Gmargin - 5
            XPos = Gmargin + (Gwidth / LiveScale_Span) * XValue
            SamplesSinceMarker += 1
            ' Minutes since the first live sample: at a 10 s rate, XValue 30 is labelled 5.
            Message = Convert2Text((XValue * DustSampleRate) / (60), 1)
            MajTimeDiv = LiveScale_Span / 20
            If SamplesSinceMarker >= MajTimeDiv Then
                SamplesSinceMarker = 0
                gr.DrawLine(ScalePen, XPos, Gheight, XPos, 1)
                gr.DrawLine(pen, XPos, Gheight + 4, XPos, Gheight + 10)
                gr.DrawString(Message, myFont, myBrush, XPos - 12, Gheight + 14)
            End If
        Next
        gr.DrawString("Sample Rate:" & Str(DustSampleRate) & " - time line in minutes", myFont, myBrush, Gmargin, Gheight + 33)
        ''legends
        Xvsscale = Gheight + 33
        gr.DrawString("PM2.5", myFont, myBrushA, Gmargin * 6, Xvsscale)
        gr.DrawString("PM10", myFont, myBrushB, Gmargin * 7.6, Xvsscale)
        gr.Dispose()
    End Sub

    ''' <summary>
    ''' Draws only the segments added since the last call, so it can run after each new sample
    ''' without redrawing everything. Segment i joins samples i - 1 and i, and the loop starts at
    ''' ScaleLastPos, so the new segments join on to the last one drawn.
    ''' </summary>
    Private Sub UpdateLiveGraph() 'live only (Not FULL graph)
        On Error Resume Next
        Dim i As Integer
        Dim XPos, XPosA, YValA, YValB As Integer
        Dim gr As Graphics
        If SettingLive = True Then Exit Sub
        If LogDataCount_1 < 2 Then Exit Sub  'not enought data.
        gr = Me.CreateGraphics
        ' With ScaleLastPos 5 and 8 samples logged, this draws segments 4-5, 5-6 and 6-7.
        ' ScaleLastPos then becomes 8, so a ninth sample adds just 7-8.
        For i = ScaleLastPos To LogDataCount_1 - 1
            XPos = Gmargin + (Gwidth / LiveScale_Span) * (i - 1)
            XPosA = Gmargin + (Gwidth / LiveScale_Span) * (i)
            YValA = Gheight - (DataPM25_1(i - 1) / LiveVscale) * Gheight
            YValB = Gheight - (DataPM25_1(i) / LiveVscale) * Gheight
            gr.DrawLine(penA, XPos, YValA, XPosA, YValB)
            YValA = Gheight - (DataPM10_1(i - 1) / LiveVscale) * Gheight
            YValB = Gheight - (DataPM10_1(i) / LiveVscale) * Gheight
            gr.DrawLine(penB, XPos, YValA, XPosA, YValB)
        Next 'draw graph
        ScaleLastPos = LogDataCount_1
        gr.Dispose()
    End Sub

    ''' <summary>
    ''' Toggles the per-sensor data windows. Opening them first closes the AQI window and forces
    ''' live mode, then shows a window for each open port. If no port is open, the port settings
    ''' window opens and Full is selected instead.
    ''' </summary>
    Private Sub ButtonData_Click(sender As Object, e As EventArgs) Handles ButtonData.Click
        On Error Resume Next
        Dim ComNorOpen As Boolean = True
        If DataON = True Then
            DataON = False
            If DataDisplay_1_Open Then DataDisplay_S1.Close()
            If DataDisplay_2_Open Then DataDisplay_S2.Close()
            If DataDisplay_3_Open Then DataDisplay_S3.Close()
            If DataDisplay_4_Open Then DataDisplay_S4.Close()
            ButtonData.BackColor = Color.PowderBlue
        Else
            If AQI_LT_Open = True Then AQI8AVG.Close()
            If DoLive = False Then
                SetLive()
                DoLive = True
                SelectButton(ThisButton.Live)
            End If
            DataON = True
            SelectButton(ThisButton.Data)
            If Port_1_open = True Then
                DataDisplay_S1.Show()
                ComNorOpen = False
            End If
            If Port_2_open = True Then
                DataDisplay_S2.Show()
                ComNorOpen = False
            End If
            If Port_3_open = True Then
                DataDisplay_S3.Show()
                ComNorOpen = False
            End If
            If Port_4_open = True Then
                DataDisplay_S4.Show()
                ComNorOpen = False
            End If
            If ComNorOpen = True Then
                SetCOM.Show()
                SelectButton(ThisButton.Full)
            End If
        End If
        ' Returning focus to the main form keeps the data windows just shown from holding it.
        Me.Focus()
    End Sub

    ''' <summary>
    ''' Forces live mode, then toggles the AQI window. Opening it closes the data windows and resets
    ''' the Data button colour, so the two views are never open together.
    ''' </summary>
    Private Sub ButtonAQI_Click(sender As Object, e As EventArgs) Handles ButtonAQI.Click
        On Error Resume Next
        If DoLive = False Then
            SetLive()
            DoLive = True
            SelectButton(ThisButton.Live)
        End If

        If AQI_LT_Open = True Then ' this is a toggle.
            AQI8AVG.Close()
        Else
            DataON = False
            If DataDisplay_1_Open Then DataDisplay_S1.Close()
            If DataDisplay_2_Open Then DataDisplay_S2.Close()
            If DataDisplay_3_Open Then DataDisplay_S3.Close()
            If DataDisplay_4_Open Then DataDisplay_S4.Close()
            ButtonData.BackColor = Color.PowderBlue
            AQI8AVG.Show()
        End If
    End Sub

    ''' <summary>
    ''' Toggles the sensor save window, switching to live mode first when needed.
    ''' </summary>
    Private Sub ButSave_Click(sender As Object, e As EventArgs) Handles ButSave.Click
        On Error Resume Next
        If DoLive = False Then SetLive()
        If SaveSensorOpen = True Then
            SAVESensor.Close()
        Else
            SAVESensor.Show()
        End If
    End Sub

    ''' <summary>
    ''' Saves sensor 1's log and returns whether the save worked. When ClearGraph_Save is set, a
    ''' successful save also clears the log counters, min/max values and start stamps so that
    ''' logging starts fresh, and it redraws an empty live graph.
    ''' </summary>
    Function SaveSensor1() As Boolean
        On Error Resume Next
        ' A failed save returns False and keeps the log.
        SaveSensor1 = SaveSensorDataS1()
        If Not SaveSensor1 Then Exit Function
        If ClearGraph_Save = True Then
            AutoSaveCount_1 = 0
            Minutecounter_1 = 0
            MaxLiveVertValue = 25 'set the default graph verticle start value
            LOG_Start_1 = ""
            Date_Start_1 = ""
            MaxPM10_1 = 0
            MaxPM25_1 = 0
            ' Minimums start at 100 and maximums at 0.
            MinPM10_1 = 100
            MinPM25_1 = 100
            LogDataCount_1 = 0
            ' The live span goes back to the default width that SetSampleRate chose for the
            ' current rate.
            LiveScale_Span = DefaultLivewidth
            SetLive()
        End If
    End Function

    ''' <summary>
    ''' Runs once a second. It updates the title, checks whether each sensor received data during
    ''' the last second, and advances that sensor's counters only while it is receiving.
    ''' </summary>
    Private Sub Timer1Second_Tick(sender As Object, e As EventArgs) Handles Timer1Second.Tick
        On Error Resume Next
        If AQI_LT_Open = True Then AQI8AVG.ShowLtAQI()
        If DoLive = True Then
            Me.Text = "LIVE DATA GRAPH - Sample Rate =" & Str(DustSampleRate) & " Second(s)"
        Else
            ButtonAQI.Text = "AQI"
            If CurrentLoadedFile = "" Then CurrentLoadedFile = "No File"
            Me.Text = CurrentLoadedFile
        End If

        ' RXActive handshake: TimerDataDecode sets the flag when data arrives, and this tick
        ' clears it. A flag still False at the next tick means a whole second passed with nothing
        ' received, so NoDataFlag is raised and the LED is turned off.
        If RXActive_1 = True Then
            RXActive_1 = False
        Else
            NoDataFlag_1 = True
            ButLED.BackgroundImage = LED_RXOFF
            DataDisplay_S1.ButLED.BackgroundImage = LED_RXOFF
        End If

        If RXActive_2 = True Then
            RXActive_2 = False
        Else
            NoDataFlag_2 = True
            DataDisplay_S2.ButLED.BackgroundImage = LED_RXOFF
        End If

        If RXActive_3 = True Then
            RXActive_3 = False
        Else
            NoDataFlag_3 = True
            DataDisplay_S3.ButLED.BackgroundImage = LED_RXOFF
        End If

        If RXActive_4 = True Then
            RXActive_4 = False
        Else
            NoDataFlag_4 = True
            DataDisplay_S4.ButLED.BackgroundImage = LED_RXOFF
        End If

        ''timer stuff
        If NoDataFlag_1 = False Then
            ' Counts seconds despite its name: every 60 ticks AutoSaveCount_1 goes up by one, so
            ' it holds minutes of received data.
            Minutecounter_1 += 1 ' if live tick one minute 
            If Minutecounter_1 >= 60 Then
                Minutecounter_1 = 0  ' reset minutecounter
                AutoSaveCount_1 += 1 ' increment auto save log time counter 
            End If

            SecondsCountS1 += 1
            If SecondsCountS1 >= 60 Then
                SecondsCountS1 = 0
                MinutesRunningS1 += 1
            End If

            ' Counts received seconds up to DustSampleRate and then raises TIME_IS_UP_1. At a 5 s
            ' rate the flag becomes 1 after five counted ticks, and counting stops while it stays
            ' 1.
            If TIME_IS_UP_1 = 0 Then
                TimeRunning_1 += 1
                If TimeRunning_1 >= DustSampleRate Then
                    TimeRunning_1 = 0
                    TIME_IS_UP_1 = 1
                End If
            End If
        End If

        ' Sensors 2 to 4 repeat sensor 1's counters with their own variables but share the same
        ' DustSampleRate.
        If NoDataFlag_2 = False Then
            Minutecounter_2 += 1
            If Minutecounter_2 >= 60 Then
                Minutecounter_2 = 0
                AutoSaveCount_2 += 1
            End If

            SecondsCountS2 += 1
            If SecondsCountS2 >= 60 Then
                SecondsCountS2 = 0
                MinutesRunningS2 += 1
            End If

            If TIME_IS_UP_2 = 0 Then
                TimeRunning_2 += 1
                If TimeRunning_2 >= DustSampleRate Then
                    TimeRunning_2 = 0
                    TIME_IS_UP_2 = 1
                End If
            End If
        End If

        If NoDataFlag_3 = False Then
            Minutecounter_3 += 1
            If Minutecounter_3 >= 60 Then
                Minutecounter_3 = 0
                AutoSaveCount_3 += 1
            End If

            SecondsCountS3 += 1
            If SecondsCountS3 >= 60 Then
                SecondsCountS3 = 0
                MinutesRunningS3 += 1
            End If

            If TIME_IS_UP_3 = 0 Then
                TimeRunning_3 += 1
                If TimeRunning_3 >= DustSampleRate Then
                    TimeRunning_3 = 0
                    TIME_IS_UP_3 = 1
                End If
            End If
        End If

        If NoDataFlag_4 = False Then
            Minutecounter_4 += 1
            If Minutecounter_4 >= 60 Then
                Minutecounter_4 = 0
                AutoSaveCount_4 += 1
            End If

            SecondsCountS4 += 1
            If SecondsCountS4 >= 60 Then
                SecondsCountS4 = 0
                MinutesRunningS4 += 1
            End If

            If TIME_IS_UP_4 = 0 Then
                TimeRunning_4 += 1
                If TimeRunning_4 >= DustSampleRate Then
                    TimeRunning_4 = 0
                    TIME_IS_UP_4 = 1
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies the LED images onto the data windows. Sensor 1 mirrors the main form's LED button,
    ''' while sensors 2 to 4 take their stored LED_S2 to LED_S4 colour values, which TimerDataDecode
    ''' sets to the off image when no data is waiting.
    ''' </summary>
    Private Sub TimerLEDS_Tick(sender As Object, e As EventArgs) Handles TimerLEDS.Tick
        On Error Resume Next
        DataDisplay_S1.ButLED.BackgroundImage = ButLED.BackgroundImage
        DataDisplay_S2.ButLED.BackgroundImage = LED_S2_Colour
        DataDisplay_S3.ButLED.BackgroundImage = LED_S3_Colour
        DataDisplay_S4.ButLED.BackgroundImage = LED_S4_Colour
    End Sub

    ''' <summary>
    ''' Polls each station's GotData flag. A station with data is decoded and marked active, which
    ''' clears its no-data state. A station without data gets its LED turned off, and its display is
    ''' zeroed once Timer1Second has flagged it as silent.
    ''' </summary>
    Private Sub TimerDataDecode_Tick(sender As Object, e As EventArgs) Handles TimerDataDecode.Tick
        On Error Resume Next

        '''station 1 '''
        If GotData_1 = True Then
            GetDust_1Data()
            NoDataFlag_1 = False
            RXActive_1 = True
        Else
            ButLED.BackgroundImage = LED_RXOFF
            DataDisplay_S1.ButLED.BackgroundImage = LED_RXOFF
            ' Zeroing waits for NoDataFlag, so a short gap between packets within one second
            ' leaves the last readings shown.
            If NoDataFlag_1 = True Then
                ShowZerosforS1()
                NoDataFlag_1 = True
                RXActive_1 = False
            End If
        End If
        '''end station 1 ''' 

        '''station 2 '''
        If GotData_2 = True Then
            GetDust_2Data()
            NoDataFlag_2 = False
            RXActive_2 = True
        Else
            LED_S2_Colour = LED_RXOFF
            DataDisplay_S2.ButLED.BackgroundImage = LED_RXOFF
            If NoDataFlag_2 = True Then
                ShowZerosforS2()
                NoDataFlag_2 = True
                RXActive_2 = False
            End If
        End If
        '''end station 2 ''' 

        '''station 3 ''' 
        If GotData_3 = True Then
            GetDust_3Data()
            NoDataFlag_3 = False
            RXActive_3 = True
        Else
            LED_S3_Colour = LED_RXOFF
            DataDisplay_S3.ButLED.BackgroundImage = LED_RXOFF
            If NoDataFlag_3 = True Then
                ShowZerosforS3()
                NoDataFlag_3 = True
                RXActive_3 = False
            End If
        End If
        '''end station 3 '''

        '''station 4 ''' 
        If GotData_4 = True Then
            GetDust_4Data()
            NoDataFlag_4 = False
            RXActive_4 = True
        Else
            LED_S4_Colour = LED_RXOFF
            DataDisplay_S4.ButLED.BackgroundImage = LED_RXOFF
            If NoDataFlag_4 = True Then
                ShowZerosforS4()
                NoDataFlag_4 = True
                RXActive_4 = False
            End If
        End If
        '''end station 4 ''' 
    End Sub

    ''' <summary>
    ''' Sets all twelve reading buttons on sensor 1's data window to "0". Under On Error Resume Next
    ''' each assignment is tried even when an earlier one raised an error.
    ''' </summary>
    Sub ShowZerosforS1()
        On Error Resume Next
        DataDisplay_S1.ButPM1.Text = "0" : DataDisplay_S1.ButPm25.Text = "0" : DataDisplay_S1.ButPM10.Text = "0"
        DataDisplay_S1.ButAM1.Text = "0" : DataDisplay_S1.ButAM25.Text = "0" : DataDisplay_S1.ButAM10.Text = "0"
        DataDisplay_S1.ButRaw03.Text = "0" : DataDisplay_S1.ButRaw05.Text = "0" : DataDisplay_S1.ButRaw1.Text = "0"
        DataDisplay_S1.ButRaw25.Text = "0" : DataDisplay_S1.ButRaw5.Text = "0" : DataDisplay_S1.ButRaw10.Text = "0"
    End Sub
End Class
