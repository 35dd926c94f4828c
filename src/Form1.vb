' A startup manager's main window. It lists what Windows starts from the Run and RunOnce registry
' keys and from the Startup folders, lets the user delete, run or inspect those entries, and lists
' processes and services so they can be killed, started or stopped. RecordReg and RecordStartMenu
' append rows to any ListView in one four-column layout: name, command, location and hive label.
' Monitoring records a baseline into ListView1 and ListView3, and each Timer1 tick records the
' current state into ListView2 and ListView4 and compares them. New entries pass through
' RegLocationOnly into shared fields before MonitorWin is filled in. Selection handlers store
' indexes, GoogleItem and ProgramPath, which the toolbar and menu handlers read later; bans live
' in BanHash, Ban_list and banfile together, and T_Ban enforces them.
Imports Microsoft.Win32
Imports System.Management
Imports System.IO
Imports System.Security
Imports System.Runtime.InteropServices
Imports System.ServiceProcess
Imports Microsoft.Win32.SafeHandles
Imports System.Windows
Imports System.Windows.Forms
Imports System.text
Imports Microsoft.VisualBasic
Imports System.Security.Cryptography
Imports IWshRuntimeLibrary
Imports System.Security.Principal

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents HelpForumToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RegisterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StartMonitoringToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ListView4 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader16 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader17 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader22 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader23 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ListView3 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader9 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader10 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader14 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader15 As System.Windows.Forms.ColumnHeader
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents ProgramInfoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenProgramPropertiesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExploreProgramLocationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents ListView5 As System.Windows.Forms.ListView
    Friend WithEvents ListW As System.Windows.Forms.ListView
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents ToolStripButton8 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton9 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton10 As System.Windows.Forms.ToolStripButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents Ban_list As System.Windows.Forms.ListView
    Friend WithEvents T_Ban As System.Windows.Forms.Timer
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button

