<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DataDisplay_S2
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
        Me.ButPm25 = New System.Windows.Forms.Button
        Me.ButPM10 = New System.Windows.Forms.Button
        Me.ButPM1 = New System.Windows.Forms.Button
        Me.ButRaw03 = New System.Windows.Forms.Button
        Me.ButRaw1 = New System.Windows.Forms.Button
        Me.ButRaw05 = New System.Windows.Forms.Button
        Me.ButRaw25 = New System.Windows.Forms.Button
        Me.ButRaw5 = New System.Windows.Forms.Button
        Me.ButRaw10 = New System.Windows.Forms.Button
        Me.ButAM1 = New System.Windows.Forms.Button
        Me.ButAM10 = New System.Windows.Forms.Button
        Me.ButAM25 = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.ButAQI = New System.Windows.Forms.Button
        Me.Label13 = New System.Windows.Forms.Label
        Me.ButPM10Max = New System.Windows.Forms.Button
        Me.ButPM25Max = New System.Windows.Forms.Button
        Me.Label14 = New System.Windows.Forms.Label
        Me.ButAQIVal = New System.Windows.Forms.Button
        Me.ButtonExit = New System.Windows.Forms.Button
        Me.Label15 = New System.Windows.Forms.Label
        Me.ButLED = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'ButPm25
        '
        Me.ButPm25.BackColor = System.Drawing.Color.Gainsboro
        Me.ButPm25.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ButPm25.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButPm25.ForeColor = System.Drawing.Color.Black
        Me.ButPm25.Location = New System.Drawing.Point(113, 70)
        Me.ButPm25.Name = "ButPm25"
        Me.ButPm25.Size = New System.Drawing.Size(95, 52)
        Me.ButPm25.TabIndex = 0
        Me.ButPm25.Text = "PM2.5"
        Me.ButPm25.UseVisualStyleBackColor = False
        '
        'ButPM10
        '
        Me.ButPM10.BackColor = System.Drawing.Color.Gainsboro
        Me.ButPM10.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ButPM10.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButPM10.ForeColor = System.Drawing.Color.Black
        Me.ButPM10.Location = New System.Drawing.Point(219, 70)
        Me.ButPM10.Name = "ButPM10"
        Me.ButPM10.Size = New System.Drawing.Size(95, 52)
        Me.ButPM10.TabIndex = 1
        Me.ButPM10.Text = "PM10"
        Me.ButPM10.UseVisualStyleBackColor = False
        '
        'ButPM1
        '
        Me.ButPM1.BackColor = System.Drawing.Color.Gainsboro
        Me.ButPM1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ButPM1.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButPM1.ForeColor = System.Drawing.Color.Black
        Me.ButPM1.Location = New System.Drawing.Point(7, 70)
        Me.ButPM1.Name = "ButPM1"
        Me.ButPM1.Size = New System.Drawing.Size(95, 52)
        Me.ButPM1.TabIndex = 3
        Me.ButPM1.Text = "PM1"
        Me.ButPM1.UseVisualStyleBackColor = False
        '
        'ButRaw03
        '
        Me.ButRaw03.BackColor = System.Drawing.Color.LightGray
        Me.ButRaw03.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ButRaw03.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButRaw03.ForeColor = System.Drawing.Color.Black
        Me.ButRaw03.Location = New System.Drawing.Point(7, 270)
        Me.ButRaw03.Name = "ButRaw03"
        Me.ButRaw03.Size = New System.Drawing.Size(95, 59)
        Me.ButRaw03.TabIndex = 2
        Me.ButRaw03.UseVisualStyleBackColor = False
        '
        'ButRaw1
        '
        Me.ButRaw1.BackColor = System.Drawing.Color.LightGray
        Me.ButRaw1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ButRaw1.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButRaw1.ForeColor = System.Drawing.Color.Black
        Me.ButRaw1.Location = New System.Drawing.Point(215, 270)
        Me.ButRaw1.Name = "ButRaw1"
        Me.ButRaw1.Size = New System.Drawing.Size(95, 59)
        Me.ButRaw1.TabIndex = 4
        Me.ButRaw1.UseVisualStyleBackColor = False
        '
        'ButRaw05
        '
        Me.ButRaw05.BackColor = System.Drawing.Color.LightGray
        Me.ButRaw05.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ButRaw05.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButRaw05.ForeColor = System.Drawing.Color.Black
        Me.ButRaw05.Location = New System.Drawing.Point(111, 270)
        Me.ButRaw05.Name = "ButRaw05"
        Me.ButRaw05.Size = New System.Drawing.Size(95, 59)
        Me.ButRaw05.TabIndex = 5
        Me.ButRaw05.UseVisualStyleBackColor = False
        '
        'ButRaw25
        '
        Me.ButRaw25.BackColor = System.Drawing.Color.LightGray
        Me.ButRaw25.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ButRaw25.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButRaw25.ForeColor = System.Drawing.Color.Black
        Me.ButRaw25.Location = New System.Drawing.Point(319, 270)
        Me.ButRaw25.Name = "ButRaw25"
        Me.ButRaw25.Size = New System.Drawing.Size(95, 59)
        Me.ButRaw25.TabIndex = 6
        Me.ButRaw25.UseVisualStyleBackColor = False
        '
        'ButRaw5
        '
        Me.ButRaw5.BackColor = System.Drawing.Color.LightGray
        Me.ButRaw5.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ButRaw5.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButRaw5.ForeColor = System.Drawing.Color.Black
        Me.ButRaw5.Location = New System.Drawing.Point(423, 270)
        Me.ButRaw5.Name = "ButRaw5"
        Me.ButRaw5.Size = New System.Drawing.Size(95, 59)
        Me.ButRaw5.TabIndex = 7
        Me.ButRaw5.UseVisualStyleBackColor = False
        '
        'ButRaw10
        '
        Me.ButRaw10.BackColor = System.Drawing.Color.LightGray
        Me.ButRaw10.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ButRaw10.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButRaw10.ForeColor = System.Drawing.Color.Black
        Me.ButRaw10.Location = New System.Drawing.Point(527, 270)
        Me.ButRaw10.Name = "ButRaw10"
        Me.ButRaw10.Size = New System.Drawing.Size(95, 59)
        Me.ButRaw10.TabIndex = 8
        Me.ButRaw10.UseVisualStyleBackColor = False
        '
        'ButAM1
        '
        Me.ButAM1.BackColor = System.Drawing.Color.Gainsboro
        Me.ButAM1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ButAM1.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButAM1.ForeColor = System.Drawing.Color.Black
        Me.ButAM1.Location = New System.Drawing.Point(7, 162)
        Me.ButAM1.Name = "ButAM1"
        Me.ButAM1.Size = New System.Drawing.Size(95, 57)
        Me.ButAM1.TabIndex = 11
        Me.ButAM1.Text = "PM1"
        Me.ButAM1.UseVisualStyleBackColor = False
        '
        'ButAM10
        '
        Me.ButAM10.BackColor = System.Drawing.Color.Gainsboro
        Me.ButAM10.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ButAM10.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButAM10.ForeColor = System.Drawing.Color.Black
        Me.ButAM10.Location = New System.Drawing.Point(219, 162)
        Me.ButAM10.Name = "ButAM10"
        Me.ButAM10.Size = New System.Drawing.Size(95, 57)
        Me.ButAM10.TabIndex = 10
        Me.ButAM10.Text = "PM10"
        Me.ButAM10.UseVisualStyleBackColor = False
        '
        'ButAM25
        '
        Me.ButAM25.BackColor = System.Drawing.Color.Gainsboro
        Me.ButAM25.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ButAM25.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButAM25.ForeColor = System.Drawing.Color.Black
        Me.ButAM25.Location = New System.Drawing.Point(113, 162)
        Me.ButAM25.Name = "ButAM25"
        Me.ButAM25.Size = New System.Drawing.Size(95, 57)
        Me.ButAM25.TabIndex = 9
        Me.ButAM25.Text = "PM2.5"
        Me.ButAM25.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label1.Location = New System.Drawing.Point(34, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 24)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "PM1"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label2.Location = New System.Drawing.Point(131, 4)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 24)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "PM2.5"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label3.Location = New System.Drawing.Point(240, 3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(58, 24)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "PM10"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label4.Location = New System.Drawing.Point(0, 133)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(324, 24)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "Atmospheric environment, unit ug/m3"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label5.Location = New System.Drawing.Point(240, 334)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(47, 24)
        Me.Label5.TabIndex = 18
        Me.Label5.Text = "1um"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label6.Location = New System.Drawing.Point(127, 334)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(62, 24)
        Me.Label6.TabIndex = 17
        Me.Label6.Text = "0.5um"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label7.Location = New System.Drawing.Point(28, 334)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(62, 24)
        Me.Label7.TabIndex = 16
        Me.Label7.Text = "0.3um"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label8.Location = New System.Drawing.Point(20, 40)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(286, 24)
        Me.Label8.TabIndex = 19
        Me.Label8.Text = "Concertration CF = 1,  unit ug/m3"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label9.Location = New System.Drawing.Point(44, 241)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(535, 24)
        Me.Label9.TabIndex = 20
        Me.Label9.Text = "Total particles in 0.1 liter air  greater than 0.3 ug/m3 to 10 ug/m3"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label10.Location = New System.Drawing.Point(560, 334)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(57, 24)
        Me.Label10.TabIndex = 23
        Me.Label10.Text = "10um"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label11.Location = New System.Drawing.Point(460, 334)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(47, 24)
        Me.Label11.TabIndex = 22
        Me.Label11.Text = "5um"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label12.Location = New System.Drawing.Point(342, 334)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(62, 24)
        Me.Label12.TabIndex = 21
        Me.Label12.Text = "2.5um"
        '
        'ButAQI
        '
        Me.ButAQI.BackColor = System.Drawing.Color.Gainsboro
        Me.ButAQI.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ButAQI.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButAQI.ForeColor = System.Drawing.Color.Black
        Me.ButAQI.Location = New System.Drawing.Point(394, 74)
        Me.ButAQI.Name = "ButAQI"
        Me.ButAQI.Size = New System.Drawing.Size(226, 48)
        Me.ButAQI.TabIndex = 24
        Me.ButAQI.UseVisualStyleBackColor = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label13.Location = New System.Drawing.Point(539, 35)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(47, 25)
        Me.Label13.TabIndex = 25
        Me.Label13.Text = "AQI"
        '
        'ButPM10Max
        '
        Me.ButPM10Max.BackColor = System.Drawing.Color.LightGray
        Me.ButPM10Max.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ButPM10Max.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButPM10Max.ForeColor = System.Drawing.Color.Black
        Me.ButPM10Max.Location = New System.Drawing.Point(521, 161)
        Me.ButPM10Max.Name = "ButPM10Max"
        Me.ButPM10Max.Size = New System.Drawing.Size(95, 60)
        Me.ButPM10Max.TabIndex = 27
        Me.ButPM10Max.UseVisualStyleBackColor = False
        '
        'ButPM25Max
        '
        Me.ButPM25Max.BackColor = System.Drawing.Color.LightGray
        Me.ButPM25Max.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ButPM25Max.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButPM25Max.ForeColor = System.Drawing.Color.Black
        Me.ButPM25Max.Location = New System.Drawing.Point(416, 160)
        Me.ButPM25Max.Name = "ButPM25Max"
        Me.ButPM25Max.Size = New System.Drawing.Size(95, 60)
        Me.ButPM25Max.TabIndex = 26
        Me.ButPM25Max.UseVisualStyleBackColor = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label14.Location = New System.Drawing.Point(424, 131)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(186, 24)
        Me.Label14.TabIndex = 28
        Me.Label14.Text = "PM2.5 - MAX - PM10"
        '
        'ButAQIVal
        '
        Me.ButAQIVal.BackColor = System.Drawing.Color.LightGray
        Me.ButAQIVal.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ButAQIVal.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButAQIVal.ForeColor = System.Drawing.Color.Black
        Me.ButAQIVal.Location = New System.Drawing.Point(394, 28)
        Me.ButAQIVal.Name = "ButAQIVal"
        Me.ButAQIVal.Size = New System.Drawing.Size(115, 40)
        Me.ButAQIVal.TabIndex = 29
        Me.ButAQIVal.UseVisualStyleBackColor = False
        '
        'ButtonExit
        '
        Me.ButtonExit.BackColor = System.Drawing.Color.DarkGreen
        Me.ButtonExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonExit.ForeColor = System.Drawing.Color.White
        Me.ButtonExit.Location = New System.Drawing.Point(331, 160)
        Me.ButtonExit.Name = "ButtonExit"
        Me.ButtonExit.Size = New System.Drawing.Size(70, 61)
        Me.ButtonExit.TabIndex = 30
        Me.ButtonExit.Text = "EXIT"
        Me.ButtonExit.UseVisualStyleBackColor = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.DeepPink
        Me.Label15.Location = New System.Drawing.Point(519, 4)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(91, 25)
        Me.Label15.TabIndex = 32
        Me.Label15.Text = "Sensor 2"
        '
        'ButLED
        '
        Me.ButLED.BackColor = System.Drawing.Color.Transparent
        Me.ButLED.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.ButLED.FlatAppearance.BorderSize = 0
        Me.ButLED.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButLED.Location = New System.Drawing.Point(328, 74)
        Me.ButLED.Margin = New System.Windows.Forms.Padding(4)
        Me.ButLED.Name = "ButLED"
        Me.ButLED.Size = New System.Drawing.Size(54, 47)
        Me.ButLED.TabIndex = 33
        Me.ButLED.UseVisualStyleBackColor = False
        '
        'DataDisplay_S2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FloralWhite
        Me.ClientSize = New System.Drawing.Size(638, 365)
        Me.ControlBox = False
        Me.Controls.Add(Me.ButLED)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.ButtonExit)
        Me.Controls.Add(Me.ButAQIVal)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.ButPM10Max)
        Me.Controls.Add(Me.ButPM25Max)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.ButAQI)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ButAM1)
        Me.Controls.Add(Me.ButAM10)
        Me.Controls.Add(Me.ButAM25)
        Me.Controls.Add(Me.ButRaw10)
        Me.Controls.Add(Me.ButRaw5)
        Me.Controls.Add(Me.ButRaw25)
        Me.Controls.Add(Me.ButRaw05)
        Me.Controls.Add(Me.ButRaw1)
        Me.Controls.Add(Me.ButPM1)
        Me.Controls.Add(Me.ButRaw03)
        Me.Controls.Add(Me.ButPM10)
        Me.Controls.Add(Me.ButPm25)
        Me.ForeColor = System.Drawing.Color.Black
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DataDisplay_S2"
        Me.Text = "Sensor TWO"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ButPm25 As System.Windows.Forms.Button
    Friend WithEvents ButPM10 As System.Windows.Forms.Button
    Friend WithEvents ButPM1 As System.Windows.Forms.Button
    Friend WithEvents ButRaw03 As System.Windows.Forms.Button
    Friend WithEvents ButRaw1 As System.Windows.Forms.Button
    Friend WithEvents ButRaw05 As System.Windows.Forms.Button
    Friend WithEvents ButRaw25 As System.Windows.Forms.Button
    Friend WithEvents ButRaw5 As System.Windows.Forms.Button
    Friend WithEvents ButRaw10 As System.Windows.Forms.Button
    Friend WithEvents ButAM1 As System.Windows.Forms.Button
    Friend WithEvents ButAM10 As System.Windows.Forms.Button
    Friend WithEvents ButAM25 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents ButAQI As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents ButPM10Max As System.Windows.Forms.Button
    Friend WithEvents ButPM25Max As System.Windows.Forms.Button
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents ButAQIVal As System.Windows.Forms.Button
    Friend WithEvents ButtonExit As System.Windows.Forms.Button
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents ButLED As System.Windows.Forms.Button
End Class
