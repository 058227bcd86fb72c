''' <summary>
''' Collects a picture, an optional background, a text with its font, colour and position, and a
''' save folder, then hands them to one shared Wallpaper instance that composes, saves and applies
''' the wallpaper. On load, the folder comes from the stored setting, and the position spinners are
''' capped at the screen size. Apply sets every Wallpaper property first, then calls
''' WallpaperChanger. It stops there when the file name comes back empty. Otherwise it saves, sets
''' the desktop wallpaper and shows the composed image full screen. Apply is enabled only while both
''' the picture box and the folder box hold text.
''' </summary>
Public Class Form1
    Private wp As New Wallpaper

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' False reads the stored folder into MyTempDir, while the folder button later writes it
        ' with True.
        wp.MySetting(False)
        TextBox4.Text = wp.MyTempDir
        Me.Text = "MyGDI - screen " & wp.ScreenResolutionW & " x " & wp.ScreenResolutionH
        NumericUpDown1.Maximum = wp.ScreenResolutionW
        NumericUpDown2.Maximum = wp.ScreenResolutionH
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            TextBox2.Text = OpenFileDialog1.FileName
            ' The bitmap is disposed right after its sizes are read, so the picture file is not
            ' held open.
            Using bmp As New Bitmap(TextBox2.Text)
                Label1.Text = System.IO.Path.GetFileName(TextBox2.Text) & ": " & wp.MyBitmapWidth(bmp) & " x " & wp(bmp)
            End Using
        End If
    End Sub

    ''' <summary>
    ''' With no background chosen the wallpaper is black.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        TextBox3.Text = If(OpenFileDialog2.ShowDialog() = DialogResult.OK, OpenFileDialog2.FileName, "")
    End Sub

    Private Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' The result is ignored: Apply reads FontDialog1.Font directly, whatever happened here.
        FontDialog1.ShowDialog()
    End Sub

    Private Sub Button4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button4.Click
        ColorDialog1.ShowDialog()
    End Sub

    Private Sub Button5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button5.Click
        If FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then
            wp.MyTempDir = FolderBrowserDialog1.SelectedPath
            ' Stores the chosen folder so the next start loads it.
            wp.MySetting(True)
            TextBox4.Text = wp.MyTempDir
        End If
    End Sub

    ''' <summary>
    ''' WallpaperChanger needs both a picture and a folder.
    ''' </summary>
    Private Sub TextBox2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged, TextBox4.TextChanged
        ' Wired to both text boxes, so a change in either re-evaluates the rule.
        Button6.Enabled = TextBox2.Text <> "" AndAlso TextBox4.Text <> ""
    End Sub

    Private Sub Button6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button6.Click
        wp.MyFileBitmap = TextBox2.Text
        ' A new Bitmap is loaded from disk on each apply, and WallpaperChanger replaces MyBgPic
        ' with the composed screen-sized image.
        wp.MyBgPic = If(TextBox3.Text = "", Nothing, New Bitmap(TextBox3.Text))
        wp.MyText = TextBox1.Text
        wp.MyFontStyle = FontDialog1.Font
        wp.MyFontColor = ColorDialog1.Color
        ' The spinners are capped at the screen size, so the text starts inside the screen.
        wp.MyTextLoc = New Point(CInt(NumericUpDown1.Value), CInt(NumericUpDown2.Value))
        wp.MyTempDir = TextBox4.Text
        wp.WallpaperChanger()
        ' After WallpaperChanger, MyFileBitmap is the file's path, or "" when the new name was cancelled.
        If wp.MyFileBitmap = "" Then Exit Sub
        ' The file is written before the desktop is pointed at its path.
        wp.SavePicture()
        wp.SetWallpaper(wp.MyFileBitmap)
        Dim View As New FullScreen
        ' MyBgPic now holds the composed image, not the chosen background.
        View.PictureBox1.Image = wp.MyBgPic
        View.ClientSize = New Size(wp.ScreenResolutionW, wp.ScreenResolutionH)
        View.Show()
    End Sub
End Class
