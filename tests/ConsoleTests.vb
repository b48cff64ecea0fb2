''' <summary>
''' The jobs of the console mode, started from a window titled "Command Prompt", and the
''' converter's rules they rest on.
''' </summary>
Public Class ConsoleTests

    <Fact>
    Public Sub Help_PrintsTheBannerAndOptionsAndConvertsNothing()
        Dim Folder As String = NewFolder()
        Dim Input As String = NewPicture(Folder, "a.png")
        Dim Messages As List(Of String) = Nothing
        ' The -? option comes after a valid input and output, yet only the help is printed, no
        ' message box appears, and the folder check below shows nothing was converted.
        Dim Printed As String = RunInCommandPrompt(New String() {"-i", Input, "-o", Folder & "/x.png", "-?"}, Messages)
        Assert.Empty(Messages)
        Assert.StartsWith("ImgConverter Version 1.1" & vbLf & "Developed by SELLEREX" & vbLf & "Copyright 2005 - All Rights Reserved" & vbLf & "For Support Contact support@sellerex.example" & vbLf & vbLf & "Options for ImgConverter:" & vbLf & "-i input file (REQUIRED)", Printed)
        Assert.EndsWith("-? Display Help" & vbLf, Printed)
        Assert.Equal(New String() {Input}, Directory.GetFiles(Folder))
    End Sub

    <Fact>
    Public Sub Convert_WritesAJpgOfTheGivenSizeInTheOutputFolder()
        Dim Folder As String = NewFolder()
        Dim Input As String = NewPicture(Folder, "a.png")
        Dim Output As String = Directory.CreateDirectory(Path.Combine(Folder, "out")).FullName
        ' The output is named x.png, yet the test reads x.jpg in JPEG format: with no file type
        ' given, the picture is written as JPEG and its extension is changed to match, while the
        ' 40 by 30 source comes out 100 by 50.
        Dim Printed As String = RunInCommandPrompt(New String() {"-i", Input, "-o", Output & "/x.png", "-w", "100", "-h", "50"})
        Assert.DoesNotContain("*Error", Printed)
        Using Picture As Image = Image.FromFile(Path.Combine(Output, "x.jpg"))
            Assert.Equal(New Size(100, 50), Picture.Size)
            Assert.Equal(Imaging.ImageFormat.Jpeg.Guid, Picture.RawFormat.Guid)
        End Using
    End Sub

    <Theory>
    <InlineData("-i {in}", "*Error:Input format must be in form ImageConverter.exe -i Input_File -o Output_File")>
    <InlineData("-o {dir}/x.png -i", "Invalid Input Path")>
    <InlineData("-i {in} -o", "Invalid Output Path")>
    <InlineData("-i {in} -o {dir}/x.png -w", "Invalid Width")>
    <InlineData("-i {in} -o {dir}/x.png -h 1x", "Invalid Height")>
    <InlineData("-i {dir}/none.png -o {dir}/x.png", "*Error:Invalid Input File {dir}/none.png")>
    <InlineData("-i {dir}/notes.txt -o {dir}/x.png", "*Error:Invalid Output File {dir}/x.png")>
    <InlineData("-i {in} -o {dir}/none/x.png", "*Error:Invalid Output File {dir}/none/x.png")>
    Public Sub Errors_PrintTheirLineAndWriteNothing(ByVal Args As String, ByVal Line As String)
        Dim Folder As String = NewFolder()
        Dim Input As String = NewPicture(Folder, "a.png")
        File.WriteAllText(Path.Combine(Folder, "notes.txt"), "not a picture")
        ' Arguments are split on single spaces after the placeholders are filled, so an option
        ' given last, such as the trailing -i, -o or -w, reaches Main with no value.
        Dim Printed As String = RunInCommandPrompt(Args.Replace("{in}", Input).Replace("{dir}", Folder).Split(" "c))
        ' Each error line must be the last line printed.
        Assert.EndsWith(vbLf & Line.Replace("{dir}", Folder) & vbLf, Printed)
        ' The folder starts with a.png and notes.txt, so a count of 2 shows that no output file
        ' was written.
        Assert.Equal(2, Directory.GetFiles(Folder).Length)
    End Sub

    <Fact>
    Public Sub PictureTypes_AreTheFormatsNamesInAnyCase()
        ' Type checks ignore case, so .TIFF passes, while .gif and an empty extension are refused.
        Assert.True(imageConverter.IsValidType(".jpg"))
        Assert.True(imageConverter.IsValidType(".TIFF"))
        Assert.False(imageConverter.IsValidType(".gif"))
        Assert.False(imageConverter.IsValidType(""))
        Dim Folder As String = NewFolder()
        ' Only the last extension counts: both files hold PNG data, yet a.gif.bmp passes and
        ' a.bmp.gif fails.
        Assert.True(New imageConverter().CheckValidFile(NewPicture(Folder, "a.gif.bmp")))
        Assert.False(New imageConverter().CheckValidFile(NewPicture(Folder, "a.bmp.gif")))
    End Sub

    <Fact>
    Public Sub BareOutputName_GoesToTheInputsFolder()
        Dim Folder As String = NewFolder()
        ' An output with no folder lands beside the input, and its extension becomes the
        ' lower-cased format name, so b.png gives b.tiff; with no size set, the 40 by 30 source is
        ' written at 640 by 480.
        Dim Converter As New imageConverter With {.Input = NewPicture(Folder, "a.png"), .Output = "b.png", .FileFormat = imageConverter.GraphicFormats.TIFF}
        Converter.ConvertImage()
        Using Picture As Image = Image.FromFile(Path.Combine(Folder, "b.tiff"))
            Assert.Equal(New Size(640, 480), Picture.Size)
        End Using
        ' A name without an extension gets one added, so c becomes c.tiff.
        Converter.Output = "c"
        Converter.ConvertImage()
        Assert.True(File.Exists(Path.Combine(Folder, "c.tiff")))
    End Sub

End Class
