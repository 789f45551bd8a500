<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgSettings
    Inherits Renriren.Controls.Dialog

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtOutput = New Renriren.Controls.TextBox()
        Me.btnOutput = New Renriren.Controls.Button()
        Me.cmbLanguage = New Renriren.Controls.ComboBox()
        Me.btnCancel = New Renriren.Controls.Button()
        Me.btnOK = New Renriren.Controls.Button()
        Me.dlgOpen = New System.Windows.Forms.OpenFileDialog()
        Me.chkDontShow = New Renriren.Controls.CheckBox()
        Me.chkDisableTransitions = New Renriren.Controls.CheckBox()
        Me.tcSettings = New Renriren.Controls.TabControl()
        Me.tpApplication = New Renriren.Controls.TabPage()
        Me.tlpApplication = New Renriren.Controls.TableLayoutPanel()
        Me.lblLogs = New Renriren.Controls.Label()
        Me.lblMaxLogs = New Renriren.Controls.Label()
        Me.nudMaxLogs = New Renriren.Controls.NumericUpDown()
        Me.chkKeepAlive = New Renriren.Controls.CheckBox()
        Me.lblTheme = New Renriren.Controls.Label()
        Me.cmbTheme = New Renriren.Controls.ComboBox()
        Me.tpScan = New Renriren.Controls.TabPage()
        Me.tlpScanning = New Renriren.Controls.TableLayoutPanel()
        Me.grpBehaviour = New Renriren.Controls.GroupBox()
        Me.tlpBehaviour = New Renriren.Controls.TableLayoutPanel()
        Me.chkScanOnStartup = New Renriren.Controls.CheckBox()
        Me.chkAutoFirst = New Renriren.Controls.CheckBox()
        Me.chkStopScan = New Renriren.Controls.CheckBox()
        Me.grpCOMPorts = New Renriren.Controls.GroupBox()
        Me.tlpCOM = New Renriren.Controls.TableLayoutPanel()
        Me.chkAllCOM = New Renriren.Controls.CheckBox()
        Me.lstCOMPorts = New Renriren.Controls.ListViewEx()
        Me.tpLocalisation = New Renriren.Controls.TabPage()
        Me.tlpLocalisation = New Renriren.Controls.TableLayoutPanel()
        Me.cmbTemperature = New Renriren.Controls.ComboBox()
        Me.lblPressure = New Renriren.Controls.Label()
        Me.lblLanguage = New Renriren.Controls.Label()
        Me.lblTemp = New Renriren.Controls.Label()
        Me.cmbPressure = New Renriren.Controls.ComboBox()
        Me.tpReporting = New Renriren.Controls.TabPage()
        Me.tlpReporting = New Renriren.Controls.TableLayoutPanel()
        Me.txtLogo = New Renriren.Controls.TextBox()
        Me.lblLogo = New Renriren.Controls.Label()
        Me.lblWebsite = New Renriren.Controls.Label()
        Me.txtAddress = New Renriren.Controls.TextBox()
        Me.lblAddress = New Renriren.Controls.Label()
        Me.lblCompany = New Renriren.Controls.Label()
        Me.txtCompany = New Renriren.Controls.TextBox()
        Me.lblPhone = New Renriren.Controls.Label()
        Me.txtPhone = New Renriren.Controls.TextBox()
        Me.lblEmail = New Renriren.Controls.Label()
        Me.txtEmail = New Renriren.Controls.TextBox()
        Me.txtWebsite = New Renriren.Controls.TextBox()
        Me.btnLogo = New Renriren.Controls.Button()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.dlgFolder = New System.Windows.Forms.FolderBrowserDialog()
        Me.lblAutoExport = New Renriren.Controls.Label()
        Me.chkAutoExport = New Renriren.Controls.CheckBox()
        Me.lblExportFolder = New Renriren.Controls.Label()
        Me.txtPDFFolder = New Renriren.Controls.TextBox()
        Me.btnPDFPath = New Renriren.Controls.Button()
        Me.pnlDialog.SuspendLayout()
        Me.tcSettings.SuspendLayout()
        Me.tpApplication.SuspendLayout()
        Me.tlpApplication.SuspendLayout()
        CType(Me.nudMaxLogs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpScan.SuspendLayout()
        Me.tlpScanning.SuspendLayout()
        Me.grpBehaviour.SuspendLayout()
        Me.tlpBehaviour.SuspendLayout()
        Me.grpCOMPorts.SuspendLayout()
        Me.tlpCOM.SuspendLayout()
        Me.tpLocalisation.SuspendLayout()
        Me.tlpLocalisation.SuspendLayout()
        Me.tpReporting.SuspendLayout()
        Me.tlpReporting.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlDialog
        '
        Me.pnlDialog.Controls.Add(Me.tcSettings)
        Me.pnlDialog.Controls.Add(Me.btnCancel)
        Me.pnlDialog.Controls.Add(Me.btnOK)
        Me.pnlDialog.Size = New System.Drawing.Size(577, 460)
        Me.pnlDialog.Controls.SetChildIndex(Me.btnOK, 0)
        Me.pnlDialog.Controls.SetChildIndex(Me.btnCancel, 0)
        Me.pnlDialog.Controls.SetChildIndex(Me.tcSettings, 0)
        '
        'txtOutput
        '
        Me.txtOutput.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtOutput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtOutput.Identifier = Nothing
        Me.txtOutput.IsChanged = False
        Me.txtOutput.IsError = False
        Me.txtOutput.IsReadOnly = False
        Me.txtOutput.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.Enable
        Me.txtOutput.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.txtOutput.Location = New System.Drawing.Point(23, 36)
        Me.txtOutput.Name = "txtOutput"
        Me.txtOutput.Prefix = Nothing
        Me.txtOutput.Size = New System.Drawing.Size(355, 22)
        Me.txtOutput.Suffix = Nothing
        Me.txtOutput.TabIndex = 6
        Me.txtOutput.Visible = False
        '
        'btnOutput
        '
        Me.btnOutput.AutosizeWidthOnText = False
        Me.btnOutput.BackColor = System.Drawing.Color.Transparent
        Me.btnOutput.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnOutput.Flash = False
        Me.btnOutput.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.btnOutput.Identifier = Nothing
        Me.btnOutput.Image = Nothing
        Me.btnOutput.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.Enable
        Me.btnOutput.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.btnOutput.Location = New System.Drawing.Point(384, 36)
        Me.btnOutput.MenuStyle = False
        Me.btnOutput.MinimumAutosizeWidth = 20
        Me.btnOutput.Name = "btnOutput"
        Me.btnOutput.PadAutosizeWidth = 5
        Me.btnOutput.Prefix = Nothing
        Me.btnOutput.Selected = False
        Me.btnOutput.Size = New System.Drawing.Size(22, 22)
        Me.btnOutput.Suffix = Nothing
        Me.btnOutput.TabIndex = 7
        Me.btnOutput.Text = "..."
        Me.btnOutput.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnOutput.Visible = False
        '
        'cmbLanguage
        '
        Me.cmbLanguage.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbLanguage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLanguage.FormattingEnabled = True
        Me.cmbLanguage.IsChanged = False
        Me.cmbLanguage.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.Enable
        Me.cmbLanguage.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.cmbLanguage.Location = New System.Drawing.Point(23, 36)
        Me.cmbLanguage.Name = "cmbLanguage"
        Me.cmbLanguage.Size = New System.Drawing.Size(234, 23)
        Me.cmbLanguage.TabIndex = 8
        Me.cmbLanguage.TextInputIsAllowed = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.AutosizeWidthOnText = False
        Me.btnCancel.BackColor = System.Drawing.Color.Transparent
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Flash = False
        Me.btnCancel.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.btnCancel.Identifier = "Cancel"
        Me.btnCancel.Image = Nothing
        Me.btnCancel.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.Enable
        Me.btnCancel.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.btnCancel.Location = New System.Drawing.Point(399, 420)
        Me.btnCancel.MenuStyle = False
        Me.btnCancel.MinimumAutosizeWidth = 20
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.PadAutosizeWidth = 5
        Me.btnCancel.Prefix = Nothing
        Me.btnCancel.Selected = False
        Me.btnCancel.Size = New System.Drawing.Size(80, 30)
        Me.btnCancel.Suffix = Nothing
        Me.btnCancel.TabIndex = 13
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.AutosizeWidthOnText = False
        Me.btnOK.BackColor = System.Drawing.Color.Transparent
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnOK.Flash = False
        Me.btnOK.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.btnOK.Identifier = "OK"
        Me.btnOK.Image = Nothing
        Me.btnOK.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.Enable
        Me.btnOK.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.btnOK.Location = New System.Drawing.Point(485, 420)
        Me.btnOK.MenuStyle = False
        Me.btnOK.MinimumAutosizeWidth = 20
        Me.btnOK.Name = "btnOK"
        Me.btnOK.PadAutosizeWidth = 5
        Me.btnOK.Prefix = Nothing
        Me.btnOK.Selected = False
        Me.btnOK.Size = New System.Drawing.Size(80, 30)
        Me.btnOK.Suffix = Nothing
        Me.btnOK.TabIndex = 14
        Me.btnOK.Text = "OK"
        Me.btnOK.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkDontShow
        '
        Me.chkDontShow.BackColor = System.Drawing.Color.WhiteSmoke
        Me.chkDontShow.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkDontShow.Identifier = "DontShowInfo"
        Me.chkDontShow.IsChanged = False
        Me.chkDontShow.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.Enable
        Me.chkDontShow.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.chkDontShow.Location = New System.Drawing.Point(23, 156)
        Me.chkDontShow.Name = "chkDontShow"
        Me.chkDontShow.PartnerLabel = Nothing
        Me.chkDontShow.Prefix = Nothing
        Me.chkDontShow.Size = New System.Drawing.Size(355, 35)
        Me.chkDontShow.Suffix = Nothing
        Me.chkDontShow.TabIndex = 17
        Me.chkDontShow.Text = "Reset suppressed dialogs."
        Me.chkDontShow.UseVisualStyleBackColor = False
        Me.chkDontShow.WordWrap = False
        '
        'chkDisableTransitions
        '
        Me.chkDisableTransitions.BackColor = System.Drawing.Color.WhiteSmoke
        Me.chkDisableTransitions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkDisableTransitions.Identifier = "DisableTransitionsInfo"
        Me.chkDisableTransitions.IsChanged = False
        Me.chkDisableTransitions.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.Enable
        Me.chkDisableTransitions.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.chkDisableTransitions.Location = New System.Drawing.Point(23, 115)
        Me.chkDisableTransitions.Margin = New System.Windows.Forms.Padding(3, 13, 3, 3)
        Me.chkDisableTransitions.Name = "chkDisableTransitions"
        Me.chkDisableTransitions.PartnerLabel = Nothing
        Me.chkDisableTransitions.Prefix = Nothing
        Me.chkDisableTransitions.Size = New System.Drawing.Size(355, 35)
        Me.chkDisableTransitions.Suffix = Nothing
        Me.chkDisableTransitions.TabIndex = 18
        Me.chkDisableTransitions.Text = "Disable transitions. Use this option on slow machines for better performance."
        Me.chkDisableTransitions.UseVisualStyleBackColor = False
        Me.chkDisableTransitions.WordWrap = False
        '
        'tcSettings
        '
        Me.tcSettings.Alignment = System.Windows.Forms.TabAlignment.Left
        Me.tcSettings.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tcSettings.Controls.Add(Me.tpApplication)
        Me.tcSettings.Controls.Add(Me.tpScan)
        Me.tcSettings.Controls.Add(Me.tpLocalisation)
        Me.tcSettings.Controls.Add(Me.tpReporting)
        Me.tcSettings.Cursor = System.Windows.Forms.Cursors.Default
        Me.tcSettings.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.tcSettings.ItemSize = New System.Drawing.Size(30, 120)
        Me.tcSettings.Location = New System.Drawing.Point(-1, 28)
        Me.tcSettings.Multiline = True
        Me.tcSettings.Name = "tcSettings"
        Me.tcSettings.SelectedIndex = 0
        Me.tcSettings.Size = New System.Drawing.Size(575, 386)
        Me.tcSettings.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.tcSettings.TabChangeLock = False
        Me.tcSettings.TabIndex = 19
        Me.tcSettings.TextAlign = System.Drawing.StringAlignment.Near
        '
        'tpApplication
        '
        Me.tpApplication.Controls.Add(Me.tlpApplication)
        Me.tpApplication.Font = New System.Drawing.Font("Segoe UI", 8.0!)
        Me.tpApplication.Identifier = 0
        Me.tpApplication.Location = New System.Drawing.Point(124, 4)
        Me.tpApplication.Name = "tpApplication"
        Me.tpApplication.Padding = New System.Windows.Forms.Padding(3)
        Me.tpApplication.Prefix = Nothing
        Me.tpApplication.Size = New System.Drawing.Size(447, 378)
        Me.tpApplication.Suffix = Nothing
        Me.tpApplication.TabIndex = 0
        Me.tpApplication.Text = "Application"
        Me.tpApplication.TxtIdentifier = "Application"
        Me.tpApplication.UseVisualStyleBackColor = True
        '
        'tlpApplication
        '
        Me.tlpApplication.ColumnCount = 2
        Me.tlpApplication.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpApplication.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.tlpApplication.Controls.Add(Me.lblLogs, 0, 0)
        Me.tlpApplication.Controls.Add(Me.txtOutput, 0, 1)
        Me.tlpApplication.Controls.Add(Me.btnOutput, 1, 1)
        Me.tlpApplication.Controls.Add(Me.lblMaxLogs, 0, 2)
        Me.tlpApplication.Controls.Add(Me.nudMaxLogs, 0, 3)
        Me.tlpApplication.Controls.Add(Me.chkDisableTransitions, 0, 4)
        Me.tlpApplication.Controls.Add(Me.chkDontShow, 0, 5)
        Me.tlpApplication.Controls.Add(Me.chkKeepAlive, 0, 6)
        Me.tlpApplication.Controls.Add(Me.lblTheme, 0, 7)
        Me.tlpApplication.Controls.Add(Me.cmbTheme, 0, 8)
        Me.tlpApplication.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpApplication.Location = New System.Drawing.Point(3, 3)
        Me.tlpApplication.Name = "tlpApplication"
        Me.tlpApplication.Padding = New System.Windows.Forms.Padding(20)
        Me.tlpApplication.RowCount = 9
        Me.tlpApplication.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpApplication.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpApplication.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpApplication.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpApplication.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpApplication.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpApplication.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpApplication.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpApplication.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpApplication.Size = New System.Drawing.Size(441, 372)
        Me.tlpApplication.TabIndex = 19
        '
        'lblLogs
        '
        Me.lblLogs.AutoSize = True
        Me.lblLogs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblLogs.Identifier = "LogFolder"
        Me.lblLogs.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.Enable
        Me.lblLogs.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.lblLogs.Location = New System.Drawing.Point(23, 20)
        Me.lblLogs.Name = "lblLogs"
        Me.lblLogs.OverrideColor = True
        Me.lblLogs.Prefix = Nothing
        Me.lblLogs.Size = New System.Drawing.Size(355, 13)
        Me.lblLogs.Suffix = Nothing
        Me.lblLogs.TabIndex = 19
        Me.lblLogs.Text = "Output logging folder:"
        Me.lblLogs.Visible = False
        '
        'lblMaxLogs
        '
        Me.lblMaxLogs.AutoSize = True
        Me.lblMaxLogs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMaxLogs.Identifier = "MaxLogsCount"
        Me.lblMaxLogs.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.Enable
        Me.lblMaxLogs.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.lblMaxLogs.Location = New System.Drawing.Point(23, 61)
        Me.lblMaxLogs.Name = "lblMaxLogs"
        Me.lblMaxLogs.OverrideColor = True
        Me.lblMaxLogs.Prefix = Nothing
        Me.lblMaxLogs.Size = New System.Drawing.Size(355, 13)
        Me.lblMaxLogs.Suffix = Nothing
        Me.lblMaxLogs.TabIndex = 21
        Me.lblMaxLogs.Text = "Maximum Number of Log Files"
        Me.lblMaxLogs.Visible = False
        '
        'nudMaxLogs
        '
        Me.nudMaxLogs.BackColor = System.Drawing.Color.WhiteSmoke
        Me.nudMaxLogs.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.nudMaxLogs.ForeColor = System.Drawing.Color.Black
        Me.nudMaxLogs.InError = False
        Me.nudMaxLogs.IsChanged = False
        Me.nudMaxLogs.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.Enable
        Me.nudMaxLogs.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.nudMaxLogs.Location = New System.Drawing.Point(23, 77)
        Me.nudMaxLogs.Maximum = New Decimal(New Integer() {500, 0, 0, 0})
        Me.nudMaxLogs.Minimum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.nudMaxLogs.Name = "nudMaxLogs"
        Me.nudMaxLogs.Size = New System.Drawing.Size(53, 22)
        Me.nudMaxLogs.TabIndex = 22
        Me.nudMaxLogs.UnitString = ""
        Me.nudMaxLogs.Value = New Decimal(New Integer() {50, 0, 0, 0})
        Me.nudMaxLogs.Visible = False
        '
        'chkKeepAlive
        '
        Me.chkKeepAlive.BackColor = System.Drawing.Color.WhiteSmoke
        Me.chkKeepAlive.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkKeepAlive.Identifier = "KeepAliveInfo"
        Me.chkKeepAlive.IsChanged = False
        Me.chkKeepAlive.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.Enable
        Me.chkKeepAlive.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.chkKeepAlive.Location = New System.Drawing.Point(23, 197)
        Me.chkKeepAlive.Name = "chkKeepAlive"
        Me.chkKeepAlive.PartnerLabel = Nothing
        Me.chkKeepAlive.Prefix = Nothing
        Me.chkKeepAlive.Size = New System.Drawing.Size(355, 35)
        Me.chkKeepAlive.Suffix = Nothing
        Me.chkKeepAlive.TabIndex = 20
        Me.chkKeepAlive.Text = "Enable keep-alive function."
        Me.chkKeepAlive.UseVisualStyleBackColor = False
        Me.chkKeepAlive.WordWrap = False
        '
        'lblTheme
        '
        Me.lblTheme.AutoSize = True
        Me.lblTheme.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTheme.Identifier = "ColourTheme"
        Me.lblTheme.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.Enable
        Me.lblTheme.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.lblTheme.Location = New System.Drawing.Point(23, 235)
        Me.lblTheme.Name = "lblTheme"
        Me.lblTheme.OverrideColor = True
        Me.lblTheme.Prefix = Nothing
        Me.lblTheme.Size = New System.Drawing.Size(355, 13)
        Me.lblTheme.Suffix = Nothing
        Me.lblTheme.TabIndex = 23
        Me.lblTheme.Text = "Colour Theme:"
        '
        'cmbTheme
        '
        Me.tlpApplication.SetColumnSpan(Me.cmbTheme, 2)
        Me.cmbTheme.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbTheme.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTheme.FormattingEnabled = True
        Me.cmbTheme.IsChanged = False
        Me.cmbTheme.Items.AddRange(New Object() {"Deutsch", "English", "Español", "Español Latinoamericano", "Français", "Italiano", "Nederlands", "Polski", "Português Brasileiro"})
        Me.cmbTheme.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.Enable
        Me.cmbTheme.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.cmbTheme.Location = New System.Drawing.Point(23, 251)
        Me.cmbTheme.Name = "cmbTheme"
        Me.cmbTheme.Size = New System.Drawing.Size(147, 23)
        Me.cmbTheme.TabIndex = 24
        Me.cmbTheme.TextInputIsAllowed = False
        '
        'tpScan
        '
        Me.tpScan.Controls.Add(Me.tlpScanning)
        Me.tpScan.Font = New System.Drawing.Font("Segoe UI", 8.0!)
        Me.tpScan.Identifier = 0
        Me.tpScan.Location = New System.Drawing.Point(124, 4)
        Me.tpScan.Name = "tpScan"
        Me.tpScan.Padding = New System.Windows.Forms.Padding(3)
        Me.tpScan.Prefix = Nothing
        Me.tpScan.Size = New System.Drawing.Size(447, 378)
        Me.tpScan.Suffix = Nothing
        Me.tpScan.TabIndex = 3
        Me.tpScan.Text = "Scanning"
        Me.tpScan.TxtIdentifier = "Scanning"
        Me.tpScan.UseVisualStyleBackColor = True
        '
        'tlpScanning
        '
        Me.tlpScanning.ColumnCount = 3
        Me.tlpScanning.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.tlpScanning.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.tlpScanning.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.tlpScanning.Controls.Add(Me.grpBehaviour, 0, 0)
        Me.tlpScanning.Controls.Add(Me.grpCOMPorts, 1, 1)
        Me.tlpScanning.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpScanning.Location = New System.Drawing.Point(3, 3)
        Me.tlpScanning.Name = "tlpScanning"
        Me.tlpScanning.Padding = New System.Windows.Forms.Padding(20)
        Me.tlpScanning.RowCount = 2
        Me.tlpScanning.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpScanning.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpScanning.Size = New System.Drawing.Size(441, 372)
        Me.tlpScanning.TabIndex = 22
        '
        'grpBehaviour
        '
        Me.grpBehaviour.Collapsable = False
        Me.grpBehaviour.Collapsed = False
        Me.tlpScanning.SetColumnSpan(Me.grpBehaviour, 3)
        Me.grpBehaviour.Controls.Add(Me.tlpBehaviour)
        Me.grpBehaviour.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpBehaviour.ForeColor = System.Drawing.Color.Black
        Me.grpBehaviour.Identifier = "Behaviour"
        Me.grpBehaviour.ListStyle = False
        Me.grpBehaviour.Location = New System.Drawing.Point(23, 23)
        Me.grpBehaviour.Name = "grpBehaviour"
        Me.grpBehaviour.Prefix = Nothing
        Me.grpBehaviour.Size = New System.Drawing.Size(395, 153)
        Me.grpBehaviour.Suffix = Nothing
        Me.grpBehaviour.TabIndex = 20
        Me.grpBehaviour.TabStop = False
        Me.grpBehaviour.Text = "Behaviour"
        '
        'tlpBehaviour
        '
        Me.tlpBehaviour.ColumnCount = 1
        Me.tlpBehaviour.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpBehaviour.Controls.Add(Me.chkScanOnStartup, 0, 0)
        Me.tlpBehaviour.Controls.Add(Me.chkAutoFirst, 0, 2)
        Me.tlpBehaviour.Controls.Add(Me.chkStopScan, 0, 1)
        Me.tlpBehaviour.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpBehaviour.Location = New System.Drawing.Point(3, 18)
        Me.tlpBehaviour.Name = "tlpBehaviour"
        Me.tlpBehaviour.RowCount = 3
        Me.tlpBehaviour.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.tlpBehaviour.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.tlpBehaviour.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.tlpBehaviour.Size = New System.Drawing.Size(389, 132)
        Me.tlpBehaviour.TabIndex = 20
        '
        'chkScanOnStartup
        '
        Me.chkScanOnStartup.BackColor = System.Drawing.Color.WhiteSmoke
        Me.chkScanOnStartup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkScanOnStartup.Identifier = "StartupScanInfo"
        Me.chkScanOnStartup.IsChanged = False
        Me.chkScanOnStartup.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.Enable
        Me.chkScanOnStartup.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.chkScanOnStartup.Location = New System.Drawing.Point(3, 3)
        Me.chkScanOnStartup.Name = "chkScanOnStartup"
        Me.chkScanOnStartup.Padding = New System.Windows.Forms.Padding(0, 5, 0, 5)
        Me.chkScanOnStartup.PartnerLabel = Nothing
        Me.chkScanOnStartup.Prefix = Nothing
        Me.chkScanOnStartup.Size = New System.Drawing.Size(383, 38)
        Me.chkScanOnStartup.Suffix = Nothing
        Me.chkScanOnStartup.TabIndex = 18
        Me.chkScanOnStartup.Text = "Automatically perform a scan upon application startup."
        Me.chkScanOnStartup.UseVisualStyleBackColor = False
        Me.chkScanOnStartup.WordWrap = False
        '
        'chkAutoFirst
        '
        Me.chkAutoFirst.BackColor = System.Drawing.Color.WhiteSmoke
        Me.chkAutoFirst.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkAutoFirst.Identifier = "AutoFirstInfo"
        Me.chkAutoFirst.IsChanged = False
        Me.chkAutoFirst.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.Enable
        Me.chkAutoFirst.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.chkAutoFirst.Location = New System.Drawing.Point(3, 91)
        Me.chkAutoFirst.Name = "chkAutoFirst"
        Me.chkAutoFirst.Padding = New System.Windows.Forms.Padding(0, 5, 0, 5)
        Me.chkAutoFirst.PartnerLabel = Nothing
        Me.chkAutoFirst.Prefix = Nothing
        Me.chkAutoFirst.Size = New System.Drawing.Size(383, 38)
        Me.chkAutoFirst.Suffix = Nothing
        Me.chkAutoFirst.TabIndex = 19
        Me.chkAutoFirst.Text = "Automatically select first detected device."
        Me.chkAutoFirst.UseVisualStyleBackColor = False
        Me.chkAutoFirst.WordWrap = False
        '
        'chkStopScan
        '
        Me.chkStopScan.BackColor = System.Drawing.Color.WhiteSmoke
        Me.chkStopScan.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkStopScan.Identifier = "StopScanInfo"
        Me.chkStopScan.IsChanged = False
        Me.chkStopScan.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.Enable
        Me.chkStopScan.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.chkStopScan.Location = New System.Drawing.Point(3, 47)
        Me.chkStopScan.Name = "chkStopScan"
        Me.chkStopScan.Padding = New System.Windows.Forms.Padding(0, 5, 0, 5)
        Me.chkStopScan.PartnerLabel = Nothing
        Me.chkStopScan.Prefix = Nothing
        Me.chkStopScan.Size = New System.Drawing.Size(383, 38)
        Me.chkStopScan.Suffix = Nothing
        Me.chkStopScan.TabIndex = 17
        Me.chkStopScan.Text = "Stop device scan after first detected device."
        Me.chkStopScan.UseVisualStyleBackColor = False
        Me.chkStopScan.WordWrap = False
        '
        'grpCOMPorts
        '
        Me.grpCOMPorts.Collapsable = False
        Me.grpCOMPorts.Collapsed = False
        Me.grpCOMPorts.Controls.Add(Me.tlpCOM)
        Me.grpCOMPorts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpCOMPorts.ForeColor = System.Drawing.Color.Black
        Me.grpCOMPorts.Identifier = "COMPorts"
        Me.grpCOMPorts.ListStyle = False
        Me.grpCOMPorts.Location = New System.Drawing.Point(156, 182)
        Me.grpCOMPorts.Margin = New System.Windows.Forms.Padding(3, 3, 7, 3)
        Me.grpCOMPorts.Name = "grpCOMPorts"
        Me.grpCOMPorts.Prefix = Nothing
        Me.grpCOMPorts.Size = New System.Drawing.Size(123, 167)
        Me.grpCOMPorts.Suffix = Nothing
        Me.grpCOMPorts.TabIndex = 21
        Me.grpCOMPorts.TabStop = False
        Me.grpCOMPorts.Text = "COM Ports"
        '
        'tlpCOM
        '
        Me.tlpCOM.ColumnCount = 1
        Me.tlpCOM.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpCOM.Controls.Add(Me.chkAllCOM, 0, 0)
        Me.tlpCOM.Controls.Add(Me.lstCOMPorts, 0, 1)
        Me.tlpCOM.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpCOM.Location = New System.Drawing.Point(3, 18)
        Me.tlpCOM.Name = "tlpCOM"
        Me.tlpCOM.RowCount = 2
        Me.tlpCOM.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpCOM.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpCOM.Size = New System.Drawing.Size(117, 146)
        Me.tlpCOM.TabIndex = 2
        '
        'chkAllCOM
        '
        Me.chkAllCOM.AutoSize = True
        Me.chkAllCOM.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkAllCOM.Identifier = "AllCOMInfo"
        Me.chkAllCOM.IsChanged = False
        Me.chkAllCOM.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.Enable
        Me.chkAllCOM.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.chkAllCOM.Location = New System.Drawing.Point(3, 3)
        Me.chkAllCOM.Name = "chkAllCOM"
        Me.chkAllCOM.PartnerLabel = Nothing
        Me.chkAllCOM.Prefix = Nothing
        Me.chkAllCOM.Size = New System.Drawing.Size(111, 17)
        Me.chkAllCOM.Suffix = Nothing
        Me.chkAllCOM.TabIndex = 0
        Me.chkAllCOM.Text = "Scan all ports"
        Me.chkAllCOM.UseVisualStyleBackColor = True
        Me.chkAllCOM.WordWrap = False
        '
        'lstCOMPorts
        '
        Me.lstCOMPorts.AllowHeaderClick = False
        Me.lstCOMPorts.AllowSelection = True
        Me.lstCOMPorts.AutosizeColumns = True
        Me.lstCOMPorts.BlockSize = New System.Drawing.Size(100, 40)
        Me.lstCOMPorts.CheckBoxes = True
        Me.lstCOMPorts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstCOMPorts.Location = New System.Drawing.Point(3, 26)
        Me.lstCOMPorts.Mode = Renriren.Controls.ListViewEx.ListMode.ClassicList
        Me.lstCOMPorts.Name = "lstCOMPorts"
        Me.lstCOMPorts.SelectedItem = Nothing
        Me.lstCOMPorts.Size = New System.Drawing.Size(111, 117)
        Me.lstCOMPorts.TabIndex = 1
        Me.lstCOMPorts.UseColumns = False
        Me.lstCOMPorts.UseGroups = True
        '
        'tpLocalisation
        '
        Me.tpLocalisation.Controls.Add(Me.tlpLocalisation)
        Me.tpLocalisation.Font = New System.Drawing.Font("Segoe UI", 8.0!)
        Me.tpLocalisation.Identifier = 0
        Me.tpLocalisation.Location = New System.Drawing.Point(124, 4)
        Me.tpLocalisation.Name = "tpLocalisation"
        Me.tpLocalisation.Padding = New System.Windows.Forms.Padding(3)
        Me.tpLocalisation.Prefix = Nothing
        Me.tpLocalisation.Size = New System.Drawing.Size(447, 378)
        Me.tpLocalisation.Suffix = Nothing
        Me.tpLocalisation.TabIndex = 1
        Me.tpLocalisation.Text = "Localisation"
        Me.tpLocalisation.TxtIdentifier = "Localisation"
        Me.tpLocalisation.UseVisualStyleBackColor = True
        '
        'tlpLocalisation
        '
        Me.tlpLocalisation.ColumnCount = 1
        Me.tlpLocalisation.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpLocalisation.Controls.Add(Me.cmbTemperature, 0, 3)
        Me.tlpLocalisation.Controls.Add(Me.lblPressure, 0, 5)
        Me.tlpLocalisation.Controls.Add(Me.cmbLanguage, 0, 1)
        Me.tlpLocalisation.Controls.Add(Me.lblLanguage, 0, 0)
        Me.tlpLocalisation.Controls.Add(Me.lblTemp, 0, 2)
        Me.tlpLocalisation.Controls.Add(Me.cmbPressure, 0, 6)
        Me.tlpLocalisation.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpLocalisation.Location = New System.Drawing.Point(3, 3)
        Me.tlpLocalisation.Name = "tlpLocalisation"
        Me.tlpLocalisation.Padding = New System.Windows.Forms.Padding(20)
        Me.tlpLocalisation.RowCount = 7
        Me.tlpLocalisation.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpLocalisation.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpLocalisation.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpLocalisation.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpLocalisation.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpLocalisation.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpLocalisation.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpLocalisation.Size = New System.Drawing.Size(441, 372)
        Me.tlpLocalisation.TabIndex = 20
        '
        'cmbTemperature
        '
        Me.cmbTemperature.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbTemperature.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTemperature.FormattingEnabled = True
        Me.cmbTemperature.IsChanged = False
        Me.cmbTemperature.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.Enable
        Me.cmbTemperature.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.cmbTemperature.Location = New System.Drawing.Point(23, 88)
        Me.cmbTemperature.Name = "cmbTemperature"
        Me.cmbTemperature.Size = New System.Drawing.Size(234, 23)
        Me.cmbTemperature.TabIndex = 17
        Me.cmbTemperature.TextInputIsAllowed = False
        '
        'lblPressure
        '
        Me.lblPressure.AutoSize = True
        Me.lblPressure.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPressure.Identifier = "ShowPressure"
        Me.lblPressure.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.Enable
        Me.lblPressure.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.lblPressure.Location = New System.Drawing.Point(23, 122)
        Me.lblPressure.Margin = New System.Windows.Forms.Padding(3, 10, 3, 0)
        Me.lblPressure.Name = "lblPressure"
        Me.lblPressure.OverrideColor = True
        Me.lblPressure.Prefix = Nothing
        Me.lblPressure.Size = New System.Drawing.Size(395, 13)
        Me.lblPressure.Suffix = ":"
        Me.lblPressure.TabIndex = 15
        Me.lblPressure.Text = "Show Pressure in:"
        '
        'lblLanguage
        '
        Me.lblLanguage.AutoSize = True
        Me.lblLanguage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblLanguage.Identifier = "SelectLanguage"
        Me.lblLanguage.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.Enable
        Me.lblLanguage.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.lblLanguage.Location = New System.Drawing.Point(23, 20)
        Me.lblLanguage.Name = "lblLanguage"
        Me.lblLanguage.OverrideColor = True
        Me.lblLanguage.Prefix = Nothing
        Me.lblLanguage.Size = New System.Drawing.Size(395, 13)
        Me.lblLanguage.Suffix = ":"
        Me.lblLanguage.TabIndex = 9
        Me.lblLanguage.Text = "Select language:"
        '
        'lblTemp
        '
        Me.lblTemp.AutoSize = True
        Me.lblTemp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTemp.Identifier = "ShowTemperature"
        Me.lblTemp.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.Enable
        Me.lblTemp.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.lblTemp.Location = New System.Drawing.Point(23, 72)
        Me.lblTemp.Margin = New System.Windows.Forms.Padding(3, 10, 3, 0)
        Me.lblTemp.Name = "lblTemp"
        Me.lblTemp.OverrideColor = True
        Me.lblTemp.Prefix = Nothing
        Me.lblTemp.Size = New System.Drawing.Size(395, 13)
        Me.lblTemp.Suffix = ":"
        Me.lblTemp.TabIndex = 10
        Me.lblTemp.Text = "Show Temperatures in:"
        '
        'cmbPressure
        '
        Me.cmbPressure.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbPressure.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPressure.FormattingEnabled = True
        Me.cmbPressure.IsChanged = False
        Me.cmbPressure.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.Enable
        Me.cmbPressure.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.cmbPressure.Location = New System.Drawing.Point(23, 138)
        Me.cmbPressure.Name = "cmbPressure"
        Me.cmbPressure.Size = New System.Drawing.Size(234, 23)
        Me.cmbPressure.TabIndex = 16
        Me.cmbPressure.TextInputIsAllowed = False
        '
        'tpReporting
        '
        Me.tpReporting.Controls.Add(Me.tlpReporting)
        Me.tpReporting.Font = New System.Drawing.Font("Segoe UI", 8.0!)
        Me.tpReporting.Identifier = 0
        Me.tpReporting.Location = New System.Drawing.Point(124, 4)
        Me.tpReporting.Name = "tpReporting"
        Me.tpReporting.Padding = New System.Windows.Forms.Padding(3)
        Me.tpReporting.Prefix = Nothing
        Me.tpReporting.Size = New System.Drawing.Size(447, 378)
        Me.tpReporting.Suffix = Nothing
        Me.tpReporting.TabIndex = 5
        Me.tpReporting.Text = "Reports"
        Me.tpReporting.TxtIdentifier = "Reports"
        Me.tpReporting.UseVisualStyleBackColor = True
        '
        'tlpReporting
        '
        Me.tlpReporting.ColumnCount = 3
        Me.tlpReporting.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.tlpReporting.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpReporting.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpReporting.Controls.Add(Me.txtPDFFolder, 1, 7)
        Me.tlpReporting.Controls.Add(Me.lblExportFolder, 0, 7)
        Me.tlpReporting.Controls.Add(Me.lblAutoExport, 0, 6)
        Me.tlpReporting.Controls.Add(Me.txtLogo, 1, 5)
        Me.tlpReporting.Controls.Add(Me.lblLogo, 0, 5)
        Me.tlpReporting.Controls.Add(Me.lblWebsite, 0, 4)
        Me.tlpReporting.Controls.Add(Me.txtAddress, 1, 1)
        Me.tlpReporting.Controls.Add(Me.lblAddress, 0, 1)
        Me.tlpReporting.Controls.Add(Me.lblCompany, 0, 0)
        Me.tlpReporting.Controls.Add(Me.txtCompany, 1, 0)
        Me.tlpReporting.Controls.Add(Me.lblPhone, 0, 2)
        Me.tlpReporting.Controls.Add(Me.txtPhone, 1, 2)
        Me.tlpReporting.Controls.Add(Me.lblEmail, 0, 3)
        Me.tlpReporting.Controls.Add(Me.txtEmail, 1, 3)
        Me.tlpReporting.Controls.Add(Me.txtWebsite, 1, 4)
        Me.tlpReporting.Controls.Add(Me.btnLogo, 2, 5)
        Me.tlpReporting.Controls.Add(Me.chkAutoExport, 1, 6)
        Me.tlpReporting.Controls.Add(Me.btnPDFPath, 2, 7)
        Me.tlpReporting.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpReporting.Location = New System.Drawing.Point(3, 3)
        Me.tlpReporting.Name = "tlpReporting"
        Me.tlpReporting.Padding = New System.Windows.Forms.Padding(20)
        Me.tlpReporting.RowCount = 8
        Me.tlpReporting.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpReporting.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpReporting.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpReporting.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpReporting.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpReporting.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpReporting.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpReporting.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpReporting.Size = New System.Drawing.Size(441, 372)
        Me.tlpReporting.TabIndex = 0
        '
        'txtLogo
        '
        Me.txtLogo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtLogo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtLogo.Identifier = Nothing
        Me.txtLogo.IsChanged = False
        Me.txtLogo.IsError = False
        Me.txtLogo.IsReadOnly = False
        Me.txtLogo.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.Enable
        Me.txtLogo.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.txtLogo.Location = New System.Drawing.Point(123, 222)
        Me.txtLogo.Name = "txtLogo"
        Me.txtLogo.Prefix = Nothing
        Me.txtLogo.Size = New System.Drawing.Size(267, 22)
        Me.txtLogo.Suffix = Nothing
        Me.txtLogo.TabIndex = 11
        '
        'lblLogo
        '
        Me.lblLogo.AutoSize = True
        Me.lblLogo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblLogo.Identifier = "ReportLogo"
        Me.lblLogo.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.Enable
        Me.lblLogo.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.lblLogo.Location = New System.Drawing.Point(23, 224)
        Me.lblLogo.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.lblLogo.Name = "lblLogo"
        Me.lblLogo.OverrideColor = True
        Me.lblLogo.Prefix = Nothing
        Me.lblLogo.Size = New System.Drawing.Size(94, 23)
        Me.lblLogo.Suffix = Nothing
        Me.lblLogo.TabIndex = 10
        Me.lblLogo.Text = "Logo"
        Me.lblLogo.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblWebsite
        '
        Me.lblWebsite.AutoSize = True
        Me.lblWebsite.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblWebsite.Identifier = "ReportWebsite"
        Me.lblWebsite.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.Enable
        Me.lblWebsite.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.lblWebsite.Location = New System.Drawing.Point(23, 196)
        Me.lblWebsite.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.lblWebsite.Name = "lblWebsite"
        Me.lblWebsite.OverrideColor = True
        Me.lblWebsite.Prefix = Nothing
        Me.lblWebsite.Size = New System.Drawing.Size(94, 23)
        Me.lblWebsite.Suffix = Nothing
        Me.lblWebsite.TabIndex = 8
        Me.lblWebsite.Text = "Website"
        Me.lblWebsite.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtAddress
        '
        Me.txtAddress.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tlpReporting.SetColumnSpan(Me.txtAddress, 2)
        Me.txtAddress.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtAddress.Identifier = Nothing
        Me.txtAddress.IsChanged = False
        Me.txtAddress.IsError = False
        Me.txtAddress.IsReadOnly = False
        Me.txtAddress.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.Enable
        Me.txtAddress.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.txtAddress.Location = New System.Drawing.Point(123, 51)
        Me.txtAddress.Multiline = True
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Prefix = Nothing
        Me.txtAddress.Size = New System.Drawing.Size(295, 81)
        Me.txtAddress.Suffix = Nothing
        Me.txtAddress.TabIndex = 3
        '
        'lblAddress
        '
        Me.lblAddress.AutoSize = True
        Me.lblAddress.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblAddress.Identifier = "ReportAddress"
        Me.lblAddress.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.Enable
        Me.lblAddress.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.lblAddress.Location = New System.Drawing.Point(23, 53)
        Me.lblAddress.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.OverrideColor = True
        Me.lblAddress.Prefix = Nothing
        Me.lblAddress.Size = New System.Drawing.Size(94, 82)
        Me.lblAddress.Suffix = Nothing
        Me.lblAddress.TabIndex = 2
        Me.lblAddress.Text = "Address"
        Me.lblAddress.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblCompany
        '
        Me.lblCompany.AutoSize = True
        Me.lblCompany.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblCompany.Identifier = "ReportCompany"
        Me.lblCompany.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.Enable
        Me.lblCompany.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.lblCompany.Location = New System.Drawing.Point(23, 25)
        Me.lblCompany.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.lblCompany.Name = "lblCompany"
        Me.lblCompany.OverrideColor = True
        Me.lblCompany.Prefix = Nothing
        Me.lblCompany.Size = New System.Drawing.Size(94, 23)
        Me.lblCompany.Suffix = Nothing
        Me.lblCompany.TabIndex = 0
        Me.lblCompany.Text = "Company"
        Me.lblCompany.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtCompany
        '
        Me.txtCompany.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tlpReporting.SetColumnSpan(Me.txtCompany, 2)
        Me.txtCompany.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtCompany.Identifier = Nothing
        Me.txtCompany.IsChanged = False
        Me.txtCompany.IsError = False
        Me.txtCompany.IsReadOnly = False
        Me.txtCompany.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.Enable
        Me.txtCompany.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.txtCompany.Location = New System.Drawing.Point(123, 23)
        Me.txtCompany.Name = "txtCompany"
        Me.txtCompany.Prefix = Nothing
        Me.txtCompany.Size = New System.Drawing.Size(295, 22)
        Me.txtCompany.Suffix = Nothing
        Me.txtCompany.TabIndex = 1
        '
        'lblPhone
        '
        Me.lblPhone.AutoSize = True
        Me.lblPhone.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPhone.Identifier = "ReportTelephone"
        Me.lblPhone.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.Enable
        Me.lblPhone.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.lblPhone.Location = New System.Drawing.Point(23, 140)
        Me.lblPhone.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.lblPhone.Name = "lblPhone"
        Me.lblPhone.OverrideColor = True
        Me.lblPhone.Prefix = Nothing
        Me.lblPhone.Size = New System.Drawing.Size(94, 23)
        Me.lblPhone.Suffix = Nothing
        Me.lblPhone.TabIndex = 4
        Me.lblPhone.Text = "Telephone"
        Me.lblPhone.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtPhone
        '
        Me.txtPhone.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tlpReporting.SetColumnSpan(Me.txtPhone, 2)
        Me.txtPhone.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtPhone.Identifier = Nothing
        Me.txtPhone.IsChanged = False
        Me.txtPhone.IsError = False
        Me.txtPhone.IsReadOnly = False
        Me.txtPhone.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.Enable
        Me.txtPhone.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.txtPhone.Location = New System.Drawing.Point(123, 138)
        Me.txtPhone.Name = "txtPhone"
        Me.txtPhone.Prefix = Nothing
        Me.txtPhone.Size = New System.Drawing.Size(295, 22)
        Me.txtPhone.Suffix = Nothing
        Me.txtPhone.TabIndex = 5
        '
        'lblEmail
        '
        Me.lblEmail.AutoSize = True
        Me.lblEmail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblEmail.Identifier = "ReportEmail"
        Me.lblEmail.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.Enable
        Me.lblEmail.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.lblEmail.Location = New System.Drawing.Point(23, 168)
        Me.lblEmail.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.OverrideColor = True
        Me.lblEmail.Prefix = Nothing
        Me.lblEmail.Size = New System.Drawing.Size(94, 23)
        Me.lblEmail.Suffix = Nothing
        Me.lblEmail.TabIndex = 6
        Me.lblEmail.Text = "Email"
        Me.lblEmail.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtEmail
        '
        Me.txtEmail.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tlpReporting.SetColumnSpan(Me.txtEmail, 2)
        Me.txtEmail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtEmail.Identifier = Nothing
        Me.txtEmail.IsChanged = False
        Me.txtEmail.IsError = False
        Me.txtEmail.IsReadOnly = False
        Me.txtEmail.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.Enable
        Me.txtEmail.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.txtEmail.Location = New System.Drawing.Point(123, 166)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Prefix = Nothing
        Me.txtEmail.Size = New System.Drawing.Size(295, 22)
        Me.txtEmail.Suffix = Nothing
        Me.txtEmail.TabIndex = 7
        '
        'txtWebsite
        '
        Me.txtWebsite.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tlpReporting.SetColumnSpan(Me.txtWebsite, 2)
        Me.txtWebsite.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtWebsite.Identifier = Nothing
        Me.txtWebsite.IsChanged = False
        Me.txtWebsite.IsError = False
        Me.txtWebsite.IsReadOnly = False
        Me.txtWebsite.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.Enable
        Me.txtWebsite.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.txtWebsite.Location = New System.Drawing.Point(123, 194)
        Me.txtWebsite.Name = "txtWebsite"
        Me.txtWebsite.Prefix = Nothing
        Me.txtWebsite.Size = New System.Drawing.Size(295, 22)
        Me.txtWebsite.Suffix = Nothing
        Me.txtWebsite.TabIndex = 9
        '
        'btnLogo
        '
        Me.btnLogo.AutosizeWidthOnText = False
        Me.btnLogo.BackColor = System.Drawing.Color.Transparent
        Me.btnLogo.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnLogo.Flash = False
        Me.btnLogo.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.btnLogo.Identifier = Nothing
        Me.btnLogo.Image = Nothing
        Me.btnLogo.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.Enable
        Me.btnLogo.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.btnLogo.Location = New System.Drawing.Point(396, 222)
        Me.btnLogo.MenuStyle = False
        Me.btnLogo.MinimumAutosizeWidth = 20
        Me.btnLogo.Name = "btnLogo"
        Me.btnLogo.PadAutosizeWidth = 5
        Me.btnLogo.Prefix = Nothing
        Me.btnLogo.Selected = False
        Me.btnLogo.Size = New System.Drawing.Size(22, 22)
        Me.btnLogo.Suffix = Nothing
        Me.btnLogo.TabIndex = 12
        Me.btnLogo.Text = "..."
        Me.btnLogo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Width = 100
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Width = 100
        '
        'lblAutoExport
        '
        Me.lblAutoExport.AutoSize = True
        Me.lblAutoExport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblAutoExport.Identifier = "AutoExportReports"
        Me.lblAutoExport.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.Enable
        Me.lblAutoExport.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.lblAutoExport.Location = New System.Drawing.Point(23, 252)
        Me.lblAutoExport.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.lblAutoExport.Name = "lblAutoExport"
        Me.lblAutoExport.OverrideColor = True
        Me.lblAutoExport.Prefix = Nothing
        Me.lblAutoExport.Size = New System.Drawing.Size(94, 26)
        Me.lblAutoExport.Suffix = Nothing
        Me.lblAutoExport.TabIndex = 17
        Me.lblAutoExport.Text = "Auto-Export  Reports as PDF"
        Me.lblAutoExport.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'chkAutoExport
        '
        Me.chkAutoExport.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.chkAutoExport.AutoSize = True
        Me.chkAutoExport.Identifier = Nothing
        Me.chkAutoExport.IsChanged = False
        Me.chkAutoExport.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.Enable
        Me.chkAutoExport.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.chkAutoExport.Location = New System.Drawing.Point(123, 255)
        Me.chkAutoExport.Name = "chkAutoExport"
        Me.chkAutoExport.PartnerLabel = Nothing
        Me.chkAutoExport.Prefix = Nothing
        Me.chkAutoExport.Size = New System.Drawing.Size(15, 14)
        Me.chkAutoExport.Suffix = Nothing
        Me.chkAutoExport.TabIndex = 23
        Me.chkAutoExport.UseVisualStyleBackColor = True
        Me.chkAutoExport.WordWrap = False
        '
        'lblExportFolder
        '
        Me.lblExportFolder.AutoSize = True
        Me.lblExportFolder.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblExportFolder.Identifier = "AutoExportFolder"
        Me.lblExportFolder.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.Enable
        Me.lblExportFolder.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.lblExportFolder.Location = New System.Drawing.Point(23, 283)
        Me.lblExportFolder.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.lblExportFolder.Name = "lblExportFolder"
        Me.lblExportFolder.OverrideColor = True
        Me.lblExportFolder.Prefix = Nothing
        Me.lblExportFolder.Size = New System.Drawing.Size(94, 69)
        Me.lblExportFolder.Suffix = Nothing
        Me.lblExportFolder.TabIndex = 24
        Me.lblExportFolder.Text = "Auto-Export Folder"
        Me.lblExportFolder.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtPDFFolder
        '
        Me.txtPDFFolder.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPDFFolder.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtPDFFolder.Identifier = Nothing
        Me.txtPDFFolder.IsChanged = False
        Me.txtPDFFolder.IsError = False
        Me.txtPDFFolder.IsReadOnly = False
        Me.txtPDFFolder.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.Enable
        Me.txtPDFFolder.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.txtPDFFolder.Location = New System.Drawing.Point(123, 281)
        Me.txtPDFFolder.Name = "txtPDFFolder"
        Me.txtPDFFolder.Prefix = Nothing
        Me.txtPDFFolder.Size = New System.Drawing.Size(267, 22)
        Me.txtPDFFolder.Suffix = Nothing
        Me.txtPDFFolder.TabIndex = 25
        '
        'btnPDFPath
        '
        Me.btnPDFPath.AutosizeWidthOnText = False
        Me.btnPDFPath.BackColor = System.Drawing.Color.Transparent
        Me.btnPDFPath.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnPDFPath.Flash = False
        Me.btnPDFPath.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.btnPDFPath.Identifier = Nothing
        Me.btnPDFPath.Image = Nothing
        Me.btnPDFPath.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.Enable
        Me.btnPDFPath.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.btnPDFPath.Location = New System.Drawing.Point(396, 281)
        Me.btnPDFPath.MenuStyle = False
        Me.btnPDFPath.MinimumAutosizeWidth = 20
        Me.btnPDFPath.Name = "btnPDFPath"
        Me.btnPDFPath.PadAutosizeWidth = 5
        Me.btnPDFPath.Prefix = Nothing
        Me.btnPDFPath.Selected = False
        Me.btnPDFPath.Size = New System.Drawing.Size(22, 22)
        Me.btnPDFPath.Suffix = Nothing
        Me.btnPDFPath.TabIndex = 26
        Me.btnPDFPath.Text = "..."
        Me.btnPDFPath.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'dlgSettings
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(577, 460)
        Me.Font = New System.Drawing.Font("Segoe UI", 8.0!)
        Me.ForeColor = System.Drawing.Color.White
        Me.HideCloseButton = False
        Me.Identifier = "Settings"
        Me.Name = "dlgSettings"
        Me.Text = "Settings"
        Me.pnlDialog.ResumeLayout(False)
        Me.tcSettings.ResumeLayout(False)
        Me.tpApplication.ResumeLayout(False)
        Me.tlpApplication.ResumeLayout(False)
        Me.tlpApplication.PerformLayout()
        CType(Me.nudMaxLogs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpScan.ResumeLayout(False)
        Me.tlpScanning.ResumeLayout(False)
        Me.grpBehaviour.ResumeLayout(False)
        Me.tlpBehaviour.ResumeLayout(False)
        Me.grpCOMPorts.ResumeLayout(False)
        Me.tlpCOM.ResumeLayout(False)
        Me.tlpCOM.PerformLayout()
        Me.tpLocalisation.ResumeLayout(False)
        Me.tlpLocalisation.ResumeLayout(False)
        Me.tlpLocalisation.PerformLayout()
        Me.tpReporting.ResumeLayout(False)
        Me.tlpReporting.ResumeLayout(False)
        Me.tlpReporting.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmbLanguage As Renriren.Controls.ComboBox
    Friend WithEvents txtOutput As Renriren.Controls.TextBox
    Friend WithEvents btnOutput As Renriren.Controls.Button
    Friend WithEvents btnOK As Renriren.Controls.Button
    Friend WithEvents btnCancel As Renriren.Controls.Button
    Friend WithEvents dlgOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents chkDontShow As Renriren.Controls.CheckBox
    Friend WithEvents chkDisableTransitions As Renriren.Controls.CheckBox
    Friend WithEvents tcSettings As Renriren.Controls.TabControl
    Friend WithEvents tpApplication As Renriren.Controls.TabPage
    Friend WithEvents tpLocalisation As Renriren.Controls.TabPage
    Friend WithEvents tpScan As Renriren.Controls.TabPage
    Friend WithEvents tpReporting As Renriren.Controls.TabPage
    Friend WithEvents tlpApplication As Renriren.Controls.TableLayoutPanel
    Friend WithEvents tlpLocalisation As Renriren.Controls.TableLayoutPanel
    Friend WithEvents lblLanguage As Renriren.Controls.Label
    Friend WithEvents tlpScanning As Renriren.Controls.TableLayoutPanel
    Friend WithEvents grpBehaviour As Renriren.Controls.GroupBox
    Friend WithEvents chkAutoFirst As Renriren.Controls.CheckBox
    Friend WithEvents chkScanOnStartup As Renriren.Controls.CheckBox
    Friend WithEvents chkStopScan As Renriren.Controls.CheckBox
    Friend WithEvents grpCOMPorts As Renriren.Controls.GroupBox
    Friend WithEvents chkAllCOM As Renriren.Controls.CheckBox
    Friend WithEvents lstCOMPorts As Renriren.Controls.ListViewEx
    Friend WithEvents lblLogs As Renriren.Controls.Label
    Friend WithEvents lblTemp As Renriren.Controls.Label
    Friend WithEvents chkKeepAlive As Renriren.Controls.CheckBox
    Friend WithEvents lblMaxLogs As Renriren.Controls.Label
    Friend WithEvents nudMaxLogs As Renriren.Controls.NumericUpDown
    Friend WithEvents cmbTheme As Renriren.Controls.ComboBox
    Friend WithEvents lblTheme As Renriren.Controls.Label
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents tlpReporting As Renriren.Controls.TableLayoutPanel
    Friend WithEvents txtLogo As Renriren.Controls.TextBox
    Friend WithEvents lblLogo As Renriren.Controls.Label
    Friend WithEvents lblWebsite As Renriren.Controls.Label
    Friend WithEvents txtAddress As Renriren.Controls.TextBox
    Friend WithEvents lblAddress As Renriren.Controls.Label
    Friend WithEvents lblCompany As Renriren.Controls.Label
    Friend WithEvents txtCompany As Renriren.Controls.TextBox
    Friend WithEvents lblPhone As Renriren.Controls.Label
    Friend WithEvents txtPhone As Renriren.Controls.TextBox
    Friend WithEvents lblEmail As Renriren.Controls.Label
    Friend WithEvents txtEmail As Renriren.Controls.TextBox
    Friend WithEvents txtWebsite As Renriren.Controls.TextBox
    Friend WithEvents btnLogo As Renriren.Controls.Button
    Friend WithEvents tlpBehaviour As Renriren.Controls.TableLayoutPanel
    Friend WithEvents tlpCOM As Renriren.Controls.TableLayoutPanel
    Friend WithEvents dlgFolder As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents cmbTemperature As Renriren.Controls.ComboBox
    Friend WithEvents lblPressure As Renriren.Controls.Label
    Friend WithEvents cmbPressure As Renriren.Controls.ComboBox
    Friend WithEvents txtPDFFolder As Renriren.Controls.TextBox
    Friend WithEvents lblExportFolder As Renriren.Controls.Label
    Friend WithEvents lblAutoExport As Renriren.Controls.Label
    Friend WithEvents chkAutoExport As Renriren.Controls.CheckBox
    Friend WithEvents btnPDFPath As Renriren.Controls.Button
End Class
