Public Class DataDisplay_S4
    ''' <summary>
    ''' True while Load applies the saved bounds, so the Resize events those assignments raise
    ''' return early; it starts True in case Resize fires before Load.
    ''' </summary>
    Dim DataLoading As Boolean = True
    Private Sub DataDisplay_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Stores the bounds that the next Load restores.
        DataWidth4 = Me.Width
        DataTop4 = Me.Top
        DataLeft4 = Me.Left
        DataHeight4 = Me.Height
        DataDisplay_4_Open = False
    End Sub

    Private Sub DataDisplay_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DataLoading = True
        Me.Width = DataWidth4
        Me.Top = DataTop4
        Me.Left = DataLeft4
        Me.Height = DataHeight4
        DataLoading = False
        DataDisplay_4_Open = True
    End Sub

    Private Sub DataDisplay_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If DataLoading = True Then Exit Sub
    End Sub
    Private Sub ButtonExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonExit.Click
        ' Clears DataON and restores MAIN's ButtonData colour; Close then runs FormClosing, which
        ' saves the bounds.
        DataON = False
        MAIN.ButtonData.BackColor = Color.PowderBlue
        Me.Close()
    End Sub

End Class
