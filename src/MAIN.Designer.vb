<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MAIN
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ButtonSpan = New System.Windows.Forms.Button()
        Me.ButtonSCROLL = New System.Windows.Forms.Button()
        Me.ButtonFULL = New System.Windows.Forms.Button()
        Me.ButtonFile = New System.Windows.Forms.Button()
        Me.FileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.ButtonHelp = New System.Windows.Forms.Button()
        Me.ButtonSETUP = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.HScrollBar = New System.Windows.Forms.HScrollBar()
        Me.TimerDataDecode = New System.Windows.Forms.Timer(Me.components)
        Me.SerialPort1 = New System.IO.Ports.SerialPort(Me.components)
        Me.ButLED = New System.Windows.Forms.Button()
        Me.ButLive = New System.Windows.Forms.Button()
        Me.Timer1Second = New System.Windows.Forms.Timer(Me.components)
        Me.ButtonData = New System.Windows.Forms.Button()
        Me.ButSave = New System.Windows.Forms.Button()
        Me.ButtonAQI = New System.Windows.Forms.Button()
        Me.SerialPort2 = New System.IO.Ports.SerialPort(Me.components)
        Me.SerialPort3 = New System.IO.Ports.SerialPort(Me.components)
        Me.SerialPort4 = New System.IO.Ports.SerialPort(Me.components)
        Me.ButtonCOM = New System.Windows.Forms.Button()
        Me.TimerLEDS = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'ButtonSpan
        '
        Me.ButtonSpan.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonSpan.Location = New System.Drawing.Point(1146, 52)
        Me.ButtonSpan.Margin = New System.Windows.Forms.Padding(4, 2, 4, 2)
        Me.ButtonSpan.Name = "ButtonSpan"
        Me.ButtonSpan.Size = New System.Drawing.Size(84, 38)
        Me.ButtonSpan.TabIndex = 0
        Me.ButtonSpan.Text = "File Span"
        Me.ButtonSpan.UseVisualStyleBackColor = True
        '
        'ButtonSCROLL
        '
        Me.ButtonSCROLL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonSCROLL.Location = New System.Drawing.Point(1146, 95)
        Me.ButtonSCROLL.Margin = New System.Windows.Forms.Padding(4, 2, 4, 2)
        Me.ButtonSCROLL.Name = "ButtonSCROLL"
        Me.ButtonSCROLL.Size = New System.Drawing.Size(84, 38)
        Me.ButtonSCROLL.TabIndex = 1
        Me.ButtonSCROLL.Text = "File Scroll"
        Me.ButtonSCROLL.UseVisualStyleBackColor = True
        '
        'ButtonFULL
        '
        Me.ButtonFULL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonFULL.Location = New System.Drawing.Point(1146, 131)
        Me.ButtonFULL.Margin = New System.Windows.Forms.Padding(4, 2, 4, 2)
        Me.ButtonFULL.Name = "ButtonFULL"
        Me.ButtonFULL.Size = New System.Drawing.Size(84, 38)
        Me.ButtonFULL.TabIndex = 2
        Me.ButtonFULL.Text = "File Graph"
        Me.ButtonFULL.UseVisualStyleBackColor = True
        '
        'ButtonFile
        '
        Me.ButtonFile.BackColor = System.Drawing.Color.PowderBlue
        Me.ButtonFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonFile.Location = New System.Drawing.Point(1146, 10)
        Me.ButtonFile.Margin = New System.Windows.Forms.Padding(4, 2, 4, 2)
        Me.ButtonFile.Name = "ButtonFile"
        Me.ButtonFile.Size = New System.Drawing.Size(84, 38)
        Me.ButtonFile.TabIndex = 5
        Me.ButtonFile.Text = "FILE"
        Me.ButtonFile.UseVisualStyleBackColor = False
        '
        'FileDialog
        '
        Me.FileDialog.FileName = "OpenFileDialog1"
        Me.FileDialog.Filter = "FIL1| *.xls"
        '
        'ButtonHelp
        '
        Me.ButtonHelp.BackColor = System.Drawing.Color.DarkGreen
        Me.ButtonHelp.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ButtonHelp.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonHelp.ForeColor = System.Drawing.Color.Yellow
        Me.ButtonHelp.Location = New System.Drawing.Point(1145, 518)
        Me.ButtonHelp.Margin = New System.Windows.Forms.Padding(4, 2, 4, 2)
        Me.ButtonHelp.Name = "ButtonHelp"
        Me.ButtonHelp.Size = New System.Drawing.Size(84, 38)
        Me.ButtonHelp.TabIndex = 7
        Me.ButtonHelp.Text = "HELP"
        Me.ButtonHelp.UseVisualStyleBackColor = False
        '
        'ButtonSETUP
        '
        Me.ButtonSETUP.BackColor = System.Drawing.Color.DarkSeaGreen
        Me.ButtonSETUP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonSETUP.Location = New System.Drawing.Point(1145, 385)
        Me.ButtonSETUP.Margin = New System.Windows.Forms.Padding(4, 2, 4, 2)
        Me.ButtonSETUP.Name = "ButtonSETUP"
        Me.ButtonSETUP.Size = New System.Drawing.Size(84, 38)
        Me.ButtonSETUP.TabIndex = 6
        Me.ButtonSETUP.Text = "SETUP"
        Me.ButtonSETUP.UseVisualStyleBackColor = False
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 500
        '
        'HScrollBar
        '
        Me.HScrollBar.Location = New System.Drawing.Point(89, 538)
        Me.HScrollBar.Name = "HScrollBar"
        Me.HScrollBar.Size = New System.Drawing.Size(978, 26)
        Me.HScrollBar.TabIndex = 8
        '
        'TimerDataDecode
        '
        Me.TimerDataDecode.Enabled = True
        '
        'ButLED
        '
        Me.ButLED.BackColor = System.Drawing.Color.Transparent
        Me.ButLED.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.ButLED.FlatAppearance.BorderSize = 0
        Me.ButLED.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButLED.Location = New System.Drawing.Point(14, 538)
        Me.ButLED.Margin = New System.Windows.Forms.Padding(4)
        Me.ButLED.Name = "ButLED"
        Me.ButLED.Size = New System.Drawing.Size(54, 29)
        Me.ButLED.TabIndex = 16
        Me.ButLED.UseVisualStyleBackColor = False
        '
        'ButLive
        '
        Me.ButLive.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButLive.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ButLive.Location = New System.Drawing.Point(1142, 197)
        Me.ButLive.Margin = New System.Windows.Forms.Padding(4, 2, 4, 2)
        Me.ButLive.Name = "ButLive"
        Me.ButLive.Size = New System.Drawing.Size(93, 38)
        Me.ButLive.TabIndex = 17
        Me.ButLive.Text = "Live Graph"
        Me.ButLive.UseVisualStyleBackColor = True
        '
        'Timer1Second
        '
        Me.Timer1Second.Enabled = True
        Me.Timer1Second.Interval = 1000
        '
        'ButtonData
        '
        Me.ButtonData.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonData.Location = New System.Drawing.Point(1146, 281)
        Me.ButtonData.Margin = New System.Windows.Forms.Padding(4, 2, 4, 2)
        Me.ButtonData.Name = "ButtonData"
        Me.ButtonData.Size = New System.Drawing.Size(84, 38)
        Me.ButtonData.TabIndex = 18
        Me.ButtonData.Text = "DATA"
        Me.ButtonData.UseVisualStyleBackColor = True
        '
        'ButSave
        '
        Me.ButSave.BackColor = System.Drawing.Color.Pink
        Me.ButSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButSave.Location = New System.Drawing.Point(1141, 324)
        Me.ButSave.Margin = New System.Windows.Forms.Padding(4, 2, 4, 2)
        Me.ButSave.Name = "ButSave"
        Me.ButSave.Size = New System.Drawing.Size(100, 38)
        Me.ButSave.TabIndex = 19
        Me.ButSave.Text = "SAVE"
        Me.ButSave.UseVisualStyleBackColor = False
        '
        'ButtonAQI
        '
        Me.ButtonAQI.BackColor = System.Drawing.Color.Green
        Me.ButtonAQI.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonAQI.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonAQI.ForeColor = System.Drawing.Color.AliceBlue
        Me.ButtonAQI.Location = New System.Drawing.Point(1146, 239)
        Me.ButtonAQI.Margin = New System.Windows.Forms.Padding(4, 2, 4, 2)
        Me.ButtonAQI.Name = "ButtonAQI"
        Me.ButtonAQI.Size = New System.Drawing.Size(84, 38)
        Me.ButtonAQI.TabIndex = 20
        Me.ButtonAQI.Text = "AQI"
        Me.ButtonAQI.UseVisualStyleBackColor = False
        '
        'ButtonCOM
        '
        Me.ButtonCOM.BackColor = System.Drawing.Color.DarkSeaGreen
        Me.ButtonCOM.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonCOM.Location = New System.Drawing.Point(1146, 427)
        Me.ButtonCOM.Margin = New System.Windows.Forms.Padding(4, 2, 4, 2)
        Me.ButtonCOM.Name = "ButtonCOM"
        Me.ButtonCOM.Size = New System.Drawing.Size(84, 38)
        Me.ButtonCOM.TabIndex = 21
        Me.ButtonCOM.Text = "COM"
        Me.ButtonCOM.UseVisualStyleBackColor = False
        '
        'TimerLEDS
        '
        Me.TimerLEDS.Enabled = True
        Me.TimerLEDS.Interval = 10
        '
        'MAIN
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(10.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Silver
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(1255, 575)
        Me.Controls.Add(Me.ButtonCOM)
        Me.Controls.Add(Me.ButtonAQI)
        Me.Controls.Add(Me.ButSave)
        Me.Controls.Add(Me.ButtonData)
        Me.Controls.Add(Me.ButLive)
        Me.Controls.Add(Me.ButLED)
        Me.Controls.Add(Me.HScrollBar)
        Me.Controls.Add(Me.ButtonHelp)
        Me.Controls.Add(Me.ButtonSETUP)
        Me.Controls.Add(Me.ButtonFile)
        Me.Controls.Add(Me.ButtonFULL)
        Me.Controls.Add(Me.ButtonSCROLL)
        Me.Controls.Add(Me.ButtonSpan)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.DarkBlue
        Me.Margin = New System.Windows.Forms.Padding(4, 2, 4, 2)
        Me.Name = "MAIN"
        Me.Text = "GReader"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ButtonSpan As System.Windows.Forms.Button
    Friend WithEvents ButtonSCROLL As System.Windows.Forms.Button
    Friend WithEvents ButtonFULL As System.Windows.Forms.Button
    Friend WithEvents ButtonFile As System.Windows.Forms.Button
    Friend WithEvents FileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ButtonHelp As System.Windows.Forms.Button
    Friend WithEvents ButtonSETUP As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents HScrollBar As System.Windows.Forms.HScrollBar
    Friend WithEvents TimerDataDecode As System.Windows.Forms.Timer
    Friend WithEvents SerialPort1 As System.IO.Ports.SerialPort
    Friend WithEvents ButLED As System.Windows.Forms.Button
    Friend WithEvents ButLive As System.Windows.Forms.Button
    Friend WithEvents Timer1Second As System.Windows.Forms.Timer
    Friend WithEvents ButtonData As System.Windows.Forms.Button
    Friend WithEvents ButSave As System.Windows.Forms.Button
    Friend WithEvents ButtonAQI As System.Windows.Forms.Button
    Friend WithEvents SerialPort2 As System.IO.Ports.SerialPort
    Friend WithEvents SerialPort3 As System.IO.Ports.SerialPort
    Friend WithEvents SerialPort4 As System.IO.Ports.SerialPort
    Friend WithEvents ButtonCOM As System.Windows.Forms.Button
    Friend WithEvents TimerLEDS As System.Windows.Forms.Timer

End Class
