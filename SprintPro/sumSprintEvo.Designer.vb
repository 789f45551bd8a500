<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class sumSprintEvo
    Inherits Renriren.Controls.Page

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
        Me.tlpInfo = New Renriren.Controls.TableLayoutPanel()
        Me.imgSprint = New Renriren.Controls.PictureBox()
        Me.tlpValues = New Renriren.Controls.TableLayoutPanel()
        Me.lblSensorThree = New Renriren.Controls.Label()
        Me.lblType = New Renriren.Controls.Label()
        Me.lblSerial = New Renriren.Controls.Label()
        Me.lblVersion = New Renriren.Controls.Label()
        Me.lblCalDue = New Renriren.Controls.Label()
        Me.lblSensorOne = New Renriren.Controls.Label()
        Me.lblSensorTwo = New Renriren.Controls.Label()
        Me.lblSerialValue = New Renriren.Controls.Label()
        Me.lblVersionValue = New Renriren.Controls.Label()
        Me.lblCalDueValue = New Renriren.Controls.Label()
        Me.lblSensorOneValue = New Renriren.Controls.Label()
        Me.lblSensorTwoValue = New Renriren.Controls.Label()
        Me.lblSensorThreeValue = New Renriren.Controls.Label()
        Me.tlpInfo.SuspendLayout()
        CType(Me.imgSprint, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tlpValues.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpInfo
        '
        Me.tlpInfo.ColumnCount = 2
        Me.tlpInfo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpInfo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpInfo.Controls.Add(Me.imgSprint, 0, 0)
        Me.tlpInfo.Controls.Add(Me.tlpValues, 1, 0)
        Me.tlpInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpInfo.Location = New System.Drawing.Point(0, 0)
        Me.tlpInfo.Name = "tlpInfo"
        Me.tlpInfo.Padding = New System.Windows.Forms.Padding(0, 0, 0, 100)
        Me.tlpInfo.RowCount = 1
        Me.tlpInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpInfo.Size = New System.Drawing.Size(608, 585)
        Me.tlpInfo.TabIndex = 2
        '
        'imgSprint
        '
        Me.imgSprint.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.imgSprint.Image = Nothing
        Me.imgSprint.Location = New System.Drawing.Point(3, 3)
        Me.imgSprint.Name = "imgSprint"
        Me.imgSprint.Size = New System.Drawing.Size(298, 479)
        Me.imgSprint.TabIndex = 1
        Me.imgSprint.TabStop = False
        '
        'tlpValues
        '
        Me.tlpValues.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.tlpValues.AutoSize = True
        Me.tlpValues.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpValues.ColumnCount = 2
        Me.tlpValues.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpValues.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpValues.Controls.Add(Me.lblSensorThree, 0, 6)
        Me.tlpValues.Controls.Add(Me.lblType, 0, 0)
        Me.tlpValues.Controls.Add(Me.lblSerial, 0, 1)
        Me.tlpValues.Controls.Add(Me.lblVersion, 0, 2)
        Me.tlpValues.Controls.Add(Me.lblCalDue, 0, 3)
        Me.tlpValues.Controls.Add(Me.lblSensorOne, 0, 4)
        Me.tlpValues.Controls.Add(Me.lblSensorTwo, 0, 5)
        Me.tlpValues.Controls.Add(Me.lblSerialValue, 1, 1)
        Me.tlpValues.Controls.Add(Me.lblVersionValue, 1, 2)
        Me.tlpValues.Controls.Add(Me.lblCalDueValue, 1, 3)
        Me.tlpValues.Controls.Add(Me.lblSensorOneValue, 1, 4)
        Me.tlpValues.Controls.Add(Me.lblSensorTwoValue, 1, 5)
        Me.tlpValues.Controls.Add(Me.lblSensorThreeValue, 1, 6)
        Me.tlpValues.Location = New System.Drawing.Point(308, 39)
        Me.tlpValues.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.tlpValues.Name = "tlpValues"
        Me.tlpValues.Padding = New System.Windows.Forms.Padding(0, 0, 0, 250)
        Me.tlpValues.RowCount = 7
        Me.tlpValues.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpValues.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpValues.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpValues.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpValues.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpValues.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpValues.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpValues.Size = New System.Drawing.Size(203, 406)
        Me.tlpValues.TabIndex = 0
        '
        'lblSensorThree
        '
        Me.lblSensorThree.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSensorThree.AutoSize = True
        Me.lblSensorThree.Identifier = "Sensor"
        Me.lblSensorThree.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None
        Me.lblSensorThree.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.lblSensorThree.Location = New System.Drawing.Point(25, 135)
        Me.lblSensorThree.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblSensorThree.Name = "lblSensorThree"
        Me.lblSensorThree.OverrideColor = True
        Me.lblSensorThree.Prefix = Nothing
        Me.lblSensorThree.Size = New System.Drawing.Size(107, 21)
        Me.lblSensorThree.Suffix = " 3"
        Me.lblSensorThree.TabIndex = 6
        Me.lblSensorThree.Text = "[SensorThree]"
        '
        'lblType
        '
        Me.lblType.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblType.AutoSize = True
        Me.tlpValues.SetColumnSpan(Me.lblType, 2)
        Me.lblType.Font = New System.Drawing.Font("Segoe UI", 16.0!, System.Drawing.FontStyle.Bold)
        Me.lblType.Identifier = Nothing
        Me.lblType.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None
        Me.lblType.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.lblType.Location = New System.Drawing.Point(27, 0)
        Me.lblType.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblType.Name = "lblType"
        Me.lblType.OverrideColor = True
        Me.lblType.Prefix = Nothing
        Me.lblType.Size = New System.Drawing.Size(149, 30)
        Me.lblType.Suffix = Nothing
        Me.lblType.TabIndex = 0
        Me.lblType.Text = "[DeviceType]"
        '
        'lblSerial
        '
        Me.lblSerial.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSerial.AutoSize = True
        Me.lblSerial.Identifier = "Serial"
        Me.lblSerial.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None
        Me.lblSerial.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.lblSerial.Location = New System.Drawing.Point(27, 30)
        Me.lblSerial.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblSerial.Name = "lblSerial"
        Me.lblSerial.OverrideColor = True
        Me.lblSerial.Prefix = Nothing
        Me.lblSerial.Size = New System.Drawing.Size(105, 21)
        Me.lblSerial.Suffix = Nothing
        Me.lblSerial.TabIndex = 1
        Me.lblSerial.Text = "[DeviceSerial]"
        '
        'lblVersion
        '
        Me.lblVersion.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblVersion.AutoSize = True
        Me.lblVersion.Identifier = "Version"
        Me.lblVersion.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None
        Me.lblVersion.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.lblVersion.Location = New System.Drawing.Point(4, 51)
        Me.lblVersion.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.OverrideColor = True
        Me.lblVersion.Prefix = Nothing
        Me.lblVersion.Size = New System.Drawing.Size(128, 21)
        Me.lblVersion.Suffix = Nothing
        Me.lblVersion.TabIndex = 2
        Me.lblVersion.Text = "[DeviceSoftware]"
        '
        'lblCalDue
        '
        Me.lblCalDue.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCalDue.AutoSize = True
        Me.lblCalDue.Identifier = "CalibrationDue"
        Me.lblCalDue.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None
        Me.lblCalDue.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.lblCalDue.Location = New System.Drawing.Point(8, 72)
        Me.lblCalDue.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblCalDue.Name = "lblCalDue"
        Me.lblCalDue.OverrideColor = True
        Me.lblCalDue.Prefix = Nothing
        Me.lblCalDue.Size = New System.Drawing.Size(124, 21)
        Me.lblCalDue.Suffix = Nothing
        Me.lblCalDue.TabIndex = 3
        Me.lblCalDue.Text = "[CalibrationDue]"
        '
        'lblSensorOne
        '
        Me.lblSensorOne.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSensorOne.AutoSize = True
        Me.lblSensorOne.Identifier = "Sensor"
        Me.lblSensorOne.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None
        Me.lblSensorOne.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.lblSensorOne.Location = New System.Drawing.Point(35, 93)
        Me.lblSensorOne.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblSensorOne.Name = "lblSensorOne"
        Me.lblSensorOne.OverrideColor = True
        Me.lblSensorOne.Prefix = Nothing
        Me.lblSensorOne.Size = New System.Drawing.Size(97, 21)
        Me.lblSensorOne.Suffix = " 1"
        Me.lblSensorOne.TabIndex = 4
        Me.lblSensorOne.Text = "[SensorOne]"
        '
        'lblSensorTwo
        '
        Me.lblSensorTwo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSensorTwo.AutoSize = True
        Me.lblSensorTwo.Identifier = "Sensor"
        Me.lblSensorTwo.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None
        Me.lblSensorTwo.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.lblSensorTwo.Location = New System.Drawing.Point(35, 114)
        Me.lblSensorTwo.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblSensorTwo.Name = "lblSensorTwo"
        Me.lblSensorTwo.OverrideColor = True
        Me.lblSensorTwo.Prefix = Nothing
        Me.lblSensorTwo.Size = New System.Drawing.Size(97, 21)
        Me.lblSensorTwo.Suffix = " 2"
        Me.lblSensorTwo.TabIndex = 5
        Me.lblSensorTwo.Text = "[SensorTwo]"
        '
        'lblSerialValue
        '
        Me.lblSerialValue.AutoSize = True
        Me.lblSerialValue.Identifier = ""
        Me.lblSerialValue.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None
        Me.lblSerialValue.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.lblSerialValue.Location = New System.Drawing.Point(140, 30)
        Me.lblSerialValue.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblSerialValue.Name = "lblSerialValue"
        Me.lblSerialValue.OverrideColor = True
        Me.lblSerialValue.Prefix = Nothing
        Me.lblSerialValue.Size = New System.Drawing.Size(59, 21)
        Me.lblSerialValue.Suffix = Nothing
        Me.lblSerialValue.TabIndex = 7
        Me.lblSerialValue.Text = "[Value]"
        '
        'lblVersionValue
        '
        Me.lblVersionValue.AutoSize = True
        Me.lblVersionValue.Identifier = ""
        Me.lblVersionValue.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None
        Me.lblVersionValue.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.lblVersionValue.Location = New System.Drawing.Point(140, 51)
        Me.lblVersionValue.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblVersionValue.Name = "lblVersionValue"
        Me.lblVersionValue.OverrideColor = True
        Me.lblVersionValue.Prefix = Nothing
        Me.lblVersionValue.Size = New System.Drawing.Size(59, 21)
        Me.lblVersionValue.Suffix = Nothing
        Me.lblVersionValue.TabIndex = 8
        Me.lblVersionValue.Text = "[Value]"
        '
        'lblCalDueValue
        '
        Me.lblCalDueValue.AutoSize = True
        Me.lblCalDueValue.Identifier = ""
        Me.lblCalDueValue.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None
        Me.lblCalDueValue.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.lblCalDueValue.Location = New System.Drawing.Point(140, 72)
        Me.lblCalDueValue.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblCalDueValue.Name = "lblCalDueValue"
        Me.lblCalDueValue.OverrideColor = True
        Me.lblCalDueValue.Prefix = Nothing
        Me.lblCalDueValue.Size = New System.Drawing.Size(59, 21)
        Me.lblCalDueValue.Suffix = Nothing
        Me.lblCalDueValue.TabIndex = 9
        Me.lblCalDueValue.Text = "[Value]"
        '
        'lblSensorOneValue
        '
        Me.lblSensorOneValue.AutoSize = True
        Me.lblSensorOneValue.Identifier = ""
        Me.lblSensorOneValue.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None
        Me.lblSensorOneValue.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.lblSensorOneValue.Location = New System.Drawing.Point(140, 93)
        Me.lblSensorOneValue.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblSensorOneValue.Name = "lblSensorOneValue"
        Me.lblSensorOneValue.OverrideColor = True
        Me.lblSensorOneValue.Prefix = Nothing
        Me.lblSensorOneValue.Size = New System.Drawing.Size(59, 21)
        Me.lblSensorOneValue.Suffix = Nothing
        Me.lblSensorOneValue.TabIndex = 10
        Me.lblSensorOneValue.Text = "[Value]"
        '
        'lblSensorTwoValue
        '
        Me.lblSensorTwoValue.AutoSize = True
        Me.lblSensorTwoValue.Identifier = ""
        Me.lblSensorTwoValue.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None
        Me.lblSensorTwoValue.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.lblSensorTwoValue.Location = New System.Drawing.Point(140, 114)
        Me.lblSensorTwoValue.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblSensorTwoValue.Name = "lblSensorTwoValue"
        Me.lblSensorTwoValue.OverrideColor = True
        Me.lblSensorTwoValue.Prefix = Nothing
        Me.lblSensorTwoValue.Size = New System.Drawing.Size(59, 21)
        Me.lblSensorTwoValue.Suffix = Nothing
        Me.lblSensorTwoValue.TabIndex = 11
        Me.lblSensorTwoValue.Text = "[Value]"
        '
        'lblSensorThreeValue
        '
        Me.lblSensorThreeValue.AutoSize = True
        Me.lblSensorThreeValue.Identifier = ""
        Me.lblSensorThreeValue.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None
        Me.lblSensorThreeValue.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.lblSensorThreeValue.Location = New System.Drawing.Point(140, 135)
        Me.lblSensorThreeValue.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblSensorThreeValue.Name = "lblSensorThreeValue"
        Me.lblSensorThreeValue.OverrideColor = True
        Me.lblSensorThreeValue.Prefix = Nothing
        Me.lblSensorThreeValue.Size = New System.Drawing.Size(59, 21)
        Me.lblSensorThreeValue.Suffix = Nothing
        Me.lblSensorThreeValue.TabIndex = 12
        Me.lblSensorThreeValue.Text = "[Value]"
        '
        'sumSprintEvo
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.tlpInfo)
        Me.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Name = "sumSprintEvo"
        Me.Size = New System.Drawing.Size(608, 585)
        Me.tlpInfo.ResumeLayout(False)
        Me.tlpInfo.PerformLayout()
        CType(Me.imgSprint, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tlpValues.ResumeLayout(False)
        Me.tlpValues.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tlpValues As Renriren.Controls.TableLayoutPanel
    Friend WithEvents lblSensorThree As Renriren.Controls.Label
    Friend WithEvents lblType As Renriren.Controls.Label
    Friend WithEvents lblSerial As Renriren.Controls.Label
    Friend WithEvents lblVersion As Renriren.Controls.Label
    Friend WithEvents lblCalDue As Renriren.Controls.Label
    Friend WithEvents lblSensorOne As Renriren.Controls.Label
    Friend WithEvents lblSensorTwo As Renriren.Controls.Label
    Friend WithEvents lblSerialValue As Renriren.Controls.Label
    Friend WithEvents lblVersionValue As Renriren.Controls.Label
    Friend WithEvents lblCalDueValue As Renriren.Controls.Label
    Friend WithEvents lblSensorOneValue As Renriren.Controls.Label
    Friend WithEvents lblSensorTwoValue As Renriren.Controls.Label
    Friend WithEvents lblSensorThreeValue As Renriren.Controls.Label
    Friend WithEvents imgSprint As Renriren.Controls.PictureBox
    Friend WithEvents tlpInfo As Renriren.Controls.TableLayoutPanel
End Class
