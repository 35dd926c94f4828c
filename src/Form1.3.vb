Imports System.Runtime.InteropServices
Imports System.text
Imports Microsoft.Win32
Imports Microsoft.VisualBasic
Imports System.Security.Cryptography
Imports IWshRuntimeLibrary
Imports System.ServiceProcess
Imports System.Security.Principal
Imports System.Management

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The string sizes 260 and 80 match the fixed arrays of the Win32 SHFILEINFO structure.
    ''' </summary>
    Private Structure SHFileInfo
        Public hIcon As IntPtr
        Public iIcon As Integer
        Public dwAttributes As Integer
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=260)> Public szDisplayName As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=80)> Public szTypeName As String
    End Structure
    ''' <summary>
    ''' Writes every row as one line of fields, each followed by ";". Example: item "App" with
    ''' column 1 "C:\a.exe" gives "App;C:\a.exe;".
    ''' </summary>
    Public Sub SaveList(ByRef lvwView As ListView, ByVal sFileName As String)
        Dim i As Integer, intHdl As Integer, lngMax As Long, strData As String
        MsgBox("")
        intHdl = FreeFile()
        ' While Loading is set, nothing is written, so the file is not overwritten while the list
        ' is being filled.
        If Loading Then
            Exit Sub
        End If
        lngMax = lvwView.Columns.Count - 1
        ' Column 1 is always written, even when the view has fewer than two columns.
        If lngMax < 1 Then
            lngMax = 1
        End If
        FileOpen(intHdl, sFileName, OpenMode.Output)
        For j = 0 To lvwView.Items.Count - 1
            strData = lvwView.Items(j).Text & ";"
            For i = 1 To lngMax
                strData = strData & lvwView.Items(j).SubItems(i).Text & ";"
            Next
            ' Print adds no line break of its own, so vbCrLf ends each row.
            Print(intHdl, strData & vbCrLf)
            strData = ""
        Next
        FileClose(intHdl)
    End Sub
    Private Sub ToolStripButton9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton9.Click
        ' The name is appended straight to the executable path, so "C:\x\app.exe" gives
        ' "C:\x\app.exelist.se". Loading reads the same path.
        SaveList(startList, Application.ExecutablePath & "list.se")
    End Sub

    Private Sub ToolStripButton10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton10.Click
        LoadBasic(startList, Application.ExecutablePath & "list.se")
    End Sub
    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        ' Column 4 of the selected process row holds the process id.
        If Trim(ListW.Items(ProcSelIndex).SubItems(4).Text) = "" Then
            MsgBox("You need to select a process in the process list first", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Try
            Dim p As Process = Process.GetProcessById(CInt(ListW.Items(ProcSelIndex).SubItems(4).Text))


            ' The combo box index is cast directly, so its item order must match BanType.
            add_ban(p.ProcessName, CType(ComboBox1.SelectedIndex, BanType))
        Catch ex As Exception
            MsgBox("l")

        End Try
    End Sub
    ''' <summary>
    ''' Values are the combo box indices: 0 asks the main window to close, 1 kills the process.
    ''' </summary>
    Private Enum BanType
        CloseMainWindow = 0
        Kill = 1
    End Enum
    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        If Ban_list.SelectedItems.Count > 0 Then
            Dim item As ListViewItem
            For Each item In Ban_list.SelectedItems
                ' Each ban row's Tag holds the key that remove_ban expects.
                remove_ban(CStr(item.Tag))
            Next
        End If
    End Sub
    Private Sub TabPage2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabPage2.Click

    End Sub

    Private Sub TabPage2_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabPage2.GotFocus
        LoadProcesses()
    End Sub
    <StructLayout(LayoutKind.Sequential)> Private Class SHELLEXECUTEINFO
        Public cbSize As Integer
        Public fMask As Integer
        Public hwnd As Integer
        <MarshalAs(UnmanagedType.LPWStr), VBFixedString(255)> Public lpVerb As String = ""
        <MarshalAs(UnmanagedType.LPWStr), VBFixedString(255)> Public lpFile As String = ""
        <MarshalAs(UnmanagedType.LPWStr), VBFixedString(255)> Public lpParameters As String = ""
        <MarshalAs(UnmanagedType.LPWStr), VBFixedString(255)> Public lpDirectory As String = ""
        Public nShow As Integer
        Public hInstApp As Integer
        Public lpIDList As Integer
        Public lpClass As String
        Public hkeyClass As Integer
        Public dwHotKey As Integer
        Public hIcon As Integer
        Public hProcess As Integer
    End Class


    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Try
            For Each item As ListViewItem In Ban_list.Items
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

End Class
