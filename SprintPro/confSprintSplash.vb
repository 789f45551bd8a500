''' <summary>
''' Edits the two splash header lines of a Sprint device. Init calls the base Init and InitStrings,
''' then fills both text boxes from the device's configuration. LoadConfig fills them from another
''' device's configuration, and ToDataStructure writes the text back as HeaderOne and HeaderTwo.
''' Each method casts Configuration with DirectCast, so any other configuration type throws
''' InvalidCastException.
''' </summary>
Public Class confSprintSplash
    Inherits Renriren.Controls.ConfigSection

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public Overrides Sub Init()
        MyBase.Init()

        InitStrings()

        With DirectCast(Me.Device.Configuration, Renriren.Device.Sprint.ConfigurationData)
            txtLineOne.InitValue(.HeaderOne, Nothing)
            txtLineTwo.InitValue(.HeaderTwo, Nothing)
        End With
    End Sub

    Public Overrides Sub ToDataStructure()
        With DirectCast(Me.Device.Configuration, Renriren.Device.Sprint.ConfigurationData)
            .HeaderOne = txtLineOne.Text
            .HeaderTwo = txtLineTwo.Text
        End With
    End Sub

    Public Overrides Sub LoadConfig(ByVal dev As Renriren.Device.Device)
        With DirectCast(dev.Configuration, Renriren.Device.Sprint.ConfigurationData)
            txtLineOne.Text = .HeaderOne
            txtLineTwo.Text = .HeaderTwo
        End With
    End Sub
End Class
