' Main application window that builds the logging, servicing and reports pages once and binds them
' to their sidebar buttons. Pages tied to a device are held in dictionaries keyed by device.
' SetUpPages creates or reuses them and rebinds them to that device. SelectDevice records the
' device and refreshes the sidebar and menu. Unless the service page is active, it shows the home
' or summary page and starts the background time check.
Imports Renriren.Controls
Imports Renriren.Device
Imports System.Security.Cryptography

Public Class Main

    Public Sub New()
        Using hashService As SHA1CryptoServiceProvider = New SHA1CryptoServiceProvider()
            ' The four bytes of the product name's string hash code are hashed with SHA-1, and the
            ' Base64 text of the 20-byte digest goes to the HandShakeObject constructor.
            Dim hashBytes = BitConverter.GetBytes(My.Application.Info.ProductName.GetHashCode)
            Dim HashValue() As Byte
            HashValue = hashService.ComputeHash(hashBytes)
            Dim VKey As New HandShakeObject(Convert.ToBase64String(HashValue))
        End Using

        Me.LoggingPage = New pgLogging()
        Me.ServicePage = New pgServicing()
        Me.ReportsPage = New pgReports()

        Me.pnlSideBar.btnEventLogging.Page = Me.LoggingPage
        Me.pnlSideBar.btnService.Page = Me.ServicePage
        Me.pnlSideBar.btnReports.Page = Me.ReportsPage

        Renriren.Controls.AppGlobals.Menubar.SetSetupsAvailable(False)
        Me.Icon = My.Resources.FGA
    End Sub

#Region "Overrides"
    Protected Overrides Function GetHomePage() As Renriren.Controls.Page
        Return New pgHome()
    End Function

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)
        ' The resource icon is assigned again after MyBase.OnLoad, so it is the icon in place once
        ' loading finishes.
        Me.Icon = My.Resources.FGA
    End Sub

    Public Overrides ReadOnly Property Type As frmMain.AppType
        Get
            Return frmMain.AppType.FGA
        End Get
    End Property

    Protected Overrides Sub SetUpPages(ByVal dev As Renriren.Device.Device)

        Me.pnlSideBar.btnCalibration.Page = CalibratePages.GetOrCreate(Of Renriren.Controls.pgCalibrate)(dev)
        Me.pnlSideBar.btnConfiguration.Page = ConfigurationPages.GetOrCreate(Of pgConfiguration)(dev)
        Me.pnlSideBar.btnStatus.Page = StatusPages.GetOrCreate(dev)
        ' Keeping one sumSprintEvo per device means that selecting a device again reuses its
        ' existing summary page.
        If SummaryPages.ContainsKey(dev) = False Then
            SummaryPages.Add(dev, New sumSprintEvo)
        End If

        Me.pnlSideBar.btnSummary.Page = SummaryPages(dev)

        ' SetDevice runs on every call, reused pages included, so all four pages end up bound to
        ' dev.
        CalibratePages(dev).SetDevice(dev)
        ConfigurationPages(dev).SetDevice(dev)
        StatusPages(dev).SetDevice(dev)
        SummaryPages(dev).SetDevice(dev)
    End Sub

    Protected Overrides Sub SelectDevice(ByVal dev As Renriren.Device.Device)
        Me.Device = dev
        ActiveDevice = DirectCast(dev, FGA)


        Me.pnlSideBar.SetActiveDevice()
        Me.pnlMenu.SetActiveDevice()

        ' While the service page is active, selecting a device neither changes the page nor starts
        ' a time check.
        If Renriren.Controls.AppGlobals.ActivePage IsNot ServicePage Then
            If dev Is Nothing Then
                Me.SetActivePage(Me.HomePage)
            Else
                ' This indexer needs an entry for dev, which SetUpPages adds; a device without an
                ' entry makes the lookup throw.
                Me.SetActivePage(SummaryPages(dev))
            End If

            ' Only one time check runs at a time, and a selection made while the worker is busy
            ' starts none.
            If bgwTimeCheck.IsBusy = False Then
                bgwTimeCheck.RunWorkerAsync(dev)
            End If
        End If
    End Sub

    Protected Overrides Function GetSettingsDialog() As Dialog
        Return New dlgSettings()
    End Function

    Protected Overrides Sub RefreshDatabaseLists()
        If Me.LoggingPage IsNot Nothing Then
            Me.LoggingPage.RefreshDatabaseList()
        End If
    End Sub
#End Region

End Class
