<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class confSprintGeneral
    Inherits Renriren.Controls.ConfigSection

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
        Me.tlpConfig1 = New Renriren.Controls.TableLayoutPanel
        Me.cmbCOAlarm = New Renriren.Controls.ComboBox
        Me.cmbEfficiency = New Renriren.Controls.ComboBox
        Me.cmbBacklight = New Renriren.Controls.ComboBox
        Me.lblFuelSelection = New Renriren.Controls.Label
        Me.lblBacklight = New Renriren.Controls.Label
        Me.lblTimeout = New Renriren.Controls.Label
        Me.lblEfficiency = New Renriren.Controls.Label
        Me.lblCOAlarm = New Renriren.Controls.Label
        Me.cmbFuelSelection = New Renriren.Controls.ComboBox
        Me.nudTimeout = New Renriren.Controls.NumericUpDown
        Me.tlpConfig2 = New Renriren.Controls.TableLayoutPanel
        Me.lblContrast = New Renriren.Controls.Label
        Me.lblPressure = New Renriren.Controls.Label
        Me.lblTemperature = New Renriren.Controls.Label
        Me.lblClick = New Renriren.Controls.Label
        Me.cmbPressure = New Renriren.Controls.ComboBox
        Me.cmbTemperature = New Renriren.Controls.ComboBox
        Me.chkClick = New Renriren.Controls.CheckBox
        Me.trkContrast = New Renriren.Controls.TrackBar
        Me.tlpConfig1.SuspendLayout()
        CType(Me.nudTimeout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tlpConfig2.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpConfig1
        '
        Me.tlpConfig1.AutoSize = True
        Me.tlpConfig1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpConfig1.ColumnCount = 2
        Me.tlpConfig1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 200.0!))
        Me.tlpConfig1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 150.0!))
        Me.tlpConfig1.Controls.Add(Me.cmbCOAlarm, 1, 4)
        Me.tlpConfig1.Controls.Add(Me.cmbEfficiency, 1, 3)
        Me.tlpConfig1.Controls.Add(Me.cmbBacklight, 1, 1)
        Me.tlpConfig1.Controls.Add(Me.lblFuelSelection, 0, 0)
        Me.tlpConfig1.Controls.Add(Me.lblBacklight, 0, 1)
        Me.tlpConfig1.Controls.Add(Me.lblTimeout, 0, 2)
        Me.tlpConfig1.Controls.Add(Me.lblEfficiency, 0, 3)
        Me.tlpConfig1.Controls.Add(Me.lblCOAlarm, 0, 4)
        Me.tlpConfig1.Controls.Add(Me.cmbFuelSelection, 1, 0)
        Me.tlpConfig1.Controls.Add(Me.nudTimeout, 1, 2)
        Me.tlpConfig1.Location = New System.Drawing.Point(160, 10)
        Me.tlpConfig1.Margin = New System.Windows.Forms.Padding(10, 0, 10, 0)
        Me.tlpConfig1.Name = "tlpConfig1"
        Me.tlpConfig1.RowCount = 5
        Me.tlpConfig1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tlpConfig1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tlpConfig1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tlpConfig1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tlpConfig1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tlpConfig1.Size = New System.Drawing.Size(350, 149)
        Me.tlpConfig1.TabIndex = 0
        '
        'cmbCOAlarm
        '
        Me.cmbCOAlarm.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbCOAlarm.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbCOAlarm.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCOAlarm.FormattingEnabled = True
        Me.cmbCOAlarm.IsChanged = False
        Me.cmbCOAlarm.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.NoAccess
        Me.cmbCOAlarm.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.cmbCOAlarm.Location = New System.Drawing.Point(203, 122)
        Me.cmbCOAlarm.Name = "cmbCOAlarm"
        Me.cmbCOAlarm.Size = New System.Drawing.Size(144, 24)
        Me.cmbCOAlarm.TabIndex = 9
        Me.cmbCOAlarm.TextInputIsAllowed = False
        '
        'cmbEfficiency
        '
        Me.cmbEfficiency.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbEfficiency.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbEfficiency.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEfficiency.FormattingEnabled = True
        Me.cmbEfficiency.IsChanged = False
        Me.cmbEfficiency.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.NoAccess
        Me.cmbEfficiency.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.cmbEfficiency.Location = New System.Drawing.Point(203, 92)
        Me.cmbEfficiency.Name = "cmbEfficiency"
        Me.cmbEfficiency.Size = New System.Drawing.Size(144, 24)
        Me.cmbEfficiency.TabIndex = 8
        Me.cmbEfficiency.TextInputIsAllowed = False
        '
        'cmbBacklight
        '
        Me.cmbBacklight.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbBacklight.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbBacklight.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBacklight.FormattingEnabled = True
        Me.cmbBacklight.IsChanged = False
        Me.cmbBacklight.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.NoAccess
        Me.cmbBacklight.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.cmbBacklight.Location = New System.Drawing.Point(203, 33)
        Me.cmbBacklight.Name = "cmbBacklight"
        Me.cmbBacklight.Size = New System.Drawing.Size(144, 24)
        Me.cmbBacklight.TabIndex = 6
        Me.cmbBacklight.TextInputIsAllowed = False
        '
        'lblFuelSelection
        '
        Me.lblFuelSelection.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblFuelSelection.AutoSize = True
        Me.lblFuelSelection.Identifier = "SelectedFuel"
        Me.lblFuelSelection.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.NoAccess
        Me.lblFuelSelection.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.lblFuelSelection.Location = New System.Drawing.Point(109, 7)
        Me.lblFuelSelection.Name = "lblFuelSelection"
        Me.lblFuelSelection.OverrideColor = True
        Me.lblFuelSelection.Prefix = Nothing
        Me.lblFuelSelection.Size = New System.Drawing.Size(88, 15)
        Me.lblFuelSelection.Suffix = Nothing
        Me.lblFuelSelection.TabIndex = 0
        Me.lblFuelSelection.Text = "[Fuel Selection]"
        '
        'lblBacklight
        '
        Me.lblBacklight.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblBacklight.AutoSize = True
        Me.lblBacklight.Identifier = "BacklightControl"
        Me.lblBacklight.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.NoAccess
        Me.lblBacklight.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.lblBacklight.Location = New System.Drawing.Point(90, 37)
        Me.lblBacklight.Name = "lblBacklight"
        Me.lblBacklight.OverrideColor = True
        Me.lblBacklight.Prefix = Nothing
        Me.lblBacklight.Size = New System.Drawing.Size(107, 15)
        Me.lblBacklight.Suffix = Nothing
        Me.lblBacklight.TabIndex = 1
        Me.lblBacklight.Text = "[Backlight Control]"
        '
        'lblTimeout
        '
        Me.lblTimeout.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblTimeout.AutoSize = True
        Me.lblTimeout.Identifier = "AutoOffTimeout"
        Me.lblTimeout.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.NoAccess
        Me.lblTimeout.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.lblTimeout.Location = New System.Drawing.Point(86, 67)
        Me.lblTimeout.Name = "lblTimeout"
        Me.lblTimeout.OverrideColor = True
        Me.lblTimeout.Prefix = Nothing
        Me.lblTimeout.Size = New System.Drawing.Size(111, 15)
        Me.lblTimeout.Suffix = Nothing
        Me.lblTimeout.TabIndex = 2
        Me.lblTimeout.Text = "[Auto-Off Timeout]"
        '
        'lblEfficiency
        '
        Me.lblEfficiency.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblEfficiency.AutoSize = True
        Me.lblEfficiency.Identifier = "Efficiency"
        Me.lblEfficiency.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.NoAccess
        Me.lblEfficiency.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.lblEfficiency.Location = New System.Drawing.Point(131, 96)
        Me.lblEfficiency.Name = "lblEfficiency"
        Me.lblEfficiency.OverrideColor = True
        Me.lblEfficiency.Prefix = Nothing
        Me.lblEfficiency.Size = New System.Drawing.Size(66, 15)
        Me.lblEfficiency.Suffix = Nothing
        Me.lblEfficiency.TabIndex = 3
        Me.lblEfficiency.Text = "[Efficiency]"
        '
        'lblCOAlarm
        '
        Me.lblCOAlarm.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblCOAlarm.AutoSize = True
        Me.lblCOAlarm.Identifier = "COAlarm"
        Me.lblCOAlarm.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.NoAccess
        Me.lblCOAlarm.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.lblCOAlarm.Location = New System.Drawing.Point(130, 126)
        Me.lblCOAlarm.Name = "lblCOAlarm"
        Me.lblCOAlarm.OverrideColor = True
        Me.lblCOAlarm.Prefix = Nothing
        Me.lblCOAlarm.Size = New System.Drawing.Size(67, 15)
        Me.lblCOAlarm.Suffix = Nothing
        Me.lblCOAlarm.TabIndex = 4
        Me.lblCOAlarm.Text = "[CO Alarm]"
        '
        'cmbFuelSelection
        '
        Me.cmbFuelSelection.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbFuelSelection.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbFuelSelection.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFuelSelection.FormattingEnabled = True
        Me.cmbFuelSelection.IsChanged = False
        Me.cmbFuelSelection.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.NoAccess
        Me.cmbFuelSelection.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.cmbFuelSelection.Location = New System.Drawing.Point(203, 3)
        Me.cmbFuelSelection.Name = "cmbFuelSelection"
        Me.cmbFuelSelection.Size = New System.Drawing.Size(144, 24)
        Me.cmbFuelSelection.TabIndex = 5
        Me.cmbFuelSelection.TextInputIsAllowed = False
        '
        'nudTimeout
        '
        Me.nudTimeout.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.nudTimeout.BackColor = System.Drawing.Color.WhiteSmoke
        Me.nudTimeout.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.nudTimeout.ForeColor = System.Drawing.Color.Black
        Me.nudTimeout.InError = False
        Me.nudTimeout.IsChanged = False
        Me.nudTimeout.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.NoAccess
        Me.nudTimeout.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.nudTimeout.Location = New System.Drawing.Point(203, 63)
        Me.nudTimeout.Maximum = New Decimal(New Integer() {300, 0, 0, 0})
        Me.nudTimeout.Name = "nudTimeout"
        Me.nudTimeout.Size = New System.Drawing.Size(144, 23)
        Me.nudTimeout.TabIndex = 7
        Me.nudTimeout.UnitString = ""
        Me.nudTimeout.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'tlpConfig2
        '
        Me.tlpConfig2.AutoSize = True
        Me.tlpConfig2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpConfig2.ColumnCount = 2
        Me.tlpConfig2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 200.0!))
        Me.tlpConfig2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 150.0!))
        Me.tlpConfig2.Controls.Add(Me.lblContrast, 0, 3)
        Me.tlpConfig2.Controls.Add(Me.lblPressure, 0, 0)
        Me.tlpConfig2.Controls.Add(Me.lblTemperature, 0, 1)
        Me.tlpConfig2.Controls.Add(Me.lblClick, 0, 2)
        Me.tlpConfig2.Controls.Add(Me.cmbPressure, 1, 0)
        Me.tlpConfig2.Controls.Add(Me.cmbTemperature, 1, 1)
        Me.tlpConfig2.Controls.Add(Me.chkClick, 1, 2)
        Me.tlpConfig2.Controls.Add(Me.trkContrast, 1, 3)
        Me.tlpConfig2.Location = New System.Drawing.Point(160, 159)
        Me.tlpConfig2.Margin = New System.Windows.Forms.Padding(10, 0, 10, 0)
        Me.tlpConfig2.Name = "tlpConfig2"
        Me.tlpConfig2.RowCount = 4
        Me.tlpConfig2.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tlpConfig2.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tlpConfig2.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tlpConfig2.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tlpConfig2.Size = New System.Drawing.Size(350, 109)
        Me.tlpConfig2.TabIndex = 1
        '
        'lblContrast
        '
        Me.lblContrast.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblContrast.AutoSize = True
        Me.lblContrast.Identifier = "Contrast"
        Me.lblContrast.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.NoAccess
        Me.lblContrast.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.lblContrast.Location = New System.Drawing.Point(137, 87)
        Me.lblContrast.Name = "lblContrast"
        Me.lblContrast.OverrideColor = True
        Me.lblContrast.Prefix = Nothing
        Me.lblContrast.Size = New System.Drawing.Size(60, 15)
        Me.lblContrast.Suffix = Nothing
        Me.lblContrast.TabIndex = 4
        Me.lblContrast.Text = "[Contrast]"
        '
        'lblPressure
        '
        Me.lblPressure.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblPressure.AutoSize = True
        Me.lblPressure.Identifier = "PressureUnits"
        Me.lblPressure.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.NoAccess
        Me.lblPressure.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.lblPressure.Location = New System.Drawing.Point(138, 7)
        Me.lblPressure.Name = "lblPressure"
        Me.lblPressure.OverrideColor = True
        Me.lblPressure.Prefix = Nothing
        Me.lblPressure.Size = New System.Drawing.Size(59, 15)
        Me.lblPressure.Suffix = Nothing
        Me.lblPressure.TabIndex = 1
        Me.lblPressure.Text = "[Pressure]"
        '
        'lblTemperature
        '
        Me.lblTemperature.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblTemperature.AutoSize = True
        Me.lblTemperature.Identifier = "TemperatureUnits"
        Me.lblTemperature.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.NoAccess
        Me.lblTemperature.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.lblTemperature.Location = New System.Drawing.Point(114, 37)
        Me.lblTemperature.Name = "lblTemperature"
        Me.lblTemperature.OverrideColor = True
        Me.lblTemperature.Prefix = Nothing
        Me.lblTemperature.Size = New System.Drawing.Size(83, 15)
        Me.lblTemperature.Suffix = Nothing
        Me.lblTemperature.TabIndex = 2
        Me.lblTemperature.Text = "[Temperature]"
        '
        'lblClick
        '
        Me.lblClick.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblClick.AutoSize = True
        Me.lblClick.Identifier = "ClickDisabled"
        Me.lblClick.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.NoAccess
        Me.lblClick.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.lblClick.Location = New System.Drawing.Point(108, 62)
        Me.lblClick.Name = "lblClick"
        Me.lblClick.OverrideColor = True
        Me.lblClick.Prefix = Nothing
        Me.lblClick.Size = New System.Drawing.Size(89, 15)
        Me.lblClick.Suffix = Nothing
        Me.lblClick.TabIndex = 3
        Me.lblClick.Text = "[Click Disabled]"
        '
        'cmbPressure
        '
        Me.cmbPressure.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbPressure.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbPressure.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPressure.FormattingEnabled = True
        Me.cmbPressure.IsChanged = False
        Me.cmbPressure.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.NoAccess
        Me.cmbPressure.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.cmbPressure.Location = New System.Drawing.Point(203, 3)
        Me.cmbPressure.Name = "cmbPressure"
        Me.cmbPressure.Size = New System.Drawing.Size(144, 24)
        Me.cmbPressure.TabIndex = 7
        Me.cmbPressure.TextInputIsAllowed = False
        '
        'cmbTemperature
        '
        Me.cmbTemperature.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbTemperature.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbTemperature.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTemperature.FormattingEnabled = True
        Me.cmbTemperature.IsChanged = False
        Me.cmbTemperature.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.NoAccess
        Me.cmbTemperature.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.cmbTemperature.Location = New System.Drawing.Point(203, 33)
        Me.cmbTemperature.Name = "cmbTemperature"
        Me.cmbTemperature.Size = New System.Drawing.Size(144, 24)
        Me.cmbTemperature.TabIndex = 8
        Me.cmbTemperature.TextInputIsAllowed = False
        '
        'chkClick
        '
        Me.chkClick.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.chkClick.AutoSize = True
        Me.chkClick.Identifier = Nothing
        Me.chkClick.IsChanged = False
        Me.chkClick.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.NoAccess
        Me.chkClick.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.chkClick.Location = New System.Drawing.Point(203, 63)
        Me.chkClick.Name = "chkClick"
        Me.chkClick.PartnerLabel = Nothing
        Me.chkClick.Prefix = Nothing
        Me.chkClick.Size = New System.Drawing.Size(15, 14)
        Me.chkClick.Suffix = Nothing
        Me.chkClick.TabIndex = 9
        Me.chkClick.UseVisualStyleBackColor = True
        Me.chkClick.WordWrap = False
        '
        'trkContrast
        '
        Me.trkContrast.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.trkContrast.DoubleTracker = False
        Me.trkContrast.IsTransparent = False
        Me.trkContrast.Location = New System.Drawing.Point(203, 83)
        Me.trkContrast.Maximum = New Decimal(New Integer() {896, 0, 0, 0})
        Me.trkContrast.Minimum = New Decimal(New Integer() {129, 0, 0, 0})
        Me.trkContrast.Name = "trkContrast"
        Me.trkContrast.Orientation = Renriren.Controls.TrackBar.TrackBarOrientation.Horizontal
        Me.trkContrast.Size = New System.Drawing.Size(144, 23)
        Me.trkContrast.TabIndex = 10
        Me.trkContrast.Text = "TrackBar1"
        Me.trkContrast.Value = New Decimal(New Integer() {129, 0, 0, 0})
        Me.trkContrast.Value2 = New Decimal(New Integer() {129, 0, 0, 0})
        '
        'confSprintGeneral
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.tlpConfig1)
        Me.Controls.Add(Me.tlpConfig2)
        Me.Identifier = "General"
        Me.Name = "confSprintGeneral"
        Me.Size = New System.Drawing.Size(704, 288)
        Me.tlpConfig1.ResumeLayout(False)
        Me.tlpConfig1.PerformLayout()
        CType(Me.nudTimeout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tlpConfig2.ResumeLayout(False)
        Me.tlpConfig2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tlpConfig1 As Renriren.Controls.TableLayoutPanel
    Friend WithEvents lblFuelSelection As Renriren.Controls.Label
    Friend WithEvents lblBacklight As Renriren.Controls.Label
    Friend WithEvents lblTimeout As Renriren.Controls.Label
    Friend WithEvents lblEfficiency As Renriren.Controls.Label
    Friend WithEvents lblCOAlarm As Renriren.Controls.Label
    Friend WithEvents cmbFuelSelection As Renriren.Controls.ComboBox
    Friend WithEvents tlpConfig2 As Renriren.Controls.TableLayoutPanel
    Friend WithEvents lblContrast As Renriren.Controls.Label
    Friend WithEvents lblPressure As Renriren.Controls.Label
    Friend WithEvents lblTemperature As Renriren.Controls.Label
    Friend WithEvents lblClick As Renriren.Controls.Label
    Friend WithEvents cmbCOAlarm As Renriren.Controls.ComboBox
    Friend WithEvents cmbEfficiency As Renriren.Controls.ComboBox
    Friend WithEvents cmbBacklight As Renriren.Controls.ComboBox
    Friend WithEvents nudTimeout As Renriren.Controls.NumericUpDown
    Friend WithEvents cmbPressure As Renriren.Controls.ComboBox
    Friend WithEvents cmbTemperature As Renriren.Controls.ComboBox
    Friend WithEvents chkClick As Renriren.Controls.CheckBox
    Friend WithEvents trkContrast As Renriren.Controls.TrackBar
End Class
