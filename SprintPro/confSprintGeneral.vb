' Settings page for the general options of a Sprint device. Init first calls InitStrings to clear
' and refill every list, and only then loads the device's SprintConfiguration into the controls
' through InitValue, so the stored values land on rows that already exist. Init also shows or
' hides controls by device type, pressure unit and virtual status. ToDataStructure writes the
' controls back into that same configuration. LoadConfig fills the controls from another device's
' configuration by direct assignment.
Imports Renriren.Device
Imports Renriren.Controls
Public Class confSprintGeneral
    Inherits ConfigSection

    ''' <summary>
    ''' Exposes the section's Device as a Sprint so that SprintConfiguration can be reached.
    ''' </summary>
    Private ReadOnly Property Sprint() As Sprint
        Get
            Return Me.Device
        End Get
    End Property
    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Overrides Sub Init()
        MyBase.Init()
        InitStrings()

        ' Set initial values, making sure the IsChanged property is false
        With Me.Sprint.SprintConfiguration


            ' Fuel rows are found by tag, not by position, because InitStrings skips empty fuel
            ' slots. For example, if slot 1 is empty, fuel 2 sits at row 1.
            Me.cmbFuelSelection.InitValue(Me.cmbFuelSelection.GetIndexByTag(CInt(.FuelSelection)))
            Me.cmbBacklight.InitValue(.BacklightLevel)
            Me.nudTimeout.InitValue(.AutoOffTimeout)
            Me.cmbEfficiency.InitValue(.Efficiency)
            Me.cmbCOAlarm.InitValue(.COAlarm)

            Me.cmbPressure.InitValue(.PressureUnit)
            Me.cmbTemperature.InitValue(.TemperatureUnit)
            ' Any nonzero KeyClickDisabled ticks the box.
            Me.chkClick.InitValue(IIf(.KeyClickDisabled = 0, False, True))

            trkContrast.Value = .DisplayContrast

            ' Contrast and timeout controls appear only on a SprintV.
            Me.lblContrast.Visible = (Device.Type = DeviceType.SprintV)
            Me.trkContrast.Visible = Device.Type = DeviceType.SprintV
            Me.lblTimeout.Visible = (Device.Type = DeviceType.SprintV)
            Me.nudTimeout.Visible = (Device.Type = DeviceType.SprintV)

            ' A negative PressureUnit hides the pressure choice.
            Me.lblPressure.Visible = (.PressureUnit >= 0)
            Me.cmbPressure.Visible = (.PressureUnit >= 0)

            Me.lblFuelSelection.Visible = Not DirectCast(Device, Sprint).IsVirtual
            Me.cmbFuelSelection.Visible = Not DirectCast(Device, Sprint).IsVirtual

        End With
    End Sub

    Public Overrides Sub InitStrings()
        MyBase.InitStrings()
        Me.nudTimeout.UnitString = LoadStr("UnitMins")

        'Initialises all combos, etc. with the correct labels
        With Me.cmbBacklight
            .Items.Clear()
            .AddItem("Off", 0)
            .AddItem("50%", 1)
            .AddItem("100%", 2)
            ' Row 3 exists only on a SprintV, so a stored BacklightLevel of 3 has a row only
            ' there.
            If Me.Device.Type = DeviceType.SprintV Then
                .AddItem("Controlled", 3)
            End If
        End With

        With Me.cmbCOAlarm
            .Items.Clear()
            .AddItem("Disabled", 0)
            .AddItem("Enabled, 300ppm", 300)
        End With

        With Me.cmbEfficiency
            .Items.Clear()
            .AddItem("Net", 0)
            .AddItem("Gross", 1)
            .AddItem("Net HE", 2)
        End With

        With Me.cmbFuelSelection
            .Items.Clear()
            For i As Integer = 0 To 9
                ' A missing fuel entry yields Nothing, which VB treats as equal to "", so that
                ' slot is skipped like an unnamed one.
                Dim tmpName As String = Sprint.SprintConfiguration.get_FuelData(i)?.Name
                If tmpName <> "" Then
                    .AddItem(tmpName, i)
                End If
            Next

        End With

        With Me.cmbPressure
            .Items.Clear()
            .AddItem("mBar", 0)
            .AddItem("pa", 1)
            .AddItem("hpa", 2)
            .AddItem("kpa", 3)
            .AddItem("PSI", 4)
            .AddItem("inWg", 5)
            .AddItem("mmWg", 6)
            .AddItem("inHg", 7)
            .AddItem("mmHg", 8)
        End With


        With Me.cmbTemperature
            .Items.Clear()
            .AddItem("°C", 0)
            .AddItem("°F", 1)
        End With

    End Sub

    Public Overrides Sub ToDataStructure()
        'Write-back all data to the config data structure

        With Me.Sprint.SprintConfiguration
            ' When no fuel row is selected, SelectedTag is Nothing and the stored FuelSelection is
            ' kept.
            .FuelSelection = If(Me.cmbFuelSelection.SelectedTag, .FuelSelection)
            ' Row positions are stored directly; for these lists, rows were added with tags 0, 1,
            ' 2 in order, so position equals tag.
            .BacklightLevel = Me.cmbBacklight.SelectedIndex
            .AutoOffTimeout = Convert.ToInt16(Me.nudTimeout.Value)
            .Efficiency = Me.cmbEfficiency.SelectedIndex
            .COAlarm = Me.cmbCOAlarm.SelectedIndex
            .PressureUnit = Me.cmbPressure.SelectedIndex
            .TemperatureUnit = Me.cmbTemperature.SelectedIndex

            .KeyClickDisabled = IIf(Me.chkClick.Checked, 1, 0)
            .DisplayContrast = Convert.ToInt16(Me.trkContrast.Value)
        End With
    End Sub

    ''' <summary>
    ''' Fuel selection is not copied here, and values are set by direct assignment rather than
    ''' through InitValue.
    ''' </summary>
    Public Overrides Sub LoadConfig(ByVal dev As Renriren.Device.Device)
        With CType(dev.Configuration, Sprint.ConfigurationData)
            Me.cmbBacklight.SelectedIndex = .BacklightLevel
            Me.nudTimeout.Value = .AutoOffTimeout
            Me.cmbEfficiency.SelectedIndex = .Efficiency
            Me.cmbCOAlarm.SelectedIndex = .COAlarm
            Me.cmbPressure.SelectedIndex = .PressureUnit
            Me.cmbTemperature.SelectedIndex = .TemperatureUnit
            Me.chkClick.Checked = IIf(.KeyClickDisabled = 0, False, True)
            Me.trkContrast.Value = .DisplayContrast
        End With
    End Sub
End Class
