Imports System.IO
Imports Renriren.Device
Imports Xunit

Public Class ConfigurationPageTests

    Private Const Port As String = "/dev/ttyUSB94"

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

    Private Shared Function ClickSaveLater() As Object
        Later(AddressOf Find(Of Renriren.Controls.Button)(ConfigPage, "btnSave").PerformClick)
        Return True
    End Function

    Private Shared Function ClickUndo() As Object
        Find(Of Renriren.Controls.Button)(ConfigPage, "btnUndo").PerformClick()
        Return True
    End Function

    Private Shared Function CloseProgramLater() As Object
        Later(AddressOf Renriren.Controls.AppGlobals.MainForm.Close)
        Return True
    End Function

    Private Shared Function CancelPassword() As Object
        Application.OpenForms.OfType(Of Renriren.Controls.dlgPassword)().First().DialogResult = DialogResult.Cancel
        Return True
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
        Using instrument As New StandIn(Port), program As New ProgramHost()
            program.Evaluate(AddressOf SelectInstrument)
            ' The instrument's clock is far from the PC's: the program offers to set it.
            If WaitFor(Function() program.Evaluate(AddressOf TopDialog) IsNot Nothing, 10) Then program.Evaluate(AddressOf AnswerNo)
            program.Evaluate(AddressOf OpenConfiguration)
            Assert.True(WaitFor(Function() CBool(program.Evaluate(AddressOf Loaded)), 30))
            Assert.Equal(New String() {"100%", "Tel 01632 960123", "1,2,3,4,5", "False"}, program.Evaluate(AddressOf Shown))

            Assert.True(CBool(program.Evaluate(AddressOf ChangeFields)))

            ' Cancelled, then a wrong password: nothing is written.
            program.Evaluate(AddressOf ClickSaveLater)
            Assert.True(WaitFor(Function() "dlgPassword".Equals(program.Evaluate(AddressOf TopDialog)), 10))
            program.Evaluate(AddressOf CancelPassword)
            program.Evaluate(AddressOf ClickSaveLater)
            Assert.True(WaitFor(Function() "dlgPassword".Equals(program.Evaluate(AddressOf TopDialog)), 10))
            program.Evaluate(AddressOf EnterWrongPassword)
            Assert.True(WaitFor(Function() program.Evaluate(AddressOf TopDialog) Is Nothing, 10))
            Assert.Equal(New String() {"2", "Tel 01632 960123", "-1"}, program.Evaluate(AddressOf InstrumentHolds, False))

            program.Evaluate(AddressOf ClickSaveLater)
            Assert.True(WaitFor(Function() "dlgPassword".Equals(program.Evaluate(AddressOf TopDialog)), 10))
            program.Evaluate(AddressOf EnterRightPassword)
            Assert.True(WaitFor(Function() program.Evaluate(AddressOf ProgressResult) IsNot Nothing, 60))
            Assert.Equal("Completed", program.Evaluate(AddressOf ProgressResult))
            program.Evaluate(AddressOf CloseProgress)

            ' The page reads the configuration back.
            Assert.True(WaitFor(Function() CBool(program.Evaluate(AddressOf Loaded)), 30))
            Assert.Equal(New String() {"50%", "Tel 01632 960999", "1,2,3,4,5,6", "False"}, program.Evaluate(AddressOf Shown))
            Assert.Equal(New String() {"1", "Tel 01632 960999", "6"}, program.Evaluate(AddressOf InstrumentHolds, False))

            ' Leaving with an unsaved change asks first; No stays.
            program.Evaluate(AddressOf ChangeBacklightAgain)
            program.Evaluate(AddressOf CloseProgramLater)
            Assert.True(WaitFor(Function() "MessageDialog".Equals(program.Evaluate(AddressOf TopDialog)), 10))
            program.Evaluate(AddressOf AnswerNo)
            Assert.True(WaitFor(Function() program.Evaluate(AddressOf TopDialog) Is Nothing, 10))
            Assert.True(CBool(program.Evaluate(AddressOf StillOpen)))

            ' Undo restores the values read.
            program.Evaluate(AddressOf ClickUndo)
            Assert.True(WaitFor(Function() CBool(program.Evaluate(AddressOf Loaded)), 30))
            Assert.Equal(New String() {"50%", "Tel 01632 960999", "1,2,3,4,5,6", "False"}, program.Evaluate(AddressOf Shown))
        End Using
    End Sub

End Class
