Imports System.Reflection
Imports System.Runtime.InteropServices

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Helpers that answer the program's modal windows and give it the foreground window it reads.
''' </summary>
Friend Module Ui

    ''' <summary>
    ''' Runs Action while a timer answers each window it opens: message boxes are recorded and
    ''' closed, and any other new form is handed to Answer.
    ''' </summary>
    Function Run(ByVal Action As Action, Optional ByVal Answer As Action(Of Form) = Nothing) As List(Of String)
        Dim Messages As New List(Of String)
        Dim Before As List(Of Form) = Application.OpenForms.Cast(Of Form).ToList()
        Dim Clock As New Timer With {.Interval = 100}
        AddHandler Clock.Tick,
            Sub()
                For Each Open As Form In Application.OpenForms.Cast(Of Form).Except(Before).ToList()
                    If Open.GetType().Name = "MessageBoxForm" Then
                        Messages.Add(CStr(Open.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Open)))
                        Open.Close()
                    ElseIf Answer IsNot Nothing Then
                        Answer(Open)
                    End If
                Next
            End Sub
        Clock.Start()
        Try
            Action()
        Finally
            Clock.Dispose()
        End Try
        Return Messages
    End Function

    ''' <summary>
    ''' Expands the tree's nodes down to Folder, from the root file system's node, and returns the
    ''' last one.
    ''' </summary>
    Function Open(ByVal Tree As TreeView, ByVal Folder As String) As TreeNode
        Dim Node As TreeNode = Tree.Nodes.Cast(Of TreeNode).First(Function(n) n.Text = "")
        Node.Expand()
        For Each Part As String In Folder.Split(New Char() {"/"c}, StringSplitOptions.RemoveEmptyEntries)
            Node = Node.Nodes.Cast(Of TreeNode).First(Function(n) n.Text = Part)
            Node.Expand()
        Next
        Return Node
    End Function

    Function NewFolder() As String
        Return Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
    End Function

    Function NewPicture(ByVal Folder As String, ByVal Name As String) As String
        Dim Picture As New Bitmap(40, 30)
        Dim FileName As String = Path.Combine(Folder, Name)
        Picture.Save(FileName, Imaging.ImageFormat.Png)
        Picture.Dispose()
        Return FileName
    End Function

    Function ErrorLog() As String
        Dim FileName As String = Path.Combine(Application.StartupPath, "ImageConverterErrorLog.txt")
        Return If(File.Exists(FileName), File.ReadAllText(FileName), "")
    End Function

    <DllImport("libX11.so.6")> Private Function XOpenDisplay(ByVal Name As IntPtr) As IntPtr
    End Function
    <DllImport("libX11.so.6")> Private Function XDefaultRootWindow(ByVal Display As IntPtr) As IntPtr
    End Function
    <DllImport("libX11.so.6")> Private Function XCreateSimpleWindow(ByVal Display As IntPtr, ByVal Parent As IntPtr, ByVal X As Integer, ByVal Y As Integer, ByVal Width As UInteger, ByVal Height As UInteger, ByVal BorderWidth As UInteger, ByVal Border As ULong, ByVal Background As ULong) As IntPtr
    End Function
    <DllImport("libX11.so.6")> Private Function XStoreName(ByVal Display As IntPtr, ByVal Window As IntPtr, ByVal Name As String) As Integer
    End Function
    <DllImport("libX11.so.6")> Private Function XMapWindow(ByVal Display As IntPtr, ByVal Window As IntPtr) As Integer
    End Function
    <DllImport("libX11.so.6")> Private Function XSetInputFocus(ByVal Display As IntPtr, ByVal Window As IntPtr, ByVal RevertTo As Integer, ByVal Time As IntPtr) As Integer
    End Function
    <DllImport("libX11.so.6")> Private Function XSync(ByVal Display As IntPtr, ByVal Discard As Boolean) As Integer
    End Function
    <DllImport("libX11.so.6")> Private Function XCloseDisplay(ByVal Display As IntPtr) As Integer
    End Function

    ''' <summary>
    ''' Runs Main while a focused window titled "Command Prompt" is open, as a start from one is,
    ''' and returns what it printed with the message boxes it showed.
    ''' </summary>
    Function RunInCommandPrompt(ByVal Args() As String, Optional ByRef Messages As List(Of String) = Nothing) As String
        Dim Display As IntPtr = XOpenDisplay(IntPtr.Zero)
        Dim Window As IntPtr = XCreateSimpleWindow(Display, XDefaultRootWindow(Display), 0, 0, 100, 100, 0, 0, 0)
        XStoreName(Display, Window, "Command Prompt")
        XMapWindow(Display, Window)
        XSetInputFocus(Display, Window, 1, IntPtr.Zero)
        XSync(Display, False)
        Dim Printed As New StringWriter
        Dim Saved As TextWriter = Console.Out
        Console.SetOut(Printed)
        Try
            Messages = Run(Sub() Module1.Main(Args))
        Finally
            Console.SetOut(Saved)
            XCloseDisplay(Display)
        End Try
        Return Printed.ToString()
    End Function

End Module
