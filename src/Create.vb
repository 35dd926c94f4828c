Imports System.Runtime.InteropServices

Public Class Create
  Private Declare Function SHFileOperation Lib "shell32.dll" Alias "SHFileOperationA" (ByRef lpFileOp As SHFILEOPSTRUCT) As Integer
  Private Declare Auto Function SHGetFileInfo Lib "shell32.dll" Alias "SHGetFileInfo" (ByVal pszPath As String, ByVal dwFileAttributes As Integer, ByRef psfi As Create.SHFILEINFO, ByVal cbFileInfo As Integer, ByVal uFlags As Integer) As IntPtr
  Const FO_DELETE As Integer = 3
  Const FOF_ALLOWUNDO As Integer = 64
  Private Structure SHFILEOPSTRUCT
    Public hwnd As Integer
    Public wFunc As Integer
    Public pFrom As String
    Public pTo As String
    Public fFlags As Short
    Public fAnyOperationsAborted As Boolean
    Public hNameMappings As Integer
    Public lpszProgressTitle As String
  End Structure
  Private Structure SHFILEINFO
    Public hIcon As IntPtr '  : the handle to the icon that has been loaded
    Public iIcon As Integer '   : the index of the icon image within the system image list
    Public dwAttributes As Integer 'file attributes
    <MarshalAs(UnmanagedType.ByValTStr, sizeconst:=Create.MAX_PATH)> Public szDisplayName As String
    <MarshalAs(UnmanagedType.ByValTStr, sizeconst:=80)> Public szTypeName As String
  End Structure
  Const SHGFI_ICON As Integer = &H100
  Const SHGFI_SMALLICON As Integer = &H1
  Const SHGFI_LARGEICON As Integer = &H0
  Const MAX_PATH As Integer = 260
  Dim strKeyAllUsers As String
  ''' <summary>
  ''' Each load clears the previous entry and selects the all-users Startup folder as the default
  ''' type.
  ''' </summary>
  Private Sub Create_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    TextBox5.Text = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", "Desktop", "") & "\"
    TextBox4.Text = ""
    TextBox6.Text = ""
    TextBox8.Text = ""
    imlLargeListView.Images.Clear()
    picIcon.Visible = False
    StartPlace.Items.Clear()
    StartPlace.Items.Add("Registry: HKEY_LOCAL_MACHINE\Run\")
    StartPlace.Items.Add("Registry: HKEY_LOCAL_MACHINE\RunOnce\")
    StartPlace.Items.Add("Registry: HKEY_CURRENT_USER\Run\")
    StartPlace.Items.Add("Registry: HKEY_CURRENT_USER\RunOnce\")
    StartPlace.Items.Add("Start menu: ALL USERS")
    StartPlace.Items.Add("Start menu: CURRENT USER")
    StartPlace.Text = "Start menu: ALL USERS"
  End Sub

  Private Sub TextBox5_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)
    If TextBox5.Text = "" Then Exit Sub
    ' An empty path stays empty; any other path gets exactly one trailing backslash.
    If Strings.Right(TextBox5.Text, 1) <> "\" Then TextBox5.Text = TextBox5.Text & "\"
  End Sub

  Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
    Try
      If Trim(TextBox4.Text) = "" Then
        MsgBox("You need to enter a target path for your new startup entry.", MsgBoxStyle.Exclamation)
        Exit Sub
      End If
      If Trim(TextBox6.Text) = "" Then
        MsgBox("You need to enter a name for your new startup entry.", MsgBoxStyle.Exclamation)
        Exit Sub
      End If

      Dim strCommonStartPath As Object, strCurrentUserStartPath As Object
      Dim wsh As New IWshRuntimeLibrary.WshShell
      Dim WshSC As IWshRuntimeLibrary.IWshShortcut

      ' If nothing is selected, SelectedItem is Nothing and ToString throws, which ends in the
      ' generic error message below.
      Dim SaveSelection As String = StartPlace.SelectedItem.ToString
      If SaveSelection = "Registry: HKEY_LOCAL_MACHINE\Run\" Then
        ' Registry entries store only the target path under the display name; the arguments box is
        ' used only for shortcuts.
        ModReg.SaveSettingString(Microsoft.Win32.Registry.LocalMachine, "SOFTWARE\Microsoft\Windows\CurrentVersion\Run", TextBox6.Text, TextBox4.Text, ModReg.SaveStringType.REG_SZ)
      ElseIf SaveSelection = "Registry: HKEY_LOCAL_MACHINE\RunOnce\" Then
        ModReg.SaveSettingString(Microsoft.Win32.Registry.LocalMachine, "SOFTWARE\Microsoft\Windows\CurrentVersion\RunOnce", TextBox6.Text, TextBox4.Text, ModReg.SaveStringType.REG_SZ)
      ElseIf SaveSelection = "Registry: HKEY_CURRENT_USER\Run\" Then
        ModReg.SaveSettingString(Microsoft.Win32.Registry.CurrentUser, "Software\Microsoft\Windows\CurrentVersion\Run", TextBox6.Text, TextBox4.Text, ModReg.SaveStringType.REG_SZ)
      ElseIf SaveSelection = "Registry: HKEY_CURRENT_USER\RunOnce\" Then
        ModReg.SaveSettingString(Microsoft.Win32.Registry.CurrentUser, "Software\Microsoft\Windows\CurrentVersion\RunOnce", TextBox6.Text, TextBox4.Text, ModReg.SaveStringType.REG_SZ)
      ElseIf SaveSelection = "Start menu: ALL USERS" Then
        If TextBox6.Text = "" Then
          Exit Sub
        Else
          ' The check is case-sensitive: "App.LNK" goes to the dot branch and becomes "App.lnk".
          If Strings.Right(TextBox6.Text, 4) <> ".lnk" Then
            If Strings.InStr(TextBox6.Text, ".") = 0 Then
              TextBox6.Text = TextBox6.Text & ".lnk"
            Else
              Dim strFileName As String
              ' Only the text before the first dot is kept, so "My.App.exe" becomes "My.lnk", not
              ' "My.App.lnk".
              strFileName = Strings.Left(TextBox6.Text, Strings.InStr(TextBox6.Text, ".") - 1)
              TextBox6.Text = strFileName & ".lnk"
            End If
          End If
        End If
        ' OpenSubKey returns Nothing when the key is missing, so the GetValue call throws and the
        ' Catch reports failure.
        strCommonStartPath = CStr(Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders").GetValue("Common Start Menu"))
        WshSC = wsh.CreateShortcut(strCommonStartPath & "\Programs\" & "Startup\" & TextBox6.Text)
        ' TextBox7 sits outside the client area and is filled only by Button5_Click, so a typed
        ' target path gives an empty icon location.
        WshSC.IconLocation = TextBox7.Text
        WshSC.TargetPath = TextBox4.Text
        WshSC.Arguments = TextBox8.Text
        WshSC.Save()
      ElseIf SaveSelection = "Start menu: CURRENT USER" Then
        If TextBox6.Text = "" Then
          Exit Sub
        Else
          If Strings.Right(TextBox6.Text, 4) <> ".lnk" Then
            If Strings.InStr(TextBox6.Text, ".") = 0 Then
              TextBox6.Text = TextBox6.Text & ".lnk"
            Else
              Dim strFileName As String
              strFileName = Strings.Left(TextBox6.Text, Strings.InStr(TextBox6.Text, ".") - 1)
              TextBox6.Text = strFileName & ".lnk"
            End If
          End If
        End If
        strCurrentUserStartPath = Environment.GetFolderPath(Environment.SpecialFolder.Startup)
        WshSC = wsh.CreateShortcut(strCurrentUserStartPath & "\" & TextBox6.Text)
        WshSC.IconLocation = TextBox7.Text
        WshSC.TargetPath = TextBox4.Text
        WshSC.Arguments = TextBox8.Text
        WshSC.Save()
      End If
      ' The lists are rebuilt only after a successful write; they are cleared first so Record*
      ' does not append duplicates.
      Form1.RefreshAll()
      Form1.ListView1.Items.Clear()
      Form1.ListView3.Items.Clear()
      Form1.RecordReg(Form1.ListView1)
      Form1.RecordStartMenu(Form1.ListView3)
      MsgBox("Startup entry was successfully created.", MsgBoxStyle.Information)
    Catch ex As Exception
      MsgBox("There was an error and the startup entry could not be created.", MsgBoxStyle.Exclamation)
    End Try
  End Sub

  Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
    TargetFileD.Filter = "Application Files|*.exe|All Files|*.*"
    TargetFileD.ShowDialog()
    If TargetFileD.FileName = "" Then Exit Sub
    Dim version As FileVersionInfo = _
    FileVersionInfo.GetVersionInfo(TargetFileD.FileName)
    imlLargeListView.Images.Clear()
    TextBox4.Text = TargetFileD.FileName
    ' Files without version info give an empty product name, which Button4_Click then rejects
    ' until a name is typed.
    TextBox6.Text = version.ProductName
    TextBox7.Text = TextBox4.Text
    AddImages(TargetFileD.FileName, False)
    ' Index 0 is the icon just added, because the list was cleared before AddImages.
    picIcon.Image = imlLargeListView.Images.Item(0)
    picIcon.Visible = True
  End Sub

  Private Sub AddImages(ByVal strFileName As String, ByVal IsFolder As Boolean)
    Dim hImg As IntPtr
    Dim shinfo As Create.SHFILEINFO
    shinfo = New Create.SHFILEINFO
    ' These buffers match the ByValTStr sizes of the structure: MAX_PATH (260) and 80 characters.
    shinfo.szDisplayName = New [String](CType(vbNullChar, Char), Create.MAX_PATH)
    shinfo.szTypeName = New [String](CType(vbNullChar, Char), 80)
    ' Without SHGFI_SMALLICON the shell returns the large icon, which fits the 32x32 image list.
    hImg = SHGetFileInfo(strFileName, 0, shinfo, System.Runtime.InteropServices.Marshal.SizeOf(shinfo), Create.SHGFI_ICON)
    Dim bmp As System.Drawing.Bitmap
    bmp = System.Drawing.Icon.FromHandle(shinfo.hIcon).ToBitmap()
    imlLargeListView.Images.Add(strFileName, bmp)
  End Sub

  Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
    picIcon.Visible = False
    Me.Close()
  End Sub
End Class
