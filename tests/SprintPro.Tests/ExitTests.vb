Imports System.IO
Imports System.Xml.Linq
Imports Renriren.Controls
Imports Xunit

Public Class ExitTests

    Private Shared ReadOnly LogsFolder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Renriren", "Logs")

    Private Shared Function TidyUpRecord() As String
        Return XDocument.Load(SettingsFile).Root.Element("Settings").Element("TidyUp").Value
    End Function

    Private Shared Function NewestLog() As String
        Return New DirectoryInfo(LogsFolder).GetFiles("*.log").OrderBy(Function(f) f.LastWriteTime).Last().FullName
    End Function

    ' What follows runs inside the program's domain, through ProgramHost.Evaluate.

    Private Shared Function ChooseFileCloseLater() As Object
        ChooseLater(MenuPanel.MenuButtonType.File_Close)
        Return True
    End Function

    Private Shared Function ClosingText() As Object
        Return AppGlobals.LoadStr("Closing")
    End Function

    Private Shared Function SendSupportLog() As Object
        AppGlobals.SendSupportLogEmail(False)
        Return True
    End Function

    ''' <summary>
    ''' While the program runs the record says it has not closed cleanly, so a crash is seen at
    ''' the next start; File, Close tidies up, logs its closing and records the clean exit.
    ''' </summary>
    <Fact>
    Public Sub FileCloseTidiesUpAndRecordsACleanExit()
        Using program As New ProgramHost()
            Assert.Equal("False", TidyUpRecord())
            Dim closing = program.Evaluate(AddressOf ClosingText)
            program.Evaluate(AddressOf ChooseFileCloseLater)
            Assert.True(WaitFor(Function() TidyUpRecord() = "True", 30))
            Assert.Equal(closing, File.ReadAllLines(NewestLog()).Last(Function(l) l.Length > 0))
        End Using
    End Sub

    ''' <summary>
    ''' After an unclean exit the program offers to send the newest log by mail; with no mail
    ''' program to hand it to (as under Mono here), the program goes on.
    ''' </summary>
    <Fact>
    Public Sub SendingTheSupportLogWithNoMailProgramLeavesTheProgramRunning()
        Using program As New ProgramHost()
            Assert.Equal(True, program.Evaluate(AddressOf SendSupportLog))
            Assert.Equal("pgHome", program.Evaluate(AddressOf ProgramHost.ActivePageName))
        End Using
    End Sub

End Class
