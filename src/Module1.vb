' Decides at startup whether the program was launched from a console window and picks a mode: a
' command-line conversion driven by flags, a message for -s outside a console, or the splash form
' followed by the main form. Console detection reads the foreground window's title through the
' Win32 calls declared here. In console mode the arguments fill an imageConverter's input path,
' output path and optional size, and ConvertImage does the work. A parsing failure prints a
' message and ends Main before any conversion.
Imports System.Runtime.InteropServices
Imports System.Text

Module Module1

    <DllImport("user32", EntryPoint:="GetForegroundWindow", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
Private Function GetForegroundWindow() As IntPtr

    End Function

    ''' <summary>
    ''' The ANSI entry point copies at most nMaxCount characters of the title, terminator included,
    ''' into the buffer.
    ''' </summary>
    <DllImport("user32", EntryPoint:="GetWindowTextA", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Private Function GetWindowText(ByVal hWnd As IntPtr, ByVal lpString As StringBuilder, ByVal nMaxCount As Integer) As Integer

    End Function

    <DllImport("kernel32", EntryPoint:="WriteConsoleA", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Public Function WriteConsole(ByVal hConsoleOutput As IntPtr, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpBuffer As String, _
      ByVal nNumberOfCharsToWrite As Integer, ByRef lpNumberOfCharsWritten As Integer, _
      ByVal lpReserved As IntPtr) As Boolean

    End Function


    Const STD_OUTPUT_HANDLE As Integer = -11 '  standard output handle .
    Const INVALID_HANDLE_VALUE As Long = -1 ' Win32 Value.
    Private hConsoleOut As IntPtr

    <DllImport("kernel32", EntryPoint:="GetStdHandle", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Private Function GetStdHandle(ByVal nStdHandle As Integer) As IntPtr

    End Function

    Sub Main(ByVal Args() As String)
        Dim cmdUpperBound As Integer
        Dim lblnCommandPrompt As Boolean
        Dim hWinCons As IntPtr
        Dim ImgCon As New imageConverter

        ' Decided once, before any argument is read, so the same flags behave differently
        ' depending on which window has focus at launch.
        lblnCommandPrompt = SilentMode(hWinCons)

        cmdUpperBound = Args.GetUpperBound(0)
        ' -s only matters outside a console; inside one, Main takes the console branch and the
        ' parser ignores -s.
        If Not Array.IndexOf(Args, "-s") = -1 And Not lblnCommandPrompt Then
            MsgBox("Right Click Menu Mode!")
            Exit Sub

        ElseIf lblnCommandPrompt Then
            hConsoleOut = GetStdHandle(STD_OUTPUT_HANDLE)

            ' check that we have access to console
            If hConsoleOut = INVALID_HANDLE_VALUE Then
                MsgBox("Unable to get STDOUT")
            End If

            Console.WriteLine("ImgConverter Version 1.1")
            Console.WriteLine("Developed by SELLEREX")
            Console.WriteLine("Copyright 2005 - All Rights Reserved")
            Console.WriteLine("For Support Contact support@sellerex.example")
            Console.WriteLine("")

            ' -? anywhere in the arguments prints help and stops, even when -i and -o are also
            ' given.
            If Not Array.IndexOf(Args, "-?") = -1 Then
                Console.WriteLine("Options for ImgConverter:")
                Console.WriteLine("-i input file (REQUIRED)")
                Console.WriteLine("-o output file (REQUIRED)")
                Console.WriteLine("-w output file width - Defaults to 640")
                Console.WriteLine("-h output file height - Defaults to 480")
                Console.WriteLine("-? Display Help")
                Exit Sub
            End If
            If Not Array.IndexOf(Args, "-o") = -1 And Not Array.IndexOf(Args, "-i") = -1 Then
                ' A flag's value is the next argument, so the flag must not come last: with Args =
                ' {"-i","a.bmp","-o"}, the upper bound is 2 and -o is at index 2, so 3 > 2 reports
                ' an invalid output path. Only the first occurrence of each flag counts.
                If Array.IndexOf(Args, "-i") + 1 <= cmdUpperBound Then
                    ImgCon.Input = Args(Array.IndexOf(Args, "-i") + 1)
                Else
                    Console.WriteLine("Invalid Input Path")
                    Exit Sub
                End If
                If Array.IndexOf(Args, "-o") + 1 <= cmdUpperBound Then
                    ImgCon.Output = Args(Array.IndexOf(Args, "-o") + 1)
                Else
                    Console.WriteLine("Invalid Output Path")
                    Exit Sub
                End If
                ' The -w and -h flags override the 640 by 480 defaults. The following argument is
                ' converted with CType; a missing or invalid value ends the run.
                If Not Array.IndexOf(Args, "-w") = -1 Then
                    Try
                        ImgCon.Width = CType(Args(Array.IndexOf(Args, "-w") + 1), Integer)
                    Catch ex As Exception
                        Console.WriteLine("Invalid Width")
                        Exit Sub
                    End Try
                End If
                If Not Array.IndexOf(Args, "-h") = -1 Then
                    Try
                        ImgCon.Height = CType(Args(Array.IndexOf(Args, "-h") + 1), Integer)
                    Catch ex As Exception
                        Console.WriteLine("Invalid Height")
                        Exit Sub
                    End Try
                End If
                ' No format is set here, so the output takes the GraphicFormats default, JPG. The
                ' converter checks the paths and prints its own errors.
                ImgCon.ConvertImage()
            Else
                Console.WriteLine("*Error:Input format must be in form ImageConverter.exe -i Input_File -o Output_File")
            End If

        Else
            ' Both forms are modal, so the main form opens only after the splash form closes.
            Dim frmSplash As New frmSplash
            frmSplash.ShowDialog()
            Dim frmImg As New frmImgMain
            frmImg.ShowDialog()
        End If


    End Sub

    ''' <summary>
    ''' Returns True only when the foreground title is exactly "Command Prompt"; the handle is also
    ''' passed back through Hwnd.
    ''' </summary>
    Private Function SilentMode(ByRef Hwnd As IntPtr) As Boolean
        Dim WindowBuffer As New StringBuilder(255)

        Hwnd = GetForegroundWindow
        GetWindowText(Hwnd, WindowBuffer, WindowBuffer.Capacity)
        If WindowBuffer.ToString = "Command Prompt" Then
            Return True
        Else
            Return False
        End If

    End Function

End Module
