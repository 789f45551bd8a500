Imports System.Data.Common
Imports System.IO
Imports System.Reflection
Imports System.Text
Imports Renriren.Device
Imports Xunit

''' <summary>
''' The instrument stand-in on its own pty pair (socat), seeded from stubs/Instrument/seed.txt
''' with its two stored reports, and the program running with a SprintV on that port as its
''' active device. The Reports page's Read has copied the two reports into the user database.
''' </summary>
Public Class ReportsFixture
    Inherits ProgramWithStandIn

    Public Const Port As String = "/dev/ttyUSB91"

    Public Sub New()
        MyBase.New(Port)
        Try
            Assert.Equal("SprintPro.pgReports", Host.Evaluate(AddressOf ReportsTests.ReadFromInstrument))
            Assert.True(WaitFor(Function() CBool(Host.Evaluate(AddressOf ReportsTests.ReadDone))))
        Catch
            Dispose()
            Throw
        End Try
    End Sub

End Class

Public Class ReportsTests
    Implements IClassFixture(Of ReportsFixture)

    Private ReadOnly Host As ProgramHost

    Public Sub New(ByVal fixture As ReportsFixture)
        Host = fixture.Host
    End Sub

    ' ---- Run inside the program's domain -------------------------------------------------------

    Private Shared ReadOnly Property Db As UserDatabaseComms
        Get
            Return Renriren.Controls.AppGlobals.ActiveDatabaseTool
        End Get
    End Property

    Private Shared Function Member(ByVal obj As Object, ByVal name As String) As Object
        Dim t As Type = obj.GetType()
        While t IsNot Nothing
            Dim f = t.GetField(name, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
            If f IsNot Nothing Then Return f.GetValue(obj)
            t = t.BaseType
        End While
        Throw New MissingFieldException(name)
    End Function

    Private Shared ReadOnly Property ReportsPage As Renriren.Controls.pgReports
        Get
            Return DirectCast(Renriren.Controls.AppGlobals.Sidebar.btnReports.Page, Renriren.Controls.pgReports)
        End Get
    End Property

    Private Shared Function Listed(ByVal list As Object) As List(Of Renriren.Controls.ListViewExItem)
        Return DirectCast(list, Renriren.Controls.ListViewEx).Items
    End Function

    ''' <summary>
    ''' The stored reports the Reports page lists, once each (a report can be listed once per
    ''' device it names).
    ''' </summary>
    Private Shared Function ListedReports() As List(Of UserDatabaseComms.ReportInfo)
        Return Listed(Member(ReportsPage, "lvwReports")).Select(Function(i) DirectCast(i.Tag, UserDatabaseComms.ReportInfo)).Distinct().ToList()
    End Function

    Private Shared Function SeedReport(ByVal type As Renriren.Controls.ReportHandler.ReportType) As UserDatabaseComms.ReportInfo
        Return Db.GetReportInfos().Cast(Of UserDatabaseComms.ReportInfo)().Last(Function(r) r.Serial = "SV2-0042107" AndAlso r.Report = type)
    End Function

    ''' <summary>
    ''' The gas database gives the fuel name a flue report stores; it holds the seed's fuel ID 1.
    ''' </summary>
    Private Shared Sub MakeGasDatabase()
        Dim folder As String = Path.Combine(Path.GetTempPath(), "records-gas")
        Directory.CreateDirectory(folder)
        Dim file As String = Path.Combine(folder, "SprintV V1.0.mdb")
        IO.File.WriteAllBytes(file, New Byte() {})
        Dim sql As New List(Of String) From {"CREATE TABLE Fuels", "ALTER TABLE Fuels ADD [ID] Long", "ALTER TABLE Fuels ADD [Name] Text(50)"}
        For i As Integer = 0 To 7
            sql.Add("ALTER TABLE Fuels ADD [Constant" & i & "] Single")
        Next
        sql.Add("ALTER TABLE Fuels ADD [Category] Integer")
        sql.Add("ALTER TABLE Fuels ADD [RegionCode] Long")
        sql.Add("INSERT INTO Fuels VALUES (1, 'Natural Gas', 11.7, 0.35, 0.39, 9.0, 20.9, 38.7, 34.9, 0, 0, 1)")
        Using conn As DbConnection = Renriren.Device.AppGlobals.DefaultDBFactory.GetConnection(file)
            conn.Open()
            For Each s In sql
                Using cmd = conn.CreateCommand()
                    cmd.CommandText = s
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
        GasDatabaseComms.FolderPath = folder
    End Sub

    ''' <summary>
    ''' As a user does once the analyser is found: it becomes the active device, the Reports page
    ''' opens from the sidebar and Read is clicked.
    ''' </summary>
    Public Shared Function ReadFromInstrument() As Object
        MakeGasDatabase()
        Renriren.Controls.AppGlobalsModule.ActiveDevice = New DeviceFactory().GetDevice(Of SprintV)(ReportsFixture.Port, 1, 9600)
        Renriren.Controls.AppGlobals.MainForm.SetActivePage(ReportsPage)
        Dim read = GetType(Renriren.Controls.pgReports).GetMethod("btnRead_Click", BindingFlags.Instance Or BindingFlags.NonPublic)
        read.Invoke(ReportsPage, New Object() {Nothing, EventArgs.Empty})
        Return ReportsPage.GetType().FullName
    End Function

    Public Shared Function ReadDone() As Object
        Return DirectCast(Member(ReportsPage, "btnRead"), Control).Enabled
    End Function

    Public Shared Function ReadResult() As Object
        Dim flue = SeedReport(Renriren.Controls.ReportHandler.ReportType.FGA_FLUE)
        Dim data As New List(Of DatabaseComms.ReadWriteObject) From {New DatabaseComms.ReadWriteObject("Data0"), New DatabaseComms.ReadWriteObject("Data1"), New DatabaseComms.ReadWriteObject("Data8")}
        Db.GetValuesFromTable("ReportFGA_Data", data, flue.Key.ToString(), "ReportKey")
        ' Each report is one row, and its fuel is no serial to suggest.
        Dim rows = Listed(Member(ReportsPage, "lvwReports")).Select(Function(i) DirectCast(i.Tag, UserDatabaseComms.ReportInfo).Key)
        Dim suggested = DirectCast(Member(ReportsPage, "txtSerial"), TextBox).AutoCompleteCustomSource.Contains(flue.Serial2)
        Return String.Join("|", flue.Serial2, flue.Firmware2, flue.Created.ToString("yyyy-MM-dd HH:mm:ss"),
                           String.Join(",", data.Select(Function(d) Convert.ToInt32(d.Value))),
                           rows.Count(Function(k) k = flue.Key), rows.Count(Function(k) k = SeedReport(Renriren.Controls.ReportHandler.ReportType.FGA_PRESSURE).Key), suggested)
    End Function

    Public Shared Function ReadAgainAddsNone() As Object
        Dim before As Integer = Db.GetReportInfos().Count
        Dim dev = DirectCast(Renriren.Controls.AppGlobalsModule.ActiveDevice, Sprint)
        Return dev.Logging.ReadFromDevice() AndAlso Db.GetReportInfos().Count = before
    End Function

    Public Shared Function SaveCustomer() As Object
        Dim flue = SeedReport(Renriren.Controls.ReportHandler.ReportType.FGA_FLUE)
        Renriren.Controls.dlgFGACustomer.Updated = False
        Using dlg As New Renriren.Controls.dlgFGACustomer(flue.Key, "", "", "", "", "")
            DirectCast(Member(dlg, "txtName"), Control).Text = "A O'Brien"
            DirectCast(Member(dlg, "txtAddress"), Control).Text = "1 High St" & Environment.NewLine & "Leeds"
            DirectCast(Member(dlg, "txtPhone"), Control).Text = "0113 496 0000"
            DirectCast(Member(dlg, "txtLocation"), Control).Text = "Kitchen"
            DirectCast(Member(dlg, "txtReference"), Control).Text = "JOB-101"
            GetType(Renriren.Controls.dlgFGACustomer).GetMethod("btnSave_Click", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(dlg, New Object() {Nothing, EventArgs.Empty})
        End Using
        Dim customer As New List(Of DatabaseComms.ReadWriteObject) From {
            New DatabaseComms.ReadWriteObject("CustomerName"), New DatabaseComms.ReadWriteObject("CustomerAddress"),
            New DatabaseComms.ReadWriteObject("CustomerPhone"), New DatabaseComms.ReadWriteObject("Location"), New DatabaseComms.ReadWriteObject("Reference")}
        Db.GetValuesFromTable("ReportFGA_Data", customer, flue.Key.ToString(), "ReportKey")
        Return Renriren.Controls.dlgFGACustomer.Updated.ToString() & "|" & String.Join("|", customer.Select(Function(r) Convert.ToString(r.Value)))
    End Function

    ''' <summary>
    ''' Gives the keys listed after choosing the report type filter (by its name) and a serial.
    ''' </summary>
    Public Shared Function FilterReports() As Object
        Dim page = ReportsPage
        Dim cmbReport = DirectCast(Member(page, "cmbReport"), Renriren.Controls.ComboBox)
        Dim txtSerial = DirectCast(Member(page, "txtSerial"), Control)
        Dim result As New List(Of String)
        For i As Integer = 0 To cmbReport.Items.Count - 1
            If cmbReport.Items(i).ToString() = "Pressure" Then cmbReport.SelectedIndex = i
        Next
        result.Add(String.Join(",", ListedReports().Select(Function(r) CType(r.Report, Renriren.Controls.ReportHandler.ReportType).ToString()).Distinct()))
        txtSerial.Text = "no such serial"
        result.Add(ListedReports().Count.ToString())
        txtSerial.Text = "sv2-004"
        result.Add(String.Join(",", ListedReports().Select(Function(r) r.Serial).Distinct()))
        page.Init()
        Return String.Join("|", result)
    End Function

    Public Shared Function ExportSelected() As Object
        Dim page = ReportsPage
        page.Init()
        Dim lvw = DirectCast(Member(page, "lvwReports"), Renriren.Controls.ListViewEx)
        Dim pressure = SeedReport(Renriren.Controls.ReportHandler.ReportType.FGA_PRESSURE)
        lvw.SelectedItem = lvw.Items.First(Function(i) DirectCast(i.Tag, UserDatabaseComms.ReportInfo).Key = pressure.Key)
        Dim viewer = DirectCast(Member(page, "rptViewer"), Microsoft.Reporting.WinForms.ReportViewer)
        Return Encoding.ASCII.GetString(viewer.LocalReport.Render("PDF"))
    End Function

    ''' <summary>
    ''' Stores a log of a SprintV, first logged on 1 Dec 2026.
    ''' </summary>
    Private Shared Sub StoreLog(ByVal logType As UserDatabaseComms.LogType, ByVal serial As String)
        Dim id As String = "0"
        Db.WriteValuesToTable("Logs", New List(Of DatabaseComms.ReadWriteObject) From {
            New DatabaseComms.ReadWriteObject("[Type]", CInt(logType), DatabaseComms.ReadWriteObject.FieldType.NumberType),
            New DatabaseComms.ReadWriteObject("DeviceType", CInt(DeviceType.SprintV), DatabaseComms.ReadWriteObject.FieldType.NumberType),
            New DatabaseComms.ReadWriteObject("DeviceSerial", serial, DatabaseComms.ReadWriteObject.FieldType.StringType),
            New DatabaseComms.ReadWriteObject("FirstLog", Renriren.Device.AppGlobals.CalcSecs(New DateTime(2026, 12, 1)), DatabaseComms.ReadWriteObject.FieldType.NumberType)}, id, True, "ID")
    End Sub

    ''' <summary>
    ''' Stores an events log and a data log for the same analyser, opens Event Logging, and gives
    ''' the serials listed with no filter and then with the log type filter on its data entry.
    ''' </summary>
    Public Shared Function ListLogs() As Object
        For Each logType In {UserDatabaseComms.LogType.EVENTS, UserDatabaseComms.LogType.DATA}
            StoreLog(logType, "LOG-" & logType.ToString())
        Next
        Dim logging = Renriren.Controls.AppGlobals.Sidebar.btnEventLogging.Page
        Renriren.Controls.AppGlobals.MainForm.SetActivePage(logging)
        Dim database = DirectCast(Member(logging, "DatabasePage"), Renriren.Controls.pgLogDatabase)
        Dim serials = Function() String.Join(",", DirectCast(Member(database, "lvwReports"), Renriren.Controls.ListViewEx).Items.Select(Function(i) i.SubItems(2).Text).Where(Function(s) s.StartsWith("LOG-")).Distinct())
        Dim all As String = serials()
        DirectCast(Member(database, "cmbType"), Renriren.Controls.ComboBox).SelectedIndex = 2
        Return all & "|" & serials()
    End Function

    ''' <summary>
    ''' Stores a data log, opens Event Logging, where it is listed, and from the Reports page chooses
    ''' Tools, Database.
    ''' </summary>
    Public Shared Function OpenDatabaseManagementLater() As Object
        StoreLog(UserDatabaseComms.LogType.DATA, "GONE-1")
        Renriren.Controls.AppGlobals.MainForm.SetActivePage(Renriren.Controls.AppGlobals.Sidebar.btnEventLogging.Page)
        Dim listed = LogListed()
        Renriren.Controls.AppGlobals.MainForm.SetActivePage(ReportsPage)
        ChooseLater(Renriren.Controls.MenuPanel.MenuButtonType.Tools_Database)
        Return listed
    End Function

    Public Shared Function LogListed() As Object
        Dim database = Member(Renriren.Controls.AppGlobals.Sidebar.btnEventLogging.Page, "DatabasePage")
        Return Listed(Member(database, "lvwReports")).Any(Function(i) i.SubItems(2).Text = "GONE-1")
    End Function

    ''' <summary>
    ''' In the database dialog: shows the logs, ticks the stored one and clicks Delete.
    ''' </summary>
    Public Shared Function DeleteLogLater() As Object
        Dim dlg = Application.OpenForms.OfType(Of Renriren.Controls.dlgDatabaseManagement)().First()
        Find(Of Renriren.Controls.ComboBox)(dlg, "cmbType").SelectedIndex = 1
        Find(Of Renriren.Controls.ListViewEx)(dlg, "lvwRecords").Items.First(Function(i) i.SubItems(0).Text = "GONE-1").Checked = True
        Dim delete = GetType(Renriren.Controls.dlgDatabaseManagement).GetMethod("btnDelete_Click", BindingFlags.Instance Or BindingFlags.NonPublic)
        Later(Sub() delete.Invoke(dlg, New Object() {Nothing, EventArgs.Empty}))
        Return True
    End Function

    ''' <summary>
    ''' Answers Yes to the delete question, then closes the database dialog.
    ''' </summary>
    Public Shared Function ConfirmAndClose() As Object
        Dim question = Application.OpenForms.OfType(Of Renriren.Controls.MessageDialog)().FirstOrDefault()
        If question Is Nothing Then Return False
        question.DialogResult = DialogResult.Yes
        Later(AddressOf Application.OpenForms.OfType(Of Renriren.Controls.dlgDatabaseManagement)().First().Close)
        Return True
    End Function

    ''' <summary>
    ''' With the automatic PDF export on and its folder set, views the flue report and gives the
    ''' PDF files the folder then holds.
    ''' </summary>
    Public Shared Function AutoExportOnView() As Object
        Return ViewFlueExportingTo(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString()))
    End Function

    ''' <summary>
    ''' A first view whose export folder is not there yet writes nothing; once the folder is made,
    ''' viewing the report again exports it.
    ''' </summary>
    Public Shared Function AutoExportAfterAFailedOne() As Object
        Dim folder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
        Try
            ViewFlueExportingTo(folder, False)
        Catch ex As Exception When TypeOf ex.GetBaseException() Is IOException
        End Try
        Return ViewFlueExportingTo(folder)
    End Function

    Private Shared Function ViewFlueExportingTo(ByVal folder As String, Optional ByVal makeFolder As Boolean = True) As Object
        Dim settings = Renriren.Controls.AppGlobalsModule.AppSettings
        If makeFolder Then Directory.CreateDirectory(folder)
        settings.AutoExportPDF = True
        settings.AutoExportPDFPath = folder
        Try
            Dim page = ReportsPage
            page.Init()
            Dim lvw = DirectCast(Member(page, "lvwReports"), Renriren.Controls.ListViewEx)
            Dim flue = SeedReport(Renriren.Controls.ReportHandler.ReportType.FGA_FLUE)
            lvw.SelectedItem = lvw.Items.First(Function(i) DirectCast(i.Tag, UserDatabaseComms.ReportInfo).Key = flue.Key)
            Return String.Join(",", Directory.GetFiles(folder).Select(Function(f) Path.GetFileName(f) & ":" & File.ReadAllText(f).StartsWith("%PDF")))
        Finally
            settings.AutoExportPDF = False
        End Try
    End Function

    ' ---- Tests ---------------------------------------------------------------------------------

    <Fact>
    Public Sub ReadingFromTheInstrumentStoresItsTwoReportsAndListsThem()
        ' The flue report names its fuel from the gas database and keeps its number; its data
        ' words are stored as read (word 0 the fuel ID, word 1 O2, word 8 the CO/CO2 ratio).
        Assert.Equal("Natural Gas|1|2026-12-10 10:15:00|1,420,38|1|1|False", Host.Evaluate(AddressOf ReadResult))
    End Sub

    <Fact>
    Public Sub ReadingTheSameReportsAgainStoresNoCopies()
        Assert.Equal(True, Host.Evaluate(AddressOf ReadAgainAddsNone))
    End Sub

    <Fact>
    Public Sub TheCustomerDetailsAreSavedWithTheReport()
        Assert.Equal("True|A O'Brien|1 High St\nLeeds|0113 496 0000|Kitchen|JOB-101", Host.Evaluate(AddressOf SaveCustomer))
    End Sub

    <Fact>
    Public Sub TheReportListFollowsTheTypeAndSerialFilters()
        Assert.Equal("FGA_PRESSURE|0|SV2-0042107", Host.Evaluate(AddressOf FilterReports))
    End Sub

    <Fact>
    Public Sub ThePdfOfTheSelectedReportCarriesItsDetails()
        Dim pdf = CStr(Host.Evaluate(AddressOf ExportSelected))
        Assert.StartsWith("%PDF", pdf)
        Assert.Contains("DeviceSerial: SV2-0042107", pdf)
        Assert.Contains("ReportType: FGA_PRESSURE", pdf)
    End Sub

    <Fact>
    Public Sub StoredLogsAreListedAndFilteredByType()
        Assert.Equal("LOG-EVENTS,LOG-DATA|LOG-DATA", Host.Evaluate(AddressOf ListLogs))
    End Sub

    ''' <summary>
    ''' A log deleted in Tools, Database leaves the Event Logging list once the dialog closes.
    ''' </summary>
    <Fact>
    Public Sub ALogDeletedInDatabaseManagementLeavesTheLoggingList()
        Assert.Equal(True, Host.Evaluate(AddressOf OpenDatabaseManagementLater))
        Assert.True(WaitFor(Function() CStr(Host.Evaluate(AddressOf TopDialog)) = "dlgDatabaseManagement"))
        Host.Evaluate(AddressOf DeleteLogLater)
        Assert.True(WaitFor(Function() CBool(Host.Evaluate(AddressOf ConfirmAndClose))))
        Assert.True(WaitFor(Function() Host.Evaluate(AddressOf TopDialog) Is Nothing))
        Assert.Equal(False, Host.Evaluate(AddressOf LogListed))
    End Sub

    <Fact>
    Public Sub ViewingAReportExportsItsPdfWhenTheSettingsAsk()
        Assert.Equal("FGA_FLUE_SV2-0042107_10-Dec-2026_10-15.pdf:True", Host.Evaluate(AddressOf AutoExportOnView))
        Assert.Equal("FGA_FLUE_SV2-0042107_10-Dec-2026_10-15.pdf:True", Host.Evaluate(AddressOf AutoExportAfterAFailedOne))
    End Sub

End Class
