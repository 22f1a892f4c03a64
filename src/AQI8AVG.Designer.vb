<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AQI8AVG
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LabelSensor1 = New System.Windows.Forms.Label()
        Me.ButLtAQI1 = New System.Windows.Forms.Button()
        Me.ButLtAQIVal1 = New System.Windows.Forms.Button()
        Me.ButMinutes1 = New System.Windows.Forms.Button()
        Me.LabelSensor2 = New System.Windows.Forms.Label()
        Me.ButLtAQI2 = New System.Windows.Forms.Button()
        Me.ButLtAQIVal2 = New System.Windows.Forms.Button()
        Me.ButMinutes2 = New System.Windows.Forms.Button()
        Me.LabelSensor3 = New System.Windows.Forms.Label()
        Me.ButLtAQI3 = New System.Windows.Forms.Button()
        Me.ButLtAQIVal3 = New System.Windows.Forms.Button()
        Me.ButMinutes3 = New System.Windows.Forms.Button()
        Me.LabelSensor4 = New System.Windows.Forms.Label()
        Me.ButLtAQI4 = New System.Windows.Forms.Button()
        Me.ButLtAQIVal4 = New System.Windows.Forms.Button()
        Me.ButMinutes4 = New System.Windows.Forms.Button()
        Me.ButtonReset = New System.Windows.Forms.Button()
        Me.ButtonExit = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label1.Location = New System.Drawing.Point(110, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Long-term AQI"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label2.Location = New System.Drawing.Point(280, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "AQI"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label3.Location = New System.Drawing.Point(370, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Minutes"
        '
        'LabelSensor1
        '
        Me.LabelSensor1.AutoSize = True
        Me.LabelSensor1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSensor1.ForeColor = System.Drawing.Color.DarkBlue
        Me.LabelSensor1.Location = New System.Drawing.Point(8, 52)
        Me.LabelSensor1.Name = "LabelSensor1"
        Me.LabelSensor1.TabIndex = 3
        Me.LabelSensor1.Text = "Sensor 1"
        '
        'ButLtAQI1
        '
        Me.ButLtAQI1.BackColor = System.Drawing.Color.Gainsboro
        Me.ButLtAQI1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ButLtAQI1.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButLtAQI1.ForeColor = System.Drawing.Color.Black
        Me.ButLtAQI1.Location = New System.Drawing.Point(100, 40)
        Me.ButLtAQI1.Name = "ButLtAQI1"
        Me.ButLtAQI1.Size = New System.Drawing.Size(160, 48)
        Me.ButLtAQI1.TabIndex = 4
        Me.ButLtAQI1.UseVisualStyleBackColor = False
        '
        'ButLtAQIVal1
        '
        Me.ButLtAQIVal1.BackColor = System.Drawing.Color.LightGray
        Me.ButLtAQIVal1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ButLtAQIVal1.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButLtAQIVal1.ForeColor = System.Drawing.Color.Black
        Me.ButLtAQIVal1.Location = New System.Drawing.Point(270, 40)
        Me.ButLtAQIVal1.Name = "ButLtAQIVal1"
        Me.ButLtAQIVal1.Size = New System.Drawing.Size(90, 48)
        Me.ButLtAQIVal1.TabIndex = 5
        Me.ButLtAQIVal1.UseVisualStyleBackColor = False
        '
        'ButMinutes1
        '
        Me.ButMinutes1.BackColor = System.Drawing.Color.LightGray
        Me.ButMinutes1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ButMinutes1.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButMinutes1.ForeColor = System.Drawing.Color.Black
        Me.ButMinutes1.Location = New System.Drawing.Point(370, 40)
        Me.ButMinutes1.Name = "ButMinutes1"
        Me.ButMinutes1.Size = New System.Drawing.Size(110, 48)
        Me.ButMinutes1.TabIndex = 6
        Me.ButMinutes1.UseVisualStyleBackColor = False
        '
        'LabelSensor2
        '
        Me.LabelSensor2.AutoSize = True
        Me.LabelSensor2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSensor2.ForeColor = System.Drawing.Color.DarkBlue
        Me.LabelSensor2.Location = New System.Drawing.Point(8, 108)
        Me.LabelSensor2.Name = "LabelSensor2"
        Me.LabelSensor2.TabIndex = 7
        Me.LabelSensor2.Text = "Sensor 2"
        '
        'ButLtAQI2
        '
        Me.ButLtAQI2.BackColor = System.Drawing.Color.Gainsboro
        Me.ButLtAQI2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ButLtAQI2.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButLtAQI2.ForeColor = System.Drawing.Color.Black
        Me.ButLtAQI2.Location = New System.Drawing.Point(100, 96)
        Me.ButLtAQI2.Name = "ButLtAQI2"
        Me.ButLtAQI2.Size = New System.Drawing.Size(160, 48)
        Me.ButLtAQI2.TabIndex = 8
        Me.ButLtAQI2.UseVisualStyleBackColor = False
        '
        'ButLtAQIVal2
        '
        Me.ButLtAQIVal2.BackColor = System.Drawing.Color.LightGray
        Me.ButLtAQIVal2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ButLtAQIVal2.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButLtAQIVal2.ForeColor = System.Drawing.Color.Black
        Me.ButLtAQIVal2.Location = New System.Drawing.Point(270, 96)
        Me.ButLtAQIVal2.Name = "ButLtAQIVal2"
        Me.ButLtAQIVal2.Size = New System.Drawing.Size(90, 48)
        Me.ButLtAQIVal2.TabIndex = 9
        Me.ButLtAQIVal2.UseVisualStyleBackColor = False
        '
        'ButMinutes2
        '
        Me.ButMinutes2.BackColor = System.Drawing.Color.LightGray
        Me.ButMinutes2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ButMinutes2.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButMinutes2.ForeColor = System.Drawing.Color.Black
        Me.ButMinutes2.Location = New System.Drawing.Point(370, 96)
        Me.ButMinutes2.Name = "ButMinutes2"
        Me.ButMinutes2.Size = New System.Drawing.Size(110, 48)
        Me.ButMinutes2.TabIndex = 10
        Me.ButMinutes2.UseVisualStyleBackColor = False
        '
        'LabelSensor3
        '
        Me.LabelSensor3.AutoSize = True
        Me.LabelSensor3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSensor3.ForeColor = System.Drawing.Color.DarkBlue
        Me.LabelSensor3.Location = New System.Drawing.Point(8, 164)
        Me.LabelSensor3.Name = "LabelSensor3"
        Me.LabelSensor3.TabIndex = 11
        Me.LabelSensor3.Text = "Sensor 3"
        '
        'ButLtAQI3
        '
        Me.ButLtAQI3.BackColor = System.Drawing.Color.Gainsboro
        Me.ButLtAQI3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ButLtAQI3.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButLtAQI3.ForeColor = System.Drawing.Color.Black
        Me.ButLtAQI3.Location = New System.Drawing.Point(100, 152)
        Me.ButLtAQI3.Name = "ButLtAQI3"
        Me.ButLtAQI3.Size = New System.Drawing.Size(160, 48)
        Me.ButLtAQI3.TabIndex = 12
        Me.ButLtAQI3.UseVisualStyleBackColor = False
        '
        'ButLtAQIVal3
        '
        Me.ButLtAQIVal3.BackColor = System.Drawing.Color.LightGray
        Me.ButLtAQIVal3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ButLtAQIVal3.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButLtAQIVal3.ForeColor = System.Drawing.Color.Black
        Me.ButLtAQIVal3.Location = New System.Drawing.Point(270, 152)
        Me.ButLtAQIVal3.Name = "ButLtAQIVal3"
        Me.ButLtAQIVal3.Size = New System.Drawing.Size(90, 48)
        Me.ButLtAQIVal3.TabIndex = 13
        Me.ButLtAQIVal3.UseVisualStyleBackColor = False
        '
        'ButMinutes3
        '
        Me.ButMinutes3.BackColor = System.Drawing.Color.LightGray
        Me.ButMinutes3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ButMinutes3.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButMinutes3.ForeColor = System.Drawing.Color.Black
        Me.ButMinutes3.Location = New System.Drawing.Point(370, 152)
        Me.ButMinutes3.Name = "ButMinutes3"
        Me.ButMinutes3.Size = New System.Drawing.Size(110, 48)
        Me.ButMinutes3.TabIndex = 14
        Me.ButMinutes3.UseVisualStyleBackColor = False
        '
        'LabelSensor4
        '
        Me.LabelSensor4.AutoSize = True
        Me.LabelSensor4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSensor4.ForeColor = System.Drawing.Color.DarkBlue
        Me.LabelSensor4.Location = New System.Drawing.Point(8, 220)
        Me.LabelSensor4.Name = "LabelSensor4"
        Me.LabelSensor4.TabIndex = 15
        Me.LabelSensor4.Text = "Sensor 4"
        '
        'ButLtAQI4
        '
        Me.ButLtAQI4.BackColor = System.Drawing.Color.Gainsboro
        Me.ButLtAQI4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ButLtAQI4.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButLtAQI4.ForeColor = System.Drawing.Color.Black
        Me.ButLtAQI4.Location = New System.Drawing.Point(100, 208)
        Me.ButLtAQI4.Name = "ButLtAQI4"
        Me.ButLtAQI4.Size = New System.Drawing.Size(160, 48)
        Me.ButLtAQI4.TabIndex = 16
        Me.ButLtAQI4.UseVisualStyleBackColor = False
        '
        'ButLtAQIVal4
        '
        Me.ButLtAQIVal4.BackColor = System.Drawing.Color.LightGray
        Me.ButLtAQIVal4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ButLtAQIVal4.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButLtAQIVal4.ForeColor = System.Drawing.Color.Black
        Me.ButLtAQIVal4.Location = New System.Drawing.Point(270, 208)
        Me.ButLtAQIVal4.Name = "ButLtAQIVal4"
        Me.ButLtAQIVal4.Size = New System.Drawing.Size(90, 48)
        Me.ButLtAQIVal4.TabIndex = 17
        Me.ButLtAQIVal4.UseVisualStyleBackColor = False
        '
        'ButMinutes4
        '
        Me.ButMinutes4.BackColor = System.Drawing.Color.LightGray
        Me.ButMinutes4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ButMinutes4.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButMinutes4.ForeColor = System.Drawing.Color.Black
        Me.ButMinutes4.Location = New System.Drawing.Point(370, 208)
        Me.ButMinutes4.Name = "ButMinutes4"
        Me.ButMinutes4.Size = New System.Drawing.Size(110, 48)
        Me.ButMinutes4.TabIndex = 18
        Me.ButMinutes4.UseVisualStyleBackColor = False
        '
        'ButtonReset
        '
        Me.ButtonReset.BackColor = System.Drawing.Color.LightCoral
        Me.ButtonReset.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ButtonReset.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonReset.ForeColor = System.Drawing.Color.Black
        Me.ButtonReset.Location = New System.Drawing.Point(100, 270)
        Me.ButtonReset.Name = "ButtonReset"
        Me.ButtonReset.Size = New System.Drawing.Size(160, 48)
        Me.ButtonReset.TabIndex = 19
        Me.ButtonReset.Text = "RESET"
        Me.ButtonReset.UseVisualStyleBackColor = False
        '
        'ButtonExit
        '
        Me.ButtonExit.BackColor = System.Drawing.Color.DarkGreen
        Me.ButtonExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonExit.ForeColor = System.Drawing.Color.White
        Me.ButtonExit.Location = New System.Drawing.Point(370, 270)
        Me.ButtonExit.Name = "ButtonExit"
        Me.ButtonExit.Size = New System.Drawing.Size(110, 48)
        Me.ButtonExit.TabIndex = 20
        Me.ButtonExit.Text = "EXIT"
        Me.ButtonExit.UseVisualStyleBackColor = False
        '
        'AQI8AVG
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FloralWhite
        Me.ClientSize = New System.Drawing.Size(495, 330)
        Me.ControlBox = False
        Me.Controls.Add(Me.ButtonExit)
        Me.Controls.Add(Me.ButtonReset)
        Me.Controls.Add(Me.ButMinutes4)
        Me.Controls.Add(Me.ButLtAQIVal4)
        Me.Controls.Add(Me.ButLtAQI4)
        Me.Controls.Add(Me.LabelSensor4)
        Me.Controls.Add(Me.ButMinutes3)
        Me.Controls.Add(Me.ButLtAQIVal3)
        Me.Controls.Add(Me.ButLtAQI3)
        Me.Controls.Add(Me.LabelSensor3)
        Me.Controls.Add(Me.ButMinutes2)
        Me.Controls.Add(Me.ButLtAQIVal2)
        Me.Controls.Add(Me.ButLtAQI2)
        Me.Controls.Add(Me.LabelSensor2)
        Me.Controls.Add(Me.ButMinutes1)
        Me.Controls.Add(Me.ButLtAQIVal1)
        Me.Controls.Add(Me.ButLtAQI1)
        Me.Controls.Add(Me.LabelSensor1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.ForeColor = System.Drawing.Color.Black
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AQI8AVG"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Long-term AQI"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents LabelSensor1 As System.Windows.Forms.Label
    Friend WithEvents ButLtAQI1 As System.Windows.Forms.Button
    Friend WithEvents ButLtAQIVal1 As System.Windows.Forms.Button
    Friend WithEvents ButMinutes1 As System.Windows.Forms.Button
    Friend WithEvents LabelSensor2 As System.Windows.Forms.Label
    Friend WithEvents ButLtAQI2 As System.Windows.Forms.Button
    Friend WithEvents ButLtAQIVal2 As System.Windows.Forms.Button
    Friend WithEvents ButMinutes2 As System.Windows.Forms.Button
    Friend WithEvents LabelSensor3 As System.Windows.Forms.Label
    Friend WithEvents ButLtAQI3 As System.Windows.Forms.Button
    Friend WithEvents ButLtAQIVal3 As System.Windows.Forms.Button
    Friend WithEvents ButMinutes3 As System.Windows.Forms.Button
    Friend WithEvents LabelSensor4 As System.Windows.Forms.Label
    Friend WithEvents ButLtAQI4 As System.Windows.Forms.Button
    Friend WithEvents ButLtAQIVal4 As System.Windows.Forms.Button
    Friend WithEvents ButMinutes4 As System.Windows.Forms.Button
    Friend WithEvents ButtonReset As System.Windows.Forms.Button
    Friend WithEvents ButtonExit As System.Windows.Forms.Button
End Class
