<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class confSprintFuels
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
        Me.flpFuels = New Renriren.Controls.FlowLayoutPanel()
        Me.ListViewExColumn1 = New Renriren.Controls.ListViewExColumn()
        Me.SuspendLayout()
        '
        'flpFuels
        '
        Me.flpFuels.AutoSize = True
        Me.flpFuels.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.flpFuels.Location = New System.Drawing.Point(160, 10)
        Me.flpFuels.MaximumSize = New System.Drawing.Size(0, 220)
        Me.flpFuels.MinimumSize = New System.Drawing.Size(200, 220)
        Me.flpFuels.Name = "flpFuels"
        Me.flpFuels.Size = New System.Drawing.Size(200, 220)
        Me.flpFuels.TabIndex = 0
        '
        'ListViewExColumn1
        '
        Me.ListViewExColumn1.ColumnWidth = 10
        Me.ListViewExColumn1.HeaderWidth = 10
        Me.ListViewExColumn1.ListView = Nothing
        Me.ListViewExColumn1.Location = New System.Drawing.Point(0, 0)
        Me.ListViewExColumn1.Name = "ListViewExColumn1"
        Me.ListViewExColumn1.Size = New System.Drawing.Size(0, 0)
        Me.ListViewExColumn1.TabIndex = 0
        Me.ListViewExColumn1.Text = "Name"
        '
        'confSprintFuels
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.flpFuels)
        Me.Name = "confSprintFuels"
        Me.Size = New System.Drawing.Size(607, 256)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ListViewExColumn1 As Renriren.Controls.ListViewExColumn
    Friend WithEvents flpFuels As Renriren.Controls.FlowLayoutPanel

End Class
