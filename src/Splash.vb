'The notice shown while Form1 is disabled because this copy is not registered.
Public Class Splash

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Form1.Enabled = True
        Me.Close()
    End Sub

End Class
