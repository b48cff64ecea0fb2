''' <summary>
''' The jobs of the window mode: start, About, Exit, browse, convert, and the checks that convert
''' rests on.
''' </summary>
Public Class WindowTests

    <Fact>
    Public Sub Start_ShowsTheSplashThenTheMainWindowWithTheDisksAndFileTypes()
        Dim Seen As New List(Of String)
        Dim Disks As String() = Nothing, SourceDisks As String() = Nothing, Types As String() = Nothing
        ' No arguments start the window mode. The answer sees every new form on each timer tick,
        ' so Seen keeps each first appearance in order; once the main window is visible its lists
        ' are copied and it is closed, which lets Main return.
        Run(Sub() Module1.Main(New String() {}),
            Sub(Open)
                If Not Seen.Contains(Open.Name) Then Seen.Add(Open.Name)
                Dim Main As frmImgMain = TryCast(Open, frmImgMain)
                If Main IsNot Nothing AndAlso Main.Visible Then
                    Disks = Main.treDestination.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray()
                    SourceDisks = Main.treSource.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray()
                    Types = Main.cobFileType.Items.Cast(Of String).ToArray()
                    Main.Close()
                End If
            End Sub)
        Assert.Equal(New String() {"frmSplash", "frmImgMain"}, Seen.ToArray())
        ' Both trees hold one node per drive, named as DriveInfo gives it less the trailing slash,
        ' so the root file system shows as an empty name, the node Ui.Open starts from.
        Assert.Equal(DriveInfo.GetDrives().Select(Function(d) d.Name.TrimEnd("/"c)).ToArray(), Disks)
        Assert.Equal(Disks, SourceDisks)
        Assert.Equal(New String() {"JPG", "JPEG", "BMP", "TIFF", "PNG"}, Types)
    End Sub

    <Fact>
    Public Sub RightClickMenuMode_ShowsItsMessageAndOpensNoWindow()
        Dim Windows As New List(Of String)
        ' Any form other than a message box would be recorded and closed, so a stray window fails
        ' the test instead of blocking it.
        Dim Messages As List(Of String) = Run(Sub() Module1.Main(New String() {"-s"}),
            Sub(Open)
                Windows.Add(Open.Name)
                Open.Close()
            End Sub)
        Assert.Equal(New String() {"Right Click Menu Mode!"}, Messages.ToArray())
        Assert.Empty(Windows)
    End Sub

    <Fact>
    Public Sub About_OpensFromHelpAndClosesAgain()
        Dim Main As New frmImgMain
        Main.Show()
        Dim About As Form = Nothing
        ' Clicking OK in the About window must leave it no longer visible.
        Run(Sub() Main.MenuItem4.PerformClick(),
            Sub(Open)
                If TypeOf Open Is frmAbout Then
                    About = Open
                    DirectCast(Open, frmAbout).btnOK.PerformClick()
                End If
            End Sub)
        Assert.IsType(Of frmAbout)(About)
        Assert.False(About.Visible)
        Main.Close()
    End Sub

    <Fact>
    Public Sub Exit_ClosesTheMainWindow()
        Dim Main As New frmImgMain
        Dim Clicks As Integer
        ' ShowDialog blocks, so the timer drives the test. The first tick clicks Exit; if the
        ' window stayed open it would still be new on the next tick, Clicks would reach 2, and the
        ' fallback Close would end the dialog, failing the count instead of hanging.
        Run(Sub() Main.ShowDialog(),
            Sub(Open)
                Clicks += 1
                If Clicks = 1 Then Main.MenuItem2.PerformClick() Else Main.Close()
            End Sub)
        Assert.Equal(1, Clicks)
    End Sub

    <Fact>
    Public Sub Browse_ListsSubfoldersAndOnlyPictures()
        Dim Folder As String = NewFolder()
        Directory.CreateDirectory(Path.Combine(Folder, "sub"))
        ' Together with a.png, the upper-case extension shows that names are matched in any case,
        ' while notes.txt must not be listed.
        NewPicture(Folder, "a.png")
        NewPicture(Folder, "b.JPEG")
        File.WriteAllText(Path.Combine(Folder, "notes.txt"), "")
        Dim Main As New frmImgMain
        Main.Show()
        Dim Node As TreeNode = Open(Main.treSource, Folder)
        ' Files take image index 2 and folders 0. The names are sorted here because only the
        ' subfolder's place, checked next, is fixed.
        Assert.Equal(New String() {"a.png:2", "b.JPEG:2", "sub:0"}, Node.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text & ":" & n.ImageIndex).OrderBy(Function(t) t, StringComparer.Ordinal).ToArray())
        Assert.Equal("sub", Node.Nodes(0).Text)
        ' The empty subfolder already holds one child node, so it can be expanded.
        Assert.Equal(1, Node.Nodes(0).GetNodeCount(False))
        ' An expanded folder shows image 1, and collapsing it brings back 0.
        Assert.Equal(1, Node.ImageIndex)
        Node.Collapse()
        Assert.Equal(0, Node.ImageIndex)

        ' A folder gone since it was listed cannot be read.
        Directory.Delete(Path.Combine(Folder, "sub"))
        ' Expanding the deleted subfolder lists it again, so the failure shows as a message box
        ' and is also written to the error log.
        Dim Messages As List(Of String) = Run(Sub() Node.Nodes(0).Expand())
        Assert.StartsWith("Cannot list folders of " & Folder & "/sub", Messages(0))
        Assert.Contains("Cannot list folders of " & Folder & "/sub", ErrorLog())
        Main.Close()
    End Sub

    <Theory>
    <InlineData("rad800by600", "PNG", 800, 600)>
    <InlineData("radOther", "BMP", 120, 90)>
    Public Sub Convert_WritesThePictureIntoTheDestinationFolder(ByVal Resolution As String, ByVal Type As String, ByVal Width As Integer, ByVal Height As Integer)
        Dim Source As String = NewFolder(), Destination As String = NewFolder()
        NewPicture(Source, "photo.png")
        Directory.CreateDirectory(Path.Combine(Destination, "keep"))
        Dim Main As New frmImgMain
        Main.Show()
        Main.treSource.SelectedNode = Open(Main.treSource, Source & "/photo.png")
        Main.treDestination.SelectedNode = Open(Main.treDestination, Destination)
        ' Both rows type 120 by 90, but rad800by600 overrides the text boxes and gives 800 by 600,
        ' while radOther uses the typed size.
        DirectCast(Main.grpResolution.Controls(Resolution), RadioButton).Checked = True
        Main.txtWidth.Text = "120"
        Main.txtHeight.Text = "90"
        Main.cobFileType.Text = Type
        Assert.Empty(Run(Sub() Main.btnConvert.PerformClick()))

        ' The output keeps the source's base name and takes the lower-cased type as its extension,
        ' so photo.png with BMP gives photo.bmp.
        Dim Written As String = Path.Combine(Destination, "photo." & Type.ToLower())
        Using Picture As Image = Image.FromFile(Written)
            Assert.Equal(New Size(Width, Height), Picture.Size)
            ' The ImageFormat property is looked up by name, as PNG gives Png, so the file's real
            ' format is checked and not just its extension.
            Assert.Equal(CType(GetType(Imaging.ImageFormat).GetProperty(Type.Substring(0, 1) & Type.Substring(1).ToLower()).GetValue(Nothing), Imaging.ImageFormat).Guid, Picture.RawFormat.Guid)
        End Using
        ' The refreshed destination node lists the existing folder first, then the new file.
        Assert.Equal(New String() {"keep", "photo." & Type.ToLower()}, Main.treDestination.SelectedNode.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray())
        Main.Close()
    End Sub

    <Fact>
    Public Sub Convert_EachMissingOrWrongChoiceShowsItsMessageLogsItAndWritesNothing()
        Dim Source As String = NewFolder(), Destination As String = NewFolder()
        NewPicture(Source, "photo.png")
        NewPicture(Destination, "there.png")
        Dim Main As New frmImgMain
        Main.Show()
        Dim Picture As TreeNode = Open(Main.treSource, Source & "/photo.png")
        Dim Folder As TreeNode = Open(Main.treDestination, Destination)
        ' Each case breaks one input and gives the expected message box text and log text.
        ' Picture.Parent is the source folder, Folder.Nodes(0) is the file there.png, 1.5 is not a
        ' whole number, and 99999999999 is beyond Integer's 2,147,483,647.
        Dim Cases As New List(Of Tuple(Of Action, String, String)) From {
            Tuple.Create(Of Action, String, String)(Sub() Main.treSource.SelectedNode = Nothing, "A source files must be selected.", "No source file was selected."),
            Tuple.Create(Of Action, String, String)(Sub() Main.treSource.SelectedNode = Picture.Parent, "A file must be selected as the source item.", "The selected source item was not a file"),
            Tuple.Create(Of Action, String, String)(Sub() Main.treDestination.SelectedNode = Nothing, "A destination folder must be selected.", "No destination folder was selected."),
            Tuple.Create(Of Action, String, String)(Sub() Main.treDestination.SelectedNode = Folder.Nodes(0), "A file cannot be selected as the destination path.  Please select a folder.", "A file was selected as the destination path."),
            Tuple.Create(Of Action, String, String)(Sub() Main.txtWidth.Text = "", "Resolution width cannot be blank.", "Resolution width is blank."),
            Tuple.Create(Of Action, String, String)(Sub() Main.txtHeight.Text = "", "Resolution height cannot be blank.", "Resolution height cannot be blank."),
            Tuple.Create(Of Action, String, String)(Sub() Main.txtWidth.Text = "1.5", "Resolution width is not a valid number.", "Resolution width is not a valid number."),
            Tuple.Create(Of Action, String, String)(Sub() Main.txtHeight.Text = "99999999999", "Resolution height is not a valid number.", "Resolution height is not a valid number."),
            Tuple.Create(Of Action, String, String)(Sub() Main.cobFileType.Text = "", "File Type cannot be blank.", "File type is blank.")}
        ' Every input is reset to a valid choice before one is broken, so each case fails only on
        ' its own check.
        For Each Wrong In Cases
            Main.treSource.SelectedNode = Picture
            Main.treDestination.SelectedNode = Folder
            Main.radOther.Checked = True
            Main.txtWidth.Text = "10"
            Main.txtHeight.Text = "10"
            Main.cobFileType.Text = "PNG"
            Wrong.Item1.Invoke()
            ' Only log text written after this point is searched, so an entry from an earlier case
            ' cannot satisfy a later one.
            Dim LogBefore As Integer = ErrorLog().Length
            Assert.Equal(New String() {Wrong.Item2}, Run(Sub() Main.btnConvert.PerformClick()).ToArray())
            Assert.Contains(Wrong.Item3, ErrorLog().Substring(LogBefore))
        Next
        ' After every refused attempt the destination still holds only the picture it started
        ' with.
        Assert.Equal(New String() {"there.png"}, Directory.GetFiles(Destination).Select(Function(f) Path.GetFileName(f)).ToArray())
        Main.Close()
    End Sub

End Class
