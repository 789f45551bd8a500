<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class pgHome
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
        Me.tlpHome = New Renriren.Controls.TableLayoutPanel()
        Me.pnlBottom = New Renriren.Controls.Panel()
        Me.pnlHeader = New Renriren.Controls.Panel()
        Me.tlpHeader = New Renriren.Controls.TableLayoutPanel()
        Me.imgSprint = New Renriren.Controls.PictureBox()
        Me.lblWelcome = New Renriren.Controls.Label()
        Me.tlpStart = New Renriren.Controls.TableLayoutPanel()
        Me.imgStart = New Renriren.Controls.PictureBox()
        Me.lblStart1 = New Renriren.Controls.Label()
        Me.lblStart3 = New Renriren.Controls.Label()
        Me.pnlTop = New Renriren.Controls.Panel()
        Me.tlpHome.SuspendLayout()
        Me.pnlHeader.SuspendLayout()
        Me.tlpHeader.SuspendLayout()
        CType(Me.imgSprint, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tlpStart.SuspendLayout()
        CType(Me.imgStart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tlpHome
        '
        Me.tlpHome.ColumnCount = 1
        Me.tlpHome.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpHome.Controls.Add(Me.pnlBottom, 0, 2)
        Me.tlpHome.Controls.Add(Me.pnlHeader, 0, 1)
        Me.tlpHome.Controls.Add(Me.pnlTop, 0, 0)
        Me.tlpHome.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpHome.Location = New System.Drawing.Point(0, 0)
        Me.tlpHome.Name = "tlpHome"
        Me.tlpHome.RowCount = 3
        Me.tlpHome.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpHome.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpHome.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpHome.Size = New System.Drawing.Size(755, 683)
        Me.tlpHome.TabIndex = 1
        '
        'pnlBottom
        '
        Me.pnlBottom.BackColor = System.Drawing.Color.MidnightBlue
        Me.pnlBottom.BackgroundStyle = Renriren.Controls.Panel.PanelBackgroundStyle.Standard
        Me.pnlBottom.BorderBottom = True
        Me.pnlBottom.BorderLeft = True
        Me.pnlBottom.BorderRight = True
        Me.pnlBottom.BorderTop = False
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBottom.Highlight = False
        Me.pnlBottom.Location = New System.Drawing.Point(10, 612)
        Me.pnlBottom.Margin = New System.Windows.Forms.Padding(10, 0, 10, 10)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(735, 61)
        Me.pnlBottom.TabIndex = 2
        '
        'pnlHeader
        '
        Me.pnlHeader.AutoSize = True
        Me.pnlHeader.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.pnlHeader.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pnlHeader.BackgroundStyle = Renriren.Controls.Panel.PanelBackgroundStyle.None
        Me.pnlHeader.BorderBottom = False
        Me.pnlHeader.BorderLeft = False
        Me.pnlHeader.BorderRight = False
        Me.pnlHeader.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlHeader.BorderTop = False
        Me.pnlHeader.Controls.Add(Me.tlpHeader)
        Me.pnlHeader.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlHeader.Highlight = False
        Me.pnlHeader.Location = New System.Drawing.Point(10, 70)
        Me.pnlHeader.Margin = New System.Windows.Forms.Padding(10, 0, 10, 0)
        Me.pnlHeader.Name = "pnlHeader"
        Me.pnlHeader.Size = New System.Drawing.Size(735, 542)
        Me.pnlHeader.TabIndex = 0
        '
        'tlpHeader
        '
        Me.tlpHeader.AutoSize = True
        Me.tlpHeader.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpHeader.ColumnCount = 1
        Me.tlpHeader.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpHeader.Controls.Add(Me.imgSprint, 0, 2)
        Me.tlpHeader.Controls.Add(Me.lblWelcome, 0, 0)
        Me.tlpHeader.Controls.Add(Me.tlpStart, 0, 1)
        Me.tlpHeader.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpHeader.Location = New System.Drawing.Point(0, 0)
        Me.tlpHeader.Name = "tlpHeader"
        Me.tlpHeader.Padding = New System.Windows.Forms.Padding(0, 0, 20, 0)
        Me.tlpHeader.RowCount = 6
        Me.tlpHeader.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpHeader.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpHeader.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpHeader.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpHeader.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpHeader.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpHeader.Size = New System.Drawing.Size(733, 540)
        Me.tlpHeader.TabIndex = 2
        '
        'imgSprint
        '
        Me.imgSprint.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.imgSprint.BackColor = System.Drawing.Color.Transparent
        Me.imgSprint.Image = My.Resources.Resources.SprintView
        Me.imgSprint.Location = New System.Drawing.Point(65, 116)
        Me.imgSprint.Margin = New System.Windows.Forms.Padding(20, 5, 3, 3)
        Me.imgSprint.MaximumSize = New System.Drawing.Size(600, 429)
        Me.imgSprint.MinimumSize = New System.Drawing.Size(600, 429)
        Me.imgSprint.Name = "imgSprint"
        Me.tlpHeader.SetRowSpan(Me.imgSprint, 4)
        Me.imgSprint.Size = New System.Drawing.Size(600, 429)
        Me.imgSprint.TabIndex = 4
        Me.imgSprint.TabStop = False
        '
        'lblWelcome
        '
        Me.lblWelcome.AutoSize = True
        Me.lblWelcome.BackColor = System.Drawing.Color.Transparent
        Me.lblWelcome.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblWelcome.Font = New System.Drawing.Font("Segoe UI", 16.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel)
        Me.lblWelcome.Identifier = Nothing
        Me.lblWelcome.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.Locked
        Me.lblWelcome.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.lblWelcome.Location = New System.Drawing.Point(20, 10)
        Me.lblWelcome.Margin = New System.Windows.Forms.Padding(20, 10, 20, 0)
        Me.lblWelcome.Name = "lblWelcome"
        Me.lblWelcome.OverrideColor = True
        Me.lblWelcome.Prefix = Nothing
        Me.lblWelcome.Size = New System.Drawing.Size(673, 21)
        Me.lblWelcome.Suffix = Nothing
        Me.lblWelcome.TabIndex = 0
        Me.lblWelcome.Text = "Welcome to [Product Name] [Product Version]"
        '
        'tlpStart
        '
        Me.tlpStart.AutoSize = True
        Me.tlpStart.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpStart.BackColor = System.Drawing.Color.Transparent
        Me.tlpStart.ColumnCount = 2
        Me.tlpStart.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpStart.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpStart.Controls.Add(Me.lblStart1, 1, 0)
        Me.tlpStart.Controls.Add(Me.lblStart3, 1, 1)
        Me.tlpStart.Controls.Add(Me.imgStart, 0, 0)
        Me.tlpStart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpStart.Location = New System.Drawing.Point(0, 31)
        Me.tlpStart.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpStart.Name = "tlpStart"
        Me.tlpStart.RowCount = 2
        Me.tlpStart.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpStart.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpStart.Size = New System.Drawing.Size(713, 80)
        Me.tlpStart.TabIndex = 3
        '
        'imgStart
        '
        Me.imgStart.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.imgStart.BackColor = System.Drawing.Color.Transparent
        Me.imgStart.Image = My.Resources.Resources.ic_arrow_back_black_48dp
        Me.imgStart.Location = New System.Drawing.Point(20, 4)
        Me.imgStart.Margin = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.imgStart.MaximumSize = New System.Drawing.Size(72, 72)
        Me.imgStart.MinimumSize = New System.Drawing.Size(72, 72)
        Me.imgStart.Name = "imgStart"
        Me.tlpStart.SetRowSpan(Me.imgStart, 2)
        Me.imgStart.Size = New System.Drawing.Size(72, 72)
        Me.imgStart.TabIndex = 2
        Me.imgStart.TabStop = False
        '
        'lblStart1
        '
        Me.lblStart1.AutoSize = True
        Me.lblStart1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblStart1.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblStart1.Identifier = "StartInfo1"
        Me.lblStart1.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.Locked
        Me.lblStart1.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.lblStart1.Location = New System.Drawing.Point(102, 10)
        Me.lblStart1.Margin = New System.Windows.Forms.Padding(10, 10, 20, 0)
        Me.lblStart1.Name = "lblStart1"
        Me.lblStart1.OverrideColor = True
        Me.lblStart1.Prefix = Nothing
        Me.lblStart1.Size = New System.Drawing.Size(591, 30)
        Me.lblStart1.Suffix = Nothing
        Me.lblStart1.TabIndex = 3
        Me.lblStart1.Text = "You can perform a scan by clicking the 'Devices' header button, or by selecting t" &
    "he 'Scan for Devices' option from within the 'File' menu."
        '
        'lblStart3
        '
        Me.lblStart3.AutoSize = True
        Me.lblStart3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblStart3.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblStart3.Identifier = "StartInfo3"
        Me.lblStart3.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.Locked
        Me.lblStart3.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.lblStart3.Location = New System.Drawing.Point(102, 50)
        Me.lblStart3.Margin = New System.Windows.Forms.Padding(10, 10, 20, 0)
        Me.lblStart3.Name = "lblStart3"
        Me.lblStart3.OverrideColor = True
        Me.lblStart3.Prefix = Nothing
        Me.lblStart3.Size = New System.Drawing.Size(591, 30)
        Me.lblStart3.Suffix = Nothing
        Me.lblStart3.TabIndex = 5
        Me.lblStart3.Text = "Scan parameters can be modified on the 'Settings' dialog.  Select the 'Settings' " &
    "option on the 'Tools' menu, then go to the 'Scanning' tab."
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.SteelBlue
        Me.pnlTop.BackgroundStyle = Renriren.Controls.Panel.PanelBackgroundStyle.Standard
        Me.pnlTop.BorderBottom = False
        Me.pnlTop.BorderLeft = True
        Me.pnlTop.BorderRight = True
        Me.pnlTop.BorderTop = True
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTop.Highlight = False
        Me.pnlTop.Location = New System.Drawing.Point(10, 10)
        Me.pnlTop.Margin = New System.Windows.Forms.Padding(10, 10, 10, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(735, 60)
        Me.pnlTop.TabIndex = 1
        '
        'pgHome
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Controls.Add(Me.tlpHome)
        Me.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.Name = "pgHome"
        Me.Size = New System.Drawing.Size(755, 683)
        Me.tlpHome.ResumeLayout(False)
        Me.tlpHome.PerformLayout()
        Me.pnlHeader.ResumeLayout(False)
        Me.pnlHeader.PerformLayout()
        Me.tlpHeader.ResumeLayout(False)
        Me.tlpHeader.PerformLayout()
        CType(Me.imgSprint, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tlpStart.ResumeLayout(False)
        Me.tlpStart.PerformLayout()
        CType(Me.imgStart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlHeader As Renriren.Controls.Panel
    Friend WithEvents lblWelcome As Renriren.Controls.Label
    Friend WithEvents tlpHeader As Renriren.Controls.TableLayoutPanel
    Friend WithEvents tlpStart As Renriren.Controls.TableLayoutPanel
    Friend WithEvents imgStart As Renriren.Controls.PictureBox
    Friend WithEvents lblStart1 As Renriren.Controls.Label
    Friend WithEvents lblStart3 As Renriren.Controls.Label
    Friend WithEvents tlpHome As Renriren.Controls.TableLayoutPanel
    Friend WithEvents pnlBottom As Renriren.Controls.Panel
    Friend WithEvents pnlTop As Renriren.Controls.Panel
    Friend WithEvents imgSprint As Renriren.Controls.PictureBox

End Class
