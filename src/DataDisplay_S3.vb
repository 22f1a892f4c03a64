''' <summary>
''' A window that takes its size and position from the shared DataWidth3, DataTop3, DataLeft3 and
''' DataHeight3 values when it loads, saves them back when it closes, and keeps DataDisplay_3_Open
''' set while it is shown.
''' </summary>
Public Class DataDisplay_S3
    Private DataLoading As Boolean = True             'avoid error on load
    Private Sub DataDisplay_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        DataWidth3 = Me.Width
        DataTop3 = Me.Top
        DataLeft3 = Me.Left
        DataHeight3 = Me.Height
        DataDisplay_3_Open = False
    End Sub
    Private Sub DataDisplay_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        DataLoading = True
        Me.Width = DataWidth3
        Me.Top = DataTop3
        Me.Left = DataLeft3
        Me.Height = DataHeight3
        DataLoading = False
        DataDisplay_3_Open = True
    End Sub
    Private Sub DataDisplay_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
        ' Setting the size in Load raises Resize, so this returns until DataLoading is cleared.
        If DataLoading Then Return

    End Sub
    Private Sub ButtonExit_Click(sender As System.Object, e As System.EventArgs) Handles ButtonExit.Click
        DataON = False
        MAIN.ButtonData.BackColor = Color.PowderBlue
        ' Close also raises FormClosing, so the current size and position are saved on exit too.
        Me.Close()
    End Sub

End Class
