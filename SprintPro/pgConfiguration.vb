' Builds this page's content once: for SprintEVO and SprintV devices it creates a sprint
' configuration page, initialises it with the device, fills the sections panel with it and hides
' the load and save-copy controls.
Imports Renriren.Controls
Imports Renriren.Device

Partial Public Class pgConfiguration
    Inherits Renriren.Controls.pgConfiguration

    Public Overrides Sub Init()
        MyBase.Init()

        If First Then
            Select Case Device.Type
                Case DeviceType.SprintEVO,
                     DeviceType.SprintV
                    ActiveConfigPage = New pgSprintConfiguration
            End Select

            InitStrings()
            InitLicensing()

            ActiveConfigPage.SetDevice(Device)
            ActiveConfigPage.Init()

            pnlSections.Controls.Add(ActiveConfigPage)
            ActiveConfigPage.Size = pnlSections.Size
            ActiveConfigPage.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
            scrVertical.Control = ActiveConfigPage

            btnLoad.Visible = False
            btnSaveCopy.Visible = False
            lblLoad.Visible = False
            lblSaveCopy.Visible = False

            ' Clearing First makes later Init calls skip this setup, so the page is created and
            ' added once.
            First = False
        End If

    End Sub

End Class
