'Takes a user's name and registration key.
Public Class Register

    ''' <summary>
    ''' The key check is not part of this program, so no key is accepted and Form1.Registered
    ''' stays False.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        MsgBox("The registration key is not valid.", MsgBoxStyle.Exclamation)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

End Class
