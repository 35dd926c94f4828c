Imports System.IO

'Shows the selected startup program's path and its version info.
Public Class ProgInfo

    Private Sub ProgInfo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Label1.Text = CStr(Form1.ProgramPath)
        If File.Exists(Label1.Text) Then
            Dim version As FileVersionInfo = FileVersionInfo.GetVersionInfo(Label1.Text)
            Label2.Text = "Description: " & version.FileDescription & vbCrLf & "Company: " & version.CompanyName & vbCrLf & _
                          "Product: " & version.ProductName & vbCrLf & "Version: " & version.FileVersion
        Else
            Label2.Text = "There was an error the file can not be found"
        End If
    End Sub

End Class
