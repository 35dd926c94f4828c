'The monitor's alert for a new startup entry; Form1 fills it before it shows it.
Public Class MonitorWin
    ''' <summary>
    ''' True when the entry is a registry value, False when it is a file in a Startup folder.
    ''' </summary>
    Public RegBlock As Boolean
    Public FileGoogle As String

    ''' <summary>
    ''' Removes the new entry that Form1.RegLocationOnly named: with RegBlock the value RegVal under
    ''' the hive LMorCU and the key RegLoc, otherwise the file RegVal in the folder RegLoc.
    ''' </summary>
    Public Sub BlockIt()
        Form1.RemoveEntry(RegBlock, Form1.LMorCU, Form1.RegLoc, Form1.RegVal)
    End Sub

    'Allow: the entry stays and joins the monitor's baseline, so it is not reported again. Other
    'new entries stay out of it, to be reported in turn.
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim baseline As ListView = If(RegBlock, Form1.ListView1, Form1.ListView3)
        For Each item As ListViewItem In If(RegBlock, Form1.ListView2, Form1.ListView4).Items
            If item.Text = Form1.RegVal AndAlso item.SubItems(2).Text = Form1.RegLoc AndAlso item.SubItems(3).Text = Form1.LMorCU Then baseline.Items.Add(CType(item.Clone(), ListViewItem))
        Next
        Me.Close()
    End Sub

    'Block: the entry is removed, and its name is blocked at once when it comes back.
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        BlockIt()
        Form1.ListBox1.Items.Add(Form1.RegVal)
        Me.Close()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Form1.GoogleIt(FileGoogle)
    End Sub
End Class
