Imports Startup_Defender

Public Class HelpTests
    Public Sub New()
        Ui.Reset()
    End Sub

    <Fact>
    Public Sub AboutShowsTheProgramsVersion()
        Ui.Run(Sub() Ui.Main.AboutToolStripMenuItem.PerformClick())
        Dim about As AboutBox1 = Ui.OpenForm(Of AboutBox1)()

        Assert.Equal("Version " & GetType(Form1).Assembly.GetName().Version.ToString, Ui.Get(Function() about.Label2.Text))
    End Sub

    <Fact>
    Public Sub RegisterRefusesAKeyAndStaysUnregistered()
        Ui.Run(Sub() Ui.Main.RegisterToolStripMenuItem.PerformClick())
        Dim form As Register = Ui.OpenForm(Of Register)()
        Ui.Run(Sub()
                   form.TextBox1.Text = "A User"
                   form.TextBox2.Text = "ABCD-EFGH-1234"
               End Sub)

        Ui.Start(Sub() form.Button1.PerformClick())

        Assert.Equal("The registration key is not valid.", Ui.CloseMessage())
        Assert.False(Ui.Get(Function() Ui.Main.Registered))
    End Sub

    <Fact>
    Public Sub RestoringFromTheTrayUnregisteredShowsTheNoticeUntilContinue()
        Ui.Run(Sub() Ui.Main.ShowStartupManagerToolStripMenuItem.PerformClick())
        Dim notice As Splash = Ui.OpenForm(Of Splash)()
        Assert.False(Ui.Get(Function() Ui.Main.Enabled))

        Ui.Run(Sub() notice.Button1.PerformClick())

        Assert.True(Ui.Get(Function() Ui.Main.Enabled))
        Assert.False(Ui.IsOpen(Of Splash)())
    End Sub
End Class
