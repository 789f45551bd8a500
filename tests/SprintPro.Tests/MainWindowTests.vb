Imports System.Reflection
Imports Renriren.Controls
Imports Xunit

Public Class MainWindowTests

    <Fact>
    Public Sub TheProgramStartsOnItsHomePage()
        Using program As New ProgramHost()
            Assert.Equal("pgHome", program.Evaluate(AddressOf ProgramHost.ActivePageName))
        End Using
    End Sub

    Private Shared Function OpenFirstRun() As Object
        ChooseLater(MenuPanel.MenuButtonType.Help_FirstRun)
        Return True
    End Function

    Private Shared Function FirstRunOpen() As Object
        ' A dlgFirstRun form counts only once it is visible, so one that exists but is not yet
        ' shown does not end the wait.
        Return Application.OpenForms.OfType(Of dlgFirstRun)().Any(Function(f) f.Visible)
    End Function

    ''' <summary>
    ''' Each page of the wizard, by name, with the number of its labels that show no text.
    ''' </summary>
    Private Shared Function BlankLabelsPerPage() As Object
        Dim wizard = Application.OpenForms.OfType(Of dlgFirstRun)().First()
        ' Pages is a non-public instance field declared on WizardDialog, so it is read by
        ' reflection from the base type and cast to the sequence of pages.
        Dim pages = DirectCast(GetType(WizardDialog).GetField("Pages", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(wizard), IEnumerable(Of WizardPage))
        ' Each page becomes "name=count", counting labels from Descendants whose trimmed text is
        ' empty; a page with two blank labels gives "pgWelcome=2", and pages are joined by "|" in
        ' the field's order.
        Return String.Join("|", pages.Select(Function(p) p.Name & "=" & Descendants(p).OfType(Of System.Windows.Forms.Label)().Count(Function(l) l.Text.Trim() = "")))
    End Function

    <Fact>
    Public Sub EveryPageOfTheFirstRunWizardShowsItsText()
        WithProgram(
            Sub(program)
                program.Evaluate(AddressOf OpenFirstRun)
                ' The wizard is polled for rather than assumed open once Evaluate returns.
                Assert.True(WaitFor(Function() CBool(program.Evaluate(AddressOf FirstRunOpen)), 30))
                ' The expected string fixes the page order as well as every count being zero.
                Assert.Equal("pgWelcome=0|pgHowToRegister=0|pgHowToScan=0|pgHowToCreateSetup=0|pgHowToUseSidebar=0|pgHowToSummary=0|pgHowToConfigure=0|pgHowToCalibrate=0|pgHowToLogging=0|pgHowToReporting=0|pgFinish=0", program.Evaluate(AddressOf BlankLabelsPerPage))
            End Sub)
    End Sub

End Class
