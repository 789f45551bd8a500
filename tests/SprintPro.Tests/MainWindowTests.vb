Imports Xunit

Public Class MainWindowTests

    <Fact>
    Public Sub TheProgramStartsOnItsHomePage()
        Using program As New ProgramHost()
            Assert.Equal("pgHome", program.Evaluate(AddressOf ProgramHost.ActivePageName))
        End Using
    End Sub

End Class
