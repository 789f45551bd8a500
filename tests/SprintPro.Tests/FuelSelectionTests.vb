Imports System.IO
Imports Renriren.Device
Imports Xunit

Public Class FuelSelectionTests

    ''' <summary>
    ''' The Fuels section lists the region's fuels from the gas database that ships beside the
    ''' program, ticks those the instrument holds, lets no more than ten be ticked, and writes the
    ''' ticked ones to the slots in panel order.
    ''' </summary>
    <Fact>
    Public Sub TheRegionsFuelsAreTickedWhereHeldTenAtMostAndWrittenInPanelOrder()
        ' The folder the default DeviceDatabaseFolder setting names.
        GasDatabaseComms.FolderPath = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Databases")
        Dim dev As New SprintV()
        dev.GasDBComms = New SprintVDatabaseComms(New JetSqlite.JetSqliteConnectionFactory())
        dev.RegionCode = 1
        dev.SprintConfiguration.set_FuelData(0, New FuelData(5, "Light Oil", New Single(7) {}))
        dev.SprintConfiguration.set_FuelData(1, New FuelData(2, "Propane", New Single(7) {}))

        Dim section As New confSprintFuels() With {.Device = dev}
        section.Init()
        Dim items As List(Of FuelItem) = section.Controls.Find("flpFuels", True)(0).Controls.Cast(Of FuelItem)().ToList()
        Dim fuel = Function(item As FuelItem) DirectCast(item.Tag, FuelData)

        Assert.Equal(Enumerable.Range(1, 12).Select(Function(n) CShort(n)), items.Select(Function(i) fuel(i).ID))
        Assert.Equal("Natural Gas", fuel(items(0)).Name)
        Assert.Equal(New Short() {2, 5}, items.Where(Function(i) i.Selected).Select(Function(i) fuel(i).ID))
        Assert.False(section.IsChanged)

        ' Eight more make ten: the two left unticked can no longer be ticked.
        For Each item In items.Take(10)
            item.Selected = True
        Next
        Assert.True(section.IsChanged)
        Assert.Equal(New Boolean() {True, True, True, True, True, True, True, True, True, True, False, False}, items.Select(Function(i) i.Enabled))

        ' Clearing one frees them again.
        items(0).Selected = False
        Assert.True(items.All(Function(i) i.Enabled))
        items(11).Selected = True

        section.ToDataStructure()
        Dim slots = Enumerable.Range(0, 10).Select(Function(n) dev.SprintConfiguration.get_FuelData(n)).ToList()
        Assert.Equal(New Short() {2, 3, 4, 5, 6, 7, 8, 9, 10, 12}, slots.Select(Function(f) f.ID))
        Assert.Equal(6.0F, slots(3).get_Constants(3))
    End Sub

    ''' <summary>
    ''' The General section lists only the named fuel slots, so an empty slot before the chosen
    ''' fuel shifts list positions: the choice is shown and written by its slot number.
    ''' </summary>
    <Fact>
    Public Sub TheChosenFuelIsShownAndWrittenByItsSlotPastAnEmptySlot()
        Dim dev As New SprintV()
        dev.SprintConfiguration.set_FuelData(1, New FuelData(2, "Propane", New Single(7) {}))
        dev.SprintConfiguration.set_FuelData(2, New FuelData(5, "Light Oil", New Single(7) {}))
        dev.SprintConfiguration.FuelSelection = 2

        Dim section As New confSprintGeneral() With {.Device = dev}
        section.Init()
        Dim fuels = DirectCast(section.Controls.Find("cmbFuelSelection", True)(0), Renriren.Controls.ComboBox)
        Assert.Equal("Light Oil", fuels.Text)
        Assert.False(section.IsChanged)

        fuels.SelectedIndex = 0
        section.ToDataStructure()
        Assert.Equal(1S, dev.SprintConfiguration.FuelSelection)
    End Sub

    ''' <summary>
    ''' Of the gas databases in the folder the newest is used; a version with no minor part counts
    ''' as minor 0.
    ''' </summary>
    <Fact>
    Public Sub TheNewestGasDatabaseIsUsedWhenAVersionHasNoMinorPart()
        Dim folder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
        Directory.CreateDirectory(folder)
        File.WriteAllText(Path.Combine(folder, "SprintV V1.mdb"), "")
        File.WriteAllText(Path.Combine(folder, "SprintV V1.2.mdb"), "")
        GasDatabaseComms.FolderPath = folder
        Try
            Assert.Equal("V1.2", New SprintVDatabaseComms(New JetSqlite.JetSqliteConnectionFactory()).FileDetails.Version)
        Finally
            GasDatabaseComms.FolderPath = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Databases")
            Directory.Delete(folder, True)
        End Try
    End Sub

End Class
