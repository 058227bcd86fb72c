Imports System.IO
Imports System.Reflection
Imports Microsoft.Win32
Imports MyGDI

''' <summary>
''' One class, so that xunit runs these window and registry tests one after another.
''' </summary>
Public Class WallpaperTests
    Implements IDisposable

    ''' <summary>
    ''' Registry key under HKCU where Wallpaper keeps its Directory value.
    ''' </summary>
    Private Const Key As String = "Software\ELMETIX\WallpaperProj"
    ''' <summary>
    ''' xunit builds a new instance per test, so each test gets its own random folder, which Dispose
    ''' removes with all its files.
    ''' </summary>
    Private ReadOnly Dir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Dir, True)
    End Sub

    ''' <summary>A red picture whose last 10 columns and rows are blue, saved as PNG in Dir.</summary>
    Private Function MakePicture(name As String, w As Integer, h As Integer) As String
        Dim file = Path.Combine(Dir, name)
        Using bmp As New Bitmap(w, h), g = Graphics.FromImage(bmp)
            g.Clear(Color.Red)
            ' The 10-pixel blue bands mark the last columns and rows, so a check can tell whether
            ' the far edges were kept or cut off.
            g.FillRectangle(Brushes.Blue, w - 10, 0, 10, h)
            g.FillRectangle(Brushes.Blue, 0, h - 10, w, 10)
            bmp.Save(file, Imaging.ImageFormat.Png)
        End Using
        Return file
    End Function

    ''' <summary>R, G, B or K (dark) for each point, by its strongest channel.</summary>
    Private Shared Function Hues(bmp As Bitmap, ParamArray points As Point()) As String
        Return String.Concat(points.Select(Function(p)
                                               Dim c = bmp.GetPixel(p.X, p.Y)
                                               ' Red is tested first, so any pixel with R above 128
                                               ' counts as R whatever its other channels are.
                                               Return If(c.R > 128, "R", If(c.G > 128, "G", If(c.B > 128, "B", "K")))
                                           End Function))
    End Function

    Private Function Compose(picture As String, Optional background As Bitmap = Nothing, Optional text As String = "") As Wallpaper
        Dim wp As New Wallpaper With {.MyFileBitmap = picture, .MyBgPic = background, .MyText = text, .MyTempDir = Dir,
                                      .MyFontColor = Color.Lime, .MyTextLoc = New Point(5, 5)}
        wp.WallpaperChanger()
        Return wp
    End Function

    <Fact>
    Public Sub ComposeCentresPictureOnBlackAndDrawsTextOnlyWhenGiven()
        Dim picture = MakePicture("cat.png", 100, 60)
        For Each line In {"", "WWW"}
            Dim wp = Compose(picture, text:=line), bg = wp.MyBgPic
            ' These are the centring offsets: on a 1920 x 1080 screen a 100 x 60 picture starts at
            ' x = 910, y = 510.
            Dim x = CInt((wp.ScreenResolutionW - 100) / 2), y = CInt((wp.ScreenResolutionH - 60) / 2)
            Assert.Equal(New Size(wp.ScreenResolutionW, wp.ScreenResolutionH), bg.Size)
            ' Just left of the picture is black, its top-left corner is red, its bottom-right
            ' corner falls in the blue band, and the pixel just right of it is black again.
            Assert.Equal("KRBK", Hues(bg, New Point(x - 1, y), New Point(x, y), New Point(x + 99, y + 59), New Point(x + 100, y + 59)))
            ' Scans a 60 x 30 block from the text location (5, 5) row by row, with i Mod 60 as the
            ' column and i \ 60 as the row.
            Dim textPixels = From i In Enumerable.Range(0, 60 * 30) Select c = bg.GetPixel(5 + i Mod 60, 5 + i \ 60)
                             Where c.ToArgb <> Color.Black.ToArgb
            Assert.Equal(line <> "", textPixels.Any())
            ' Lime has R = 0 and B = 0, so even edge pixels blended with black keep both channels
            ' at zero.
            Assert.All(textPixels, Sub(c) Assert.True(c.R = 0 AndAlso c.B = 0))
        Next
    End Sub

    <Fact>
    Public Sub LargeBackgroundIsShrunkToScreenUnderThePicture()
        Dim wp As New Wallpaper
        Dim w = wp.ScreenResolutionW, h = wp.ScreenResolutionH
        Dim background As New Bitmap(w + 40, h + 30)
        Graphics.FromImage(background).Clear(Color.Lime)
        Dim bg = Compose(MakePicture("cat.png", 100, 60), background).MyBgPic
        Assert.Equal(New Size(w, h), bg.Size)
        ' The corners show the green background, while the centre shows the red picture drawn over
        ' it.
        Assert.Equal("GRG", Hues(bg, New Point(0, 0), New Point(w \ 2, h \ 2), New Point(w - 1, h - 1)))
    End Sub

    <Fact>
    Public Sub PictureLargerThanScreenIsSqueezedToTheLeftOrTopEdge()
        Dim wp As New Wallpaper
        Dim w = wp.ScreenResolutionW, h = wp.ScreenResolutionH
        Dim wide = Compose(MakePicture("wide.png", w + 50, 60)).MyBgPic
        ' Blue at column w - 1 means the whole width was scaled into the screen rather than
        ' cropped, and the black pixel 40 rows above the middle lies above the 60-pixel-high
        ' picture.
        Assert.Equal("RBK", Hues(wide, New Point(0, h \ 2 - 20), New Point(w - 1, h \ 2 - 20), New Point(0, h \ 2 - 40)))
        Dim tall = Compose(MakePicture("tall.png", 60, h + 50)).MyBgPic
        Assert.Equal("RBK", Hues(tall, New Point(w \ 2 - 20, 0), New Point(w \ 2 - 20, h - 1), New Point(w \ 2 - 40, 0)))
    End Sub

    <Fact>
    Public Sub SaveWritesScreenSizedBmpNamedAfterThePicture()
        Dim wp = Compose(MakePicture("cat.png", 100, 60))
        Assert.Equal(Path.Combine(Dir, "cat.bmp"), wp.MyFileBitmap)
        wp.SavePicture()
        Using saved As New Bitmap(Path.Combine(Dir, "cat.bmp"))
            ' Comparing RawFormat checks the real encoding, not just the .bmp extension.
            Assert.Equal(Imaging.ImageFormat.Bmp.Guid, saved.RawFormat.Guid)
            Assert.Equal(New Size(wp.ScreenResolutionW, wp.ScreenResolutionH), saved.Size)
        End Using
    End Sub

    ''' <summary>Runs a test that writes the save folder, then puts back what the registry held.</summary>
    Private Shared Sub KeepRegistry(test As Action)
        ' Stays Nothing when the key or value is absent.
        Dim saved = Registry.CurrentUser.OpenSubKey(Key)?.GetValue("Directory")
        Try
            ' Starts each test from a missing key, and False avoids an exception when it is
            ' already gone.
            Registry.CurrentUser.DeleteSubKeyTree(Key, False)
            test()
        Finally
            Registry.CurrentUser.DeleteSubKeyTree(Key, False)
            ' A value is restored only if one existed before, otherwise the key stays deleted.
            If saved IsNot Nothing Then Registry.CurrentUser.CreateSubKey(Key).SetValue("Directory", saved)
        End Try
    End Sub

    <Fact>
    Public Sub SaveFolderIsKeptInTheRegistry()
        KeepRegistry(Sub()
                         ' A missing key is created with the current folder even on a read.
                         Dim first As New Wallpaper With {.MyTempDir = Dir}
                         first.MySetting(False)
                         Assert.Equal(Dir, Registry.CurrentUser.OpenSubKey(Key).GetValue("Directory"))
                         first.MyTempDir = Path.GetTempPath()
                         first.MySetting(True)
                         Dim second As New Wallpaper
                         ' A fresh instance reads back the folder the first one wrote.
                         second.MySetting(False)
                         Assert.Equal(Path.GetTempPath(), second.MyTempDir)
                     End Sub)
    End Sub

    <Fact>
    Public Sub ApplyInTheMainWindowSavesTheWallpaperAndSetsItOnTheDesktop()
        KeepRegistry(Sub()
                         Dim desktop = Path.Combine(Dir, "desktop.txt")
                         ' The assertion below reads the applied wallpaper path back from the file
                         ' this variable names.
                         Environment.SetEnvironmentVariable("DESKTOP_WALLPAPER", desktop)
                         Dim main = Global.MyGDI.My.MyProject.Forms.Form1
                         ' PerformClick does nothing unless the button can be selected, which
                         ' needs a shown form.
                         main.Show()
                         main.TextBox2.Text = MakePicture("cat.png", 100, 60)
                         ' Filling both boxes raises TextChanged, which enables Button6.
                         main.TextBox4.Text = Dir
                         main.Button6.PerformClick()
                         Assert.Equal(Path.Combine(Dir, "cat.bmp"), File.ReadAllText(desktop).TrimEnd())
                         Assert.True(File.Exists(Path.Combine(Dir, "cat.bmp")))
                         ' Single also checks that exactly one full-screen view was opened.
                         Application.OpenForms.OfType(Of FullScreen).Single().Close()
                         main.Close()
                     End Sub)
    End Sub

    <Fact>
    Public Sub ClickOnFullScreenPictureClosesIt()
        Dim fs As New FullScreen
        fs.Show()
        ' OnMouseClick is protected, so reflection raises the click without real mouse input.
        GetType(Control).GetMethod("OnMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).
            Invoke(fs.PictureBox1, {New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)})
        Assert.True(fs.IsDisposed)
    End Sub
End Class
