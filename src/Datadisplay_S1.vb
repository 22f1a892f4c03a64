''' <summary>
''' Restores this window's size and position from shared values on load and saves them back on
''' closing, keeping a shared open flag current; the exit button also clears the data flag and
''' resets the main form's data button colour before closing.
''' </summary>
Public Class DataDisplay_S1
    Dim DataLoading As Boolean = True  'true if data is busy loading

    Private Sub DataDisplay_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        DataWidth1 = Me.Width
        DataTop1 = Me.Top
        DataLeft1 = Me.Left
        DataHeight1 = Me.Height
        DataDisplay_1_Open = False
    End Sub

    Private Sub DataDisplay_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Setting the size and position below raises Resize events, which return early while this
        ' flag stays set.
        DataLoading = True

        Me.Width = DataWidth1
        Me.Top = DataTop1
        Me.Left = DataLeft1
        Me.Height = DataHeight1

        DataLoading = False
        DataDisplay_1_Open = True
    End Sub

    Private Sub DataDisplay_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        If DataLoading Then Exit Sub
    End Sub

    Private Sub ButtonExit_Click(sender As Object, e As EventArgs) Handles ButtonExit.Click
        DataON = False
        MAIN.ButtonData.BackColor = Color.PowderBlue
        Me.Close()
    End Sub

End Class
