<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class pgSprintConfiguration
    Inherits Renriren.Controls.ConfigPage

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
        Me.General = New SprintPro.confSprintGeneral()
        Me.Splash = New SprintPro.confSprintSplash()
        Me.Fuels = New SprintPro.confSprintFuels()
        Me.bgwInit = New System.ComponentModel.BackgroundWorker()
        Me.bgwWrite = New System.ComponentModel.BackgroundWorker()
        Me.SuspendLayout()
        '
        'General
        '
        Me.General.AutoSize = True
        Me.General.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.General.BackColor = System.Drawing.Color.Transparent
        Me.General.Device = Nothing
        Me.General.DisableAutosize = False
        Me.General.Dock = System.Windows.Forms.DockStyle.Top
        Me.General.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.General.ForceChanged = False
        Me.General.HeaderWidth = 150
        Me.General.Identifier = "General"
        Me.General.IsChanged = False
        Me.General.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None
        Me.General.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.General.Location = New System.Drawing.Point(0, 0)
        Me.General.Margin = New System.Windows.Forms.Padding(100, 10, 10, 10)
        Me.General.Name = "General"
        Me.General.Prefix = Nothing
        Me.General.SectionID = CType(0, UShort)
        Me.General.Size = New System.Drawing.Size(636, 288)
        Me.General.Suffix = Nothing
        Me.General.TabIndex = 0
        '
        'Splash
        '
        Me.Splash.AutoSize = True
        Me.Splash.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Splash.BackColor = System.Drawing.Color.Transparent
        Me.Splash.Device = Nothing
        Me.Splash.DisableAutosize = False
        Me.Splash.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splash.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.Splash.ForceChanged = False
        Me.Splash.HeaderWidth = 150
        Me.Splash.Identifier = "SplashScreen"
        Me.Splash.IsChanged = False
        Me.Splash.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None
        Me.Splash.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.Splash.Location = New System.Drawing.Point(0, 288)
        Me.Splash.Margin = New System.Windows.Forms.Padding(100, 10, 10, 10)
        Me.Splash.Name = "Splash"
        Me.Splash.Prefix = Nothing
        Me.Splash.SectionID = CType(0, UShort)
        Me.Splash.Size = New System.Drawing.Size(636, 88)
        Me.Splash.Suffix = Nothing
        Me.Splash.TabIndex = 1
        '
        'Fuels
        '
        Me.Fuels.AutoSize = True
        Me.Fuels.BackColor = System.Drawing.Color.Transparent
        Me.Fuels.Device = Nothing
        Me.Fuels.DisableAutosize = False
        Me.Fuels.Dock = System.Windows.Forms.DockStyle.Top
        Me.Fuels.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.Fuels.ForceChanged = False
        Me.Fuels.HeaderWidth = 150
        Me.Fuels.Identifier = "Fuels"
        Me.Fuels.IsChanged = False
        Me.Fuels.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None
        Me.Fuels.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.Fuels.Location = New System.Drawing.Point(0, 376)
        Me.Fuels.Margin = New System.Windows.Forms.Padding(100, 10, 10, 10)
        Me.Fuels.Name = "Fuels"
        Me.Fuels.Prefix = Nothing
        Me.Fuels.SectionID = CType(0, UShort)
        Me.Fuels.Size = New System.Drawing.Size(636, 256)
        Me.Fuels.Suffix = Nothing
        Me.Fuels.TabIndex = 2
        '
        'bgwInit
        '
        '
        'bgwWrite
        '
        Me.bgwWrite.WorkerReportsProgress = True
        '
        'pgSprintConfiguration
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Fuels)
        Me.Controls.Add(Me.Splash)
        Me.Controls.Add(Me.General)
        Me.Name = "pgSprintConfiguration"
        Me.Size = New System.Drawing.Size(636, 477)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents General As confSprintGeneral
    Friend WithEvents Splash As confSprintSplash
    Friend WithEvents Fuels As confSprintFuels
    Friend WithEvents bgwInit As System.ComponentModel.BackgroundWorker
    Friend WithEvents bgwWrite As System.ComponentModel.BackgroundWorker

End Class
