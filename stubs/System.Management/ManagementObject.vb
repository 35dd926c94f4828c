' Stand-in for the .NET Framework's System.Management (WMI), used where Windows and its service
' manager are missing. It holds only what Startup Defender's ServicesState calls: the instances
' of the Win32_Service class, which are the services of services.txt beside the program
' ("name;display name;status;type" a line, # starts a comment), and their methods that start,
' stop, pause and resume a service by writing its new status back to that file.
Imports System.IO

'A WMI namespace path. This stand-in has only the one namespace, so the path is not read.
Public Class ManagementPath
    Public Shared Property DefaultPath As ManagementPath

    Public Sub New(ByVal path As String)
    End Sub
End Class

Public Class ManagementClass
    Private ReadOnly ClassName As String

    Public Sub New(ByVal className As String)
        Me.ClassName = className
    End Sub

    'A ManagementObject for each service of services.txt; none for a class other than Win32_Service.
    Public Function GetInstances() As ManagementObjectCollection
        Dim instances As New ManagementObjectCollection
        If ClassName = "Win32_Service" Then
            For Each line As String In File.ReadAllLines(ManagementObject.ServicesFile)
                If Not line.StartsWith("#") Then instances.Add(New ManagementObject(line.Split(";"c)(0)))
            Next
        End If
        Return instances
    End Function
End Class

Public Class ManagementObjectCollection
    Inherits List(Of ManagementObject)
End Class

Public Class PropertyData
    Public Property Value As Object
End Class

Public Class ManagementObject
    Friend Shared ReadOnly ServicesFile As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "services.txt")
    Public ReadOnly Property Properties As New Dictionary(Of String, PropertyData)

    Friend Sub New(ByVal name As String)
        Properties.Add("Name", New PropertyData With {.Value = name})
    End Sub

    ''' <summary>
    ''' Runs a Win32_Service method on this service: StartService runs a stopped one, StopService
    ''' stops a running or paused one, PauseService pauses a running one and ResumeService runs a
    ''' paused one. In any other state the service stays as it is.
    ''' </summary>
    Public Sub InvokeMethod(ByVal methodName As String, ByVal inParameters As Object, ByVal options As Object)
        Dim lines() As String = File.ReadAllLines(ServicesFile)
        For i As Integer = 0 To lines.Length - 1
            Dim fields() As String = lines(i).Split(";"c)
            If fields(0) = CStr(Properties("Name").Value) Then
                Select Case methodName & " " & fields(2)
                    Case "StartService Stopped", "ResumeService Paused"
                        fields(2) = "Running"
                    Case "StopService Running", "StopService Paused"
                        fields(2) = "Stopped"
                    Case "PauseService Running"
                        fields(2) = "Paused"
                End Select
                lines(i) = String.Join(";", fields)
            End If
        Next
        File.WriteAllLines(ServicesFile, lines)
    End Sub
End Class
