''' <summary>
''' Any mouse click on PictureBox1 closes this form.
''' </summary>
Public Class FullScreen

    Private Sub PictureBox1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseClick
        Me.Close()
    End Sub
End Class
