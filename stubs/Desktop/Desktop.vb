' Stand-in for the desktop commands the program runs under Mono: "open" is the desktop opener
' behind Process.Start of a URL or a file (xdg-open here) and prints what it was asked to open;
' "paste" is pbpaste, a macOS command, and prints the X clipboard's text through xclip.
' Usage: mono Desktop.exe open TARGET | mono Desktop.exe paste
Module Desktop
    Function Main(args As String()) As Integer
        If args(0) = "open" Then
            Console.WriteLine("Opening " & String.Join(" ", args.Skip(1)))
            Return 0
        End If
        Dim xclip As New Process
        xclip.StartInfo = New ProcessStartInfo("xclip", "-o -selection clipboard") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        xclip.Start()
        Console.Write(xclip.StandardOutput.ReadToEnd())
        xclip.WaitForExit()
        Return xclip.ExitCode
    End Function
End Module
