' Stand-in for the Windows Script Host object library, which exists only as COM on Windows.
' It holds only what Startup Defender calls. A shortcut is kept as a plain text file of this
' stub's own: TargetPath, Arguments and IconLocation, one to a line. It is not a Windows .lnk file.
Imports System.IO

Public Class WshShell
    ''' <summary>
    ''' Returns the shortcut at Path. An existing file is read back; a new one is written by Save.
    ''' </summary>
    Public Function CreateShortcut(ByVal Path As String) As IWshShortcut
        Dim shortcut As New IWshShortcut(Path)
        If File.Exists(Path) Then
            Dim lines() As String = File.ReadAllLines(Path)
            If lines.Length >= 3 Then
                shortcut.TargetPath = lines(0)
                shortcut.Arguments = lines(1)
                shortcut.IconLocation = lines(2)
            End If
        End If
        Return shortcut
    End Function
End Class

Public Class IWshShortcut
    Private ReadOnly FullName As String
    Public TargetPath As String = ""
    Public Arguments As String = ""
    Public IconLocation As String = ""

    Friend Sub New(ByVal Path As String)
        FullName = Path
    End Sub

    Public Sub Save()
        File.WriteAllLines(FullName, New String() {TargetPath, Arguments, IconLocation})
    End Sub
End Class