#Region "Vars/imports/API"

    ''' <summary>
    ''' Declared Auto, so the platform picks the character set, and the ByValTStr fields of
    ''' SHFileInfo are marshalled in that same set.
    ''' </summary>
    Private Declare Auto Function SHGetFileInfo Lib "shell32.dll" (ByVal pszPath As String, _
                                          ByVal dwFileAttributes As Integer, _
                                          ByRef psfi As SHFileInfo, _
                                          ByVal cbFileInfo As Integer, _
                                          ByVal uFlags As Integer) As IntPtr


    ''' <summary>
    ''' SHELLEXECUTEINFO is a class, so passing it ByVal still hands the API a pointer to its
    ''' sequential layout, which is what ShellExecuteEx expects.
    ''' </summary>
    Private Declare Auto Function ShellExecuteEX Lib "shell32.dll" Alias "ShellExecuteEx" ( _
      ByVal SEI As SHELLEXECUTEINFO) As Integer

    ''' <summary>
    ''' Scratch outputs of GetRootKeyAndPath. UpdateRegList, RecordReg and RemoveEntry each
    ''' overwrite them and read them straight after the call, so they must not change between that
    ''' call and the reads that follow it.
    ''' </summary>
    Private RootKey As Microsoft.Win32.RegistryKey
    Dim strPath As String

    ''' <summary>
    ''' Set by the MouseUp handlers of startList, ListW and ListView5 to the first cell of the
    ''' selected row; the search handler reads it.
    ''' </summary>
    Public GoogleItem As String
    Public RegString As String
    Public RegVal As String
    Public Displayicon As String
    Public Loading As Boolean
    ''' <summary>
    ''' Row index in startList, kept by startList_SelectedIndexChanged; the delete, run and MouseUp
    ''' handlers read it.
    ''' </summary>
    Public SelIndex As Integer
    Public PassList As ListView
    Public PassIndex As Integer
    ''' <summary>
    ''' Row index in ListW, kept by ListW_SelectedIndexChanged; Button1, Button12 and ListW_MouseUp
    ''' read it.
    ''' </summary>
    Public ProcSelIndex As Integer
    ''' <summary>
    ''' Row index in ListView5, kept by ListView5_SelectedIndexChanged; the four service buttons and
    ''' ListView5_MouseUp read it.
    ''' </summary>
    Public ServSelIndex As Integer
    Public FolderIndex As Integer
    Public FolFocus As Boolean
    Public NewEntry As Boolean
    Public EditEntry As Boolean
    Public StartupType As String
    Public Registered As Boolean
    ''' <summary>
    ''' True between the start-monitoring and stop-monitoring handlers.
    ''' </summary>
    Public Monitoring As Boolean
    Public SChanged As Boolean
    Public ChangedMessage As String
    Public ChangedFile As String
    Public MouseClicked As Boolean
    Public MonitorWinShow As Boolean
    Public MainfrmShowTaskbar As Boolean
    ''' <summary>
    ''' Untyped. startList_SelectedIndexChanged sets it to the stripped program path, and the
    ''' explore and properties handlers convert it back to a String.
    ''' </summary>
    Public ProgramPath

    Dim sysFileWin As String
    Dim sysFileDrive As String

    Dim fileName As String ' stores the file name to be read
    Dim fileNum As Integer ' file handle
    Dim aLine As String ' stores line of the file when read in

    Dim stPathAndFileName As String  'receives data from backup folder
    Dim stText As String  'receives data from recovery
    Dim stNextLineOfText As String

    '*********************************************
    ' Following consts Is For SHGetFileInfo usage
    '*********************************************
    Private Const SHGFI_ICON = &H100
    Private Const SHGFI_SMALLICON = &H1
    Private Const SHGFI_LARGEICON = 0 ' Large icon

    ''' <summary>
    ''' The ban list file sits beside the executable. Each line holds a process name, a semicolon
    ''' and a BanType number.
    ''' </summary>
    Private banfile As String = Application.StartupPath & "\BanPrc.dat"
    ''' <summary>
    ''' Maps a process name to its BanType. Hashtable compares string keys with ordinal,
    ''' case-sensitive equality, so a name must match Process.ProcessName exactly.
    ''' </summary>
    Private BanHash As New Hashtable()
    Public FileChanged As String
    ''' <summary>
    ''' LMorCU and RegLoc are filled by RegLocationOnly from a compare key, together with EntryName,
    ''' EntryCommand and RegVal.
    ''' </summary>
    Public LMorCU As String
    Public RegLoc As String

    Const SW_SHOW = 5
    Const SEE_MASK_INVOKEIDLIST As Integer = 12

    ''' <summary>
    ''' Scratch reference to the row most recently added by LoadProcesses or LoadServices.
    ''' </summary>
    Private LWL As ListViewItem
#End Region

    ''' <summary>
    ''' Builds compare keys "hive;path;stripped command;name" from the baseline in ListView1 and the
    ''' current rows in ListView2, then handles each key found only in the current list. Only
    ''' additions count: a removed value never appears in the result, and a changed command counts
    ''' as a new key. ListView1 is not updated here, so an entry that stays in place is found again
    ''' on every tick until a new baseline is recorded. Timer1 is off while alerts are raised and
    ''' comes back on at both exits.
    ''' </summary>
    Sub CompareReg()
        Dim i As Integer
        Dim k As Integer = 0

        Dim tmparray As New ArrayList
        Dim tmparray2 As New ArrayList


        Timer1.Enabled = False
        For i = 0 To ListView1.Items.Count - 1
            ' Stripping the command makes a change of arguments alone produce the same key, so
            ' such a change is not reported.
            tmparray.Add(ListView1.Items(i).SubItems(3).Text & ";" & ListView1.Items(i).SubItems(2).Text & ";" & Stripper(ListView1.Items(i).SubItems(1).Text) & ";" & ListView1.Items(i).SubItems(0).Text)
        Next
        For k = 0 To ListView2.Items.Count - 1
            tmparray2.Add(ListView2.Items(k).SubItems(3).Text & ";" & ListView2.Items(k).SubItems(2).Text & ";" & Stripper(ListView2.Items(k).SubItems(1).Text) & ";" & ListView2.Items(k).SubItems(0).Text)
        Next

        For Each value As String In CompareArrays(tmparray, tmparray2)
            Dim icon As Icon = SystemIcons.WinLogo

            Dim j
            ' Fills EntryName, EntryCommand, LMorCU, RegLoc and RegVal, which the steps below and
            ' MonitorWin.BlockIt read.
            RegLocationOnly(value)

            ' ListBox1 items are compared with EntryName as strings, so the match is exact and
            ' case-sensitive.
            For j = 0 To ListBox1.Items.Count - 1

                ' When a ListBox1 entry is EntryName, this entry is blocked at once and the
                ' method returns. Any other new entries from this pass wait for the next tick.
                If ListBox1.Items(j) = EntryName Then
                    ' FileGoogle and the RegBlock flag are set before BlockIt is called, so
                    ' BlockIt sees the entry that was just parsed.
                    MonitorWin.RegBlock = True
                    MonitorWin.FileGoogle = EntryName
                    MonitorWin.Label2.Text = GetFileVersion(Stripper(EntryCommand)) & vbCr & vbCr & "Has attempted to attach itself to Windows startup"
                    Try
                        ' ExtractAssociatedIcon throws for a path that does not exist. The empty
                        ' Catch then leaves ProgIcon as it was.
                        icon = System.Drawing.Icon.ExtractAssociatedIcon(Stripper(EntryCommand))
                        ' The image list is cleared first, so index 0 is always this entry's icon.
                        imlLargeListView.Images.Clear()
                        imlLargeListView.Images.Add(EntryName, icon)
                        MonitorWin.ProgIcon.Image = imlLargeListView.Images(0)
                        MonitorWin.ProgIcon.Visible = True
                    Catch ex As Exception
                    End Try
                    MonitorWin.BlockIt()
                    Timer1.Enabled = True
                    Exit Sub
                End If
            Next
            ' This is not a blocked name, so MonitorWin is filled in and shown for the user to
            ' decide. RegBlock is True here, where CompareStartMenu sets it to False.
            MonitorWin.RegBlock = True
            MonitorWin.FileGoogle = EntryName
            MonitorWin.Label2.Text = GetFileVersion(Stripper(EntryCommand)) & vbCr & vbCr & "Has attempted to attach itself to Windows startup"

            Try
                icon = System.Drawing.Icon.ExtractAssociatedIcon(Stripper(EntryCommand))
                imlLargeListView.Images.Clear()

                imlLargeListView.Images.Add(EntryName, icon)
                MonitorWin.ProgIcon.Image = imlLargeListView.Images(0)
                MonitorWin.ProgIcon.Visible = True
            Catch ex As Exception
            End Try
            ' The same MonitorWin is filled in on each pass of the loop, so when one tick finds
            ' several new entries, the last one's text and icon are what stay on it.
            MonitorWin.Show()
        Next


        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Returns, in Array2's order, each element of Array2 that Array1 does not contain. Duplicates
    ''' in Array2 are all kept: {a,b} against {b,c,c} gives {c,c}. Contains is a linear search, so
    ''' the cost grows with the product of both lengths.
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
        ' Each Record step must run before its Compare step, because the Compare step reads the
        ' list that the Record step has just refilled.
        RegCheck()
        CompareReg()

        StartMenuCheck()
        CompareStartMenu()
    End Sub


    'Loads registry keys to listviews.
    Public Sub UpdateRegList()
        Dim ctrx As Integer
        ListView1.Items.Clear()

        GetRootKeyAndPath("My Computer\HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Run\", RootKey, strPath)
        Dim RegKey As Microsoft.Win32.RegistryKey = (RootKey.OpenSubKey(strPath, True))
        If Not RegKey Is Nothing Then
            Dim ValueNames() As String = RegKey.GetValueNames()
            RegKey.Close()
            ' An empty key gives an upper bound of -1, so the loop adds nothing.
            For ctrx = 0 To ValueNames.GetUpperBound(0) 'For each value add on a new listview item 
                Dim obj As ListViewItem = ListView1.Items.Add(ValueNames(ctrx))
                Dim strvalue As New ListViewItem.ListViewSubItem

                strvalue.Text = GetSettingString(RootKey, strPath, ValueNames(ctrx), False)

                obj.SubItems.Add(strvalue)
                obj.SubItems.Add("Software\Microsoft\Windows\CurrentVersion\Run")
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
                obj.SubItems.Add("HKEY_USER\")

            Next
        End If

    End Sub
    'Shows stop icon and stops monitoring of startup locations.
    Private Sub ToolStripButton7_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click, StopMonitoringToolStripMenuItem.Click
        ' The tray icon is loaded from stop.ico beside the executable, and New Icon throws if that
        ' file is absent. Only Timer1 stops here; T_Ban keeps enforcing bans.
        NotifyIcon1.Icon = New Icon(Application.StartupPath & "\stop.ico")
        NotifyIcon1.Text = "Monitoring of startup locations has stopped.."
        ToolStripStatusLabel1.Text = "Monitoring of startup locations has stopped..."
        Monitoring = False
        Timer1.Enabled = False

    End Sub
    'When right clicked on icon tray show the program like normal.
    Private Sub ShowStartupManagerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowStartupManagerToolStripMenuItem.Click
        ' When Registered is False, the main window is disabled and Splash is shown. The list is
        ' then reloaded while the window is hidden, and the window is restored afterwards.
        If Registered = False Then
            Me.Enabled = False
            Splash.Show()
        End If
        Me.Hide()
        ' Minimizing also runs Form1_Resize, which hides the window again.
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
        ' Same sequence as the tray menu's show command.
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
    Private Sub StartMonitoringToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartMonitoringToolStripMenuItem.Click, ToolStripButton6.Click
        ' The baselines must be recorded before Timer1 starts. Against an empty or stale ListView1
        ' and ListView3, the first tick would report every existing entry as new.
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
        ' Minimizing hides the window, so only the tray icon stays on screen.
        If WindowState = FormWindowState.Minimized Then
            Me.Hide()
        End If
    End Sub


    'Google keys,processes and services
    Private Sub GoogleItToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GoogleItToolStripMenuItem.Click, ToolStripButton5.Click
        ' GoogleItem is the name last clicked in the startup, processes or services list.
        GoogleIt(GoogleItem)
    End Sub

    ''' <summary>
    ''' Same rule as Form1_Resize, applied when the user finishes dragging a resize.
    ''' </summary>
    Private Sub Form1_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        If WindowState = FormWindowState.Minimized Then
            Me.Hide()
        End If
    End Sub

    Private Sub ProgramInfoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProgramInfoToolStripMenuItem.Click, ToolStripButton3.Click
        ProgInfo.ShowDialog()
    End Sub
    'Opens explorer at file location.
    Private Sub ExploreProgramLocationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExploreProgramLocationToolStripMenuItem.Click, ToolStripButton4.Click
        ' Quotes are removed from ProgramPath and one pair is put back around it. Explorer then
        ' opens a new window with that file selected.
        Dim psi As New ProcessStartInfo("explorer.exe", "/N,,/select,""" & Replace(CStr(ProgramPath), """", "") & """")
        psi.WindowStyle = ProcessWindowStyle.Maximized
        Process.Start(psi)
    End Sub
    'Opens file properties of file/folder path
    Public Shared Sub ShowPropertiesDialog(ByVal Path As String)
        ' Checking existence first shows a message instead of a shell call that fails without
        ' notice.
        If System.IO.File.Exists(Path) = True Or System.IO.Directory.Exists(Path) = True Then
            Dim info As New SHELLEXECUTEINFO
            ' The shell needs cbSize to equal the marshalled size of the structure.
            info.cbSize = System.Runtime.InteropServices.Marshal.SizeOf(GetType(SHELLEXECUTEINFO))
            info.lpFile = Path
            info.nShow = SW_SHOW
            ' The "Properties" verb comes from the shell context menu and not from a registered
            ' command, so it needs SEE_MASK_INVOKEIDLIST.
            info.fMask = SEE_MASK_INVOKEIDLIST
            info.lpVerb = "Properties"
            ShellExecuteEX(info)
        Else
            MsgBox("There was an error the file can not be found", MsgBoxStyle.Exclamation)
        End If
    End Sub
    'Calles shell EX for propeties of file
    Private Sub OpenProgramPropertiesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenProgramPropertiesToolStripMenuItem.Click
        ' ProgramPath is an Object, so it is converted to String when it is passed here.
        ShowPropertiesDialog(ProgramPath)
    End Sub

    'Loads processes
    Sub LoadProcesses()
        ' Rebuilds ListW on every call, columns included. The ID column, index 4, is what Button1
        ' and Button12 read back.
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
            ' The working set is kept as a string, and the numeric comparisons below convert it
            ' back to a number. Units step by 1000: 4096 falls in the KB branch and gives 4.1 KB,
            ' and 52428800 falls in the MB branch and gives 52.43 MB. A value of exactly 1000 or
            ' 100000 matches no branch and stays a raw byte count.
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
            ' Responding becomes the text True or False.
            LWL.SubItems.Add(p.Responding)
            LWL.SubItems.Add(p.Id)
        Next
        Me.Cursor = Cursors.Default
    End Sub

    'Loads service controllers
    Public Sub LoadServices()
        ' Rebuilds ListView5 on every call. Column 1 holds ServiceName, which ServicesState
        ' matches against the WMI Name property.
        Dim servicelist() As System.ServiceProcess.ServiceController
        Dim i As Integer = 1
        servicelist = System.ServiceProcess.ServiceController.GetServices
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

            ' The status is compared in lower case, and any status other than stopped, running or
            ' paused is drawn in black.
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
            LWL.SubItems.Add(i + 1)


        Next
        Me.Cursor = Cursors.Default
        ListView5.Update()

    End Sub


    ''' <summary>
    ''' Selecting the second tab reloads both the process and the service lists.
    ''' </summary>
    Private Sub TabControl1_Selected(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlEventArgs) Handles TabControl1.Selected
        If e.TabPageIndex = 1 Then
            LoadProcesses()
            LoadServices()
        End If
    End Sub


    ''' <summary>
    ''' Kills the process whose ID is in column 4 of the selected row, then reloads the list so that
    ''' row disappears. GetProcessById throws if the process has already exited, and Kill throws if
    ''' access is refused; both reach the message in Catch.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim proc As Process
        If ListW.SelectedIndices.Count = 0 Then Exit Sub
        Try
            proc = Process.GetProcessById(ListW.Items(ProcSelIndex).SubItems(4).Text)
            proc.Kill()
            MsgBox("Process has been killed", MsgBoxStyle.Information)
        Catch ex As Exception
            MsgBox("Could not kill process", MsgBoxStyle.Information)
        Finally
            proc = Nothing
        End Try
        LoadProcesses()
    End Sub

    ''' <summary>
    ''' The Static sorter lives across clicks and is reconfigured for the clicked column each time.
    ''' On the first click it is assigned to ListViewItemSorter, and that assignment sorts the list;
    ''' on later clicks Sort is called on the sorter already in place.
    ''' </summary>
    Private Sub ListW_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListW.ColumnClick
        Static ListW_ListviewItemSorter As ListviewItemSorterClass
        If ListW_ListviewItemSorter Is Nothing Then
            ListW_ListviewItemSorter = New ListviewItemSorterClass
            ListW.ListViewItemSorter = Nothing
        End If

        ListW_ListviewItemSorter.CultureInfoName = "iv"

        ListW_ListviewItemSorter.Column = e.Column
        ListW_ListviewItemSorter.ColumnType = ListW_ListviewItemSorter.DetectColumnType(ListW, e.Column)
        ListW_ListviewItemSorter.CompareMethod = CompareMethod.Binary
        ListW_ListviewItemSorter.CompareFromLeftToDiff = False
        ListW_ListviewItemSorter.InvertSortOrder()

        If (ListW.ListViewItemSorter Is Nothing) Then
            ListW.ListViewItemSorter = ListW_ListviewItemSorter
        Else
            ListW.Sort()
        End If
    End Sub
    'Stores the selected process name for googling.
    Private Sub ListW_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListW.MouseUp
        ' Relies on ProcSelIndex having already been updated by ListW_SelectedIndexChanged for the
        ' current selection.
        If ListW.SelectedIndices.Count > 0 Then GoogleItem = ListW.Items(ProcSelIndex).SubItems(0).Text
    End Sub
    'Used for getting process index of selected item.
    Private Sub ListW_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListW.SelectedIndexChanged
        ' With several rows selected, only the first selected index is kept.
        If ListW.SelectedIndices.Count > 0 Then
            Dim SelItem As Integer = ListW.SelectedIndices.Item(0)
            If SelItem >= 0 Then
                ProcSelIndex = SelItem
            End If
        End If
    End Sub

    'Starts service
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        ' Passes the ServiceName from column 1, not the display name, then reloads the list to
        ' show the new status.
        ServicesState("Start", ListView5.Items(ServSelIndex).SubItems(1).Text)
        LoadServices()
    End Sub

    'Pauses service
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ServicesState("Pause", ListView5.Items(ServSelIndex).SubItems(1).Text)
        LoadServices()
    End Sub

    'Resumes service
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ServicesState("Resume", ListView5.Items(ServSelIndex).SubItems(1).Text)
        LoadServices()
    End Sub

    'Stops service
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ServicesState("Stop", ListView5.Items(ServSelIndex).SubItems(1).Text)
        LoadServices()
    End Sub


    ''' <summary>
    ''' Lists every Win32_Service instance through WMI in root\CIMV2 on the local machine and
    ''' invokes the method for strState on the one whose Name matches. Setting
    ''' ManagementPath.DefaultPath changes the default namespace for every ManagementClass created
    ''' afterwards without a path. A strState that matches no Case still ends the loop at the
    ''' matching service, doing nothing.
    ''' </summary>
    Public Function ServicesState(ByVal strState As String, ByVal strServiceName As String) As Boolean
        Dim state As Boolean = True

        ManagementPath.DefaultPath = New ManagementPath(String.Format("\\{0}\root\CIMV2", Environment.MachineName))
        Dim servicegroup As ManagementClass = New ManagementClass("Win32_Service")
        Dim oneservice As ManagementObject
        Dim collection As ManagementObjectCollection = servicegroup.GetInstances()

        For Each oneservice In collection
            Try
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
                ' Any exception while reading or invoking on one instance shows this message, and
                ' the loop moves on to the next instance.
                MsgBox("Service could not change state.", MsgBoxStyle.OkOnly)
            End Try
        Next

    End Function
    ''' <summary>
    ''' Same sorter pattern as ListW_ColumnClick, kept separately for ListView5.
    ''' </summary>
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
        ' Searches use the service's display name from column 0.
        GoogleItem = ListView5.Items(ServSelIndex).SubItems(0).Text
    End Sub

    ''' <summary>
    ''' As with ListW, only the first selected index is kept.
    ''' </summary>
    Private Sub ListView5_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView5.SelectedIndexChanged
        If ListView5.SelectedIndices.Count > 0 Then
            Dim SelItem As Integer = ListView5.SelectedIndices.Item(0)
            If SelItem >= 0 Then
                ServSelIndex = SelItem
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
                    ' Each line is one row, commas included.
                    allTxt = LineInput(fileNo)

                    Dim itmx As Object = Split(allTxt, ";") ' Or use another delimeter like a comma or a tab.
                    .Items.Add(itmx(0))
                    ' Example with four columns: "A;C:\a.exe;Run;HKCU;" gives text A and three
                    ' subitems, and the fifth, empty field is ignored.
                    For i = 1 To .Columns.Count - 1
                        ' fileCount equals the index of the row just added, because the list was
                        ' cleared before reading.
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
            lvwView.EndUpdate()
            MessageBox.Show("Error loading file", "File Error", MessageBoxButtons.OK)
        Finally
            ' Cleanup.
            FileClose(fileNo)
        End Try

    End Sub


    ''' <summary>
    ''' Matches the Windows SHFILEINFO layout, with fixed buffers of 260 and 80 characters.
    ''' </summary>
    Private Structure SHFileInfo
        Public hIcon As IntPtr
        Public iIcon As Integer
        Public dwAttributes As Integer
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=260)> Public szDisplayName As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=80)> Public szTypeName As String
    End Structure
    ''' <summary>
    ''' Writes each row as its text and then each subitem, every cell followed by ";", one row per
    ''' line. A four-column view gives lines such as "A;cmd;path;hive;". At least subitem 1 is
    ''' always written, even when the view has fewer than two columns.
    ''' </summary>
    Public Sub SaveList(ByRef lvwView As ListView, ByVal sFileName As String)
        Dim i As Integer, intHdl As Integer, lngMax As Long, strData As String
        MsgBox("")
        intHdl = FreeFile()
        If Loading Then
            Exit Sub
        End If
        lngMax = lvwView.Columns.Count - 1
        If lngMax < 1 Then
            lngMax = 1
        End If
        FileOpen(intHdl, sFileName, OpenMode.Output)
        For j = 0 To lvwView.Items.Count - 1
            strData = lvwView.Items(j).Text & ";"
            For i = 1 To lngMax
                strData = strData & lvwView.Items(j).SubItems(i).Text & ";"
            Next
            ' Print adds no line break of its own, so vbCrLf ends the row.
            Print(intHdl, strData & vbCrLf)
            strData = ""
        Next
        FileClose(intHdl)
    End Sub
    Private Sub ToolStripButton9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton9.Click
        ' "list.se" is appended directly to the executable's full path, so the file sits beside
        ' the executable with a name that begins with the executable's file name.
        SaveList(startList, Application.ExecutablePath & "list.se")
    End Sub

    Private Sub ToolStripButton10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton10.Click
        LoadBasic(startList, Application.ExecutablePath & "list.se")
    End Sub
    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        ' The ID cell is checked for blank text before it is converted to an Integer.
        If ListW.SelectedIndices.Count = 0 OrElse Trim(ListW.Items(ProcSelIndex).SubItems(4).Text) = "" Then
            MsgBox("You need to select a process in the process list first", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Try
            Dim p As Process = Process.GetProcessById(CInt(ListW.Items(ProcSelIndex).SubItems(4).Text))


            ' ComboBox1's index is cast straight to BanType: 0 is CloseMainWindow and 1 is Kill.
            ' An index of -1 is not Kill, so T_Ban treats it like CloseMainWindow. A name that is
            ' already banned makes add_ban throw, and that ends in Catch.
            add_ban(p.ProcessName, CType(ComboBox1.SelectedIndex, BanType))
        Catch ex As Exception
            MsgBox("l")

        End Try
    End Sub
    ''' <summary>
    ''' Stored in banfile as its integer value.
    ''' </summary>
    Private Enum BanType
        CloseMainWindow = 0
        Kill = 1
    End Enum
    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        If Ban_list.SelectedItems.Count > 0 Then
            Dim item As ListViewItem
            ' The selected rows are copied first, because remove_ban removes rows from Ban_list,
            ' and enumerating SelectedItems while it changes would fail.
            For Each item In New ArrayList(Ban_list.SelectedItems)
                remove_ban(CStr(item.Tag))
            Next
        End If
    End Sub
    Private Sub TabPage2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabPage2.Click

    End Sub

    ''' <summary>
    ''' The process list is reloaded whenever the tab page itself receives focus.
    ''' </summary>
    Private Sub TabPage2_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabPage2.GotFocus
        LoadProcesses()
    End Sub
    ''' <summary>
    ''' Field order and types must match the Windows SHELLEXECUTEINFO structure, since the class is
    ''' marshalled field by field in sequence.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> Private Class SHELLEXECUTEINFO
        Public cbSize As Integer
        Public fMask As Integer
        Public hwnd As IntPtr
        <MarshalAs(UnmanagedType.LPWStr), VBFixedString(255)> Public lpVerb As String = ""
        <MarshalAs(UnmanagedType.LPWStr), VBFixedString(255)> Public lpFile As String = ""
        <MarshalAs(UnmanagedType.LPWStr), VBFixedString(255)> Public lpParameters As String = ""
        <MarshalAs(UnmanagedType.LPWStr), VBFixedString(255)> Public lpDirectory As String = ""
        Public nShow As Integer
        Public hInstApp As IntPtr
        Public lpIDList As IntPtr
        Public lpClass As String
        Public hkeyClass As IntPtr
        Public dwHotKey As Integer
        Public hIcon As IntPtr
        Public hProcess As IntPtr
    End Class


    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Try
            ' The rows are copied for the same reason as in Button13_Click.
            For Each item As ListViewItem In New ArrayList(Ban_list.Items)
                remove_ban(CStr(item.Tag))
            Next
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        LoadProcesses()
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        LoadServices()
    End Sub


    ''' <summary>
    ''' Fills startList, restores the bans, then runs the stop-monitoring handler so the program
    ''' starts with the stop icon and Timer1 off.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        RefreshAll()
        ' Each line of the ban list file is "process name;BanType".
        If File.Exists(banfile) Then
            ' ReadAllLines reads the whole file before the loop starts, so SaveBans can rewrite
            ' banfile after each add_ban without disturbing the reading. A repeated name or a line
            ' without ";" throws out of Load.
            For Each line As String In File.ReadAllLines(banfile)
                add_ban(Split(line, ";")(0), CType(CInt(Split(line, ";")(1)), BanType))
            Next
        End If
        ToolStripButton7_Click_1(sender, e)
    End Sub

    'Reloads the startup list from the registry and the Startup folders.
    Public Sub RefreshAll()
        ' The list is cleared first, because both Record methods only append rows.
        startList.Items.Clear()
        RecordReg(startList)
        RecordStartMenu(startList)
    End Sub

    ''' <summary>
    ''' Adds a row for each value of the registry places that Windows starts programs from, in
    ''' UpdateRegList's layout: the value name, the command, the key path without its hive and the
    ''' hive label. A missing key adds nothing.
    ''' </summary>
    Public Sub RecordReg(ByVal lvwView As ListView)
        ' Each entry is a hive label and a key path joined by ";".
        ' "HKEY_CURRENT_USER\;Software\Microsoft\Windows\CurrentVersion\Run" gives the label
        ' "HKEY_CURRENT_USER\" and the full path "My
        ' Computer\HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Run".
        For Each place As String In New String() {"HKEY_LOCAL_MACHINE\;Software\Microsoft\Windows\CurrentVersion\Run", _
                                                  "HKEY_LOCAL_MACHINE\;Software\Microsoft\Windows\CurrentVersion\RunOnce", _
                                                  "HKEY_CURRENT_USER\;Software\Microsoft\Windows\CurrentVersion\Run", _
                                                  "HKEY_CURRENT_USER\;Software\Microsoft\Windows\CurrentVersion\RunOnce", _
                                                  "HKEY_USER\;.DEFAULT\Software\Microsoft\Windows\CurrentVersion\Run"}
            Dim hive As String = Split(place, ";")(0)
            GetRootKeyAndPath("My Computer\" & Replace(place, ";", ""), RootKey, strPath)
            ' Opened read-only. Column 2 receives strPath as GetRootKeyAndPath produced it, and
            ' RemoveEntry later joins that column back onto the hive label.
            Dim RegKey As Microsoft.Win32.RegistryKey = RootKey.OpenSubKey(strPath)
            If Not RegKey Is Nothing Then
                For Each name As String In RegKey.GetValueNames()
                    Dim obj As ListViewItem = lvwView.Items.Add(name)
                    obj.SubItems.Add(GetSettingString(RootKey, strPath, name))
                    obj.SubItems.Add(strPath)
                    obj.SubItems.Add(hive)
                Next
                RegKey.Close()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Adds a row for each file in the all users' and the current user's Startup folders: the file
    ''' name, the command (a shortcut's target; with arguments, "target" arguments, quoted as a
    ''' registry command is), the folder and "Start menu". A folder that is unset or missing adds
    ''' nothing.
    ''' </summary>
    Public Sub RecordStartMenu(ByVal lvwView As ListView)
        ' The WshShell COM object is used only to read the target and arguments of .lnk files.
        Dim wsh As New WshShell
        ' The all-users folder comes from the Shell Folders key. If the key is missing, GetValue
        ' returns Nothing, which VB treats as equal to "", so no suffix is added and
        ' Directory.Exists turns it down.
        Dim folders() As String = {Registry.GetValue("HKEY_LOCAL_MACHINE\Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", "Common Start Menu", ""), _
                                   Environment.GetFolderPath(Environment.SpecialFolder.Startup)}
        ' A start-menu folder X becomes X\Programs\Startup.
        If folders(0) <> "" Then folders(0) = folders(0) & "\Programs\Startup"
        For Each folder As String In folders
            If Directory.Exists(folder) Then
                For Each strFile As String In Directory.GetFiles(folder)
                    Dim obj As ListViewItem = lvwView.Items.Add(Path.GetFileName(strFile))
                    ' The extension is lower-cased, so .LNK counts as a shortcut too. Any other
                    ' file is recorded with its own full path as the command.
                    If LCase(Path.GetExtension(strFile)) = ".lnk" Then
                        Dim shortcut As IWshShortcut = wsh.CreateShortcut(strFile)
                        ' The target is quoted only when there are arguments, so Stripper can
                        ' split them off: a target C:\T\t.exe with /m gives "C:\T\t.exe" /m.
                        obj.SubItems.Add(If(shortcut.Arguments = "", shortcut.TargetPath, """" & shortcut.TargetPath & """ " & shortcut.Arguments))
                    Else
                        obj.SubItems.Add(strFile)
                    End If
                    obj.SubItems.Add(folder)
                    obj.SubItems.Add("Start menu")
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Removes a startup entry where it lives: with IsRegistry the value Name under the hive label
    ''' Hive and the key Location, otherwise the file Name in the folder Location.
    ''' </summary>
    Public Sub RemoveEntry(ByVal IsRegistry As Boolean, ByVal Hive As String, ByVal Location As String, ByVal Name As String)
        ' Called by the delete handler with column 3 as Hive, column 2 as Location and the row
        ' text as Name. The hive label ends with "\", so joining it to Location forms the full key
        ' path. DeleteValue and File.Delete throw for an entry that has already gone.
        If IsRegistry Then
            GetRootKeyAndPath("My Computer\" & Hive & Location, RootKey, strPath)
            Dim RegKey As Microsoft.Win32.RegistryKey = RootKey.OpenSubKey(strPath, True)
            RegKey.DeleteValue(Name)
            RegKey.Close()
        Else
            File.Delete(Location & "\" & Name)
        End If
    End Sub

    ''' <summary>
    ''' Returns the program's path without quotes and arguments: "C:\Program Files\A\a.exe" -min
    ''' gives C:\Program Files\A\a.exe, and C:\A\a.exe /s gives C:\A\a.exe. An unquoted command is
    ''' cut after the first file extension that a space follows, so a bare path stays as it is.
    ''' </summary>
    Public Function Stripper(ByVal strCommand As String) As String
        ' For a quoted command, the second Split element is the text between the first two quotes.
        ' An unquoted path with spaces still works: C:\Program Files\a.exe /s gives C:\Program
        ' Files\a.exe, because ".exe" is the first extension followed by a space. An empty command
        ' returns "".
        If Strings.Left(strCommand, 1) = """" Then Return Split(strCommand, """")(1)
        ' The lazy .+? matches the shortest prefix that ends in a dot and two to four word
        ' characters with a space after them.
        Dim found As RegularExpressions.Match = RegularExpressions.Regex.Match(strCommand, "^.+?\.\w{2,4}(?= )")
        If found.Success Then Return found.Value
        Return strCommand
    End Function

    'The line that names a program in the monitor's alert: its file description, else its path.
    Public Function GetFileVersion(ByVal strPath As String) As String
        If File.Exists(strPath) Then
            ' A missing FileDescription counts as equal to "" in VB, so the path is returned
            ' instead.
            Dim description As String = FileVersionInfo.GetVersionInfo(strPath).FileDescription
            If description <> "" Then Return description
        End If
        Return strPath
    End Function

    'Opens a web search for the text in the default browser.
    Public Sub GoogleIt(ByVal strSearch As String)
        ' EscapeDataString keeps spaces and "&" in the text from breaking up the query.
        Process.Start("http://www.google.com/search?q=" & Uri.EscapeDataString(strSearch))
    End Sub

    Private Sub refreshit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles refreshit.Click, ToolStripButton1.Click
        RefreshAll()
    End Sub

    'Deletes the selected entry from its registry key or its Startup folder.
    Private Sub DeleteToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem1.Click, ToolStripButton2.Click
        ' Column 3 is "Start menu" for folder entries and a hive label for registry entries, and
        ' that picks the branch in RemoveEntry. The list is reloaded afterwards to show the
        ' removal.
        If startList.SelectedIndices.Count = 0 Then Exit Sub
        Dim item As ListViewItem = startList.Items(SelIndex)
        RemoveEntry(item.SubItems(3).Text <> "Start menu", item.SubItems(3).Text, item.SubItems(2).Text, item.Text)
        RefreshAll()
    End Sub

    'Starts the selected entry's program with its arguments.
    Private Sub RunProgramNowToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RunProgramNowToolStripMenuItem.Click
        If startList.SelectedIndices.Count = 0 Then Exit Sub
        Dim strCommand As String = startList.Items(SelIndex).SubItems(1).Text
        Dim strProgram As String = Stripper(strCommand)
        ' The arguments are whatever follows the program path, with leading quotes and spaces
        ' trimmed. For "C:\A\a.exe" -min the path starts at position 2 and is 10 long, so Mid
        ' starts at 12, giving " -min" behind a quote, which trims to -min. A bare path leaves no
        ' arguments.
        Process.Start(strProgram, Mid(strCommand, InStr(strCommand, strProgram) + Len(strProgram)).TrimStart(""""c, " "c))
    End Sub

    'Used for getting the index and the program path of the selected startup entry.
    Private Sub startList_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles startList.SelectedIndexChanged
        If startList.SelectedIndices.Count > 0 Then
            SelIndex = startList.SelectedIndices.Item(0)
            ' ProgramPath is what the explore and properties commands use.
            ProgramPath = Stripper(startList.Items(SelIndex).SubItems(1).Text)
        End If
    End Sub

    Private Sub startList_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles startList.MouseUp
        ' The first cell is the registry value name or the file name.
        If startList.SelectedIndices.Count > 0 Then GoogleItem = startList.Items(SelIndex).SubItems(0).Text
    End Sub

    'Hides the tray icon and closes the main window, which ends the program.
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        ' The tray icon is hidden first, so it does not stay in the tray after the window closes.
        NotifyIcon1.Visible = False
        Me.Close()
    End Sub

    'Records the registry places now, for CompareReg to compare with the baseline in ListView1.
    Sub RegCheck()
        ' Cleared first because RecordReg only appends rows.
        ListView2.Items.Clear()
        RecordReg(ListView2)
    End Sub

    'Records the Startup folders now, for CompareStartMenu to compare with the baseline in ListView3.
    Sub StartMenuCheck()
        ' Cleared first because RecordStartMenu only appends rows.
        ListView4.Items.Clear()
        RecordStartMenu(ListView4)
    End Sub

    ''' <summary>
    ''' CompareReg's comparison for the Startup folders: the baseline in ListView3 against the files
    ''' in ListView4. A blocked entry's file is deleted at once; any other new file is reported.
    ''' </summary>
    Sub CompareStartMenu()
        Timer1.Enabled = False
        For Each value As String In CompareArrays(StartupKeys(ListView3), StartupKeys(ListView4))
            ' RegBlock is False here and True in CompareReg. FileGoogle is set before the ListBox1
            ' check, so BlockIt sees this entry.
            MonitorWin.RegBlock = False
            RegLocationOnly(value)
            MonitorWin.FileGoogle = EntryName
            For j As Integer = 0 To ListBox1.Items.Count - 1
                ' A blocked name is passed to BlockIt at once, the method ends, and any other new
                ' files wait for the next tick.
                If ListBox1.Items(j) = EntryName Then
                    MonitorWin.BlockIt()
                    Timer1.Enabled = True
                    Exit Sub
                End If
            Next
            MonitorWin.Label2.Text = GetFileVersion(Stripper(EntryCommand)) & vbCr & vbCr & "Has attempted to attach itself to Windows startup"
            Try
                ' The icon is converted straight to a bitmap, without going through
                ' imlLargeListView as CompareReg does.
                MonitorWin.ProgIcon.Image = System.Drawing.Icon.ExtractAssociatedIcon(Stripper(EntryCommand)).ToBitmap()
                MonitorWin.ProgIcon.Visible = True
            Catch ex As Exception
            End Try
            MonitorWin.Show()
        Next
        Timer1.Enabled = True
    End Sub

    'The compare keys "hive;path;stripped command;name" of a list's rows, as CompareReg builds them.
    Private Function StartupKeys(ByVal lvwView As ListView) As ArrayList
        Dim keys As New ArrayList
        For Each item As ListViewItem In lvwView.Items
            keys.Add(item.SubItems(3).Text & ";" & item.SubItems(2).Text & ";" & Stripper(item.SubItems(1).Text) & ";" & item.Text)
        Next
        Return keys
    End Function

    ''' <summary>
    ''' Shared between RegLocationOnly and the two Compare methods. They always hold the entry
    ''' parsed most recently.
    ''' </summary>
    Dim EntryName As String
    Dim EntryCommand As String

    ''' <summary>
    ''' Splits a compare key "hive;path;command;name" into LMorCU, RegLoc, EntryCommand and the
    ''' name in EntryName and RegVal: the entry that the alert names and BlockIt removes.
    ''' </summary>
    Sub RegLocationOnly(ByVal strKey As String)
        ' The limit of 4 keeps a name that contains ";" whole: "a;b;c;d;e" gives the name "d;e".
        Dim parts() As String = Split(strKey, ";", 4)
        LMorCU = parts(0)
        RegLoc = parts(1)
        EntryCommand = parts(2)
        EntryName = parts(3)
        RegVal = parts(3)
    End Sub

    ''' <summary>
    ''' Bans a process by its name: a duplicate name throws. Its row's Tag is the key that
    ''' remove_ban takes, and the ban list is saved to banfile.
    ''' </summary>
    Private Sub add_ban(ByVal strName As String, ByVal Type As BanType)
        ' Hashtable.Add throws ArgumentException on a duplicate before any row is added, so
        ' BanHash and Ban_list stay in step.
        BanHash.Add(strName, Type)
        Dim item As ListViewItem = Ban_list.Items.Add(strName)
        item.SubItems.Add(Type.ToString)
        item.Tag = strName
        SaveBans()
    End Sub

    ''' <summary>
    ''' Removing a name that is absent leaves BanHash unchanged.
    ''' </summary>
    Private Sub remove_ban(ByVal strKey As String)
        BanHash.Remove(strKey)
        For Each item As ListViewItem In Ban_list.Items
            If CStr(item.Tag) = strKey Then
                item.Remove()
                ' The loop must stop after item.Remove, because it changes the collection being
                ' enumerated.
                Exit For
            End If
        Next
        SaveBans()
    End Sub

    'Writes the ban list to banfile, one "process name;BanType" a line.
    Private Sub SaveBans()
        ' A Hashtable has no insertion order, so the file's line order can differ from Ban_list's.
        ' An empty hash writes an empty file.
        Dim strData As String = ""
        For Each ban As DictionaryEntry In BanHash
            strData = strData & ban.Key & ";" & CInt(ban.Value) & vbCrLf
        Next
        File.WriteAllText(banfile, strData)
    End Sub

    'Asks each running banned process to close its main window, or kills it, by its BanType.
    Private Sub T_Ban_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles T_Ban.Tick
        ' Every tick scans all processes. ProcessName has no ".exe", and it must match the stored
        ' name exactly.
        For Each p As Process In Process.GetProcesses
            Try
                If BanHash.ContainsKey(p.ProcessName) Then
                    If BanHash(p.ProcessName) = BanType.Kill Then
                        ' Reading or ending another user's process can throw. The empty Catch lets
                        ' the scan go on to the remaining processes.
                        p.Kill()
                    Else
                        ' CloseMainWindow only asks a window to close. A process with no main
                        ' window keeps running.
                        p.CloseMainWindow()
                    End If
                End If
            Catch ex As Exception
            End Try
        Next
    End Sub
End Class
