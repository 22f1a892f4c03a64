Imports System.Drawing.Drawing2D
Imports System.ComponentModel

Partial Public Class MAIN
    Inherits System.Windows.Forms.Form

    Dim d As Integer

    ''' <summary>
    ''' Writes every setting as one value per line at a fixed position, in the same order in both
    ''' branches. Adding, removing or moving a WriteLine shifts every later value, so both branches
    ''' must be changed together. Str puts a leading space before non-negative numbers, so Str(640)
    ''' gives " 640".
    ''' </summary>
    Public Sub SaveSettings()
        ' Save the top, left, height and width of the form 
        ' and the scroll bar values to the initialization file. 
        On Error GoTo Err_Sub 'Error trap this.

        Dim filename As String = "Cht.ini"
        ' When the window is maximized or minimized its bounds are not the restore bounds, so the
        ' four position values already in the file are read back and written again unchanged. This
        ' branch needs an existing file; without one the error trap shows a message and nothing is
        ' saved.
        If Me.WindowState <> FormWindowState.Normal Then
            'If the Form is not Normal then the saved position values are kept.
            ' Create a StreamReader. 
            Dim sr As IO.StreamReader = _
               New IO.StreamReader(AppPath + filename)

            ' The first line holds the directory and is read only to step past it.
            sr.ReadLine()
            ' Read the top value from the file and get the value. 
            Dim Slt As Integer = Val(sr.ReadLine)
            Dim Sll As Integer = Val(sr.ReadLine)
            Dim Slw As Integer = Val(sr.ReadLine)
            ' Read the height value and get the value. 
            Dim Slh As Integer = Val(sr.ReadLine())


            ' Close the StreamReader. 
            sr.Close()

            ' Create a StreamWriter to write to the file. 
            Dim sw As IO.StreamWriter = _
               New IO.StreamWriter(AppPath + filename)

            ' Write the top, left, height, width, and maximized
            '  values to the initialization file as strings. 
            sw.WriteLine(InitalDir)
            sw.WriteLine(Str(Slt))
            sw.WriteLine(Str(Sll)) 'Save the form left value.
            sw.WriteLine(Str(Slw))
            sw.WriteLine(Str(Slh)) 'Save the form height value.
            ' Stored as the enum number: 0 normal, 1 minimized, 2 maximized.
            sw.WriteLine(Str(Me.WindowState)) ' Save the form maximized/minimized state. 
            sw.WriteLine(LastFile)
            sw.WriteLine(Cport_1) 'setcom
            sw.WriteLine(Str(CBaud_1)) 'setcom
            sw.WriteLine(Cport_2) 'setcom
            sw.WriteLine(Str(CBaud_2)) 'setcom
            sw.WriteLine(Cport_3) 'setcom
            sw.WriteLine(Str(CBaud_3)) 'setcom
            sw.WriteLine(Cport_4) 'setcom
            sw.WriteLine(Str(CBaud_4)) 'setcom
            sw.WriteLine(Str(SetComWidth)) 'setcom
            sw.WriteLine(Str(SetComHeight)) 'setcom
            sw.WriteLine(Str(SetComLeft)) 'setcom
            sw.WriteLine(Str(SetComTop)) 'setcom
            sw.WriteLine(Str(SettingTop)) 'setings
            sw.WriteLine(Str(SettingLeft)) 'setings
            sw.WriteLine(Str(SettingWidth)) 'setings
            sw.WriteLine(Str(SettingHeight)) 'setings
            sw.WriteLine(Str(DataTop1)) 'data 1
            sw.WriteLine(Str(DataLeft1)) 'data 1
            sw.WriteLine(Str(DataWidth1)) 'data 1
            sw.WriteLine(Str(DataHeight1)) 'data 1
            sw.WriteLine(Str(DataTop2)) 'data 2
            sw.WriteLine(Str(DataLeft2)) 'data 2
            sw.WriteLine(Str(DataWidth2)) 'data 2
            sw.WriteLine(Str(DataHeight2)) 'data 2
            sw.WriteLine(Str(DataTop3)) 'data 3
            sw.WriteLine(Str(DataLeft3)) 'data 3
            sw.WriteLine(Str(DataWidth3)) 'data 3
            sw.WriteLine(Str(DataHeight3)) 'data 3
            sw.WriteLine(Str(DataTop4)) 'data 4
            sw.WriteLine(Str(DataLeft4)) 'data 4
            sw.WriteLine(Str(DataWidth4)) 'data 4
            sw.WriteLine(Str(DataHeight4)) 'data 4
            sw.WriteLine(Str(AQILtAvgTop)) 'aqi values
            sw.WriteLine(Str(AQILtAvgLeft)) 'aqi values
            sw.WriteLine(Str(DustSampleRate)) 'setings
            ' Flags are stored as "1" or "0" rather than True or False.
            If ZeroSensors234 = True Then
                sw.WriteLine("1") 'setings
            Else
                sw.WriteLine("0") 'setings
            End If
            If ClearGraph_Save = True Then
                sw.WriteLine("1") 'setings
            Else
                sw.WriteLine("0") 'setings
            End If
            sw.WriteLine(Str(SaveEveryX))
            If Auto_Save = True Then
                sw.WriteLine("1") 'setings
            Else
                sw.WriteLine("0") 'setings
            End If
            sw.WriteLine(MinutesRunningS1) 'life timers (the last ones)
            sw.WriteLine(Sensor1LTcount) 'life timers (the last ones)
            sw.WriteLine(Sensor1LTP25)
            sw.WriteLine(Sensor1LTP10)
            sw.WriteLine(MinutesRunningS2) 'life timers (the last ones)
            sw.WriteLine(Sensor2LTcount) 'life timers (the last ones)
            sw.WriteLine(Sensor2LTP25)
            sw.WriteLine(Sensor2LTP10)
            sw.WriteLine(MinutesRunningS3) 'life timers (the last ones)
            sw.WriteLine(Sensor3LTcount) 'life timers (the last ones)
            sw.WriteLine(Sensor3LTP25)
            sw.WriteLine(Sensor3LTP10)
            sw.WriteLine(MinutesRunningS4) 'life timers (the last ones)
            sw.WriteLine(Sensor4LTcount) 'life timers (the last ones)
            sw.WriteLine(Sensor4LTP25)
            sw.WriteLine(Sensor4LTP10)
            sw.WriteLine(SPARE1) 'data
            sw.WriteLine(SPARE2) 'data
            sw.WriteLine(SPARE4) 'data
            sw.WriteLine(SPARE5) 'data
            sw.WriteLine(SPARE7) 'data
            sw.WriteLine(SPARE8) 'data
            sw.WriteLine(SPARE9) 'data

            ' Close the StreamWriter. 
            sw.Close()
        Else
            ' Create a StreamWriter to write to the file. 
            Dim sw As IO.StreamWriter = _
               New IO.StreamWriter(AppPath + filename)

            ' Write the top, left, height, width, and maximized
            '  values to the initialization file as strings. 
            sw.WriteLine(InitalDir)
            sw.WriteLine(Str(Me.Top)) ' Save the form top value. 
            sw.WriteLine(Str(Me.Left)) ' Save the form left value.
            sw.WriteLine(Str(Me.Width)) ' Save the form width value. 
            sw.WriteLine(Str(Me.Height)) ' Save the form height value.
            sw.WriteLine(Str(Me.WindowState)) ' Save the form maximized/minimized state. 
            sw.WriteLine(LastFile)
            sw.WriteLine(Cport_1) 'setcom
            sw.WriteLine(Str(CBaud_1)) 'setcom
            sw.WriteLine(Cport_2) 'setcom
            sw.WriteLine(Str(CBaud_2)) 'setcom
            sw.WriteLine(Cport_3) 'setcom
            sw.WriteLine(Str(CBaud_3)) 'setcom
            sw.WriteLine(Cport_4) 'setcom
            sw.WriteLine(Str(CBaud_4)) 'setcom
            sw.WriteLine(Str(SetComWidth)) 'setcom
            sw.WriteLine(Str(SetComHeight)) 'setcom
            sw.WriteLine(Str(SetComLeft)) 'setcom
            sw.WriteLine(Str(SetComTop)) 'setcom
            sw.WriteLine(Str(SettingTop)) 'setings
            sw.WriteLine(Str(SettingLeft)) 'setings
            sw.WriteLine(Str(SettingWidth)) 'setings
            sw.WriteLine(Str(SettingHeight)) 'setings
            sw.WriteLine(Str(DataTop1)) 'data 1
            sw.WriteLine(Str(DataLeft1)) 'data 1
            sw.WriteLine(Str(DataWidth1)) 'data 1
            sw.WriteLine(Str(DataHeight1)) 'data 1
            sw.WriteLine(Str(DataTop2)) 'data 2
            sw.WriteLine(Str(DataLeft2)) 'data 2
            sw.WriteLine(Str(DataWidth2)) 'data 2
            sw.WriteLine(Str(DataHeight2)) 'data 2
            sw.WriteLine(Str(DataTop3)) 'data 3
            sw.WriteLine(Str(DataLeft3)) 'data 3
            sw.WriteLine(Str(DataWidth3)) 'data 3
            sw.WriteLine(Str(DataHeight3)) 'data 3
            sw.WriteLine(Str(DataTop4)) 'data 4
            sw.WriteLine(Str(DataLeft4)) 'data 4
            sw.WriteLine(Str(DataWidth4)) 'data 4
            sw.WriteLine(Str(DataHeight4)) 'data 4
            sw.WriteLine(Str(AQILtAvgTop)) 'aqi values
            sw.WriteLine(Str(AQILtAvgLeft)) 'aqi values
            sw.WriteLine(Str(DustSampleRate)) 'setings
            If ZeroSensors234 = True Then
                sw.WriteLine("1") 'setings
            Else
                sw.WriteLine("0") 'setings
            End If
            If ClearGraph_Save = True Then
                sw.WriteLine("1") 'setings
            Else
                sw.WriteLine("0") 'setings
            End If
            sw.WriteLine(Str(SaveEveryX))
            If Auto_Save = True Then
                sw.WriteLine("1") 'setings
            Else
                sw.WriteLine("0") 'setings
            End If
            sw.WriteLine(MinutesRunningS1) 'life timers (the last ones)
            sw.WriteLine(Sensor1LTcount) 'life timers (the last ones)
            sw.WriteLine(Sensor1LTP25)
            sw.WriteLine(Sensor1LTP10)
            sw.WriteLine(MinutesRunningS2) 'life timers (the last ones)
            sw.WriteLine(Sensor2LTcount) 'life timers (the last ones)
            sw.WriteLine(Sensor2LTP25)
            sw.WriteLine(Sensor2LTP10)
            sw.WriteLine(MinutesRunningS3) 'life timers (the last ones)
            sw.WriteLine(Sensor3LTcount) 'life timers (the last ones)
            sw.WriteLine(Sensor3LTP25)
            sw.WriteLine(Sensor3LTP10)
            sw.WriteLine(MinutesRunningS4) 'life timers (the last ones)
            sw.WriteLine(Sensor4LTcount) 'life timers (the last ones)
            sw.WriteLine(Sensor4LTP25)
            sw.WriteLine(Sensor4LTP10)
            sw.WriteLine(SPARE1) 'data
            sw.WriteLine(SPARE2) 'data
            sw.WriteLine(SPARE4) 'data
            sw.WriteLine(SPARE5) 'data
            sw.WriteLine(SPARE7) 'data
            sw.WriteLine(SPARE8) 'data
            sw.WriteLine(SPARE9) 'data

            ' Close the StreamWriter. 
            sw.Close()
        End If
        Exit Sub
