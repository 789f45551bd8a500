' Fills a Sprint device summary panel: after the base Init runs, it picks a picture by device
' type, copies the device's details into labels and hides the rows for sensors two and three when
' they are None.
Imports Renriren.Device

Public Class sumSprintEvo

    ''' <summary>
    ''' Gives Init the base Device typed as Sprint.
    ''' </summary>
    Private ReadOnly Property Sprint As Sprint
        Get
            Return Me.Device
        End Get
    End Property

    Public Overrides Sub Init()
        MyBase.Init()


        If Sprint.Type = DeviceType.SprintV Then
            imgSprint.Image = My.Resources.sprintv
        Else
            imgSprint.Image = My.Resources.sprintevo
        End If

        ' Sizes the picture box to the chosen image, so either picture shows at its own size.
        imgSprint.Size = imgSprint.Image.Size

        Me.lblType.Text = Me.Sprint.Identifier
        Me.lblSerialValue.Text = Me.Sprint.Serial
        Me.lblVersionValue.Text = Me.Sprint.Version
        ' The stored calibration value goes through AppGlobals.CalcDate and is then shown as day,
        ' short month name and year.
        Me.lblCalDueValue.Text = AppGlobals.CalcDate(Sprint.CalibrationDue).ToString("dd/MMM/yyyy")
        Me.lblSensorOneValue.Text = Me.Sprint.Sensor1Type.ToString
        Me.lblSensorTwoValue.Text = Me.Sprint.Sensor2Type.ToString
        Me.lblSensorThreeValue.Text = Me.Sprint.Sensor3Type.ToString
        ' Sensor one always shows, but sensors two and three show their caption and value only
        ' when their type is not None.
        Me.lblSensorTwo.Visible = Not Me.Sprint.Sensor2Type = SprintEnums.SprintSensorType.None
        Me.lblSensorTwoValue.Visible = Not Me.Sprint.Sensor2Type = SprintEnums.SprintSensorType.None
        Me.lblSensorThree.Visible = Not Me.Sprint.Sensor3Type = SprintEnums.SprintSensorType.None
        Me.lblSensorThreeValue.Visible = Not Me.Sprint.Sensor3Type = SprintEnums.SprintSensorType.None
    End Sub


End Class
