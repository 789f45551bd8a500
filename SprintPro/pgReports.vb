Imports System.ComponentModel
Imports Renriren.Controls
Imports Renriren.Device

''' <summary>
''' The reports page of the Sprint program: Read copies the reports stored in the active analyser
''' into the user database, and Customer edits the customer details kept with the selected report.
''' </summary>
Public Class pgReports
    Inherits Renriren.Controls.pgReports

    Private WithEvents bgwRead As New BackgroundWorker With {.WorkerReportsProgress = True}

    ''' <summary>
    ''' The reading runs on a worker with the progress bar showing; the list is reloaded when it
    ''' ends.
    ''' </summary>
    Protected Overrides Sub ReadClicked()
        btnRead.Enabled = False
        prgRead.Value = 0
        prgRead.Visible = True
        bgwRead.RunWorkerAsync(AppGlobalsModule.ActiveDevice)
    End Sub

    Private Sub bgwRead_DoWork(sender As Object, e As DoWorkEventArgs) Handles bgwRead.DoWork
        e.Result = DirectCast(e.Argument, Sprint).Logging.ReadFromDeviceThread(bgwRead)
    End Sub

    ''' <summary>
    ''' The worker reports the report number as the progress and the report count as its state.
    ''' </summary>
    Private Sub bgwRead_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles bgwRead.ProgressChanged
        prgRead.Max = CInt(e.UserState)
        prgRead.Value = e.ProgressPercentage
    End Sub

    Private Sub bgwRead_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bgwRead.RunWorkerCompleted
        prgRead.Visible = False

        ' Reports already saved stay in the database when the reading fails part way.
        If e.Error IsNot Nothing OrElse Not CBool(e.Result) Then
            RenrirenMessageBox(LoadStr("CommsError"))
        End If

        ' Init reloads the list from the database and enables Read again.
        Init()
    End Sub

    ''' <summary>
    ''' Opens the customer dialog on the details held in the selected report's data row; the
    ''' address is stored with its line breaks as \n.
    ''' </summary>
    Protected Overrides Sub UpdateCustomerDetails()
        Dim info = DirectCast(lvwReports.SelectedItem.Tag, UserDatabaseComms.ReportInfo)

        Dim rd As New List(Of DatabaseComms.ReadWriteObject) From {
            New DatabaseComms.ReadWriteObject("CustomerName"),
            New DatabaseComms.ReadWriteObject("CustomerAddress"),
            New DatabaseComms.ReadWriteObject("CustomerPhone"),
            New DatabaseComms.ReadWriteObject("Location"),
            New DatabaseComms.ReadWriteObject("Reference")
        }
        Renriren.Controls.AppGlobals.ActiveDatabaseTool.GetValuesFromTable("ReportFGA_Data", rd, info.Key.ToString(), "ReportKey")

        Using dlg As New dlgFGACustomer(info.Key,
                                        Convert.ToString(rd(0).Value),
                                        Convert.ToString(rd(1).Value).Replace("\n", Environment.NewLine),
                                        Convert.ToString(rd(2).Value),
                                        Convert.ToString(rd(3).Value),
                                        Convert.ToString(rd(4).Value))
            dlg.ShowDialog(Me)
        End Using
    End Sub

End Class
