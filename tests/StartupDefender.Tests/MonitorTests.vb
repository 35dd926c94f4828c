Imports IWshRuntimeLibrary
Imports Startup_Defender

Public Class MonitorTests
    Public Sub New()
        Ui.Reset()
        Ui.Run(Sub() Ui.Main.ToolStripButton6.PerformClick())
    End Sub

    'Timer1's work: each check, then its comparison.
    Private Shared Sub Tick()
        Ui.Run(Sub()
                   Ui.Main.RegCheck()
                   Ui.Main.CompareReg()
                   Ui.Main.StartMenuCheck()
                   Ui.Main.CompareStartMenu()
               End Sub)
    End Sub

    Private Shared Sub Click(ByVal button As Func(Of MonitorWin, Button))
        Dim alert As MonitorWin = Ui.OpenForm(Of MonitorWin)()
        Ui.Run(Sub() button(alert).PerformClick())
    End Sub

    <Fact>
    Public Sub TimerReportsANewRunValueByItsName()
        Ui.SetValue(Registry.CurrentUser, Ui.RunKey, "Intruder", "/opt/intruder/intruder.exe -q")

        Dim alert As MonitorWin = Ui.OpenForm(Of MonitorWin)()

        Assert.Equal("Intruder", Ui.Get(Function() alert.FileGoogle))
        Assert.True(Ui.Get(Function() alert.RegBlock))
        Assert.StartsWith("/opt/intruder/intruder.exe" & vbCr & vbCr & "Has attempted", Ui.Get(Function() alert.Label2.Text))
    End Sub

    <Fact>
    Public Sub BlockRemovesTheValueAndItsReturnAtOnce()
        Ui.SetValue(Registry.CurrentUser, Ui.RunKey, "Pest", "/opt/pest.exe")
        Tick()
        Click(Function(alert) alert.Button2)
        Assert.False(Ui.HasValue(Registry.CurrentUser, Ui.RunKey, "Pest"))

        Ui.SetValue(Registry.CurrentUser, Ui.RunKey, "Pest", "/opt/pest.exe")
        Tick()

        Assert.False(Ui.HasValue(Registry.CurrentUser, Ui.RunKey, "Pest"))
        Assert.False(Ui.IsOpen(Of MonitorWin)())
    End Sub

    <Fact>
    Public Sub OnlyABlockedNameIsRemovedAtOnce()
        Ui.Run(Sub() Ui.Main.ListBox1.Items.Add("Pest"))
        Ui.SetValue(Registry.CurrentUser, Ui.RunKey, "Pes", "/opt/pes.exe")
        Tick()
        Ui.SetValue(Registry.CurrentUser, Ui.RunKey, "Pest", "/opt/pest.exe")
        Tick()

        Assert.True(Ui.HasValue(Registry.CurrentUser, Ui.RunKey, "Pes"))
        Assert.False(Ui.HasValue(Registry.CurrentUser, Ui.RunKey, "Pest"))
    End Sub

    <Fact>
    Public Sub AllowKeepsTheValueAndItIsNotReportedAgain()
        Ui.SetValue(Registry.CurrentUser, Ui.RunKey, "Welcome", "/opt/welcome.exe")
        Ui.SetValue(Registry.CurrentUser, Ui.RunKey, "Guest", "/opt/guest.exe")
        Tick()
        Dim alert As MonitorWin = Ui.OpenForm(Of MonitorWin)()
        Dim allowed As String = Ui.Get(Function() alert.FileGoogle)
        Click(Function(win) win.Button1)
        'Both came at once: the one that the alert did not name is reported next.
        Tick()
        alert = Ui.OpenForm(Of MonitorWin)()
        Assert.NotEqual(allowed, Ui.Get(Function() alert.FileGoogle))
        Click(Function(win) win.Button1)
        Tick()

        Assert.True(Ui.HasValue(Registry.CurrentUser, Ui.RunKey, "Welcome"))
        Assert.False(Ui.IsOpen(Of MonitorWin)())
    End Sub

    <Fact>
    Public Sub BlockDeletesANewStartupShortcut()
        Dim shortcut As IWshShortcut = New WshShell().CreateShortcut(Path.Combine(Ui.StartupFolder, "sneaky.lnk"))
        shortcut.TargetPath = "/opt/sneaky.exe"
        shortcut.Save()
        Tick()

        Dim alert As MonitorWin = Ui.OpenForm(Of MonitorWin)()
        Assert.Equal("sneaky.lnk", Ui.Get(Function() alert.FileGoogle))
        Assert.False(Ui.Get(Function() alert.RegBlock))
        Click(Function(win) win.Button2)
        Assert.False(File.Exists(Path.Combine(Ui.StartupFolder, "sneaky.lnk")))
    End Sub

    <Fact>
    Public Sub StoppingTheMonitorStopsTheChecks()
        Ui.Run(Sub() Ui.Main.StopMonitoringToolStripMenuItem.PerformClick())
        Ui.SetValue(Registry.CurrentUser, Ui.RunKey, "Late", "/opt/late.exe")
        Threading.Thread.Sleep(4000)

        Assert.False(Ui.Get(Function() Ui.Main.Timer1.Enabled))
        Assert.False(Ui.IsOpen(Of MonitorWin)())
    End Sub
End Class
