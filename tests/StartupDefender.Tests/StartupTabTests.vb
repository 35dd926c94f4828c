Imports System.Reflection
Imports IWshRuntimeLibrary
Imports Startup_Defender

Public Class StartupTabTests
    Public Sub New()
        Ui.Reset()
    End Sub

    Private Shared Function StartList() As ListView
        Return Ui.Main.startList
    End Function

    Private Shared Sub AddShortcut(ByVal name As String, ByVal target As String, Optional ByVal arguments As String = "")
        Dim shortcut As IWshShortcut = New WshShell().CreateShortcut(Path.Combine(Ui.StartupFolder, name))
        shortcut.TargetPath = target
        shortcut.Arguments = arguments
        shortcut.Save()
    End Sub

    <Fact>
    Public Sub RefreshListsEveryRegistryPlaceAndTheStartupFolder()
        Ui.SetValue(Registry.LocalMachine, Ui.RunKey, "LmRun", """C:\Program Files\A\a.exe"" -min")
        Ui.SetValue(Registry.LocalMachine, Ui.RunKey & "Once", "LmOnce", "C:\b.exe")
        Ui.SetValue(Registry.CurrentUser, Ui.RunKey, "CuRun", "C:\c.exe /s")
        Ui.SetValue(Registry.CurrentUser, Ui.RunKey & "Once", "CuOnce", "C:\d.exe")
        Ui.SetValue(Registry.Users, ".DEFAULT\" & Ui.RunKey, "UsersRun", "C:\e.exe")
        AddShortcut("f.lnk", "C:\f.exe")
        File.WriteAllText(Path.Combine(Ui.StartupFolder, "g.bat"), "")

        Ui.Run(Sub() Ui.Main.ToolStripButton1.PerformClick())

        Assert.Equal({"LmRun|""C:\Program Files\A\a.exe"" -min|Software\Microsoft\Windows\CurrentVersion\Run|HKEY_LOCAL_MACHINE\",
                      "LmOnce|C:\b.exe|Software\Microsoft\Windows\CurrentVersion\RunOnce|HKEY_LOCAL_MACHINE\",
                      "CuRun|C:\c.exe /s|Software\Microsoft\Windows\CurrentVersion\Run|HKEY_CURRENT_USER\",
                      "CuOnce|C:\d.exe|Software\Microsoft\Windows\CurrentVersion\RunOnce|HKEY_CURRENT_USER\",
                      "UsersRun|C:\e.exe|.DEFAULT\Software\Microsoft\Windows\CurrentVersion\Run|HKEY_USER\"},
                     Ui.Rows(AddressOf StartList).Take(5))
        Dim folder As String = Ui.Temp & "/Start Menu\Programs\Startup"
        Assert.Equal({"f.lnk|C:\f.exe|" & folder & "|Start menu", "g.bat|" & folder & "/g.bat|" & folder & "|Start menu"},
                     Ui.Rows(AddressOf StartList).Skip(5).OrderBy(Function(row) row))
    End Sub

    <Fact>
    Public Sub DeleteRemovesARegistryValueAndAStartupFile()
        Ui.SetValue(Registry.CurrentUser, Ui.RunKey, "Doomed", "C:\doomed.exe")
        Ui.SetValue(Registry.CurrentUser, Ui.RunKey, "Kept", "C:\kept.exe")
        AddShortcut("doomed.lnk", "C:\doomed.exe")
        Ui.Run(Sub() Ui.Main.ToolStripButton1.PerformClick())
        'With no row selected, Delete deletes nothing.
        Ui.Run(Sub() Ui.Main.ToolStripButton2.PerformClick())

        Ui.SelectRow(AddressOf StartList, "Doomed")
        Ui.Run(Sub() Ui.Main.DeleteToolStripMenuItem1.PerformClick())
        Ui.SelectRow(AddressOf StartList, "doomed.lnk")
        Ui.Run(Sub() Ui.Main.ToolStripButton2.PerformClick())

        Assert.False(Ui.HasValue(Registry.CurrentUser, Ui.RunKey, "Doomed"))
        Assert.True(Ui.HasValue(Registry.CurrentUser, Ui.RunKey, "Kept"))
        Assert.False(File.Exists(Path.Combine(Ui.StartupFolder, "doomed.lnk")))
        Assert.Equal({"Kept"}, Ui.Rows(AddressOf StartList).Select(Function(row) row.Split("|"c)(0)))
        'A click where the deleted row was selects nothing.
        Ui.Run(Sub() GetType(Control).GetMethod("OnMouseUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(StartList(), {New MouseEventArgs(MouseButtons.Left, 1, 5, 40, 0)}))
    End Sub

    Private Shared Function CreateEntry(ByVal place As String, ByVal name As String, ByVal target As String) As String
        Ui.Start(Sub() Ui.Main.ToolStripButton8.PerformClick())
        Dim dialog As Create = Ui.OpenForm(Of Create)()
        Ui.Run(Sub()
                   dialog.StartPlace.SelectedItem = place
                   dialog.TextBox6.Text = name
                   dialog.TextBox4.Text = target
               End Sub)
        Ui.Start(Sub() dialog.Button4.PerformClick())
        Dim message As String = Ui.CloseMessage()
        Ui.Run(Sub() dialog.Button1.PerformClick())
        Return message
    End Function

    <Fact>
    Public Sub CreateAddsARegistryEntryAndAnAllUsersShortcut()
        Assert.Equal("Startup entry was successfully created.", CreateEntry("Registry: HKEY_LOCAL_MACHINE\RunOnce\", "Made", "C:\made.exe"))
        Assert.Equal("Startup entry was successfully created.", CreateEntry("Start menu: ALL USERS", "Linked", "C:\linked.exe"))

        Dim rows As String() = Ui.Rows(AddressOf StartList)
        Assert.Contains("Made|C:\made.exe|Software\Microsoft\Windows\CurrentVersion\RunOnce|HKEY_LOCAL_MACHINE\", rows)
        Assert.Contains(rows, Function(row) row.StartsWith("Linked.lnk|C:\linked.exe|"))
        Assert.Equal("C:\linked.exe", New WshShell().CreateShortcut(Path.Combine(Ui.StartupFolder, "Linked.lnk")).TargetPath)
    End Sub

    <Fact>
    Public Sub CreateWithoutANameIsRefused()
        Assert.Equal("You need to enter a name for your new startup entry.", CreateEntry("Registry: HKEY_CURRENT_USER\Run\", " ", "C:\x.exe"))
        Assert.Null(Registry.CurrentUser.OpenSubKey(Ui.RunKey))
    End Sub

    <Fact>
    Public Sub SavedListLoadsBackTheSameRows()
        Ui.SetValue(Registry.CurrentUser, Ui.RunKey, "One", """C:\Program Files\one.exe"" -a,b")
        AddShortcut("two.lnk", "C:\two.exe")
        'Loading before any save fails, and the list goes on showing its rows.
        File.Delete(Application.ExecutablePath & "list.se")
        Ui.Start(Sub() Ui.Main.ToolStripButton10.PerformClick())
        Assert.Equal("Error loading file", Ui.CloseMessage())
        Ui.Run(Sub() Ui.Main.ToolStripButton1.PerformClick())
        Assert.NotEqual(0, Ui.Get(Function() StartList.Items(0).Bounds.Height))
        Dim saved As String() = Ui.Rows(AddressOf StartList)

        Ui.Start(Sub() Ui.Main.ToolStripButton9.PerformClick())
        Ui.CloseMessage()
        Ui.Reset()
        Ui.Run(Sub() Ui.Main.ToolStripButton10.PerformClick())

        Assert.Equal(saved, Ui.Rows(AddressOf StartList))
    End Sub

    <Fact>
    Public Sub StripperDropsQuotesAndArguments()
        Assert.Equal("C:\Program Files\A\a.exe", Ui.Get(Function() Ui.Main.Stripper("""C:\Program Files\A\a.exe"" -min")))
        Assert.Equal("C:\A\a.exe", Ui.Get(Function() Ui.Main.Stripper("C:\A\a.exe /s")))
        Assert.Equal("C:\Program Files\A\a.exe", Ui.Get(Function() Ui.Main.Stripper("C:\Program Files\A\a.exe")))
    End Sub

    <Fact>
    Public Sub RunNowStartsTheCommandWithItsArguments()
        Dim script As String = Path.Combine(Ui.Temp, "run.sh")
        File.WriteAllText(script, "#!/bin/sh" & vbLf & "echo ""$*"" > """ & Ui.Temp & "/ran""" & vbLf)
        Process.Start("chmod", "+x " & script).WaitForExit()
        Ui.SetValue(Registry.CurrentUser, Ui.RunKey, "Runner", script & " hello")
        AddShortcut("runner.lnk", script, "from shortcut")
        Ui.Run(Sub() Ui.Main.ToolStripButton1.PerformClick())
        'With no row selected, nothing is run.
        Ui.Run(Sub() Ui.Main.RunProgramNowToolStripMenuItem.PerformClick())
        Threading.Thread.Sleep(1000)
        Assert.False(File.Exists(Ui.Temp & "/ran"))

        For Each entryAndArguments As String() In {({"Runner", "hello"}), ({"runner.lnk", "from shortcut"})}
            File.Delete(Ui.Temp & "/ran")
            Ui.SelectRow(AddressOf StartList, entryAndArguments(0))
            Ui.Run(Sub() Ui.Main.RunProgramNowToolStripMenuItem.PerformClick())

            Ui.WaitUntil(Function() File.Exists(Ui.Temp & "/ran") AndAlso File.ReadAllText(Ui.Temp & "/ran") = entryAndArguments(1) & vbLf)
        Next
    End Sub

    <Fact>
    Public Sub ProgramInfoShowsVersionInfoOrThatTheFileIsMissing()
        Dim program As String = GetType(Form1).Assembly.Location
        Ui.SetValue(Registry.CurrentUser, Ui.RunKey, "Present", """" & program & """ -x")
        Ui.SetValue(Registry.CurrentUser, Ui.RunKey, "Missing", "/nowhere/missing.exe -x")
        Ui.Run(Sub() Ui.Main.ToolStripButton1.PerformClick())

        Assert.Equal({program, "Description: StartupDefender"}, ProgramInfo("Present").Take(2))
        Assert.Equal({"/nowhere/missing.exe", "There was an error the file can not be found"}, ProgramInfo("Missing"))
    End Sub

    Private Shared Function ProgramInfo(ByVal entry As String) As String()
        Ui.SelectRow(AddressOf StartList, entry)
        Ui.Start(Sub() Ui.Main.ToolStripButton3.PerformClick())
        Dim dialog As ProgInfo = Ui.OpenForm(Of ProgInfo)()
        Return Ui.Get(Function()
                          Dim shown As String() = {dialog.Label1.Text, dialog.Label2.Text.Split({vbCrLf}, StringSplitOptions.None)(0)}
                          dialog.Close()
                          Return shown
                      End Function)
    End Function
End Class
