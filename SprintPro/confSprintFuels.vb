' Configuration page that lists the region's fuels from the device database as checkable items,
' with at most ten selected. Init builds one item per fuel and pre-checks those already in the
' device's ten slots. ItemChecked disables unchecked items once ten are checked, and
' ToDataStructure writes the checked fuels back into the slots.
Imports Renriren.Device
Imports Renriren.Controls
Public Class confSprintFuels

    Private ReadOnly Property Sprint As Sprint
        Get
            Return DirectCast(Me.Device, Sprint)
        End Get
    End Property

    Private ReadOnly Property SprintDB As SprintVDatabaseComms
        Get
            Return DirectCast(Me.Sprint.GasDBComms, SprintVDatabaseComms)
        End Get
    End Property

    ''' <summary>
    ''' Init reloads this list on each call, using the device's region code.
    ''' </summary>
    Private Fuels As List(Of FuelData)
    Public Overrides Sub Init()

        flpFuels.Controls.Clear()
        Fuels = SprintDB.GetFuelList(Sprint.RegionCode)
        For Each fuel In Fuels
            Dim tmp As New FuelItem(fuel)
            AddHandler tmp.CheckedChanged, AddressOf ItemChecked
            tmp.InitValue(SprintContainsFuel(fuel))
            flpFuels.Controls.Add(tmp)
        Next

        SetupEvents(flpFuels)
        Refresh()
    End Sub

    Private Function SprintContainsFuel(ByVal fuel As Renriren.Device.FuelData) As Boolean
        ' Only slots 0 to 9 are scanned, and empty slots holding Nothing are skipped. A match is
        ' by ID, not by object identity.
        For index = 0 To 9
            Dim SprintFuel As Renriren.Device.FuelData = Sprint.SprintConfiguration.get_FuelData(index)
            If SprintFuel IsNot Nothing AndAlso fuel.ID = SprintFuel.ID Then
                Return True
            End If
        Next
        Return False
    End Function

    Private Sub ItemChecked(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim numselected As Integer = 0
        For Each item As FuelItem In Me.flpFuels.Controls
            If item.Selected Then
                numselected += 1
            End If
        Next
        ' With ten items checked, AllowSelections is False and only the checked ten stay enabled.
        ' Unchecking one re-enables every item.
        Dim AllowSelections As Boolean = (numselected < 10)
        For Each item As FuelItem In Me.flpFuels.Controls
            item.Enabled = AllowSelections Or item.Selected
        Next
    End Sub

    Public Overrides Sub ToDataStructure()

        ' All ten slots are cleared first, so fuels unchecked since loading do not stay in the
        ' configuration.
        For index = 0 To 9
            Sprint.SprintConfiguration.set_FuelData(index, Nothing)
        Next

        ' Checked fuels are packed from slot 0 in panel order. If only the second and fifth items
        ' are checked, they go to slots 0 and 1.
        Dim Index1 As Integer = 0
        'loop through flowpanel checking for checked items and adding to sprint fuels
        For Each Item As FuelItem In flpFuels.Controls
            If Item.Selected Then
                Sprint.SprintConfiguration.set_FuelData(Index1, DirectCast(Item.Tag, FuelData))
                Index1 += 1
            End If
        Next

    End Sub

    Public Overrides Sub LoadConfig(ByVal dev As Renriren.Device.Device)

    End Sub

End Class
