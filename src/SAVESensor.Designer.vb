<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SAVESensor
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
        Me.ButPort4 = New System.Windows.Forms.Button()
        Me.ButPort3 = New System.Windows.Forms.Button()
        Me.ButPort2 = New System.Windows.Forms.Button()
        Me.ButPort1 = New System.Windows.Forms.Button()
        Me.ButtonEXIT = New System.Windows.Forms.Button()
        Me.ButSaveAll = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'ButPort4
        '
        Me.ButPort4.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ButPort4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButPort4.Location = New System.Drawing.Point(354, 24)
        Me.ButPort4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButPort4.Name = "ButPort4"
        Me.ButPort4.Size = New System.Drawing.Size(107, 54)
        Me.ButPort4.TabIndex = 15
        Me.ButPort4.Text = "SENS 4"
        Me.ButPort4.UseVisualStyleBackColor = False
        '
        'ButPort3
        '
        Me.ButPort3.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ButPort3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButPort3.Location = New System.Drawing.Point(241, 24)
        Me.ButPort3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButPort3.Name = "ButPort3"
        Me.ButPort3.Size = New System.Drawing.Size(107, 54)
        Me.ButPort3.TabIndex = 14
        Me.ButPort3.Text = "SENS 3"
        Me.ButPort3.UseVisualStyleBackColor = False
        '
        'ButPort2
        '
        Me.ButPort2.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ButPort2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButPort2.Location = New System.Drawing.Point(128, 24)
        Me.ButPort2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButPort2.Name = "ButPort2"
        Me.ButPort2.Size = New System.Drawing.Size(107, 54)
        Me.ButPort2.TabIndex = 13
        Me.ButPort2.Text = "SENS 2"
        Me.ButPort2.UseVisualStyleBackColor = False
        '
        'ButPort1
        '
        Me.ButPort1.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ButPort1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButPort1.Location = New System.Drawing.Point(15, 24)
        Me.ButPort1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButPort1.Name = "ButPort1"
        Me.ButPort1.Size = New System.Drawing.Size(107, 54)
        Me.ButPort1.TabIndex = 12
        Me.ButPort1.Text = "SENS 1"
        Me.ButPort1.UseVisualStyleBackColor = False
        '
        'ButtonEXIT
        '
        Me.ButtonEXIT.BackColor = System.Drawing.Color.DarkSeaGreen
        Me.ButtonEXIT.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonEXIT.Location = New System.Drawing.Point(354, 107)
        Me.ButtonEXIT.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButtonEXIT.Name = "ButtonEXIT"
        Me.ButtonEXIT.Size = New System.Drawing.Size(107, 54)
        Me.ButtonEXIT.TabIndex = 16
        Me.ButtonEXIT.Text = "CLOSE"
        Me.ButtonEXIT.UseVisualStyleBackColor = False
        '
        'ButSaveAll
        '
        Me.ButSaveAll.BackColor = System.Drawing.Color.PowderBlue
        Me.ButSaveAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButSaveAll.Location = New System.Drawing.Point(15, 107)
        Me.ButSaveAll.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButSaveAll.Name = "ButSaveAll"
        Me.ButSaveAll.Size = New System.Drawing.Size(333, 54)
        Me.ButSaveAll.TabIndex = 17
        Me.ButSaveAll.Text = "Save all active sensor data"
        Me.ButSaveAll.UseVisualStyleBackColor = False
        '
        'SAVESensor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(10.0!, 22.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.OldLace
        Me.ClientSize = New System.Drawing.Size(477, 174)
        Me.ControlBox = False
        Me.Controls.Add(Me.ButSaveAll)
        Me.Controls.Add(Me.ButtonEXIT)
        Me.Controls.Add(Me.ButPort4)
        Me.Controls.Add(Me.ButPort3)
        Me.Controls.Add(Me.ButPort2)
        Me.Controls.Add(Me.ButPort1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "SAVESensor"
        Me.Text = "SAVESensor"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ButPort4 As Button
    Friend WithEvents ButPort3 As Button
    Friend WithEvents ButPort2 As Button
    Friend WithEvents ButPort1 As Button
    Friend WithEvents ButtonEXIT As Button
    Friend WithEvents ButSaveAll As Button
End Class
