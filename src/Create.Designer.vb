<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Create
    Inherits System.Windows.Forms.Form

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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container
    Me.picIcon = New System.Windows.Forms.PictureBox
    Me.Button5 = New System.Windows.Forms.Button
    Me.TextBox8 = New System.Windows.Forms.TextBox
    Me.Label8 = New System.Windows.Forms.Label
    Me.TextBox4 = New System.Windows.Forms.TextBox
    Me.Label4 = New System.Windows.Forms.Label
    Me.Label6 = New System.Windows.Forms.Label
    Me.TextBox6 = New System.Windows.Forms.TextBox
    Me.Button4 = New System.Windows.Forms.Button
    Me.TargetFileD = New System.Windows.Forms.OpenFileDialog
    Me.Label1 = New System.Windows.Forms.Label
    Me.StartPlace = New System.Windows.Forms.ComboBox
    Me.imlLargeListView = New System.Windows.Forms.ImageList(Me.components)
    Me.TextBox7 = New System.Windows.Forms.TextBox
    Me.TextBox5 = New System.Windows.Forms.TextBox
    Me.Button1 = New System.Windows.Forms.Button
    CType(Me.picIcon, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'picIcon
    '
    Me.picIcon.Location = New System.Drawing.Point(22, 197)
    Me.picIcon.Name = "picIcon"
    Me.picIcon.Size = New System.Drawing.Size(32, 32)
    Me.picIcon.TabIndex = 18
    Me.picIcon.TabStop = False
    '
    'Button5
    '
    Me.Button5.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.Button5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Button5.Location = New System.Drawing.Point(197, 121)
    Me.Button5.Name = "Button5"
    Me.Button5.Size = New System.Drawing.Size(53, 21)
    Me.Button5.TabIndex = 17
    Me.Button5.Text = "Browse"
    Me.Button5.UseVisualStyleBackColor = True
    '
    'TextBox8
    '
    Me.TextBox8.Location = New System.Drawing.Point(15, 171)
    Me.TextBox8.Name = "TextBox8"
    Me.TextBox8.Size = New System.Drawing.Size(235, 20)
    Me.TextBox8.TabIndex = 16
    '
    'Label8
    '
    Me.Label8.AutoSize = True
    Me.Label8.Location = New System.Drawing.Point(12, 155)
    Me.Label8.Name = "Label8"
    Me.Label8.Size = New System.Drawing.Size(60, 13)
    Me.Label8.TabIndex = 15
    Me.Label8.Text = "Arguments:"
    '
    'TextBox4
    '
    Me.TextBox4.Location = New System.Drawing.Point(15, 122)
    Me.TextBox4.Name = "TextBox4"
    Me.TextBox4.Size = New System.Drawing.Size(176, 20)
    Me.TextBox4.TabIndex = 12
    Me.TextBox4.Text = "C:\Windows\Notepad.exe"
    '
    'Label4
    '
    Me.Label4.AutoSize = True
    Me.Label4.Location = New System.Drawing.Point(12, 106)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(85, 13)
    Me.Label4.TabIndex = 11
    Me.Label4.Text = "Target File Path:"
    '
    'Label6
    '
    Me.Label6.AutoSize = True
    Me.Label6.Location = New System.Drawing.Point(12, 58)
    Me.Label6.Name = "Label6"
    Me.Label6.Size = New System.Drawing.Size(102, 13)
    Me.Label6.TabIndex = 7
    Me.Label6.Text = "Entry Display Name:"
    '
    'TextBox6
    '
    Me.TextBox6.Location = New System.Drawing.Point(15, 74)
    Me.TextBox6.Name = "TextBox6"
    Me.TextBox6.Size = New System.Drawing.Size(235, 20)
    Me.TextBox6.TabIndex = 6
    Me.TextBox6.Text = "FileShortcut.lnk"
    '
    'Button4
    '
    Me.Button4.Location = New System.Drawing.Point(69, 206)
    Me.Button4.Name = "Button4"
    Me.Button4.Size = New System.Drawing.Size(90, 23)
    Me.Button4.TabIndex = 5
    Me.Button4.Text = "Create Startup"
    Me.Button4.UseVisualStyleBackColor = True
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.BackColor = System.Drawing.Color.Transparent
    Me.Label1.Location = New System.Drawing.Point(12, 9)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(74, 13)
    Me.Label1.TabIndex = 29
    Me.Label1.Text = "Startup Type :"
    '
    'StartPlace
    '
    Me.StartPlace.FormattingEnabled = True
    Me.StartPlace.Location = New System.Drawing.Point(15, 25)
    Me.StartPlace.Name = "StartPlace"
    Me.StartPlace.Size = New System.Drawing.Size(235, 21)
    Me.StartPlace.TabIndex = 28
    '
    'imlLargeListView
    '
    Me.imlLargeListView.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
    Me.imlLargeListView.ImageSize = New System.Drawing.Size(32, 32)
    Me.imlLargeListView.TransparentColor = System.Drawing.Color.Transparent
    '
    'TextBox7
    '
    Me.TextBox7.Location = New System.Drawing.Point(162, 369)
    Me.TextBox7.Name = "TextBox7"
    Me.TextBox7.Size = New System.Drawing.Size(100, 20)
    Me.TextBox7.TabIndex = 30
    '
    'TextBox5
    '
    Me.TextBox5.Location = New System.Drawing.Point(162, 343)
    Me.TextBox5.Name = "TextBox5"
    Me.TextBox5.Size = New System.Drawing.Size(100, 20)
    Me.TextBox5.TabIndex = 31
    '
    'Button1
    '
    Me.Button1.Location = New System.Drawing.Point(165, 206)
    Me.Button1.Name = "Button1"
    Me.Button1.Size = New System.Drawing.Size(85, 23)
    Me.Button1.TabIndex = 32
    Me.Button1.Text = "Close"
    Me.Button1.UseVisualStyleBackColor = True
    '
    'Create
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(261, 236)
    Me.Controls.Add(Me.Button1)
    Me.Controls.Add(Me.TextBox5)
    Me.Controls.Add(Me.TextBox7)
    Me.Controls.Add(Me.picIcon)
    Me.Controls.Add(Me.Label1)
    Me.Controls.Add(Me.Button5)
    Me.Controls.Add(Me.StartPlace)
    Me.Controls.Add(Me.TextBox8)
    Me.Controls.Add(Me.Label8)
    Me.Controls.Add(Me.TextBox6)
    Me.Controls.Add(Me.Button4)
    Me.Controls.Add(Me.Label6)
    Me.Controls.Add(Me.TextBox4)
    Me.Controls.Add(Me.Label4)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
    Me.MaximizeBox = False
    Me.Name = "Create"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "Creating Auto Startup"
    CType(Me.picIcon, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
  Friend WithEvents Label4 As System.Windows.Forms.Label
  Friend WithEvents Label6 As System.Windows.Forms.Label
  Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
  Friend WithEvents Button4 As System.Windows.Forms.Button
  Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
  Friend WithEvents Label8 As System.Windows.Forms.Label
  Friend WithEvents Button5 As System.Windows.Forms.Button
  Friend WithEvents TargetFileD As System.Windows.Forms.OpenFileDialog
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents StartPlace As System.Windows.Forms.ComboBox
  Friend WithEvents picIcon As System.Windows.Forms.PictureBox
  Friend WithEvents imlLargeListView As System.Windows.Forms.ImageList
  Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
  Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
  Friend WithEvents Button1 As System.Windows.Forms.Button
End Class
