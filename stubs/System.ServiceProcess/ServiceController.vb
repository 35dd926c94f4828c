' Stand-in for the .NET Framework's System.ServiceProcess, used where Windows and its service
' manager are missing. It holds only what Startup Defender's LoadServices calls. The services are
' the lines of services.txt beside the program, "name;display name;status;type" each; a line
' that starts with # is a comment. The System.Management stand-in changes their status there.
Imports System.IO

Public Enum ServiceControllerStatus
    Stopped = 1
    Running = 4
    Paused = 7
End Enum

Public Enum ServiceType
    Win32OwnProcess = 16
    Win32ShareProcess = 32
End Enum

Public Class ServiceController
    Public ReadOnly Property ServiceName As String
    Public ReadOnly Property DisplayName As String
    Public ReadOnly Property Status As ServiceControllerStatus
    Public ReadOnly Property ServiceType As ServiceType

    Private Sub New(ByVal fields() As String)
        ServiceName = fields(0)
        DisplayName = fields(1)
        Status = CType([Enum].Parse(GetType(ServiceControllerStatus), fields(2)), ServiceControllerStatus)
        ServiceType = CType([Enum].Parse(GetType(ServiceType), fields(3)), ServiceType)
    End Sub

    'The services of services.txt, in the file's order.
    Public Shared Function GetServices() As ServiceController()
        Return File.ReadAllLines(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "services.txt")) _
            .Where(Function(line) Not line.StartsWith("#")) _
            .Select(Function(line) New ServiceController(line.Split(";"c))).ToArray()
    End Function
End Class
