Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports System.ServiceProcess
Imports System.Management
Imports Microsoft.Win32.SafeHandles
Imports System.Windows
Imports System.Windows.Forms

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Const SEE_MASK_INVOKEIDLIST As Integer = &HC

    ''' <summary>
    ''' Compares the baseline in ListView1 with the current entries in ListView2 and raises the
    ''' monitor window for each entry found only in ListView2. Timer1 is off for the whole run, so
    ''' no tick can start a second comparison while this one is showing windows.
    ''' </summary>
    Sub CompareReg()
        Dim i As Integer
        Dim k As Integer = 0

        Dim tmparray As New ArrayList
        Dim tmparray2 As New ArrayList
        Dim Count As Integer = 0


        Timer1.Enabled = False
        For i = 0 To ListView1.Items.Count - 1
            ' Each key is "hive;path;stripped value;name", for example
            ' "HKEY_CURRENT_USER\;Software\Microsoft\Windows\CurrentVersion\Run;<stripped
            ' value>;<name>". A change in any of the four parts makes an entry count as new. Both
            ' lists go through the same Stripper call so that only real differences show up.
            tmparray.Add(ListView1.Items(i).SubItems(3).Text & ";" & ListView1.Items(i).SubItems(2).Text & ";" & Stripper(ListView1.Items(i).SubItems(1).Text) & ";" & ListView1.Items(i).SubItems(0).Text)
        Next
        For k = 0 To ListView2.Items.Count - 1
            tmparray2.Add(ListView2.Items(k).SubItems(3).Text & ";" & ListView2.Items(k).SubItems(2).Text & ";" & Stripper(ListView2.Items(k).SubItems(1).Text) & ";" & ListView2.Items(k).SubItems(0).Text)
        Next

        For Each value As String In CompareArrays(tmparray, tmparray2)
            Dim icon As Icon = SystemIcons.WinLogo

            Dim j

            For j = 0 To ListBox1.Items.Count - 1

                ' When a ListBox1 entry contains tmp6, this entry is blocked at once and the
                ' method returns. Any other new entries from this pass wait for the next tick.
                If InStr(ListBox1.Items(j), tmp6) <> 0 Then
                    MonitorWin.RegBlock = True
                    RegLocationOnly(value.ToString)
                    MonitorWin.FileGoogle = tmp6
                    MonitorWin.Label2.Text = GetFileVersion(Stripper(tmp8)) & vbCr & vbCr & "Has attempted to attach itself to Windows startup"
                    ' If the icon cannot be extracted, the failure is swallowed so the alert still
                    ' appears, only without the program icon.
                    Try
                        icon = System.Drawing.Icon.ExtractAssociatedIcon(Stripper(tmp8))
                        ' The list is cleared first so that index 0 is always the icon just added.
                        imlLargeListView.Images.Clear()
                        imlLargeListView.Images.Add(tmp6, icon)
                        MonitorWin.ProgIcon.Image = imlLargeListView.Images(0)
                        MonitorWin.ProgIcon.Visible = True
                    Catch ex As Exception
                    End Try
                    MonitorWin.BlockIt()
                    ' The early exit skips the re-enable at the end, so the timer is restarted
                    ' here.
                    Timer1.Enabled = True
                    Exit Sub
                End If
            Next
            MonitorWin.RegBlock = True
            RegLocationOnly(value.ToString)
            MonitorWin.FileGoogle = tmp6
            MonitorWin.Label2.Text = GetFileVersion(Stripper(tmp8)) & vbCr & vbCr & "Has attempted to attach itself to Windows startup"

            Try
                icon = System.Drawing.Icon.ExtractAssociatedIcon(Stripper(tmp8))
                imlLargeListView.Images.Clear()

                imlLargeListView.Images.Add(tmp6, icon)
                MonitorWin.ProgIcon.Image = imlLargeListView.Images(0)
                MonitorWin.ProgIcon.Visible = True
            Catch ex As Exception
            End Try
            MonitorWin.Show()
        Next


        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Returns the items of Array2 that are missing from Array1, in Array2's order. Entries found
    ''' only in Array1 (removed ones) are ignored, and a duplicate in Array2 is returned once for
    ''' each copy. Contains is a linear search, so the cost grows with the product of the two sizes.
    ''' </summary>
    Private Function CompareArrays(ByVal Array1 As ArrayList, ByVal Array2 As ArrayList) As ArrayList
        Dim tmpArray As New ArrayList
        For Each v As String In Array2
            If Array1.Contains(v) = False Then
                tmpArray.Add(v)
            End If
        Next
        Return tmpArray
    End Function

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If Me.WindowState = FormWindowState.Minimized Then

        End If
        ' Each check runs before its comparison, and the registry pair runs before the Start Menu
        ' pair.
        RegCheck()
        CompareReg()

        StartMenuCheck()
        CompareStartMenu()
    End Sub


    'Loads registry keys to listviews.
    Public Sub UpdateRegList()
        Dim ctrx As Integer
        ListView1.Items.Clear()

        ' Fills the RootKey and strPath fields, which the calls right below depend on.
        GetRootKeyAndPath("My Computer\HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Run\", RootKey, strPath)
        Dim RegKey As Microsoft.Win32.RegistryKey = (RootKey.OpenSubKey(strPath, True))
        If Not RegKey Is Nothing Then
            Dim ValueNames() As String = RegKey.GetValueNames()
            RegKey.Close()
            For ctrx = 0 To ValueNames.GetUpperBound(0) 'For each value add on a new listview item 
                Dim obj As ListViewItem = ListView1.Items.Add(ValueNames(ctrx))
                Dim strvalue As New ListViewItem.ListViewSubItem

                strvalue.Text = GetSettingString(RootKey, strPath, ValueNames(ctrx), False)

                obj.SubItems.Add(strvalue)
                obj.SubItems.Add("Software\Microsoft\Windows\CurrentVersion\Run")
                ' This hive label is part of the compare key in CompareReg, so it must match the
                ' text used for the same location in ListView2.
                obj.SubItems.Add("HKEY_CURRENT_USER\")

            Next
        End If

        GetRootKeyAndPath("My Computer\HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\RunOnce\", RootKey, strPath)
        RegKey = RootKey.OpenSubKey(strPath, True)
        If Not RegKey Is Nothing Then
            Dim ValueNames() As String = RegKey.GetValueNames()
            RegKey.Close()
            For ctrx = 0 To ValueNames.GetUpperBound(0) 'For each value add on a new listview item 
                Dim obj As ListViewItem = ListView1.Items.Add(ValueNames(ctrx))
                Dim strvalue As New ListViewItem.ListViewSubItem

                strvalue.Text = GetSettingString(RootKey, strPath, ValueNames(ctrx), False)

                obj.SubItems.Add(strvalue)
                obj.SubItems.Add("Software\Microsoft\Windows\CurrentVersion\RunOnce")
                obj.SubItems.Add("HKEY_CURRENT_USER\")

            Next
        End If

        GetRootKeyAndPath("My Computer\HKEY_USERS\.DEFAULT\Software\Microsoft\Windows\CurrentVersion\Run\", RootKey, strPath)
        RegKey = RootKey.OpenSubKey(strPath, True)
        If Not RegKey Is Nothing Then
            Dim ValueNames() As String = RegKey.GetValueNames()
            RegKey.Close()
            For ctrx = 0 To ValueNames.GetUpperBound(0) 'For each value add on a new listview item 
                Dim obj As ListViewItem = ListView1.Items.Add(ValueNames(ctrx))
                Dim strvalue As New ListViewItem.ListViewSubItem

                strvalue.Text = GetSettingString(RootKey, strPath, ValueNames(ctrx), False)

                obj.SubItems.Add(strvalue)
                obj.SubItems.Add(".DEFAULT\Software\Microsoft\Windows\CurrentVersion\Run")
                ' This hive label is part of the compare key, so it must match the text used for
                ' this location in ListView2.
                obj.SubItems.Add("HKEY_USER\")

            Next
        End If

    End Sub
    'Shows stop icon and stops monitoring of startup locations.
    Private Sub ToolStripButton7_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click
        ' New Icon throws if stop.ico is not in the application folder.
        NotifyIcon1.Icon = New Icon(Application.StartupPath & "\stop.ico")
        NotifyIcon1.Text = "Monitoring of startup locations has stopped.."
        ToolStripStatusLabel1.Text = "Monitoring of startup locations has stopped..."
        Monitoring = False
        Timer1.Enabled = False

    End Sub
    'When right clicked on icon tray show the program like normal.
    Private Sub ShowStartupManagerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowStartupManagerToolStripMenuItem.Click
        ' Same sequence as NotifyIcon1_MouseDoubleClick, so keep the two in step. When not
        ' registered, the form stays disabled behind Splash.
        If Registered = False Then
            Me.Enabled = False
            Splash.Show()
        End If
        Me.Hide()
        Me.WindowState = FormWindowState.Minimized
        RefreshAll()
        Me.Show()
        Me.WindowState = FormWindowState.Normal
        Me.Focus()
    End Sub
    'Opens about windows
    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        AboutBox1.Show()
    End Sub
    'Opens the home page
    Private Sub CleanseUninstallerHomePageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CleanseUninstallerHomePageToolStripMenuItem.Click
        System.Diagnostics.Process.Start("http://www.vendor.example")
    End Sub
    'Loads help forum.
    Private Sub HelpForumToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpForumToolStripMenuItem.Click
        System.Diagnostics.Process.Start("http://www.vendor.example/forum/index.asp")
    End Sub
    'Loads regisration window
    Private Sub RegisterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RegisterToolStripMenuItem.Click
        Register.Show()
    End Sub
    'Loads program if double clicked on icon tray.
    Private Sub NotifyIcon1_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseDoubleClick
        If Registered = False Then
            Me.Enabled = False
            Splash.Show()
        End If
        Me.Hide()
        Me.WindowState = FormWindowState.Minimized
        RefreshAll()
        Me.Show()
        Me.WindowState = FormWindowState.Normal
        Me.Focus()
    End Sub
    'Loads icon of start and starts registry comparison and timer.(Monitoring of registry keys.)
    Private Sub StartMonitoringToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartMonitoringToolStripMenuItem.Click
        NotifyIcon1.Icon = New Icon(Application.StartupPath & "\start.ico")
        NotifyIcon1.Text = "Monitoring of startup locations.."
        ToolStripStatusLabel1.Text = "Monitoring startup locations..."
        Monitoring = True
        MonitorWin.RegBlock = False
        ListView1.Items.Clear()
        ListView3.Items.Clear()
        RecordReg(ListView1)
        RecordStartMenu(ListView3)
        Timer1.Enabled = True
    End Sub
    'Minimizes to tray if minimized.
    Private Sub Form1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Minimizing hides the form, leaving only the tray icon. The form is brought back by a
        ' double click on the icon or from its menu.
        If WindowState = FormWindowState.Minimized Then
            Me.Hide()
        End If
    End Sub


    'Google keys,processes and services
    Private Sub GoogleItToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GoogleItToolStripMenuItem.Click
        ' SelIndex must be a valid index into startList. An empty list throws here.
        GoogleIt(startList.Items(SelIndex).SubItems(0).Text)
    End Sub

    Private Sub Form1_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        If WindowState = FormWindowState.Minimized Then
            Me.Hide()
        End If
    End Sub

    Private Sub ProgramInfoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProgramInfoToolStripMenuItem.Click
        ProgInfo.ShowDialog()
    End Sub
    'Opens explorer at file location.
    Private Sub ExploreProgramLocationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExploreProgramLocationToolStripMenuItem.Click
        ' Any quotes are removed from the path and the whole path is wrapped in one pair, so a
        ' path with spaces stays one argument. For example, "C:\My App\a.exe" becomes
        ' /N,,/select,"C:\My App\a.exe".
        Dim psi As New ProcessStartInfo("explorer.exe", "/N,,/select,""" & Replace(CStr(FileDirectory), """", "") & """")
        psi.WindowStyle = ProcessWindowStyle.Maximized
        Process.Start(psi)
    End Sub
    'Opens file properties of file/folder path
    Public Shared Sub ShowPropertiesDialog(ByVal Path As String)
        If System.IO.File.Exists(Path) = True Or System.IO.Directory.Exists(Path) = True Then
            Dim info As New SHELLEXECUTEINFO
            ' cbSize must equal the marshalled size of the structure, or ShellExecuteEx rejects
            ' the call.
            info.cbSize = System.Runtime.InteropServices.Marshal.SizeOf(GetType(SHELLEXECUTEINFO))
            info.lpFile = Path
            info.nShow = 5
            ' The "Properties" verb comes from the shell context menu and not from a registered
            ' command, so it needs SEE_MASK_INVOKEIDLIST. nShow 5 is SW_SHOW.
            info.fMask = SEE_MASK_INVOKEIDLIST
            info.lpVerb = "Properties"
            ShellExecuteEX(info)
        Else
            MsgBox("There was an error the file can not be found", MsgBoxStyle.Exclamation)
        End If
    End Sub
    'Calles shell EX for propeties of file
    Private Sub OpenProgramPropertiesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenProgramPropertiesToolStripMenuItem.Click
        ShowPropertiesDialog(FileDirectory)
    End Sub

    'Loads processes
    Sub LoadProcesses()
        Me.Cursor = Cursors.WaitCursor
        Dim strMemUsage As String
        Dim p As Process
        Dim processes() As System.Diagnostics.Process = System.Diagnostics.Process.GetProcesses

        ListW.Visible = True
        ListW.Items.Clear()
        ListW.Columns.Clear()
        ListW.Columns.Add("Process Name", 100, HorizontalAlignment.Left)
        ListW.Columns.Add("Main Window Title", 200, HorizontalAlignment.Left)
        ListW.Columns.Add("Memory Used", 100, HorizontalAlignment.Right)
        ListW.Columns.Add("Responding", 80, HorizontalAlignment.Left)
        ListW.Columns.Add("ID", 70, HorizontalAlignment.Left)
        For Each p In processes

            LWL = ListW.Items.Add(p.ProcessName, 54)
            LWL.SubItems.Add(p.MainWindowTitle)
            ' The working set is shown in decimal units (1000, not 1024). For example, 2,500,000
            ' bytes shows as "2.5 MB" and 45,300 bytes as "45.3 KB".
            strMemUsage = p.WorkingSet64.ToString

            If strMemUsage <> "" Then
                If strMemUsage < 1000 Then
                    strMemUsage = Format(strMemUsage, "##.###")
                    strMemUsage = strMemUsage & " B"
                ElseIf strMemUsage > 1000 And strMemUsage < 100000 Then
                    strMemUsage = Format(strMemUsage / 1000, "###.##")
                    strMemUsage = strMemUsage & " KB"
                ElseIf strMemUsage > 100000 Then
                    strMemUsage = Format(strMemUsage / 1000000, "###.##")
                    strMemUsage = strMemUsage & " MB"
                End If
            End If

            LWL.Tag = p.ProcessName
            LWL.SubItems.Add(strMemUsage)
            LWL.SubItems.Add(p.Responding)
            ' Button1_Click reads the ID from column index 4 to find the process, so the column
            ' order must stay as added above.
            LWL.SubItems.Add(p.Id)
        Next
        Me.Cursor = Cursors.Default
    End Sub

    'Loads service controllers
    Public Sub LoadServices()
        Dim servicelist() As System.ServiceProcess.ServiceController
        Dim i As Integer = 1
        servicelist = System.ServiceProcess.ServiceController.GetServices
        ListView5.Visible = True
        ListView5.Visible = True
        ListView5.Items.Clear()
        ListView5.Columns.Clear()
        ListView5.Columns.Add("Service", 315, HorizontalAlignment.Left)
        ListView5.Columns.Add("Name", 175, HorizontalAlignment.Left)
        ListView5.Columns.Add("Status", 100, HorizontalAlignment.Left)
        ListView5.Columns.Add("Service Type", 250, HorizontalAlignment.Left)

        For i = 0 To servicelist.Length - 1
            Dim s As ServiceController = servicelist(i)
            LWL = ListView5.Items.Add(s.DisplayName, 83)

            Dim servStatus = LCase(s.Status.ToString)

            'Colors items according to status
            If servStatus = "stopped" Then
                LWL.ForeColor = Color.Red
            ElseIf servStatus = "running" Then
                LWL.ForeColor = Color.Green
            ElseIf servStatus = "paused" Then
                LWL.ForeColor = Color.Orange
            Else
                LWL.ForeColor = Color.Black
            End If

            LWL.SubItems.Add(s.ServiceName)
            LWL.SubItems.Add(s.Status.ToString)
            LWL.SubItems.Add(s.ServiceType.ToString)
            ' Stores the item's position in the GetServices array. No column header is added for
            ' it, so it stays hidden in Details view.
            LWL.SubItems.Add(i + 1)


        Next
        Me.Cursor = Cursors.Default
        ListView5.Update()

    End Sub


    Private Sub TabControl1_Selected(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlEventArgs) Handles TabControl1.Selected
        ' Both lists are rebuilt, with their columns cleared, every time tab 1 is selected.
        If e.TabPageIndex = 1 Then
            LoadProcesses()
            LoadServices()
        End If
    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim proc As Process
        Try
            ' GetProcessById throws if the process has already exited, and Kill throws if access
            ' is refused. Both cases end in the "Could not kill" message.
            proc = Process.GetProcessById(ListW.Items(ProcSelIndex).SubItems(4).Text)
            proc.Kill()
            MsgBox("Process has been killed", MsgBoxStyle.Information)
        Catch ex As Exception
            MsgBox("Could not kill process", MsgBoxStyle.Information)
        Finally
            proc = Nothing
        End Try
        ' The list is reloaded whether or not the kill worked, so an ended process drops out of
        ' it.
        LoadProcesses()
    End Sub

    Private Sub ListW_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListW.ColumnClick
        ' The sorter is Static so it keeps its direction between clicks. InvertSortOrder flips the
        ' direction on each click.
        Static ListW_ListviewItemSorter As ListviewItemSorterClass
        If ListW_ListviewItemSorter Is Nothing Then
            ListW_ListviewItemSorter = New ListviewItemSorterClass
            ' Cleared on first use so that the branch below assigns this sorter.
            ListW.ListViewItemSorter = Nothing
        End If

        ListW_ListviewItemSorter.CultureInfoName = "iv"

        ListW_ListviewItemSorter.Column = e.Column
        ListW_ListviewItemSorter.ColumnType = ListW_ListviewItemSorter.DetectColumnType(ListW, e.Column)
        ListW_ListviewItemSorter.CompareMethod = CompareMethod.Binary
        ListW_ListviewItemSorter.CompareFromLeftToDiff = False
        ListW_ListviewItemSorter.InvertSortOrder()

        ' The first click assigns the sorter, which sorts the list by itself. Later clicks re-sort
        ' with Sort.
        If (ListW.ListViewItemSorter Is Nothing) Then
            ListW.ListViewItemSorter = ListW_ListviewItemSorter
        Else
            ListW.Sort()
        End If
    End Sub
    'Stores the selected process name for googling.
    Private Sub ListW_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListW.MouseUp
        GoogleItem = ListW.Items(ProcSelIndex).SubItems(0).Text
    End Sub
    'Used for getting process index of selected item.
    Private Sub ListW_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListW.SelectedIndexChanged
        ' When the selection is cleared, no index is present and ProcSelIndex keeps its last
        ' value.
        If ListW.SelectedIndices.Count > 0 Then
            Dim SelItem As Object = ListW.SelectedIndices.Item(0)
            If SelItem >= 0 Then
                ProcSelIndex = CType(SelItem, Integer)
            End If
        End If
    End Sub

    'Starts service
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        ' Column 1 holds ServiceName, not DisplayName, because ServicesState matches it against
        ' the Win32_Service Name property.
        ServicesState("Start", ListView5.Items(ServSelIndex).SubItems(1).Text)
        Dim off = ServSelIndex
        LoadServices()
    End Sub

    'Pauses service
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ServicesState("Pause", ListView5.Items(ServSelIndex).SubItems(1).Text)
        Dim off = ServSelIndex
        LoadServices()
    End Sub

    'Resumes service
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ServicesState("Resume", ListView5.Items(ServSelIndex).SubItems(1).Text)
        Dim off = ServSelIndex
        LoadServices()
    End Sub

    'Stops service
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ServicesState("Stop", ListView5.Items(ServSelIndex).SubItems(1).Text)
        Dim off = ServSelIndex
        LoadServices()
    End Sub


    Public Function ServicesState(ByVal strState As String, ByVal strServiceName As String) As Boolean
        Dim state As Boolean = True

        ' DefaultPath is shared by the whole process, so setting it here also changes the
        ' namespace for any later ManagementClass or ManagementObject built without an explicit
        ' path.
        ManagementPath.DefaultPath = New ManagementPath(String.Format("\\{0}\root\CIMV2", Environment.MachineName))
        Dim servicegroup As ManagementClass = New ManagementClass("Win32_Service")
        Dim oneservice As ManagementObject
        Dim collection As ManagementObjectCollection = servicegroup.GetInstances()

        For Each oneservice In collection
            Try
                ' Only the first service whose name matches is acted on. An strState other than
                ' the four cases still stops the loop here without calling anything.
                If oneservice.Properties("Name").Value = strServiceName Then
                    Select Case strState
                        Case "Start"
                            oneservice.InvokeMethod("StartService", Nothing, Nothing)
                            Exit For
                        Case "Stop"
                            oneservice.InvokeMethod("StopService", Nothing, Nothing)
                            Exit For
                        Case "Pause"
                            oneservice.InvokeMethod("PauseService", Nothing, Nothing)
                            Exit For
                        Case "Resume"
                            oneservice.InvokeMethod("ResumeService", Nothing, Nothing)
                            Exit For
                    End Select
                    Exit For
                End If
            Catch
                MsgBox("Service could not change state.", MsgBoxStyle.OkOnly)
            End Try
        Next

    End Function
    Private Sub ListView5_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListView5.ColumnClick
        Static ListView5_ListviewItemSorter As ListviewItemSorterClass
        If ListView5_ListviewItemSorter Is Nothing Then
            ListView5_ListviewItemSorter = New ListviewItemSorterClass
            ListView5.ListViewItemSorter = Nothing
        End If

        ListView5_ListviewItemSorter.CultureInfoName = "iv"

        ListView5_ListviewItemSorter.Column = e.Column
        ListView5_ListviewItemSorter.ColumnType = ListView5_ListviewItemSorter.DetectColumnType(ListView5, e.Column)
        ListView5_ListviewItemSorter.CompareFromLeftToDiff = False
        ListView5_ListviewItemSorter.InvertSortOrder()

        If (ListView5.ListViewItemSorter Is Nothing) Then
            ListView5.ListViewItemSorter = ListView5_ListviewItemSorter
        Else
            ListView5.Sort()
        End If
    End Sub

    Private Sub ListView5_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView5.MouseUp
        GoogleItem = ListView5.Items(ServSelIndex).SubItems(0).Text
    End Sub

    Private Sub ListView5_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView5.SelectedIndexChanged
        ' When the selection is cleared, ServSelIndex keeps its last value.
        If ListView5.SelectedIndices.Count > 0 Then
            Dim SelItem As Object = ListView5.SelectedIndices.Item(0)
            If SelItem >= 0 Then
                ServSelIndex = CType(SelItem, Integer)
            End If
        End If
    End Sub

    Private Sub HelpToolStripMenuItem_ButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpToolStripMenuItem.ButtonClick
        AboutBox1.Show()
    End Sub

    'Loads sheild create wizard
    Private Sub ToolStripButton8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton8.Click
        Create.ShowDialog()
    End Sub
    'Load startlists unknown file
    Sub LoadBasic(ByRef lvwView As ListView, ByVal sFileName As String)
        Dim i As Integer
        Dim fileNo As Integer = FreeFile()

        Dim fileCount As Integer = 0
        Dim allTxt As String
        Try
            ' Prepare.
            With lvwView
                .View = View.Details
                .Items.Clear()
                .BeginUpdate()

                ' Read file.
                FileOpen(fileNo, sFileName, OpenMode.Input)
                While Not EOF(fileNo)
                    ' Input stops at commas as well as at line ends, so a line containing a comma
                    ' is read as several records.
                    Input(fileNo, allTxt)

                    Dim itmx As Object = Split(allTxt, ";") ' Or use another delimeter like a comma or a tab.
                    .Items.Add(itmx(0))
                    For i = 1 To .Columns.Count - 1
                        ' Items(fileCount) matches the new row only because the list was cleared
                        ' at the start.
                        .Items(fileCount).SubItems.Add(itmx(i))
                    Next i

                    .Items(fileCount).ImageIndex = 2

                    fileCount += 1

                End While

                ' Return.
                .EndUpdate()
            End With
            FileClose(fileNo)


        Catch ex As Exception
            MessageBox.Show("Error loading file", "File Error", MessageBoxButtons.OK)
        Finally
            ' Cleanup.
            FileClose(fileNo)
        End Try

    End Sub

End Class
