Imports System.IO
Imports System.Threading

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
        Dim folder As String = Path.GetDirectoryName(GetType(ProgramHost).Assembly.Location)
        Domain = AppDomain.CreateDomain("SprintPro", Nothing, New AppDomainSetup With {.ApplicationBase = folder})
        Runner = New Thread(Sub() Domain.ExecuteAssembly(Path.Combine(folder, "SprintPro.exe")))
        Runner.SetApartmentState(ApartmentState.STA)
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
    ''' what it returned (a serialisable value).
    ''' </summary>
    Public Function Evaluate(ByVal fn As Func(Of Object)) As Object
        Domain.SetData("Function", fn)
        Domain.DoCallBack(AddressOf EvaluateInDomain)
        Return Domain.GetData("Result")
    End Function

    Private Shared Sub EvaluateInDomain()
        Dim fn = DirectCast(AppDomain.CurrentDomain.GetData("Function"), Func(Of Object))
        Dim result As Object = Nothing
        Dim main = Renriren.Controls.AppGlobals.MainForm
        If main IsNot Nothing AndAlso main.IsHandleCreated Then
            result = main.Invoke(fn)
        End If
        AppDomain.CurrentDomain.SetData("Result", result)
    End Sub

    Public Shared Function ActivePageName() As Object
        Return Renriren.Controls.AppGlobals.ActivePage?.GetType().Name
    End Function

    Private Shared Function CloseProgram() As Object
        Renriren.Controls.AppGlobals.MainForm.Close()
        Return True
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Evaluate(AddressOf CloseProgram)
        Runner.Join(TimeSpan.FromSeconds(30))
        AppDomain.Unload(Domain)
    End Sub

End Class
