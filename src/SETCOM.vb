' Lets the user choose a serial port name and a baud rate for each of four channels, and opens
' MAIN.SerialPort1 to SerialPort4 to match. A port button calls PortBaudHighlight, which makes
' that channel current, colours the buttons, refills the COM list and selects the stored baud. A
' change in either list writes the shared Cport_n or CBaud_n for the current channel and reopens
' that port through OpenCOMMPort. The SetupLoading flag makes the list handlers and Resize do
' nothing while the code changes selections itself. Window size and position are saved on close
' and restored on load.
Imports System.IO.Ports
Public Class SetCOM
    ''' <summary>
    ''' Channel (1 to 4) being edited; both list handlers use it to pick which Cport or CBaud to
    ''' write. OpenCOMMPort, PortBaudHighlight and RefreshPortsAndShowPort all overwrite it, so the
    ''' last of those calls decides where the next user edit goes.
    ''' </summary>
    Private ThisComPort As Integer = 1
    ''' <summary>
    ''' Snapshot of the PC's serial port names, re-read on every RefreshPortsAndShowPort.
    ''' </summary>
    Private PCComString As System.Collections.ObjectModel.ReadOnlyCollection(Of String)

    ''' <summary>
    ''' Lays the controls out in proportion to the form. Example, 600 x 400 form: lists are about
    ''' 273 wide and 250 high with a left margin of about 14. Port buttons are 140 wide at top about
    ''' 258. The Exit button is 188 wide at top about 311.
    ''' </summary>
    Private Sub SetSizes()
        Dim CButtonHeight As Double = Me.Height / 10  ' Height of Buttons

        Dim ListHeight As Double  ' Height of Listboxes
        Dim ListWidth As Double ' Width of Listboxes
        ListWidth = Me.Width / 2.2
        ListHeight = Me.Height / 1.6
        Dim ListLeft As Integer ' Left Positions of Listboxes
        ListLeft = (ListWidth / 20)
        ListCom.Top = 10
        ListCom.Left = ListLeft
        ListCom.Width = ListWidth
        ListCom.Height = ListHeight
        ListBaud.Top = 10
        ' ListBaud sits right of ListCom, leaving the same gap as the left margin.
        ListBaud.Left = ListLeft + ListCom.Width + (ListWidth / 20)
        ListBaud.Width = ListWidth
        ListBaud.Height = ListHeight

        Dim VID_Top As Double = Me.Height / 1.55
        ' Only the Exit button uses this top, putting it in a row below the port buttons.
        Dim BUTTON_Top As Integer = Me.Height / 1.2 - 22 ' Top and Left Positions of Buttons
        Dim Butt_Left As Integer = 5

        Dim BUTTON_Width As Integer = (Me.Width / 4) - 10  ' Width of Button
        Dim ButEXIT_Width As Integer = (Me.Width / 3) - 12  ' Width of Button
        ButPort1.Width = BUTTON_Width
        ButPort2.Width = BUTTON_Width
        ButPort3.Width = BUTTON_Width
        ButPort4.Width = BUTTON_Width
        ButtonEXIT.Width = ButEXIT_Width
        ButtonEXIT.Height = CButtonHeight
        ButPort1.Height = CButtonHeight
        ButPort2.Height = CButtonHeight
        ButPort3.Height = CButtonHeight
        ButPort4.Height = CButtonHeight
        ButPort1.Top = VID_Top
        ButPort2.Top = VID_Top
        ButPort3.Top = VID_Top
        ButPort4.Top = VID_Top

        ' Buttons sit side by side with 5-pixel gaps, so each offset grows by one width plus 5.
        ' With a 140 width, button 4 starts at 440 and ends at 580 on a 600-wide form.
        ButPort1.Left = Butt_Left
        ButPort2.Left = Butt_Left + BUTTON_Width + 5
        ButPort3.Left = Butt_Left + BUTTON_Width * 2 + 10
        ButPort4.Left = Butt_Left + BUTTON_Width * 3 + 15
        ButtonEXIT.Top = BUTTON_Top
        ' Exit starts at its own width plus 10, which is about a third of the form, so it sits in
        ' the middle third.
        ButtonEXIT.Left = Butt_Left + ButEXIT_Width + 5
    End Sub

    ''' <summary>
    ''' Stores the geometry for the next Setup_Load and clears the open-window flag. Serial ports
    ''' opened here are not closed.
    ''' </summary>
    Private Sub Setup_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        SetComWidth = Me.Width
        SetComTop = Me.Top
        SetComLeft = Me.Left
        SetComHeight = Me.Height
        COMMWinOpen = False
        MAIN.ButtonCOM.BackColor = Drawing.Color.DarkSeaGreen
    End Sub

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonEXIT.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Opening order matters: restore geometry, raise SetupLoading, lay out, reopen all four
    ''' channels, then show channel 1.
    ''' </summary>
    Private Sub Setup_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        COMMWinOpen = True
        ' If the saved left edge is right of the main window's middle (here), or left of the main
        ' window (below), the form is recentred. Example: main at left 100, top 50, 1200 x 800,
        ' and this form 600 x 400. That gives top 50+400-200 = 250 and left 100+500-300 = 300.
        If SetComLeft > (MainLeft + (MainWidth / 2)) Then
            SetComTop = (MainTop + (MainHeight / 2)) - (SetComHeight / 2)
            SetComLeft = (MainLeft + (MainWidth / 2.4)) - (SetComWidth / 2)
        End If
        If SetComLeft < MainLeft Then
            SetComTop = (MainTop + (MainHeight / 2)) - (SetComHeight / 2)
            SetComLeft = (MainLeft + (MainWidth / 2.4)) - (SetComWidth / 2)
        End If

        Me.Width = SetComWidth
        Me.Height = SetComHeight
        Me.Top = SetComTop
        Me.Left = SetComLeft

        ' Stops the selection handlers and Resize from acting while lists are filled and ports
        ' reopened.
        SetupLoading = True

        SetSizes()

        ' Each call closes and reopens one channel from its stored settings. A failure shows a
        ' message and the next call still runs.
        OpenCOMMPort(1)
        OpenCOMMPort(2)
        OpenCOMMPort(3)
        OpenCOMMPort(4)

        ' Shows channel 1 and sets ThisComPort back to 1 after the opens above left it at 4.
        PortBaudHighlight(1)
        SetupLoading = False
        
    End Sub

    ''' <summary>
    ''' All buttons go silver first. The chosen channel goes LightCoral and any other channel whose
    ''' open flag is set goes LightBlue. A value outside 1 to 4 leaves all four silver.
    ''' </summary>
    Private Sub HighlightButton(ByVal butnm As Integer)
        On Error Resume Next
        ButPort1.BackColor = Color.Silver
        ButPort2.BackColor = Color.Silver
        ButPort3.BackColor = Color.Silver
        ButPort4.BackColor = Color.Silver


        Select Case butnm
            Case 1
                ButPort1.BackColor = Color.LightCoral
                If Port_2_open Then ButPort2.BackColor = Color.LightBlue
                If Port_3_open Then ButPort3.BackColor = Color.LightBlue
                If Port_4_open Then ButPort4.BackColor = Color.LightBlue
            Case 2
                ButPort2.BackColor = Color.LightCoral
                If Port_1_open Then ButPort1.BackColor = Color.LightBlue
                If Port_3_open Then ButPort3.BackColor = Color.LightBlue
                If Port_4_open Then ButPort4.BackColor = Color.LightBlue
            Case 3
                ButPort3.BackColor = Color.LightCoral
                If Port_2_open Then ButPort2.BackColor = Color.LightBlue
                If Port_1_open Then ButPort1.BackColor = Color.LightBlue
                If Port_4_open Then ButPort4.BackColor = Color.LightBlue
            Case 4
                ButPort4.BackColor = Color.LightCoral
                If Port_2_open Then ButPort2.BackColor = Color.LightBlue
                If Port_3_open Then ButPort3.BackColor = Color.LightBlue
                If Port_1_open Then ButPort1.BackColor = Color.LightBlue

        End Select
    End Sub

    ''' <summary>
    ''' Stores the chosen baud for the current channel; Val turns text like "9600" into 9600 and
    ''' non-numeric text into 0. The baud is saved even when the port is not reopened, so it applies
    ''' on the next open.
    ''' </summary>
    Private Sub ListBaud_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBaud.SelectedIndexChanged

        On Error GoTo Err_Sub
        ' Skips selections made by code rather than by the user.
        If SetupLoading = True Then Exit Sub

        Select Case (ThisComPort)
            Case 1
                CBaud_1 = Val(ListBaud.GetItemText(ListBaud.SelectedItem))
                ' An empty name or "COM0" keeps the new baud but does not reopen the port.
                If Cport_1 = "" Then Exit Sub
                If Cport_1 = "COM0" Then Exit Sub
            Case 2
                CBaud_2 = Val(ListBaud.GetItemText(ListBaud.SelectedItem))
                If Cport_2 = "" Then Exit Sub
                If Cport_2 = "COM0" Then Exit Sub
            Case 3
                CBaud_3 = Val(ListBaud.GetItemText(ListBaud.SelectedItem))
                If Cport_3 = "" Then Exit Sub
                If Cport_3 = "COM0" Then Exit Sub
            Case 4
                CBaud_4 = Val(ListBaud.GetItemText(ListBaud.SelectedItem))
                If Cport_4 = "" Then Exit Sub
                If Cport_4 = "COM0" Then Exit Sub
            Case Else
                Exit Sub
        End Select
        ' Reopens so the new baud takes effect at once.
        OpenCOMMPort(ThisComPort)
        Exit Sub
