Imports Microsoft.Win32
Imports System.Management
Imports System.IO
Imports System.Security

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every WithEvents control field is Nothing until InitializeComponent runs, so no control may
    ''' be touched before this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components is only created once the designer adds a component, so it may be Nothing. It
        ' is disposed only on an explicit Dispose, not during finalization.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form must always be disposed, even when there is no component list, so this
        ' call stays outside the If.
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
    ''' Auto picks the Unicode entry point on current Windows. psfi is ByRef so the call can fill
    ''' the structure, and cbFileInfo must be the marshalled size of SHFileInfo. When SHGFI_ICON is
    ''' requested, the icon handle placed in the structure belongs to the caller.
    ''' </summary>
    Private Declare Auto Function SHGetFileInfo Lib "shell32.dll" (ByVal pszPath As String, _
                                          ByVal dwFileAttributes As Integer, _
                                          ByRef psfi As SHFileInfo, _
                                          ByVal cbFileInfo As Integer, _
                                          ByVal uFlags As Integer) As IntPtr


    ''' <summary>
    ''' The Integer result carries a Win32 BOOL, so zero means the launch failed.
    ''' </summary>
    Private Declare Auto Function ShellExecuteEX Lib "shell32.dll" Alias "ShellExecuteEx" ( _
      ByVal SEI As SHELLEXECUTEINFO) As Integer

    ''' <summary>
    ''' A RegistryKey holds an open handle, so whoever opens one into this field must close it
    ''' before replacing it.
    ''' </summary>
    Private RootKey As Microsoft.Win32.RegistryKey
    Dim strPath As String

    Public GoogleItem As String
    Public RegString As String
    Public RegVal As String
    Public Displayicon As String
    Public Loading As Boolean
    Public SelIndex As Integer
    Public PassList As ListView
    Public PassIndex As Integer
    Public ProcSelIndex As Integer
    Public ServSelIndex As Integer
    Public FolderIndex As Integer
    Public FolFocus As Boolean
    Public NewEntry As Boolean
    Public EditEntry As Boolean
    Public StartupType As String
    Public Registered As Boolean
    Public Monitoring As Boolean
    Public SChanged As Boolean
    Public ChangedMessage As String
    Public ChangedFile As String
    Public MouseClicked As Boolean
    Public MonitorWinShow As Boolean
    Public MainfrmShowTaskbar As Boolean
    Public FileDirectory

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
    ''' <summary>
    ''' Size flags are OR'ed with SHGFI_ICON. For example, SHGFI_ICON Or SHGFI_SMALLICON gives
    ''' &amp;H101 for a small icon.
    ''' </summary>
    Private Const SHGFI_SMALLICON = &H1
    ''' <summary>
    ''' Being zero, this flag adds no bits, so the large icon is what SHGetFileInfo returns whenever
    ''' SHGFI_SMALLICON is left out.
    ''' </summary>
    Private Const SHGFI_LARGEICON = 0 ' Large icon

    ''' <summary>
    ''' This path is built once, when the form is constructed, so the ban list file is always read
    ''' from the program's own folder, not the current directory.
    ''' </summary>
    Private banfile As String = Application.StartupPath & "\BanPrc.dat"
    ''' <summary>
    ''' Hashtable.Add throws on a duplicate key. Its default string comparison is case-sensitive, so
    ''' "App.exe" and "app.exe" are different keys unless names are normalised before use.
    ''' </summary>
    Private BanHash As New Hashtable()
    Public FileChanged As String
    Public LMorCU As String
    Public RegLoc As String

    ''' <summary>
    ''' This is the standard ShowWindow code for showing a window in its current size and position,
    ''' passed as the show command of a launch.
    ''' </summary>
    Const SW_SHOW = 5
    ''' <summary>
    ''' This is &amp;HC, which includes the ID-list bit. It lets a verb such as "properties" be
    ''' taken from the item's shell context menu instead of only its registered file actions.
    ''' </summary>
    Const SEE_MASK_INVOKEIDLIST As Integer = 12

    Private LWL As ListViewItem
#End Region

End Class
