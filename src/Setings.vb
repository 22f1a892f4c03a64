''' <summary>
''' Shows the program's shared settings in a form and writes every change straight back to the
''' shared variables, so nothing is applied on closing except the window geometry. Load copies the
''' saved size, position and option values into the controls. The checkbox handlers then run on each
''' toggle and update the matching global, including the ones Load sets, since only the hours box
''' and Resize check Settingload. Closing stores the window bounds for the next Load, resets the
''' setup button colour on MAIN and clears Setupopen so the rest of the program knows the form is
''' shut.
''' </summary>
Public Class Setings
    Private Settingload As Boolean = True
    Private Sub Setings_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        SettingWidth = Me.Width
        SettingTop = Me.Top
        SettingLeft = Me.Left
        SettingHeight = Me.Height
        MAIN.ButtonSETUP.BackColor = Color.DarkSeaGreen
        Setupopen = False
    End Sub

    Private Sub Setings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Stays True until Load finishes, so Resize and the auto-save hours box ignore the changes
        ' that creating the form and Load make themselves.
        Settingload = True
        Setupopen = True
        Me.Width = SettingWidth
        Me.Top = SettingTop
        Me.Left = SettingLeft
        Me.Height = SettingHeight

        ' All four rate boxes are cleared before one is checked, so a box left checked from an
        ' earlier showing cannot survive. Unchecking fires the handlers, but they act only on a
        ' checked box.
        CB_20.Checked = False
        CB_10.Checked = False
        CB_5.Checked = False
        CB_0.Checked = False

        ' The value must lie within the control's Minimum and Maximum or the assignment throws.
        ' Settingload keeps this assignment from being written back to SaveEveryX.
        NumericUpDown1.Value = SaveEveryX

        If Auto_Save Then
            CBAutoSave.Checked = True
        Else
            CBAutoSave.Checked = False
        End If

        Select Case DustSampleRate
            Case 1
                CB_0.Checked = True
            Case 5
                CB_5.Checked = True
            Case 10
                CB_10.Checked = True
            Case 20
                CB_20.Checked = True
            ' An unlisted rate checks CB_0, whose handler runs immediately and overwrites the
            ' global. For example, a stored rate of 3 becomes 1.
            Case Else
                CB_0.Checked = True
        End Select

        If ZeroSensors234 Then
            CBoxZeroSensors234.Checked = True
        Else
            CBoxZeroSensors234.Checked = False
        End If

        If ClearGraph_Save Then
            CBClearGraph.Checked = True
        Else
            CBClearGraph.Checked = False
        End If


        Settingload = False

    End Sub

    Private Sub Setings_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        If Settingload Then Exit Sub
    End Sub

    Private Sub ButCOM_Click(sender As Object, e As EventArgs)
        SetCOM.Show()
    End Sub

    ''' <summary>
    ''' The four rate boxes behave like radio buttons. Unchecking the current box by hand leaves
    ''' none checked, and DustSampleRate keeps its last value.
    ''' </summary>
    Private Sub CB_20_CheckedChanged(sender As Object, e As EventArgs) Handles CB_20.CheckedChanged
        If CB_20.Checked = True Then
            CB_10.Checked = False
            CB_5.Checked = False
            CB_0.Checked = False
            DustSampleRate = 20
        End If
    End Sub

    Private Sub CB_10_CheckedChanged(sender As Object, e As EventArgs) Handles CB_10.CheckedChanged
        If CB_10.Checked = True Then
            DustSampleRate = 10
            CB_20.Checked = False
            CB_5.Checked = False
            CB_0.Checked = False
        End If
    End Sub

    Private Sub CB_5_CheckedChanged(sender As Object, e As EventArgs) Handles CB_5.CheckedChanged
        If CB_5.Checked = True Then
            DustSampleRate = 5
            CB_20.Checked = False
            CB_10.Checked = False
            CB_0.Checked = False
        End If
    End Sub

    Private Sub CB_0_CheckedChanged(sender As Object, e As EventArgs) Handles CB_0.CheckedChanged
        If CB_0.Checked = True Then
            DustSampleRate = 1
            CB_20.Checked = False
            CB_10.Checked = False
            CB_5.Checked = False
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub CBoxZeroSensors234_CheckedChanged(sender As Object, e As EventArgs) Handles CBoxZeroSensors234.CheckedChanged
        If CBoxZeroSensors234.Checked Then
            ZeroSensors234 = True
        Else
            ZeroSensors234 = False
        End If
    End Sub

    Private Sub CBClearGraph_CheckedChanged(sender As Object, e As EventArgs) Handles CBClearGraph.CheckedChanged
        If CBClearGraph.Checked Then
            ClearGraph_Save = True
        Else
            ClearGraph_Save = False
        End If
    End Sub

    Private Sub CBAutoSave_CheckedChanged(sender As Object, e As EventArgs) Handles CBAutoSave.CheckedChanged
        If CBAutoSave.Checked Then
            Auto_Save = True
        Else
            Auto_Save = False
        End If
    End Sub

    Private Sub NumericUpDown1_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown1.ValueChanged
        If Settingload Then Exit Sub
        ' Convert.ToInt32 rounds a Decimal to the nearest even integer on a tie, so 2.5 becomes 2.
        SaveEveryX = Convert.ToInt32(NumericUpDown1.Value)
    End Sub
End Class
