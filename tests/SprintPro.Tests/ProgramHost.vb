Imports System.IO
Imports System.Threading
Imports System.Xml.Linq

<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs SprintPro.exe from its own start (My.Application, OnCreateMainForm) in an application
''' domain of its own, where it is the entry assembly as when a user starts it, and runs code
''' inside that domain while the program is up.
''' </summary>
Public Class ProgramHost
    Implements IDisposable

    Private ReadOnly Domain As AppDomain
    Private ReadOnly Runner As Thread

    Public Sub New()
        ' A killed run leaves TidyUp False, and the program would ask about it before anything else.
        If File.Exists(SettingsFile) Then
            Dim settings = XDocument.Load(SettingsFile)
            settings.Root.Element("Settings").SetElementValue("TidyUp", "True")
            settings.Save(SettingsFile)
        End If
        Dim folder As String = Path.GetDirectoryName(GetType(ProgramHost).Assembly.Location)
        Domain = AppDomain.CreateDomain("SprintPro", Nothing, New AppDomainSetup With {.ApplicationBase = folder})
        Runner = New Thread(Sub()
                                Try
                                    Domain.ExecuteAssembly(Path.Combine(folder, "SprintPro.exe"))
                                Catch ex As AppDomainUnloadedException
                                    ' A program that would not close ends with the test run.
                                End Try
                            End Sub)
        Runner.SetApartmentState(ApartmentState.STA)
        Runner.IsBackground = True
        Runner.Start()
        ' The main window is up once the program has made its active page.
        Dim giveUp As DateTime = DateTime.Now.AddSeconds(60)
        While Evaluate(AddressOf ActivePageName) Is Nothing
            If DateTime.Now > giveUp Then Throw New TimeoutException("The main window did not open.")
            Thread.Sleep(250)
        End While
    End Sub

    ''' <summary>
    ''' Runs a shared function of the test assembly inside the program's domain and gives back
    ''' what it returned (a serialisable value): on the program's UI thread, or with
    ''' onProgramThread False on the test's own, for a function that talks to the selected
    ''' instrument (the program's workers wait for the UI thread while they hold the link).
    ''' </summary>
    Public Function Evaluate(ByVal fn As Func(Of Object), Optional ByVal onProgramThread As Boolean = True) As Object
        Domain.SetData("Function", fn)
        Domain.SetData("OnProgramThread", onProgramThread)
        Domain.DoCallBack(AddressOf EvaluateInDomain)
        Return Domain.GetData("Result")
    End Function

    Private Shared Sub EvaluateInDomain()
        Dim fn = DirectCast(AppDomain.CurrentDomain.GetData("Function"), Func(Of Object))
        Dim result As Object = Nothing
        Dim main = Renriren.Controls.AppGlobals.MainForm
        If Not CBool(AppDomain.CurrentDomain.GetData("OnProgramThread")) Then
            result = fn()
        ElseIf main IsNot Nothing AndAlso main.IsHandleCreated Then
            ' A program whose window stops answering fails the test rather than holding up the run.
            Dim pending = main.BeginInvoke(fn)
            If Not pending.AsyncWaitHandle.WaitOne(TimeSpan.FromSeconds(60)) Then Throw New TimeoutException("The program did not answer.")
            result = main.EndInvoke(pending)
        End If
        AppDomain.CurrentDomain.SetData("Result", result)
    End Sub

    Public Shared Function ActivePageName() As Object
        Return Renriren.Controls.AppGlobals.ActivePage?.GetType().Name
    End Function

    ''' <summary>
    ''' Closes what a test left open (dialogs first), then the main window once the dialogs' own
    ''' message loops have ended (a main window closed from inside one leaves the program running).
    ''' </summary>
    Private Shared Function CloseProgram() As Object
        For Each form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).Reverse().ToList()
            form.Close()
        Next
        Later(AddressOf CloseMainWindow)
        Return True
    End Function

    Private Shared Sub CloseMainWindow()
        If Application.OpenForms.Cast(Of Form)().Any(Function(f) f.Modal) Then
            Later(AddressOf CloseMainWindow)
        Else
            Renriren.Controls.AppGlobals.MainForm.Close()
        End If
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Evaluate(AddressOf CloseProgram)
        ' A program that will not close is left to end with the test run.
        If Runner.Join(TimeSpan.FromSeconds(30)) Then AppDomain.Unload(Domain)
    End Sub

End Class
