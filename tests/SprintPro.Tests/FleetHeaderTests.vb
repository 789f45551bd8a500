Imports System.Diagnostics
Imports System.IO
Imports System.Threading
Imports Renriren.Controls
Imports Renriren.Device
Imports Xunit

Public Class FleetHeaderTests

    Private Const Port As String = "/dev/ttyUSB92"

    ''' <summary>
    ''' The instrument stand-in on its own socat pty pair, the program end linked as Port; the
    ''' seed given is loaded after the stock one.
    ''' </summary>
    Private NotInheritable Class StandIn
        Implements IDisposable

        Private ReadOnly Socat As Process
        Private ReadOnly Instrument As Process
        Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())

        Public Sub New(ByVal seedLines As String)
            Dim root As String = AppDomain.CurrentDomain.BaseDirectory
            While Not File.Exists(Path.Combine(root, "Renriren.sln"))
                root = Path.GetDirectoryName(root.TrimEnd(Path.DirectorySeparatorChar))
            End While
            Directory.CreateDirectory(Folder)
            Dim instrumentEnd As String = Path.Combine(Folder, "instrument")
            Dim extraSeed As String = Path.Combine(Folder, "seed.txt")
            File.WriteAllText(extraSeed, seedLines)
            ' A link left by an earlier run would be taken for the new one.
            File.Delete(Port)
            Socat = Process.Start(New ProcessStartInfo("socat", "pty,raw,echo=0,link=" & Port & ",mode=666 pty,raw,echo=0,link=" & instrumentEnd & ",mode=666") With {.UseShellExecute = False})
            WaitFor(Function() File.Exists(Port) AndAlso File.Exists(instrumentEnd), 10)
            Dim exe As String = Path.Combine(root, "stubs", "Instrument", "bin", "Debug", "net48", "Instrument.exe")
            Dim seed As String = Path.Combine(root, "stubs", "Instrument", "seed.txt")
            Instrument = Process.Start(New ProcessStartInfo("mono", """" & exe & """ " & instrumentEnd & " """ & seed & """ """ & extraSeed & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            ' It prints one line once it listens.
            Instrument.StandardOutput.ReadLine()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Instrument.Kill()
            Instrument.WaitForExit()
            Socat.Kill()
            Socat.WaitForExit()
            ' A killed socat leaves its links behind.
            File.Delete(Port)
            Directory.Delete(Folder, True)
        End Sub
    End Class

    Private Shared Function WaitFor(ByVal condition As Func(Of Boolean), ByVal seconds As Integer) As Boolean
        Dim giveUp As DateTime = DateTime.Now.AddSeconds(seconds)
        While Not condition()
            If DateTime.Now > giveUp Then Return False
            Thread.Sleep(250)
        End While
        Return True
    End Function

    ' What follows runs inside the program's domain, through ProgramHost.Evaluate.

    Private Shared SavedScanAllPorts As Boolean
    Private Shared SavedCOMPorts As List(Of String)

    ''' <summary>
    ''' The program's own scans look at Port alone; the settings are put back before it closes,
    ''' as it saves them then.
    ''' </summary>
    Private Shared Function ScanPortOnly() As Object
        SavedScanAllPorts = Renriren.Controls.AppGlobals.AppSettings.ScanAllPorts
        SavedCOMPorts = New List(Of String)(Renriren.Controls.AppGlobals.AppSettings.COMPorts)
        Renriren.Controls.AppGlobals.AppSettings.ScanAllPorts = False
        Renriren.Controls.AppGlobals.AppSettings.COMPorts.Clear()
        Renriren.Controls.AppGlobals.AppSettings.COMPorts.Add(Port)
        Return True
    End Function

    ''' <summary>
    ''' Also closes any dialog a failed step left open, so the program can close.
    ''' </summary>
    Private Shared Function RestoreScanSettings() As Object
        For Each dialog In Application.OpenForms.Cast(Of System.Windows.Forms.Form)().Where(Function(f) f.Modal).ToList()
            dialog.DialogResult = DialogResult.Cancel
        Next
        Renriren.Controls.AppGlobals.AppSettings.ScanAllPorts = SavedScanAllPorts
        Renriren.Controls.AppGlobals.AppSettings.COMPorts.Clear()
        Renriren.Controls.AppGlobals.AppSettings.COMPorts.AddRange(SavedCOMPorts)
        Return True
    End Function

    ''' <summary>
    ''' Tools, FGA fleet, as a click on the menu bar's item (the dialog is modal, so later).
    ''' </summary>
    Private Shared Function ChooseFGAFleetLater() As Object
        Dim strip = Renriren.Controls.AppGlobals.Menubar.Controls.OfType(Of MenuStrip)().First()
        Dim tools = strip.Items.OfType(Of Renriren.Controls.ToolStripMenuItem)().First(Function(m) m.DropDownItems.OfType(Of Renriren.Controls.ToolStripMenuItem)().Any(Function(i) i.MenuButtonType = MenuPanel.MenuButtonType.Tools_FGAFleet))
        Dim item = tools.DropDownItems.OfType(Of Renriren.Controls.ToolStripMenuItem)().First(Function(i) i.MenuButtonType = MenuPanel.MenuButtonType.Tools_FGAFleet)
        Renriren.Controls.AppGlobals.MainForm.BeginInvoke(New MethodInvoker(AddressOf item.PerformClick))
        Return True
    End Function

    ''' <summary>
    ''' The name of the modal window on top, if any.
    ''' </summary>
    Private Shared Function TopDialog() As Object
        Return Application.OpenForms.Cast(Of System.Windows.Forms.Form)().LastOrDefault(Function(f) f.Modal)?.GetType().Name
    End Function

    Private Shared Function Find(Of T As Control)(ByVal parent As Control, ByVal name As String) As T
        Return DirectCast(parent.Controls.Find(name, True)(0), T)
    End Function

    Private Shared Function ApplyHeadersLater() As Object
        Dim dialog = Application.OpenForms.OfType(Of dlgFGAFleet)().First()
        Find(Of Control)(dialog, "txtLineOne").Text = "ACME"
        Find(Of Control)(dialog, "txtLineTwo").Text = "Tel 01632 960777"
        Dim apply = Find(Of Renriren.Controls.Button)(dialog, "btnApply")
        Renriren.Controls.AppGlobals.MainForm.BeginInvoke(New MethodInvoker(AddressOf apply.PerformClick))
        Return True
    End Function

    Private Shared Function EnterPassword(ByVal password As String) As Object
        Dim dialog = Application.OpenForms.OfType(Of dlgPassword)().First()
        Find(Of Control)(dialog, "txtPassword").Text = password
        Find(Of Renriren.Controls.Button)(dialog, "btnOK").PerformClick()
        Return True
    End Function

    Private Shared Function EnterWrongPassword() As Object
        Return EnterPassword("0000")
    End Function

    Private Shared Function EnterInstrumentsPassword() As Object
        Return EnterPassword("1234")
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
    ''' instrument's own writes both lines to it.
    ''' </summary>
    <Fact>
    Public Sub TheFleetHeadersAreWrittenToTheInstrumentFoundBehindItsPassword()
        Using instrument As New StandIn("352 str8 ""1234""" & vbLf), program As New ProgramHost()
            program.Evaluate(AddressOf ScanPortOnly)
            Try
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

                program.Evaluate(AddressOf ApplyHeadersLater)
                Assert.True(WaitFor(Function() "dlgPassword".Equals(program.Evaluate(AddressOf TopDialog)), 60))
                program.Evaluate(AddressOf EnterInstrumentsPassword)
                Assert.True(WaitFor(Function() "MessageDialog".Equals(program.Evaluate(AddressOf TopDialog)), 60))
                Assert.Equal("Success", program.Evaluate(AddressOf AcknowledgeMessage))
                Assert.True(WaitFor(Function() CBool(program.Evaluate(AddressOf FleetDialogEnabled)), 10))
                Assert.Equal(New String() {"ACME", "Tel 01632 960777"}, program.Evaluate(AddressOf InstrumentHeaders))
            Finally
                program.Evaluate(AddressOf RestoreScanSettings)
            End Try
        End Using
    End Sub

End Class