Err_Sub:
        MsgBox("ListBaud_SelectedIndexChanged -> " + Err.Description)
    End Sub

    ''' <summary>
    ''' Stores the selected name, including "NONE", then reopens. For "NONE", OpenCOMMPort only
    ''' closes the port.
    ''' </summary>
    Private Sub ListCom_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListCom.SelectedIndexChanged
        On Error GoTo Err_Sub
        If SetupLoading = True Then Exit Sub

        Select Case ThisComPort
            Case 1
                Cport_1 = ListCom.GetItemText(ListCom.SelectedItem)
            Case 2
                Cport_2 = ListCom.GetItemText(ListCom.SelectedItem)
            Case 3
                Cport_3 = ListCom.GetItemText(ListCom.SelectedItem)
            Case 4
                Cport_4 = ListCom.GetItemText(ListCom.SelectedItem)
            Case Else
                Exit Sub
        End Select
        OpenCOMMPort(ThisComPort)
        Exit Sub
Err_Sub:
        MsgBox("ListCOM_SelectedIndexChanged -> " + Err.Description)
    End Sub

    ''' <summary>
    ''' Closes the channel's port and clears its open flag first. The flag becomes True only after
    ''' Open succeeds, so a failed open leaves it False. Settings are 8 data bits, no parity and a
    ''' 1024-byte read buffer. ReceivedBytesThreshold of 1 makes DataReceived fire for each arriving
    ''' byte.
    ''' </summary>
    Public Sub OpenCOMMPort(ByVal PortNum As Integer)
        On Error GoTo Err_Sub

        ' Also makes this the current channel for the list handlers.
        ThisComPort = PortNum
        Select Case PortNum
            Case 1

                If MAIN.SerialPort1.IsOpen Then MAIN.SerialPort1.Close()
                Port_1_open = False
                ' "NONE" leaves the channel closed with its flag False.
                If Cport_1 = "NONE" Then Exit Sub
                MAIN.SerialPort1.BaudRate = CBaud_1
                MAIN.SerialPort1.PortName = Cport_1
                MAIN.SerialPort1.Parity = Parity.None
                MAIN.SerialPort1.DataBits = 8
                MAIN.SerialPort1.ReceivedBytesThreshold = 1
                MAIN.SerialPort1.ReadBufferSize = 1024
                MAIN.SerialPort1.DiscardNull = 0
                MAIN.SerialPort1.Open()
                Port_1_open = True
                ' The log counter restarts only after a successful open.
                LogDataCount_1 = 0

            Case 2

                If MAIN.SerialPort2.IsOpen Then MAIN.SerialPort2.Close()
                Port_2_open = False
                If Cport_2 = "NONE" Then Exit Sub
                MAIN.SerialPort2.BaudRate = CBaud_2
                MAIN.SerialPort2.PortName = Cport_2
                MAIN.SerialPort2.Parity = Parity.None
                MAIN.SerialPort2.DataBits = 8
                MAIN.SerialPort2.ReceivedBytesThreshold = 1
                MAIN.SerialPort2.ReadBufferSize = 1024
                MAIN.SerialPort2.DiscardNull = 0
                MAIN.SerialPort2.Open()
                LogDataCount_2 = 0
                Port_2_open = True

            Case 3

                If MAIN.SerialPort3.IsOpen Then MAIN.SerialPort3.Close()
                Port_3_open = False
                If Cport_3 = "NONE" Then Exit Sub
                MAIN.SerialPort3.BaudRate = CBaud_3
                MAIN.SerialPort3.PortName = Cport_3
                MAIN.SerialPort3.Parity = Parity.None
                MAIN.SerialPort3.DataBits = 8
                MAIN.SerialPort3.ReceivedBytesThreshold = 1
                MAIN.SerialPort3.ReadBufferSize = 1024
                MAIN.SerialPort3.DiscardNull = 0
                MAIN.SerialPort3.Open()
                LogDataCount_3 = 0
                Port_3_open = True

            Case 4

                If MAIN.SerialPort4.IsOpen Then MAIN.SerialPort4.Close()
                Port_4_open = False
                If Cport_4 = "NONE" Then Exit Sub
                MAIN.SerialPort4.BaudRate = CBaud_4
                MAIN.SerialPort4.PortName = Cport_4
                MAIN.SerialPort4.Parity = Parity.None
                MAIN.SerialPort4.DataBits = 8
                MAIN.SerialPort4.ReceivedBytesThreshold = 1
                MAIN.SerialPort4.ReadBufferSize = 1024
                MAIN.SerialPort4.DiscardNull = 0
                MAIN.SerialPort4.Open()
                LogDataCount_4 = 0
                Port_4_open = True

        End Select
        Exit Sub

