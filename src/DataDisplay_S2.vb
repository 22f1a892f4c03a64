''' <summary>
''' Restores this window's size and position from shared values when it loads and writes them back
''' when it closes, tracking whether it is open in DataDisplay_2_Open; the exit button also clears
''' DataON and resets the main form's data button colour.
''' </summary>
Public Class DataDisplay_S2

    Dim DataLoading As Boolean = True
    Private Sub DataDisplay_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        DataWidth2 = Me.Width
        DataTop2 = Me.Top
        DataLeft2 = Me.Left
        DataHeight2 = Me.Height
        DataDisplay_2_Open = False


    End Sub


    Private Sub DataDisplay_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Set while the saved bounds are applied, since each assignment can raise Resize.
        DataLoading = True
        Me.Width = DataWidth2
        Me.Top = DataTop2
        Me.Left = DataLeft2
        Me.Height = DataHeight2
        DataLoading = False
        DataDisplay_2_Open = True
    End Sub

    Private Sub DataDisplay_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        If DataLoading Then

        Else


        End If

    End Sub

    Private Sub ButtonExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonExit.Click
        DataON = False
        MAIN.ButtonData.BackColor = Color.PowderBlue
        Me.Close()
    End Sub


End Class
