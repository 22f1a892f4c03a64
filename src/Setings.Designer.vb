<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Setings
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
        Me.GB_AvgTime = New System.Windows.Forms.GroupBox()
        Me.CB_20 = New System.Windows.Forms.CheckBox()
        Me.CB_10 = New System.Windows.Forms.CheckBox()
        Me.CB_5 = New System.Windows.Forms.CheckBox()
        Me.CB_0 = New System.Windows.Forms.CheckBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.CBoxZeroSensors234 = New System.Windows.Forms.CheckBox()
        Me.CBClearGraph = New System.Windows.Forms.CheckBox()
        Me.CBAutoSave = New System.Windows.Forms.CheckBox()
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GB_AvgTime.SuspendLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GB_AvgTime
        '
        Me.GB_AvgTime.BackColor = System.Drawing.Color.PowderBlue
        Me.GB_AvgTime.Controls.Add(Me.CB_20)
        Me.GB_AvgTime.Controls.Add(Me.CB_10)
        Me.GB_AvgTime.Controls.Add(Me.CB_5)
        Me.GB_AvgTime.Controls.Add(Me.CB_0)
        Me.GB_AvgTime.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.GB_AvgTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GB_AvgTime.ForeColor = System.Drawing.Color.Black
        Me.GB_AvgTime.Location = New System.Drawing.Point(32, 144)
        Me.GB_AvgTime.Name = "GB_AvgTime"
        Me.GB_AvgTime.Size = New System.Drawing.Size(386, 118)
        Me.GB_AvgTime.TabIndex = 10
        Me.GB_AvgTime.TabStop = False
        Me.GB_AvgTime.Text = "Sensor averaging time"
        '
        'CB_20
        '
        Me.CB_20.AutoSize = True
        Me.CB_20.Location = New System.Drawing.Point(181, 70)
        Me.CB_20.Name = "CB_20"
        Me.CB_20.Size = New System.Drawing.Size(132, 28)
        Me.CB_20.TabIndex = 3
        Me.CB_20.Text = "20 Seconds"
        Me.CB_20.UseVisualStyleBackColor = True
        '
        'CB_10
        '
        Me.CB_10.AutoSize = True
        Me.CB_10.Location = New System.Drawing.Point(181, 35)
        Me.CB_10.Name = "CB_10"
        Me.CB_10.Size = New System.Drawing.Size(132, 28)
        Me.CB_10.TabIndex = 2
        Me.CB_10.Text = "10 Seconds"
        Me.CB_10.UseVisualStyleBackColor = True
        '
        'CB_5
        '
        Me.CB_5.AutoSize = True
        Me.CB_5.Location = New System.Drawing.Point(19, 70)
        Me.CB_5.Name = "CB_5"
        Me.CB_5.Size = New System.Drawing.Size(122, 28)
        Me.CB_5.TabIndex = 1
        Me.CB_5.Text = "5 Seconds"
        Me.CB_5.UseVisualStyleBackColor = True
        '
        'CB_0
        '
        Me.CB_0.AutoSize = True
        Me.CB_0.Location = New System.Drawing.Point(19, 35)
        Me.CB_0.Name = "CB_0"
        Me.CB_0.Size = New System.Drawing.Size(79, 28)
        Me.CB_0.TabIndex = 0
        Me.CB_0.Text = "None"
        Me.CB_0.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.DarkSeaGreen
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.Color.Black
        Me.Button1.Location = New System.Drawing.Point(155, 280)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(140, 40)
        Me.Button1.TabIndex = 11
        Me.Button1.Text = "CLOSE"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'CBoxZeroSensors234
        '
        Me.CBoxZeroSensors234.AutoSize = True
        Me.CBoxZeroSensors234.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBoxZeroSensors234.Location = New System.Drawing.Point(16, 95)
        Me.CBoxZeroSensors234.Name = "CBoxZeroSensors234"
        Me.CBoxZeroSensors234.Size = New System.Drawing.Size(277, 28)
        Me.CBoxZeroSensors234.TabIndex = 12
        Me.CBoxZeroSensors234.Text = "Zero Sensors 2, 3, 4 on save "
        Me.CBoxZeroSensors234.UseVisualStyleBackColor = True
        '
        'CBClearGraph
        '
        Me.CBClearGraph.AutoSize = True
        Me.CBClearGraph.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBClearGraph.Location = New System.Drawing.Point(16, 17)
        Me.CBClearGraph.Name = "CBClearGraph"
        Me.CBClearGraph.Size = New System.Drawing.Size(349, 28)
        Me.CBClearGraph.TabIndex = 13
        Me.CBClearGraph.Text = "Clear [zero] graph + Sensor 1 on save"
        Me.CBClearGraph.UseVisualStyleBackColor = True
        '
        'CBAutoSave
        '
        Me.CBAutoSave.AutoSize = True
        Me.CBAutoSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBAutoSave.Location = New System.Drawing.Point(16, 56)
        Me.CBAutoSave.Name = "CBAutoSave"
        Me.CBAutoSave.Size = New System.Drawing.Size(273, 28)
        Me.CBAutoSave.TabIndex = 14
        Me.CBAutoSave.Text = "Auto save Sensor Data every"
        Me.CBAutoSave.UseVisualStyleBackColor = True
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NumericUpDown1.Location = New System.Drawing.Point(307, 55)
        Me.NumericUpDown1.Maximum = New Decimal(New Integer() {8, 0, 0, 0})
        Me.NumericUpDown1.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(55, 28)
        Me.NumericUpDown1.TabIndex = 15
        Me.NumericUpDown1.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(367, 59)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(73, 24)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "Hour(s)"
        '
        'Setings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FloralWhite
        Me.ClientSize = New System.Drawing.Size(450, 333)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.NumericUpDown1)
        Me.Controls.Add(Me.CBAutoSave)
        Me.Controls.Add(Me.CBClearGraph)
        Me.Controls.Add(Me.CBoxZeroSensors234)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.GB_AvgTime)
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Setings"
        Me.Text = "Setings"
        Me.TopMost = True
        Me.GB_AvgTime.ResumeLayout(False)
        Me.GB_AvgTime.PerformLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GB_AvgTime As System.Windows.Forms.GroupBox
    Friend WithEvents CB_20 As System.Windows.Forms.CheckBox
    Friend WithEvents CB_10 As System.Windows.Forms.CheckBox
    Friend WithEvents CB_5 As System.Windows.Forms.CheckBox
    Friend WithEvents CB_0 As System.Windows.Forms.CheckBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents CBoxZeroSensors234 As System.Windows.Forms.CheckBox
    Friend WithEvents CBClearGraph As System.Windows.Forms.CheckBox
    Friend WithEvents CBAutoSave As System.Windows.Forms.CheckBox
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
