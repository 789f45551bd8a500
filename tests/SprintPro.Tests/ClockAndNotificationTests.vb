Imports System.Reflection
Imports System.Threading
Imports Renriren.Controls
Imports Renriren.Device
Imports Xunit

''' <summary>
''' The instrument stand-in (seed.txt) on its own pty pair and the program running.
''' </summary>
Public Class ClockFixture
    Inherits ProgramWithStandIn

    Public Const Port As String = "/dev/ttyUSB95"

    Public Sub New()
        MyBase.New(Port)
    End Sub

End Class

Public Class ClockAndNotificationTests
    Implements IClassFixture(Of ClockFixture)

    Private ReadOnly Host As ProgramHost

    Public Sub New(ByVal fixture As ClockFixture)
        Host = fixture.Host
    End Sub

    ' ---- Run inside the program's domain -------------------------------------------------------

    Private Shared Dev As SprintV

    ''' <summary>
    ''' Sets the instrument's clock 20 seconds or three hours behind the PC, then selects it as
    ''' a user does, which starts the clock check. Runs on the test's thread.
    ''' </summary>
    Private Shared Function SelectWithClock(ByVal hoursBehind As Integer) As Object
        If Dev Is Nothing Then Dev = New DeviceFactory().GetDevice(Of SprintV)(ClockFixture.Port, 1, 9600)
        Assert.True(Dev.SetDateTime(DateTime.Now.AddSeconds(-20).AddHours(-hoursBehind)))
        Renriren.Controls.AppGlobals.MainForm.Invoke(New MethodInvoker(AddressOf SelectDev))
        Return True
    End Function

    Private Shared Sub SelectDev()
        Renriren.Controls.AppGlobals.MainForm.SetActiveDevice(Dev)
    End Sub

    Private Shared Function SelectInSync() As Object
        Return SelectWithClock(0)
    End Function

    Private Shared Function SelectThreeHoursBehind() As Object
        Return SelectWithClock(3)
    End Function

    Private Shared Function TimeCheckDone() As Object
        Dim worker = GetType(frmMain).GetField("bgwTimeCheck", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Renriren.Controls.AppGlobals.MainForm)
        Return Not DirectCast(worker, System.ComponentModel.BackgroundWorker).IsBusy
    End Function

    Private Shared Function QuestionAsked() As Object
        Return Application.OpenForms.OfType(Of MessageDialog)().Any()
    End Function

    Private Shared Function AnswerYes() As Object
        Application.OpenForms.OfType(Of MessageDialog)().First().DialogResult = DialogResult.Yes
        Return True
    End Function

    Private Shared Function InstrumentClockMinutesOff() As Object
        Return Math.Abs((Dev.GetDateTime() - DateTime.Now).TotalMinutes)
    End Function

    ' ---- Tests ---------------------------------------------------------------------------------

    ''' <summary>
    ''' Selecting an instrument whose clock is within ten minutes asks nothing; three hours off
    ''' asks, and Yes writes the PC's time to the instrument (registers 300 and 301).
    ''' </summary>
    <Fact>
    Public Sub AClockMoreThanTenMinutesOffIsSetToThePCsTimeOnYes()
        Host.Evaluate(AddressOf SelectInSync, False)
        Assert.True(WaitFor(Function() CBool(Host.Evaluate(AddressOf TimeCheckDone))))
        Thread.Sleep(500)
        Assert.False(CBool(Host.Evaluate(AddressOf QuestionAsked)))

        Host.Evaluate(AddressOf SelectThreeHoursBehind, False)
        Assert.True(WaitFor(Function() CBool(Host.Evaluate(AddressOf QuestionAsked))))
        Assert.InRange(CDbl(Host.Evaluate(AddressOf InstrumentClockMinutesOff, False)), 179.0, 181.0)

        Host.Evaluate(AddressOf AnswerYes)
        Assert.True(WaitFor(Function() CDbl(Host.Evaluate(AddressOf InstrumentClockMinutesOff, False)) < 1.0))
    End Sub

    ''' <summary>
    ''' Calibration past its due date is a level 3 CalDue notice; due within 30 days a level 2
    ''' CalNag; later, none.
    ''' </summary>
    <Fact>
    Public Sub CalibrationOverdueOrDueWithinThirtyDaysIsNotified()
        Dim notices = Function(days As Double)
                          Dim unit As New SprintV() With {.CalibrationDue = CUInt(Renriren.Device.AppGlobals.CalcSecs(DateTime.Now.AddDays(days)))}
                          Return unit.GetNotifications().Select(Function(n) n.Type.ToString() & " " & n.Level).ToList()
                      End Function

        Assert.Equal(New String() {"CalDue 3"}, notices(-1))
        Assert.Equal(New String() {"CalNag 2"}, notices(10))
        Assert.Empty(notices(60))
    End Sub

End Class
