<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class confSprintSplash
    Inherits Renriren.Controls.ConfigSection

    'UserControl overrides dispose to clean up the component list.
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
        Me.tlpConfig2 = New Renriren.Controls.TableLayoutPanel
        Me.txtLineTwo = New Renriren.Controls.TextBox
        Me.lblLineOne = New Renriren.Controls.Label
        Me.lblLineTwo = New Renriren.Controls.Label
        Me.txtLineOne = New Renriren.Controls.TextBox
        Me.tlpConfig2.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpConfig2
        '
        Me.tlpConfig2.AutoSize = True
        Me.tlpConfig2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpConfig2.ColumnCount = 2
        Me.tlpConfig2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 200.0!))
        Me.tlpConfig2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 150.0!))
        Me.tlpConfig2.Controls.Add(Me.txtLineTwo, 1, 1)
        Me.tlpConfig2.Controls.Add(Me.lblLineOne, 0, 0)
        Me.tlpConfig2.Controls.Add(Me.lblLineTwo, 0, 1)
        Me.tlpConfig2.Controls.Add(Me.txtLineOne, 1, 0)
        Me.tlpConfig2.Location = New System.Drawing.Point(160, 10)
        Me.tlpConfig2.Margin = New System.Windows.Forms.Padding(10, 0, 10, 0)
        Me.tlpConfig2.Name = "tlpConfig2"
        Me.tlpConfig2.RowCount = 4
        Me.tlpConfig2.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tlpConfig2.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tlpConfig2.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tlpConfig2.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tlpConfig2.Size = New System.Drawing.Size(350, 58)
        Me.tlpConfig2.TabIndex = 2
        '
        'txtLineTwo
        '
        Me.txtLineTwo.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLineTwo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtLineTwo.Identifier = Nothing
        Me.txtLineTwo.IsChanged = False
        Me.txtLineTwo.IsError = False
        Me.txtLineTwo.IsReadOnly = False
        Me.txtLineTwo.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.Enable
        Me.txtLineTwo.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.txtLineTwo.Location = New System.Drawing.Point(203, 32)
        Me.txtLineTwo.MaxLength = 24
        Me.txtLineTwo.Name = "txtLineTwo"
        Me.txtLineTwo.Prefix = Nothing
        Me.txtLineTwo.Size = New System.Drawing.Size(144, 23)
        Me.txtLineTwo.Suffix = Nothing
        Me.txtLineTwo.TabIndex = 4
        '
        'lblLineOne
        '
        Me.lblLineOne.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblLineOne.AutoSize = True
        Me.lblLineOne.Identifier = "LineOne"
        Me.lblLineOne.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.Enable
        Me.lblLineOne.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.lblLineOne.Location = New System.Drawing.Point(138, 7)
        Me.lblLineOne.Name = "lblLineOne"
        Me.lblLineOne.OverrideColor = True
        Me.lblLineOne.Prefix = Nothing
        Me.lblLineOne.Size = New System.Drawing.Size(59, 15)
        Me.lblLineOne.Suffix = Nothing
        Me.lblLineOne.TabIndex = 1
        Me.lblLineOne.Text = "[LineOne]"
        '
        'lblLineTwo
        '
        Me.lblLineTwo.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblLineTwo.AutoSize = True
        Me.lblLineTwo.Identifier = "LineTwo"
        Me.lblLineTwo.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.Enable
        Me.lblLineTwo.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.lblLineTwo.Location = New System.Drawing.Point(137, 36)
        Me.lblLineTwo.Name = "lblLineTwo"
        Me.lblLineTwo.OverrideColor = True
        Me.lblLineTwo.Prefix = Nothing
        Me.lblLineTwo.Size = New System.Drawing.Size(60, 15)
        Me.lblLineTwo.Suffix = Nothing
        Me.lblLineTwo.TabIndex = 2
        Me.lblLineTwo.Text = "[LineTwo]"
        '
        'txtLineOne
        '
        Me.txtLineOne.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLineOne.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtLineOne.Identifier = Nothing
        Me.txtLineOne.IsChanged = False
        Me.txtLineOne.IsError = False
        Me.txtLineOne.IsReadOnly = False
        Me.txtLineOne.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.Enable
        Me.txtLineOne.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.txtLineOne.Location = New System.Drawing.Point(203, 3)
        Me.txtLineOne.MaxLength = 24
        Me.txtLineOne.Name = "txtLineOne"
        Me.txtLineOne.Prefix = Nothing
        Me.txtLineOne.Size = New System.Drawing.Size(144, 23)
        Me.txtLineOne.Suffix = Nothing
        Me.txtLineOne.TabIndex = 3
        '
        'confSprintSplash
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.tlpConfig2)
        Me.Identifier = "SplashScreen"
        Me.Name = "confSprintSplash"
        Me.Size = New System.Drawing.Size(534, 88)
        Me.tlpConfig2.ResumeLayout(False)
        Me.tlpConfig2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tlpConfig2 As Renriren.Controls.TableLayoutPanel
    Friend WithEvents lblLineOne As Renriren.Controls.Label
    Friend WithEvents lblLineTwo As Renriren.Controls.Label
    Friend WithEvents txtLineTwo As Renriren.Controls.TextBox
    Friend WithEvents txtLineOne As Renriren.Controls.TextBox

End Class
