<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FuelItem
    Inherits System.Windows.Forms.UserControl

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
        Me.chkSelected = New Renriren.Controls.CheckBox
        Me.lblName = New Renriren.Controls.Label
        Me.SuspendLayout()
        '
        'chkSelected
        '
        Me.chkSelected.AutoSize = True
        Me.chkSelected.Identifier = Nothing
        Me.chkSelected.IsChanged = False
        Me.chkSelected.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.Enable
        Me.chkSelected.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.chkSelected.Location = New System.Drawing.Point(20, 12)
        Me.chkSelected.Name = "chkSelected"
        Me.chkSelected.PartnerLabel = Me.lblName
        Me.chkSelected.Prefix = Nothing
        Me.chkSelected.Size = New System.Drawing.Size(15, 14)
        Me.chkSelected.Suffix = Nothing
        Me.chkSelected.TabIndex = 2
        Me.chkSelected.UseVisualStyleBackColor = True
        Me.chkSelected.WordWrap = False
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel)
        Me.lblName.Identifier = Nothing
        Me.lblName.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.Enable
        Me.lblName.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard
        Me.lblName.Location = New System.Drawing.Point(41, 11)
        Me.lblName.Name = "lblName"
        Me.lblName.OverrideColor = True
        Me.lblName.Prefix = Nothing
        Me.lblName.Size = New System.Drawing.Size(48, 15)
        Me.lblName.Suffix = Nothing
        Me.lblName.TabIndex = 1
        Me.lblName.Text = "[Name]"
        '
        'FuelItem
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.chkSelected)
        Me.Controls.Add(Me.lblName)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "FuelItem"
        Me.Size = New System.Drawing.Size(184, 37)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblName As Renriren.Controls.Label
    Friend WithEvents chkSelected As Renriren.Controls.CheckBox

End Class