Err_Sub:
        ' The description is copied first because the next On Error statement clears Err.
        Dim ERRT As String
        ERRT = Err.Description
        On Error Resume Next 'IGNORE ALL ERRORS FROM HERE ON IN SUB
        MsgBox("OpenCommPort - " & Str(PortNum) & " -> " & ERRT)
    End Sub

    ''' <summary>
    ''' Makes a channel current and refreshes both lists for it. The baud match compares
    ''' Trim(Str(...)) on both sides, so the leading space Str adds to numbers cannot stop a match.
    ''' If no item matches, the current baud selection stays as it was.
    ''' </summary>
    Private Sub PortBaudHighlight(ByVal PortNum As Integer)
        Dim BaudRate As Integer
        Dim TestTrim As String
        Dim LoopBaud As Integer

        On Error GoTo Err_Sub

        ThisComPort = PortNum
 
        HighlightButton(PortNum)
        RefreshPortsAndShowPort(PortNum)

        Select Case PortNum     ' GET BAUDRATE FOR PORT
            Case 1
                BaudRate = CBaud_1
            Case 2
                BaudRate = CBaud_2
            Case 3
                BaudRate = CBaud_3
            Case 4
                BaudRate = CBaud_4
            Case Else
                Exit Sub
        End Select

        ' RefreshPortsAndShowPort clears SetupLoading when it finishes. It is raised again so
        ' SetSelected below does not store a baud and reopen the port.
        SetupLoading = True

        For LoopBaud = 0 To ListBaud.Items.Count - 1
            TestTrim = Trim(Str(ListBaud.Items(LoopBaud)))
            If TestTrim = Trim(Str(BaudRate)) Then
                ListBaud.SetSelected(LoopBaud, True)
                Exit For
            End If
        Next
        SetupLoading = False
        Exit Sub
Err_Sub:
        MsgBox("PortSelect-" + Str(PortNum) & " -> " & Err.Description)
        SetupLoading = False
    End Sub

''' <summary>
''' Lists the PC's port names in upper case, leaving out any name held by one of the other three
''' channels, so two channels cannot share a port. "NONE" is appended last and the channel's current
''' name is selected. Example: the PC has COM1, COM3 and COM5, and channel 2 holds COM3. Showing
''' channel 1 gives COM1, COM5, NONE, with LoopComm = 2.
''' </summary>
Public Sub RefreshPortsAndShowPort(ByVal PortNum As Integer)
        On Error GoTo Err_Sub
        Dim LoopPort As Integer = 0
        Dim LoopComm As Integer = 0
        Dim LoopSelect As Integer
        Dim ThisPort As String
        Dim ThisPCComm As String

        SetupLoading = True
        ThisComPort = PortNum
        ' Read on every refresh so adapters plugged in after load appear.
        PCComString = My.Computer.Ports.SerialPortNames() 'READ 'REAL' COM PORTS IN PC INTO AN ARRAY
        ListCom.Items.Clear()
        Select Case PortNum
            Case 1
                ThisPort = Cport_1
                For LoopPort = 0 To PCComString.Count - 1
                    ' Stored names come from this upper-cased list or are "NONE", so the
                    ' upper-cased comparison matches them.
                    If Cport_2 = UCase(PCComString(LoopPort)) Then GoTo NEXTCOM
                    If Cport_3 = UCase(PCComString(LoopPort)) Then GoTo NEXTCOM
                    If Cport_4 = UCase(PCComString(LoopPort)) Then GoTo NEXTCOM
                    ListCom.Items.Add(UCase(PCComString(LoopPort)))
                    LoopComm = LoopComm + 1
NEXTCOM:
                Next
            Case 2
                ThisPort = Cport_2
                For LoopPort = 0 To PCComString.Count - 1
                    If Cport_1 = UCase(PCComString(LoopPort)) Then GoTo NEXTCOM2
                    If Cport_3 = UCase(PCComString(LoopPort)) Then GoTo NEXTCOM2
                    If Cport_4 = UCase(PCComString(LoopPort)) Then GoTo NEXTCOM2
                    ListCom.Items.Add(UCase(PCComString(LoopPort)))
                    LoopComm = LoopComm + 1
NEXTCOM2:
                Next
            Case 3
                ThisPort = Cport_3
                For LoopPort = 0 To PCComString.Count - 1
                    If Cport_2 = UCase(PCComString(LoopPort)) Then GoTo NEXTCOM3
                    If Cport_1 = UCase(PCComString(LoopPort)) Then GoTo NEXTCOM3
                    If Cport_4 = UCase(PCComString(LoopPort)) Then GoTo NEXTCOM3
                    ListCom.Items.Add(UCase(PCComString(LoopPort)))
                    LoopComm = LoopComm + 1
NEXTCOM3:
                Next
            Case 4
                ThisPort = Cport_4
                For LoopPort = 0 To PCComString.Count - 1
                    If Cport_2 = UCase(PCComString(LoopPort)) Then GoTo NEXTCOM4
                    If Cport_3 = UCase(PCComString(LoopPort)) Then GoTo NEXTCOM4
                    If Cport_1 = UCase(PCComString(LoopPort)) Then GoTo NEXTCOM4
                    ListCom.Items.Add(UCase(PCComString(LoopPort)))
                    LoopComm = LoopComm + 1
NEXTCOM4:
                Next
            Case Else
                SetupLoading = False
                Exit Sub
        End Select
        
        ' "NONE" always lands at index LoopComm, after the real ports.
        ListCom.Items.Add("NONE")
        
        ' Runs up to LoopComm inclusive, so the "NONE" entry is checked too. If the stored port is
        ' no longer present, nothing is selected.
        For LoopSelect = 0 To LoopComm ' SELECT CURRENT COMM PORT FROM LIST
            ThisPCComm = ListCom.Items(LoopSelect).ToString
            If ThisPCComm = UCase(ThisPort) Then
                ListCom.SetSelected(LoopSelect, True)
                Exit For
            End If
        Next

        ' Selects the final entry, at index LoopComm, when the channel is set to "NONE".
        If ThisPort = "NONE" Then ' IF COMM IS NONE THEN HIGHLIGHT NONE CHOICE
            ListCom.SetSelected(LoopComm, True)
        End If
        SetupLoading = False
        Exit Sub
Err_Sub:
        MsgBox("RefreshPorts-" + Str(PortNum) & " -> " & Err.Description)
        SetupLoading = False
    End Sub

''' <summary>
''' Re-lays out on resize, except while loading or refreshing.
''' </summary>
Private Sub Setup_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If SetupLoading = True Then Exit Sub
        SetSizes()
End Sub

''' <summary>
''' Each port button makes its channel current and shows its settings.
''' </summary>
Private Sub ButPort1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButPort1.Click
        PortBaudHighlight(1)
End Sub

''' <summary>
''' Channel 3.
''' </summary>
Private Sub ButPort3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButPort3.Click
        PortBaudHighlight(3)
End Sub

''' <summary>
''' Channel 2.
''' </summary>
Private Sub ButPort2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButPort2.Click
        PortBaudHighlight(2)
End Sub

''' <summary>
''' Channel 4.
''' </summary>
Private Sub ButPort4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButPort4.Click
        PortBaudHighlight(4)
End Sub
End Class
'*************************  END SetCOM FOR NET MODIFICATIONS *************************
