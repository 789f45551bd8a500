Imports System.Xml.Linq
Imports Renriren.Controls
Imports Xunit

''' <summary>
''' Each test runs under WithProgram, which restores the settings file afterwards. Methods passed to
''' program.Evaluate return Object, and the tests read their results with CBool or compare them as
''' strings.
''' </summary>
Public Class SettingsAndRegisterTests

    ''' <summary>
    ''' A key of the right form (20 characters, dashes at 8 and 15) that was never made for this
    ''' machine.
    ''' </summary>
    Private Const InvalidKey As String = "0123ABCD-1234A5-6789"

    ''' <summary>
    ''' The file is reloaded from disk on every call, so it reflects what the program has written by
    ''' then. If the category or name element is absent, Element returns Nothing and reading Value
    ''' throws.
    ''' </summary>
    Private Shared Function Saved(ByVal category As String, ByVal name As String) As String
        Return XDocument.Load(SettingsFile).Root.Element(category).Element(name).Value
    End Function

    ' What follows runs inside the program's domain, through ProgramHost.Evaluate.

    Private Shared Function OpenSettings() As Object
        ' ChooseLater queues the click on a timer, so this returns before the modal dialog opens.
        ' The test must then poll SettingsOpen.
        ChooseLater(MenuPanel.MenuButtonType.Tools_Settings)
        Return True
    End Function

    Private Shared Function SettingsOpen() As Object
        ' Only a visible dialog counts; a hidden dlgSettings still listed in OpenForms reads as
        ' not open.
        Return Application.OpenForms.OfType(Of SprintPro.dlgSettings)().Any(Function(f) f.Visible)
    End Function

    Private Shared Function SettingsShown() As Object
        Dim dlg = Application.OpenForms.OfType(Of SprintPro.dlgSettings)().First()
        ' Three values are joined with "|": the Boolean as "True" or "False", the combo index,
        ' then the text. The test builds its expected string in the same order from the saved
        ' file, mapping Fahrenheit to index 1.
        Return String.Join("|", Find(Of System.Windows.Forms.CheckBox)(dlg, "chkKeepAlive").Checked, Find(Of System.Windows.Forms.ComboBox)(dlg, "cmbTemperature").SelectedIndex, Find(Of System.Windows.Forms.TextBox)(dlg, "txtCompany").Text)
    End Function

    ''' <summary>
    ''' Keep-alive off, Fahrenheit, kilopascals, a company name, every port scanned; then OK.
    ''' </summary>
    Private Shared Function ChangeSettingsAndAccept() As Object
        Dim dlg = Application.OpenForms.OfType(Of SprintPro.dlgSettings)().First()
        Find(Of System.Windows.Forms.CheckBox)(dlg, "chkKeepAlive").Checked = False
        ' The test later expects index 1 to be saved as Fahrenheit "True", and pressure index 3 to
        ' be saved as PressureUnit "3".
        Find(Of System.Windows.Forms.ComboBox)(dlg, "cmbTemperature").SelectedIndex = 1
        Find(Of System.Windows.Forms.ComboBox)(dlg, "cmbPressure").SelectedIndex = 3
        Find(Of System.Windows.Forms.TextBox)(dlg, "txtCompany").Text = "Acme Flue Services"
        Find(Of System.Windows.Forms.CheckBox)(dlg, "chkAllCOM").Checked = True
        Find(Of System.Windows.Forms.CheckBox)(dlg, "chkAutoExport").Checked = False
        ' Clicking OK is what the test relies on to write the file and close the dialog.
        Find(Of Renriren.Controls.Button)(dlg, "btnOK").PerformClick()
        Return True
    End Function

    Private Shared Function TemperatureShown() As Object
        ' 25 °C converts as 25 × 9/5 + 32 = 77, which the test expects formatted as "77.0 °F".
        Return AppGlobals.GetTemperatureString(25.0F)
    End Function

    <Fact>
    Public Sub SettingsChangedInTheDialogAreSavedToTheSettingsFileAndApplied()
        WithProgram(
            Sub(program)
                program.Evaluate(AddressOf OpenSettings)
                ' WaitFor re-runs the Evaluate call every 250 ms for up to 30 seconds and returns
                ' False if the dialog never shows.
                Assert.True(WaitFor(Function() CBool(program.Evaluate(AddressOf SettingsOpen)), 30))
                ' The dialog opens on the settings the program keeps.
                Dim fahrenheit As Boolean = CBool(Saved("Settings", "Fahrenheit"))
                Assert.Equal(String.Join("|", Saved("Settings", "KeepAlive"), If(fahrenheit, 1, 0), Saved("Settings", "CompanyName")), program.Evaluate(AddressOf SettingsShown))

                program.Evaluate(AddressOf ChangeSettingsAndAccept)
                ' The saved values are read only after the dialog is gone, so the assertions below
                ' see the file as written by OK.
                Assert.True(WaitFor(Function() Not CBool(program.Evaluate(AddressOf SettingsOpen)), 30))

                Assert.Equal("False", Saved("Settings", "KeepAlive"))
                Assert.Equal("True", Saved("Settings", "Fahrenheit"))
                Assert.Equal("3", Saved("Settings", "PressureUnit"))
                Assert.Equal("Acme Flue Services", Saved("Settings", "CompanyName"))
                Assert.Equal("True", Saved("Settings", "ScanAllPorts"))
                ' The program shows temperatures in the unit now chosen, in words from English.xml.
                Assert.Equal("77.0 °F", program.Evaluate(AddressOf TemperatureShown))
            End Sub)
    End Sub

    Private Shared Function KeepInvalidKey() As Object
        ' SaveLicenseKey is expected to store the key under Licensing/Key. The returned type
        ' staying "Standard" shows the key was not accepted.
        AppGlobals.AppSettings.LicenseKey = InvalidKey
        AppGlobals.AppSettings.SaveLicenseKey()
        Return AppGlobals.LicenseManager.Type.ToString()
    End Function

    Private Shared Function OpenRegister() As Object
        ChooseLater(MenuPanel.MenuButtonType.Help_Register)
        Return True
    End Function

    ''' <summary>
    ''' The Register dialog is up and not sliding a page in (a click during the slide is lost).
    ''' </summary>
    Private Shared Function RegisterOpen() As Object
        ' The private FadeWorker field of WizardDialog is reached by reflection, and its IsBusy
        ' marks a page slide in progress. If that field is renamed, GetField returns Nothing and
        ' the next line throws.
        Dim slide = GetType(WizardDialog).GetField("FadeWorker", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        Return Application.OpenForms.OfType(Of dlgRegister)().Any(Function(f) f.Visible AndAlso Not DirectCast(slide.GetValue(f), ComponentModel.BackgroundWorker).IsBusy)
    End Function

    Private Shared Function WizardPageOf(Of T As WizardPage)() As T
        ' This searches every nested control of the first open dlgRegister. It yields Nothing
        ' while no page of type T exists yet, which KeyChecked relies on.
        Return Descendants(Application.OpenForms.OfType(Of dlgRegister)().First()).OfType(Of T)().FirstOrDefault()
    End Function

    ''' <summary>
    ''' The terms page: accept them and go on to the key entry.
    ''' </summary>
    Private Shared Function AcceptTerms() As Object
        Dim terms = WizardPageOf(Of pgRegister1)()
        Find(Of System.Windows.Forms.CheckBox)(terms, "chkAgree").Checked = True
        Find(Of Renriren.Controls.Button)(terms, "btnNext").PerformClick()
        Return True
    End Function

    Private Shared Function KeyChecked() As Object
        Dim keyPage = WizardPageOf(Of pgRegister2)()
        ' AndAlso keeps Find from running while the key page is still Nothing. A visible lblUser
        ' is taken as the sign that the key check has finished.
        Return keyPage IsNot Nothing AndAlso Find(Of System.Windows.Forms.Label)(keyPage, "lblUser").Visible
    End Function

    ''' <summary>
    ''' The machine's ID, the key shown, the verdict, whether Finish can be pressed, the licence.
    ''' </summary>
    Private Shared Function KeyEntry() As Object
        Dim keyPage = WizardPageOf(Of pgRegister2)()
        ' For the invalid key this gives "True|" & key & "|True|False|Standard". The parts are:
        ' the ID box matches GenerateID, the key text, the label equals the KeyNotValid string,
        ' Finish is disabled, and the licence type.
        Return String.Join("|", Find(Of System.Windows.Forms.TextBox)(keyPage, "txtID").Text = AppGlobals.LicenseManager.GenerateID(), Find(Of System.Windows.Forms.TextBox)(keyPage, "txtKey").Text, Find(Of System.Windows.Forms.Label)(keyPage, "lblUser").Text = AppGlobals.LoadStr("KeyNotValid"), Find(Of Renriren.Controls.Button)(keyPage, "btnNext").Enabled, AppGlobals.LicenseManager.Type)
    End Function

    Private Shared Function ClearKeyAndFinish() As Object
        Dim keyPage = WizardPageOf(Of pgRegister2)()
        Find(Of System.Windows.Forms.TextBox)(keyPage, "txtKey").Text = ""
        Dim finish = Find(Of Renriren.Controls.Button)(keyPage, "btnNext")
        ' Enabled is read before the click, so the result reflects the emptied key box rather than
        ' the state after Finish.
        Dim enabled As Boolean = finish.Enabled
        finish.PerformClick()
        Return enabled
    End Function

    Private Shared Function LicenceType() As Object
        Return AppGlobals.LicenseManager.Type.ToString()
    End Function

    <Fact>
    Public Sub AnInvalidKeyLeavesTheLicenceAtStandardAndAnEmptyKeyClearsIt()
        WithProgram(
            Sub(program)
                Assert.Equal("Standard", program.Evaluate(AddressOf KeepInvalidKey))
                Assert.Equal(InvalidKey, Saved("Licensing", "Key"))

                program.Evaluate(AddressOf OpenRegister)
                Assert.True(WaitFor(Function() CBool(program.Evaluate(AddressOf RegisterOpen)), 30))
                program.Evaluate(AddressOf AcceptTerms)
                ' The key entry shows the kept key and checks it a few seconds after.
                Assert.True(WaitFor(Function() CBool(program.Evaluate(AddressOf KeyChecked)), 30))
                Assert.Equal("True|" & InvalidKey & "|True|False|Standard", program.Evaluate(AddressOf KeyEntry))

                ' An empty key must enable Finish. After it, the dialog closes, the licence stays
                ' Standard and the saved key becomes the empty string.
                Assert.True(CBool(program.Evaluate(AddressOf ClearKeyAndFinish)))
                Assert.True(WaitFor(Function() Not CBool(program.Evaluate(AddressOf RegisterOpen)), 30))
                Assert.Equal("Standard", program.Evaluate(AddressOf LicenceType))
                Assert.Equal("", Saved("Licensing", "Key"))
            End Sub)
    End Sub

End Class
