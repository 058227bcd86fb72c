' Builds a screen-sized bitmap from an optional background, a centred picture file and optional
' text, saves it as a BMP and applies a BMP as the desktop wallpaper. Callers set MyFileBitmap
' and, if wanted, MyBgPic, MyText, the font, colour, text location and MyTempDir, then call
' WallpaperChanger. WallpaperChanger composes the image into MyBgPicEx and replaces the stored
' file name with the output path, which SavePicture then writes to. MySetting loads or stores the
' output directory in the current user's registry, so it must run before WallpaperChanger when the
' directory comes from there.
Option Strict On
Imports Microsoft.Win32.Registry
Public Class Wallpaper
    ''' <summary>
    ''' Win32 action code for setting the desktop wallpaper; the two flags write the change to the
    ''' user profile and broadcast it to running windows.
    ''' </summary>
    Private Const SPI_SETDESKWALLPAPER As Integer = 20
    Private Const SPIF_UPDATEINIFILE As Integer = &H1
    Private Const SPIF_SENDWININICHANGE As Integer = &H2

    ''' <summary>
    ''' Settings live under HKEY_CURRENT_USER, so each Windows user keeps a separate directory.
    ''' </summary>
    Private MyParentKey As Microsoft.Win32.RegistryKey = CurrentUser
    Private MyRegKey As Microsoft.Win32.RegistryKey
    Private RegKeyEx As String = "Software\ELMETIX\WallpaperProj"
    Private ValueNameEx As String = "Directory"
    Private MyFileBitmapEx As Bitmap
    Private MyBgPicEx As Bitmap
    Private MyFileNameEx As String
    Private MyNewPath As String
    Private TempDirEx As String = ""
    Private MyTextEx As String = ""
    Private MyFontStyleEx As Font = New Font("Tahoma", 16, FontStyle.Regular)
    Private MyFontColorEx As Color
    Private MyTextLocEx As Point
    ''' <summary>
    ''' The primary screen size is read once, when the object is created, so a later change of
    ''' resolution is not picked up.
    ''' </summary>
    Private MyScreenWidth As Integer = Screen.PrimaryScreen.Bounds.Width
    Private MyScreenHeight As Integer = Screen.PrimaryScreen.Bounds.Height

#Region " Dll "
    Private Declare Auto Function SystemParametersInfo Lib "user32" (ByVal uAction As Integer, ByVal uParam As Integer, ByVal lpvParam As String, ByVal fuWinIni As Integer) As Integer
#End Region

#Region " Setter and Getters "
    Friend Property MyTextLoc() As Point
        Get
            Return MyTextLocEx
        End Get
        Set(ByVal Value As Point)
            MyTextLocEx = Value
        End Set
    End Property
    ''' <summary>
    ''' The getter returns a file name, not the bitmap. Setting a path loads the file at once, so an
    ''' unreadable path fails here rather than in WallpaperChanger.
    ''' </summary>
    Friend Property MyFileBitmap() As String
        Get
            Return MyFileNameEx
        End Get
        Set(ByVal Value As String)
            If Value Is Nothing OrElse Value = "" Then
                MyFileBitmapEx = Nothing
                MyFileNameEx = ""
            Else
                MyFileBitmapEx = New Bitmap(Value)
                MyFileNameEx = Value
            End If
        End Set
    End Property
    Friend Property MyTempDir() As String
        Get
            Return TempDirEx
        End Get
        Set(ByVal Value As String)
            TempDirEx = Value
        End Set
    End Property
    Friend WriteOnly Property MyText() As String
        Set(ByVal Value As String)
            MyTextEx = Value
        End Set
    End Property
    ''' <summary>
    ''' A background larger than the screen in either dimension is stretched to exactly the screen
    ''' size (2560x1440 on a 1920x1080 screen becomes 1920x1080). A smaller one is kept as the same
    ''' object.
    ''' </summary>
    Friend Property MyBgPic() As Bitmap
        Get
            Return MyBgPicEx
        End Get
        Set(ByVal Value As Bitmap)
            If Value Is Nothing Then
                MyBgPicEx = Nothing
            ElseIf Value.Width > MyScreenWidth OrElse Value.Height > MyScreenHeight Then
                MyBgPicEx = New Bitmap(Value, MyScreenWidth, MyScreenHeight)
            Else
                MyBgPicEx = Value
            End If
        End Set
    End Property
    Friend ReadOnly Property ScreenResolutionW() As Integer
        Get
            Return MyScreenWidth
        End Get
    End Property
    Friend ReadOnly Property ScreenResolutionH() As Integer
        Get
            Return MyScreenHeight
        End Get
    End Property
    Friend ReadOnly Property MyBitmapWidth(ByVal Pic As Bitmap) As Integer
        Get
            Return Pic.Width
        End Get
    End Property
    ''' <summary>
    ''' Being the default property, it lets callers write instance(pic) to get a bitmap's height.
    ''' </summary>
    Default Friend ReadOnly Property MyBitmapHeight(ByVal Pic As Bitmap) As Integer
        Get
            Return Pic.Height
        End Get
    End Property
    Friend WriteOnly Property MyFontStyle() As Font
        Set(ByVal Value As Font)
            MyFontStyleEx = Value
        End Set
    End Property
    Friend WriteOnly Property MyFontColor() As Color
        Set(ByVal Value As Color)
            MyFontColorEx = Value
        End Set
    End Property

#End Region

#Region " Methods "
    Friend Sub WallpaperChanger()
        Dim NewGraphics As Graphics
        Dim NewGraphicsStart As Integer
        Dim NewGraphicsTop As Integer
        ' Without a background the canvas is a solid black screen-sized bitmap.
        If MyBgPicEx Is Nothing Then
            MyBgPicEx = New Bitmap(MyScreenWidth, MyScreenHeight)
            NewGraphics = Graphics.FromImage(MyBgPicEx)
            NewGraphics.FillRectangle(Brushes.Black, 0, 0, MyScreenWidth, MyScreenHeight)

        Else
            ' Scaling again here means a background smaller than the screen is enlarged to fill
            ' it.
            MyBgPicEx = New Bitmap(MyBgPicEx, MyScreenWidth, MyScreenHeight)
            NewGraphics = Graphics.FromImage(MyBgPicEx)
        End If

        ' Each axis is handled separately: a picture wider than the screen is squeezed to screen
        ' width, keeping its height. Otherwise it is centred, so a 1000-wide picture on a 1920
        ' screen starts at (1920 - 1000) / 2 = 460.
        If MyFileBitmapEx.Width > MyScreenWidth Then
            NewGraphicsStart = 0
            MyFileBitmapEx = New Bitmap(MyFileBitmapEx, MyScreenWidth, MyFileBitmapEx.Height)
        Else
            NewGraphicsStart = CInt((MyScreenWidth - MyFileBitmapEx.Width) / 2)
        End If

        ' Same rule vertically: a 600-high picture on a 1080 screen starts at (1080 - 600) / 2 =
        ' 240.
        If MyFileBitmapEx.Height > MyScreenHeight Then
            NewGraphicsTop = 0
            MyFileBitmapEx = New Bitmap(MyFileBitmapEx, MyFileBitmapEx.Width, MyScreenHeight)
        Else
            NewGraphicsTop = CInt((MyScreenHeight - MyFileBitmapEx.Height) / 2)
        End If
        NewGraphics.DrawImage(MyFileBitmapEx, NewGraphicsStart, NewGraphicsTop, MyFileBitmapEx.Width, MyFileBitmapEx.Height)
        If MyTextEx.Length > 0 Then
            Using TextBrush As New SolidBrush(MyFontColorEx)
                ' The text location is in pixels from the top-left of the composed image.
                NewGraphics.DrawString(MyTextEx, MyFontStyleEx, TextBrush, MyTextLocEx.X, MyTextLocEx.Y)
            End Using
        End If
        NewGraphics.Dispose()
        ' The output keeps the source's base name with a .bmp extension in TempDirEx, so
        ' "beach.jpg" becomes "beach.bmp".
        Dim FileName As String = System.IO.Path.GetFileNameWithoutExtension(MyFileNameEx)
        MyNewPath = My.Computer.FileSystem.CombinePath(TempDirEx, FileName & ".bmp")
        If System.IO.File.Exists(MyNewPath) = True Then
            ' Answering Yes keeps the path, so SavePicture overwrites the existing file.
            If MsgBox("Do you want to replace the existing file", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Notification") = MsgBoxResult.No Then
                FileName = InputBox("filename", "Enter a valid filename !", , CInt(MyScreenWidth / 2), CInt(MyScreenHeight / 2))
                ' Cancel or an empty name leaves no output path, so nothing is saved.
                MyNewPath = If(FileName = "", "", My.Computer.FileSystem.CombinePath(TempDirEx, FileName & ".bmp"))
            End If
        End If
        ' From here the getter returns the output path ("" after a cancel), so this must run before
        ' SavePicture.
        MyFileNameEx = MyNewPath
    End Sub
    Friend Sub SavePicture()
        ' Writes the composed image to the path set by WallpaperChanger, so that method must run
        ' first.
        MyBgPicEx.Save(MyFileNameEx, System.Drawing.Imaging.ImageFormat.Bmp)
    End Sub
    Friend Sub SetWallpaper(ByVal MyBitmap As String)
        SystemParametersInfo(SPI_SETDESKWALLPAPER, 0, MyBitmap, SPIF_UPDATEINIFILE Or SPIF_SENDWININICHANGE)
    End Sub
    ''' <summary>
    ''' Write = True stores TempDirEx; False loads it. If the key does not exist, it is created and
    ''' the current TempDirEx is written whatever Write says, so a first read leaves TempDirEx
    ''' unchanged.
    ''' </summary>
    Friend Sub MySetting(ByVal Write As Boolean)
        MyRegKey = MyParentKey.OpenSubKey(RegKeyEx, Write)
        If MyRegKey Is Nothing Then
            MyRegKey = MyParentKey.CreateSubKey(RegKeyEx)
            MyRegKey.SetValue(ValueNameEx, TempDirEx)
        Else
            If Write Then
                MyRegKey.SetValue(ValueNameEx, TempDirEx)
            Else
                TempDirEx = MyRegKey.GetValue(ValueNameEx).ToString
            End If
        End If
        ' The key is closed on every call, so MyRegKey is never left open between calls.
        MyRegKey.Close()
    End Sub
#End Region
End Class
