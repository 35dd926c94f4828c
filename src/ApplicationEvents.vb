' Windows Forms on Windows lets the user go on after an error that the program does not handle;
' Mono ends the program instead, and on Linux the Windows-only jobs (shell32, the default
' browser) always fail. The error is shown and the program goes on.
Namespace My
    Partial Friend Class MyApplication
        Private Sub MyApplication_UnhandledException(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
            MsgBox(e.Exception.Message, MsgBoxStyle.Exclamation)
            e.ExitApplication = False
        End Sub
    End Class
End Namespace
