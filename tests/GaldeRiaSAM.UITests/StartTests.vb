''' <summary>Log in (once with a wrong password) and the main window that opens.</summary>
<Collection("Programma")>
Public Class StartTests
    Implements IClassFixture(Of ProgramFixture)

    Private ReadOnly _program As ProgramFixture

    Public Sub New(ByVal program As ProgramFixture)
        _program = program
    End Sub

    <Fact>
    Public Sub LogsInAfterAWrongPasswordAndOpensTheMainWindow()
        Dim login = _program.Start()
        _program.SignIn(login, "beheer", "fout")
        Assert.Contains("Aanmeldingsgegevens niet correct", _program.AnswerMessage())
        _program.SignIn(login, "Beheer", "welkom")
        Dim main = _program.WaitFor(Of Galderia.SAM.Win.WinApp.FormMain)()
        Assert.Contains("- test, Bea Beheer", _program.OnUi(main, Function() main.Text))
        Assert.Equal(2, Galderia.SAM.Win.WinApp.Main.SAMConfig.CurrentUser.Id)
        Assert.Equal(1, Galderia.SAM.Win.WinApp.Main.SAMConfig.CurrentOrganisation.Id)
        Assert.True(Galderia.SAM.Win.WinApp.Main.IsMemberOf("Configuration", 0))
        Dim navigator = ProgramFixture.Find(Of Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar)(main, "NavigatorBar")
        Assert.True(_program.OnUi(main, Function() navigator.Groups.Item("Management").Visible))
        Assert.False(_program.OnUi(main, Function() navigator.Groups.Item("Settings").Visible))
    End Sub

End Class
