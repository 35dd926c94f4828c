' Stand-in for Windows Explorer, built as explorer.exe beside Startup Defender where Windows is
' missing. It takes the arguments that Explore program location passes, /N,,/select,"<path>",
' and shows the folder with that file selected: it prints the folder's path and its entries,
' the selected one marked with ">".
Imports System.IO

Module Explorer
    Sub Main(ByVal args() As String)
        Dim commandLine As String = Join(args, " ")
        Dim selected As String = Replace(Mid(commandLine, InStr(commandLine, "/select,") + Len("/select,")), """", "")
        Dim folder As String = Path.GetDirectoryName(selected)
        Console.WriteLine(folder)
        For Each entry As String In Directory.GetFileSystemEntries(folder)
            Console.WriteLine(If(Path.GetFileName(entry) = Path.GetFileName(selected), "> ", "  ") & Path.GetFileName(entry))
        Next
    End Sub
End Module
