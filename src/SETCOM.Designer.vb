<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SetCOM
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
        Me.ListBaud = New System.Windows.Forms.ListBox()
        Me.ListCom = New System.Windows.Forms.ListBox()
        Me.ButtonEXIT = New System.Windows.Forms.Button()
        Me.ButPort1 = New System.Windows.Forms.Button()
        Me.ButPort2 = New System.Windows.Forms.Button()
        Me.ButPort3 = New System.Windows.Forms.Button()
        Me.ButPort4 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'ListBaud
        '
        Me.ListBaud.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListBaud.FormattingEnabled = True
        Me.ListBaud.ItemHeight = 29
        Me.ListBaud.Items.AddRange(New Object() {"600", "1200", "2400", "4800", "9600", "14400", "19220", "28800", "48000", "38400", "57600", "96000", "115200", "128000"})
        Me.ListBaud.Location = New System.Drawing.Point(345, 13)
        Me.ListBaud.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ListBaud.Name = "ListBaud"
        Me.ListBaud.ScrollAlwaysVisible = True
        Me.ListBaud.Size = New System.Drawing.Size(149, 91)
        Me.ListBaud.TabIndex = 4
        '
        'ListCom
        '
        Me.ListCom.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListCom.FormattingEnabled = True
        Me.ListCom.ItemHeight = 29
        Me.ListCom.Location = New System.Drawing.Point(51, 13)
        Me.ListCom.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ListCom.Name = "ListCom"
        Me.ListCom.ScrollAlwaysVisible = True
        Me.ListCom.Size = New System.Drawing.Size(149, 91)
        Me.ListCom.TabIndex = 3
        '
        'ButtonEXIT
        '
        Me.ButtonEXIT.BackColor = System.Drawing.Color.MediumAquamarine
        Me.ButtonEXIT.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonEXIT.Location = New System.Drawing.Point(51, 250)
        Me.ButtonEXIT.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButtonEXIT.Name = "ButtonEXIT"
        Me.ButtonEXIT.Size = New System.Drawing.Size(107, 62)
        Me.ButtonEXIT.TabIndex = 5
        Me.ButtonEXIT.Text = "CLOSE"
        Me.ButtonEXIT.UseVisualStyleBackColor = False
        '
        'ButPort1
        '
        Me.ButPort1.BackColor = System.Drawing.Color.LightBlue
        Me.ButPort1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButPort1.Location = New System.Drawing.Point(27, 158)
        Me.ButPort1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButPort1.Name = "ButPort1"
        Me.ButPort1.Size = New System.Drawing.Size(107, 62)
        Me.ButPort1.TabIndex = 8
        Me.ButPort1.Text = "SENS 1"
        Me.ButPort1.UseVisualStyleBackColor = False
        '
        'ButPort2
        '
        Me.ButPort2.BackColor = System.Drawing.Color.Silver
        Me.ButPort2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButPort2.Location = New System.Drawing.Point(140, 158)
        Me.ButPort2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButPort2.Name = "ButPort2"
        Me.ButPort2.Size = New System.Drawing.Size(107, 62)
        Me.ButPort2.TabIndex = 9
        Me.ButPort2.Text = "SENS 2"
        Me.ButPort2.UseVisualStyleBackColor = False
        '
        'ButPort3
        '
        Me.ButPort3.BackColor = System.Drawing.Color.Silver
        Me.ButPort3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButPort3.Location = New System.Drawing.Point(253, 158)
        Me.ButPort3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButPort3.Name = "ButPort3"
        Me.ButPort3.Size = New System.Drawing.Size(107, 62)
        Me.ButPort3.TabIndex = 10
        Me.ButPort3.Text = "SENS 3"
        Me.ButPort3.UseVisualStyleBackColor = False
        '
        'ButPort4
        '
        Me.ButPort4.BackColor = System.Drawing.Color.Silver
        Me.ButPort4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButPort4.Location = New System.Drawing.Point(366, 158)
        Me.ButPort4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButPort4.Name = "ButPort4"
        Me.ButPort4.Size = New System.Drawing.Size(107, 62)
        Me.ButPort4.TabIndex = 11
        Me.ButPort4.Text = "SENS 4"
        Me.ButPort4.UseVisualStyleBackColor = False
        '
        'SetCOM
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(10.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FloralWhite
        Me.ClientSize = New System.Drawing.Size(553, 354)
        Me.ControlBox = False
        Me.Controls.Add(Me.ButPort4)
        Me.Controls.Add(Me.ButPort3)
        Me.Controls.Add(Me.ButPort2)
        Me.Controls.Add(Me.ButPort1)
        Me.Controls.Add(Me.ButtonEXIT)
        Me.Controls.Add(Me.ListBaud)
        Me.Controls.Add(Me.ListCom)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SetCOM"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Set Com Port"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ListBaud As System.Windows.Forms.ListBox
    Friend WithEvents ListCom As System.Windows.Forms.ListBox
    Friend WithEvents ButtonEXIT As System.Windows.Forms.Button
    Friend WithEvents ButPort1 As System.Windows.Forms.Button
    Friend WithEvents ButPort2 As System.Windows.Forms.Button
    Friend WithEvents ButPort3 As System.Windows.Forms.Button
    Friend WithEvents ButPort4 As System.Windows.Forms.Button

End Class
