' Loads, shows and writes the General, Splash and Fuels configuration of a Sprint device using two
' background workers. Init disables the page and starts bgwInit, which reads from the database for
' virtual devices or from the device otherwise, and its completion initialises the sections and
' re-enables the page. WriteToActive sends changed sections via bgwWrite behind a modal progress
' dialog, then rereads.
Imports Renriren.Device
Imports Renriren.Controls
Imports Renriren.Controls.AppGlobalsModule

Public Class pgSprintConfiguration
    Inherits ConfigPage

    ''' <summary>
    ''' Reset before each write, set by bgwWrite_RunWorkerCompleted on the UI thread, and returned
    ''' by WriteToActive after the progress dialog closes.
    ''' </summary>
    Private WriteSucceeded As Boolean


    Public Overrides Sub Init()
        'Ensure that all child controls are disabled until loaded
        Enabled = False

        'Init base case
        MyBase.Init()

        ' These IDs are what WriteToActive collects into Sections for Configuration.WriteToDevice.
        General.SectionID = 0
        Splash.SectionID = 1
        Fuels.SectionID = 2

        'Greyout Fuel config for non-Conc devices
        Fuels.Visible = ((Device.Type = DeviceType.SprintV And Not Device.IsVirtual) Or
                        (AppLicenseManager.Type = LicenseManager.LicenseType.CalTech))


        ' Skipping when busy avoids the exception RunWorkerAsync throws if the worker is already
        ' running.
        If Not bgwInit.IsBusy Then bgwInit.RunWorkerAsync()
    End Sub

    'Overridden to add extended functionality
    Public Overrides Sub LoadConfig(ByVal dev As Device)
        General.LoadConfig(dev)
        Splash.LoadConfig(dev)
        'Nothing to load from Fuels
        MyBase.LoadConfig(dev)
    End Sub

    Private Sub bgwInit_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwInit.DoWork
        If Device.IsVirtual Then
            e.Result = Device.Configuration.ReadFromDatabase
        Else
            e.Result = Device.Configuration.ReadFromDevice
        End If
    End Sub

    Private Sub bgwInit_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwInit.RunWorkerCompleted
        ' On a read error or a False result the page stays disabled and the sections are not
        ' initialised.
        If e.Error IsNot Nothing OrElse Not CBool(e.Result) Then Return

        SuspendDrawing(Nothing)

        TryInit(General)
        TryInit(Splash)
        TryInit(Fuels)

        'Re-enable all child controls now we're loaded
        Enabled = True
        'Trigger a check to see whether we have changes applied.
        ForceChangedCheck()
        ResumeDrawing()

    End Sub

    Public Overrides Function WriteToActive() As Boolean
        If CType(Device, Sprint).SupervisorPassword <> "" Then
            Using Passwordentry As New dlgPassword(CType(Device, Sprint))
                With Passwordentry
                    If .ShowDialog() <> DialogResult.OK Then Return False
                End With
            End Using
        End If

        Progress = New dlgProgress
        Enabled = False

        Sections = New List(Of Integer)
        ' Only sections that are both changed and visible are written, so a hidden Fuels section
        ' is never sent; each is copied into the data structure first.
        For Each ctl As Control In Controls
            If TypeOf ctl Is ConfigSection Then
                With DirectCast(ctl, ConfigSection)
                    If .IsChanged And .Visible Then
                        .TryToDataStructure()
                        Sections.Add(.SectionID)
                    End If
                End With
            End If
        Next

        Progress.InitProgress(Sections.Count, LoadStr("WritingToDevice"))
        WriteSucceeded = False
        bgwWrite.RunWorkerAsync()
        ' ShowDialog blocks until the dialog closes, while bgwWrite reports progress into it.
        Progress.ShowDialog()
        Progress.Dispose()

        If Not bgwInit.IsBusy Then bgwInit.RunWorkerAsync()

        Return WriteSucceeded
    End Function

    Private Sub bgwWrite_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwWrite.DoWork
        e.Result = False

        If Device.Configuration.WriteToDevice(Sections, bgwWrite) Then
            bgwWrite.ReportProgress(0, "Verifying")
            ' Success requires both the section write and the device accepting the ForceNVMSave
            ' process state.
            If Device.SetProcessState(FeatureType.ForceNVMSave, 1) Then e.Result = True
        End If
    End Sub

    Private Sub bgwWrite_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwWrite.ProgressChanged
        Progress.SetProgressMessage(e.UserState, e.ProgressPercentage)
    End Sub

    Private Sub bgwWrite_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwWrite.RunWorkerCompleted
        WriteSucceeded = e.Error Is Nothing AndAlso CBool(e.Result)
        Progress.SetResult(If(WriteSucceeded, "Completed", "Failed"), WriteSucceeded)
    End Sub
End Class
