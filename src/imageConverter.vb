' Resizes one image file and writes it in a chosen raster format through System.Drawing. Callers
' set Input, Output and optionally Width, Height (640 by 480 by default) and FileFormat, then call
' ConvertImage. ConvertImage validates the paths, builds the output name, stretches the source
' onto a new bitmap and saves it. An input is accepted only if it exists and its extension names a
' GraphicFormats member.
Imports System.IO

Public Class imageConverter
    Private _Input As String
    Private _Output As String
    Public _Width As Integer = 640
    Public _Height As Integer = 480
    Public _FileFormat As GraphicFormats
    Enum GraphicFormats
        JPG
        JPEG
        BMP
        TIFF
        PNG
    End Enum

    Public Property Input() As String
        Get
            Return _Input
        End Get
        Set(ByVal Value As String)
            _Input = Value
        End Set

    End Property

    Public Property Output() As String
        Get
            Return _Output
        End Get
        Set(ByVal Value As String)
            _Output = Value
        End Set

    End Property
    Public Property Width() As Integer
        Get
            Return _Width
        End Get
        Set(ByVal Value As Integer)
            _Width = Value
        End Set

    End Property
    Public Property Height() As Integer
        Get
            Return _Height
        End Get
        Set(ByVal Value As Integer)
            _Height = Value
        End Set

    End Property
    Public Property FileFormat() As GraphicFormats
        Get
            Return _FileFormat
        End Get
        Set(ByVal Value As GraphicFormats)
            _FileFormat = Value
        End Set

    End Property

    Public Function CheckValidFile(ByVal FileName As String) As Boolean
        If FileName.IndexOf(".") < 0 Then
            Return False
        End If
        ' The extension is taken from the last dot, so "photo.v2.png" gives ".png"; a name with no
        ' dot returns False before Substring runs.
        Return (File.Exists(FileName) And IsValidType(FileName.Substring(FileName.LastIndexOf("."))))


    End Function

    Public Function CheckValidPath(ByVal PathName As String) As Boolean
        Return (Directory.Exists(Path.GetDirectoryName(PathName)))

    End Function
    Public Function ConvertImage() As Integer
        If CheckValidFile(_Input) And (CheckValidPath(_Output) Or Path.GetDirectoryName(_Output) = "") Then

            Dim lstrPathOut As String
            Dim bmpImg As Bitmap
            Dim GrfImg As Graphics
            Dim ActionBMP As Bitmap
            If Not Path.GetDirectoryName(_Output) = "" Then
                lstrPathOut = Path.GetDirectoryName(_Output)
            Else
                lstrPathOut = Path.GetDirectoryName(_Input)
            End If

            ' The extension always comes from _FileFormat, not from the output name: Output
            ' "out\pic.gif" with FileFormat PNG saves "out\pic.png". If Output names only a
            ' directory, the input's base name is reused.
            If Not Path.GetFileName(_Output) = "" Then
                lstrPathOut = lstrPathOut & Path.DirectorySeparatorChar & Path.GetFileNameWithoutExtension(_Output) & "." & _FileFormat.ToString.ToLower()
            Else
                lstrPathOut = lstrPathOut & Path.DirectorySeparatorChar & Path.GetFileName(_Input).Substring(0, Path.GetFileName(_Input).LastIndexOf(".")) & "." & _FileFormat.ToString.ToLower()

            End If
            Try
                bmpImg = CType(Image.FromFile(_Input), Bitmap)

                ActionBMP = New Bitmap(_Width, _Height)
                GrfImg = Graphics.FromImage(ActionBMP)
                ' Drawing the whole source rectangle into the whole target stretches the image to
                ' Width by Height without keeping the aspect ratio, so 1000 by 500 becomes 640 by
                ' 480 by default.
                GrfImg.DrawImage(bmpImg, New Rectangle(0, 0, ActionBMP.Width, ActionBMP.Height), 0, 0, bmpImg.Width, bmpImg.Height, GraphicsUnit.Pixel)
                GrfImg.Dispose()

                ' The source is disposed before Save, which releases the file Image.FromFile holds
                ' open, so saving over the input path can succeed.
                bmpImg.Dispose()
                ActionBMP.Save(lstrPathOut, GetImageFormat(_FileFormat))
                ActionBMP.Dispose()


            Catch ex As Exception
                ' Load, draw and save failures are only printed. ConvertImage returns 0 in every
                ' case, so its result does not signal success.
                Console.WriteLine("*Error:" & ex.Message)
            End Try


        Else
            If File.Exists(_Input) Then
                Console.WriteLine("*Error:Invalid Output File " & _Output)
            Else
                Console.WriteLine("*Error:Invalid Input File " & _Input)
            End If

        End If

        Return 0
    End Function
    Public Shared Function IsValidType(ByVal lstrExtension As String) As Boolean
        lstrExtension = lstrExtension.ToUpper
        If lstrExtension.Length = 0 Then
            Return False
        End If
        ' Substring(1) drops the leading dot. The match against member names is case-sensitive,
        ' which is why the extension is upper-cased: ".jpeg" becomes "JPEG", which is defined.
        Return [Enum].IsDefined(GetType(GraphicFormats), lstrExtension.Substring(1))

    End Function
    Public Sub GetImageResolution(ByRef lintWidth As Integer, ByRef lintHeight As Integer)
        Dim bmpImg As Bitmap
        bmpImg = CType(Image.FromFile(_Input), Bitmap)

        lintWidth = bmpImg.Width
        lintHeight = bmpImg.Height
        bmpImg.Dispose()
    End Sub
    Private Function GetImageFormat(ByVal FileFormat As GraphicFormats) As System.Drawing.Imaging.ImageFormat
        Select Case FileFormat
            Case GraphicFormats.BMP
                Return Drawing.Imaging.ImageFormat.Bmp

            Case GraphicFormats.JPEG
                Return Drawing.Imaging.ImageFormat.Jpeg

            Case GraphicFormats.JPG
                Return Drawing.Imaging.ImageFormat.Jpeg

            Case GraphicFormats.TIFF
                Return Drawing.Imaging.ImageFormat.Tiff

            Case GraphicFormats.PNG
                Return Drawing.Imaging.ImageFormat.Png

        End Select

    End Function
End Class
