Imports System.Management
Imports System.IO

Public Class frmImgMain

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        treSource.PathSeparator = Path.DirectorySeparatorChar
        treDestination.PathSeparator = Path.DirectorySeparatorChar

    End Sub

#Region "Event Handlers"

    Private Sub MenuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click

        '***************************************************
        'The "Exit" menu item was pressed.
        '***************************************************

        Me.Close()
        Exit Sub

    End Sub
    Private Sub frmImgMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '*************************************************************
        'Enumerate all the available drives into the approriate treeviews.
        '*************************************************************

        Dim strDrives As String(), strFileList As String()
        Dim aNodeLoop As Integer, bNodeLoop As Integer, nodFolder As TreeNode
        Dim cNodeLoop As Integer


        'Attempt to build an array of available drives.  If the method errors return with an error message.
        Try
            ' strDrives is filled through ByRef. If WMI returns no drives, it stays Nothing, and
            ' the Length call below throws into the handler that ends the program.
            EnumerateDrives(strDrives)
        Catch oExp As Exception
            WriteToLog("Could not enumerate the available drives")
            ' End stops the process at once, without running form closing events.
            MsgBox("Could not enumerate the available drives")
            End
        End Try

        '************************************************************
        'For the source tree view, create a node for each drive descriptor.
        'Create a node seperately to ensure the loop can be properly
        'enforced.
        '************************************************************

        Try
            'Loop through the array and create a treenode for each item.
            For aNodeLoop = 0 To strDrives.Length - 1
                'Create the node
                nodFolder = New TreeNode

                'Set the icons.
                nodFolder.ImageIndex = 0
                nodFolder.SelectedImageIndex = 0

                'Set the text
                nodFolder.Text = strDrives(aNodeLoop)

                'Add it to the treeview
                treSource.Nodes.Add(nodFolder)

                'Add a dummy node to force expansion.
                nodFolder.Nodes.Add("")
            Next aNodeLoop
        Catch oExp As Exception
            WriteToLog("Cannot create initial node:" & oExp.ToString)
            MsgBox("Cannot create initial node:" & oExp.ToString)
            End
        End Try

        '************************************************************
        'Populate the destination got the same way.
        '************************************************************

        Try
            For bNodeLoop = 0 To strDrives.Length - 1
                'Create the node
                nodFolder = New TreeNode

                'Set the icons.
                nodFolder.ImageIndex = 0
                nodFolder.SelectedImageIndex = 0

                'Set the text
                nodFolder.Text = strDrives(bNodeLoop)

                'Add it to the treeview
                treDestination.Nodes.Add(nodFolder)

                'Add a dummy node to force expansion.
                nodFolder.Nodes.Add("")
            Next bNodeLoop
        Catch oExp As Exception
            ' Unlike the source tree, a failure here does not end the program, so the source tree
            ' stays usable.
            WriteToLog("Cannot create initial node:" & oExp.ToString)
            MsgBox("Cannot create initial node:" & oExp.ToString)
        End Try

        '************************************************************
        'Set the GraphicFormats enumeration into the combobox for
        'selection by the user. Loop through the array and create
        'an item for each entry.
        '************************************************************

        strFileList = System.Enum.GetNames(GetType(imageConverter.GraphicFormats))

        For cNodeLoop = 0 To strFileList.Length - 1
            ' The items are the enum member names as written. The convert handler parses
            ' cobFileType.Text back with Enum.Parse, which is case sensitive. Typed text that is
            ' neither a name nor a number raises ArgumentException there.
            cobFileType.Items.Add(strFileList(cNodeLoop))
        Next

    End Sub

    Private Sub treSource_BeforeExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles treSource.BeforeExpand, treDestination.BeforeExpand

        '*************************************************************
        'Enumerate the subdirectories and files found in the selected paths.
        '*************************************************************

        'If the current node is a file, skip processing.
        If e.Node.ImageIndex = 2 Then
            ' Index 2 marks file nodes. The icon index doubles as the node type: 0 or 1 means
            ' drive or folder, 2 means picture file, and the convert handler checks the source
            ' against exactly these values.
            Exit Sub
        End If

        'Attempt to enumerate the children of the node.  If the method errors, show an error message.
        Try
            ' Nodes load lazily. A node whose only child has empty text still holds the
            ' placeholder added when it was created, so it is filled here once; later expansions
            ' find real children and skip this.
            If e.Node.GetNodeCount(False) = 1 And e.Node.Nodes(0).Text = "" Then 'enumerate the child nodes of the selected node.
                e.Node.Nodes(0).Remove() 'remove the dummy node.

                ' EnumerateChildren catches and reports its own errors, so a folder that cannot be
                ' read is left with no children. Its placeholder is already gone, so expanding it
                ' again does not retry.
                EnumerateChildren(e.Node) 'populate the selected node with subdirectories and files.

            End If
        Catch oExp As Exception
            WriteToLog("Unable to expand " & e.Node.FullPath & ":" & oExp.ToString)
            MsgBox("Unable to expand." & e.Node.FullPath & ":" & oExp.ToString)
        End Try

        'Update the icons here
        If e.Node.GetNodeCount(False) > 0 Then
            ' The open folder icon is only set when the expanded node has children. An empty
            ' folder keeps index 0, which still counts as a folder when checked.
            e.Node.ImageIndex = 1
            e.Node.SelectedImageIndex = 1
        End If

    End Sub
    Private Sub EnumerateChildren(ByVal oParent As TreeNode)

        ' FullPath joins node texts with the tree's path separator, e.g. "C:" and "Windows" give
        ' "C:\Windows". The trailing backslash makes a bare drive like "C:" become its root "C:\"
        ' and not the current directory of that drive.
        Dim oIO As DirectoryInfo = New DirectoryInfo(oParent.FullPath & "\")
        Dim oDirectory As DirectoryInfo
        Dim oFile As FileInfo

        Dim nodFolder As TreeNode
        Dim nodFile As TreeNode

        '*************************************************************
        'Enumerate the subdirectories and files found in the given path.
        '*************************************************************

        'Attempt to list all subdirectories and display errors if it fails.
        Try
            'Loop through the array of directories and create a node for each one.
            For Each oDirectory In oIO.GetDirectories
                'Create the node
                nodFolder = New TreeNode

                'Set the text
                nodFolder.Text = oDirectory.Name

                'Set the icons
                nodFolder.ImageIndex = 0
                nodFolder.SelectedImageIndex = 0

                'Add the node to the parent node
                oParent.Nodes.Add(nodFolder)

                'Add a dummy node to force expansion
                nodFolder.Nodes.Add("")
            Next oDirectory
        Catch oExp As Exception
            WriteToLog("Cannot list folders of " & oParent.FullPath & ":" & oExp.ToString)
            MsgBox("Cannot list folders of " & oParent.FullPath & ":" & oExp.ToString)
        End Try

        'Attempt to list all files and display errors if it fails.
        Try

            'Loop through the array of files.
            For Each oFile In oIO.GetFiles

                'Create the node
                nodFile = New TreeNode

                'Check if the file is an image file and add it to the tree.
                If imageConverter.IsValidType(oFile.Extension) Then
                    'Set text
                    nodFile.Text = oFile.Name

                    'Set the icons
                    nodFile.ImageIndex = 2
                    ' Only files whose extension passes IsValidType get a node. Other files are
                    ' skipped, so folders show only convertible pictures.
                    nodFile.SelectedImageIndex = 2

                    'Add the node to the parent node
                    oParent.Nodes.Add(nodFile)
                End If

            Next oFile
        Catch oExp As Exception
            WriteToLog("Cannot list files in " & oParent.FullPath & ":" & oExp.ToString)
            MsgBox("Cannot list files in " & oParent.FullPath & ":" & oExp.ToString)
        End Try

    End Sub

    Private Sub treSource_BeforeCollapse(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles treSource.BeforeCollapse, treDestination.BeforeCollapse

        '*************************************************************
        'Change the subdirectory icon to the closed directory when
        'collapsed.
        '*************************************************************

        'Set the selected node icons
        e.Node.ImageIndex = 0
        ' After a collapse the node shows the closed icon again. It keeps its children, so the
        ' next expand does not re-read the disk.
        e.Node.SelectedImageIndex = 0

    End Sub

    Private Sub frmImgMain_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        '*************************************************************
        'Set the bounds of the form when it is resized.
        '*************************************************************

        'Update all the controls when the window is resized.  No updates should take place
        'if the window is minimized.
        If Me.WindowState <> FormWindowState.Minimized Then

            'Update the treeview controls
            treSource.Bounds = New Rectangle(23, 55, Me.ClientSize.Width * 0.3, Me.ClientSize.Height - 100)
            ' Both trees take 30% of the client width, and the destination tree ends 23 pixels
            ' from the right edge. For a 720 by 505 client area each tree is 216 wide, the
            ' destination starts at 481, and both are 405 high.
            treDestination.Bounds = New Rectangle(Me.ClientSize.Width - (Me.ClientSize.Width * 0.3 + 23), 55, Me.ClientSize.Width * 0.3, Me.ClientSize.Height - 100)

            'Update the label's position
            lblSource.Left = treSource.Left
            lblSource.Top = treSource.Top - lblSource.Height

            lblDestination.Left = treDestination.Left
            lblDestination.Top = treDestination.Top - lblDestination.Height

            'Update the convert button's position
            btnConvert.Top = 400
            ' The halves are floating point and are rounded to the nearest integer, with ties
            ' going to the even value, when assigned to Left.
            btnConvert.Left = (Me.ClientSize.Width / 2) - (btnConvert.Width / 2)

            'Update the groupbox's position
            grpResolution.Top = 64
            grpResolution.Left = (Me.ClientSize.Width / 2) - (grpResolution.Width / 2)

            'Update the groupbox's position
            grpFileType.Top = 280
            ' Both group boxes are 160 wide, so centring by the resolution box width also centres
            ' this one.
            grpFileType.Left = (Me.ClientSize.Width / 2) - (grpResolution.Width / 2)

        End If

    End Sub
    Private Sub radOther_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radOther.CheckedChanged


        '*************************************************************
        'Show the custom fields.
        '*************************************************************

        txtWidth.Visible = True
        txtHeight.Visible = True
        lblBy.Visible = True

        Exit Sub

    End Sub
    Private Sub radNotOther_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radOriginal.CheckedChanged, rad1024by768.CheckedChanged, rad800by600.CheckedChanged, rad640by480.CheckedChanged

        '*************************************************************
        'Hide the other fields.
        '*************************************************************

        txtWidth.Visible = False
        txtHeight.Visible = False
        lblBy.Visible = False

        Exit Sub

    End Sub
    ''' <summary>
    ''' This also runs on a double click in the source tree, so every check below must hold without
    ''' the button being pressed.
    ''' </summary>
    Private Sub btnConvert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConvert.Click, treSource.DoubleClick

        '*************************************************************
        'Validate the input on the form.
        '*************************************************************

        Dim imgTemp As New imageConverter ' Reference to the class

        'Source checks

        'Make sure a source path is selected.
        If treSource.SelectedNode Is Nothing Then
            WriteToLog("No source file was selected.")
            MessageBox.Show("A source files must be selected.", "Source File Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        'Make sure the selected source file is not the initial root path.
        If treSource.SelectedNode.FullPath = Nothing Then
            ' In VB, comparing a string with = to Nothing also matches an empty string, so an
            ' empty path takes this branch.
            WriteToLog("No source file was selected")
            MessageBox.Show("A source file must be selected.", "Source File Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        'Make sure that a file was selected for the input.  if not quit.
        If treSource.SelectedNode.ImageIndex = 0 Or treSource.SelectedNode.ImageIndex = 1 Then
            WriteToLog("The selected source item was not a file")
            MessageBox.Show("A file must be selected as the source item.", "Source File Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        '***************************************************

        'Destination checks

        'Make sure a path has been selected as the desination and it is not a file path.
        If treDestination.SelectedNode Is Nothing Then
            WriteToLog("No destination folder was selected.")
            MessageBox.Show("A destination folder must be selected.", "Desination Folder Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        'Make sure that the destination does not equal nothing.
        If treDestination.SelectedNode.FullPath = Nothing Then
            WriteToLog("No destination folder was selected.")
            MessageBox.Show("A destination folder must be selected.", "Desination Folder Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        'Make sure that the destination does not equal a file.
        If imgTemp.CheckValidFile(treDestination.SelectedNode.FullPath) = True Then
            WriteToLog("A file was selected as the destination path.")
            MessageBox.Show("A file cannot be selected as the destination path.  Please select a folder.", "Destination Folder Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        'Call checkvalidfile() to insure that a file is being passed as input.
        If imgTemp.CheckValidFile(treSource.SelectedNode.FullPath) = True Then

            imgTemp.Input = treSource.SelectedNode.FullPath

        Else

            WriteToLog("Source file not valid.")
            MessageBox.Show("The source file is not a valid file.", "Source File Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub

        End If

        'Call CheckValidPath() to insure that a path is bein passed as output.
        If imgTemp.CheckValidPath(treDestination.SelectedNode.FullPath & "\") = True Then

            ' The trailing backslash is appended here just as it was for the check above, so
            ' Output always names a folder and ends in "\".
            imgTemp.Output = treDestination.SelectedNode.FullPath & "\"

        Else

            WriteToLog("Invalid destination path.")
            MessageBox.Show("The destination path is not a valid path.", "Destination Path Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub

        End If

        '***************************************************

        'Resolution check

        'If the original radbutton is selected
        If radOriginal.Checked = True Then 'Get the original width and height

            ' If these parameters are ByRef, VB copies the property values back after the call
            ' returns.
            imgTemp.GetImageResolution(imgTemp.Width, imgTemp.Height)

        ElseIf rad640by480.Checked = True Then 'or set the width and height as specified.

            imgTemp.Width = 640
            imgTemp.Height = 480

        ElseIf rad800by600.Checked = True Then

            imgTemp.Width = 800
            imgTemp.Height = 600

        ElseIf rad1024by768.Checked = True Then

            imgTemp.Width = 1024
            imgTemp.Height = 768

        ElseIf radOther.Checked = True Then

            If txtWidth.Text.Length = 0 Then
                WriteToLog("Resolution width is blank.")
                MessageBox.Show("Resolution width cannot be blank.", "Resolution Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            Else
                ' Convert.ToInt32 raises FormatException for text that is not a number and
                ' OverflowException beyond the Int32 range; both are shown as a resolution error.
                ' Zero and negative values pass this check.
                Try
                    imgTemp.Width = Convert.ToInt32(txtWidth.Text)
                Catch oExp As Exception
                    WriteToLog("Resolution width is not a valid number.")
                    MessageBox.Show("Resolution width is not a valid number.", "Resolution Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End Try
            End If

            If txtHeight.Text.Length = 0 Then
                WriteToLog("Resolution height cannot be blank.")
                MessageBox.Show("Resolution height cannot be blank.", "Resolution Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            Else
                Try
                    imgTemp.Height = Convert.ToInt32(txtHeight.Text)
                Catch oExp As Exception
                    WriteToLog("Resolution height is not a valid number.")
                    MessageBox.Show("Resolution height is not a valid number.", "Resolution Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End Try
            End If


        End If

        '***************************************************
        'File Type
        '***************************************************

        If cobFileType.Text = "" Then
            WriteToLog("File type is blank.")
            MessageBox.Show("File Type cannot be blank.", "File Type Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        '***************************************************
        'Call convert.image in the converter class
        '***************************************************

        imgTemp.FileFormat = System.Enum.Parse(GetType(imageConverter.GraphicFormats), cobFileType.Text)

        imgTemp.ConvertImage()


        '***************************************************
        'Update the destination folder by collapsing and expanding it.
        '***************************************************

        If treDestination.SelectedNode.IsExpanded = True Then

            'Update the tree if it is expanded.
            Try
                ' The destination is already expanded, so its children are rebuilt directly, with
                ' no placeholder, to show the new file.
                treDestination.SelectedNode.Nodes.Clear()
                EnumerateChildren(treDestination.SelectedNode)
            Catch
                WriteToLog("Could not refresh destination node.")
                MessageBox.Show("Could not refresh destination node.", "ImgConverter", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try

        Else

            'Add at least one node to the destination node so it can be expanded if it is collapsed.
            If treDestination.SelectedNode.GetNodeCount(False) = 0 Then
                ' A collapsed folder with no children gets a placeholder so the next expand reads
                ' the disk. A collapsed folder that already has children keeps its old list until
                ' it is refreshed.
                treDestination.SelectedNode.Nodes.Add("")
            End If

        End If

    End Sub

#End Region

#Region "Support subroutines and functions"

    Public Sub EnumerateDrives(ByRef strDrives As String())

        '*************************************************************
        'Enumerate all the logical drives in the system.
        '*************************************************************

        'Set the object query type to select logical drives.
        Dim ManagemantClass As ManagementClass = New ManagementClass("Win32_LogicalDisk")

        'Set the object collecion to get the attributes of each drive type.
        Dim ManagementCollection As ManagementObjectCollection = ManagemantClass.GetInstances()

        'Set the object enumeration and the index counter.
        Dim ManagementEnumerator As ManagementObjectCollection.ManagementObjectEnumerator = ManagementCollection.GetEnumerator
        Dim EnumIndex As Integer

        ' The array grows by one slot per drive, and each entry is the Win32_LogicalDisk DeviceID,
        ' e.g. "C:". The order follows WMI enumeration.
        Do While ManagementEnumerator.MoveNext 'Loop through the drive list and add each drive to the array
            'Get the current position in the collection
            Dim ManagementObject As ManagementObject = ManagementEnumerator.Current

            'Redimension the array
            ReDim Preserve strDrives(EnumIndex)

            'Set each entry to the drive letter
            strDrives(EnumIndex) = ManagementObject("deviceid")

            'Increment the Enumidx
            EnumIndex += 1
        Loop

        Exit Sub

    End Sub
    Public Sub WriteToLog(ByVal strText As String)

        '*************************************************************
        'Write to the error log file.
        '*************************************************************

        'Open the file for writing.  This writes to the end of the file.
        Dim oStream As StreamWriter
        ' True opens the file for appending and creates it if it is missing. The file is opened
        ' and closed on every call. If the startup folder cannot be written, the exception goes
        ' back to the caller, even when the caller is a Catch block.
        oStream = New StreamWriter(Application.StartupPath & "\ImageConverterErrorLog.txt", True)


        ' The timestamp uses the current culture's date format.
        oStream.WriteLine(Date.Now)
        oStream.WriteLine(strText)
        oStream.WriteLine()

        'Close the connection to the file.
        oStream.Close()

    End Sub

    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click

        'Show the about form.
        Dim frmAbout As New frmAbout
        frmAbout.ShowDialog()

    End Sub
#End Region

End Class
