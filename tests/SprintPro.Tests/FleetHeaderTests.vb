Imports Renriren.Controls
Imports Renriren.Device
Imports Xunit

Public Class FleetHeaderTests

    Private Const Port As String = "/dev/ttyUSB92"

    ' What follows runs inside the program's domain, through ProgramHost.Evaluate.

    ''' <summary>
    ''' The program's own scans look at Port alone.
    ''' </summary>
    Private Shared Function ScanPortOnly() As Object
        Renriren.Controls.AppGlobals.AppSettings.ScanAllPorts = False
        Renriren.Controls.AppGlobals.AppSettings.COMPorts.Clear()
        Renriren.Controls.AppGlobals.AppSettings.COMPorts.Add(Port)
        Return True
    End Function

    Private Shared Function ChooseFGAFleetLater() As Object
        ChooseLater(MenuPanel.MenuButtonType.Tools_FGAFleet)
        Return True
    End Function

    Private Shared Function ApplyHeadersLater() As Object
        Dim dialog = Application.OpenForms.OfType(Of dlgFGAFleet)().First()
        Find(Of Control)(dialog, "txtLineOne").Text = "ACME"
        Find(Of Control)(dialog, "txtLineTwo").Text = "Tel 01632 960777"
        Later(AddressOf Find(Of Renriren.Controls.Button)(dialog, "btnApply").PerformClick)
        Return True
    End Function

    ''' <summary>
    ''' Closes the message on top and gives back its text.
    ''' </summary>
    Private Shared Function AcknowledgeMessage() As Object
        Dim dialog = Application.OpenForms.OfType(Of MessageDialog)().Last()
        Dim text As String = Find(Of Control)(dialog, "lblMessage").Text
        dialog.DialogResult = DialogResult.OK
        Return text
    End Function

    Private Shared Function IncorrectPasswordText() As Object
        Return Renriren.Controls.AppGlobals.LoadStr("IncorrectPassword")
    End Function

    Private Shared Function FleetDialogEnabled() As Object
        Return Application.OpenForms.OfType(Of dlgFGAFleet)().First().Enabled
    End Function

    ''' <summary>
    ''' The stand-in's two header lines, registers 350..373, read afresh.
    ''' </summary>
    Private Shared Function InstrumentHeaders() As Object
        Dim dev = New DeviceFactory().GetDevice(Of SprintV)(Port, 1, 9600)
        dev.Read(350, 24)
        Dim bytes As Byte() = dev.MBComms.ResultBytes
        dev.ClosePort()
        Return New String() {Renriren.Device.AppGlobals.StringFromBytes(bytes, 0, 24, True), Renriren.Device.AppGlobals.StringFromBytes(bytes, 24, 24, True)}
    End Function

    ''' <summary>
    ''' As a user: Tools, FGA fleet, two header lines, Apply: the dialog finds the instrument on
    ''' its own scan and asks for its supervisor password; a wrong one writes nothing, the
    ''' instrument's own writes both lines to it. An instrument unplugged while its password is
    ''' asked gets a failed write.
    ''' </summary>
    <Fact>
    Public Sub TheFleetHeadersAreWrittenToTheInstrumentFoundBehindItsPassword()
        ' The settings file is put back afterwards, as the program saves the port settings on closing.
        Dim seed As String = "352 str8 ""1234""" & vbLf
        Dim instrument As New StandIn(Port, seed)
        Try
            WithProgram(
            Sub(program)
                program.Evaluate(AddressOf ScanPortOnly)
                program.Evaluate(AddressOf ChooseFGAFleetLater)
                Assert.True(WaitFor(Function() "dlgFGAFleet".Equals(program.Evaluate(AddressOf TopDialog)), 10))

                ' A wrong password: the dialog says so, comes back, and nothing is written.
                program.Evaluate(AddressOf ApplyHeadersLater)
                Assert.True(WaitFor(Function() "dlgPassword".Equals(program.Evaluate(AddressOf TopDialog)), 60))
                program.Evaluate(AddressOf EnterWrongPassword)
                Assert.True(WaitFor(Function() "MessageDialog".Equals(program.Evaluate(AddressOf TopDialog)), 10))
                Assert.Equal(program.Evaluate(AddressOf IncorrectPasswordText), program.Evaluate(AddressOf AcknowledgeMessage))
                Assert.True(WaitFor(Function() CBool(program.Evaluate(AddressOf FleetDialogEnabled)), 10))
                Assert.Equal(New String() {"HVAC1234", "Tel 01632 960123"}, program.Evaluate(AddressOf InstrumentHeaders))

                ' Unplugged while its password is asked: the write fails, and the dialog says so.
                program.Evaluate(AddressOf ApplyHeadersLater)
                Assert.True(WaitFor(Function() "dlgPassword".Equals(program.Evaluate(AddressOf TopDialog)), 60))
                instrument.Dispose()
                program.Evaluate(AddressOf EnterRightPassword)
                Assert.True(WaitFor(Function() "MessageDialog".Equals(program.Evaluate(AddressOf TopDialog)), 120))
                Assert.Equal("Failed", program.Evaluate(AddressOf AcknowledgeMessage))
                Assert.True(WaitFor(Function() CBool(program.Evaluate(AddressOf FleetDialogEnabled)), 10))
                instrument = New StandIn(Port, seed)

                program.Evaluate(AddressOf ApplyHeadersLater)
                Assert.True(WaitFor(Function() "dlgPassword".Equals(program.Evaluate(AddressOf TopDialog)), 60))
                program.Evaluate(AddressOf EnterRightPassword)
                Assert.True(WaitFor(Function() "MessageDialog".Equals(program.Evaluate(AddressOf TopDialog)), 60))
                Assert.Equal("Success", program.Evaluate(AddressOf AcknowledgeMessage))
                Assert.True(WaitFor(Function() CBool(program.Evaluate(AddressOf FleetDialogEnabled)), 10))
                Assert.Equal(New String() {"ACME", "Tel 01632 960777"}, program.Evaluate(AddressOf InstrumentHeaders))
            End Sub)
        Finally
            instrument.Dispose()
        End Try
    End Sub

End Class