' Any failure above ends the save with only a message.
Err_Sub:
        MsgBox(Err.Description)
    End Sub


    ''' <summary>
    ''' Repaints on every resize step, while the full relayout waits for ResizeEnd. This is skipped
    ''' once closing has begun, since the pens and brushes are disposed then.
    ''' </summary>
    Private Sub Form1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If WeClosing = True Then Exit Sub
        Me.Refresh()

    End Sub

    Private Sub Form1_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        If WeClosing = True Then Exit Sub
        ' Buttons and graph sizes are recalculated first because the redraw below uses Gmargin,
        ' Gheight and Gwidth.
        Call DrawButtons()
        If DoLive = True Then
            Call SetLive()
        Else
            Call DrawFileGraph()
            Call UpdateScale()
        End If


    End Sub

    ''' <summary>
    ''' Lays out every control in proportion to the form size, and assigning a Double to an Integer
    ''' property rounds. A 1500 x 900 form gives Gmargin 100, Gwidth 1200 and Gheight 780. Its
    ''' buttons are 107 wide and 56 high at left 1350, with 10 between them and the first at 15.
    ''' </summary>
    Private Sub DrawButtons()
        ' A failing assignment is skipped, so the rest of the layout still runs.
        On Error Resume Next


        Gmargin = Me.Width / 15
        Gheight = Me.Height - 120   'Allow space for buttons below and the slider on top
        Gwidth = Me.Width - (Me.Width / 5)
        Dim BS, BST, BH, BW, BL As Double

        BS = Me.Height / 90 'size between buttons V
        BST = Me.Height / 60 'top of 1rst button
        BW = Me.Width / 14 'How wide the button is
        BH = Me.Height / 16 'How high the button is
        BL = Me.Width - (Me.Width / 10) 'start of all the buttons

        ' resize all the buttons first

        ButtonSpan.Height = BH
        ButtonSCROLL.Height = BH
        ButtonFULL.Height = BH
        ButtonFile.Height = BH
        ButtonHelp.Height = BH
        ButtonSETUP.Height = BH
        ButtonData.Height = BH
        ButSave.Height = BH
        ButLive.Height = BH
        ButtonAQI.Height = BH
        ButtonCOM.Height = BH


        ButtonSpan.Width = BW
        ButtonSCROLL.Width = BW
        ButtonFULL.Width = BW
        ButtonFile.Width = BW
        ButtonHelp.Width = BW
        ButtonSETUP.Width = BW
        ButtonData.Width = BW
        ButSave.Width = BW
        ButLive.Width = BW
        ButtonAQI.Width = BW
        ButtonCOM.Width = BW


        ButtonFile.Top = BST
        ButtonSpan.Top = BST + BH + BS
        ButtonSCROLL.Top = BST + (BH * 2) + (BS * 2)
        ButtonFULL.Top = BST + (BH * 3) + (BS * 3)
        ' Live starts at 5 button heights but only 2 gaps, which leaves an empty slot after FULL.
        ' On the example form FULL sits at 214 and Live at 316.
        ButLive.Top = BST + (BH * 5) + (BS * 2)
        ButtonAQI.Top = BST + (BH * 6) + (BS * 3)
        ButtonData.Top = BST + (BH * 7) + (BS * 4)
        ButSave.Top = BST + (BH * 8) + (BS * 5)
        ' SETUP uses 9 gaps after Save's 5, which opens a wider space before the setup group.
        ButtonSETUP.Top = BST + (BH * 9) + (BS * 9)
        ButtonCOM.Top = BST + (BH * 10) + (BS * 10)
        ButtonHelp.Top = BST + (BH * 11) + (BS * 11)


        ButtonSpan.Left = BL
        ButtonSCROLL.Left = BL
        ButtonFULL.Left = BL
        ButtonFile.Left = BL
        ButtonHelp.Left = BL
        ButtonSETUP.Left = BL
        ButLive.Left = BL
        ButtonData.Left = BL
        ButSave.Left = BL
        ButtonAQI.Left = BL
        ButtonCOM.Left = BL

        HScrollBar.Height = 20
        ' The scroll bar and LED sit 70 above the form's bottom edge, inside the 120 left out of
        ' Gheight.
        HScrollBar.Top = Me.Height - 70
        HScrollBar.Left = 21 'side * # of sides
        ' Starts at 21, just right of the 19-wide LED at left 1.
        HScrollBar.Width = Gwidth + Gmargin - 20

        ButLED.Left = 1
        ButLED.Width = 19
        ButLED.Top = Me.Height - 70
        ButLED.Height = 20

    End Sub

    Private Sub Form1_CLick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click

    End Sub

    ''' <summary>
    ''' WeClosing is set first so Resize and ResizeEnd stop drawing during shutdown. Settings are
    ''' saved before the pens and brushes are disposed, and Resume Next lets each Dispose run even
    ''' if an earlier one fails.
    ''' </summary>
    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        On Error Resume Next
        WeClosing = True
        Call SaveSettings()
        ScalePen.Dispose()
        pen.Dispose()
        penA.Dispose()
        penB.Dispose()
        myFont.Dispose()
        myBrush.Dispose()
        myBrushA.Dispose()
        myBrushB.Dispose()

    End Sub

    ''' <summary>
    ''' Resets every mode button to its idle color, then highlights the ones for the given
    ''' ThisButton: Span, Full, Scroll, or Live or Data for live mode. Any other code leaves them
    ''' all idle. ButtonAQI and ButLED are not touched, and ButtonChanged is always set True.
    ''' </summary>
    Private Sub SelectButton(ByVal but As Byte)
        On Error Resume Next
        ButtonSETUP.BackColor = Color.DarkSeaGreen
        ButtonCOM.BackColor = Color.DarkSeaGreen
        ButtonHelp.BackColor = Color.DarkGreen

        ButtonSpan.BackColor = Color.Silver
        ButtonSCROLL.BackColor = Color.Silver
        ButtonFULL.BackColor = Color.Silver
        ButLive.BackColor = Color.Silver
        ButtonData.BackColor = Color.Silver
        ButSave.BackColor = Color.Silver
        ButtonFile.BackColor = Color.Silver
        Select Case but
            Case ThisButton.Span
                ButtonSpan.BackColor = Color.LightCoral
                ButtonFile.BackColor = Color.PowderBlue
            Case ThisButton.Scroll
                ButtonSCROLL.BackColor = Color.LightCoral
                ButtonFile.BackColor = Color.PowderBlue
            Case ThisButton.Data
                ButtonData.BackColor = Color.PowderBlue
                ButLive.BackColor = Color.LightCoral
                ButSave.BackColor = Color.Pink
                ButtonFile.BackColor = Color.Silver
                ' Live modes also replace the window title, which OpenFile sets to the file path.
                Me.Text = "LIVE DATA GRAPH"
            Case ThisButton.Live
                ButLive.BackColor = Color.LightCoral
                ButSave.BackColor = Color.Pink
                ButtonFile.BackColor = Color.Silver
                ButtonData.BackColor = Color.PowderBlue
                Me.Text = "LIVE DATA GRAPH"
            Case ThisButton.Full
                ButtonFULL.BackColor = Color.LightCoral
                ButtonFile.BackColor = Color.PowderBlue
        End Select
        ButtonChanged = True
    End Sub

    Private Sub ButtonSETUP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSETUP.Click
        On Error Resume Next
        ' Setupopen decides whether this click closes or opens the settings window.
        If Setupopen = True Then
            Setings.Close()
        Else
            ButtonSETUP.BackColor = Color.LightCoral
            Setings.Show()
        End If

    End Sub

    Private Sub ButtonCom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCOM.Click
        On Error Resume Next
        If COMMWinOpen = True Then
            ButtonCOM.BackColor = Color.DarkSeaGreen
            SetCOM.Close()
        Else
            ButtonCOM.BackColor = Color.LightCoral
            SetCOM.Show()
        End If
    End Sub

    Private Sub ButtonFIle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonFile.Click
        On Error Resume Next
        ' Leaves live mode before showing the dialog. Loading happens in FileDialog_FileOk, which
        ' runs only when a file is accepted.
        If DoLive = True Then
            Call Change2FileGraph()
        End If
        ' Only .txt files are listed.
        FileDialog.Filter = "Xtype|*.txt"
        FileDialog.InitialDirectory = InitalDir
        FileDialog.FileName = LastFile
        FileDialog.ShowDialog()
        Exit Sub
    End Sub

    Private Sub FileDialog_FileOk(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles FileDialog.FileOk
        On Error Resume Next
        Dim I As Integer
        Dim Idir As Integer
        If e.Cancel = True Then Exit Sub
        ' Splits the chosen path at its last backslash, so "C:\logs\dust.txt" gives InitalDir
        ' "C:\logs\" and LastFile "dust.txt". Both are written out by SaveSettings.
        I = InStrRev(FileDialog.FileName, "\")
        InitalDir = Mid(FileDialog.FileName, 1, I)
        Idir = Len(FileDialog.FileName) - Len(InitalDir)
        LastFile = Mid(FileDialog.FileName, I + 1, Idir)
        FileDialog.InitialDirectory = InitalDir
        OpenFile(FileDialog.FileName)
        ' Set only after OpenFile has filled the arrays and the scale.
        Startup = False
        DrawFile = True


    End Sub

    ''' <summary>
    ''' Reads a ten-line header and then data lines. The header holds the title, the sample rate,
    ''' start and end as two lines each, min and max PM2.5, and min and max PM10. Each data line has
    ''' four PM2.5,PM10 pairs joined by "-", so "12,30-14,33-11,29-13,31" adds four records. Records
    ''' are stored from index 10 upward, since TotalRecords starts at 10.
    ''' </summary>
    Private Sub OpenFile(ByVal FileName As String)
        On Error Resume Next

        Dim RawData As String
        Dim DateTime1 As String
        Dim StartAt As String
        Dim DateTime2 As String
        Dim EndAt As String
        Dim MinimumPM25 As String
        Dim MaximumPM25 As String
        Dim MinimumPM10 As String
        Dim MaximumPM10 As String
        Dim Pos1, Pos2, Length As Integer
        Dim FileReader As System.IO.StreamReader
        Dim Title As String
        Dim Item As String
        RawData = ""
        Title = ""
        DateTime2 = ""
        VScale = 10
        TotalRecords = 10
        FileSampRate = 1
        CurrentLoadedFile = "NO FILE"
        FileReader = New System.IO.StreamReader(FileName)
        Title = Trim(FileReader.ReadLine)
        ' Val returns 0 for an empty or non-numeric line.
        FileSampRate = Val(FileReader.ReadLine)
        DateTime1 = FileReader.ReadLine
        StartAt = FileReader.ReadLine
        DateTime2 = FileReader.ReadLine
        EndAt = FileReader.ReadLine
        MinimumPM25 = FileReader.ReadLine
        MaximumPM25 = FileReader.ReadLine
        MinimumPM10 = FileReader.ReadLine
        MaximumPM10 = FileReader.ReadLine
        Do Until FileReader.EndOfStream ' Repeat until end of file
            RawData = FileReader.ReadLine()
            Pos1 = InStr(RawData, ",")
            Item = Mid(RawData, 1, Pos1 - 1)
            ' Under Resume Next a badly laid out line makes Mid fail, for example a missing comma
            ' gives a negative length. This check stops reading there and keeps the records
            ' already stored.
            If Err.Number Then Exit Do
            PM25_1(TotalRecords) = Val(Item)
            If PM25_1(TotalRecords) > VScale Then VScale = PM25_1(TotalRecords)
            Pos2 = InStr(Pos1 - 1, RawData, "-")
            ' A shorter last line has no "-" after its last pair, whose PM10 runs to the end.
            If Pos2 = 0 Then Pos2 = Len(RawData) + 1
            Item = Mid(RawData, Pos1 + 1, Pos2 - Pos1 - 1)
            If Err.Number Then Exit Do
            PM10_1(TotalRecords) = Val(Item)
            If PM10_1(TotalRecords) > VScale Then VScale = PM10_1(TotalRecords)
            ' Each pair becomes one record index holding both readings.
            TotalRecords += 1

            Pos1 = InStr(Pos2, RawData, ",")
            Length = Pos1 - Pos2 - 1
            If Err.Number Then Exit Do
            Item = Mid(RawData, Pos2 + 1, Length)
            PM25_1(TotalRecords) = Val(Item)
            If PM25_1(TotalRecords) > VScale Then VScale = PM25_1(TotalRecords)
            Pos2 = InStr(Pos1, RawData, "-")
            If Pos2 = 0 Then Pos2 = Len(RawData) + 1
            Item = Mid(RawData, Pos1 + 1, Pos2 - Pos1 - 1)
            If Err.Number Then Exit Do
            PM10_1(TotalRecords) = Val(Item)
            If PM10_1(TotalRecords) > VScale Then VScale = PM10_1(TotalRecords)
            TotalRecords += 1

            Pos1 = InStr(Pos2, RawData, ",")
            Length = Pos1 - Pos2 - 1
            Item = Mid(RawData, Pos2 + 1, Length)
            If Err.Number Then Exit Do
            PM25_1(TotalRecords) = Val(Item)
            If PM25_1(TotalRecords) > VScale Then VScale = PM25_1(TotalRecords)
            Pos2 = InStr(Pos1, RawData, "-")
            If Pos2 = 0 Then Pos2 = Len(RawData) + 1
            Item = Mid(RawData, Pos1 + 1, Pos2 - Pos1 - 1)
            If Err.Number Then Exit Do
            PM10_1(TotalRecords) = Val(Item)
            If PM10_1(TotalRecords) > VScale Then VScale = PM10_1(TotalRecords)
            TotalRecords += 1

            Pos1 = InStr(Pos2, RawData, ",")
            Length = Pos1 - Pos2 - 1
            Item = Mid(RawData, Pos2 + 1, Length)
            If Err.Number Then Exit Do
            PM25_1(TotalRecords) = Val(Item)
            If PM25_1(TotalRecords) > VScale Then VScale = PM25_1(TotalRecords)


            ' The last pair has no trailing "-", so its PM10 runs to the end of the line.
            Item = Mid(RawData, Pos1 + 1)
            If Err.Number Then Exit Do
            PM10_1(TotalRecords) = Val(Item)
            If PM10_1(TotalRecords) > VScale Then VScale = PM10_1(TotalRecords)
            TotalRecords += 1

        Loop
        FileReader.Close()

        ' From here on an error shows a message and skips the remaining setup instead of being
        ' ignored.
        On Error GoTo Err_Sub
        If VScale < 4 Then VScale = 4
        ' VScale is the largest reading, at least 10 from its start value, plus 3 of headroom. A
        ' peak of 57 gives 60, and a file whose readings are all below 10 gives 13.
        VScale = VScale + 3
        InitalVscale = VScale

        ButtonPushed = ThisButton.Span
        Call SelectButton(ButtonPushed)

        StartRecordOffset = 0
        ' The span covers every record, so the whole file is shown at once.
        Scale_Span = TotalRecords 'since TotalRecords = number of datat points in the file * 2 
        HScrollBar.SmallChange = 1 'the smallest step it can take (1,scale_span,or)
        HScrollBar.LargeChange = 1 'the largest step it can take (1,Scale_span,or )
        HScrollBar.Maximum = TotalRecords
        ' Setting Value to Maximum puts the thumb at the far right end.
        HScrollBar.Value = TotalRecords


        ' The title line joins the header values for display.
        CurrentLoadedFile = Title & " - Start: " & DateTime1 & " @ " & StartAt & " - End: " & DateTime2 & " @ " & EndAt & " - MinPM2.5: " & MinimumPM25 & " - MaxPM2.5: " & MaximumPM25 & " - MinPM10: " & MinimumPM10 & " - MaxPM10: " & MaximumPM10

        Me.Text = FileName

        Exit Sub
Err_Sub:
        MsgBox(Err.Description)

    End Sub


    Private Sub ButtonFULL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonFULL.Click
        'Show the whole file of the graph until a new file is loaded with the highest points
        Call Change2FileGraph()

    End Sub
End Class
