Imports System.Diagnostics
Imports System.IO
Imports System.Threading
Imports Renriren.Device
Imports Xunit

Public Class ConfigurationPageTests

    Private Const Port As String = "/dev/ttyUSB94"

    ''' <summary>
    ''' The instrument stand-in on its own socat pty pair, the program end linked as Port.
    ''' </summary>
    Private NotInheritable Class StandIn
        Implements IDisposable

        Private ReadOnly Socat As Process
        Private ReadOnly Instrument As Process
        Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())

        Public Sub New()
            Dim root As String = AppDomain.CurrentDomain.BaseDirectory
            While Not File.Exists(Path.Combine(root, "Renriren.sln"))
                root = Path.GetDirectoryName(root.TrimEnd(Path.DirectorySeparatorChar))
            End While
            Directory.CreateDirectory(Folder)
            Dim instrumentEnd As String = Path.Combine(Folder, "instrument")
            ' A link left by an earlier run would be taken for the new one.
            File.Delete(Port)
            Socat = Process.Start(New ProcessStartInfo("socat", "pty,raw,echo=0,link=" & Port & ",mode=666 pty,raw,echo=0,link=" & instrumentEnd & ",mode=666") With {.UseShellExecute = False})
            WaitFor(Function() File.Exists(Port) AndAlso File.Exists(instrumentEnd), 10)
            Dim exe As String = Path.Combine(root, "stubs", "Instrument", "bin", "Debug", "net48", "Instrument.exe")
            Dim seed As String = Path.Combine(root, "stubs", "Instrument", "seed.txt")
            Instrument = Process.Start(New ProcessStartInfo("mono", """" & exe & """ " & instrumentEnd & " """ & seed & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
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

    Private Shared Dev As SprintV
    Private Shared ConfigPage As Renriren.Controls.pgConfiguration

    Private Shared Function SelectInstrument() As Object
        ' The folder the default DeviceDatabaseFolder setting names; a settings file from an older
        ' run may name another.
        GasDatabaseComms.FolderPath = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Databases")
        Dev = New DeviceFactory().GetDevice(Of SprintV)(Port, 1, 9600)
        Renriren.Controls.AppGlobals.MainForm.SetActiveDevice(Dev)
        Return True
    End Function

    Private Shared Function OpenConfiguration() As Object
        ConfigPage = DirectCast(Renriren.Controls.AppGlobals.Sidebar.btnConfiguration.Page, Renriren.Controls.pgConfiguration)
        Renriren.Controls.AppGlobals.MainForm.SetActivePage(ConfigPage)
        Return True
    End Function

    Private Shared Function Find(Of T As Control)(ByVal parent As Control, ByVal name As String) As T
        Return DirectCast(parent.Controls.Find(name, True)(0), T)
    End Function

    Private Shared Function ModalDialog() As Object
        Return Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Modal)?.GetType().Name
    End Function

    Private Shared Function AnswerNo() As Object
        Application.OpenForms.Cast(Of Form)().First(Function(f) f.Modal).DialogResult = DialogResult.No
        Return True
    End Function

    Private Shared Function Loaded() As Object
        Return ConfigPage.ActiveConfigPage IsNot Nothing AndAlso ConfigPage.ActiveConfigPage.Enabled
    End Function

    ''' <summary>
    ''' Backlight, header two, the ticked fuels and whether Save is enabled, as the page shows them.
    ''' </summary>
    Private Shared Function Shown() As Object
        Dim fuels = ConfigPage.ActiveConfigPage.Controls.Find("flpFuels", True)(0).Controls.Cast(Of FuelItem)()
        Return New String() {
            Find(Of Renriren.Controls.ComboBox)(ConfigPage, "cmbBacklight").Text,
            Find(Of Control)(ConfigPage, "txtLineTwo").Text,
            String.Join(",", fuels.Where(Function(f) f.Selected).Select(Function(f) DirectCast(f.Tag, FuelData).ID)),
            Find(Of Control)(ConfigPage, "btnSave").Enabled.ToString()}
    End Function

    Private Shared Function ChangeFields() As Object
        Find(Of Renriren.Controls.ComboBox)(ConfigPage, "cmbBacklight").SelectedIndex = 1
        Find(Of Control)(ConfigPage, "txtLineTwo").Text = "Tel 01632 960999"
        Dim heavyOil = ConfigPage.ActiveConfigPage.Controls.Find("flpFuels", True)(0).Controls.Cast(Of FuelItem)().First(Function(f) DirectCast(f.Tag, FuelData).ID = 6)
        heavyOil.Selected = True
        ' The instrument asks for its supervisor password from here on.
        Dev.SupervisorPassword = "1234"
        Return Find(Of Control)(ConfigPage, "btnSave").Enabled
    End Function

    Private Shared Function ChangeBacklightAgain() As Object
        Find(Of Renriren.Controls.ComboBox)(ConfigPage, "cmbBacklight").SelectedIndex = 0
        Return True
    End Function

    Private Shared Function ClickLater(ByVal name As String) As Object
        Dim button = Find(Of Renriren.Controls.Button)(ConfigPage, name)
        Renriren.Controls.AppGlobals.MainForm.BeginInvoke(New MethodInvoker(AddressOf button.PerformClick))
        Return True
    End Function

    Private Shared Function ClickSaveLater() As Object
        Return ClickLater("btnSave")
    End Function

    Private Shared Function ClickUndo() As Object
        Find(Of Renriren.Controls.Button)(ConfigPage, "btnUndo").PerformClick()
        Return True
    End Function

    Private Shared Function CloseProgramLater() As Object
        Renriren.Controls.AppGlobals.MainForm.BeginInvoke(New MethodInvoker(AddressOf Renriren.Controls.AppGlobals.MainForm.Close))
        Return True
    End Function

    Private Shared Function CancelPassword() As Object
        Application.OpenForms.OfType(Of Renriren.Controls.dlgPassword)().First().DialogResult = DialogResult.Cancel
        Return True
    End Function

    Private Shared Function EnterPassword(ByVal password As String) As Object
        Dim dialog = Application.OpenForms.OfType(Of Renriren.Controls.dlgPassword)().First()
        Find(Of Control)(dialog, "txtPassword").Text = password
        Find(Of Renriren.Controls.Button)(dialog, "btnOK").PerformClick()
        Return True
    End Function

    Private Shared Function EnterWrongPassword() As Object
        Return EnterPassword("0000")
    End Function

    Private Shared Function EnterRightPassword() As Object
        Return EnterPassword("1234")
    End Function

    ''' <summary>
    ''' The progress dialog's result once its OK button shows, else Nothing.
    ''' </summary>
    Private Shared Function ProgressResult() As Object
        Dim dialog = Application.OpenForms.OfType(Of Renriren.Controls.dlgProgress)().FirstOrDefault()
        If dialog Is Nothing OrElse Not Find(Of Control)(dialog, "btnOK").Visible Then Return Nothing
        Return If(Find(Of Control)(dialog, "lblInfo").Text = Renriren.Controls.AppGlobalsModule.LoadStr("Completed"), "Completed", "Failed")
    End Function

    Private Shared Function CloseProgress() As Object
        Find(Of Renriren.Controls.Button)(Application.OpenForms.OfType(Of Renriren.Controls.dlgProgress)().First(), "btnOK").PerformClick()
        Return True
    End Function

    ''' <summary>
    ''' The stand-in's backlight register, header two and the ID in fuel slot 5, read afresh.
    ''' </summary>
    Private Shared Function InstrumentHolds() As Object
        Dev.Read(306, 1)
        Dim backlight As Short = Renriren.Device.AppGlobals.Int16FromBytes(Dev.MBComms.ResultBytes)
        Dev.Read(362, 12)
        Dim header As String = Renriren.Device.AppGlobals.StringFromBytes(Dev.MBComms.ResultBytes, 0, 24, True)
        Dev.Write(1100, 5, ModbusComms.IntegerType.Int16)
        Dev.Read(1101, 1)
        Dim slot5 As Short = Renriren.Device.AppGlobals.Int16FromBytes(Dev.MBComms.ResultBytes)
        Return New String() {backlight.ToString(), header, slot5.ToString()}
    End Function

    Private Shared Function StillOpen() As Object
        Return Not Renriren.Controls.AppGlobals.MainForm.IsDisposed AndAlso Renriren.Controls.AppGlobals.MainForm.Visible
    End Function

    ''' <summary>
    ''' As a user: select the instrument, open Configuration, change the backlight, a header line
    ''' and a fuel, save past the supervisor password, see the values read back; a cancelled or
    ''' wrong password writes nothing; leaving with unsaved changes asks first; Undo restores.
    ''' </summary>
    <Fact>
    Public Sub TheConfigurationIsReadChangedAndWrittenBehindThePassword()
        Using instrument As New StandIn(), program As New ProgramHost()
            program.Evaluate(AddressOf SelectInstrument)
            ' The instrument's clock is far from the PC's: the program offers to set it.
            If WaitFor(Function() program.Evaluate(AddressOf ModalDialog) IsNot Nothing, 10) Then program.Evaluate(AddressOf AnswerNo)
            program.Evaluate(AddressOf OpenConfiguration)
            Assert.True(WaitFor(Function() CBool(program.Evaluate(AddressOf Loaded)), 30))
            Assert.Equal(New String() {"100%", "Tel 01632 960123", "1,2,3,4,5", "False"}, program.Evaluate(AddressOf Shown))

            Assert.True(CBool(program.Evaluate(AddressOf ChangeFields)))

            ' Cancelled, then a wrong password: nothing is written.
            program.Evaluate(AddressOf ClickSaveLater)
            Assert.True(WaitFor(Function() "dlgPassword".Equals(program.Evaluate(AddressOf ModalDialog)), 10))
            program.Evaluate(AddressOf CancelPassword)
            program.Evaluate(AddressOf ClickSaveLater)
            Assert.True(WaitFor(Function() "dlgPassword".Equals(program.Evaluate(AddressOf ModalDialog)), 10))
            program.Evaluate(AddressOf EnterWrongPassword)
            Assert.True(WaitFor(Function() program.Evaluate(AddressOf ModalDialog) Is Nothing, 10))
            Assert.Equal(New String() {"2", "Tel 01632 960123", "-1"}, program.Evaluate(AddressOf InstrumentHolds))

            program.Evaluate(AddressOf ClickSaveLater)
            Assert.True(WaitFor(Function() "dlgPassword".Equals(program.Evaluate(AddressOf ModalDialog)), 10))
            program.Evaluate(AddressOf EnterRightPassword)
            Assert.True(WaitFor(Function() program.Evaluate(AddressOf ProgressResult) IsNot Nothing, 60))
            Assert.Equal("Completed", program.Evaluate(AddressOf ProgressResult))
            program.Evaluate(AddressOf CloseProgress)

            ' The page reads the configuration back.
            Assert.True(WaitFor(Function() CBool(program.Evaluate(AddressOf Loaded)), 30))
            Assert.Equal(New String() {"50%", "Tel 01632 960999", "1,2,3,4,5,6", "False"}, program.Evaluate(AddressOf Shown))
            Assert.Equal(New String() {"1", "Tel 01632 960999", "6"}, program.Evaluate(AddressOf InstrumentHolds))

            ' Leaving with an unsaved change asks first; No stays.
            program.Evaluate(AddressOf ChangeBacklightAgain)
            program.Evaluate(AddressOf CloseProgramLater)
            Assert.True(WaitFor(Function() "MessageDialog".Equals(program.Evaluate(AddressOf ModalDialog)), 10))
            program.Evaluate(AddressOf AnswerNo)
            Assert.True(WaitFor(Function() program.Evaluate(AddressOf ModalDialog) Is Nothing, 10))
            Assert.True(CBool(program.Evaluate(AddressOf StillOpen)))

            ' Undo restores the values read.
            program.Evaluate(AddressOf ClickUndo)
            Assert.True(WaitFor(Function() CBool(program.Evaluate(AddressOf Loaded)), 30))
            Assert.Equal(New String() {"50%", "Tel 01632 960999", "1,2,3,4,5,6", "False"}, program.Evaluate(AddressOf Shown))
        End Using
    End Sub

End Class
