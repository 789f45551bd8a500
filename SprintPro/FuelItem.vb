' Shows one fuel record as a selectable row. The constructor keeps the FuelData in Tag and shows
' its name. Selected reads and writes the checkbox, and each checkbox change is raised again as
' this control's own CheckedChanged event.
Imports System.ComponentModel
Imports Renriren.Device

Public Class FuelItem

    Public Sub New(ByVal data As Renriren.Device.FuelData)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Tag holds the record, so a handler that gets this control as sender can reach the
        ' FuelData behind the row.
        Me.Tag = data

        lblName.Text = data.Name
    End Sub

    Public Sub InitValue(ByVal b As Boolean)
        chkSelected.InitValue(b, False)
    End Sub

    Public Property Selected As Boolean
        Get
            Return chkSelected.Checked
        End Get
        Set(value As Boolean)
            chkSelected.Checked = value
        End Set
    End Property

    Public Event CheckedChanged As EventHandler
    Private Sub chkSelected_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkSelected.CheckedChanged
        ' Passing Me as sender, not the inner checkbox, lets listeners find the row and its Tag.
        RaiseEvent CheckedChanged(Me, e)
    End Sub

End Class
