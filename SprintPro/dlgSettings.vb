' Fills the dialog's controls from the shared AppSettings object when the form loads, and writes
' them back only when OK passes its checks. Load needs AppSettings to exist and calls InitStrings
' before the theme index is set. OK validates the output folder, PDF folder, port selection and
' logo path in that order. It stops at the first failure and switches to the tab holding the bad
' field. Only after all four checks pass does it copy every value back, save, optionally reset
' prompts and apply the language, while Cancel leaves AppSettings untouched.
Imports Renriren.Controls

''' <summary> Displays application settings.
''' </summary>
Public Class dlgSettings

    Private Sub dlgSettings_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' Every later read goes through AppSettings, so loading stops here instead of failing
        ' partway through filling the controls.
        If AppSettings Is Nothing Then
            Throw New NullReferenceException
        End If

        '| Title
        Me.Image = My.Resources.ic_settings_applications_black_18dp

        '| Translate all strings
        Me.InitStrings()

        '| Populate dropdowns, settings etc
        Me.lstCOMPorts.Items.Clear()
        Me.lstCOMPorts.Columns.Clear()

        ' SerialPortNames lists only ports present now. A saved port that is absent gets no row,
        ' and OK rebuilds COMPorts from ticked rows, so that port is dropped on save.
        For Each portName As String In My.Computer.Ports.SerialPortNames

            Dim item As New ListViewExItem(Me.lstCOMPorts, Nothing, Nothing)
            item.AddSubItem(portName)
            Me.lstCOMPorts.AddItem(item)

        Next

        cmbLanguage.Items.Clear()
        ' Refills the list from Language.GetLanguages, replacing the folder-based list InitStrings
        ' built moments earlier.
        For Each languageName As String In Language.GetLanguages()
            cmbLanguage.Items.Add(languageName)
        Next

        Me.cmbTemperature.Items.Clear()
        ' Load and save use SelectedIndex, not these values, so Celsius must stay at position 0
        ' and Fahrenheit at position 1.
        Me.cmbTemperature.AddItem(LoadStr("Celsius"), 0)
        Me.cmbTemperature.AddItem(LoadStr("Fahrenheit"), 1)

        Me.cmbPressure.Items.Clear()
        ' PressureUnit is stored as the SelectedIndex, so the order of these nine entries is the
        ' saved encoding. Inserting or reordering one changes what every stored value means. These
        ' labels do not pass through LoadStr and stay untranslated.
        Me.cmbPressure.AddItem("Millibars (mBar)", 0)
        Me.cmbPressure.AddItem("Pascals (Pa)", 1)
        Me.cmbPressure.AddItem("hectoPascals (hPa)", 2)
        Me.cmbPressure.AddItem("kiloPascals (kPa)", 3)
        Me.cmbPressure.AddItem("Pounds per Square Inch (PSI)", 4)
        Me.cmbPressure.AddItem("Inches of Water (inWg)", 5)
        Me.cmbPressure.AddItem("Millimetres of Water (mmWg)", 6)
        Me.cmbPressure.AddItem("Inches of Mercury (inHg)", 7)
        Me.cmbPressure.AddItem("Millimetres of Mercury (mmWg)", 8)

        '| Settings
        Me.chkScanOnStartup.Checked = Renriren.Controls.AppGlobalsModule.AppSettings.ScanOnStartup
        Me.chkStopScan.Checked = Renriren.Controls.AppGlobalsModule.AppSettings.StopScanOnFirst
        Me.txtOutput.Text = Renriren.Controls.AppGlobalsModule.AppSettings.AutoSaveLogsFolder
        ' OK reads Text back, so whatever name is shown here is what gets saved.
        Me.cmbLanguage.Text = Renriren.Controls.AppGlobalsModule.AppSettings.Language
        Me.chkAutoFirst.Checked = Renriren.Controls.AppGlobalsModule.AppSettings.AutoAcceptFirst
        Me.chkDisableTransitions.Checked = Renriren.Controls.AppGlobalsModule.AppSettings.DisableTransitions
        Me.chkAllCOM.Checked = Renriren.Controls.AppGlobalsModule.AppSettings.ScanAllPorts
        Me.chkKeepAlive.Checked = Renriren.Controls.AppGlobalsModule.AppSettings.KeepAlive
        ' For example, TemperatureFahrenheit True selects index 1, and save turns any index other
        ' than 0 back into True.
        Me.cmbTemperature.SelectedIndex = If(Renriren.Controls.AppGlobalsModule.AppSettings.TemperatureFahrenheit, 1, 0)
        Me.nudMaxLogs.Value = Renriren.Controls.AppGlobalsModule.AppSettings.MaxLogFiles
        ' The theme entries exist only because InitStrings ran above, so this must stay after that
        ' call.
        Me.cmbTheme.SelectedIndex = If(Renriren.Controls.AppGlobalsModule.AppSettings.DarkTheme, 1, 0)
        ' The saved number is used directly as an index, so valid stored values are 0 to 8.
        Me.cmbPressure.SelectedIndex = Renriren.Controls.AppGlobalsModule.AppSettings.PressureUnit

        '| Report Branding
        Me.txtCompany.Text = Renriren.Controls.AppGlobalsModule.AppSettings.CompanyName
        Me.txtAddress.Text = Renriren.Controls.AppGlobalsModule.AppSettings.CompanyAddress
        Me.txtPhone.Text = Renriren.Controls.AppGlobalsModule.AppSettings.CompanyPhone
        Me.txtEmail.Text = Renriren.Controls.AppGlobalsModule.AppSettings.CompanyEmail
        Me.txtWebsite.Text = Renriren.Controls.AppGlobalsModule.AppSettings.CompanyWebsite
        Me.txtLogo.Text = Renriren.Controls.AppGlobalsModule.AppSettings.CompanyLogoPath
        Me.chkAutoExport.Checked = Renriren.Controls.AppGlobalsModule.AppSettings.AutoExportPDF
        Me.txtPDFFolder.Text = Renriren.Controls.AppGlobalsModule.AppSettings.AutoExportPDFPath

        '| Convert address string to multi-line with new lines.
        Me.txtAddress.Text = Me.txtAddress.Text.Replace(Convert.ToChar(10), Environment.NewLine)

        '| Populate COM list
        For i As Integer = 0 To lstCOMPorts.Items.Count - 1

            Dim item As ListViewExItem = lstCOMPorts.Items(i)

            ' Matching is by the item's Text against the saved names, so a port is ticked only
            ' when its name is spelled exactly as stored.
            If Renriren.Controls.AppGlobalsModule.AppSettings.COMPorts.Contains(item.Text) Then
                item.Checked = True
            End If

        Next

        ' The reset box starts unticked on every open, so prompts are reset only when the user
        ' ticks it during this visit.
        chkDontShow.Checked = False

        ' Runs after all rows are added and ticked, so it sees their final state.
        Me.lstCOMPorts.Populate()


    End Sub

    ''' <summary> Translates application strings.
    ''' </summary>
    Public Overrides Sub InitStrings()

        ' Base strings are done first, then the theme entries are rebuilt. Load and save treat
        ' index 1 as dark, so Light must stay first and Dark second.
        MyBase.InitStrings()
        Me.cmbTheme.Items.Clear()
        Me.cmbTheme.Items.Add(LoadStr("Light"))
        Me.cmbTheme.Items.Add(LoadStr("Dark"))

        '| Localisation
        cmbLanguage.Items.Clear()
        ' Load later clears cmbLanguage and refills it from Language.GetLanguages, so this folder
        ' list is replaced on first load.
        ' The program's own folder, where Language reads the files too (the application base,
        ' which is the start-up folder unless the program runs in a domain of its own).
        Dim folder As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Languages")
        ' If the Languages folder does not exist, GetFiles throws DirectoryNotFoundException,
        ' which surfaces from the Load handler.
        Dim langdir As New IO.DirectoryInfo(folder)

        For Each fi As IO.FileInfo In langdir.GetFiles("*.xml")
            ' For example, "English.xml" becomes "English". Replace removes every ".xml" in the
            ' name, not only the trailing one.
            cmbLanguage.Items.Add(fi.Name.Replace(".xml", ""))
        Next


    End Sub

#Region "Buttons"

    ''' <summary> Browse for output folder
    ''' </summary>
    Private Sub btnOutput_Click(sender As Object, e As EventArgs) Handles btnOutput.Click

        '| Open folder dialog and update path if folder selected
        If dlgFolder.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' dlgFolder is shared with the PDF button, which presets SelectedPath. Nothing resets
            ' it here, so the dialog may open at the folder last used by either button.
            Me.txtOutput.Text = dlgFolder.SelectedPath
        End If

    End Sub

    Private Sub chkAllCOM_CheckedChanged(sender As Object, e As EventArgs) Handles chkAllCOM.CheckedChanged
        ' Load setting chkAllCOM.Checked raises this when the value differs from its current
        ' state, so the list opens disabled whenever all ports are scanned.
        lstCOMPorts.Enabled = Not chkAllCOM.Checked
    End Sub

    ''' <summary> Accept changed settings
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click

        '| Check output folder
        If Not IO.Directory.Exists(Me.txtOutput.Text) Then

            '| Display dialog and quit
            RenrirenMessageBox(LoadStr("NoOutputFolder"), LoadStr("Information"), MessageBoxButtons.OK, My.Resources.ic_warning_amber_18dp, False, "")
            ' These tab numbers (0 here, then 1 and 3 below) must match the tabs that hold each
            ' field; reordering tabs sends the user to the wrong page.
            Me.tcSettings.SelectedIndex = 0
            Me.txtOutput.Focus()
            Exit Sub

        End If

        '| Check export folder, if appropriate
        If Me.chkAutoExport.Checked Then

            ' The PDF folder is checked only when auto export is ticked; otherwise any text in the
            ' box is saved as it stands.
            If Not IO.Directory.Exists(Me.txtPDFFolder.Text) Then

                '| Display dialog and quit
                RenrirenMessageBox(LoadStr("NoOutputFolder"), LoadStr("Information"), MessageBoxButtons.OK, My.Resources.ic_warning_amber_18dp, False, "")
                Me.tcSettings.SelectedIndex = 3
                Me.txtPDFFolder.Focus()
                Exit Sub

            End If

        End If

        ' When all ports are scanned, an empty selection is accepted; otherwise at least one
        ' ticked port is required.
        If chkAllCOM.Checked = False And lstCOMPorts.CheckedItems.Count = 0 Then

            '| Display dialog and quit
            RenrirenMessageBox(LoadStr("NoCOMPorts"), LoadStr("Information"), MessageBoxButtons.OK, My.Resources.ic_warning_amber_18dp, False, "")
            Me.tcSettings.SelectedIndex = 1
            Me.lstCOMPorts.Focus()
            Exit Sub

        End If

        '| Check logo image
        If Not Me.txtLogo.Text = "" Then

            ' An empty logo path skips this check and is saved as empty.
            If Not IO.File.Exists(Me.txtLogo.Text) Then

                '| Display dialog and quit
                RenrirenMessageBox(LoadStr("NoImageFile"), LoadStr("Information"), MessageBoxButtons.OK, My.Resources.ic_warning_amber_18dp, False, "")
                Me.tcSettings.SelectedIndex = 3
                Me.txtLogo.Focus()
                Exit Sub

            End If

        End If

        '| Save settings
        Renriren.Controls.AppGlobalsModule.AppSettings.ScanOnStartup = Me.chkScanOnStartup.Checked
        ' All checks have passed, so every field is written in one run with no exit before
        ' SaveSettings.
        Renriren.Controls.AppGlobalsModule.AppSettings.StopScanOnFirst = Me.chkStopScan.Checked
        Renriren.Controls.AppGlobalsModule.AppSettings.Language = Me.cmbLanguage.Text
        Renriren.Controls.AppGlobalsModule.AppSettings.AutoAcceptFirst = Me.chkAutoFirst.Checked
        Renriren.Controls.AppGlobalsModule.AppSettings.DisableTransitions = Me.chkDisableTransitions.Checked
        Renriren.Controls.AppGlobalsModule.AppSettings.ScanAllPorts = Me.chkAllCOM.Checked
        Renriren.Controls.AppGlobalsModule.AppSettings.KeepAlive = Me.chkKeepAlive.Checked
        Renriren.Controls.AppGlobalsModule.AppSettings.TemperatureFahrenheit = If(Me.cmbTemperature.SelectedIndex = 0, False, True)
        Renriren.Controls.AppGlobalsModule.AppSettings.MaxLogFiles = Me.nudMaxLogs.Value
        Renriren.Controls.AppGlobalsModule.AppSettings.PressureUnit = Me.cmbPressure.SelectedIndex
        Renriren.Controls.AppGlobalsModule.AppSettings.DarkTheme = If(Me.cmbTheme.SelectedIndex = 1, True, False)

        '| Populate COM port settings
        Renriren.Controls.AppGlobalsModule.AppSettings.COMPorts.Clear()
        ' The list is rebuilt from ticked rows even when chkAllCOM is ticked and the list is
        ' disabled, so those ticks are kept for later.
        For Each lvi As ListViewExItem In Me.lstCOMPorts.CheckedItems
            Renriren.Controls.AppGlobalsModule.AppSettings.COMPorts.Add(lvi.Text)
        Next

        '| Update report branding
        Renriren.Controls.AppGlobalsModule.AppSettings.CompanyName = Me.txtCompany.Text
        ' The address is stored with bare LF breaks, the reverse of the load step. For example, "1
        ' High St" CRLF "Town" is saved as "1 High St" LF "Town" and shows as two lines on the
        ' next load.
        Renriren.Controls.AppGlobalsModule.AppSettings.CompanyAddress = Me.txtAddress.Text.Replace(Environment.NewLine, Convert.ToChar(10))
        Renriren.Controls.AppGlobalsModule.AppSettings.CompanyPhone = Me.txtPhone.Text
        Renriren.Controls.AppGlobalsModule.AppSettings.CompanyEmail = Me.txtEmail.Text
        Renriren.Controls.AppGlobalsModule.AppSettings.CompanyWebsite = Me.txtWebsite.Text
        Renriren.Controls.AppGlobalsModule.AppSettings.CompanyLogoPath = Me.txtLogo.Text
        Renriren.Controls.AppGlobalsModule.AppSettings.AutoExportPDF = Me.chkAutoExport.Checked
        Renriren.Controls.AppGlobalsModule.AppSettings.AutoExportPDFPath = Me.txtPDFFolder.Text

        '| Persist settings
        Renriren.Controls.AppGlobalsModule.AppSettings.SaveSettings()

        '| Reset "Don't show again" preferences
        If Me.chkDontShow.Checked Then Renriren.Controls.AppGlobalsModule.AppSettings.ResetDontShow()

        '| Update language
        Renriren.Controls.AppGlobalsModule.SetLanguage(Renriren.Controls.AppGlobalsModule.AppSettings.Language)

        '| All done
        Me.Close()

    End Sub

    ''' <summary> Cancels
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Closes without writing anything, so edits made in the controls are discarded.
        Me.Close()
    End Sub

    ''' <summary> Shows file dialog box to select logo.
    ''' </summary>
    Private Sub btnLogo_Click(sender As Object, e As EventArgs) Handles btnLogo.Click

        '| Open file browser
        dlgOpen.DefaultExt = "jpg"
        ' The filter uses the "description|patterns" form: only the description is translated, and
        ' the three extensions are fixed.
        dlgOpen.Filter = LoadStr("Filter_Images") & " (*.jpg, *.png, *.bmp)|*.jpg;*.png;*.bmp"

        If dlgOpen.ShowDialog() = Windows.Forms.DialogResult.OK Then

            '| Update path
            Me.txtLogo.Text = dlgOpen.FileName

        End If

    End Sub

    Private Sub btnPDFPath_Click(sender As Object, e As EventArgs) Handles btnPDFPath.Click

        '| Ensure folder dialog points to default (user) PDF export folder.
        Me.dlgFolder.SelectedPath = Renriren.Controls.AppGlobalsModule.AppSettings.AutoExportPDFPath
        ' The dialog starts at the saved PDF path, not at the text box, so a path the user typed
        ' but has not saved is not the starting folder.
        If Me.dlgFolder.ShowDialog() = Windows.Forms.DialogResult.OK Then

            '| Update path
            Me.txtPDFFolder.Text = Me.dlgFolder.SelectedPath

        End If

    End Sub


#End Region

End Class
