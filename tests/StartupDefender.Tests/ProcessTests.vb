Imports System.Reflection
Imports Startup_Defender

Public Class ProcessTests
    'Opens the processes and services tab as a user does.
    Public Sub New()
        Ui.Run(Sub() Ui.Main.TabControl1.SelectedIndex = 1)
    End Sub

    'Starts a copy of sleep under a name of its own, so that a ban reaches only this test's process.
    Private Shared Function StartCopy(ByVal name As String) As Process
        Dim program As String = Path.Combine(Ui.Temp, name)
        If Not File.Exists(program) Then
            File.Copy("/bin/sleep", program)
            Process.Start("chmod", "+x " & program).WaitForExit()
        End If
        Return Process.Start(program, "60")
    End Function

    ''' <summary>
    ''' Refreshes the process list. Mono reads a process's name only when it is asked for, so a
    ''' process of the machine's that exits meanwhile fails the refresh; it is then read again.
    ''' </summary>
    Private Shared Sub Refresh()
        For attempt As Integer = 1 To 3
            Try
                Ui.Run(Sub() Ui.Main.Button7.PerformClick())
                Return
            Catch ex As TargetInvocationException When TypeOf ex.InnerException Is InvalidOperationException AndAlso attempt < 3
            End Try
        Next
    End Sub

    Private Shared Sub SelectProcess(ByVal target As Process)
        Refresh()
        Ui.Run(Sub() Ui.Main.ListW.Items.Cast(Of ListViewItem).First(Function(i) i.SubItems(4).Text = CStr(target.Id)).Selected = True)
        'A ban names the selected process: make sure it is this test's own.
        Assert.Equal(CStr(target.Id), Ui.Get(Function() Ui.Main.ListW.Items(Ui.Main.ProcSelIndex).SubItems(4).Text))
    End Sub

    Private Shared Function ProcessIds() As Integer()
        Return Ui.Get(Function() Ui.Main.ListW.Items.Cast(Of ListViewItem).Select(Function(i) CInt(i.SubItems(4).Text)).ToArray())
    End Function

    <Fact>
    Public Sub ProcessListShowsAChildAndSortsItsIdsAsNumbers()
        Dim child As Process = StartCopy("sdlisted")
        Try
            Refresh()
            Assert.Contains("sdlisted", Ui.Get(Function() Ui.Main.ListW.Items.Cast(Of ListViewItem).First(Function(i) i.SubItems(4).Text = CStr(child.Id)).Text))

            Dim clickIdColumn As Action = Sub() GetType(ListView).GetMethod("OnColumnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Ui.Main.ListW, {New ColumnClickEventArgs(4)})
            Ui.Run(clickIdColumn)
            Assert.Equal(ProcessIds().OrderBy(Function(id) id), ProcessIds())
            Ui.Run(clickIdColumn)
            Assert.Equal(ProcessIds().OrderByDescending(Function(id) id), ProcessIds())
            Refresh()
            Assert.Contains(child.Id, ProcessIds())
        Finally
            child.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub SorterComparesDatesAndTextByTheirRules()
        Dim list As New ListView
        Dim sorter As New ListviewItemSorterClass With {.CultureInfoName = "iv", .Column = 0}
        sorter.InvertSortOrder()
        For Each text As String In {"2024-03-01", "2023-12-31"}
            list.Items.Add(text)
        Next
        sorter.ColumnType = sorter.DetectColumnType(list, 0)
        Assert.True(sorter.Compare(list.Items(0), list.Items(1)) > 0)

        list.Items.Add("apple")
        sorter.ColumnType = sorter.DetectColumnType(list, 0)
        sorter.CompareMethod = CompareMethod.Text
        Assert.Equal(0, sorter.Compare(New ListViewItem("Apple"), list.Items(2)))
        sorter.CompareMethod = CompareMethod.Binary
        Assert.NotEqual(0, sorter.Compare(New ListViewItem("Apple"), list.Items(2)))
    End Sub

    <Fact>
    Public Sub KillEndsTheSelectedProcess()
        Dim child As Process = StartCopy("sdkilled")
        SelectProcess(child)
        'A refresh clears the selection, and Kill then ends nothing.
        Refresh()
        Ui.Run(Sub() Ui.Main.Button1.PerformClick())
        Assert.False(child.WaitForExit(1000))
        SelectProcess(child)

        Ui.Start(Sub() Ui.Main.Button1.PerformClick())

        Assert.Equal("Process has been killed", Ui.CloseMessage())
        Assert.True(child.WaitForExit(5000))
    End Sub

    <Fact>
    Public Sub TheBanTimerKillsABannedProcessAndSparesOthers()
        Dim banned As Process = StartCopy("sdbanned")
        Dim spared As Process = StartCopy("sdspared")
        Try
            SelectProcess(banned)
            Ui.Run(Sub()
                       Ui.Main.ComboBox1.SelectedIndex = 1
                       Ui.Main.Button12.PerformClick()
                   End Sub)

            Assert.True(banned.WaitForExit(10000))
            Assert.False(spared.HasExited)
        Finally
            spared.Kill()
            Ui.Run(Sub() Ui.Main.Button6.PerformClick())
        End Try
    End Sub

    Private Shared Function BansAfterARestart() As String()
        Return Ui.Get(Function()
                          Using restarted As New Form1
                              restarted.Show()
                              Dim bans As String() = restarted.Ban_list.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & "|" & i.SubItems(1).Text).ToArray()
                              restarted.Close()
                              Return bans
                          End Using
                      End Function)
    End Function

    <Fact>
    Public Sub BansAreKeptTwinsRefusedAndUnbanAllEmptiesTheList()
        Dim first As Process = StartCopy("sdkept1")
        Dim second As Process = StartCopy("sdkept2")
        Try
            Refresh()
            Ui.Start(Sub() Ui.Main.Button12.PerformClick())
            Assert.Equal("You need to select a process in the process list first", Ui.CloseMessage())
            SelectProcess(first)
            Ui.Start(Sub()
                         Ui.Main.ComboBox1.SelectedIndex = 0
                         Ui.Main.Button12.PerformClick()
                         Ui.Main.Button12.PerformClick()
                     End Sub)
            Assert.Equal("l", Ui.CloseMessage())
            SelectProcess(second)
            Ui.Run(Sub()
                       Ui.Main.ComboBox1.SelectedIndex = 1
                       Ui.Main.Button12.PerformClick()
                   End Sub)

            Assert.Equal({"sdkept1|CloseMainWindow", "sdkept2|Kill"}, BansAfterARestart().OrderBy(Function(ban) ban))
            Ui.Run(Sub() Ui.Main.Button6.PerformClick())
            Assert.Empty(Ui.Get(Function() Ui.Main.Ban_list.Items.Cast(Of ListViewItem).ToArray()))
            Assert.Empty(BansAfterARestart())
        Finally
            For Each child As Process In {first, second}
                If Not child.HasExited Then child.Kill()
            Next
        End Try
    End Sub

    'The status that the services list shows for a service, by its name.
    Private Shared Function ServiceStatus(ByVal name As String) As String
        Return Ui.Rows(Function() Ui.Main.ListView5).Select(Function(row) row.Split("|"c)).First(Function(fields) fields(1) = name)(2)
    End Function

    <Fact>
    Public Sub TheTabListsTheServicesAndItsButtonsChangeTheSelectedOne()
        Assert.Equal("Running", ServiceStatus("Spooler"))
        Ui.SelectRow(Function() Ui.Main.ListView5, "Print Spooler")

        Ui.Run(Sub() Ui.Main.Button3.PerformClick())
        Assert.Equal("Stopped", ServiceStatus("Spooler"))
        Ui.Run(Sub() Ui.Main.Button4.PerformClick())
        Assert.Equal("Running", ServiceStatus("Spooler"))
        Ui.Run(Sub() Ui.Main.Button2.PerformClick())
        Assert.Equal("Paused", ServiceStatus("Spooler"))
        Ui.Run(Sub() Ui.Main.Button5.PerformClick())
        Assert.Equal("Running", ServiceStatus("Spooler"))
    End Sub
End Class
